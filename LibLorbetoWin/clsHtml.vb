Imports LibLorbetoWin.Globals

Public Class clsHtml
    Inherits LibLorbeto.clsHTML

    Const vbLF As String = ChrW(10)
    ''' <summary>
    ''' Only indexes 0 to 63 are filled by the constructor. Padding is written as the byte 61 rather
    ''' than looked up here.
    ''' </summary>
    Private pbBase64Byt(0 To 64) As Byte
    Private Const BASE64CHR As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/="

    ''' <summary>
    ''' Builds the Base64 lookup table of character codes from BASE64CHR.
    ''' </summary>
    Public Sub New()
        Dim z As Integer
        For z = 0 To 63
            pbBase64Byt(z) = Asc(Mid$(BASE64CHR, z + 1, 1))
        Next z
    End Sub


    ''' <summary>
    ''' Count the words in a string
    ''' </summary>
    ''' <param name="TextString"> Text to count </param>
    ''' <returns> Number of words </returns>
    Public Function CalcWordCount(ByVal TextString As String) As Integer
        Return CalcWordCount(TextString, False)
    End Function

    ''' <summary>
    ''' Count the words in a string
    ''' </summary>
    ''' <param name="TextString"> Text to count </param>
    ''' <param name="ExcludeComments"> exclude HTML comments </param>
    Public Function CalcWordCount(ByVal TextString As String, ByVal ExcludeComments As Boolean) As Integer
        Try
            ' Nothing also equals "" here, so it counts as 0 words. Errors are logged and also
            ' give 0.
            If TextString = "" Then Return 0
            Return cText.Wordcount(TextString, ExcludeComments)
        Catch ex As System.Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Trim null characters from a string
    ''' </summary>
    ''' <param name="StringToCut"> Text to trim </param>
    Public Sub CutNull(ByRef StringToCut As String)
        StringToCut = cText.TrimNull(StringToCut)
    End Sub


    ''' <summary> form a pair of line breaks </summary>
    Public ReadOnly Property EndParaCRLF() As String
        Get
            Return vbCrLf & vbCrLf
        End Get
    End Property


    ''' <summary> form a pair of line breaks </summary>
    Public ReadOnly Property EndParaCR() As String
        Get
            Return vbCr & vbCr
        End Get
    End Property

    Public Function CleanWord(ByVal Word As String) As String
        Dim strCleanWord As String = ""
        Try

            ' In VB, Nothing compares equal to "", so Nothing also returns "".
            If Word <> "" Then
                Word = Word.Replace(".", "")    ' Period.
                Word = Word.Replace(":", "")    ' Colon.
                Word = Word.Replace("^", "")    ' Caret.
                Word = Word.Replace("'", "") ' Apostrophe.
                Word = Word.Replace(Chr(44), "") ' Comma.
                Word = Word.Replace("@", "a")   'Mistaken 'a'.
                Word = Word.Replace("1", "i")   ' Number one.
                ' This must run before the single brackets are removed, or "()" would vanish
                ' instead of becoming "o".
                Word = Word.Replace("()", "o") 'Mistaken 'o'.
                Word = Word.Replace("0", "o") 'Zero mistaken as 'o'.
                Word = Word.Replace("_", " ")   ' Underscore to single space.
                Word = Word.Replace("-", "")    ' Minus.
                Word = Word.Replace("~", "")    ' Tilde.
                Word = Word.Replace("(", "") ' Left parenthesis.
                Word = Word.Replace(")", "") ' Right parenthesis.
                Word = Word.Replace("{", "") ' Left curly bracket.
                Word = Word.Replace("}", "") ' Right curly bracket.
                ' Trim only removes spaces at the ends, so spaces made from inner underscores
                ' remain.
                strCleanWord = Trim(Word)
            End If
        Catch ex As System.Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        Return strCleanWord
    End Function

    ''' <summary>
    ''' Cut the string off at the first null character
    ''' </summary>
    ''' <param name="StringToCut">Text to cut </param>
    Public Sub CutOffNull(ByRef StringToCut As String)
        Dim intPos As Integer           ' string position.

        Try
            ' InStr returns 0 for Nothing or when there is no null, so the string is left as it
            ' is. For example, "ab" & vbNullChar & "cd" becomes "ab".
            intPos = InStr(StringToCut, vbNullChar)
            If intPos > 0 Then
                StringToCut = Left$(StringToCut, intPos - 1)
            End If
        Catch ex As System.Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub


    '========================================================================================
    '   MIME 64 ROUTINES
    '   Subs & Functions for manipulation of MIME 64 encoding
    '========================================================================================
    Public Function EncodeMime64Array(ByRef InArr As Byte()) As Byte()

        Try
            ' An empty array is returned unchanged. A Nothing array, or any error from the
            ' encoder, is logged and gives Nothing.
            If InArr.Length > 0 Then
                Return EncodeBase64Byte(InArr)
            Else
                Return InArr
            End If
        Catch ex As System.Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            Return Nothing
        End Try

    End Function

    Private Function EncodeBase64Byte(ByVal InArray() As Byte) As Byte()
        Dim intLen As Integer
        Dim Ctr As Integer
        Dim Cnt As Integer
        Dim bytOut() As Byte
        Dim intCnt As Integer
        Dim intPadLen As Integer

        Try
            ' Input is padded with zero bytes to a multiple of three. For example, 4 bytes gives 4
            ' Mod 3 = 1, so 2 bytes are added and 6 are encoded. ReDim Preserve makes a new array,
            ' so the caller's array keeps its length.
            intPadLen = (UBound(InArray) - LBound(InArray) + 1) Mod 3
            If (intPadLen > 0) Then
                intPadLen = 3 - intPadLen
                ReDim Preserve InArray(UBound(InArray) + intPadLen)
            End If


            '   allow room in output for crlf pairs, but round to 5 padd for 3 input chrs.
            ReDim bytOut(((UBound(InArray) * 2) + 100))


            intLen = UBound(InArray)
            Ctr = 0
            While Ctr <= intLen
                ' Nineteen groups of four characters make 76 per line, which is 57 input bytes.
                ' The break is written before a group, never after the last one.
                If intCnt = 19 Then
                    bytOut(Cnt) = 13          '   append a crlf each 76 base-chars.
                    bytOut(Cnt + 1) = 10
                    Cnt = Cnt + 2
                    intCnt = 0
                End If
                ' Each three input bytes become four 6-bit table indexes. For example, bytes 77,
                ' 97, 110 give indexes 19, 22, 5, 46.
                bytOut(Cnt) = pbBase64Byt((InArray(Ctr) And 252) \ 4)
                bytOut(Cnt + 1) = pbBase64Byt((((InArray(Ctr) And 3) * 16) + ((InArray(Ctr + 1) And 240) \ 16)))
                bytOut(Cnt + 2) = pbBase64Byt((((InArray(Ctr + 1) And 15) * 4) + ((InArray(Ctr + 2) And 192) \ 64)))
                bytOut(Cnt + 3) = pbBase64Byt(InArray(Ctr + 2) And 63)
                Cnt = Cnt + 4
                intCnt = intCnt + 1
                Ctr = Ctr + 3
            End While
            ' The zero bytes added as padding encoded as ordinary characters, so the last one or
            ' two characters are overwritten with 61, the code for '='.
            If intPadLen = 1 Then
                bytOut(Cnt - 1) = 61
            ElseIf (intPadLen = 2) Then
                bytOut(Cnt - 1) = 61
                bytOut(Cnt - 2) = 61
            End If

            ' The last four bytes written are always a data group, so this test always passes and
            ' the output always ends in CRLF.
            If bytOut(Cnt - 2) <> 13 Then
                bytOut(Cnt) = 13
                bytOut(Cnt + 1) = 10
                Cnt = Cnt + 2
            End If
            ' Trim the oversized buffer to the Cnt bytes actually written.
            ReDim Preserve bytOut(Cnt - 1)
            Return bytOut

        Catch ex As System.Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            ' Rethrown so that EncodeMime64Array logs it as well and returns Nothing.
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' replace all occurances of a word pair with a book-end
    ''' one of the more sinister '-not' functions, some how these always do the job that was really wanted.
    ''' </summary>
    ''' <param name="TextString"> input String </param>
    ''' <param name="OpenTag"> The complete opening part of the word pair, includes angular bracket delimiters if required </param>
    ''' <param name="CloseTag"> The second part of the word pair, includes angular bracket delimiters if required </param>
    ''' <remarks> Warning - can be used to remove HTML tags as well - Beware when tags are used as delimiters! </remarks>
    Public Function ReplaceBetweenTags(ByVal TextString As String,
            ByVal OpenTag As String, ByVal CloseTag As String,
            Optional ByVal ReplaceBetweenWith As String = "") As String

        ' This check is outside the Try, so the exception reaches the caller instead of being
        ' logged.
        If OpenTag = CloseTag Then Throw New System.Exception("OpenTag and CloseTag identical in " & System.Reflection.MethodBase.GetCurrentMethod().Name & " [" & OpenTag & "] & [" & CloseTag & "]")

        Dim iFstPos As Integer
        Dim iSndPos As Integer
        Try
            Do
                ' The search resumes one character after the previous opening tag. Both tag
                ' searches ignore case.
                iFstPos = InStr(iFstPos + 1, TextString, OpenTag, vbTextCompare)
                If iFstPos > 0 Then
                    iSndPos = InStr(iFstPos, TextString, CloseTag, vbTextCompare)
                    If iSndPos > 0 Then
                        ' Both tags are kept and only the text between them changes. For example,
                        ' "a[x]b[y]" with "[", "]" and "-" gives "a[-]b[-]".
                        TextString = Left$(TextString, (iFstPos + Len(OpenTag)) - 1) & ReplaceBetweenWith & Mid$(TextString, iSndPos)
                    End If
                End If
            Loop Until iFstPos = 0 Or iSndPos = 0
        Catch ex As System.Exception
            ' On error the text is returned with the replacements made so far.
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        Return TextString
    End Function

    ''' <summary>
    ''' Deleted text between tags
    ''' </summary>
    ''' <param name="TextString">Text to work on </param>
    ''' <param name="OpenTag">Opening tag eg '>></param>
    ''' <param name="CloseTag">Closing tag eg '<<</param>
    ''' <param name="AlsoRemoveTags">If you want to remove the tags as well as the text between them </param>
    ''' <returns>Replaced text</returns>
    Public Function DeleteFirstTaggedSection(ByVal TextString As String,
            ByVal OpenTag As String, ByVal CloseTag As String,
            ByVal AlsoRemoveTags As Boolean) As String
        Try
            Dim OpenLen As Integer
            Dim iFstPos As Integer
            Dim CloseLen As Integer
            Dim iSndPos As Integer

            OpenLen = Len(OpenTag)
            CloseLen = Len(CloseTag)
            ' Only the first opening tag is used, matched without regard to case. If either tag is
            ' not found, the text is returned unchanged.
            iFstPos = InStr(TextString, OpenTag, vbTextCompare)
            If iFstPos > 0 Then
                If AlsoRemoveTags Then
                    OpenLen = 0
                    CloseLen = 0
                End If
                iSndPos = InStr(iFstPos, TextString, CloseTag, vbTextCompare)
                If iSndPos > 0 Then
                    If iFstPos = 1 Then
                        TextString = Left$(TextString, OpenLen) & Mid$(TextString, iSndPos + Len(CloseTag) - CloseLen)
                    Else
                        TextString = Left$(TextString, iFstPos + OpenLen - 1) & Mid$(TextString, iSndPos + Len(CloseTag) - CloseLen)
                    End If
                End If
            End If
        Catch ex As System.Exception
            '-- log this exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        Return TextString
    End Function

    ''' <summary>
    ''' Replaces text between the first occurrence of tags
    ''' </summary>
    ''' <param name="TextString">Text to work on </param>
    ''' <param name="OpenTag">Opening tag eg '>></param>
    ''' <param name="CloseTag">Closing tag eg '<<</param>
    ''' <param name="ReplaceWith">What to replace the text between the tags with </param>
    ''' <param name="AlsoRemoveTags">If you want to remove the tags as well as the text between them </param>
    ''' <returns>Replaced text</returns>
    Public Function ReplaceFirstTaggedSection(ByVal TextString As String,
            ByVal OpenTag As String, ByVal CloseTag As String,
            ByVal ReplaceWith As String, ByVal AlsoRemoveTags As Boolean) As String
        Try
            Dim OpenLen As Integer
            Dim iFstPos As Integer
            Dim CloseLen As Integer
            Dim iSndPos As Integer

            OpenLen = Len(OpenTag)
            CloseLen = Len(CloseTag)
            ' Only the first opening tag is used, matched without regard to case. If either tag is
            ' not found, the text is returned unchanged.
            iFstPos = InStr(TextString, OpenTag, vbTextCompare)
            If iFstPos > 0 Then
                If AlsoRemoveTags Then
                    OpenLen = 0
                    CloseLen = 0
                End If
                iSndPos = InStr(iFstPos, TextString, CloseTag, vbTextCompare)
                If iSndPos > 0 Then
                    If iFstPos = 1 Then
                        TextString = Left$(TextString, OpenLen) & ReplaceWith & Mid$(TextString, iSndPos + Len(CloseTag) - CloseLen)
                    Else
                        TextString = Left$(TextString, iFstPos + OpenLen - 1) +
                            ReplaceWith + Mid$(TextString, iSndPos + Len(CloseTag) - CloseLen)
                    End If
                End If
            End If
        Catch ex As System.Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        Return TextString
    End Function

    ''' <summary>
    ''' pack a given colour as argb and insert between the given enclosing tags
    ''' </summary>
    ''' <param name="Colour"> colour to pack </param>
    ''' <param name="StartTag"> tag to place before the packed colour </param>
    ''' <param name="EndTag"> tag to place after the packed colour </param>
    Public Function EncloseColour(ByVal Colour As System.Drawing.Color,
            ByVal StartTag As String, ByVal EndTag As String) As String

        ' ToArgb gives a signed Integer, so opaque colours are negative. For example, opaque black
        ' is FF000000, written as -16777216.
        EncloseColour = StartTag & Colour.ToArgb() & EndTag

    End Function

    ''' <summary>
    ''' retrieve a single extended colour from delimiters
    ''' </summary>
    ''' <param name="strData"> source </param>
    ''' <param name="StartTag"> start of the colour spec </param>
    ''' <param name="EndTag"> end of the colour spec </param>
    Public Function ExtractColour(ByVal strData As String,
            ByVal StartTag As String, ByVal EndTag As String) As System.Drawing.Color

        Dim strTemp As String

        Try
            strTemp = cXML.ExtractFromTags(strData, StartTag, EndTag, False)
            ' Text that is not numeric, a value outside the Integer range, or any exception all
            ' give Black.
            If IsNumeric(strTemp) Then Return System.Drawing.Color.FromArgb(CInt(strTemp))
            Return System.Drawing.Color.Black

        Catch ex As System.Exception
            Return System.Drawing.Color.Black
        End Try
    End Function

    ''' <summary>
    ''' replace all occurances of a given pattern in a string with a replacement
    ''' </summary>
    ''' <param name="StringToAlter"> input String </param>
    ''' <param name="LookFor"> Find this in the input string </param>
    ''' <param name="ReplaceWith"> Replace LookFor with this string </param>
    ''' <param name="MatchCase"> True if case sensitive compare </param>
    Public Function MyReplaceF(ByVal StringToAlter As String, ByVal LookFor As String,
            ByVal ReplaceWith As String, Optional ByVal MatchCase As Boolean = False) As String

        If MatchCase Then
            StringToAlter = Replace(StringToAlter, LookFor, ReplaceWith, , , CompareMethod.Binary)
        Else
            ' Text comparison matches without regard to case.
            StringToAlter = Replace(StringToAlter, LookFor, ReplaceWith, , , CompareMethod.Text)
        End If
        Return StringToAlter
    End Function

End Class
