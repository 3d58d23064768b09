' Applies translations to a Windows Forms user interface and exports its captions to translation
' template files. Translation starts at TranslateForm, which walks the form's control tree and its
' main and context menus and replaces each caption with the result of the inherited
' GetTranslation. Template export starts at FormToTemplateFile, which walks the same tree through
' FormToTemplate and SubcontrolsToTemplate, gathers filtered captions without duplicates in one
' Collection, and then writes them out. The language list and menu put a fixed English entry
' first, and TransMsgBox shows translated messages with numbered placeholders. Most failures
' inside the walks are swallowed or logged, so one bad control does not stop the rest.
Imports System.Windows.Forms
Imports LibLorbetoWin.Globals

''' <summary>
''' Windows Forms layer over LibLorbeto.clsLang: it walks forms, controls and menus and passes each
''' caption through GetTranslation, and writes those captions to template files.
''' </summary>
Public Class clsLang
    Inherits LibLorbeto.clsLang

    Public Sub TranslateForm(ByVal aForm As Form)

        ' When no loaded language entries exist, the form is left exactly as designed and nothing
        ' is walked.
        If colLoadedLanguage.Count = 0 Then Exit Sub
        Try
            aForm.Text = GetTranslation(aForm.Text)

            For Each C As Control In aForm.Controls
                ' Only top-level controls are visited here; TranslateSubControls recurses into
                ' their children.
                TranslateSubControls(C)
            Next

            'Translate menu items
            If aForm.MainMenuStrip IsNot Nothing Then
                ' MainMenuStrip and ContextMenuStrip resolve to different TranslateMenu overloads
                ' because the two strip types differ.
                TranslateMenu(aForm.MainMenuStrip)
            End If
            If aForm.ContextMenuStrip IsNot Nothing Then
                TranslateMenu(aForm.ContextMenuStrip)
            End If

        Catch ex As System.Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub TranslateSubControls(ByRef aControl As Control)

        Try
            'Ignore textboxes and richtextboxes!
            If TypeOf aControl Is TextBox Then Exit Sub
            ' Text and rich text boxes are skipped together with any children, so the content they
            ' hold is never passed through GetTranslation.
            If TypeOf aControl Is RichTextBox Then Exit Sub

            'Translate text
            Try
                ' Each part of this method has its own Try, so a failure on the caption, on one
                ' child, on the columns or on the context menu does not stop the other parts.
                aControl.Text = GetTranslation(aControl.Text)
            Catch ex As Exception
            End Try

            'Translate sub controls recursively
            For Each CC As Control In aControl.Controls
                Try
                    TranslateSubControls(CC)
                Catch ex As Exception

                End Try
            Next

            'Translate listview columns
            Try
                If TypeOf aControl Is ListView Then
                    ' ListView column headers are not child controls, so they are reached only
                    ' through this explicit pass.
                    For Each CH As ColumnHeader In CType(aControl, ListView).Columns
                        CH.Text = GetTranslation(CH.Text)
                    Next
                End If
            Catch ex As Exception

            End Try

            'Translate context menu (if exists)
            Try
                If Not aControl.ContextMenuStrip Is Nothing Then
                    TranslateMenu(aControl.ContextMenuStrip)
                End If
            Catch ex As Exception

            End Try

        Catch ex As System.Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub TranslateMenu(Menu As MenuStrip)

        Try
            Dim Item As Object

            For Each Item In Menu.Items
                ' Only ToolStripMenuItem entries are translated; separators and other item types
                ' in the strip are passed over.
                If TypeOf Item Is ToolStripMenuItem Then
                    TranslateToolStripItem(CType(Item, ToolStripMenuItem))
                End If
            Next

        Catch ex As Exception
        End Try

    End Sub

    Private Sub TranslateMenu(CTX As ContextMenuStrip)

        Dim Item As Object

        Try
            For Each Item In CTX.Items
                If TypeOf Item Is ToolStripMenuItem Then
                    Call TranslateToolStripItem(CType(Item, ToolStripMenuItem))
                End If
            Next

        Catch ex As Exception
        End Try

    End Sub

    Private Sub TranslateToolStripItem(TSM As ToolStripMenuItem)

        Try
            ' Translates the item's own caption first, then recurses into its drop-down items, so
            ' nested submenus of any depth are covered.
            TSM.Text = GetTranslation(TSM.Text)
        Catch ex As Exception

        End Try

        Try
            For Each mnuItem As Object In TSM.DropDownItems
                If TypeOf mnuItem Is ToolStripMenuItem Then
                    TranslateToolStripItem(CType(mnuItem, ToolStripMenuItem))
                End If
            Next

        Catch ex As Exception
        End Try

    End Sub

    Public Sub FillLanguageList(ByRef AList As ListBox)

        Dim sLang As String

        Try

            AList.Items.Clear()

            ' English is always at index 0, ahead of the names from colLanguages, so list
            ' positions are shifted by one from that collection.
            AList.Items.Add("English")
            For Each sLang In colLanguages
                AList.Items.Add(sLang)
            Next
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Public Sub FillLanguageMenu(ByRef mnuParent As ToolStripMenuItem)

        mnuParent.DropDownItems.Clear()

        'Add default
        Dim mnuItem As ToolStripMenuItem = New ToolStripMenuItem("English")
        ' Tag 0 marks English, and tags 1 to LanguageCount match the indices passed to
        ' LanguageTitle, so a click handler can read the language number from the tag.
        mnuItem.Tag = 0
        mnuItem.Checked = True

        mnuParent.DropDownItems.Add(mnuItem)

        'Add others
        Dim I As Integer
        Dim mItem As ToolStripMenuItem


        For I = 1 To LanguageCount

            'Create new menu item
            mItem = New ToolStripMenuItem

            'Set text in item
            mItem.Text = LanguageTitle(I)

            'Set tag
            mItem.Tag = I

            ' English starts checked, and a title equal to LoadedLanguageName takes the check from
            ' it; when nothing matches, English stays checked.
            If mItem.Text = LoadedLanguageName Then
                mItem.Checked = True
                mnuItem.Checked = False
            End If

            'Add to menu
            mnuParent.DropDownItems.Add(mItem)

        Next

    End Sub

    Public Sub FormToTemplateFile(ByRef F As Form, ByVal TemplateFilename As String, ByVal ClearFirst As Boolean)

        If ClearFirst Then
            ' With ClearFirst the file is reset to just the header resource; without it, this
            ' form's section is appended after the existing contents.
            cFile.EraseFile(TemplateFilename)
            cFile.WriteUnicodeForced(TemplateFilename, My.Resources.TranslationHeader & vbNewLine)
        End If

        Dim colStrings As Collection = New Collection
        ' The splash and about forms are excluded by name, compared case-insensitively; for them
        ' only the trailing blank line is appended.
        If (F.Name.ToLower <> "frmsplash") And (F.Name.ToLower <> "frmabout") Then FormToTemplate(F, colStrings)

        Dim sContent As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim sItem As String

        For Each sItem In colStrings
            ' Lines starting with # are the form-name section headers added by FormToTemplate and
            ' get an extra blank line after them; every other caption becomes a template entry
            ' ending in "||".
            If sItem.StartsWith("#") Then
                sContent.AppendLine(sItem & vbNewLine)
            Else
                'Replace linefeeds with ^m
                If sItem.Contains(vbNewLine) Then
                    ' Only full vbNewLine pairs become ^m, so "Save" & vbNewLine & "All" is
                    ' written as "Save^mAll||" and the entry stays on one line.
                    sItem = Replace(sItem, vbNewLine, "^m")
                End If
                sContent.AppendLine(sItem & "||")
            End If
        Next sItem

        sContent.AppendLine(vbNewLine)
        cFile.AppendToUnicodeFile(TemplateFilename, sContent.ToString)

    End Sub

    Private Sub FormToTemplate(ByRef AForm As Form, ByRef colStrings As Collection)

        Dim C As Control
        Try

            ' The header is added without a key, so it stays first and cannot collide with caption
            ' keys.
            colStrings.Add("# " & AForm.Name)
            AForm.Tag = "force translation and load" 'make sure all items are added, also when english!!
            ' The added box is a TextBox, which SubcontrolsToTemplate skips, so it contributes no
            ' string to the template.
            AForm.Controls.Add(New TextBox) 'This makes sure all subcontrols also get loaded! HACK!!

            'Do translate main menu (if exists)
            If Not AForm.MainMenuStrip Is Nothing Then
                ' Menus are collected before the controls, so menu captions come first in this
                ' form's section.
                MenuToTemplate(AForm.MainMenuStrip, colStrings)
            End If

            'Do translate context menu (if exists)
            If Not AForm.ContextMenuStrip Is Nothing Then
                ContextMenuToTemplate(AForm.ContextMenuStrip, colStrings)
            End If

            For Each C In AForm.Controls
                Try
                    SubcontrolsToTemplate(C, colStrings)
                Catch ex As Exception
                    cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
                End Try
            Next

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Public Sub SubcontrolsToTemplate(ByRef AControl As Control, ByRef colStrings As Collection)

        Try
            'Ignore certain controls
            If TypeOf AControl Is TextBox Then Exit Sub
            If TypeOf AControl Is RichTextBox Then Exit Sub
            ' Unlike TranslateSubControls, export also skips StatusStrip controls and everything
            ' inside them.
            If TypeOf AControl Is StatusStrip Then Exit Sub

            'Add listview column text
            Try
                If TypeOf AControl Is ListView Then
                    For Each CD As System.Windows.Forms.ColumnHeader In CType(AControl, ListView).Columns
                        Dim sFiltered As String = FilterString(CD.Text)
                        ' Each caption is used as its own key, and Add fails on a key that is
                        ' already present, so this check keeps one entry per caption across the
                        ' whole form.
                        If Not colStrings.Contains(sFiltered) Then
                            colStrings.Add(sFiltered, sFiltered)
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try

            'Add control text
            Try
                Dim FilteredString As String = FilterString(AControl.Text.Trim)
                ' Blank captions, after trimming and filtering, are not exported.
                If FilteredString = "" Then Exit Try
                If Not colStrings.Contains(FilteredString) Then
                    colStrings.Add(FilteredString, FilteredString)
                End If
            Catch ex As Exception
            End Try

            Try
                'Do translate context menu (if exists)
                If Not AControl.ContextMenuStrip Is Nothing Then
                    ContextMenuToTemplate(AControl.ContextMenuStrip, colStrings)
                End If


                'Translate sub controls recursively
                For Each CC As Control In AControl.Controls
                    ' Recursion is inside this Try, so an exception in one child ends the walk of
                    ' its remaining siblings at this level.
                    SubcontrolsToTemplate(CC, colStrings)
                Next

            Catch ex As Exception
            End Try

        Catch ex As System.Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub MenuToTemplate(Menu As MenuStrip, ByRef colStrings As Collection)

        Try
            Dim Item As Object

            For Each Item In Menu.Items
                If TypeOf Item Is ToolStripMenuItem Then
                    ToolStripItemToTemplate(CType(Item, ToolStripMenuItem), colStrings)
                End If
            Next

        Catch ex As System.Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub ContextMenuToTemplate(CTX As ContextMenuStrip, ByRef colStrings As Collection)

        Dim Item As Object

        Try
            For Each Item In CTX.Items
                If TypeOf Item Is ToolStripMenuItem Then
                    ToolStripItemToTemplate(CType(Item, ToolStripMenuItem), colStrings)
                End If
            Next

        Catch ex As System.Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub ToolStripItemToTemplate(TSM As ToolStripMenuItem, ByRef colStrings As Collection)

        Dim sFiltered As String = FilterString(TSM.Text.Trim)
        ' Same empty and duplicate rules as control captions, applied before descending into the
        ' drop-down items.
        If sFiltered <> "" AndAlso Not colStrings.Contains(sFiltered) Then colStrings.Add(sFiltered, sFiltered)

        Try
            For Each mnuItem As Object In TSM.DropDownItems
                If TypeOf mnuItem Is ToolStripMenuItem Then
                    ToolStripItemToTemplate(CType(mnuItem, ToolStripMenuItem), colStrings)
                End If
            Next

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Public Function TransMsgBox(ByVal strMsg As String, ByVal Buttons As MsgBoxStyle) As MsgBoxResult

        Return MsgBox(GetTranslation(strMsg), Buttons)

    End Function

    Public Function TransMsgBox(ByVal strMsg As String) As MsgBoxResult

        Return MsgBox(GetTranslation(strMsg), MsgBoxStyle.OkOnly, Application.ProductName)

    End Function

    Public Function TransMsgBox(ByVal strMsg As String, ByVal Buttons As MsgBoxStyle, ByVal OptionalTitle As String, ByVal ParamArray Vars As String()) As MsgBoxResult

        Dim sMessage As String = strMsg

        sMessage = GetTranslation(sMessage)

        'Replace vars
        Dim I As Integer
        For I = 0 To Vars.Length - 1
            sMessage = Replace(sMessage, "@" & (I + 1) & "@", Vars(I))
        Next

        ' An empty title leaves MsgBox to choose its default caption.
        If OptionalTitle = "" Then
            Return MsgBox(sMessage, Buttons)
        Else
            Return MsgBox(sMessage, Buttons, OptionalTitle)
        End If

    End Function

    Public Sub SetListToSelected(ByVal LanguageID As String, ByRef lstLanguages As ListBox)

        Try
            Dim I As Integer
            For I = 0 To lstLanguages.Items.Count - 1
                ' Matches on the displayed text; if several items match, the last one stays
                ' selected.
                If lstLanguages.Items(I).ToString = LanguageID Then
                    lstLanguages.SelectedItem = lstLanguages.Items(I)
                End If
            Next

            ' Falls back to the first item, English when filled by FillLanguageList, when no item
            ' matched.
            If (lstLanguages.Items.Count > 0) AndAlso (lstLanguages.SelectedItem Is Nothing) Then
                lstLanguages.SelectedItem = lstLanguages.Items(0)
            End If

        Catch ex As System.Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub


End Class
