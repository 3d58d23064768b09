' Translates Windows Forms forms, controls, menus and message boxes through the base class's
' GetTranslation, and builds translation template files from a form's visible strings.
' TranslateForm walks the control tree depth-first through TranslateSubControls, then hands menus
' to the TranslateMenu overloads, which recurse through TranslateToolStripItem. FormToTemplateFile
' gathers strings through FormToTemplate and its helpers into one Collection keyed by the string
' itself, so each string appears once per form, and then writes a "# FormName" header followed by
' one "text||" line per string. Language lists and menus always put English first, as entry 0.
Imports LibLorbeto
Imports LibLorbetoWin.Globals

Public Class clsLang
    Inherits LibLorbeto.clsLang

    Public Overloads Function TranslateForm(ByVal aForm As Form) As Boolean

        Dim aControl As Control
        ' Returns False without changing anything when there is no form, when no language is
        ' loaded, or when an exception is logged; True means every step finished.
        If aForm Is Nothing Then Return False

        ' Nothing to do if no language file is loaded
        If colLoadedLanguage.Count = 0 Then Return False

        Try
            ' Translate the form caption using the form's name
            aForm.Text = MyBase.GetTranslation(aForm.Text)

            ' Translate subitems
            For Each aControl In aForm.Controls
                ' Each top-level control starts its own recursive walk through its children.
                TranslateSubControls(aControl)
            Next aControl

            'Now find the menu
            If aForm.MainMenuStrip IsNot Nothing Then TranslateMenu(aForm.MainMenuStrip)
            ' The form's own context menu goes to the ContextMenuStrip overload of TranslateMenu.
            If aForm.ContextMenuStrip IsNot Nothing Then TranslateMenu(aForm.ContextMenuStrip)

            Return True

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Text boxes are left out together with their children and context menus, so typed content is
    ''' never passed to GetTranslation. Each later step has its own empty Catch, so a failure in one
    ''' step does not stop the others.
    ''' </summary>
    Private Sub TranslateSubControls(aControl As Control)

        Dim bControl As Control
        Try
            If TypeOf aControl Is TextBox Then Exit Sub
            If TypeOf aControl Is RichTextBox Then Exit Sub
            'generating a textbox and richtextbox has been a mess since transitioning to .net 4.0

            Try
                ' A failed translation of this control's text is ignored and its children are
                ' still visited.
                aControl.Text = MyBase.GetTranslation(aControl.Text)
            Catch ex As Exception

            End Try


            ' Children are translated before this control's ListView columns and context menu.
            For Each bControl In aControl.Controls
                Try
                    Call TranslateSubControls(bControl)
                Catch ex As Exception

                End Try
            Next

            'ListView contains columns that need translating
            Try
                If TypeOf aControl Is System.Windows.Forms.ListView Then
                    ' Each column header's text is replaced with its translation.
                    For Each aColumn As ColumnHeader In CType(aControl, System.Windows.Forms.ListView).Columns
                        aColumn.Text = MyBase.GetTranslation(aColumn.Text)
                    Next
                End If
            Catch ex As Exception

            End Try

            Try

                ' A per-control context menu is translated with the same code as the form's
                ' context menu.
                If aControl.ContextMenuStrip IsNot Nothing Then TranslateMenu(aControl.ContextMenuStrip)
            Catch ex As Exception

            End Try

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Only ToolStripMenuItem entries are translated, so separators and other strip items are
    ''' skipped. Any exception is dropped silently.
    ''' </summary>
    Private Sub TranslateMenu(ByVal Menu As MenuStrip)

        Try

            For Each aMenuItem As ToolStripItem In Menu.Items
                If TypeOf aMenuItem Is ToolStripMenuItem Then TranslateToolStripItem(CType(aMenuItem, ToolStripMenuItem))
            Next

        Catch ex As Exception

            'blank for now
        End Try

    End Sub

    Private Sub TranslateMenu(ByVal CTX As ContextMenuStrip)

        Try

            For Each aItem In CTX.Items
                If TypeOf aItem Is ToolStripMenuItem Then
                    ' The type check comes first, so only menu items reach TranslateToolStripItem.
                    Call TranslateToolStripItem(aItem)
                End If
            Next

        Catch ex As Exception

            'blank for now
        End Try

    End Sub

    Private Sub TranslateToolStripItem(ByVal TSM As ToolStripMenuItem)

        Try

            ' The text is handled in its own Try, so the dropdown items are still walked if its
            ' translation fails.
            TSM.Text = MyBase.GetTranslation(TSM.Text)

        Catch ex As Exception

            'blank for now
        End Try

        Try

            For Each aDropDown In TSM.DropDownItems
                If TypeOf aDropDown Is ToolStripMenuItem Then

                    ' Recursion reaches submenus of any depth.
                    Call TranslateToolStripItem(aDropDown)
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' "English" always goes in first, followed by each name in colLanguages in collection order.
    ''' </summary>
    Public Overloads Sub FillLanguageList(ByVal AList As ListBox)

        Dim aString As String
        Try

            AList.Items.Clear()
            'need to add english in there

            AList.Items.Add("English")


            For Each aString In colLanguages
                AList.Items.Add(aString)
            Next

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Overloads Sub FillLanguageMenu(ByVal mnuParent As ToolStripMenuItem)

        Dim x As Integer
        Dim mnuLanguages As ToolStripMenuItem
        ' Existing entries are cleared, so calling this again rebuilds the menu instead of adding
        ' duplicates.
        mnuParent.DropDownItems.Clear()
        'English is language 0
        Dim mnuEnglish As New ToolStripMenuItem("English")
        ' The Tag holds the language number: 0 for English and 1 to LanguageCount for the others.
        mnuEnglish.Tag = 0
        mnuEnglish.Checked = True
        mnuParent.DropDownItems.Add(mnuEnglish)


        ' Example: with LanguageCount 2 and LoadedLanguageName equal to title 2, the item tagged 2
        ' is checked and English is unchecked. If there are no languages, the loop does not run
        ' and English stays checked.
        For x = 1 To LanguageCount()
            mnuLanguages = New ToolStripMenuItem
            mnuLanguages.Text = MyBase.LanguageTitle(x)
            mnuLanguages.Tag = x
            If mnuLanguages.Text = LoadedLanguageName Then
                mnuLanguages.Checked = True
                mnuEnglish.Checked = False
            End If
            mnuParent.DropDownItems.Add(mnuLanguages)
        Next

    End Sub

    Public Overloads Sub FormToTemplateFile(ByVal F As Form, ByVal TemplateFilename As String, Optional ClearFirst As Boolean = True)

        Dim strFile As String
        Dim collChunks As Collection
        Dim aChunk As String
        Dim sb As System.Text.StringBuilder

        ' With ClearFirst the file is restarted with the header resource. Otherwise this form's
        ' block is appended after whatever the file already holds.
        If ClearFirst Then
            cFile.EraseFile(TemplateFilename)
            cFile.WriteUnicodeForced(TemplateFilename, My.Resources.TranslationHeader & vbCrLf)
        End If

        collChunks = New Collection

        ' Splash and about forms are matched without regard to case and contribute no strings.
        ' Only the trailing blank lines are appended for them.
        If F.Name.ToLower = "frmsplash" Or F.Name.ToLower = "frmabout" Then
            'continue
        Else
            Call Me.FormToTemplate(F, collChunks)
        End If

        sb = New System.Text.StringBuilder

        For Each aChunk In collChunks
            ' A header line gets an extra vbCrLf on top of AppendLine, which leaves a blank line
            ' under it. Text lines have line breaks encoded, for example "Save" CRLF "All" becomes
            ' "Save^mAll||", so each string stays on one line.
            If aChunk.StartsWith("#") Then
                sb.AppendLine(aChunk & vbCrLf)
            Else
                If aChunk.Contains(vbCrLf) Then
                    aChunk = Replace(aChunk, vbCrLf, "^m")
                End If
                sb.AppendLine(aChunk & "||")
            End If
        Next

        ' Blank lines at the end of the block keep forms apart when several are appended to one
        ' file.
        sb.AppendLine(vbCrLf)
        strFile = sb.ToString
        cFile.AppendToUnicodeFile(TemplateFilename, strFile)

    End Sub

    ''' <summary>
    ''' Menu strings are collected before control strings, so they come first in the template. The
    ''' TextBox added to the form is visited in the control loop, but SubcontrolsToTemplate skips
    ''' it.
    ''' </summary>
    Private Sub FormToTemplate(ByVal AForm As Form, colStrings As Collection)

        Dim aControl As Control

        Try

            ' The header is added without a key, so it is never checked against the keyed strings.
            colStrings.Add("# " & AForm.Name)

            'add a tag to the form to indicate the language file
            'From now on the Form_Load event will use frmLanguage to translate the template file
            AForm.Tag = "force translation and load"

            'put it on the form
            AForm.Controls.Add(New TextBox)

            ' Find and translate the form's main menu (if it has one)
            If AForm.MainMenuStrip IsNot Nothing Then
                Call MenuToTemplate(AForm.MainMenuStrip, colStrings)
            End If

            ' Translate the form's context menu (if it has one)
            If AForm.ContextMenuStrip IsNot Nothing Then
                Call ContextMenuToTemplate(AForm.ContextMenuStrip, colStrings)
            End If

            ' Translate other subitems
            For Each aControl In AForm.Controls
                Try
                    ' A failure in one control is logged and the remaining controls are still
                    ' collected.
                    SubcontrolsToTemplate(aControl, colStrings)
                Catch ex As Exception
                    cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

                End Try

            Next aControl
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

        End Try
    End Sub

    ''' <summary>
    ''' Text boxes, rich text boxes and status strips are skipped together with all their children.
    ''' The Contains check on the string key keeps one copy of each string across the whole form.
    ''' </summary>
    Public Sub SubcontrolsToTemplate(ByVal AControl As Control, colStrings As Collection)

        Dim bControl As Control
        Try
            If TypeOf AControl Is TextBox Then Exit Sub
            If TypeOf AControl Is RichTextBox Then Exit Sub
            If TypeOf AControl Is StatusStrip Then Exit Sub
            'Menus and context menus are handled differently

            ' Translate listview columns
            Try
                If TypeOf AControl Is System.Windows.Forms.ListView Then

                    For Each aColumn As ColumnHeader In CType(AControl, System.Windows.Forms.ListView).Columns

                        ' Column header text is passed to FilterString without trimming.
                        Dim Ft As String = MyBase.FilterString(aColumn.Text)

                        If Not colStrings.Contains(Ft) Then colStrings.Add(Ft, Ft)
                    Next
                End If
            Catch ex As Exception

            End Try

            'do either a textbox or string to filer leading spaces ... for now
            Try
                ' Control text is trimmed before filtering, and an empty result is skipped. For
                ' example, an unlabeled Panel adds nothing, but its children are still visited.
                Dim Ft As String = MyBase.FilterString(AControl.Text.Trim)
                If Ft <> "" Then
                    If Not colStrings.Contains(Ft) Then colStrings.Add(Ft, Ft)
                End If
            Catch ex As Exception

            End Try


            Try

                ' This control's context menu strings are collected before any of its children's
                ' strings.
                If AControl.ContextMenuStrip IsNot Nothing Then
                    Call ContextMenuToTemplate(AControl.ContextMenuStrip, colStrings)
                End If

                For Each bControl In AControl.Controls
                    Call SubcontrolsToTemplate(bControl, colStrings)
                Next
            Catch ex As Exception

            End Try

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    'Do the Template thing for a form's main menu
    Private Sub MenuToTemplate(ByVal Menu As MenuStrip, colStrings As Collection)
        Try

            For Each aMenuItem As ToolStripItem In Menu.Items
                ' Non-menu items such as separators add nothing to the template.
                If TypeOf aMenuItem Is ToolStripMenuItem Then Call ToolStripItemToTemplate(CType(aMenuItem, ToolStripMenuItem), colStrings)
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

        End Try

    End Sub

    Private Sub ContextMenuToTemplate(ByVal CTX As ContextMenuStrip, colStrings As Collection)

        Try

            For Each aItem In CTX.Items
                If TypeOf aItem Is ToolStripMenuItem Then
                    ' Items that pass the type check are collected with the same recursion used
                    ' for the main menu.
                    Call ToolStripItemToTemplate(aItem, colStrings)
                End If
            Next

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

        End Try
    End Sub

    Private Sub ToolStripItemToTemplate(ByVal TSM As ToolStripMenuItem, colStrings As Collection)

        Dim TemplateText As String

        ' This step has no Try of its own, so an exception here reaches the caller's Catch and
        ' ends the caller's loop.
        TemplateText = MyBase.FilterString(TSM.Text.Trim)
        If TemplateText <> "" Then
            If Not colStrings.Contains(TemplateText) Then colStrings.Add(TemplateText, TemplateText)
        End If

        ' Translate this menu item's dropdown list

        Try
            ' Parents are collected before their dropdown items, so a submenu's strings follow its
            ' parent's text.
            For Each aDropDown In TSM.DropDownItems

                If TypeOf aDropDown Is ToolStripMenuItem Then

                    Call ToolStripItemToTemplate(aDropDown, colStrings)
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

        End Try


    End Sub

    Public Overloads Function TransMsgBox(ByVal strMsg As String, ByVal Buttons As MsgBoxStyle) As MsgBoxResult

        ' No title is passed, so MsgBox uses its default caption.
        Return MsgBox(MyBase.GetTranslation(strMsg), Buttons)

    End Function

    Public Overloads Function TransMsgBox(ByVal strMsg As String) As MsgBoxResult

        ' The application's product name is used as the caption.
        Return MsgBox(MyBase.GetTranslation(strMsg), MsgBoxStyle.ApplicationModal, Application.ProductName)

    End Function


    Public Overloads Function TransMsgBox(ByVal strMsg As String, _
                                ByVal Buttons As MsgBoxStyle, _
                                ByVal OptionalTitle As String, _
                                 ByVal ParamArray Vars() As String) As MsgBoxResult

        Dim s As String
        Dim i As Integer

        s = strMsg

        ' Placeholders are replaced after translation, so a translated text must keep the "@n@"
        ' markers. For example, "Delete @1@ of @2@?" with Vars {"3","10"} becomes "Delete 3 of
        ' 10?".
        s = MyBase.GetTranslation(s)

        For i = 0 To Vars.Length - 1
            s = Replace(s, "@" & (i + 1) & "@", Vars(i))
        Next i


        ' An empty title falls back to MsgBox's default caption.
        If OptionalTitle = "" Then
            TransMsgBox = MsgBox(s, Buttons)
        Else
            TransMsgBox = MsgBox(s, Buttons, OptionalTitle)
        End If

    End Function


    ''' <summary>
    ''' The same with Buttons and title left out and the values passed as one array, e.g.
    ''' TransMsgBox(msg, , , {x}).
    ''' </summary>
    Public Overloads Function TransMsgBox(ByVal strMsg As String, Optional ByVal Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly,
                                          Optional ByVal OptionalTitle As String = "", Optional ByVal Vars As IEnumerable(Of String) = Nothing) As MsgBoxResult
        ' Nothing becomes an empty array, so the ParamArray overload makes no replacements.
        Return TransMsgBox(strMsg, Buttons, OptionalTitle, If(Vars Is Nothing, New String() {}, Vars.ToArray))
    End Function

    Public Sub SetListToSelected(ByVal LanguageID As String, ByVal lstLanguages As ListBox)

        Dim x As Integer

        Try

            ' Items are compared by their ToString value, and the last matching item wins.
            For x = 0 To lstLanguages.Items.Count - 1
                If lstLanguages.Items(x).ToString = LanguageID Then
                    lstLanguages.SelectedItem = lstLanguages.Items(x)
                End If
            Next

            ' If nothing matched, the first item is selected, which is English after
            ' FillLanguageList. An empty list is left with no selection.
            If lstLanguages.Items.Count > 0 Then
                If lstLanguages.SelectedItem Is Nothing Then
                    lstLanguages.SelectedItem = lstLanguages.Items(0)
                End If
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


End Class
