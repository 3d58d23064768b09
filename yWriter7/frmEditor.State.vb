Imports System.Runtime.InteropServices
Imports LibLorbetoWin.Globals

''' <summary>The tabs of the editor settings dialog (frmEditorSettings.PickTab).</summary>
Public Enum EditorSettingsTab
    Autobackups
    Dictionaries
    Punctuation
    Layout
End Enum

Partial Friend Class frmEditor

    Friend WithEvents ToolTip1 As ToolTip
    ''' <summary>The writing tip last shown (1 to 5), so NextReminder moves on to the next.</summary>
    Private d As Integer = 0

    ''' <summary>Set while speech is reading the scene aloud.</summary>
    Private Talking As Boolean = False
    ''' <summary>Set while the form is being set up, so change events do nothing.</summary>
    Private Initialising As Boolean = False
    ''' <summary>True once the scene text has been saved and not changed since.</summary>
    Private Saved As Boolean = True
    ''' <summary>When the last key was pressed in the text.</summary>
    Private LastKeypress As Date = Date.MinValue
    ''' <summary>Whether the editor window is kept maximised (setting EditorMaxed).</summary>
    Private Maxed As Boolean = False
    ''' <summary>The text box's back colour before any theme colour was applied.</summary>
    Private DefaultBackgroundInk As Color

    ' Caret, selection and scroll position kept by StorePos for RestorePos.
    Private CurrentPos As Integer
    Private CurrentSel As Integer
    Private Scrolled As Boolean = False

    ''' <summary>Milliseconds of typing pause before the word count is updated.</summary>
    Private Const WCTimerInterval As Integer = 2000
    ''' <summary>The list index of a scene rating nobody has set (the value 5 of 1 to 10).</summary>
    Private Const FD_Val_Default As Integer = 4
    ''' <summary>The download page of the word lists the spelling dictionary is built from.</summary>
    Private Const DictURL As String = "https://sourceforge.net/projects/wordlist/files/12Dicts/"

    ''' <summary>Full screen shows the description under the text when the editor shows it there too.</summary>
    Private ReadOnly Property WithDescription As Boolean
        Get
            Return cSettings.sGet("EditorDescOnContentTab", True)
        End Get
    End Property

    Private Const EM_GETSCROLLPOS As Integer = &H4DD
    Private Const EM_SETSCROLLPOS As Integer = &H4DE

    <DllImport("user32.dll", EntryPoint:="SendMessageW")>
    Private Shared Function SendScrollMessage(hWnd As IntPtr, Msg As Integer, wParam As IntPtr, ByRef lParam As Point) As IntPtr
    End Function

    ''' <summary>
    ''' Reads or sets the scroll position of a rich text box. Only Windows has the message; elsewhere
    ''' the position is left as it is.
    ''' </summary>
    Private Sub RtfScroll(hWnd As IntPtr, Msg As Integer, wParam As IntPtr, ByRef lParam As Point)
        If Not LibLorbeto.Compat.App.IsWindows() Then Exit Sub
        SendScrollMessage(hWnd, Msg, wParam, lParam)
    End Sub

End Class
