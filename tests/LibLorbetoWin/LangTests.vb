Imports System.IO
Imports LibLorbetoWin
Imports Xunit

Public Class LangTests
    ''' <summary>
    ''' Built twice in the test: once to write the template and once fresh to be translated, so the
    ''' translated form starts from the untranslated texts.
    ''' </summary>
    Private Shared Function SampleForm() As Form
        Dim F As New Form With {.Name = "frmSample", .Text = "Sample"}
        Dim Menu As New MenuStrip
        Dim FileMenu As New ToolStripMenuItem("File")
        FileMenu.DropDownItems.Add(New ToolStripMenuItem("Save"))
        Menu.Items.Add(FileMenu)
        ' Without MainMenuStrip set, the later read of F.MainMenuStrip would find no menu to
        ' check.
        F.MainMenuStrip = Menu
        F.Controls.Add(Menu)
        F.Controls.Add(New Label With {.Name = "lblOpen", .Text = "Open"})
        F.Controls.Add(New Button With {.Name = "cmdClose", .Text = "Close"})
        ' The text box holds the same text as the button, so a kept "Close" here shows the text
        ' box was passed over and not just missing from the file.
        F.Controls.Add(New TextBox With {.Name = "txtUser", .Text = "Close"})
        Return F
    End Function

    ' Language menu: a language file filled in from the program's own template translates a form's
    ' labels, buttons and menus; a text box keeps what the user wrote.
    <Fact>
    Public Sub TranslateForm_UsesALanguageFileMadeFromTheTemplate()
        Dim AppDir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim LangDir As String = Path.Combine(AppDir, "Languages")
        Directory.CreateDirectory(LangDir)
        Dim Template As String = Path.Combine(LangDir, "Template.txt")
        Dim Lang As New clsLang
        Lang.FormToTemplateFile(SampleForm(), Template)
        ' Each entry "text||" gets the translation "~text".
        Dim Filled = File.ReadAllLines(Template).Select(Function(s) If(s.EndsWith("||"), s & "~" & s.Substring(0, s.Length - 2), s))
        ' Saved as UTF-16; the file name without .txt, Tilde, is the language that SetLanguage
        ' picks and that the filled menu shows checked.
        File.WriteAllLines(Path.Combine(LangDir, "Tilde.txt"), Filled, Text.Encoding.Unicode)
        ' Deleting the template leaves Tilde.txt as the only file in Languages when Init reads the
        ' folder.
        File.Delete(Template)

        Lang.Init(AppDir)
        Lang.SetLanguage("Tilde")
        Using F As Form = SampleForm()
            Assert.True(Lang.TranslateForm(F))
            Assert.Equal("~Open", F.Controls("lblOpen").Text)
            Assert.Equal("~Close", F.Controls("cmdClose").Text)
            Assert.Equal("Close", F.Controls("txtUser").Text)
            Dim FileMenu As ToolStripMenuItem = F.MainMenuStrip.Items(0)
            Assert.Equal("~File", FileMenu.Text)
            Assert.Equal("~Save", FileMenu.DropDownItems(0).Text)
        End Using

        Dim LanguageMenu As New ToolStripMenuItem
        Lang.FillLanguageMenu(LanguageMenu)
        ' Only checked entries are kept, so the assert passes only for exactly one checked item
        ' named Tilde.
        Dim Checked = LanguageMenu.DropDownItems.Cast(Of ToolStripMenuItem).Where(Function(m) m.Checked).Select(Function(m) m.Text)
        Assert.Equal({"Tilde"}, Checked)
    End Sub
End Class
