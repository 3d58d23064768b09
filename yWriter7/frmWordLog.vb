' Shows the project's word log as a grid and offers three actions on it: copy it to the clipboard,
' shift today's count back onto yesterday, or wipe it. DataToForm must be called before the form
' is used, because FillList and every button read the project it stores. The grid and the
' clipboard text are built the same way: each log entry gives its date, its cumulative count, its
' count with unused text, and the rise of each since the previous entry. Window and column layouts
' are read on Load and saved on closing.
Imports System.Text
Imports LibLorbetoControls.CustomControls
Imports LibLorbetoControls.CustomControls.modGridGlobals
Imports LibLorbetoWin.Globals
Imports LibYW7

Public Class frmWordLog

    ''' <summary>
    ''' Project whose WordLogs feed the grid and the buttons. It stays Nothing until DataToForm
    ''' runs.
    ''' </summary>
    Private cProjectLocal As clsProject

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Close, not Hide: under Mono a dialog ended by Hide leaves the other windows disabled.
        Close()
    End Sub

    Public Sub DataToForm(cProject As clsProject)
        cProjectLocal = cProject
        FillList()
    End Sub

    ''' <summary>
    ''' Each daily figure is the entry's count minus the previous entry's, in collection order. The
    ''' first entry is compared with 0, so logs of 1000 then 1250 show daily values of 1000 and 250.
    ''' Later user sorting of the grid does not recompute these differences.
    ''' </summary>
    Private Sub FillList()
        Dim cRow As clsRow
        Dim lastCount As Integer = 0
        Dim lastCountWithUnused As Integer = 0

        ListWords.ClearRows(False)
        Try
            For Each WordLog As clsWordLog In cProjectLocal.WordLogs
                cRow = New clsRow
                cRow.AddCell(Format(WordLog.LogDate, "yyyy-MM-dd"))
                cRow.AddCell(CStr(WordLog.WordCount))
                cRow.AddCell(CStr(WordLog.WordCount - lastCount))
                cRow.AddCell(CStr(WordLog.TotalWordCount))
                cRow.AddCell(CStr(WordLog.TotalWordCount - lastCountWithUnused))
                lastCount = WordLog.WordCount
                lastCountWithUnused = WordLog.TotalWordCount
                ListWords.AddRow(cRow)
            Next
            ListWords.DrawGrid()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub frmWordLog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The "WordLogNew" key matches the one read on Load, so column widths carry over between
        ' sessions.
        cSettingsW.StoreWindowSettings("WordLog", Me)
        cSettingsW.StoreColumnSettings("WordLogNew", ListWords)
    End Sub

    Private Sub frmWordLog_Load(sender As Object, e As EventArgs) Handles Me.Load
        Icon = My.Resources.yWriter7ico

        ListWords.AllowDrop = False
        ListWords.AllowSelectableRows = True
        ListWords.AllowMultiSelect = False
        ListWords.AllowUserSorting = True
        ' The header text is passed through translation on Load when the UI language is not
        ' English.
        ListWords.SetHeader({"Date", "Progressive", "Daily", "With Unused", "Daily"})
        ' Columns 1 to 4 hold numbers, so they are right-aligned, while the date column stays at
        ' the default alignment.
        ListWords.Header.Cells(1).Alignment = CellAlignment.Right
        ListWords.Header.Cells(2).Alignment = CellAlignment.Right
        ListWords.Header.Cells(3).Alignment = CellAlignment.Right
        ListWords.Header.Cells(4).Alignment = CellAlignment.Right

        'Allow localized fonts
        ListWords.Font = cUIFont.UIFont
        ListWords.BackColor = BackColor
        ListWords.ForeColor = ForeColor

        cSettingsW.ReadWindowSettings("WordLog", Me, True)
        cSettingsW.ReadColumnSettings("WordLog", ListView1)
        cSettingsW.ReadColumnSettings("WordLogNew", ListWords)
        cFormFont.SetFormFont(Me, cUIFont.UIFont)

        ' Translation runs after the font and settings are applied, and the theme is applied last,
        ' just before the grid is drawn.
        If cLang.CurrentLanguage <> "English" Then
            Text = cLang.GetTranslation(Text)
            cLang.TranslateForm(Me)
        End If
        cTheme.SetTheme(Me)
        ListWords.DrawGrid()
    End Sub

    Private Sub cmdResetToday_Click(sender As Object, e As EventArgs) Handles cmdResetToday.Click
        Try
            If MsgBox("This will move today's wordcount onto yesterday's (no undo!) Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim offset As TimeSpan
                Dim yesterday As Date

                ' An 11-hour offset is passed to both updates below. UpdateCount decides how it is
                ' used.
                offset = New TimeSpan(0, 11, 0, 0) 'Say we keep logs between midnight and 11 AM

                'Find day to reset
                yesterday = Now.Date.AddDays(-1)

                ' The current project counts are written first against yesterday's date and then
                ' against today's. The order of the two calls follows the confirmation message.
                cProjectLocal.WordLogs.UpdateCount(cProjectLocal.Wordcount,
                                                   cProjectLocal.WordcountWithUnused,
                                                   yesterday, offset)
                cProjectLocal.WordLogs.UpdateCount(cProjectLocal.Wordcount,
                                                   cProjectLocal.WordcountWithUnused,
                                                   Now.Date, offset)
                FillList()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cmdClip_Click(sender As Object, e As EventArgs) Handles cmdClip.Click
        Dim Buffer As New StringBuilder
        Dim lastCount As Integer = 0
        Dim lastCountWithUnused As Integer = 0

        ' The header row keeps the text non-empty even with no log entries, since
        ' Clipboard.SetText rejects an empty string.
        Buffer.AppendLine("Date" & vbTab & "Progressive" & vbTab & "Count" & vbTab & "With Unused" & vbTab & "With Unused")
        For Each WordLog As clsWordLog In cProjectLocal.WordLogs
            Buffer.Append(Format(WordLog.LogDate, "yyyy-MM-dd") & vbTab)
            Buffer.Append(WordLog.WordCount & vbTab)
            Buffer.Append(WordLog.WordCount - lastCount & vbTab)
            Buffer.Append(WordLog.TotalWordCount & vbTab)
            Buffer.Append(CStr(WordLog.TotalWordCount - lastCountWithUnused))
            Buffer.AppendLine()
            lastCount = WordLog.WordCount
            lastCountWithUnused = WordLog.TotalWordCount
        Next
        Clipboard.Clear()
        Clipboard.SetText(Buffer.ToString, TextDataFormat.Text)
    End Sub

    Private Sub cmdWipeLog_Click(sender As Object, e As EventArgs) Handles cmdWipeLog.Click
        If MsgBox("Are you sure you want to delete the entire log? This can't be undone!", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' The list is redrawn straight after the wipe, so the grid shows the cleared log.
            cProjectLocal.ClearWordLogs()
            FillList()
        End If
    End Sub

End Class
