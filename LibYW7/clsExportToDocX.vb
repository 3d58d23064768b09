' Builds one tagged markup text from a project's chosen chapters and scenes and passes it to
' clsWriteDocX to write .docx files. ExportToDocX stores the project, its extracted variables and
' the unused-scene flag in fields, then runs DoExport once for a per-chapter export, once per
' preset, or once for a single named file. DoExport walks the chapter IDs in cOpt.colPickedChIDs
' and appends chapter titles, optional scene summaries, scene text and dividers. Each scene's text
' has its comments handled, its break markers replaced and its format-specific blocks stripped
' before it is appended. cFile.RunFile is then called on the export folder.
Option Strict Off
Option Explicit On

Imports LibLorbeto.DocX
Imports LibLorbeto.Compat
Imports LibLorbeto.Compat.CompatStd
Imports System.Text
Imports LibLorbeto.Globals

Partial Public Class clsExportToDocX
	''' <summary>
	''' Read from settings with defaults and passed to every WriteMarkup call.
	''' </summary>
	Private EditorFontName As String = cSettings.sGet("EditorFontName", "Segoe UI")
	Private EditorFontSize As Single = cSettings.sGet("EditorFontSize", 10.0F)
	Private SaveUnused As Boolean
	Private colVars As clsCollection(Of clsVar)
	Private cProject As clsProject
	Private CW As New clsWriteDocX()

	''' <summary>
	''' Must set colVars and SaveUnused before any DoExport call, because DoExport reads both. In
	''' preset mode cOpt.OutputFilename and colPickedChIDs are overwritten for each preset and keep
	''' the last preset's values afterwards.
	''' </summary>
	Public Sub ExportToDocX(ProjectClass As clsProject, cOpt As clsPickOpts)
		Try

			cProject = ProjectClass

			cOpt.OutputFolder = cProject.ExportFolder

			colVars = modExtractVars.ExtractVars(cProject)

			SaveUnused = cOpt.WithUnused

			If cOpt.ByChapter = True Then
				DoExport(cProject, cOpt)
				cFile.RunFile(cOpt.OutputFolder)
			ElseIf cOpt.UseAllPresets = True Then

				For Each cPreset In cProject.cPresets
					Dim strOutputFilename As String
					With cPreset
						If .RecipeFilename = "" Then
							' With no recipe name the project file's bare name is used, so a
							' project file Novel.yw7 gives Novel.docx in the export folder.
							strOutputFilename = IO.Path.Combine(cProject.ExportFolder, cFile.FileOnly(cFile.FileWithoutExt(cProject.FileWithPath)) & ".docx")
						Else
							strOutputFilename = IO.Path.Combine(cProject.ExportFolder, .RecipeFilename & ".docx")
						End If
						' The preset's chapter list is turned into ordered chapter IDs, honouring
						' the unused-scene option.
						cOpt.colPickedChIDs = cProject.SelectedChapterIDsInOrder(cPreset.LEGACY_ChIDsSemiColonSeparated, cOpt.WithUnused)
						cOpt.OutputFilename = strOutputFilename
						DoExport(cProject, cOpt)
					End With
				Next

				cFile.RunFile(cProject.ExportFolder)

			ElseIf cOpt.OutputFilename <> "" Then
				DoExport(cProject, cOpt)
				cFile.RunFile(cOpt.OutputFolder)
			Else
				' Reached when no mode is chosen and no filename is set. The Catch below logs it
				' and rethrows it.
				Throw New Exception("Export filename cannot be empty in export options!")
			End If
		Catch ex As Exception
			cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' In whole-document mode sb gathers every chapter and is written once at the end. In
	''' per-chapter mode sb is cleared after each chapter, so each file holds only one chapter.
	''' </summary>
	Private Sub DoExport(cProject As clsProject, cOpt As clsPickOpts)
		Dim Chapter As clsChapter
		Dim SceneID As Integer
		Dim CurScene As clsScene
		Dim CompScene As clsScene
		Dim sb As New System.Text.StringBuilder
		Dim colChapterIDs As clsCollection(Of Integer)
		Dim j As Integer = 0
		Dim strStoryPage As String
		Dim CurRTF As String
		Dim CleanFilename As String

		colChapterIDs = cOpt.colPickedChIDs
		strStoryPage = "[c]" & cProject.DocxSceneDivider & "[/c]"
		For Each CurChID In colChapterIDs
			Chapter = cProject.Chapters.ChapterByID(CurChID)

			' A skipped chapter adds no text, but the page-break step below still runs for it.
			If Chapter.RegularChapter = True Or Me.SaveUnused = True Then
				j = j + 1
				sb.AppendLine()
				sb.AppendLine()
				sb.AppendLine()
				' A title beginning with "@" or flagged as suppressed is left out, but the blank
				' lines after it are still added.
				If Not (Chapter.Title.StartsWith("@") Or Chapter.SuppressChapterTitle) Then
					sb.AppendLine("[style=chh]" & Chapter.Title & "[/style]")
				End If
				sb.AppendLine() : sb.AppendLine() : sb.AppendLine() : sb.AppendLine() : sb.AppendLine()
				With Chapter
					For i = 1 To .SceneCount
						SceneID = .SceneIDByIndex(i)
						CurScene = cProject.SceneByID(SceneID)

						If (SaveUnused = True Or CurScene.Unused = False) Then
							If PassesExportFilters(CurScene, cOpt.ByChapter) = True Then

								If cOpt.SaveSummaries Then
									sb.AppendLine("[l]")
									sb.AppendLine("[i]" & CurScene.Title & "[/i]")
									sb.AppendLine("")
									If CurScene.Notes.Trim.Length > 0 Then
										sb.AppendLine("[b]Notes:[/b] [i]" & CurScene.Notes.TrimEnd(vbCrLf.ToCharArray()) & "[/i]")
										sb.AppendLine("")
									End If
									If CurScene.DescText.Trim.Length > 0 Then
										sb.AppendLine("[b]Desc:[/b] [i]" & CurScene.DescText.TrimEnd(vbCrLf.ToCharArray()) & vbCrLf & "[/i]")
										sb.AppendLine("")
									End If
									sb.AppendLine("[/l]")
								End If

								CurRTF = MarkupWithParsedVars(cProject, CurScene, New clsCollection(Of String), eFinalExportType.DocX, "", colVars)

								If CurRTF.Trim.Length > 0 Then
									If cOpt.SaveComments = False Then
										CurRTF = cXML.StripBetweenTagsF(CurRTF, "/*", "*/")
										CurRTF = cText.RemoveDoubleLineFeeds(CurRTF)
									Else
										CurRTF = Replace(CurRTF, "/*", "[b]/*")
										CurRTF = Replace(CurRTF, "*/", "*/[/b]")
									End If

									CurRTF = ReplaceBreaks(CurRTF)
									CurRTF = ClearUnwanted(CurRTF)
									sb.Append(CurRTF)

								End If
							End If

							' A divider goes in only when the next scene is exported (used, or
							' unused scenes are included), passes the filters and does not
							' continue the previous one. The last scene of a chapter never gets one.
							If i < .SceneCount Then
								CompScene = cProject.SceneByChIDAndIndex(Chapter.ID, i + 1)
								If (SaveUnused = True Or CompScene.Unused = False) And PassesExportFilters(CompScene, cOpt.ByChapter) = True Then
									If Not (CompScene.AppendToPrevious = True) Then
										sb.AppendLine()
										sb.AppendLine(strStoryPage)
										sb.AppendLine()
									End If
								End If
							End If
						End If
					Next i
				End With

			End If
			' In whole-document mode every chapter ends with a page break. In per-chapter mode a
			' chapter that added nothing leaves sb empty, so no file is written for it.
			If cOpt.ByChapter = False Then
				sb.AppendLine("[PB]")
			Else
				If sb.Length > 0 Then

					CleanFilename = cFile.CleanStringF(Chapter.Title)
					' The file is named after the cleaned chapter title and placed in the export
					' folder.
					cOpt.OutputFilename = IO.Path.Combine(cProject.ExportFolder, CleanFilename) & ".docx"
					CW.WriteMarkup(sb.ToString, cOpt.OutputFilename, EditorFontName, EditorFontSize)
				End If
				sb.Clear()

			End If

		Next

		'IF EXPORTING A WHOLE DOCUMENT, WRITE TO FILE NOW
		If cOpt.ByChapter = False Then
			CW.WriteMarkup(sb.ToString, cOpt.OutputFilename, EditorFontName, EditorFontSize)
		End If

	End Sub

	''' <summary>
	''' ByChapter is not read. The result is True only when the scene's ExportCondSpecific is False.
	''' </summary>
	Private Function PassesExportFilters(Scene As clsScene, ByChapter As Boolean) As Boolean
		Dim retval As Boolean = False
		If Scene.ExportCondSpecific = False Then
			retval = True
		End If
		Return retval
	End Function

	Private Function ReplaceBreaks(strMarkup As String) As String
		Dim strReplace As String = "[pb]"

		' Break markers from the scene markup become the [pb] tag of the DocX markup.
		strMarkup = Replace(strMarkup, "<RTFBRK>", strReplace)

		Return strMarkup
	End Function

	''' <summary>
	''' Removes each span that opens with one of the five start tags and closes with its matching
	''' end tag, in the order TEX, epub, mobi, htm, rtf.
	''' </summary>
	Private Function ClearUnwanted(strMarkup As String) As String
		Dim strStartTag As String = "<TEX"
		Dim strEndTag As String = "/TEX>"
		strMarkup = cXML.StripBetweenTagsF(strMarkup, strStartTag, strEndTag)

		strStartTag = "<epub"
		strEndTag = "/epub>"
		strMarkup = cXML.StripBetweenTagsF(strMarkup, strStartTag, strEndTag)

		strStartTag = "<mobi"
		strEndTag = "/mobi>"
		strMarkup = cXML.StripBetweenTagsF(strMarkup, strStartTag, strEndTag)

		strStartTag = "<htm"
		strEndTag = "/htm>"
		strMarkup = cXML.StripBetweenTagsF(strMarkup, strStartTag, strEndTag)

		strStartTag = "<rtf"
		strEndTag = "/rtf>"
		strMarkup = cXML.StripBetweenTagsF(strMarkup, strStartTag, strEndTag)

		Return strMarkup
	End Function

End Class
