Imports System.Drawing.Imaging
Imports LibLorbeto
Imports LibLorbeto.clsMath
Imports LibLorbeto.SJSpell

Namespace Globals

Public Module modGlobals
    Public Enum DriveTypes
        eUnknown
        eNotExist
        eRemovable
        eFixed
        eRemote
        eCDRom
        eRam
    End Enum

    ''' <summary>
    ''' Compares by the user's current culture and ignores case, so results can differ between
    ''' locales.
    ''' </summary>
    Public IgnoreCase As StringComparison = StringComparison.CurrentCultureIgnoreCase
    ''' <summary>
    ''' These are set once, when the module is first used, to the objects LibLorbeto.Globals holds
    ''' at that moment. If LibLorbeto.Globals is given a new object later, these fields still point
    ''' at the old one.
    ''' </summary>
    Public cLog As LibLorbeto.clsLog = LibLorbeto.Globals.cLog
    Public cSettings As LibLorbeto.clsSettings = LibLorbeto.Globals.cSettings
    Public cDecrypt As LibLorbeto.clsDecrypt = LibLorbeto.Globals.cDecrypt
    Public cEncrypt As LibLorbeto.clsEncrypt = LibLorbeto.Globals.cEncrypt
    Public cSpell As LibLorbeto.SJSpell.clsSpell = LibLorbeto.Globals.cSpell
    Public cReg As LibLorbeto.clsReg = LibLorbeto.Globals.cReg
    Public cXML As LibLorbeto.XMLClasses.clsXml = LibLorbeto.Globals.cXML
    Public cInternet As LibLorbeto.clsInternet = LibLorbeto.Globals.cInternet
    Public cWWW As LibLorbeto.clsWww = LibLorbeto.Globals.cWWW
    Public cGetTime As New clsGetTime
    Public cGetDate As New clsGetDate
    Public cListViewHeight As New clsListViewHeight
    Public cFormSubs As New clsFormSubs
    Public cText As New clsText
    Public cFile As New clsFile
    Public cLang As New clsLang
    Public cHtml As New clsHtml
    Public cRTF As New clsRTF
    Public cUIFont As New clsUIFont
    Public cCol As New LibLorbeto.clsCollections
    Public cMath As New LibLorbeto.clsMath
    Public cSpecialFolders As New clsSpecialFolders
    Public cSounds As New clsSounds
    Public cFonts As New clsFonts
    Public cFormFont As New clsFormFont
    Public cCombo As New clsComboSubs
    Public cMenuSubs As New clsMenuSubs
    Public cHelp As New clsHelp
    Public cControls As New clsControls
    Public cSound As New clsSounds
    Public cShowErr As New clsShowError
    ''' <summary>
    ''' This must stay below cSettings. Module fields are set in the order they are written, so
    ''' moving it up would pass Nothing.
    ''' </summary>
    Public cSettingsW As New clsSettingsWin(cSettings)

    Public cTextDirection As New clsTextDirection
    Public cFileSel As New clsFileSel
    Public cDateSubs As LibLorbeto.clsDateSubs = LibLorbeto.Globals.cDateSubs

    ''' <summary>
    ''' The theme last applied to a form (clsThemeNew.SetTheme sets it).
    ''' </summary>
    Public CurrentTheme As LibLorbetoControls.ITheme

    ''' <summary>
    ''' What every dialog does on Load: translate it (for a language other than English), restore
    ''' its window under FormName when one is given, and apply the theme (the current one unless
    ''' another is passed).
    ''' </summary>
    Public Sub StandardFormSetup(F As Form, Optional FormName As String = "", Optional Theme As LibLorbetoControls.ITheme = Nothing)
        If cLang.CurrentLanguage <> "English" Then cLang.TranslateForm(F)
        If FormName <> "" Then cSettingsW.ReadWindowSettings(FormName, F, True)
        If Theme Is Nothing Then Theme = CurrentTheme
        If Theme IsNot Nothing Then Theme.SetTheme(F)
    End Sub

    Public WithEvents cDelay As New LibLorbeto.clsDelay
    ''' <summary>
    ''' This pumps the message queue while cDelay waits, so the UI stays responsive. Other event
    ''' handlers may run during the wait.
    ''' </summary>
    Private Sub cDelay_DoEventNow() Handles cDelay.DoEventNow
        Application.DoEvents()
    End Sub
End Module

End Namespace
