' Find and replace dialog that turns its controls into an SJFind.FindOptions object and raises
' FindEvent or ReplaceEvent so the owner can run the search. Every button and F3 path goes through
' MakeFindOptions, which validates the input and throws on bad combinations. The calling handler
' catches that exception and shows it in a message box, so nothing is raised for invalid input.
' After a successful raise, the entered text is added to the combo lists, which ClearSpares trims
' to ten items, and to the autocomplete sources. Closing by the user only hides the form, so its
' history and checkbox state last between uses.
Option Strict On
Option Explicit On
Imports LibLorbeto
Imports LibLorbetoWin.Globals

Partial Public Class frmFind
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Raised for both forward and backward finds; the direction travels inside the options object.
    ''' </summary>
    Public Event FindEvent(ByVal FindOptions As SJFind.FindOptions)
    Public Event ReplaceEvent(ByVal FindOptions As SJFind.FindOptions)

    ''' <summary>
    ''' Autocomplete sources that only ever grow, unlike the combo item lists, which are capped at
    ''' ten.
    ''' </summary>
    Private colFindStrings As AutoCompleteStringCollection = New AutoCompleteStringCollection()
    Private colReplaceStrings As AutoCompleteStringCollection = New AutoCompleteStringCollection()

    Public Sub New()
        MyBase.New()
        'Required for Windows Form Designer support
        InitializeComponent()

        ' Assigned after InitializeComponent because the combo boxes do not exist before it runs.
        Me.cmbFind.AutoCompleteCustomSource = colFindStrings
        Me.cmbReplace.AutoCompleteCustomSource = colReplaceStrings
    End Sub

    Private Sub cmbFind_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmbFind.Enter
        ' Selecting everything on entry lets new typing overwrite the previous search text.
        cmbFind.SelectAll()
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdCancel.Click
        Me.Hide()
    End Sub

    Private Sub cmdFind_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdFind.Click
        ClickedFind()
    End Sub

    Private Sub cmdFindPrev_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdFindPrev.Click
        ClickedPrev()
    End Sub

    Private Sub cmdReplace_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdReplace.Click
        ' * Purpose         : Replace the selected text with the text in the replacement string.
        Try
            Dim FindOptions As SJFind.FindOptions

            ' A single replacement searches forwards from the current position.
            FindOptions = MakeFindOptions(SJFind.FindType.ReplaceOne, SJFind.SearchDirection.sdForwards)
            RaiseEvent ReplaceEvent(FindOptions)

            ' Record find text in combo box - if not already...
            If cmbFind.FindStringExact(cmbFind.Text) < 0 Then
                cmbFind.Items.Add(cmbFind.Text)
            End If

            If cmbReplace.FindStringExact(cmbReplace.Text) < 0 Then
                cmbReplace.Items.Add(cmbReplace.Text)
            End If
            UpdateFindStrings()
            ClearSpares()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmdReplaceAll_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdReplaceAll.Click
        ' * Purpose         : Replace ALL the text in the Find string with the text
        ' in the replacement string, then hide the form.
        Try

            Dim FindOptions As SJFind.FindOptions

            ' ReplaceAll passes sdBackwards, unlike the single replace.
            FindOptions = MakeFindOptions(SJFind.FindType.ReplaceAll, SJFind.SearchDirection.sdBackwards)
            RaiseEvent ReplaceEvent(FindOptions)

            ' Record find text in combo box - if not already...
            If cmbFind.FindStringExact(cmbFind.Text) < 0 Then
                cmbFind.Items.Add(cmbFind.Text)
            End If

            If cmbReplace.FindStringExact(cmbReplace.Text) < 0 Then
                cmbReplace.Items.Add(cmbReplace.Text)
            End If
            UpdateFindStrings()
            ClearSpares()
            ' Hiding happens only on success; if validation throws, the form stays open for
            ' correction.
            Me.Hide()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the options and rejects input that cannot be searched or would loop; exceptions are
    ''' meant to reach the click handlers, which display them.
    ''' </summary>
    Private Function MakeFindOptions(DoWhat As SJFind.FindType, Direction As SJFind.SearchDirection) As SJFind.FindOptions
        Dim ReplaceInFind As Boolean
        Try
            Dim FindOptions As New SJFind.FindOptions

            FindOptions.Direction = Direction
            FindOptions.Sensitive = Me.chkCaseSensitive.Checked

            ' if Regex is on we set wholeword=false and disable checkbox fo whole word
            ' If not then we need to set wholeword via setting a checkbox
            If Me.chkWholeWordOnly.Enabled Then
                ' When regex is ticked this checkbox is disabled, so its stale checked state is
                ' ignored and WholeWord is not assigned here.
                FindOptions.WholeWord = Me.chkWholeWordOnly.Checked
            End If

            If Me.chkRegex.Enabled Then
                FindOptions.UseRegex = Me.chkRegex.Checked
            End If

            FindOptions.FindType = DoWhat
            FindOptions.EnteredSearchString = cmbFind.Text
            ' An empty find string is refused before any replace checks run.
            If FindOptions.EnteredSearchString = "" Then
                Throw New Exception("Search string cannot be empty")
            End If
            ' replace, or replaceall

            If DoWhat = SJFind.FindType.ReplaceOne Or DoWhat = SJFind.FindType.ReplaceAll Then
                FindOptions.ReplaceWith = cmbReplace.Text
                ' Compares the parsed search string, not the raw entry, against the replacement:
                ' exactly when case sensitive, through StringsEqual otherwise.
                If FindOptions.Sensitive = True And FindOptions.SearchStringParsed = FindOptions.ReplaceWith Then
                    Throw New Exception("Search and replace strings are the same")
                ElseIf FindOptions.Sensitive = False And modGlobals.cText.StringsEqual(FindOptions.SearchStringParsed, FindOptions.ReplaceWith) Then
                    Throw New Exception("Search and replace strings are identical (turn on case sensitive?)")
                End If

                ' this to handle nested replaces that may result in infinite replacement loops
                ' if whole word turned on...not applicable. Only do this check if wholeword is NOT set
                If FindOptions.WholeWord = False Then
                    ' Counts occurrences between the find and replace strings, using binary
                    ' comparison when case sensitive and text comparison otherwise; any count
                    ' above zero rejects the replace.
                    If FindOptions.Sensitive = True And modGlobals.cText.CountStringInString(FindOptions.EnteredSearchString, FindOptions.ReplaceWith, LibLorbeto.Compat.CompatStd.CompareMethod.vbBinaryCompare) > 0 Then
                        ReplaceInFind = True
                    ElseIf FindOptions.Sensitive = False And modGlobals.cText.CountStringInString(FindOptions.EnteredSearchString, FindOptions.ReplaceWith, LibLorbeto.Compat.CompatStd.CompareMethod.vbTextCompare) > 0 Then
                        ReplaceInFind = True
                    End If
                    If ReplaceInFind Then
                        Throw New Exception("Invalid Search/Replace. Your 'replace' string is contained in your 'find' string. Try again after ticking 'Whole Word'")
                    End If
                End If
            End If

            Return FindOptions

        Catch ex As Exception
            ' Passes the validation message up to the calling handler's MsgBox.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Repeatedly removing index 10 keeps only the first ten items; for example, 12 items lose
    ''' index 10 twice and end with 10. Errors are logged rather than shown.
    ''' </summary>
    Private Sub ClearSpares()
        Try
            While cmbFind.Items.Count > 10
                cmbFind.Items.RemoveAt(10)
            End While
            While cmbReplace.Items.Count > 10
                cmbReplace.Items.RemoveAt(10)
            End While
        Catch ex As Exception
            modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Starts with every replace control visible and then hides the requested ones, so earlier
    ''' calls leave no trace.
    ''' </summary>
    Public Sub ResetControls(DisableReplace As Boolean, DisableReplaceAll As Boolean)


        ' this is meant to set the UI to enable all functions for the current record
        Me.lblReplace.Visible = True
        Me.cmbReplace.Visible = True
        Me.cmdReplace.Visible = True
        Me.cmdReplaceAll.Visible = True

        ' The replace label and text box are hidden only when both replace actions are disabled,
        ' because either button still needs the text.
        If DisableReplace And DisableReplaceAll Then
            Me.lblReplace.Visible = False
            Me.cmbReplace.Visible = False
        End If

        If DisableReplace Then
            Me.cmdReplace.Visible = False
        End If

        If DisableReplaceAll Then
            Me.cmdReplaceAll.Visible = False
        End If

    End Sub
    Private Sub frmFind_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only a user close is cancelled; other close reasons, such as application shutdown, let
        ' the form really close.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub


    Private Sub frmFind_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' F3 searches forwards and Shift+F3 searches backwards, each with the same validation as
        ' the buttons.
        If e.KeyCode = Keys.F3 And Not e.Shift Then
            e.Handled = True
            ClickedFind()
        End If
        If e.Shift And e.KeyCode = Keys.F3 Then
            e.Handled = True
            ClickedPrev()
        End If
        Try
            ' Ctrl+F clears both boxes and puts focus in the find box ready for a new search.
            If e.KeyCode = Keys.F AndAlso e.Control Then
                Me.cmbFind.Text = ""
                Me.cmbReplace.Text = ""
                Me.cmbFind.Focus()
            End If
        Catch ex As Exception
            modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ClickedFind()
        Try
            Dim FindOptions As SJFind.FindOptions

            FindOptions = MakeFindOptions(SJFind.FindType.FindOnly, SJFind.SearchDirection.sdForwards)
            RaiseEvent FindEvent(FindOptions)

            ' Runs only after MakeFindOptions succeeded, so the find text recorded here is never
            ' empty.
            UpdateFindStrings()
            ' Record find text in combo box
            If cmbFind.FindStringExact(cmbFind.Text) < 0 Then
                cmbFind.Items.Add(cmbFind.Text)
            End If
            ClearSpares()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The find text is always recorded. The replace text is recorded only when non-empty, since an
    ''' empty replacement is allowed but is not worth suggesting.
    ''' </summary>
    Private Sub UpdateFindStrings()
        If Not colFindStrings.Contains(Me.cmbFind.Text) Then
            colFindStrings.Add(Me.cmbFind.Text)
        End If

        If Me.cmbReplace.Text <> "" Then
            If Not colReplaceStrings.Contains(Me.cmbReplace.Text) Then
                colReplaceStrings.Add(Me.cmbReplace.Text)
            End If
        End If
    End Sub

    Private Sub ClickedPrev()
        Try
            Dim FindOptions As SJFind.FindOptions

            ' Same as ClickedFind except that the search runs backwards.
            FindOptions = MakeFindOptions(SJFind.FindType.FindOnly, SJFind.SearchDirection.sdBackwards)
            RaiseEvent FindEvent(FindOptions)

            UpdateFindStrings()
            ' Record find text in combo box
            If cmbFind.FindStringExact(cmbFind.Text) < 0 Then
                cmbFind.Items.Add(cmbFind.Text)
            End If
            ClearSpares()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub frmFind_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Applies the shared UI font when the form first loads.
        modGlobals.cFormFont.SetFormFont(Me, modGlobals.cUIFont.UIFont)
    End Sub

    Private Sub chkRegex_CheckedChanged(sender As Object, e As EventArgs) Handles chkRegex.CheckedChanged
        ' Regex and whole word exclude each other; disabling the other box makes MakeFindOptions
        ' skip it.
        If Me.chkRegex.Checked Then
            Me.chkWholeWordOnly.Enabled = False
        Else
            Me.chkWholeWordOnly.Enabled = True
        End If
    End Sub

    Private Sub chkWholeWordOnly_CheckedChanged(sender As Object, e As EventArgs) Handles chkWholeWordOnly.CheckedChanged
        ' Mirror of the regex handler: ticking whole word disables regex, so MakeFindOptions will
        ' not read the regex box.
        If Me.chkWholeWordOnly.Checked Then
            Me.chkRegex.Enabled = False
        Else
            Me.chkRegex.Enabled = True
        End If
    End Sub


End Class
