''' <summary>
''' Checks lookups in both directions: codes give tab-joined addresses, a bare prefix gives its area
''' row, addresses give codes, and malformed or unknown input gives an empty string.
''' </summary>
Public Class Tests
  Private ReadOnly dic As New fc郵便番号辞書

  <Fact> Sub CodeGivesAddress()
    Assert.Equal("東京都" & vbTab & "千代田区" & vbTab & "千代田", dic.GetJusyo("100-0001"))
    Assert.Equal("北海道" & vbTab & "枝幸郡浜頓別町" & vbTab, dic.GetJusyo("098-5701"))
  End Sub

  <Fact> Sub MalformedOrUnknownCodeGivesEmpty()
    ' Covers a missing or spaced hyphen, letters on either side, and well-formed codes with no
    ' row.
    For Each code In {"1000001", "100 1234", "10a-0001", "100-00a1", "100-9999", "999-9999"}
      Assert.Equal("", dic.GetJusyo(code))
    Next
  End Sub

  <Fact> Sub BareThreeDigitsGiveAreaRow()
    Assert.Equal("東京都" & vbTab & "千代田区" & vbTab, dic.GetJusyo("100"))
  End Sub

  <Fact> Sub AddressGivesCode()
    Assert.Equal("100-0001", dic.GetJusyo("東京都" & vbTab & "千代田区" & vbTab & "千代田"))
    Assert.Equal("100-0001", dic.GetJusyo("東京都" & vbTab & "千代田区" & vbTab & "千代田1-1"))
    Assert.Equal("", dic.GetJusyo("東京都" & vbTab & "千代田区"))
    Assert.Equal("", dic.GetJusyo("東京都" & vbTab & "港区" & vbTab & "赤坂"))
  End Sub

  <Fact> Sub SharedAddressKeepsOriginalCode()
    Dim shiba As String = "東京都" & vbTab & "港区" & vbTab & "芝"
    Assert.Equal("105-0014", dic.GetJusyo(shiba))
    ' Naming another code for the same address as the second argument returns that code instead.
    Assert.Equal("108-0014", dic.GetJusyo(shiba, "108-0014"))
  End Sub

  <Fact> Sub Is数値()
    Assert.True(StringHelpers.s文字関係.Is数値("0123456789"))
    Assert.False(StringHelpers.s文字関係.Is数値("12a"))
    ' An empty string counts as numeric.
    Assert.True(StringHelpers.s文字関係.Is数値(""))
  End Sub

  <Fact> Sub SqlStringKeepsFirstNoteOfEachText()
    Dim list As New StringHelpers.cSqlString
    Assert.True(list.IsEmpty)
    list.Add("a", True, "1")
    list.Add("b", True, "2")
    ' The repeated "a" is dropped along with its note "3".
    list.Add("a", True, "3")
    Assert.Equal({"a", "b"}, list.List)
    Assert.Equal({"1", "2"}, list.ExtraList)
    Assert.False(list.IsEmpty)
  End Sub
End Class
