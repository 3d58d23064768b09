' Lets the user view and change editor options: backup mode and frequency, extra text copies,
' spell-check punctuation characters, dictionary and thesaurus lookup URLs, and description
' placement. It also lets the user choose which spelling dictionaries are active. Load copies each
' stored value from cSettings into its control, using a default when none is saved. OK writes the
' values back, passes the punctuation set to cSpell and hides the form. The Loading flag is shared
' by FillDict, TickDict and ListView1_ItemChecked, so that check changes made in code are not
' saved as user edits. Ticking a dictionary takes effect at once, whether the user later presses
' OK or Cancel.
Imports VB = Microsoft.VisualBasic
Imports LibLorbeto
Imports LibLorbetoWin.Globals
Friend Class frmEditorSettings
#Region "Constants"
    ''' <summary>
    ''' These are the fallbacks for the lookup URL settings, used both by Load when nothing is
    ''' stored and by the two reset buttons, so both paths give the same value.
    ''' </summary>
    Const DefaultDictionaryURL As String = "http://dictionary.reference.com/search?q=@@@"
    Const DefaultThesaurusURL As String = "https://www.thesaurus.com/browse/@@@"
#End Region
    ''' <summary>
    ''' Starts as True so that check changes made while the list is first built are ignored;
    ''' FillDict and TickDict also set it around their own updates.
    ''' </summary>
    Private Loading As Boolean = True
    ''' <summary>
    ''' Hides rather than closes, so the form instance and its controls are kept; dictionary ticks
    ''' already applied stay in effect.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdCancel.Click
        Me.Hide()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdOK.Click
        Try

            ' The frequency is saved only in sequential mode; choosing the same-file option leaves
            ' the previous frequency stored.
            If optSameFile.Checked Then
                cSettings.sSet("AutoBackupSequential", False)
            Else
                cSettings.sSet("AutoBackupSequential", True)
                ' Stored as the raw text box string, with no numeric check.
                cSettings.sSet("SequentialFrequency", txtFreq.Text)
            End If
            cSettings.sSet("CreateTextToo", IIf(chkCreateTextToo.CheckState = System.Windows.Forms.CheckState.Checked, True, False))
            cSettings.sSet("PunctuationChars", txtPunctuationChar.Text)
            cSettings.sSet("DictionaryURL", txtDictURL.Text)
            cSettings.sSet("ThesaurusURL", txtThesURL.Text)
            cSettings.sSet("EditorDescOnContentTab", chkDescOnContentTab.Checked)
            ' Pushes the new punctuation set to the spell checker straight away.
            cSpell.UpdateInvalidChars(txtPunctuationChar.Text)

            Me.Hide()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only the Dictionaries case changes the selected tab; the other cases leave the current
    ''' selection as it is.
    ''' </summary>
    Sub PickTab(EditorTab As EditorSettingsTab)
        Try
            Select Case EditorTab
                Case EditorSettingsTab.Dictionaries
                    Me.TabControl1.SelectedIndex = TabPageDict.TabIndex
                Case EditorSettingsTab.Autobackups
                Case EditorSettingsTab.Punctuation
                Case EditorSettingsTab.Layout

            End Select


        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmEditorSettings_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yWriter7ico
        cFormFont.SetFormFont(Me, cUIFont.UIFont)

        ' Translation is skipped for English because the designer text is already English.
        If cLang.CurrentLanguage <> "English" Then
            Me.Text = cLang.GetTranslation(Me.Text)
            cLang.TranslateForm(Me)
        End If


        ' With nothing stored, the defaults give sequential backups with a frequency of 5.
        If Not cSettings.sGet("AutoBackupSequential", True) Then
            optSameFile.Checked = True
        Else
            optSequential.Checked = True
        End If
        txtFreq.Text = cSettings.sGet("SequentialFrequency", 5)
        chkCreateTextToo.CheckState = IIf(cSettings.sGet("CreateTextToo", False), System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)
        ' This default string is the same one set by cmdDefault_Click, so the two must be kept in
        ' step.
        txtPunctuationChar.Text = cSettings.sGet("PunctuationChars", "!,.:;{}[]\|~`@#$%^&*()_+-=<>?/¿¡‘’" & ChrW(&H97) & ChrW(&H96) & ChrW(&H202F))
        txtDictURL.Text = cSettings.sGet("DictionaryURL", DefaultDictionaryURL)
        txtThesURL.Text = cSettings.sGet("ThesaurusURL", DefaultThesaurusURL)
        chkDescOnContentTab.Checked = cSettings.sGet("EditorDescOnContentTab", True)
        ' The dictionary list, editor font and column layout are loaded inside their own Try, so a
        ' failure there still leaves the settings fields filled.
        Try
            FillDict()
            RichTextBox1.Font = CurrentEditorWindowsFont()
            cSettingsW.ReadColumnSettings("DictPickerMain", ListView1)
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Rebuilds the list from cSpell.Dicts. Each row shows the file name, keeps the full path in
    ''' Tag for later reads and shows the folder in a second column.
    ''' </summary>
    Private Sub FillDict()
        Loading = True
        Try
            ListView1.Items.Clear()
            Dim thisDict As SJSpell.clsDict

            For Each thisDict In cSpell.Dicts
                Dim LItem As ListViewItem = ListView1.Items.Add(cFile.FileOnly(thisDict.Filename))
                LItem.Tag = thisDict.Filename
                LItem.SubItems.Add(cFile.PathOnly(thisDict.Filename))
                LItem.Checked = thisDict.Active
            Next
        Catch ex As Exception

        End Try
        ' Loading is reset after the Try block, so ItemChecked works again even if the rebuild
        ' fails part way.
        Loading = False
    End Sub

    ''' <summary>
    ''' Re-syncs each check box to its dictionary's Active flag. The dictionary is looked up by the
    ''' file name without extension, taken from the path stored in Tag.
    ''' </summary>
    Private Sub TickDict()
        'in case another dictionary form is editing the checkbox state. We need
        'to make an exception for yThesaurus, who will be editing the state by design

        Dim thisKey As String
        Dim thisDict As SJSpell.clsDict
        Loading = True
        Try

            For Each L As ListViewItem In ListView1.Items
                thisKey = cFile.FileWithoutExt(L.Tag.ToString)
                thisDict = cSpell.Dicts.ByKey(thisKey)
                L.Checked = thisDict.Active
            Next
        Catch ex As Exception

        End Try
        Loading = False
    End Sub


    ''' <summary>
    ''' Loads the whole word list of the focused row's file into the preview, read-only and scrolled
    ''' to the top.
    ''' </summary>
    Private Sub ListView1_MouseClick(sender As Object, e As MouseEventArgs) Handles ListView1.MouseClick
        Try
            Dim L As ListViewItem = ListView1.FocusedItem
            Dim words As String = cFile.ReadUnicodeForcedF(L.Tag.ToString)
            RichTextBox1.Text = words
            RichTextBox1.ReadOnly = True
            RichTextBox1.SelectionStart = 0
            RichTextBox1.ScrollToCaret()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Checking an item removes its key from the saved set and unchecking adds it, so the set lists
    ''' the inactive dictionaries. For example, unticking a dictionary stores its key and sets
    ''' Active to False at once.
    ''' </summary>
    Private Sub ListView1_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles ListView1.ItemChecked
        If Loading Then Exit Sub
        Dim thisItem As System.Windows.Forms.ListViewItem = e.Item
        Dim thisKey As String = cSpell.DictKey(thisItem.Tag.ToString)

        cSpell.Dicts.ByKey(thisKey).Active = thisItem.Checked
        If thisItem.Checked Then
            cSettings.DeleteFromSetByValue(cSpell.DictSettingTitle, thisKey)
        Else
            cSettings.AddToSet(cSpell.DictSettingTitle, thisKey)
        End If
    End Sub

    ''' <summary>
    ''' Column widths are saved on every close, and DialogResult is set to OK whichever way the form
    ''' was closed.
    ''' </summary>
    Private Sub frmEditorSettings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        cSettingsW.StoreColumnSettings("DictPickerMain", ListView1)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdDefault_Click(sender As Object, e As EventArgs) Handles cmdDefault.Click
        txtPunctuationChar.Text = "!,.:;{}[]\|~`@#$%^&*()_+-=<>?/¿¡‘’" & ChrW(&H97) & ChrW(&H96) & ChrW(&H202F)
    End Sub

    Private Sub cmdDefaultDict_Click(sender As Object, e As EventArgs) Handles cmdDefaultDict.Click
        txtDictURL.Text = DefaultDictionaryURL
    End Sub

    Private Sub cmdDefaultThes_Click(sender As Object, e As EventArgs) Handles cmdDefaultThes.Click
        txtThesURL.Text = DefaultThesaurusURL
    End Sub

    Private Sub cmdOpenDictFolder_Click(sender As Object, e As EventArgs) Handles cmdOpenDictFolder.Click
        Try
            ' The dictionary folder lives under DATAPATH and is created if missing, so that
            ' opening it in the shell does not fail on a new install.
            Dim dictFolder As String = IO.Path.Combine(modVariables.DATAPATH, "Dict")
            cFile.MkMissingDir(dictFolder)
            cFile.RunFile(dictFolder)
        Catch ex As Exception
            ' Unlike the other handlers, this one logs its failures.
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a fixed note about the word lists and explains that keeping only one English variant
    ''' means deleting one of them from the dictionary folder.
    ''' </summary>
    Private Sub cmdSpellingHelp_Click(sender As Object, e As EventArgs) Handles cmdSpellingHelp.Click
        MsgBox("yWriter uses the 12dicts wordlists by Jordan Sample." & vbNewLine &
    "UK and US English are both included, and if you want to use one or the other you'll need to open the yWriter dictionary folder and delete either 'American' or 'International'")
    End Sub

    Private Sub TabPage4_Click(sender As Object, e As EventArgs) Handles TabPage4.Click

    End Sub
End Class
