' Holds the options a user picks for an export or printed report, and the report classes read them
' when printing. ApplySettings fills the chapter selection, recipe and Calibre flags from ebook
' export settings and the project's presets, and each later step can override an earlier one. The
' Tags property converts between a space-separated tag string and colTags. Reports take the output
' path from ReportFile, and use colPickedChIDs, VPID, colTags and WithUnused to decide what to
' include.
Option Strict On

Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

Public Class clsPickOpts
	Public EnableTagFilter As Boolean                             'TagFilter for extracts.
	Public EnableVPFilter As Boolean                              'VP filter for extracts.
    Public EnableMobiEpubSelect As Boolean
    Public EnableLatexSelect As Boolean
    Public EnablePrinterSelect As Boolean
    Public EnableAllPresets As Boolean
	Public EnableSceneSummaries As Boolean = True
	Public EnableComments As Boolean = True

	Public PrintSceneListWithTags As Boolean = False
	Public ShowSecondTabFirst As Boolean = False
	''' <summary>
	''' Chapter IDs in the order they will be printed, since reports loop over this collection as it
	''' stands. ApplySettings clears and refills it.
	''' </summary>
	Public colPickedChIDs As New clsCollection(Of Integer)
    Public colPickedScIDs As New clsCollection(Of Integer)
    Public colPickedHighlights As New clsCollection(Of Integer)
    Public UsePreset As Boolean
    Public UseAllPresets As Boolean
    Public SelectedEbookPreset As String = ""
    Public WithUnused As Boolean = False
    Public RunCalibre As Boolean = False
    Public RecipeFilenameForPreset As String = ""
    Public EbookRecipeName As String = ""
    Public EbookExporterName As String = ""     'Ebook exporter settings file picked (blank: none)
    Public PickedFilename As String = ""        'Bare name of the file to export to (blank: the project's)
	Public PauseBatch As Boolean = False
	Public FirstFile As Integer
	Public LastFile As Integer

	Public colTags As New clsCollection(Of String)
	''' <summary>
	''' A value of 0 or less means no viewpoint filter, because reports test VPID &gt; 0 before
	''' comparing it.
	''' </summary>
	Public VPID As Integer = 0

	Private mvarReportFile As String = ""


	Public SceneTextOnly As Boolean
	Public PrintSceneTitles As Boolean
	Public OnlyThisStatus As Integer
    Public TotalWords As Integer = 0
    Public PerHour As Integer = 0
    Public SelectedLatexProfile As String = ""
    Public SaveSummaries As Boolean            'Boolean for export of scene summaries.
	Public SaveComments As Boolean             'Boolean for export of scene comments.
	Public ByChapter As Boolean                'Boolean for export of separate chapter files.
	Public OutputFilename As String = ""       'Output filename.
	Public OutputFolder As String = ""         'Output folder
	Public StartTime As Date                   'Start time of extract

	''' <summary>
	''' Appends each ID followed by a semicolon, so IDs 3 and 7 give "3;7;" and an empty selection
	''' gives "".
	''' </summary>
	Public ReadOnly Property PickedChIDs As String
		Get
			Dim strReturn As String

			strReturn = ""
			For Each j As Integer In colPickedChIDs
				strReturn = strReturn & j & ";"
			Next
			Return strReturn
		End Get
	End Property
	
    Property ReportFile() As String
		Get
			ReportFile = mvarReportFile
		End Get
		Set(value As String)
			mvarReportFile = value
		End Set
	End Property

    ''' <summary>
    ''' The steps run in order and later ones overwrite earlier results. EnableMobiEpubSelect ends
    ''' True only when the settings are not BodyOnly, not ToSingleFiles and not UsePreset.
    ''' </summary>
    Sub ApplySettings(cProject As clsProject, ExportSettings As clsEbookExportSettings, Recipename As String)
        If ExportSettings.BodyOnly = True Then
            EnableMobiEpubSelect = False
        Else
            EnableMobiEpubSelect = True
        End If
        If ExportSettings.ToSingleFiles Then EnableMobiEpubSelect = False

        If ExportSettings.UsePreset Then
            EnableMobiEpubSelect = False
            UsePreset = True
            SelectedEbookPreset = ExportSettings.PresetName
        Else
            EnableAllPresets = False
        End If
        ' A blank recipe falls back to the project's most recently used recipe, which is then
        ' replaced by the selected preset's recipe key if that preset exists. Any exception is
        ' swallowed, leaving whatever value was assigned last.
        If Recipename = "" Then
            Try
                Recipename = cProject.MRUEbookRecipe
                If UsePreset AndAlso cProject.cPresets.Contains(SelectedEbookPreset) Then
                    Recipename = cProject.cPresets.ByKey(SelectedEbookPreset).EbookRecipeKey
                End If
            Catch ex As Exception

            End Try
        End If
        ' When there is a recipe, all chapters that are not unused and are of normal type are
        ' picked in index order, each keyed by its ID as a string.
        If Recipename <> "" Then
            EbookRecipeName = Recipename
            RunCalibre = True
            colPickedChIDs.Clear()
            For cancount As Integer = 1 To cProject.ChapterCount
                Dim canchapter As clsChapter = cProject.Chapters.ChapterByIndex(cancount)
                If Not canchapter.Unused And canchapter.Type = ChapterOrSceneType.Normal Then
                    colPickedChIDs.Add(canchapter.ID, CStr(canchapter.ID), Nothing, Nothing)
                End If
            Next
        End If
        ' With a preset, the preset's chapter list replaces the one built above. Each AKA entry is
        ' a chapter ID as text, and blank entries are skipped. Unused chapters are dropped unless
        ' WithUnused is set. CInt throws on an entry that is not numeric.
        If ExportSettings.UsePreset Then
            colPickedChIDs.Clear()
            Dim canPreset As clsPreset = cProject.cPresets.ByKey(ExportSettings.PresetName)

            For Each AKA As String In canPreset.AKAArray_Legacy
                If AKA.Trim <> "" Then
                    If WithUnused Or Not cProject.ChapterByID(CInt(AKA)).Unused Then
                        colPickedChIDs.Add(CInt(AKA), AKA, Nothing, Nothing)
                    End If
                End If
            Next
            RecipeFilenameForPreset = canPreset.RecipeFilename
            ' The preset's recipe key overrides the earlier RunCalibre and EbookRecipeName. With a
            ' key, Calibre runs only if a mobi or epub override is set. Without a key, both are
            ' cleared.
            If canPreset.EbookRecipeKey.Length > 0 Then
                If canPreset.ExportMobiOverride Or canPreset.ExportEpubOverride Then RunCalibre = True Else RunCalibre = False
                EbookRecipeName = canPreset.EbookRecipeKey
            Else
                RunCalibre = False
                EbookRecipeName = ""
            End If

        End If

    End Sub

    ''' <summary>
    ''' Joins the trimmed, non-blank tags with single spaces. For example, " a", "b " and "" give "a
    ''' b".
    ''' </summary>
    Public Property Tags As String
        Get
            Dim strReturn As String

            strReturn = ""
            For Each strTag As String In colTags
                If strTag.Trim.Length > 0 Then strReturn = strReturn & strTag.Trim & " "
            Next
            Return strReturn.Trim
        End Get
		Set(ByVal strTags As String)
			Dim arrTags As String()
			Dim strTag As String

			colTags.Clear()
			' Splitting on single spaces leaves empty pieces where spaces repeat, and these are
			' dropped, so "x  y" gives x and y. A tag therefore can never contain a space.
			arrTags = strTags.Split(" "c)
			For Each strTag In arrTags
				If strTag.Trim.Length > 0 Then colTags.Add(strTag.Trim, "", Nothing, Nothing)
			Next
		End Set
	End Property

End Class
