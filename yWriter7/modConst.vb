' Program-wide constants and default colours for scenes, chapters, notes, highlighting and the
' editor. The colours and SETTINGS_FILE are public fields rather than constants, since Color
' values cannot be Const. This means they can be reassigned at runtime; SETTINGS_FILE starts
' empty.
Imports LibLorbeto.cColours

Public Module modConst
    Public Const MAXTYPES As Integer = 7
    Public Const MAXPROBLEMWORDS As Integer = 30

    'Ignore constants
    Public Const DICTFILENAME As String = "YW7Pron.txt"

    'Theme constants
    Public Const DEFAULTTHEMEFILE As String = "yWriterTheme.SJTheme"

    'Settings
    Public SETTINGS_FILE As String = ""

    'Projects keeps
    'editor keeps
    Public DefaultTrashColour As System.Drawing.Color = SystemColors.WindowText

    ''' <summary>
    ''' DarkGreenInk and DarkRedInk come from the imported cColours module.
    ''' </summary>
    Public DefaultChapterColour As System.Drawing.Color = DarkGreenInk

    Public DefaultUnusedColour As System.Drawing.Color = SystemColors.GrayText

    Public DefaultBackMatterColour As System.Drawing.Color = Color.Plum

    Public DefaultEndMatterColour As System.Drawing.Color = DarkRedInk

    Public DefaultMidMatterColour As System.Drawing.Color = Color.Orange

    Public DefaultFrontMatterColour As System.Drawing.Color = Color.Plum

    Public DefaultNoteColour As System.Drawing.Color = Color.FromArgb(0, 0, 255)

    Public DefaultTodoColour As System.Drawing.Color = Color.DarkRed

    Public DefaultSceneColour As System.Drawing.Color = DarkGreenInk

    Public DefaultCuttingColour As System.Drawing.Color = Color.DarkSalmon

    Public DefaultCharColour As System.Drawing.Color = Color.Blue

    Public DefaultLocationsColour As System.Drawing.Color = Color.Turquoise

    Public DefaultItemsColour As System.Drawing.Color = Color.MediumOrchid

    Public DefaultSpellingColour As System.Drawing.Color = Color.DarkRed

    ''' <summary>
    ''' Defaults taken from SystemColors follow the current Windows colour scheme rather than fixed
    ''' values.
    ''' </summary>
    Public DefaultEditorBGColour As System.Drawing.Color = SystemColors.Window

    Public DefaultEditorFGColour As System.Drawing.Color = SystemColors.WindowText

End Module
