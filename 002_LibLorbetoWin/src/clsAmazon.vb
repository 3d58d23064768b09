' Builds a book search on amazon.com from free text and opens it through cWWW.WebSiteVisit.
' SeekOnAmazon strips punctuation and the word "by" and collapses spaces. For non-ISBN text it
' also drops short and numeric words. It then percent-encodes the terms and adds the associates
' tag to the URL. Any exception is logged and not passed to the caller.
Imports LibLorbeto
Imports LibLorbetoWin.Globals

Public Class clsAmazon

    Public Sub SeekOnAmazon(ByVal SearchString As String, ByVal IsNotISBN As Boolean, ByVal AssociatesID As String)

        Try
            SearchString = Replace(SearchString, "[", " ")
            SearchString = Replace(SearchString, "]", " ")
            SearchString = Replace(SearchString, "-", " ")
            SearchString = Replace(SearchString, ",", " ")
            SearchString = Replace(SearchString, ConstPublic.ascii_DblQuote, " ")
            ' Only the whole, lower-case word "by" matches, so "By" at the start of a title and
            ' words such as "baby" are kept.
            SearchString = System.Text.RegularExpressions.Regex.Replace(SearchString, "\bby\b", " ")
            ' Each pass halves runs of spaces, so any run ends as a single space and Split yields
            ' no empty words.
            While InStr(SearchString, "  ") > 0
                SearchString = Replace(SearchString, "  ", " ")
            End While
            SearchString = Trim(SearchString)

            ' Example: "The Hobbit 1937 Tolkien" keeps only "Hobbit" and "Tolkien". "The" is three
            ' letters long, and "1937" contains a digit.
            If IsNotISBN Then
                Dim i As Integer, j As Integer
                Dim strSplit() As String = Split(SearchString, " ")
                For i = 0 To strSplit.Length - 1
                    If Len(strSplit(i)) <= 3 Then
                        strSplit(i) = ""
                    ElseIf strSplit(i) <> "" Then
                        For j = 0 To 9
                            If InStr(strSplit(i), CStr(j)) > 0 Then
                                strSplit(i) = ""
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' Join uses a single space as its default delimiter, so blanked words leave
                ' doubled spaces, which the next loop collapses.
                SearchString = Join(strSplit)
            End If

            While InStr(SearchString, "  ") > 0
                SearchString = Replace(SearchString, "  ", " ")
            End While
            ' The search terms are percent-encoded as a single query value.
            SearchString = Uri.EscapeDataString(SearchString)
            cWWW.WebSiteVisit("http://www.amazon.com/gp/search?ie=UTF8&keywords=" & SearchString & "&tag=" & AssociatesID & "&index=books&linkCode=ur2&camp=1789&creative=9325")
        Catch ex As Exception
            ' Errors are logged with the current method's identity and swallowed, so the caller
            ' cannot tell whether the page was opened.
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

End Class
