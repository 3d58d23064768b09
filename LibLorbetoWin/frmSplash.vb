Imports LibLorbetoWin.Globals

Public Class frmSplash
    Private mvarCompanyname As String = "Lorbeto Software"
    Private mvarStatusText As String = ""

    ''' <summary>
    ''' Picture errors are swallowed, and SetupForm then reads the BackgroundImage sizes; if that
    ''' read throws, its own Catch skips the rest of the layout.
    ''' </summary>
    Sub New(SplashPic As Image)
        InitializeComponent()
        Call SuspendLayout()
        Try
            Picture1.BackgroundImage = SplashPic
        Catch ex As Exception
        End Try
        Call SetupForm()
        Call ResumeLayout()
    End Sub

    ''' <summary>
    ''' The labels are hidden only after SetupForm has positioned them, so PicOnly leaves only the
    ''' picture on show.
    ''' </summary>
    Sub New(SplashPic As Image, PicOnly As Boolean)
        InitializeComponent()
        Call SuspendLayout()
        Try
            Picture1.BackgroundImage = SplashPic
        Catch ex As Exception
        End Try
        Call SetupForm()
        If PicOnly Then
            lblAbout.Visible = False
            lblApp.Visible = False
            lblCopyright.Visible = False
            lblStatus.Visible = False
        End If
        Call ResumeLayout()
    End Sub

    Sub New(SplashPic As Image, AppTitle As String, About As String, CompanyName As String)
        InitializeComponent()
        Call SuspendLayout()
        Try
            Picture1.BackgroundImage = SplashPic
        Catch ex As Exception
        End Try
        Call SetupForm(AppTitle, About, CompanyName)
        Call ResumeLayout()
    End Sub

    ''' <summary>
    ''' Unlike the image constructors, this one does not wrap its work in SuspendLayout itself; the
    ''' three-argument SetupForm does that.
    ''' </summary>
    Sub New(AppTitle As String, About As String, CompanyName As String)
        InitializeComponent()
        Try
            Dim SplashPic As Image = My.Resources.DefaultSplash
            Picture1.BackgroundImage = SplashPic
        Catch ex As Exception
        End Try
        Call SetupForm(AppTitle, About, CompanyName)
    End Sub
    Sub New(AppTitle As String, About As String)
        InitializeComponent()
        Try
            Dim SplashPic As Image = My.Resources.DefaultSplash
            Picture1.BackgroundImage = SplashPic
        Catch ex As Exception
        End Try
        Call SetupForm(AppTitle, About, "Lorbeto Software")
    End Sub

    Public Sub SetupThreeLabels()
    End Sub
    ''' <summary>
    ''' The title and about text are set before the layout runs, because the layout right-aligns
    ''' these labels using the widths that this text gives them.
    ''' </summary>
    Private Sub SetupForm(AppTitle As String, About As String, CompanyName As String)
        Call SuspendLayout()
        Try
            lblApp.Text = AppTitle
            lblApp.Visible = True
            lblAbout.Text = About
            lblAbout.Visible = True
            mvarCompanyname = CompanyName
        Catch ex As Exception
        End Try
        Call SetupForm()
        Call ResumeLayout()
    End Sub

    Private Sub SetupForm()
        Try
            Picture1.Top = 0
            Picture1.Left = 0
            Picture1.Width = Picture1.BackgroundImage.Width
            Picture1.Height = Picture1.BackgroundImage.Height
            Width = Picture1.BackgroundImage.Width
            ' Sets Width to the current client width, which drops the border width. With a 400 px
            ' image and a 16 px border, 400 becomes 384. With no border, nothing changes.
            Width = Width - (Width - ClientRectangle.Width)
            Height = Picture1.BackgroundImage.Height
            Height = Height - (Height - ClientRectangle.Height)
            lblCopyright.Top = 12
            ' Keeps the status 10 px above the bottom, e.g. 263 - 19 - 10 = 234.
            lblStatus.Top = (ClientRectangle.Height - lblStatus.Height) - 10
            ' The year comes from the clock when the layout runs, followed by the stored company
            ' name.
            lblCopyright.Text = "(c) " & Format(Now, "yyyy") & " " & mvarCompanyname
            ' Right-aligns the title 20 px from the edge, using the AutoSize width of the text
            ' already set.
            lblApp.Left = Width - lblApp.Width - 20
            lblApp.Top = lblCopyright.Height + lblCopyright.Top + 35
            ' Puts the about text 2 px under the title, right-aligned like it.
            lblAbout.Top = lblApp.Top + lblApp.Height + 2
            lblAbout.Left = Width - lblAbout.Width - 20
        Catch ex As Exception
        End Try
        Refresh()
    End Sub

    ''' <summary>
    ''' The text is not shown here. It is stored and then shown by the timer tick, so the label
    ''' changes on the UI thread's next tick.
    ''' </summary>
    Public Sub UpdateSplash(StringToShow As String)
        Try
            If Visible Then
                mvarStatusText = StringToShow
                ' Only the latest text is kept, so several updates before one tick show just the
                ' last one. Updates while the form is hidden are dropped.
                If Not TimerShowStatus.Enabled Then
                    TimerShowStatus.Start()
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Unlike the picture click handler, this also calls cDelay.DoEvents after hiding.
    ''' </summary>
    Public Sub DoHide()
        Hide()
        cDelay.DoEvents()
    End Sub

    ''' <summary>
    ''' Clicking hides the form but does not close it, so later UpdateSplash calls are dropped until
    ''' it is visible again.
    ''' </summary>
    Private Sub Picture1_Click(sender As Object, e As EventArgs) Handles Picture1.Click
        Call Hide()
    End Sub

    Private Sub Picture1_Paint(sender As Object, e As PaintEventArgs) Handles Picture1.Paint
    End Sub


    Private Sub TimerShowStatus_Tick(sender As Object, e As EventArgs) Handles TimerShowStatus.Tick
        Try
            ' Stopping first makes each batch of updates cost one tick; the next UpdateSplash
            ' restarts the timer.
            TimerShowStatus.Stop()
            ' Shows whatever text UpdateSplash stored last.
            lblStatus.Text = mvarStatusText
            cDelay.DoEvents()
        Catch ex As Exception

        End Try
    End Sub
End Class
