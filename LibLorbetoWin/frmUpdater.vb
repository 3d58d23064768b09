Option Strict Off
Option Explicit On

Imports LibLorbetoWin.Globals

''' <summary>
''' A Windows Forms dialog that drives an updater object to check a remote update file, show version
''' details and download a new build, which is then either saved for the user or handed to the host
''' program to install. A caller first runs CheckForUpdate, which stores the URLs, file name and
''' folder in fields; CheckAgain and both download buttons reuse those fields and the download URL
''' the updater reported. Updater events update the status labels, and DownloadedFile finishes the
''' flow. Settings go through the shared settings object and are saved to the file given to the
''' constructor. Closing hides the form rather than destroying it, so the same instance can be shown
''' again.
''' </summary>
Public Class frmUpdater
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below receive the updater's BringFormToFront,
    ''' ShowOnLatest, ShowOnStatus and DownloadedFile events.
    ''' </summary>
    Private WithEvents cUpdater As LibLorbeto.Updater.clsUpdater = New LibLorbeto.Updater.clsUpdater

    Private AppVersion As String
    Private AppName As String


    ''' <summary>
    ''' These five fields are set only by CheckForUpdate and stay Nothing until it runs; in VB a
    ''' Nothing string equals "", so an unset mDownloadURL makes the download buttons check first.
    ''' </summary>
    Private mUpdateFileURL As String
    Private mDetailsURL As String
    Private mDownloadURL As String
    Private mUpdateFilename As String
    Private mSaveToFolder As String

    ''' <summary>
    ''' Set by whichever download button started the transfer and read when DownloadedFile fires:
    ''' True raises InstallFile and exits, False only opens the save folder.
    ''' </summary>
    Private RunAfter As Boolean
    Private mShowDonationReminder As Boolean

    Private SettingsFile As String = ""

    ''' <summary>
    ''' FillCombo must run before SelectedIndex is assigned, because the index can only point at
    ''' items that already exist; the stored frequency must be 0 to 4.
    ''' </summary>
    Public Sub New(ByVal strSettingsFile As String, ShowDonationReminder As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Save our settings file
        SettingsFile = strSettingsFile

        'Fill the combo box
        FillCombo()

        ' Donation Reminder "Why is it free?"
        mShowDonationReminder = ShowDonationReminder

        ' Add any initialization after the InitializeComponent() call.
        ' Read update frequency setting
        cmbFrequency.SelectedIndex = CInt(cSettings.sGet("UpdateCheckV2Frequency", 0))
    End Sub

    Public Event Status(ByVal Message As String)
    Public Event Finished()
    Public Event InstallFile(ByVal UpdatePath As String, UpdateFilename As String)
    Public Event fClosed()
    Public Event NewVersionAvailable(ByVal VersionString As String)


    ''' <summary>
    ''' Reuses the URLs, file name and folder stored by the last CheckForUpdate, so it depends on
    ''' that call having run once.
    ''' </summary>
    Private Sub cmdCheckAgain_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCheckAgain.Click
        CheckAgain(False, AppVersion, AppName)

    End Sub

    ''' <summary>
    ''' With no known download URL, a silent check is run with the stored fields; because
    ''' CheckForUpdate returns True whenever no exception occurs, the download then proceeds even if
    ''' the check found no newer version.
    ''' </summary>
    Private Sub cmdDownload_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDownload.Click
        Try

            txtDetails.Text = ""
            lblStatus.Text = ""

            If mDownloadURL = "" Then
                If Not CheckForUpdate(True, mUpdateFileURL, mDetailsURL, mUpdateFilename, mSaveToFolder, AppVersion, AppName) Then
                    lblStatus.Text = "Please check for update first"
                    Exit Sub
                End If

            End If

            ' False here sends the completion handler down the "open the folder" branch instead of
            ' raising InstallFile.
            RunAfter = False
            Dim saveFilename As String = System.IO.Path.Combine(mSaveToFolder, mUpdateFilename)
            StartDownloadAsync(mDownloadURL, saveFilename)

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub cmdDownloadInstall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDownloadInstall.Click
        Try

            txtDetails.Text = ""
            lblStatus.Text = ""

            If mDownloadURL = "" Then
                If Not CheckForUpdate(True, mUpdateFileURL, mDetailsURL, mUpdateFilename, mSaveToFolder, AppVersion, AppName) Then
                    lblStatus.Text = "Please check for update first"
                    Exit Sub
                End If

            End If

            ' True here makes the completion handler raise InstallFile and close the form.
            RunAfter = True
            Dim saveFilename As String = System.IO.Path.Combine(mSaveToFolder, mUpdateFilename)
            StartDownloadAsync(mDownloadURL, saveFilename)

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        ExitForm()

    End Sub

    Private Sub cmdProxy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdProxy.Click
        Dim frmP As frmProxy = New frmProxy
        frmP.ShowDialog()
    End Sub

    ''' <summary>
    ''' The details text is read synchronously on the UI thread, so the busy cursor is restored on
    ''' both the success and the error path.
    ''' </summary>
    Private Sub cmdShowDetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdShowDetail.Click
        Try
            cSubs.BusyMouse()

            txtDetails.Visible = True
            txtDetails.Text = "Retrieving info..."

            Dim str As String = cUpdater.ReadVersionInfo(mDetailsURL)
            txtDetails.Text = str

            cSubs.NormalMouse()
        Catch ex As Exception
            cSubs.NormalMouse()
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            MsgBox(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Unlike ExitForm, this only cancels and hides: it neither saves the frequency setting nor
    ''' raises fClosed.
    ''' </summary>
    Public Sub StopAll()
        Try
            cUpdater.CancelDownload()
            Me.Hide()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub


    Public Function CheckAgain(ByVal SuppressForm As Boolean, CurrentVersion As String, CurrentAppName As String) As Boolean
        Return CheckForUpdate(SuppressForm, mUpdateFileURL, mDetailsURL, mUpdateFilename, mSaveToFolder, CurrentVersion, CurrentAppName)

    End Function

    ''' <summary>
    ''' Returns True whenever the updater call finishes without an exception, whether or not a newer
    ''' version exists; False only on an exception, after raising Status with its message. Both
    ''' buttons are re-enabled on either path.
    ''' </summary>
    Public Function CheckForUpdate(ByVal SuppressForm As Boolean, ByVal UpdateURL As String, ByVal DetailsURL As String, ByVal UpdateFilename As String, ByVal SaveToFolder As String, CurrentVersion As String, CurrentAppName As String) As Boolean

        Try
            cmbFrequency.SelectedIndex = CInt(cSettings.sGet("UpdateCheckV2Frequency", 0))
            Text = CurrentAppName & " Updater"
            cmdCheckAgain.Enabled = False
            cmdShowDetail.Enabled = False
        Catch ex As Exception

        End Try

        Try

            txtDetails.Text = ""
            lblStatus.Text = ""

            ' The fields keep the version exactly as passed; only the label and the updater call
            ' use the fallback, so passing "" leaves AppVersion empty while the label shows
            ' App.App.Version().
            AppVersion = CurrentVersion
            AppName = CurrentAppName

            mUpdateFileURL = UpdateURL
            mDetailsURL = DetailsURL
            mUpdateFilename = UpdateFilename
            mSaveToFolder = SaveToFolder
            If CurrentVersion = "" Then
                CurrentVersion = App.App.Version()
            End If
            lblProgram.Text = AppName & " version " & CurrentVersion

            ' When a newer version exists, its download URL is kept for the download buttons; the
            ' NewVersionAvailable event fires only for silent checks, carrying AppName plus the
            ' version string the updater reports.
            If cUpdater.NewVersionAvailable(SuppressForm, UpdateURL, DetailsURL, UpdateFilename, SaveToFolder, CurrentVersion, CurrentAppName) Then
                mDownloadURL = cUpdater.DownloadURL

                ' Added here RTF Ver1.1.0.1 (TestPrime)
                cSettings.SaveSettings(SettingsFile)
                If SuppressForm Then
                    RaiseEvent NewVersionAvailable(AppName & " " & cUpdater.NewVersion)

                End If

            Else
                ' The up-to-date branch records today as the last check date and still copies
                ' DownloadURL, so a later download click does not trigger another check.
                SaveLastCheckDate()
                mDownloadURL = cUpdater.DownloadURL
                cLog.AddAction("Already up To Date (Available version Is " & cUpdater.NewVersion.ToUpper & ")")
                ShowStatus("You're up to date!", False)
                RaiseEvent Status("Using newest version")

            End If
            cmdCheckAgain.Enabled = True
            cmdShowDetail.Enabled = True
            Return True
        Catch ex As Exception
            RaiseEvent Status(ex.Message)
            cmdCheckAgain.Enabled = True
            cmdShowDetail.Enabled = True
            Return False

        End Try

    End Function

    ''' <summary>
    ''' The updater can ask the form to show itself; DoEvents lets it paint before the updater
    ''' carries on.
    ''' </summary>
    Public Sub cUpdater_BringFormToFront() Handles cUpdater.BringFormToFront
        Me.Show()
        Me.BringToFront()
        Application.DoEvents()
    End Sub

    Private Sub cUpdater_ShowOnLatest(ByVal Message As String) Handles cUpdater.ShowOnLatest
        lblLatest.Text = Message

    End Sub

    ''' <summary>
    ''' Clearing ShownDonationString lets the donation reminder appear again on the next Load after
    ''' a successful download.
    ''' </summary>
    Private Sub cUpdater_DownloadedFile() Handles cUpdater.DownloadedFile
        lblStatus.Text = "Download Complete"
        MsgBox("File saved to " & System.IO.Path.Combine(mSaveToFolder, mUpdateFilename))

        cSettings.DeleteSettingByName("ShownDonationString")


        If RunAfter Then
            RaiseInstallEvent()
            ExitForm()
        Else
            ' Only the folder is passed, not the downloaded file, so nothing is executed in this
            ' branch.
            cFile.RunFile(mSaveToFolder)
        End If
    End Sub

    ''' <summary>
    ''' Handles ShowOnStatus: errors are drawn dark red, progress dark green, and the text is
    ''' translated before display; DoEvents repaints the label during long operations.
    ''' </summary>
    Private Sub cUpdater_ShowProgress(ByVal Progress As String, IsError As Boolean) Handles cUpdater.ShowOnStatus
        If IsError Then
            lblStatus.ForeColor = Color.DarkRed
        Else
            lblStatus.ForeColor = Color.DarkGreen
        End If
        lblStatus.Text = cLang.GetTranslation(Progress)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Only starts the transfer; completion comes back through DownloadedFile, and an exception
    ''' while starting is logged and shown to the user.
    ''' </summary>
    Private Sub StartDownloadAsync(ByVal DownloadURL As String, ByVal DestFile As String)
        txtDetails.Text = ""
        lblStatus.Text = ""
        tssStatus.Text = ""


        Try
            cUpdater.StartDownloadAsync(DownloadURL, DestFile)

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            MsgBox(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' A False IsGreen uses the default text colour; the message is mirrored to the status strip
    ''' and raised to the host through Status.
    ''' </summary>
    Private Sub ShowStatus(ByVal Message As String, ByVal IsGreen As Boolean)
        Try
            If IsGreen Then
                lblStatus.ForeColor = Color.DarkGreen
            Else
                lblStatus.ForeColor = SystemColors.ControlText
            End If
            lblStatus.Text = Message
            tssStatus.Text = Message
            RaiseEvent Status(Message)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' The order is: cancel any download, persist the chosen frequency, clear the displays, hide,
    ''' and then tell the host through fClosed. The form is hidden, not disposed.
    ''' </summary>
    Private Sub ExitForm()
        Try
            cUpdater.CancelDownload()
        Catch ex As Exception

        End Try
        ' Save combo settings
        Try
            cSettings.sSet("UpdateCheckV2Frequency", cmbFrequency.SelectedIndex)
            cSettings.SaveSettings(SettingsFile)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try


        txtDetails.Text = ""
        lblStatus.Text = ""
        tssStatus.Text = ""

        Me.Hide()
        RaiseEvent fClosed()

    End Sub


    ''' <summary>
    ''' Returns True only when the stored frequency is 0 (Never). On first use it asks once, storing
    ''' 3 (Weekly) for Yes or 0 for No, and marks the question as asked. On an exception it returns
    ''' False, so an error leads to a check rather than skipping one.
    ''' </summary>
    Public Function NoAutoCheck() As Boolean

        Try
            ' Ask about automatic update checks the first time this code is used
            If cSettings.sGet("UpdateCheckV2AskedAboutAutoUpdates", False) = False Then
                cSettings.sSet("UpdateCheckV2AskedAboutAutoUpdates", True)
                If MsgBox("Do you want to enable an automatic weekly check for new versions of this software? (Recommended)", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    cSettings.sSet("UpdateCheckV2Frequency", 3)

                Else
                    cSettings.sSet("UpdateCheckV2Frequency", 0)

                End If
                cSettings.SaveSettings(SettingsFile)
            End If

            If cSettings.sGet("UpdateCheckV2Frequency", 0) = 0 Then
                cLog.AddAction("Automatic update check is disabled")
                NoAutoCheck = True
            Else
                NoAutoCheck = False
            End If
            cmbFrequency.SelectedIndex = CInt(cSettings.sGet("UpdateCheckV2Frequency", 0))
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            NoAutoCheck = False
        End Try

    End Function


    Public Sub SaveLastCheckDate()
        Try
            ' Now.Date drops the time, so only the calendar day is stored.
            cSettings.sSet("UpdateCheckV2Last", Now.Date)
            cSettings.SaveSettings(SettingsFile)

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub


    ''' <summary>
    ''' The form is hidden and messages are pumped before InstallFile is raised, so the host handles
    ''' the install with the dialog off screen; the message box appears after the host's handler
    ''' returns.
    ''' </summary>
    Private Sub RaiseInstallEvent()

        Try

            Me.Hide()
            Application.DoEvents()
            RaiseEvent InstallFile(mSaveToFolder, mUpdateFilename)


            cLog.AddAction("Updater has finished - now it's up to the calling program.")

            MsgBox("When you exit " & AppName & " the new version will install automatically." & vbCrLf & _
                   "If it doesn't, please run this file manually:" & vbCrLf & _
                   System.IO.Path.Combine(mSaveToFolder, mUpdateFilename))

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())

        End Try

    End Sub

    ''' <summary>
    ''' A close by the user is cancelled and routed through ExitForm, keeping the instance alive but
    ''' hidden; other close reasons, such as application exit, close the form normally.
    ''' </summary>
    Private Sub frmUpdater_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            cUpdater.CancelDownload()

        Catch

            ' DO NOTHING

        End Try

        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            ExitForm()
        End If

    End Sub

    ''' <summary>
    ''' If the OS check throws, the error is swallowed and both download buttons stay enabled.
    ''' </summary>
    Private Sub frmUpdater_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Download not enabled on non-Windows systems
        Try
            If cOSInfo.fOSName() = cOSInfo.NotWindowsOSString Then
                cmdDownload.Enabled = False
                cmdDownloadInstall.Enabled = False
                ToolTip1.SetToolTip(cmdDownload, "Download not available on non-Windows operating systems. Please update manually via software.example")
                ToolTip1.SetToolTip(cmdDownloadInstall, "Download not available on non-Windows operating systems. Please update manually via software.example")
            End If
        Catch
        End Try

        tssFreeware.Text = ""
        ' Donation Reminder "Why is it free?"
        If Not App.App.ExeName.Contains("FCharts") AndAlso mShowDonationReminder AndAlso Not cSettings.sGet("ShownDonationString", False) Then
            tssFreeware.Text = "This program is freeware but donations are welcome. Click for info."
        End If

    End Sub

    ''' <summary>
    ''' The item order defines the meaning of the stored index: 0 Never, 1 At startup, 2 Daily, 3
    ''' Weekly, 4 Monthly. Inserting an item anywhere but the end would shift the meaning of saved
    ''' settings.
    ''' </summary>
    Private Sub FillCombo()

        Try
            ' Clear previous list items
            cmbFrequency.Items.Clear()

            ' Add new list items
            cmbFrequency.Items.Add("Never")
            cmbFrequency.Items.Add("At startup")
            cmbFrequency.Items.Add("Daily")
            cmbFrequency.Items.Add("Weekly")
            cmbFrequency.Items.Add("Monthly")

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Public Function DoCheckNow() As Boolean

        ' The decision is left entirely to the updater object.
        DoCheckNow = cUpdater.DoCheckNow()

    End Function

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim o As New clsWww
        ' The link's own displayed text is used as the address to visit.
        o.WebSiteVisit(DirectCast(sender, LinkLabel).Text)

    End Sub


    Private Sub tssFreeware_Click(sender As Object, e As EventArgs) Handles tssFreeware.Click
        tssFreeware.Text = ""

        ' Donation Reminder "Why is it free?"
        cSettings.sSet("ShownDonationString", True)
        cSettings.SaveSettings(SettingsFile)
        ' Lorbeto website
        cWWW.VisitLorbetoComAu("WhyFree.html")
    End Sub

    ''' <summary>
    ''' Only the running download is cancelled; the form stays open and any error from cancelling is
    ''' ignored.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Try
            cUpdater.CancelDownload()
        Catch

        End Try
    End Sub

End Class
