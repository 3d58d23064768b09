' Holds shared library state: metadata header constants, export and file-name settings, and the
' global keyed databases. It also has two settings-backed properties and SampleProject, which
' builds a starter project. The file-path variables start empty and are read by code such as
' ReloadGlobalVars, so they need to be assigned before that code runs.
Imports System.IO
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals
Imports LibLorbeto.XMLKey

Public Module modGlobals

#Region "Constants"

    ''' <summary>
    ''' The public header is this prefix plus MetaDataVersion, giving "YWRITER PROJECT-METADATA
    ''' v1.41". Changing the version constant changes the header.
    ''' </summary>
    Private Const MetaDataHeaderPrefix As String = "YWRITER PROJECT-METADATA v"
    Public Const MetaDataVersion As String = "1.41"
    Public Const ProjectMetadataHeader As String = MetaDataHeaderPrefix & MetaDataVersion
    Public Const CanonicalNamesHeader = "YWRITER CANONICAL-METADATA v1"

    Public Const LatexISBNTag As String = "Latex_ISBN"
    Public Const LatexPubyearTag As String = "PubYear"
    ''' <summary>
    ''' Extensions are stored without a leading dot.
    ''' </summary>
    Public AllowedImportTypes() As String = {"rtf", "txt", "docx"}

    Public Const Default_Latex_File As String = "LaTeXDefaultHeader.txt"
    ''' <summary>
    ''' A semicolon-separated list of wildcard patterns.
    ''' </summary>
    Public Const ImageExtensions As String = "*.jpg;*.gif;*.bmp;*.png"

    Public Const DEFAULT_EDITOR_FONT As String = "Segoe UI"
    Public Const DEFAULT_EDITOR_FONT_SIZE As Single = 10.0!

    Public Const ZIPPED_SCENES_FILENAME As String = "SequentialSceneBackups.zip"

#End Region


    Public EXTRALOGGING As Boolean = False

    ''' <summary>
    ''' These paths are empty until assigned at runtime; until then, anything that reads them gets
    ''' an empty string.
    ''' </summary>
    Public INCLUDES_PATH As String = ""
    Public EBOOK_EXPORT_PATH As String = ""

    Public SERVERS_FILE As String = ""
    Public GLOBALS_FILE As String = ""
    Public GLOBALRECORDS_FILE As String = ""
    Public LATEXBOOKSIZES_FILE As String = ""
    Public LATEXBOOKSTYLES_FILE As String = ""
    Public SEPARATORS_FILE As String = ""
    Public METADATAINSTR_FILE As String = ""
    Public METADATABULKPROMPT_FILE As String = ""

    ''' <summary>
    ''' Three extensions, each with its leading dot, joined into one string.
    ''' </summary>
    Public ValidYWExtensions As String = ".yw7.yw6.yw5"

    Public cVarsGlobal As New clsVars


    ''' <summary>
    ''' The default ebook stylesheet comes from the embedded resources.
    ''' </summary>
    Public DEFAULT_PROJECT_CSS As String = My.Resources.CSSEbook

    Public Const PAGEBREAK As String = "<p style='page-break-before: always;'> &nbsp; </p>"

    ''' <summary>
    ''' Each keyed database is created with its own name.
    ''' </summary>
    Public cSeparators As New clsBaseKeyDB(Of clsSeparator)("Separators")
    Public cBookSizes As New clsBaseKeyDB(Of clsLatexBookSize)("BookSizes")
    Public cBookStyles As New clsBaseKeyDB(Of clsLatexBookStyle)("BookStyles")

    Public cGlobalRecords As New clsGlobalRecordDB

    ''' <summary>
    ''' Scene status names, indexed by clsScene.Status (1 to MAXSTATUSNAMES); index 0 is not a status.
    ''' </summary>
    Public StatusNames() As String = {"", "Outline", "Draft", "1st Edit", "2nd Edit", "Done"}

    ''' <summary>
    ''' The title a scene field (1 to 4) has until the project names it.
    ''' </summary>
    Public Function FieldDefault(Index As Integer) As String
        ' For example, FieldDefault(3) gives "Field 3".
        Return "Field " & Index
    End Function

    Public Const ConditionalExportCustom As String = "Only for custom exports"
    Public Const ConditionalExportLatex As String = "Only when exporting to LaTeX"
    Public Const ConditionalExportHtml As String = "Only when exporting to Html"
    Public Const ConditionalExportRTF As String = "Only when exporting to Rtf"
    Public Const ConditionalExportDOCX As String = "Only when exporting to DocX"

    ''' <summary>
    ''' Path.Combine adds the RTF5 folder to the project path, so a project folder named Novel gives
    ''' Novel\RTF5.
    ''' </summary>
    Public Function RTFPathV5(ProjectPath As String) As String
        Dim ret As String

        ret = IO.Path.Combine(ProjectPath, "RTF5")

        Return ret
    End Function

    Public Property EditorLineSpacing() As LineSpacing
        Get
            ' Returns 0 when the setting has never been stored; the stored value is converted to
            ' LineSpacing.
            EditorLineSpacing = cSettings.sGet("EditorLineSpacing", 0)
        End Get
        Set(value As LineSpacing)
            cSettings.sSet("EditorLineSpacing", value)
        End Set
    End Property

    Public Property MetadataInstructions() As String
        Get
            ' The value is stored wrapped in a CDATA section tagged MetadataInstructions. The
            ' getter unwraps it with the same tag the setter wraps it with, so both must keep
            ' using the same tag.
            Dim strInstructions As String = cSettings.sGet("MetadataInstructions", "")
            MetadataInstructions = cXML.ExtractCData(strInstructions, "MetadataInstructions")
        End Get
        Set(value As String)
            cSettings.sSet("MetadataInstructions", cXML.EncloseCData(value, "MetadataInstructions"))
        End Set
    End Property


    ''' <summary>
    ''' Builds one chapter with two scenes, one location, one item and two major characters. Both
    ''' scenes share the location and the item, and each scene has a different viewpoint character.
    ''' </summary>
    Public Function SampleProject() As clsProject
        Dim cSample As New clsProject
        Dim ChNum As Integer = 0
        Dim ScNum As Integer = 0
        Dim CharNum As Integer = 0
        Dim LocNum As Integer = 0
        Dim ItemNum As Integer = 0

        With cSample
            .Title = "Sample Project"
            .AuthorName = "Author Name"
            .DescText = "A sample project you can modify.  Or you can delete all the chapters, characters, etc, and start fresh."
            ' AddNewChapter returns the new chapter's ID, which AddNewScene uses to place the
            ' scene in that chapter.
            ChNum = .AddNewChapter
            ScNum = .AddNewScene(ChNum)

            LocNum = .AddNewLocation
            .LocationByID(LocNum).Title = "A place where things happen"
            .LocationByID(LocNum).DescText = "If you like, you can add multiple locations to your novel, then drag one or more onto scenes to show where those scenes take place."
            ItemNum = .AddNewItem
            .ItemByID(ItemNum).Title = "A magic thingummy"
            .ItemByID(ItemNum).DescText = ""
            .ChapterByID(ChNum).Title = "Chapter 1"
            .ChapterByID(ChNum).DescText = "This is a short description for the selected chapter.  Don't try and enter your scene content here."

            CharNum = .AddNewChar()
            .CharByID(CharNum).Title = "Edmund"
            .CharByID(CharNum).FullName = "Edmund the First"
            .CharByID(CharNum).DescText = "Characters can be Major or Minor.  A scene can have one viewpoint character."
            .CharByID(CharNum).Major = True

            .SceneByID(ScNum).Title = "Scene 1 Title"
            .SceneByID(ScNum).DescText = "A longer description which becomes part of the auto-generated synopsis"
            .SceneByID(ScNum).Markup = "Content of the scene goes here. (Scenes are where you write your novel)"
            .SceneByID(ScNum).SetViewpointByID(CharNum)
            .SceneByID(ScNum).AddLocationByID(LocNum)
            .SceneByID(ScNum).AddItemByID(ItemNum)
            ' CharNum is reused, so scene 1 keeps the first character as its viewpoint and scene
            ' 2, created below, gets the second.
            CharNum = .AddNewChar()
            .CharByID(CharNum).Title = "Bob"
            .CharByID(CharNum).FullName = "Bob the second character"
            .CharByID(CharNum).DescText = "Characters can be Major or Minor.  A scene can have one viewpoint character."
            .CharByID(CharNum).Major = True
            ScNum = .AddNewScene(ChNum)
            .SceneByID(ScNum).Title = "Scene 2 title"
            .SceneByID(ScNum).DescText = "Short description for scene 2"
            .SceneByID(ScNum).Markup = "And the content of scene 2 goes here.  Add more chapters and scenes to your project - as many as you like."
            .SceneByID(ScNum).SetViewpointByID(CharNum)
            .SceneByID(ScNum).AddLocationByID(LocNum)
            .SceneByID(ScNum).AddItemByID(ItemNum)
        End With
        Return cSample
    End Function

End Module
