' Expands a scene's markup for export. Include and includeif slugs are replaced by text from other
' files or other projects, `[var name=value]` definitions are moved into the variable collection
' and removed, and registered renames are applied. Variable values and a fixed set of project and
' scene constants are then substituted, and plain-text exports also lose some formatting tags.
' MarkupWithParsedVars fixes the order so that included text also passes through the variable and
' constant steps. Including scenes or chapters of another project calls MarkupWithParsedVars
' recursively on that project. The Random generator and the rename list live at module level, so
' they persist across calls.
Option Strict On
Option Explicit On
Option Infer On

Imports System.Text
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Compat.CompatStd
Imports LibLorbeto.Globals

Public Module modParseMarkupVars

    ''' <summary>
    ''' A rename pair stored with its brackets already attached, e.g. OldVar "[Hero]" and NewVar
    ''' "[Lead]", so it can be applied by plain text replacement.
    ''' </summary>
    Public Structure VarSwitch
        Public OldVar As String
        Public NewVar As String
    End Structure

    ''' <summary>
    ''' One generator instance serves every Random(a,b) variable definition across all calls.
    ''' </summary>
    Private R As Random = New Random
    ''' <summary>
    ''' Keyed by the old name without brackets and filled only through AddVarSwitch; nothing in this
    ''' module removes entries, so renames apply to every later scene.
    ''' </summary>
    Private colVarSwitch As clsCollection(Of VarSwitch) = New clsCollection(Of VarSwitch)
    Private cMarkupToHTML As New LibLorbeto.clsMarkupToHTML

    ''' <summary>
    ''' Returns the fully expanded markup for one scene. colVars is changed in place: local
    ''' definitions found in the scene are added or replaced, so later scenes parsed with the same
    ''' collection see them.
    ''' </summary>
    Public Function MarkupWithParsedVars(P As clsProject, Scene As clsScene, colActiveTags As clsCollection(Of String), FinalExportType As eFinalExportType, SceneSep As String, colVars As clsCollection(Of clsVar)) As String
        Try
            Dim sc As String = Scene.Markup

            ' Plain includes run before includeifs, and both run before variable parsing, so any
            ' `[var]` definitions, variable slugs and constants inside included text are handled
            ' like the scene's own text.
            sc = ReadIncludes(P, sc, SceneSep, FinalExportType, colActiveTags)
            sc = ReadIncludeIfs(P, Scene, colActiveTags, sc, SceneSep, FinalExportType)

            '#Now we have to parse any local vars stored in the current scene into the core array
            sc = ExtractLocalVariables(colVars, sc)

            '#We check for any 'switched' vars before replacing vars with their values 
            For Each cSwitch As VarSwitch In colVarSwitch
                ' Renames are applied case-insensitively and before substitution, so a slug under
                ' the old name picks up the new variable's value; e.g. after
                ' AddVarSwitch("Hero","Lead"), "[hero]" becomes "[Lead]" and is then filled from
                ' the variable Lead.
                sc = Replace(sc, cSwitch.OldVar, cSwitch.NewVar, 1, -1, CompareMethod.Text)
            Next

            sc = ReplaceAllVars(colVars, colActiveTags, FinalExportType, sc)


            ' Runs after variable substitution, so a variable value that contains "[AuthorName]"
            ' or "[YEAR]" is still filled in.
            sc = ReplaceConstants(P, Scene, sc)

            ' Only plain text loses tags here; every other export type gets the markup with its
            ' formatting tags untouched.
            If FinalExportType = eFinalExportType.PlainText Then
                sc = StripMarkupFormatting(sc)
            Else
                '#no further parsing needed
            End If
            Return sc
        Catch ex As Exception
            LibLorbeto.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            ' The exception is logged with the current method and rethrown to the caller
            ' unchanged.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Scans case-insensitively for "[var " and takes everything up to the first following "]" as
    ''' one definition. It stores the definition, removes it from the markup, and restarts the
    ''' search from the start because positions have shifted. For example, "A[var x=5]B" returns
    ''' "AB" and leaves x=5 in colVars. A value cannot contain "]", since the slug ends at the first
    ''' one.
    ''' </summary>
    Private Function ExtractLocalVariables(colVars As clsCollection(Of clsVar), Markup As String) As String
        Try
            Dim strVarDef As String = ""
            Dim iVarStart As Integer = 0
            Dim iVarEnd As Integer = 0

            iVarStart = InStr(Markup, "[var ", CompareMethod.Text)
            Do While iVarStart > 0
                iVarEnd = InStr(iVarStart, Markup, "]", CompareMethod.Text)
                If iVarEnd > 0 Then
                    strVarDef = Mid(Markup, iVarStart, iVarEnd - iVarStart + 1)
                    '# now check whether the var is already in the collection before adding it
                    '# if not, then we add it to the core vars array
                    '# then we remove the defining slug from the markup
                    ExtractAndAddVariable(colVars, strVarDef)
                    ' Every identical copy of the slug is removed in one pass, so a repeated
                    ' definition is stored only once per scan.
                    Markup = Replace(Markup, strVarDef, "")
                    iVarStart = InStr(Markup, "[var ", CompareMethod.Text)
                Else
                    ' An unterminated "[var " ends the scan and stays in the returned markup.
                    iVarStart = 0
                End If
            Loop

            Return Markup
        Catch ex As Exception
            LibLorbeto.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Parses a slug such as "[var Mood = happy]". It takes the text after the first space ("Mood =
    ''' happy]"), drops the trailing "]", and splits at the first "=", trimming both sides: Name
    ''' "Mood", Value "happy". A slug with no space or no "=" adds nothing. A value starting with
    ''' Random( is replaced by a random integer.
    ''' </summary>
    Private Sub ExtractAndAddVariable(colVars As clsCollection(Of clsVar), strDefinition As String)
        Try
            If InStr(strDefinition, " ", CompareMethod.Text) > 0 Then
                Dim strValue As String = ""
                strDefinition = Mid(strDefinition, InStr(strDefinition, " ", CompareMethod.Text) + 1)
                If strDefinition.EndsWith("]") Then strDefinition = strDefinition.Substring(0, strDefinition.Length - 1)

                Dim iValue As Integer = InStr(strDefinition, "=", CompareMethod.Text)
                If iValue > 0 Then
                    Dim cVar As New clsVar
                    cVar.Name = Left(strDefinition, iValue - 1).Trim
                    ' iValue is the 1-based position of "=", so equal to the length means nothing
                    ' follows it and the value is empty.
                    If iValue = strDefinition.Length Then
                        cVar.Value = ""
                    Else
                        ' Substring is 0-based, so starting at the 1-based position of "=" begins
                        ' just after it.
                        strValue = strDefinition.Substring(iValue).Trim
                        If strValue.StartsWith("Random(", StringComparison.InvariantCultureIgnoreCase) Then
                            'Example strRandom: Random(1,20)
                            Try
                                ' For "Random(1,20)", the text after "(" is "1,20)" and Val reads
                                ' 1; the text after "," is "20)" and Val reads 20. Val yields 0
                                ' for text without a leading number, so "Random(a,b)" gives 0 and
                                ' 0.
                                Dim iVal1 As Integer = CInt(Val(Mid(strValue, Instr(strValue, "(", CompareMethod.Text) + 1)))
                                Dim iVal2 As Integer = CInt(Val(Mid(strValue, Instr(strValue, ",", CompareMethod.Text) + 1).Trim))
                                ' Next excludes its upper bound, so adding 1 makes the range
                                ' inclusive: Random(1,20) yields 1 through 20. If the first number
                                ' is larger than the second, Next throws, and the handler below
                                ' logs the error without assigning a value.
                                strValue = CStr(R.Next(iVal1, iVal2 + 1))
                                cVar.Value = strValue
                            Catch ex As Exception
                                LibLorbeto.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
                            End Try
                        Else
                            cVar.Value = strValue
                        End If
                    End If
                    ' A definition with an existing name replaces the stored one, so the last
                    ' definition met wins.
                    If colVars.Contains(cVar.Name) Then
                        colVars.Remove(cVar.Name)
                    End If
                    colVars.Add(cVar, cVar.Name, Nothing, Nothing)
                End If
            End If
        Catch ex As Exception
            LibLorbeto.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Each pattern needs a slash, a letter and one digit before "]", with the opening "["
    ''' optional. For example, "[/h2]" and "[/b1]" are removed, while opening tags are not matched.
    ''' The character class also accepts a literal "|".
    ''' </summary>
    Public Function StripMarkupFormatting(strMarkup As String) As String
        strMarkup = Text.RegularExpressions.Regex.Replace(strMarkup, "\[?/h[0-9]\]", "")
        strMarkup = Text.RegularExpressions.Regex.Replace(strMarkup, "\[?/[i|b|u|s|c|l|r][0-9]\]", "")
        Return strMarkup
    End Function

    ''' <summary>
    ''' Both names must be non-empty and different. Only the first registration for a given old name
    ''' is kept, and later calls with the same old name are ignored.
    ''' </summary>
    Public Sub AddVarSwitch(OldName As String, NewName As String)
        If OldName <> NewName And OldName.Length > 0 And NewName.Length > 0 Then
            If colVarSwitch.Contains(OldName) = False Then
                Dim cSwitch As New VarSwitch
                cSwitch.OldVar = "[" & OldName & "]"
                cSwitch.NewVar = "[" & NewName & "]"
                colVarSwitch.Add(cSwitch, OldName, Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces each "[include=...]" slug, found case-insensitively up to the next "]", with the
    ''' text HandleIncludeFile returns. Because the search restarts at the beginning after each
    ''' replacement, include slugs inside included text are expanded too. "[includeif" slugs are not
    ''' matched here because they have no "=" directly after "include".
    ''' </summary>
    Private Function ReadIncludes(P As clsProject, Markup As String, SceneSep As String,
                                  FinalExportType As eFinalExportType,
                                  colActiveTags As clsCollection(Of String)) As String
        'colActiveTags should be the ActiveTagsIDList
        Try
            Dim strPresent As String = ""
            Dim strIncludeLine As String = ""
            Dim iIncludeStart As Integer = 0
            Dim iIncludeEnd As Integer = 0
            iIncludeStart = InStr(Markup, "[include=", CompareMethod.Text)

            Do While iIncludeStart > 0
                iIncludeEnd = InStr(iIncludeStart, Markup, "]", CompareMethod.Text)
                If iIncludeEnd > 0 Then
                    strIncludeLine = Mid(Markup, iIncludeStart, iIncludeEnd - iIncludeStart + 1)
                    strPresent = HandleIncludeFile(P, P.ProjectPath(), strIncludeLine, SceneSep, FinalExportType, colActiveTags)
                    ' All identical slugs are replaced with the one result, so a file named twice
                    ' in the same way is read only once.
                    Markup = Replace(Markup, strIncludeLine, strPresent)
                    iIncludeStart = InStr(Markup, "[include=", CompareMethod.Text)
                Else
                    iIncludeStart = 0
                End If
            Loop

            Return Markup
        Catch ex As System.Exception
            LibLorbeto.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' For each variable whose "[Name]" appears in the markup, the replacement text comes from
    ''' MatchCond for conditional variables, or from Value with fancy quotes converted otherwise.
    ''' Variables are handled in collection order, so a value containing another variable's slug is
    ''' filled only if that variable comes later. An ExportTagFilter can blank the slug entirely.
    ''' </summary>
    Private Function ReplaceAllVars(colVars As clsCollection(Of clsVar), colActiveTags As clsCollection(Of String),
                                    FinalExportType As eFinalExportType, Markup As String) As String
        Try
            '# Make sure we never export any unfilled [mobi_ tags
            Markup = LibLorbeto.Globals.cXML.StripBetweenTagsF(Markup, "[mobi_", "]")

            Dim strVarDef As String = ""
            Dim strVarMarkup As String = ""

            For i As Integer = colVars.FirstIndex To colVars.LastIndex
                Dim cVar As clsVar = colVars.Item(i)
                strVarMarkup = "[" & cVar.Name.Trim & "]"
                ' The check ignores case, and the replacements below use CompareMethod.Text, so
                ' "[hero]" is filled by a variable named "Hero".
                If Markup.IndexOf(strVarMarkup, StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                    ' CBool("1") evaluates to True, so this branch handles variables marked as
                    ' conditional.
                    If cVar.Conditional = CBool("1") Then
                        strVarDef = MatchCond(FinalExportType, cVar)
                    Else
                        strVarDef = cVar.Value

                        strVarDef = LibLorbeto.Globals.cText.ConvertFancyQuotes(strVarDef)

                    End If
                    If cVar.ExportTagFilter.Length > 0 Then
                        ' The filter is a semicolon list, e.g. "ebook; print" gives the trimmed
                        ' tags "ebook" and "print". One match among the active tags is enough to
                        ' insert the value.
                        Dim arrTags() As String = Split(cVar.ExportTagFilter, ";")
                        Dim strTag As String
                        Dim bTagActive As Boolean = False
                        For a = 0 To arrTags.Length - 1
                            strTag = arrTags(a).Trim
                            For b = 1 To colActiveTags.Count()
                                ' colActiveTags is walked by 1-based position, and the comparison
                                ' is exact and case-sensitive under the default binary string
                                ' compare.
                                If colActiveTags.ByIndex(b) = strTag Then
                                    bTagActive = True
                                    Exit For
                                End If
                            Next
                            If bTagActive Then
                                Exit For
                            End If
                        Next
                        ' When none of the filter's tags is active, the slug is removed and no
                        ' text takes its place.
                        If bTagActive = False Then
                            Markup = Replace(Markup, strVarMarkup, "", 1, -1, CompareMethod.Text)
                        Else
                            Markup = Replace(Markup, strVarMarkup, strVarDef.Trim, 1, -1, CompareMethod.Text)
                        End If
                    Else
                        Markup = Replace(Markup, strVarMarkup, strVarDef.Trim, 1, -1, CompareMethod.Text)
                    End If
                End If
            Next

            Return Markup
        Catch ex As Exception
            LibLorbeto.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            Throw
        End Try
    End Function

    ''' <summary>
    ''' For Html, Latex, Rtf and DocX, the value is returned only when ExportCondition equals that
    ''' type's exact sentence, and Rtf returns RTFValue instead of Value. For example, a LaTeX-only
    ''' variable gives "" in an Html export. Any other export type, such as PlainText or Ebook,
    ''' falls through to Value whatever the condition says.
    ''' </summary>
    Private Function MatchCond(FinalExportType As eFinalExportType, cVar As clsVar) As String
        '# #General conditional vars
        If FinalExportType = eFinalExportType.Html Then
            If cVar.ExportCondition = "Only when exporting to Html" Then
                Return cVar.Value
            Else
                Return ""
            End If
        ElseIf FinalExportType = eFinalExportType.Latex Then
            If cVar.ExportCondition = "Only when exporting to LaTeX" Then
                Return cVar.Value
            Else
                Return ""
            End If
        ElseIf FinalExportType = eFinalExportType.Rtf Then
            If cVar.ExportCondition = "Only when exporting to Rtf" Then
                Return cVar.RTFValue
            Else
                Return ""
            End If
        ElseIf FinalExportType = eFinalExportType.DocX Then
            If cVar.ExportCondition = "Only when exporting to DocX" Then
                Return cVar.Value
            Else
                Return ""
            End If
        End If
        Return cVar.Value
    End Function

    ''' <summary>
    ''' Turns one include slug into text. It reads the part after the first "=" up to the first "]",
    ''' picks a mode from its keywords (between, SCID, CHID or PRESET), and resolves the file path.
    ''' It then loads the file. Files whose extension is in ValidYWExtensions are opened as
    ''' projects, and their chosen scenes, chapters or preset export are rendered; any other file is
    ''' used as text, optionally cut between two markers. Missing or unreadable files throw after
    ''' logging.
    ''' </summary>
    Private Function HandleIncludeFile(P As clsProject, ProjectPath As String, Markup As String, SceneSep As String,
                                       FinalExportType As eFinalExportType,
                                       colActiveTags As clsCollection(Of String)) As String
        Dim strPresent As String = ""
        Dim IsSpecificPreset As Boolean
        Dim IsBetween As Boolean
        Try
            Dim strContent As String = ""
            Dim strStart As String = ""
            Dim strEnd As String = ""
            Dim bIsYWFile As Boolean = False
            Dim arrIDsToImport() As String = New String(0) {}

            '# Set IsBetween flag
            IsBetween = False

            '# Trim the slug to reveal the file name and possibly 'between=' keyword
            Dim strSlug As String = Mid(Markup, Instr(Markup, "=", CompareMethod.Text) + 1)
            strSlug = Left(strSlug, InStr(strSlug, "]", CompareMethod.Text) - 1)

            '# Set flags for things like "only_scid=" and "only_chid="
            Dim IsSpecificChapter As Boolean
            Dim IsSpecificScene As Boolean

            If strSlug.IndexOf("between=", IgnoreCase) >= 0 Then
                ' Exactly three comma parts are expected: the file, "between=(" followed by the
                ' start marker, and the end marker with two trailing characters that are cut off
                ' below. Markers therefore cannot contain commas.
                Dim arr() As String = Split(strSlug, ",")
                If arr.Length > 3 Then
                    Throw New Exception("Please don't include extra commas when using the 'between=' keyword")
                End If
                strSlug = arr(0)
                strStart = arr(1)
                strEnd = arr(2)
                strStart = Replace(strStart, "between=(", "").Trim
                strEnd = strEnd.Substring(0, strEnd.Length - 2).Trim 'chop off close quote AND close bracket: ]"
                IsBetween = True
            ElseIf strSlug.IndexOf("SCID=", IgnoreCase) >= 0 Then
                ' "notes SCID=3;5" gives the IDs "3" and "5" and the file name "notes". Empty
                ' entries from doubled semicolons are dropped. The 5 skips the five characters of
                ' the keyword, and InStr with CompareMethod.Text finds it in any case, just as the
                ' IndexOf test above does.
                arrIDsToImport = Mid(strSlug, InStr(strSlug, "SCID=", CompareMethod.Text) + 5).Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
                strSlug = Left(strSlug, InStr(strSlug, "SCID=", CompareMethod.Text) - 1).Trim
                IsSpecificScene = True
            ElseIf strSlug.IndexOf("CHID=", IgnoreCase) >= 0 Then
                arrIDsToImport = Mid(strSlug, InStr(strSlug, "CHID=", CompareMethod.Text) + 5).Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
                strSlug = Left(strSlug, InStr(strSlug, "CHID=", CompareMethod.Text) - 1).Trim
                strSlug = LibLorbeto.Globals.cText.StripDblQuotes(strSlug)
                IsSpecificChapter = True
            ElseIf strSlug.IndexOf("PRESET=", IgnoreCase) >= 0 Then
                strPresent = Mid(strSlug, InStr(strSlug, "PRESET=", CompareMethod.Text) + 7)
                strSlug = Left(strSlug, InStr(strSlug, "PRESET=", CompareMethod.Text) - 1).Trim
                strSlug = LibLorbeto.Globals.cText.StripDblQuotes(strSlug)
                IsSpecificPreset = True
            End If

            Dim FileToImport As String = strSlug

            ' Whether the file is opened as a project depends only on its extension being found,
            ' ignoring case, within ValidYWExtensions.
            If ValidYWExtensions.IndexOf(LibLorbeto.Globals.cFile.ExtOnly(FileToImport), IgnoreCase) >= 0 Then
                bIsYWFile = True
            Else
                bIsYWFile = False
            End If

            '# Get the file path
            If FileToImport = LibLorbeto.Globals.cFile.FileOnly(FileToImport) Then
                '# No slashes, no path, assume Current and IncludesPath
                Dim strFP As String = IO.Path.Combine(ProjectPath, FileToImport)
                ' A bare file name is looked up first in the project folder and then in the
                ' IncludesPath setting. If neither exists, the name is left as is and fails the
                ' existence check below.
                If LibLorbeto.Globals.cFile.FileExists(strFP) Then
                    FileToImport = strFP
                Else
                    strFP = IO.Path.Combine(LibLorbeto.Globals.cSettings.sGet("IncludesPath", ""), FileToImport)
                    If LibLorbeto.Globals.cFile.FileExists(strFP) Then
                        FileToImport = strFP
                    End If
                End If
            ElseIf FileToImport.Contains(":\") = False And FileToImport.StartsWith("/") = False Then
                ' A relative path that is neither a Windows drive path nor rooted at "/" is
                ' combined with the project folder after its slashes are converted. If that file
                ' is missing, it is tried under IncludesPath.
                Dim strFP As String = LibLorbeto.Globals.cFile.ConvertSlashes(FileToImport)
                strFP = IO.Path.Combine(ProjectPath, strFP)
                If LibLorbeto.Globals.cFile.FileExists(strFP) Then
                    FileToImport = strFP
                Else
                    strFP = IO.Path.Combine(LibLorbeto.Globals.cSettings.sGet("IncludesPath", ""), FileToImport)
                    If LibLorbeto.Globals.cFile.FileExists(strFP) Then
                        FileToImport = strFP
                    End If
                End If
            ElseIf LibLorbeto.SJFile.SEPCHAR = "/" Then
                ' A drive-letter path cannot be used on a system whose separator is "/", so it is
                ' rejected before any lookup.
                Throw New Exception("Include file path seems to be Windows-specific, cannot convert to unix-style path")
            End If

            If LibLorbeto.Globals.cFile.FileExists(FileToImport) = False Then
                Throw New Exception("Include file " & FileToImport & " not found. Please fix!")
            End If

            ' LoadTextFile fills strContent by reference and reports success; a False result
            ' throws below.
            If LibLorbeto.Globals.cFile.LoadTextFile(FileToImport, strContent, False) Then
                If bIsYWFile Then
                    Dim cTemp As New clsProject
                    ' The included project is parsed from the loaded XML into a separate
                    ' clsProject. Its own variables, not the caller's, are used for the scenes
                    ' rendered from it.
                    cTemp.ExtractEntireProjectFromXML(LibLorbeto.Globals.cFile.PathOnly(FileToImport), strContent)

                    '# Load any vars from the cTemp project
                    Dim colVars As clsCollection(Of clsVar) = modExtractVars.ExtractVars(cTemp)

                    If IsSpecificPreset Then
                        Dim PresetForExport As String = strPresent
                        If cTemp.cPresets.Contains(PresetForExport) Then
                            Dim Preset As clsPreset = cTemp.cPresets.ByKey(PresetForExport)
                            ' The preset is exported in full into P's ebook export folder. Only
                            ' the resulting "<RecipeFilename>.html" is read back, keeping its body
                            ' with an "<html>" prefix.
                            Dim cHI As New clsExportToEPUBIntegrated(True)
                            Dim OutFolder As String = P.MakeEbookExportPath()
                            cHI.ExportPreset(cTemp, False, Preset, OutFolder)
                            Dim OutPath As String = IO.Path.Combine(OutFolder, Preset.RecipeFilename & ".html")
                            strContent = LibLorbeto.Globals.cFile.ReadUnicodeForcedF(OutPath)
                            strContent = "<html>" & LibLorbeto.Globals.cXML.Extract(strContent, "body")
                        End If
                    ElseIf IsSpecificScene Then
                        Dim sbScenes As New Text.StringBuilder
                        Dim strOutput As String
                        ' Scenes appear in the order their IDs are listed. SceneSep goes on its
                        ' own line before each scene after the first unless that scene has
                        ' AppendToPrevious set. A non-numeric ID makes CInt throw, which the outer
                        ' handler logs and rethrows.
                        For i = 0 To arrIDsToImport.Length - 1
                            Dim strID As String = arrIDsToImport(i)
                            Dim sc As clsScene = cTemp.SceneByID(CInt(strID))
                            If i > 0 Then
                                If sc.AppendToPrevious = False Then
                                    sbScenes.AppendLine(SceneSep)
                                End If
                            End If
                            ' Each scene goes through the full pipeline recursively, so its own
                            ' includes, variables and constants are expanded against the included
                            ' project.
                            strOutput = MarkupWithParsedVars(cTemp, sc, colActiveTags, FinalExportType, SceneSep, colVars)
                            sbScenes.AppendLine(strOutput)
                        Next
                        strContent = sbScenes.ToString
                    ElseIf IsSpecificChapter Then
                        Dim sbMarkup As New Text.StringBuilder
                        Dim sbScMarkup As New Text.StringBuilder
                        Dim intCompiledScenes As Integer = 0
                        ' Narrative chapters of the included project that are left out of the list
                        ' are logged and added to the shared export-warning list, but the listed
                        ' chapters are still rendered.
                        Dim ChIsInNarrative As List(Of clsChapter) = IsMissingNarrativeChapter(cTemp, arrIDsToImport)
                        If ChIsInNarrative.Count > 0 Then
                            'Need to alert the user that there are missing narrative chapters...
                            Dim strChTitleList As String = ""
                            For Each ch As clsChapter In ChIsInNarrative
                                strChTitleList = strChTitleList & "[" & CStr(ch.ID) & "] " & ch.Title & ";"
                                Dim WarnItem As New NorriDex.modExportWarnings.MissingNarrativeChapterInfo
                                WarnItem.ProjectFile = cTemp.FileWithPath
                                WarnItem.ChID = ch.ID
                                NorriDex.modExportWarnings.MissingNarrativeChapterErrors.Add(WarnItem)
                            Next
                            LibLorbeto.Globals.cLog.AddAction("These narrative chapters were all missing from the included project exporter: " & strChTitleList)
                        End If
                        ' intCompiledScenes is not reset per chapter, so SceneSep goes before
                        ' every rendered scene after the first across all chapters, except those
                        ' with AppendToPrevious set.
                        For c = 0 To arrIDsToImport.Length - 1
                            sbScMarkup.Clear()
                            Dim strID As String = arrIDsToImport(c)
                            For Each sc As clsScene In cTemp.ScenesInChapter(CInt(strID), False)
                                Dim bAdd As Boolean = True
                                If sc.Type <> eSceneType.ChapterHeading Then bAdd = False
                                ' With scene-specific export conditions, Html and Ebook exports
                                ' both follow ExportWhenHTML and Latex follows ExportWhenLaTeX.
                                ' Other export types ignore these flags.
                                If sc.ExportCondSpecific Then
                                    If FinalExportType = eFinalExportType.Html And sc.ExportWhenHTML = False Then
                                        bAdd = False
                                    ElseIf FinalExportType = eFinalExportType.Ebook And sc.ExportWhenHTML = False Then
                                        bAdd = False
                                    ElseIf FinalExportType = eFinalExportType.Latex And sc.ExportWhenLaTeX = False Then
                                        bAdd = False
                                    End If
                                End If
                                If bAdd Then
                                    Dim strSMarkup As String = MarkupWithParsedVars(cTemp, sc, colActiveTags, FinalExportType, SceneSep, colVars)
                                    If strSMarkup.Length > 0 Then
                                        ' Scenes that render to an empty string are skipped
                                        ' entirely and do not count toward the separator rule.
                                        If intCompiledScenes >= 1 And sc.AppendToPrevious = False Then
                                            sbScMarkup.Append(SceneSep)
                                        End If
                                        sbScMarkup.AppendLine(strSMarkup)
                                        intCompiledScenes += 1
                                    End If
                                End If
                            Next
                            sbMarkup.Append(sbScMarkup.ToString)
                        Next
                        strContent = sbMarkup.ToString
                    Else
                        '#default is the whole other project's TEXT in parsed format...
                        Throw New Exception("STUB: Import of a whole other project not yet implemented")
                    End If
                Else
                    ' Non-project files are used whole unless a between range was given. In that
                    ' case only the text between the two markers is kept, and HTML and TeX files
                    ' get format-specific touch-ups.
                    If IsBetween Then
                        strContent = LibLorbeto.Globals.cXML.ExtractBetweenTags(strContent, strStart, strEnd)
                        If LibLorbeto.Globals.cFile.ExtOnly(FileToImport).ToLower.StartsWith("htm") Then
                            strContent = "<html>" & vbCrLf & strContent
                        ElseIf LibLorbeto.Globals.cFile.ExtOnly(FileToImport).ToLower = "tex" Then
                            ' Removes document-level LaTeX commands from the excerpt so they are
                            ' not repeated inside the document the text is inserted into.
                            strContent = Replace(strContent, "\mainmatter", "")
                            strContent = Replace(strContent, "\frontmatter", "")
                            strContent = Replace(strContent, "\pagestyle{plain}", "")
                            strContent = Replace(strContent, "\thispagestyle{empty}", "")
                        End If
                    End If
                    Dim strIncludeWholeHTMLDoc As String = strContent.TrimStart
                    If ContainsHTML(strContent) Then
                        If strIncludeWholeHTMLDoc.StartsWith("<html>", StringComparison.OrdinalIgnoreCase) = False AndAlso
                                    Markup.TrimStart.StartsWith("<html>", StringComparison.OrdinalIgnoreCase) = False Then
                            '#Problem with this interfering with the cHTMLDoc parse
                        End If
                    End If
                End If
            Else
                ' Reached when the file exists but LoadTextFile reports failure.
                Throw New Exception("Problem with include file " & FileToImport & " - Please fix!")
            End If
            Return strContent
        Catch ex As Exception
            LibLorbeto.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Substring test that ignores case and stops at the first hit. The entries are tag prefixes,
    ''' so "&lt;b" also matches "&lt;body" or "&lt;blockquote".
    ''' </summary>
    Private Function ContainsHTML(Content As String) As Boolean
        Dim arrTags = {"<p", "<div", "<span",
                        "<br",
                        "<b", "<i", "<u",
                        "<strong", "<em", "<small", "<big",
                        "<img", "<a",
                        "<table", "<tr", "<td", "<th",
                        "<ul", "<ol", "<li"}
        For Each strTag In arrTags
            If Content.IndexOf(strTag, StringComparison.OrdinalIgnoreCase) >= 0 Then
                Return True
            End If
        Next
        Return False 'default
    End Function

    ''' <summary>
    ''' Collects scene objects instead of rendered text. With UseSCID, it takes each listed scene ID
    ''' and skips IDs that SceneByID returns Nothing for. Otherwise it walks each listed chapter and
    ''' keeps scenes of type ChapterHeading. Html and Ebook drop scenes whose ExportWhenHTML is
    ''' False and Latex drops those whose ExportWhenLaTeX is False, but only for scenes with
    ''' ExportCondSpecific set.
    ''' </summary>
    Private Function GetImportedScenes(cTemp As clsProject,
                                       IDArr() As String, UseSCID As Boolean,
                                       FinalExportType As eFinalExportType) As List(Of clsScene)
        'IDArr is either just scenes, or chapters to populate with all scenes
        Dim colImportedScenes As New List(Of clsScene)
        If UseSCID Then
            For Each strID In IDArr
                Dim scImport As clsScene = cTemp.SceneByID(CInt(strID))
                If scImport IsNot Nothing Then
                    colImportedScenes.Add(scImport)
                End If
            Next
        Else
            For Each strID In IDArr
                For Each scImport As clsScene In cTemp.ScenesInChapter(CInt(strID), False)
                    If scImport.Type = eSceneType.ChapterHeading Then
                        If scImport.ExportCondSpecific Then
                            If FinalExportType = eFinalExportType.Html AndAlso scImport.ExportWhenHTML = False Then
                                'don't add anything
                            ElseIf FinalExportType = eFinalExportType.Ebook AndAlso scImport.ExportWhenHTML = False Then
                                'don't add anything
                            ElseIf FinalExportType = eFinalExportType.Latex AndAlso scImport.ExportWhenLaTeX = False Then
                                'don't add anything
                            Else
                                colImportedScenes.Add(scImport)
                            End If
                        Else
                            colImportedScenes.Add(scImport)
                        End If
                    End If
                Next
            Next
        End If
        Return colImportedScenes
    End Function

    ''' <summary>
    ''' Handles slugs like "[includeif teen, pretty = horsfall.txt]". If any listed tag is active,
    ''' the tags are cut out and the slug is rewritten as a plain include for HandleIncludeFile;
    ''' otherwise the slug is removed. The search restarts from the beginning after each
    ''' replacement, so includeif slugs inside included text are handled too.
    ''' </summary>
    Private Function ReadIncludeIfs(P As clsProject, Scene As clsScene,
                                    colActiveTags As clsCollection(Of String),
                                    Markup As String, SceneSep As String,
                                    FinalExportType As eFinalExportType) As String
        'colActiveTags should be the ActiveTagsIDList
        Try
            Dim strPresent As String = ""
            Dim strIncludeLine As String = ""
            Dim iIncludeStart As Integer = 0
            Dim iIncludeEnd As Integer = 0
            iIncludeStart = InStr(Markup, "[includeif", CompareMethod.Text)
            Dim strAllTags As String = ""
            Dim strIncludeWithoutTags As String = ""

            Do While iIncludeStart > 0
                iIncludeEnd = InStr(iIncludeStart, Markup, "]", CompareMethod.Text)
                If iIncludeEnd > 0 Then
                    strIncludeLine = Mid(Markup, iIncludeStart, iIncludeEnd - iIncludeStart + 1)

                    '#First we need to strip the includeIf tags
                    strAllTags = ExtractTagsFromIncludeLine(strIncludeLine)
                    If PassesIncludeTags(Scene, colActiveTags, strAllTags) Then
                        '#We are allowed to include, so convert includeif into include keyword
                        strIncludeWithoutTags = strIncludeLine.Remove(strIncludeLine.IndexOf(strAllTags, strIncludeLine.IndexOf(" "c), StringComparison.Ordinal), strAllTags.Length)
                        ' For the example above, removing "teen, pretty" after the first space
                        ' leaves "[includeif  = horsfall.txt]". This replacement then yields
                        ' "[include = horsfall.txt]", and HandleIncludeFile reads everything after
                        ' its first "=".
                        strIncludeWithoutTags = Replace(strIncludeWithoutTags, "[includeif ", "[include", 1, -1, CompareMethod.Text)

                        strPresent = HandleIncludeFile(P, P.ProjectPath(), strIncludeWithoutTags, SceneSep, FinalExportType, colActiveTags)
                    Else
                        ' An includeif whose tags don't pass, including one with no tags at all,
                        ' leaves nothing in the markup.
                        strPresent = ""
                    End If
                    Markup = Replace(Markup, strIncludeLine, strPresent)
                    iIncludeStart = InStr(Markup, "[includeif", CompareMethod.Text)
                Else
                    iIncludeStart = 0
                End If
            Loop

            Return Markup
        Catch ex As System.Exception
            LibLorbeto.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            Throw ex
        End Try
    End Function

    Private Function IsMissingNarrativeChapter(ImportedProject As clsProject, IDArr() As String) As List(Of clsChapter)
        '# This function is used to check whether the source project for this [include]...[/include]
        '# has 'ignore missing chapters' set, so that we know whether to
        '# check proj chapter vs. included project chapter numbers
        '# So we want to check that each project's narrative chapters are being imported to one project
        Dim misngNarrativeChapter As New List(Of clsChapter)
        ' The check runs only when more than two chapter IDs are listed. For example, IDs "1;2;3"
        ' against narrative chapters 1 to 4 return chapter 4, unless its warning is suppressed in
        ' settings. With one or two IDs, the list is always empty.
        If IDArr.Length > 2 Then
            For Each Ch As clsChapter In ImportedProject.ChaptersAsList
                If modFrontAndBackmatter.ChapterIsInNarrative(ImportedProject, Ch.ID) Then
                    If IgnoreNarrativeChidWarning(ImportedProject.FileWithPath, Ch.ID) Then
                    Else
                        ' IDs are compared as text, so "03" in the slug does not count as chapter
                        ' 3.
                        If Array.IndexOf(IDArr, Ch.ID.ToString) < 0 Then
                            misngNarrativeChapter.Add(Ch)
                        End If
                    End If
                End If
            Next
        End If
        Return misngNarrativeChapter
    End Function

    ''' <summary>
    ''' The settings key is built from the project file and chapter ID, and the setting defaults to
    ''' False, so warnings show until the setting is set.
    ''' </summary>
    Private Function IgnoreNarrativeChidWarning(ImportedProjectFile As String, ChIDToIgnore As Integer) As Boolean
        Dim strSetting As String = NorriDex.modExportWarnings.MakeSettingTitle(ImportedProjectFile, ChIDToIgnore)
        Return LibLorbeto.Globals.cSettings.sGet(strSetting, False)
    End Function

    ''' <summary>
    ''' Fills fixed slugs from the scene and project. [SceneTitle], [AuthorName] and [AuthorBio]
    ''' match in any case. [VP], [ProjectTitle], [ProjectDesc] and the date slugs must match
    ''' exactly.
    ''' </summary>
    Private Function ReplaceConstants(p As clsProject, Scene As clsScene, Markup As String) As String
        Try
            Markup = Replace(Markup, "[SceneTitle]", Scene.Title, 1, -1, CompareMethod.Text)
            ' If the scene's viewpoint ID is not among the project's characters, [VP] becomes
            ' empty instead of failing.
            If p.Chars.Contains(Scene.ViewPointID()) Then
                Markup = Replace(Markup, "[VP]", p.CharByID(Scene.ViewPointID()).Title)
            Else
                Markup = Replace(Markup, "[VP]", "")
            End If

            Markup = Replace(Markup, "[AuthorName]", p.AuthorName, 1, -1, CompareMethod.Text)
            Markup = Replace(Markup, "[AuthorBio]", p.AuthorBio, 1, -1, CompareMethod.Text)
            Markup = Replace(Markup, "[ProjectTitle]", p.Title)
            Markup = Replace(Markup, "[ProjectDesc]", p.DescText)

            ' The date is taken from the local clock at parse time, without leading zeros: March
            ' gives "3", not "03".
            Markup = Replace(Markup, "[YEAR]", Now.Year.ToString, 1, -1, CompareMethod.Binary)
            Markup = Replace(Markup, "[MONTH]", Now.Month.ToString, 1, -1, CompareMethod.Binary)
            Markup = Replace(Markup, "[DAY]", Now.Day.ToString, 1, -1, CompareMethod.Binary)

            Return Markup
        Catch ex As Exception
            LibLorbeto.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            Throw ex
        End Try
    End Function


#Region "ReadIncludeIf tag"
    ''' <summary>
    ''' Splits the tag list on commas, trims each entry and skips blank ones. It returns True as
    ''' soon as one entry equals an active tag, ignoring case. For example, "teen, pretty" passes
    ''' when "Pretty" is active. Sc takes no part in the decision.
    ''' </summary>
    Private Function PassesIncludeTags(Sc As clsScene,
                                       colActiveTags As clsCollection(Of String), strTags As String) As Boolean
        Try

            '# Returns True if any of the tags passes
            Dim bPassesTags As Boolean = False
            Dim arrTags() As String = Split(strTags, ",")
            For a = 0 To arrTags.Length - 1 'only have to pass one tag 
                Dim strTag As String = arrTags(a).Trim
                If LibLorbeto.Compat.CompatStd.IsNullOrWhiteSpace(strTag) = False Then
                    For Each strTagName As String In colActiveTags
                        If strTagName.ToLower = strTag.ToLower Then
                            bPassesTags = True
                            Exit For
                        End If
                    Next
                End If
                If bPassesTags Then Exit For
            Next
            Return bPassesTags
        Catch ex As Exception
            LibLorbeto.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the text between the first space and the first "=", trimmed. For "[includeif teen,
    ''' pretty = horsfall.txt]", the space is at 11 and "=" at 25, so Mid takes 13 characters from
    ''' position 11, giving " teen, pretty", which trims to "teen, pretty".
    ''' </summary>
    Private Function ExtractTagsFromIncludeLine(strIncludeLine As String) As String
        If LibLorbeto.Compat.CompatStd.IsNullOrWhiteSpace(strIncludeLine) Then
            Return ""
        End If

        Dim result As String = ""
        Try
            Dim iStart As Integer = InStr(strIncludeLine, " ", CompareMethod.Text)
            Dim iMid As Integer = InStr(strIncludeLine, "=", CompareMethod.Text)

            '# cut off the line start and end so we are just left with the tags list
            If iStart > 0 And iMid > iStart Then
                ' Runs only when a space comes before the "="; otherwise the result stays empty
                ' and the includeif will not pass.
                result = Mid(strIncludeLine, iStart, iMid - (iStart + 1))
            End If
            If result.EndsWith("=") Then
                result = result.Substring(0, result.Length - 1)
            End If

            '# e.g. [include teenager, pretty = horsfall.txt]
            Return result.Trim()
        Catch ex As Exception
            LibLorbeto.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            ' A parsing failure is logged and treated as no tags, so the includeif is dropped
            ' instead of stopping the export.
            Return ""
        End Try
    End Function

#End Region

End Module
