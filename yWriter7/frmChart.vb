' Draws a line chart of up to four numeric scene fields across every used scene of the project,
' rendered into a fresh bitmap that PicChart displays. DrawAll creates the bitmap and calls
' DrawChart once for each visible series, passing field index and colour, then swaps the image in.
' The Suppress flag holds off drawing until Load has set fonts, translations and window settings.
' After that, resizing redraws, and the legend labels act as toggles that flip a ShowN flag and
' redraw, showing "---" for hidden series.
Imports LibLorbeto.cColours
Imports LibLorbetoWin.Globals

Friend Class frmChart
    Private cProject As LibYW7.clsProject
    Private lblLegend() As Label
    ''' <summary>
    ''' Starts True so resize events raised before Load completes do not draw; Load clears it.
    ''' </summary>
    Private Suppress As Boolean = True

#Region " Konstruktor "
    Public Sub New(ByVal ProjectClass As LibYW7.clsProject)
        Call InitializeComponent()
        Try
            ' Legend label index is field index minus one, as DrawChart and DrawAll rely on.
            lblLegend = New Label() {lblLegend0, lblLegend1, lblLegend2, lblLegend3}
        Catch ex As Exception
        End Try
        cProject = ProjectClass
    End Sub
#End Region

#Region " Formular "
    Private Show0 As Boolean = True
    Private Show1 As Boolean = True
    Private Show2 As Boolean = True
    Private Show3 As Boolean = True

#Region " Chart zeichnen "
    ''' <summary>
    ''' FieldIndex 1 to 4 picks both the project field and its legend label; the vertical scale
    ''' assumes field values from 0 to 10.
    ''' </summary>
    Private Sub DrawChart(ByVal FieldIndex As Integer, ByVal LineColour As Color, ByRef G As Graphics)
        Dim SceneIndex As Integer
        Dim XFactor As Single
        Dim SceneCount As Integer
        Dim ChapterCount As Integer
        Dim YFactor As Single
        Dim Y2 As Single = 0.0
        Dim Y1 As Single = 0.0
        Dim X2 As Single = 0.0
        Dim X1 As Single = 0.0
        Dim ChartPen As Pen = Nothing
        Dim ChartSceneCount As Integer
        Dim Chapter As LibYW7.clsChapter
        Dim Scene As LibYW7.clsScene

        Try
            'Legend
            With lblLegend(FieldIndex - 1)
                .Text = cProject.FieldTitle(FieldIndex)
                .ForeColor = LineColour
            End With

            'Color/Pen
            ChartPen = New Pen(LineColour)

            'Scenes used countable
            SceneCount = cProject.UsedSceneCount
            ' Returning here avoids dividing by zero in XFactor; the legend has already been set.
            If SceneCount = 0 Then
                Return
            End If

            'Sizes
            XFactor = (PicChart.Width - 10) / SceneCount
            ' Ten pixels are kept as margin, e.g. width 410 with 40 scenes gives XFactor 10, so
            ' scene n sits at X = 5 + 10n; height 210 gives YFactor 20, so value 5 plots at 210 -
            ' 10 - 100 = 100.
            YFactor = (PicChart.Height - 10) / 10

            'Font
            If Not (PicChart.Font.Name = "Arial" AndAlso PicChart.Font.Size = 6) Then
                PicChart.Font = New Font("Arial", 6)
            End If

            'Chapters, Scenes - all used
            For Each Chapter In LibYW7.modFilteredScenesChapters.AllChaptersUsedNoInfoType(cProject)
                ' After each chapter's scenes, a short tick below the baseline at the last plotted
                ' X marks the chapter boundary.
                ChapterCount = Chapter.SceneCount
                For SceneIndex = 1 To ChapterCount
                    Scene = cProject.SceneByID(Chapter.SceneIDByIndex(SceneIndex))
                    ' Unused scenes are skipped and do not advance the X position.
                    If Not Scene.Unused Then
                        ChartSceneCount += 1

                        ' Each segment runs from the previous scene's point to the current one,
                        ' continuing across chapter boundaries.
                        X1 = X2
                        Y1 = Y2
                        X2 = 5 + XFactor * ChartSceneCount
                        Y2 = PicChart.Height - 10 - YFactor * Scene.Field(FieldIndex)

                        ' An X of zero means no previous point, so the first segment has zero length.
                        If X1 = 0 Then Y1 = Y2
                        If X1 = 0 Then X1 = X2

                        G.DrawLine(ChartPen, X1, Y1, X2, Y2)
                    End If
                Next SceneIndex

                'Separator line
                G.DrawLine(ChartPen, X2, PicChart.Height - 10 + 1, X2, PicChart.Height - 10 + 3)
            Next Chapter
        Catch ex As Exception
        Finally
            ' Runs on the early return and on exceptions as well.
            If ChartPen IsNot Nothing Then ChartPen.Dispose()
        End Try
    End Sub
#End Region

#Region " DrawAll "
    Private Sub DrawAll()
        'Must draw all new
        If Suppress Then Return

        Try
            ' A new bitmap sized to the current client area is built on every call, so the chart
            ' rescales on resize.
            Dim Picture As New Bitmap(PicChart.ClientSize.Width, PicChart.ClientSize.Height)
            Dim G As Graphics = Graphics.FromImage(Picture)
            If Show0 Then
                Call DrawChart(1, modColours.BlueInk, G)
            Else
                lblLegend(0).Text = "---"
            End If
            If Show1 Then
                Call DrawChart(2, modColours.DarkGreenInk, G)
            Else
                lblLegend(1).Text = "---"
            End If
            If Show2 Then
                Call DrawChart(3, modColours.RedInk, G)
            Else
                lblLegend(2).Text = "---"
            End If
            If Show3 Then
                Call DrawChart(4, modColours.GreyInk, G)
            Else
                lblLegend(3).Text = "---"
            End If

            'Show
            Dim OldImage As Image = PicChart.Image
            ' The new image is assigned before the old one is disposed, so PicChart never shows a
            ' disposed image.
            PicChart.Image = Picture
            If OldImage IsNot Nothing Then OldImage.Dispose()

            'Release
            G.Dispose()
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " Form events "

    Private Sub frmChart_ClientSizeChanged(sender As Object, e As EventArgs) Handles Me.ClientSizeChanged
        ' Skipped while minimized, when the client area can be too small for a bitmap.
        If Not WindowState = FormWindowState.Minimized Then
            DrawAll()
        End If
    End Sub

    Private Sub frmChart_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Saved under the same "Chart" key that Load reads.
        cSettingsW.StoreWindowSettings("Chart", Me)
    End Sub

    Private Sub frmChart_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.yWriter7ico

        'Font
        cFormFont.SetFormFont(Me, cUIFont.UIFont)

        'Language
        If cLang.CurrentLanguage <> "English" Then
            Me.Text = cLang.GetTranslation(Me.Text)
            cLang.TranslateForm(Me)
        End If

        ' Cleared before restoring window settings so a restored size can redraw; the explicit
        ' DrawAll covers an unchanged size.
        Suppress = False
        cSettingsW.ReadWindowSettings("Chart", Me, True)

        Call DrawAll()
    End Sub

    Private Sub lblLegend0_Click(sender As Object, e As EventArgs) Handles lblLegend0.Click
        ' Each click toggles the series, and the full chart is redrawn.
        Show0 = Not Show0
        Call DrawAll()
    End Sub

    Private Sub lblLegend1_Click(sender As Object, e As EventArgs) Handles lblLegend1.Click
        Show1 = Not Show1
        Call DrawAll()
    End Sub

    Private Sub lblLegend2_Click(sender As Object, e As EventArgs) Handles lblLegend2.Click
        Show2 = Not Show2
        Call DrawAll()
    End Sub

    Private Sub lblLegend3_Click(sender As Object, e As EventArgs) Handles lblLegend3.Click
        Show3 = Not Show3
        Call DrawAll()
    End Sub

    Private Sub PicChart_Click(sender As Object, e As EventArgs) Handles PicChart.Click

    End Sub

#End Region
#End Region

End Class
