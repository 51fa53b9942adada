' Maps a code of the form NNN-NNNN to a value and, for tab-separated input, maps a value back to a
' code, through a delegate list indexed by the code's first three digits. GetJusyo either routes
' one code to its delegate or asks every delegate and picks among their answers. yubinSub searches
' a flat table of alternating code and value entries and hands tab-containing input to
' f_search住所から郵便番号 for the reverse search. yubinProcList must be filled before GetJusyo is called.
Partial Public Class fc郵便番号辞書
  Private yubinProcList() As yubinListProc
  Private Delegate Function yubinListProc(ByVal iCode As String) As String 'アドレス取得

  Public Function GetJusyo(ByVal iYubinNo As String, Optional ByVal iOrg郵便番号 As String = "") As String
    Dim rStr As String
    Dim i As Integer
    Dim はん As String, 上 As String, 下 As String, 郵便番号 As String

    If 0 < InStr(iYubinNo, vbTab) Then
      Dim c候補 As New StringHelpers.cSqlString
      Dim jusyo As String
      Dim tmpJusyo As String
      ' Each non-empty result is a candidate code, stored with its own forward lookup. If it
      ' equals iOrg郵便番号 and that code's lookup is as long as the input, it wins at once.
      For i = 0 To yubinProcList.Length - 1
        rStr = yubinProcList(i)(iYubinNo)
        If "" <> rStr Then
          jusyo = GetJusyo(iOrg郵便番号)
          If iOrg郵便番号 = rStr Then
            If Len(iYubinNo) = Len(jusyo) Then
              Return rStr
            End If
          End If
          tmpJusyo = GetJusyo(rStr)
          c候補.Add(rStr, True, tmpJusyo)
        End If
      Next i
      If c候補.IsEmpty Then
        Return ""
      Else
        ' Only the last two candidates are compared. The one whose looked-up value is longer wins,
        ' and a tie goes to the earlier one.
        If 2 <= c候補.List.Length Then
          If Len(c候補.ExtraList(c候補.List.Length - 2)) < Len(c候補.ExtraList(c候補.List.Length - 1)) Then
            Return c候補.List(c候補.List.Length - 1)
          Else
            Return c候補.List(c候補.List.Length - 2)
          End If
        Else
          Return c候補.List(0)
        End If
      End If
    Else
      上 = Mid(iYubinNo, 1, 3)
      はん = Mid(iYubinNo, 4, 1)
      下 = Mid(iYubinNo, 5, 4)
      ' Rejects input such as "123 4567" (a blank separator before digits), a non-numeric part
      ' after the separator, or a non-numeric first part.
      If ("" = Trim(はん) AndAlso "" <> Trim(下)) OrElse _
         Not ((はん = "-" OrElse はん = "") AndAlso StringHelpers.s文字関係.Is数値(下)) OrElse _
         (False = StringHelpers.s文字関係.Is数値(上)) Then
        Return ""
      End If
      ' A bare three-character code that passes the check becomes, for example, "123-0000".
      If "" = はん Then
        はん = "-"
        下 = "0000"
      End If
      ' Val("123") gives index 123, so yubinProcList needs an entry for every prefix that can
      ' arrive here.
      Dim lp As Integer = Val(上)
      郵便番号 = 上 & はん & 下
      Return yubinProcList(lp)(郵便番号)
    End If
  End Function
  Private Function yubinSub(ByVal iCode As String, ByVal iTbl() As String) As String
    Dim work1 As New List(Of String)
    Dim i As Integer
    Dim rStr As String
    If 0 < InStr(iCode, vbTab) Then
      Return f_search住所から郵便番号(iCode, iTbl)
    End If
    For i = 0 To iTbl.Length - 1 Step 2
      If iCode = iTbl(i) Then
        work1.Add(iTbl(i + 1))
      End If
    Next i
    If 1 = work1.Count Then Return work1(0)
    ' Several matches return their longest common prefix. For example, "ABC" and "ABD" give "AB".
    If 1 < work1.Count Then
      rStr = ""
      Dim j As Integer = 1
      Dim bFlg As Boolean
      For j = 1 To 9999
        bFlg = False
        For i = 0 To work1.Count - 1
          If j > Len(work1(i)) Then
            bFlg = True
            Exit For
          End If
          If Mid(work1(i), j, 1) <> Mid(work1(0), j, 1) Then
            bFlg = True
            Exit For
          End If
        Next i
        If bFlg Then Exit For
        rStr = rStr & Mid(work1(0), j, 1)
      Next j
      Return rStr
    End If
    Return ""
  End Function
  Private Function f_search住所から郵便番号(ByVal iCodeの中の住所 As String, ByVal i住所Tbl() As String) As String
    Dim s一致住所 As String
    Dim rCode As String
    Dim i As Integer
    Dim w() As String
    Dim s住所 As String
    Dim s入力住所 As String
    ' The input's first three characters must equal those of the table's first value, and input
    ' ending in a tab gives "".
    If Mid(iCodeの中の住所, 1, 3) <> Mid(i住所Tbl(1), 1, 3) OrElse vbTab = Mid(iCodeの中の住所, Len(iCodeの中の住所)) Then
      Return ""
    End If
    s一致住所 = "" : rCode = ""
    s入力住所 = Replace(iCodeの中の住所, vbTab, "")
    For i = 0 To i住所Tbl.Length - 1 Step 2
      w = Split(i住所Tbl(i + 1), vbTab)
      ReDim Preserve w(2)
      ' Entries with an empty first or second field are skipped. An entry without a third field is
      ' used only when the input also lacks one.
      If "" = w(1) OrElse "" = w(0) Then Continue For
      If "" = w(2) Then
        w = Split(iCodeの中の住所, vbTab)
        ReDim Preserve w(2)
        If "" <> w(2) Then Continue For
      End If
      s住所 = Replace(i住所Tbl(i + 1), vbTab, "")

      ' An exact match with tabs removed ends the search, unless its code is an area-wide "-0000"
      ' one.
      If Len(s入力住所) = Len(s住所) AndAlso s入力住所 = s住所 AndAlso 0 >= InStr(i住所Tbl(i), "-0000") Then
        rCode = i住所Tbl(i)
        Exit For '完全一致
      End If
      If Len(s入力住所) < Len(s住所) Then
        Continue For
      End If
      ' Otherwise the longest table value that is a prefix of the input wins.
      If s住所 = Mid(s入力住所, 1, Len(s住所)) OrElse s入力住所 = Mid(s住所, 1, Len(s入力住所)) Then
        If Len(s住所) > Len(s一致住所) Then
          s一致住所 = s住所
          rCode = i住所Tbl(i)
          ' An area-wide "-0000" code gives no result. Its length still stays in s一致住所, so a
          ' shorter match cannot replace it.
          If InStr(rCode, "-0000") > 0 Then rCode = ""
        End If
      End If
    Next i
    Return rCode
  End Function
End Class
