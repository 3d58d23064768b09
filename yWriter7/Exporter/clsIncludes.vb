' Expands markup before export by splicing in files named by [include=...] tags. Nested includes
' are followed through a depth counter and a stack of open paths that rejects cycles. [includeif
' ...] tags are spliced in only when their tag list suits the active export tags, and are not
' scanned again. Both routes find and load files through HandleIncludeFile. ExtractLocalVariables
' moves [var name=value] definitions out of the markup into a variable collection, which
' ReplaceAllVars and ApplyFunctions read to fill [name] tags and counter tags such as [name+1].
' ReplaceConstants fills project, scene and date fields.
Imports LibLorbeto
Imports LibLorbeto.Compat.CompatStd
Imports LibLorbetoWin.Globals
Imports LibYW7

Namespace Exporter
''' <summary>
''' Handles [include file=File.ext] tags
''' </summary>
Public Class clsIncludes
    ''' <summary>
    ''' One generator per instance serves every Random(min,max) value parsed by
    ''' ExtractAndAddVariable.
    ''' </summary>
    Dim R As New Random

    ''' <summary>
    ''' Handles [include] :Makes a nested list of included files
    ''' </summary>
    Public Function ReadIncludes(ProjectPath As String, Markup As String) As String
        ' The stack of resolved full paths being expanded starts empty, because the top-level
        ' markup is not itself a file.
        Dim Includes As New List(Of String)
        Return ReadIncludesRecursive(ProjectPath, Markup, Includes, 0)
    End Function

    ''' <summary>
    ''' Copies Markup into a buffer and swaps each [include=...] tag for the file's content, after
    ''' that content has been expanded one level deeper. ActiveIncludes works as a stack: a path is
    ''' pushed before recursing and popped afterwards, so it only ever holds the chain from the top
    ''' markup down to the current file. The same file included twice side by side is allowed, but a
    ''' file that reaches itself through its own includes throws. Depth starts at 0 and each level
    ''' adds 1, so a chain more than 50 levels deep throws.
    ''' </summary>
    Private Function ReadIncludesRecursive(ProjectPath As String, Markup As String, ActiveIncludes As List(Of String), Depth As Integer) As String
        ' Matched without regard to case; an [includeif tag has a space where this text has '=',
        ' so this loop leaves it untouched.
        Const IncludeMatchText As String = "[include="

        ' Nothing to do?
        If String.IsNullOrEmpty(Markup) Then Return Markup

        ' Emergency circuit breaker (to prevent stack blowup from runaway recursion)
        If Depth > 50 Then Throw New Exception($"Maximum include depth of {50.ToString} exceeded.")

        ' Get started
        Dim OutputBuffer As New Text.StringBuilder(Markup.Length)
        ' Index of the first character not yet copied; text from here up to the next tag is copied
        ' verbatim.
        Dim LastEnd As Integer = 0
        Dim StartTagIndex As Integer = Markup.IndexOf(IncludeMatchText, StringComparison.OrdinalIgnoreCase)

        While StartTagIndex >= 0
            ' The first ']' after the tag start closes it. For example, in '[include=a.txt] x' the
            ' start is 0 and the end is 14, giving the directive '[include=a.txt]'.
            Dim EndTagIndex As Integer = Markup.IndexOf("]"c, StartTagIndex)
            ' The unclosed tag and everything after LastEnd are then copied as they stand by the
            ' tail step below.
            If EndTagIndex = -1 Then Exit While ' no closing bracket, bad markup

            ' Append everything before this tag
            OutputBuffer.Append(Markup, LastEnd, StartTagIndex - LastEnd)

            ' Extract the include directive and replace
            Dim IncludeLine As String = Markup.Substring(StartTagIndex, EndTagIndex - StartTagIndex + 1)
            ' HandleIncludeFile fills this ByRef with the path where the file was actually found,
            ' which can be a search folder rather than the name as written.
            Dim OriginalResolved As String = ""
            ' The file is read before the cycle check, so a circular include loads once more and
            ' then throws. A missing or unreadable file throws inside HandleIncludeFile and ends
            ' the whole expansion.
            Dim Replacement As String = HandleIncludeFile(ProjectPath, IncludeLine, OriginalResolved)

            ' Compute normalized resolved path for cycle detection (full path, case-insensitive)
            Dim NormalizedResolved As String = System.IO.Path.GetFullPath(OriginalResolved)

            ' Cycle detection
            If ActiveIncludes.Contains(NormalizedResolved, StringComparer.OrdinalIgnoreCase) Then
                ' Example: a.txt includes b.txt, which includes a.txt again. While b.txt is
                ' expanded the stack still holds a.txt's full path, so the second a.txt is
                ' refused.
                Throw New Exception($"Circular include detected: {NormalizedResolved}")
            End If

            ' Enter this file in the active list
            ActiveIncludes.Add(NormalizedResolved)

            ' The Finally pops the path even when the recursion throws, keeping the stack matched
            ' to the call chain.
            Try
                ' Recurse into replacement content (must happen *before* adding to output buffer)
                Replacement = ReadIncludesRecursive(ProjectPath, Replacement, ActiveIncludes, Depth + 1)
            Finally
                ' Remove the last entry once its processing is complete
                ActiveIncludes.RemoveAt(ActiveIncludes.Count - 1)
            End Try

            ' Add the included content
            OutputBuffer.Append(Replacement)

            ' Move beyond the closing bracket
            LastEnd = EndTagIndex + 1

            ' Find next [include=
            StartTagIndex = Markup.IndexOf(IncludeMatchText, LastEnd, StringComparison.OrdinalIgnoreCase)
        End While

        ' Add any remaining text after the last match
        If LastEnd < Markup.Length Then
            OutputBuffer.Append(Markup, LastEnd, Markup.Length - LastEnd)
        End If

        Return OutputBuffer.ToString()

    End Function

    ''' <summary>
    ''' Handles [includeif file=File.ext tags="chartag1, chartag2, !chartag3"]
    ''' </summary>
    Public Function ReadIncludeIfs(ProjectPath As String, colActiveTags As clsCollection(Of String), Markup As String) As String
        ' The tag list sits between the first space and the first '='. For example, '[includeif
        ' draft, !print=notes.txt]' has the list 'draft, !print' and the file notes.txt.
        Const IncludeMatchText As String = "[includeif"

        Try

            ' Nothing to do?
            If String.IsNullOrEmpty(Markup) Then Return Markup

            ' Get started
            Dim OutputBuffer As New Text.StringBuilder(Markup.Length)
            Dim LastEnd As Integer = 0
            Dim StartTagIndex As Integer = Markup.IndexOf(IncludeMatchText, StringComparison.OrdinalIgnoreCase)

            While StartTagIndex >= 0
                Dim EndTagIndex As Integer = Markup.IndexOf("]"c, StartTagIndex)
                If EndTagIndex = -1 Then Exit While

                ' Append everything before this tag
                OutputBuffer.Append(Markup, LastEnd, StartTagIndex - LastEnd)

                ' Extract the include directive and replace
                Dim IncludeLine As String = Markup.Substring(StartTagIndex, EndTagIndex - StartTagIndex + 1)
                ' Stays empty when the tag list fails, so a rejected tag is dropped from the
                ' output instead of being left in place.
                Dim Replacement As String = String.Empty

                ' Check for tags
                Dim Tags = ExtractTagsFromIncludeLine(IncludeLine)

                If PassesIncludeTags(colActiveTags, Tags) Then
                    ' Worked through on the example above: the list is found after the first space
                    ' and cut out, leaving '[includeif =notes.txt]'.
                    Dim NextLine As String = IncludeLine.Remove(IncludeLine.IndexOf(Tags, IncludeLine.IndexOf(" "c), StringComparison.Ordinal), Tags.Length)
                    ' The example becomes '[include=notes.txt]', which HandleIncludeFile reads
                    ' after its first '='. The resolved path is thrown away and the inserted
                    ' content is not searched for further tags here.
                    NextLine = Replace(NextLine, "[includeif ", "[include", 1, 1, CompareMethod.Text)
                    ' The line passes the check for the tag requirements
                    Replacement = HandleIncludeFile(ProjectPath, NextLine, "")
                End If

                ' Add the included content (if any)
                OutputBuffer.Append(Replacement)

                ' Move beyond the closing bracket
                LastEnd = EndTagIndex + 1

                ' Find next [includeif
                StartTagIndex = Markup.IndexOf(IncludeMatchText, LastEnd, StringComparison.OrdinalIgnoreCase)
            End While

            ' Add any remaining text after the last match
            If LastEnd < Markup.Length Then
                OutputBuffer.Append(Markup, LastEnd, Markup.Length - LastEnd)
            End If

            Return OutputBuffer.ToString()

        Catch ex As Exception
            ' Logged, then rethrown with a bare Throw so the original stack trace is kept.
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Handles load of the file returning the file at the specified path or between specific tags.
    ''' </summary>
    ''' <param name="ProjectPath"></param>
    ''' <param name="Markup">The [include...] line in which to operate</param>
    ''' <returns></returns>
    Private Function HandleIncludeFile(ProjectPath As String, Markup As String, ByRef ResolvedPath As String) As String
        Dim sIncludeLine As String
        Dim bBetween As Boolean
        Dim sStartTag As String
        Dim sEndTag As String
        Try
            ' Takes the trimmed text between the first '=' and the last ']'. For example,
            ' '[include= a.txt,between=(<b>,</b>)]' gives 'a.txt,between=(<b>,</b>)'.
            sIncludeLine = Markup.Substring(Markup.IndexOf("="c) + 1, Markup.LastIndexOf("]"c) - Markup.IndexOf("="c) - 1).Trim
            Dim fn As String = sIncludeLine
            bBetween = False
            sStartTag = ""
            sEndTag = ""

            ' handle between=(tagname) option
            Dim bwi = sIncludeLine.IndexOf(",between=(", System.StringComparison.OrdinalIgnoreCase)
            ' The option marker is the literal ',between=(' with no space before the comma, and
            ' the file name is whatever comes before it.
            If bwi >= 0 Then
                fn = sIncludeLine.Substring(0, bwi).Trim()

                Dim startParen = bwi + ",between=(".Length
                ' The last ')' of the line closes the marker pair, so a marker may itself contain
                ' '(' or ')' as long as one final ')' follows.
                Dim closeParen As Integer = sIncludeLine.LastIndexOf(")"c)
                If closeParen < startParen Then Throw New FormatException("Invalid between= parameter in include: " & Markup)
                Dim inner = sIncludeLine.Substring(startParen, closeParen - startParen)
                ' Only the first comma splits the pair, so the closing marker may contain commas
                ' and the opening one cannot. For example, '<b>,</b>' gives the start '<b>' and
                ' the end '</b>'.
                Dim commaIdx = inner.IndexOf(","c)
                If commaIdx < 0 Then Throw New FormatException("The between= parameter requires opening and closing strings: " & Markup)

                sStartTag = inner.Substring(0, commaIdx).Trim()
                sEndTag = inner.Substring(commaIdx + 1).Trim()
                bBetween = True
            End If

            ' Handle paths
            Dim includeFilePath As String = fn
            Dim blnOK As Boolean = False

            ' A rooted name is checked only as written. A relative name is tried in turn against
            ' the folder of the ProjectPath file, the IncludesPath setting, and an Export
            ' subfolder of that same folder, and the first one that exists wins.
            If System.IO.Path.IsPathRooted(includeFilePath) Then
                ' Absolute path provided
                If cFile.FileExists(includeFilePath) Then
                    blnOK = True
                Else
                    blnOK = False
                End If
            Else
                ' Try relative to ProjectPath
                Dim candidate As String = System.IO.Path.Combine(
                                             System.IO.Path.GetDirectoryName(ProjectPath),
                                              includeFilePath)
                If cFile.FileExists(candidate) Then
                    blnOK = True
                    includeFilePath = candidate
                End If

                ' Try the IncludesPath setting
                If Not blnOK Then
                    Dim includesRoot As String = cSettings.sGet("IncludesPath", "")
                    ' With an empty setting, Path.Combine returns the relative name unchanged.
                    Dim settingsPath As String = System.IO.Path.Combine(includesRoot, includeFilePath)
                    If cFile.FileExists(settingsPath) Then
                        blnOK = True
                        includeFilePath = settingsPath
                    End If
                End If

                ' Try Export\ subfolder relative to ProjectPath (legacy folder structures)
                If Not blnOK Then
                    Dim exportPath As String = System.IO.Path.Combine(
                        System.IO.Path.GetDirectoryName(ProjectPath),
                        "Export",
                        includeFilePath)
                    If cFile.FileExists(exportPath) Then
                        blnOK = True
                        includeFilePath = exportPath
                    End If
                End If
            End If

            ' The message quotes the whole parameter text, including any between= option.
            If Not blnOK Then Throw New Exception("Included file not found: " & sIncludeLine)

            ' Output path
            ResolvedPath = includeFilePath

            Dim fileContent As String = ""
            ' LoadTextFile reports failure through its Boolean result, which is turned into an
            ' exception here.
            If Not cFile.LoadTextFile(includeFilePath, fileContent, False) Then Throw New Exception("Problem reading include file " & includeFilePath)

            If bBetween Then
                fileContent = cXML.ExtractBetweenTags(fileContent, sStartTag, sEndTag)
            End If

            Return fileContent

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Any negative token (!tag) that matches an active tag rejects at once, even after a positive
    ''' token has matched. If the list has at least one positive token, one of them must match. A
    ''' list with only negative tokens, or none at all, passes. For example, 'draft, !print' passes
    ''' with the active tag Draft and fails with print.
    ''' </summary>
    Private Function PassesIncludeTags(colActiveTags As clsCollection(Of String), strTags As String) As Boolean
        Try
            Dim HasPositive = False
            Dim FoundPositive = False

            ' Only commas separate tokens; the spaces around each token are trimmed below, and
            ' matching ignores case and any spaces around the active tags.
            Dim tags As String() = Split(strTags, ",")


            For Each Token As String In tags
                Token = Token.Trim()
                If Token.Length = 0 Then Continue For

                If Token.StartsWith("!", StringComparison.Ordinal) Then
                    ' Negative tag
                    Token = Token.Substring(1).Trim()
                    ' A bare '!' is skipped rather than treated as a tag.
                    If Token.Length = 0 Then Continue For

                    For Each activeTag In colActiveTags
                        If String.Equals(activeTag.Trim(), Token, StringComparison.OrdinalIgnoreCase) Then
                            Return False
                        End If
                    Next
                Else
                    ' Positive tag
                    HasPositive = True
                    For Each activeTag In colActiveTags
                        If String.Equals(activeTag.Trim(), Token, StringComparison.OrdinalIgnoreCase) Then
                            FoundPositive = True
                            Exit For
                        End If
                    Next
                End If
            Next

            ' If all negative tags passed
            If HasPositive Then
                Return FoundPositive
            Else
                Return True
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the trimmed text between the first space and the first '='. If there is no space, or
    ''' no '=' after the space, it returns '', and PassesIncludeTags lets an empty list pass.
    ''' </summary>
    Private Function ExtractTagsFromIncludeLine(strIncludeLine As String) As String
        If IsNullOrWhiteSpace(strIncludeLine) Then Return ""

        Try
            Dim strTags As String = ""
            ' We'll identify the space after "[includeif" then we look for the equals after tags= and grab what is in between.
            Dim intFirstSpaceIndex As Integer = Instr(strIncludeLine, " ", CompareMethod.Text)
            Dim intEqualsIndex As Integer = Instr(strIncludeLine, "=", CompareMethod.Text)
            If intFirstSpaceIndex > 0 And intEqualsIndex > intFirstSpaceIndex Then
                ' Mid is 1-based and starts at the space itself, so the result has a leading space
                ' until the Trim below.
                strTags = Mid(strIncludeLine, intFirstSpaceIndex, intEqualsIndex - intFirstSpaceIndex)
            End If
            If strTags.EndsWith("=") Then
                strTags = strTags.Substring(0, strTags.Length - 1)
            End If

            strTags = strTags.Trim()
            Return strTags

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            ' On error the line is treated as having no tags, which makes the include
            ' unconditional in ReadIncludeIfs.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Handle [var varname:="whatever"]
    ''' </summary>
    ''' <param name="colVars"></param>
    ''' <param name="Markup"></param>
    ''' <returns></returns>
    Public Function ExtractLocalVariables(colVars As clsCollection(Of clsVar), Markup As String) As String
        ' Each pass finds the first '[var ' without regard to case, takes it up to the next ']',
        ' stores the variable, then deletes every copy of that exact definition and searches again
        ' from the start. Each pass removes the text it found, so the loop ends. An unclosed '[var
        ' ' stops the loop and stays in the returned markup.
        Try
            Dim Def As String = ""
            Dim BD As Integer = 0
            Dim ED As Integer = 0
            BD = Instr(Markup, "[var ", CompareMethod.Text)
            While BD > 0
                ED = Instr(BD, Markup, "]", CompareMethod.Text)
                If ED > 0 Then
                    Def = Mid(Markup, BD, ED - BD + 1)
                    ExtractAndAddVariable(colVars, Def)
                    ' Duplicate identical definitions are all removed here after being stored
                    ' once.
                    Markup = Replace(Markup, Def, "")
                    BD = Instr(Markup, "[var ", CompareMethod.Text)
                Else
                    BD = 0
                End If
            End While
            Return Markup
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Parse name=value and add to the collection.
    ''' </summary>
    ''' <param name="colVars">The collection to add the variable to.</param>
    ''' <param name="strDefinition">A string in either formats:
    '''      [var name=value]
    '''      [variable name=value]</param>
    Private Sub ExtractAndAddVariable(colVars As clsCollection(Of clsVar), strDefinition As String)
        ' Takes everything after the first space, drops a trailing ']' and splits at the first '='
        ' into a trimmed name and a trimmed value. The variable is stored under its name,
        ' replacing any earlier one. Text with no space or no '=' is ignored.
        Try
            If Instr(strDefinition, " ", CompareMethod.Text) > 0 Then

                ' Remove the first space plus any subsequent whitespace
                strDefinition = Mid(strDefinition, Instr(strDefinition, " ", CompareMethod.Text) + 1)

                If strDefinition.EndsWith("]") Then
                    strDefinition = strDefinition.Substring(0, strDefinition.Length - 1)
                End If

                Dim cVar As clsVar
                Dim strValue As String = ""
                Dim EqIndex As Integer = Instr(strDefinition, "=", CompareMethod.Text)

                If EqIndex > 0 Then
                    cVar = New clsVar
                    cVar.Name = Left(strDefinition, EqIndex - 1).Trim
                    ' 'name=' with nothing after it gives an empty value.
                    If EqIndex = strDefinition.Length Then
                        cVar.Value = ""
                    Else
                        strValue = strDefinition.Substring(EqIndex).Trim()
                        If strValue.StartsWith("Random(", StringComparison.InvariantCultureIgnoreCase) Then
                            Try
                                ' Val stops at the first character that is not part of a number.
                                ' For example, 'Random(1,6)' gives a minimum of 1 and a maximum of
                                ' 6, and Next(1, 7) then returns 1 to 6 inclusive.
                                Dim iMin As Integer = Val(Mid(strValue, Instr(strValue, "(", CompareMethod.Text) + 1))
                                Dim iMax As Integer = Val(Mid(strValue, Instr(strValue, ",", CompareMethod.Text) + 1).Trim)
                                strValue = R.Next(iMin, iMax + 1)
                                cVar.Value = strValue
                            Catch ex As Exception
                                ' If Next rejects the range, the error is only logged and the
                                ' variable is still stored, without its Value being set by this
                                ' code.
                                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
                            End Try
                        Else
                            cVar.Value = strValue
                        End If
                    End If
                Else
                    Exit Sub
                End If

                ' Removing first lets a later definition of the same name take the place of an
                ' earlier one.
                If colVars.Contains(cVar.Name) Then
                    colVars.Remove(cVar.Name)
                End If
                colVars.Add(cVar, cVar.Name)
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Handles [var name] and [name]
    ''' </summary>
    ''' <param name="colVars"></param>
    ''' <param name="colActiveTags"></param>
    ''' <param name="Generating"></param>
    ''' <param name="Markup"></param>
    ''' <returns></returns>
    Public Function ReplaceAllVars(colVars As clsCollection(Of clsVar), colActiveTags As clsCollection(Of String), Generating As eGenerateType, Markup As String) As String
        ' Strips [mobi_...] spans, then goes through the variables in index order, building
        ' '[Name]' for each. Every occurrence of that tag is replaced, without regard to case, by
        ' the trimmed value. A conditional variable gives its value only for its export type,
        ' through MatchCond. A variable with an export tag filter gives its value only when one of
        ' the active tags matches, and otherwise its tags are erased.
        Try
            ' Strip any nested mobi_ tags
            Markup = cXML.StripBetweenTagsF(Markup, "[mobi_", "]")

            ' This local string hides the class's Random field inside this method.
            Dim R As String = ""
            Dim S As String = ""
            If Markup.Contains("[") = False Then Return Markup
            For X As Integer = colVars.FirstIndex To colVars.LastIndex
                ' Once no '[' remains, no later variable can match, so the loop ends early.
                If Markup.Contains("[") = False Then Exit For
                Dim cVar As clsVar = colVars.Item(X)
                S = "[" & cVar.Name.Trim & "]"
                ' A value is inserted before later variables are handled, so a value that contains
                ' another variable's tag is expanded only if that variable comes later in the
                ' collection.
                If Markup.IndexOf(S, StringComparison.CurrentCultureIgnoreCase) < 0 Then Continue For
                Dim Tag As String = S
                If cVar.Conditional Then
                    R = MatchCond(Generating, cVar)
                Else
                    R = cVar.Value
                End If
                R = cText.ConvertFancyQuotes(R)
                If cVar.ExportTagFilter.Length > 0 Then
                    'Variable has an export tag so we check it and output the value if it matches any active tag for this export
                    Dim TagMatch = False
                    Dim sTag = ""
                    For i As Integer = 1 To colActiveTags.Count
                        sTag = colActiveTags.ByIndex(i)
                        If cVar.ContainsExporterTag(sTag) Then
                            TagMatch = True
                            Exit For
                        End If
                    Next
                    If Not TagMatch Then
                        'Return empty string to remove tag from markup
                        Markup = Replace(Markup, Tag, "", 1, -1, CompareMethod.Text)
                    Else
                        Markup = Replace(Markup, Tag, R.Trim, 1, -1, CompareMethod.Text)
                    End If
                Else
                    'Variable has no export filter
                    Markup = Replace(Markup, Tag, R.Trim, 1, -1, CompareMethod.Text)

                End If
            Next

            Return Markup

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Applies Variable numeric functions
    ''' </summary>
    Public Function ApplyFunctions(colVars As clsCollection(Of clsVar), colActiveTags As clsCollection(Of String), Generating As eGenerateType, Markup As String) As String
        ' For each variable, finds tags made of '[Name', one of - + = : ! and optional digits,
        ' then ']', and replaces each one with the variable's running TransientValue after
        ' updating it. '=' and ':' set the value, '+' and '-' add or subtract, and '!' only prints
        ' it. With no digits, the operand is the current TransientValue itself. For example,
        ' starting from 0, '[Ch=1] [Ch+] [Ch+1]' becomes '1 2 3'.
        Try
            ' Fast exit if no bracketed content
            If Not Markup.Contains("[") Then Return Markup

            ' More granular test later in loop takes into account variable expression syntax

            For X As Integer = colVars.FirstIndex To colVars.LastIndex
                If Markup.Contains("[") = False Then Exit For
                Dim cVar As clsVar = colVars.Item(X)

                ' Escaping lets a name that contains regex characters match literally.
                Dim escapedName = System.Text.RegularExpressions.Regex.Escape(cVar.Name.Trim())
                ' Match both = (literal) and -+: with optional number
                Dim pattern = $"\[{escapedName}(?<op>[-+=:!])(?<value>\d+)?\]"
                Dim matches = System.Text.RegularExpressions.Regex.Matches(Markup, pattern, Text.RegularExpressions.RegexOptions.IgnoreCase)

                ' The matches come from the markup as it stood before this loop. Replacing the
                ' first remaining copy of each match walks them in document order, so the counter
                ' changes from left to right.
                For Each match As System.Text.RegularExpressions.Match In matches
                    Dim op As String = match.Groups("op").Value
                    Dim valueStr As String = match.Groups("value").Value
                    Dim n As Integer
                    'no additional value found after the operator, use cVar.TransientValue
                    If valueStr.Length > 0 Then
                        ' A run of digits beyond the Int32 range throws here.
                        n = Convert.ToInt32(valueStr)
                    Else
                        n = cVar.TransientValue
                    End If

                    Select Case op
                        Case "="
                            cVar.TransientValue = n
                        Case "-"
                            cVar.TransientValue -= n
                        Case "+"
                            cVar.TransientValue += n
                        Case ":"
                            cVar.TransientValue = n
                    End Select

                    ' Replace literally to avoid RegEx interpretation
                    Markup = Replace(Markup, match.Value, cVar.TransientValue.ToString(), 1, 1, CompareMethod.Text)
                Next

            Next

            Return Markup

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Handles [ChapterTitle], [SceneTitle], [VP], [AuthorName], [AuthorBio], [ProjectTitle], [ProjectDesc], [YEAR], [MONTH] and [DAY]
    ''' </summary>
    ''' <param name="p"></param>
    ''' <param name="Scene"></param>
    ''' <param name="Markup"></param>
    ''' <returns></returns>
    Public Function ReplaceConstants(p As clsProject, Scene As clsScene, Markup As String) As String
        ' [SceneTitle], [AuthorName] and [AuthorBio] match in any case. The other fields match
        ' only exactly as written, because Replace compares case-sensitively by default. Dates
        ' come from the local clock without padding, so March gives '3'.
        Try
            ' Fast exit if no bracketed content
            If Not Markup.Contains("[") Then Return Markup

            Markup = Replace(Markup, "[ChapterTitle]", p.ChapterByID(Scene.BelongsToChID).Title)
            Markup = Replace(Markup, "[SceneTitle]", Scene.Title, 1, -1, CompareMethod.Text)
            ' [VP] becomes empty when the scene's viewpoint ID is not a character in the project.
            If p.Chars.Contains(Scene.ViewPointID) Then
                Markup = Replace(Markup, "[VP]", p.CharByID(Scene.ViewPointID).Title)
            Else
                Markup = Replace(Markup, "[VP]", "")
            End If
            Markup = Replace(Markup, "[AuthorName]", p.AuthorName, 1, -1, CompareMethod.Text)
            Markup = Replace(Markup, "[AuthorBio]", p.AuthorBio, 1, -1, CompareMethod.Text)
            Markup = Replace(Markup, "[ProjectTitle]", p.Title)
            Markup = Replace(Markup, "[ProjectDesc]", p.DescText)
            Markup = Replace(Markup, "[YEAR]", Now.Year.ToString, 1, -1, CompareMethod.Binary)
            Markup = Replace(Markup, "[MONTH]", Now.Month.ToString, 1, -1, CompareMethod.Binary)
            Markup = Replace(Markup, "[DAY]", Now.Day.ToString, 1, -1, CompareMethod.Binary)
            Return Markup
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Return the relevant conditional value from the GenerateType Enum
    ''' </summary>
    Private Function MatchCond(Generating As eGenerateType, cVar As clsVar) As String
        ' The variable gives its value only when ExportCondition is exactly the phrase for the
        ' current export type, and RTF uses RTFValue instead. Any other export type gets Value
        ' whatever the condition says.
        If Generating = eGenerateType.html Then
            If cVar.ExportCondition = "Only when exporting to Html" Then
                Return cVar.Value
            Else
                Return ""
            End If
        End If
        If Generating = eGenerateType.Latex Then
            If cVar.ExportCondition = "Only when exporting to LaTeX" Then
                Return cVar.Value
            Else
                Return ""
            End If
        End If
        If Generating = eGenerateType.Rtf Then
            If cVar.ExportCondition = "Only when exporting to Rtf" Then
                Return cVar.RTFValue
            Else
                Return ""
            End If
        End If
        If Generating = eGenerateType.docx Then
            If cVar.ExportCondition = "Only when exporting to DocX" Then
                Return cVar.Value
            Else
                Return ""
            End If
        End If
        Return cVar.Value
    End Function

End Class
End Namespace
