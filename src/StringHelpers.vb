' Nested helper classes: one checks, one character at a time, whether a string holds only the
' digits 0 to 9; the other keeps two parallel arrays, pairing each stored string with an
' extra-information string at the same index.
Imports VB = Microsoft.VisualBasic

Public Class StringHelpers

    Public Class s文字関係
        ''' <summary>数字で構成されているかどうかを確認する</summary>
        ''' <param name="i文字列">数字であるかどうかを調べたい文字列</param>
        ''' <returns>   True:全て数字   False:数字のみでは無い</returns>
        Public Shared Function Is数値( _
                                                ByVal i文字列 As String) As Boolean

            ' The index is 1-based to match Mid, and an empty string skips the loop and returns
            ' True.
            Dim xIndex As Integer = 1
            While xIndex <= Len(i文字列)
                If "0" <= Mid(i文字列, xIndex, 1) AndAlso Mid(i文字列, xIndex, 1) <= "9" Then
                Else
                    Return False
                End If
                xIndex = xIndex + 1
            End While
            Return True
        End Function
    End Class

    Public Class cSqlString
        ''' <summary>リスト</summary>
        Public List() As String = {}
        Public ExtraList() As String = {}
        Sub Add(ByVal iAdd文字列 As String, Optional ByVal isユニーク As Boolean = True, Optional ByVal i補助情報 As String = "")

            Dim xWrk As String
            ' The first add sizes both arrays from empty to one slot.
            If 0 = List.Length Then
                ReDim List(0)
                List(0) = iAdd文字列
                ReDim ExtraList(0)
                ExtraList(0) = i補助情報

            Else
                ' A string already in List ends the call, so neither array grows and its extra
                ' information is dropped.
                For Each xWrk In List
                    If xWrk = iAdd文字列 Then
                        Exit Sub
                    End If
                Next
                ' Both arrays grow together; with two entries, UBound becomes 2 and the new pair
                ' lands at index 2.
                ReDim Preserve List(UBound(List) + 1)
                List(UBound(List)) = iAdd文字列
                ReDim Preserve ExtraList(UBound(ExtraList) + 1)
                ExtraList(UBound(ExtraList)) = i補助情報
            End If
        End Sub
        Public Function IsEmpty() As Boolean
            If 0 = List.Length Then
                Return True
            End If
            Return False
        End Function
    End Class

End Class
