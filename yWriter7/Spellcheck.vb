' Holds the application's shared state and its start-up path. modVariables keeps mutable globals
' such as registration details, paths, theme, dictionary and editor flags that any code in the
' assembly can read or write. It also builds the editor font in two forms from the same two stored
' settings. clsThemeYW fills the theme with colour entries keyed by the ColourNames strings. Main
' prepares encodings and visual styles before it runs the main form, and modVersion reports the
' major assembly version.
Imports LibLorbetoWin.Globals

''' <summary>
''' Friend keeps these members inside this assembly, but the Public fields can be changed by any
''' form in it, so each reader sees whatever value was written last.
''' </summary>
Friend Module modVariables
    Public RegName As String = ""
    Public RegSerial As String = ""
    Public Registered As Boolean = False
    Public DATAPATH As String = ""
    Public THEMEFILE As String = ""
    Public ThemeFolder As String = ""
    Public cTheme As New clsThemeYW
    Public Username As String = ""
    Public Address As String = ""
    Public cMailAccounts As LibLorbeto.SJMail.clsAccounts
    Public KeyClickStream As IO.Stream
    Public EditorLeft, EditorTop As Single
    Public PickFont As frmPickFont
    Public MarkKnownCharacters, MarkKnownLocations, MarkKnownItems As Boolean
    Public RealtimeSpelling, CheckSpellOnSave As Boolean
    Public cDict As New LibLorbetoWin.MelroRen.clsDict
    Public CapitaliseFirst As Boolean = True
    Public CapitaliseI As Boolean = True
    ''' <summary>
    ''' Reads the same two keys as CurrentEditorWindowsFont, so the library font and the WinForms
    ''' font stay in step; "Segoe UI" and 10 are passed as the defaults.
    ''' </summary>
    Function CurrentEditorFont() As LibLorbeto.RTB.Font
        Dim FontName As String = cSettings.sGet("EditorFontName", "Segoe UI")
        ' The setting value is converted to Single on assignment, so a stored value of 10 becomes
        ' 10.0.
        Dim FontSize As Single = cSettings.sGet("EditorFontSize", 10)
        Return New LibLorbeto.RTB.Font(FontName, FontSize)
    End Function

    Public CurrentParaSpacing As Integer
    Public CurrentIndent As Integer
    ''' <summary>
    ''' Returns a WinForms Font rather than the library's font type. Each call creates a new Font
    ''' instance, so callers that keep it own that instance.
    ''' </summary>
    Function CurrentEditorWindowsFont() As Font
        Dim FontName As String = cSettings.sGet("EditorFontName", "Segoe UI")
        Dim FontSize As Single = cSettings.sGet("EditorFontSize", 10)
        Return New Font(FontName, FontSize)
    End Function

End Module

Public Class clsThemeYW
    Inherits LibLorbetoWin.clsThemeNew

    Sub New()
        MyBase.New

        ' Each Add pairs a ColourNames key with a display label, a default colour from modConst
        ' and a flag. Seventeen entries are registered, and EditorBG is the only one that passes
        ' False.
        Add(ColourNames.Scenes, "Scene list text", modConst.DefaultSceneColour, True)
        Add(ColourNames.Chapters, "Chapter list text", modConst.DefaultChapterColour, True)
        Add(ColourNames.Items, "Item Highlight", modConst.DefaultItemsColour, True)
        Add(ColourNames.Locations, "Location Highlight", modConst.DefaultLocationsColour, True)
        Add(ColourNames.Characters, "Character Highlight", modConst.DefaultCharColour, True)
        Add(ColourNames.Notes, "Notes", modConst.DefaultNoteColour, True)
        Add(ColourNames.Todo, "To-do", modConst.DefaultTodoColour, True)
        Add(ColourNames.Spelling, "Spelling Errors", modConst.DefaultSpellingColour, True)
        Add(ColourNames.Unused, "Unused Chapters and Scenes", modConst.DefaultUnusedColour, True)
        Add(ColourNames.EditorBG, "Editor Background", modConst.DefaultEditorBGColour, False)
        Add(ColourNames.EditorFG, "Editor Text", modConst.DefaultEditorFGColour, True)
        Add(ColourNames.Trash, "Trash Chapter", modConst.DefaultTrashColour, True)
        Add(ColourNames.BackMatter, "Backmatter", modConst.DefaultBackMatterColour, True)
        Add(ColourNames.MidMatter, "Middle of the novel", modConst.DefaultMidMatterColour, True)
        Add(ColourNames.FrontMatter, "Front matter", modConst.DefaultFrontMatterColour, True)
        Add(ColourNames.EndMatter, "End of the novel", modConst.DefaultEndMatterColour, True)
        Add(ColourNames.Cutting, "Selected in a cut operation", modConst.DefaultCuttingColour, True)
    End Sub

End Class

''' <summary>
''' The keys are Shared fields rather than constants, so they can be reassigned at run time. Each
''' value equals its own field name, and clsThemeYW uses these values as its theme keys.
''' </summary>
Class ColourNames
    Inherits LibLorbetoWin.ColourNamesBase

    Public Shared Scenes As String = "Scenes"
    Public Shared Chapters As String = "Chapters"
    Public Shared Items As String = "Items"
    Public Shared Locations As String = "Locations"
    Public Shared Characters As String = "Characters"
    Public Shared Notes As String = "Notes"
    Public Shared Todo As String = "Todo"
    Public Shared Spelling As String = "Spelling"
    Public Shared Unused As String = "Unused"
    Public Shared EditorFG As String = "EditorFG"
    Public Shared EditorBG As String = "EditorBG"
    Public Shared Trash As String = "Trash"
    Public Shared BackMatter As String = "BackMatter"
    Public Shared MidMatter As String = "MidMatter"
    Public Shared FrontMatter As String = "FrontMatter"
    Public Shared EndMatter As String = "EndMatter"
    Public Shared Cutting As String = "Cutting"

End Class

Module modStartup
    ''' <summary>
    ''' STAThread is needed for WinForms features such as the clipboard and drag-and-drop, which
    ''' rely on a single-threaded apartment.
    ''' </summary>
    <STAThread()> Sub Main()
        Try
            ' Need to register code pages to enable SJList
            Text.Encoding.RegisterProvider(Text.CodePagesEncodingProvider.Instance)

            Application.EnableVisualStyles()
            ' Must run before any window is created. Passing True makes controls default to GDI+
            ' text rendering.
            Application.SetCompatibleTextRenderingDefault(True)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Try
            Application.Run(New frmMain)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Module

Module modVersion
    ''' <summary>
    ''' Only the major component is returned; the minor, build and revision numbers are dropped.
    ''' </summary>
    Function yWriterVersion() As Integer
        Dim AppVersion As Version = Reflection.Assembly.GetExecutingAssembly().GetName().Version
        Return AppVersion.Major
    End Function
End Module
