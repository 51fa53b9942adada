''' <summary>
''' Prints the dictionary's answer for each command-line argument, one per line.
''' </summary>
Module Program
  Sub Main(args As String())
    Dim dic As New fc郵便番号辞書
    For Each arg As String In args
      Console.WriteLine(dic.GetJusyo(arg))
    Next
  End Sub
End Module
