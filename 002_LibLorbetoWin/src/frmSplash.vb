Imports System.Web
Public Class frmSplash
    Dim mvarCompanyname As String = "Lorbeto Software"
    ''' <summary>
    ''' Latest status string, waiting for the next timer tick to show it.
    ''' </summary>
    Private mvarStatusText As String = ""

    Public Sub New(ByVal SplashPic As Image)
        InitializeComponent()
        Me.SuspendLayout()
        Try
            Picture1.BackgroundImage = SplashPic
        Catch ex As Exception
        End Try
        SetupForm()
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Hides all four labels after layout, so only the picture remains.
    ''' </summary>
    Public Sub New(ByVal SplashPic As Image, ByVal PicOnly As Boolean)
        InitializeComponent()
        Me.SuspendLayout()
        Try
            Picture1.BackgroundImage = SplashPic
        Catch ex As Exception
        End Try
        SetupForm()
        lblAbout.Visible = False
        lblApp.Visible = False
        lblCopyright.Visible = False
        lblStatus.Visible = False
        Me.ResumeLayout()
    End Sub

    Public Sub New(ByVal SplashPic As Image, ByVal AppTitle As String,
                   ByVal About As String, ByVal CompanyName As String)
        InitializeComponent()
        Me.SuspendLayout()
        Try
            Picture1.BackgroundImage = SplashPic
        Catch ex As Exception
        End Try
        SetupForm(AppTitle, About, CompanyName)
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Unlike the image constructors, this one does not suspend layout itself; the SetupForm it
    ''' calls does.
    ''' </summary>
    Public Sub New(ByVal AppTitle As String, ByVal About As String,
                   ByVal CompanyName As String)
        InitializeComponent()
        Try
            Picture1.BackgroundImage = My.Resources.DefaultSplash
        Catch ex As Exception
        End Try
        SetupForm(AppTitle, About, CompanyName)
    End Sub

    Public Sub New(ByVal AppTitle As String, ByVal About As String)
        InitializeComponent()
        Try
            Picture1.BackgroundImage = My.Resources.DefaultSplash
        Catch ex As Exception
        End Try
        SetupForm(AppTitle, About, "Lorbeto Software")
    End Sub

    Public Sub SetupThreeLabels()
    End Sub

    ''' <summary>
    ''' The label texts are set first because the parameterless SetupForm places lblApp and lblAbout
    ''' by their current widths.
    ''' </summary>
    Private Sub SetupForm(ByVal AppTitle As String, ByVal About As String,
                          ByVal CompanyName As String)
        Me.SuspendLayout()
        Try
            lblApp.Text = AppTitle
            lblApp.Visible = True
            lblAbout.Text = About
            lblAbout.Visible = True
            mvarCompanyname = CompanyName
        Catch ex As Exception
        End Try
        SetupForm()
        Me.ResumeLayout()
    End Sub

    Private Sub SetupForm()
        Try
            Picture1.Top = 0
            Picture1.Left = 0
            ' If BackgroundImage is Nothing, this throws, and the empty Catch skips every layout
            ' step that follows.
            Picture1.Width = Picture1.BackgroundImage.Width
            Picture1.Height = Picture1.BackgroundImage.Height
            Me.Width = Picture1.BackgroundImage.Width
            ' This works out to Width = ClientRectangle.Width. For example, an image 400 wide with
            ' 8-pixel side borders gives Width 400 and a client width of 384, so the form becomes
            ' 384 wide. A borderless form keeps 400.
            Me.Width = Me.Width - (Me.Width - Me.ClientRectangle.Width)
            Me.Height = Picture1.BackgroundImage.Height
            Me.Height = Me.Height - (Me.Height - Me.ClientRectangle.Height)
            lblCopyright.Top = 12
            lblStatus.Top = Me.ClientRectangle.Height - lblStatus.Height - 10
            ' The year comes from the current clock each time layout runs.
            lblCopyright.Text = "(c) " & Format(Now, "yyyy") & " " & mvarCompanyname
            lblApp.Left = Me.Width - lblApp.Width - 20
            lblApp.Top = lblCopyright.Height + lblCopyright.Top + 35
            lblAbout.Top = lblApp.Top + lblApp.Height + 2
            lblAbout.Left = Me.Width - lblAbout.Width - 20
        Catch ex As Exception
        End Try
        Refresh()
    End Sub

    ''' <summary>
    ''' Ignored while the form is hidden. The timer starts only if it is idle, so several calls
    ''' before a tick show just the last string.
    ''' </summary>
    Public Sub UpdateSplash(StringToShow As String)
        Try
            If Visible Then
                mvarStatusText = StringToShow
                If TimerShowStatus.Enabled = False Then
                    TimerShowStatus.Start()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hides the form without disposing it, so it can be shown again.
    ''' </summary>
    Public Sub DoHide()
        Hide()
        cDelay.DoEvents()
    End Sub

    ''' <summary>
    ''' A click on the picture also hides the splash.
    ''' </summary>
    Private Sub Picture1_Click(sender As Object, e As EventArgs) Handles Picture1.Click
        Me.Hide()
    End Sub

    Private Sub Picture1_Paint(sender As Object, e As PaintEventArgs) Handles Picture1.Paint
    End Sub

    ''' <summary>
    ''' Stopping first means each run of updates causes a single label change; the next UpdateSplash
    ''' starts the timer again.
    ''' </summary>
    Private Sub TimerShowStatus_Tick(sender As Object, e As EventArgs) Handles TimerShowStatus.Tick
        Try
            TimerShowStatus.Stop()
            lblStatus.Text = mvarStatusText
            cDelay.DoEvents()
        Catch ex As Exception
        End Try
    End Sub
End Class
