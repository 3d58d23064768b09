Imports LibLorbeto

Namespace Globals
    ''' <summary>
    ''' All fields here initialise together before first use, in declaration order; creating cRTF
    ''' registers the Windows RTF handler.
    ''' </summary>
    Public Module modGlobals

        ''' <summary>
        ''' Presents a general constant that can be used in string comparisons that
        ''' causes the match to ignore the case.
        ''' </summary>
        Public IgnoreCase As StringComparison = StringComparison.CurrentCultureIgnoreCase

        ''' <summary>
        ''' These copy the core library's references at initialisation, so replacing a core object
        ''' later does not update them. cRTF's constructor logs through cLog during this
        ''' initialisation, so cLog must stay declared above cRTF.
        ''' </summary>
        Public cLog As LibLorbeto.clsLog = LibLorbeto.Globals.modGlobals.cLog
        ''' <summary>
        ''' Must stay declared before cSettingsW, whose constructor receives this field; declared
        ''' later, it would still be Nothing when passed.
        ''' </summary>
        Public cSettings As LibLorbeto.clsSettings = LibLorbeto.Globals.modGlobals.cSettings
        Public cDecrypt As LibLorbeto.clsDecrypt = LibLorbeto.Globals.modGlobals.cDecrypt
        Public cEncrypt As LibLorbeto.clsEncrypt = LibLorbeto.Globals.modGlobals.cEncrypt
        Public cSpell As LibLorbeto.SJSpell.clsSpell = LibLorbeto.Globals.modGlobals.cSpell
        Public cReg As LibLorbeto.clsReg = LibLorbeto.Globals.modGlobals.cReg
        Public cXML As LibLorbeto.XMLClasses.clsXml = LibLorbeto.Globals.modGlobals.cXML
        Public cInternet As LibLorbeto.clsInternet = LibLorbeto.Globals.modGlobals.cInternet

        ''' <summary>
        ''' Specialised subs for doing stuff with listview objects
        ''' </summary>
        Public cListViewHeight As New LibLorbetoWin.clsListViewHeight
        ''' <summary>
        ''' Specialised class for Form sub procedures
        ''' </summary>
        Public cFormSubs As New LibLorbetoWin.clsFormSubs
        ''' <summary>
        ''' Specialised class for text related sub procedures
        '''  </summary>
        Public cText As New LibLorbetoWin.clsText
        ''' <summary>
        ''' Specialised File subs
        ''' </summary>
        Public cFile As New LibLorbetoWin.clsFile
        ''' <summary>
        ''' Specialised language subs
        ''' </summary>
        Public cLang As New LibLorbetoWin.clsLang()
        ''' <summary>
        ''' Specialised HTML subs
        ''' </summary>
        Public cHtml As New LibLorbetoWin.clsHtml()
        ''' <summary>
        '''  Specialised RTF subs
        ''' </summary>
        Public cRTF As New LibLorbetoWin.clsRTF()
        ''' <summary>
        ''' Get the system font and other tasty fonts
        ''' </summary>
        Public cUIFont As New LibLorbetoWin.clsUIFont

        ''' <summary>
        ''' Class for advanced collection handling To add / remove items And test existence etc.
        ''' </summary>
        Public cCol As New LibLorbetoWin.clsCollections
        ''' <summary>
        ''' Unlike the fields above, this is a new core-library instance made here rather than the
        ''' core's shared one.
        ''' </summary>
        Public cMath As New LibLorbeto.clsMath
        ''' <summary>
        ''' Class For stuff To Do With dates
        ''' </summary>
        Public cDateSubs As New LibLorbetoWin.clsDateSubs

        ''' <summary>
        ''' Gets the correct windows folder locations
        ''' </summary>
        Public cSpecialFolders As New LibLorbetoWin.clsSpecialFolders()

        ''' <summary>
        ''' Class to play sounds
        ''' </summary>
        Public cSounds As New LibLorbetoWin.clsSounds
        ''' <summary>
        ''' Class For dealing With URLs And specifically web addresses.
        ''' </summary>
        Public cWWW As New LibLorbetoWin.clsWww
        ''' <summary>
        ''' Class to control where the file is chosen from
        ''' </summary>
        Public cFileSel As New LibLorbetoWin.clsFileSel()

        ''' <summary>
        ''' A class of font related subs
        ''' </summary>
        Public cFonts As New LibLorbetoWin.clsFonts()
        ''' <summary>
        ''' A class of plain form font settings and events
        ''' </summary>
        Public cFormFont As New LibLorbetoWin.clsFormFont()


        ''' <summary>
        ''' A class of combobox subs
        ''' </summary>
        Public cCombo As New LibLorbetoWin.clsComboSubs()

        ''' <summary>
        ''' A class of menu subs
        ''' </summary>
        Public cMenuSubs As New LibLorbetoWin.clsMenuSubs()

        ''' <summary>
        ''' Class to get the time
        ''' </summary>
        Public cGetTime As New LibLorbetoWin.clsGetTime()
        ''' <summary>
        ''' Class to get the date (in XML format)
        ''' </summary>
        Public cGetDate As New LibLorbetoWin.clsGetDate()

        ''' <summary>
        ''' Class To handle help file subs
        ''' </summary>
        Public cHelp As New LibLorbetoWin.clsHelp()

        ''' <summary>
        ''' Class to assist with controls
        ''' </summary>
        Public cControls As New LibLorbetoWin.clsControls()

        ''' <summary>
        ''' The Lorbeto sounds handler
        ''' </summary>
        Public cSound As New LibLorbetoWin.clsSounds()

        ''' <summary>
        ''' The standard error handler
        ''' </summary>
        Public cShowErr As New LibLorbetoWin.clsShowError()
        ''' <summary>
        ''' Public variable for settings (post load)
        ''' </summary>
        Public cSettingsW As New LibLorbetoWin.clsSettingsWin(cSettings)

        Public cTextDirection As New LibLorbetoWin.clsTextDirection

        ''' <summary>
        ''' Values are explicit so numbers stored or passed elsewhere keep their meaning if the
        ''' members are reordered.
        ''' </summary>
        Public Enum DriveTypes As Integer
            eUnknown = 0
            eNotExist = 1
            eRemovable = 2
            eFixed = 3
            eRemote = 4
            eCDRom = 5
            eRam = 6
        End Enum
    End Module
End Namespace
