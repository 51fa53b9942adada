Partial Public Class fc郵便番号辞書
  ''' <summary>
  ''' Reads yubin.txt (a row a line: code, prefecture, city and town, joined by tabs) and gives each
  ''' three-digit prefix, 000 to 999, an entry that answers from that prefix's rows.
  ''' </summary>
  Public Sub New()
    Dim tbls(999) As List(Of String)
    Dim xLine As String
    Dim i As Integer
    Using r As New IO.StreamReader(GetType(fc郵便番号辞書).Assembly.GetManifestResourceStream("yubin.txt"))
      xLine = r.ReadLine()
      While xLine IsNot Nothing
        If "" <> xLine Then
          i = Val(Mid(xLine, 1, 3))
          If tbls(i) Is Nothing Then tbls(i) = New List(Of String)
          tbls(i).AddRange(Split(xLine, vbTab, 2)) ' the code, then its address
        End If
        xLine = r.ReadLine()
      End While
    End Using
    ReDim yubinProcList(999)
    For i = 0 To 999
      If tbls(i) Is Nothing Then
        yubinProcList(i) = Function(iCode) ""
      Else
        Dim xTbl() As String = tbls(i).ToArray()
        yubinProcList(i) = Function(iCode) yubinSub(iCode, xTbl)
      End If
    Next i
  End Sub
End Class
