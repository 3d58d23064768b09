' Lets the user edit the colours of the shared theme held in cTheme, then load, save, reset or
' apply theme files kept in ThemeFolder. The list box holds the theme's colour items, and choosing
' one sets CurrentThemeItem, which the colour picker, the per-colour reset and the sample label
' all work on. Colour edits change cTheme in memory, and only the Okay, Reset and Save As buttons
' write them to a file. The theme combo lists the .SJTheme files by bare name, and FindCurrentFile
' selects the one named in the LastThemeUsed setting.
Imports LibLorbeto
Imports LibLorbeto.SJFile
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals.modGlobals
Imports LibYW7

Public Class frmYWColours

    ''' <summary>
    ''' Set by DisplaySelected from the theme's own collection, so edits through it change cTheme
    ''' directly.
    ''' </summary>
    Dim CurrentThemeItem As ThemeItem

    Public Sub New(Theme As clsThemeYW)
        MyBase.New
        InitializeComponent()
        ListBox1.DisplayMember = "NamePlusDesc"
        ' Items are listed from cTheme, not from the Theme argument.
        For Each i As ThemeItem In cTheme.colColours
            ListBox1.Items.Add(i)
        Next
        FillThemeCombo()
    End Sub

    Private Sub FillThemeCombo()
        cmbThemes.Items.Clear()
        Dim colFiles As clsCollection(Of String) = New clsCollection(Of String)
        Dim themfile As String
        Dim thefolder As String = IO.Path.Combine(LibLorbetoWin.App.App.Path, "Themes")

        ' Copy the default themes
        Try
            cFile.FillFiles(thefolder, "*.SJTheme", colFiles)
            For Each Theme As String In colFiles
                Theme = IO.Path.Combine(thefolder, Theme)

                themfile = IO.Path.Combine(ThemeFolder, IO.Path.GetFileName(Theme))
                If cFile.FileExists(themfile) = False Then cFile.CopyFile(Theme, themfile)

            Next
        Catch ex As Exception
        End Try
        Try
            cFile.FillFiles(ThemeFolder, "*.SJTheme", colFiles)
            For Each Theme As String In colFiles
                ' Shows only the bare name, so cmdLoad_Click must add the folder and extension
                ' back.
                cmbThemes.Items.Add(cFile.FileOnly(cFile.FileWithoutExt(Theme)))
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        DisplaySelected()
    End Sub

    Private Sub DisplaySelected()
        Dim ThisItem As ThemeItem
        Try
            ThisItem = ListBox1.SelectedItem
            ' Looked up by name in the theme, so the edited object is the theme's entry. With no
            ' selection, ThisItem is Nothing and the Catch leaves the display unchanged.
            CurrentThemeItem = cTheme.colColours.ByKey(ThisItem.Name)
            lblWhat.Text = CurrentThemeItem.Name
            PreviewCurrentColour()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmYWColours_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        yWriter7.YWSubs.modSubs.StandardSetup(Me, "ThemeForm")
        FindCurrentFile()
        ' Setting the index raises SelectedIndexChanged, which fills the label and sample for the
        ' first item.
        ListBox1.SelectedIndex = 0
    End Sub

    Private Sub FindCurrentFile()
        Dim tname As String
        Dim indx As Integer

        tname = cSettings.sGet("LastThemeUsed", "yWriterTheme.SJTheme")
        ' The stored name may carry an extension, so it is reduced to the bare name before the
        ' exact match. With no match, the combo selection is left as it was.
        indx = cmbThemes.FindStringExact(cFile.FileOnly(cFile.FileWithoutExt(tname)))

        If indx >= 0 Then
            cmbThemes.SelectedIndex = indx
        End If
    End Sub

    Private Sub cmdSelectColour_Click(sender As Object, e As EventArgs) Handles cmdSelectColour.Click
        With New ColorDialog
            Dim cItem As ThemeItem
            cItem = cTheme.colColours.ByKey(CurrentThemeItem.Name)
            .Color = cItem.Color
            .FullOpen = True

            If .ShowDialog = DialogResult.OK Then
                ' Changes only the in-memory theme, so the new colour is lost unless it is saved
                ' later.
                cItem.Color = .Color
                PreviewCurrentColour()
            End If
        End With
    End Sub

    Private Sub lblWhat_Click(sender As Object, e As EventArgs) Handles lblWhat.Click

    End Sub

    Private Sub PreviewCurrentColour()
        Try
            If CurrentThemeItem Is Nothing Then Return
            ' A foreground colour is previewed over the theme's control background, and a
            ' background colour under the theme's text colour.
            If CurrentThemeItem.IsFG Then
                lblSample.ForeColor = CurrentThemeItem.Color
                lblSample.BackColor = cTheme.Colour(ColourNamesBase.ControlBG)
            Else
                lblSample.BackColor = CurrentThemeItem.Color
                lblSample.ForeColor = cTheme.Colour(ColourNamesBase.TextFG)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdOkay_Click(sender As Object, e As EventArgs) Handles cmdOkay.Click
        cTheme.SaveTheme(THEMEFILE)
        ' Only the file name is stored, which FindCurrentFile then matches against the combo.
        cSettings.sSet("LastThemeUsed", cFile.FileOnly(THEMEFILE))
        cSettingsW.StoreWindowSettings("ThemeForm", Me)
        Me.Hide()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdReset_Click(sender As Object, e As EventArgs) Handles cmdReset.Click
        If MsgBox("Reset theme to default?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Try
                cTheme.SetToDefault()
                cTheme.SaveTheme(THEMEFILE)
                ' Listeners repaint other windows first, then this form is re-themed.
                RaiseEvent ApplyTheme()
                cTheme.SetTheme(Me)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    Private Sub cmdResetColour_Click(sender As Object, e As EventArgs) Handles cmdResetColour.Click
        If ListBox1.SelectedItems.Count = 0 Then Return
        Try
            ' Refreshes CurrentThemeItem from the list selection before its colour is replaced
            ' with the default.
            DisplaySelected()
            CurrentThemeItem.Color = CurrentThemeItem.DefaultColor
            PreviewCurrentColour()
        Catch ex As Exception
        End Try
    End Sub

    Public Event ApplyTheme()

    Private Sub cmdApply_Click(sender As Object, e As EventArgs) Handles cmdApply.Click
        RaiseEvent ApplyTheme()
        PreviewCurrentColour()
    End Sub

    Private Sub cmbThemes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbThemes.SelectedIndexChanged

    End Sub

    Private Sub cmdOpenFolder_Click(sender As Object, e As EventArgs) Handles cmdOpenFolder.Click
        Try

            cFile.MkMissingDir(ThemeFolder)
            cFile.RunFile(ThemeFolder)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdReloadFilelist_Click(sender As Object, e As EventArgs) Handles cmdReloadFilelist.Click
        FillThemeCombo()
        FindCurrentFile()
    End Sub

    Private Sub cmdLoad_Click(sender As Object, e As EventArgs) Handles cmdLoad.Click
        Dim selfile As String = cmbThemes.Text & ".SJTheme"
        selfile = IO.Path.Combine(ThemeFolder, selfile)
        Try
            ' If loading fails, the Return leaves THEMEFILE and the setting unchanged.
            cTheme.LoadTheme(selfile)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return
        End Try
        THEMEFILE = selfile
        cSettings.sSet("LastThemeUsed", cFile.FileOnly(THEMEFILE))
        ' Reselecting the first item refreshes the label and sample from the newly loaded colours.
        ListBox1.SelectedIndex = 0
        cTheme.SetTheme(Me)
    End Sub

    Private Sub cmdSaveAs_Click(sender As Object, e As EventArgs) Handles cmdSaveAs.Click
        Dim Named As String
        Named = cFileSel.GetOutputFilename("Specify a theme file", ThemeFolder, "yWriterTheme.SJTheme", "*.SJTheme", "Theme Files|*.SJTheme", False)
        ' An empty name means no file was chosen, so nothing is saved.
        If Named.Length > 0 Then
            THEMEFILE = Named
            cSettings.sSet("LastThemeUsed", cFile.FileOnly(THEMEFILE))
            cTheme.SaveTheme(Named)
        End If
        ' Reloads the combo so a newly saved file appears and can be selected.
        FillThemeCombo()
        FindCurrentFile()
    End Sub
End Class
