' A user control for editing one colour through red, green, blue and alpha scrollbars, a colour
' dialog, or a reset-to-default button, with the result drawn in two sample boxes. Callers start
' it through the SetForeground or SetBackground overloads, which all pass through SetColours to
' store the colours and texture, redraw the samples and move the bars. Each user-driven change
' replaces mvarCurrentColour, raises ChangedColour and redraws. Exceptions are not thrown to the
' caller; their messages go into the Errors collection, which each SetColours call clears.
Imports System.ComponentModel

Public Class ucColour
Private mvarDefaultColour As Color
Private mvarCurrentColour As Color
Private mvarSampleBG As Color
Private mvarSampleFG As Color
Private mvarSampleTexture As System.Drawing.Bitmap
''' <summary>
''' True while SetScrollBars writes the bars, so the ValueChanged handlers ignore those changes made
''' in code instead of feeding them back into ChangeCurrentColour.
''' </summary>
Private SuppressUpdates As Boolean
''' <summary>
''' Holds one text entry per caught exception, as the message followed by the method name; callers
''' read it through Errors.
''' </summary>
Private colErrors As New Collection

Public Event SetToDefaults()
Public Event ChangedColour(NewColour As Color)

''' <summary>
''' When True the edited colour is the sample's background and mvarSampleFG is fixed text; when
''' False the edited colour is the text. DisplaySample uses this to choose the argument order.
''' </summary>
Private ChangingBG As Boolean

''' <summary>
''' Tells ChangeCurrentColour which single channel to replace.
''' </summary>
Private Enum eScrollbars As Integer
    Red = 0
    Green
    Blue
    Alpha
End Enum

''' <summary>
''' Only hides the controls; the alpha already in the current colour is kept and still passed on.
''' </summary>
Public Sub HideAlpha()
    lblAlpha.Visible = False
    HSAlpha.Visible = False
End Sub
''' <summary>
''' The overloads that take no Background argument draw the edited text colour on
''' SystemColors.Window. The Foreground argument reaches only the reversed sample.
''' </summary>
Public Sub SetForeground(DefaultColour As Color, CurrentColour As Color)

    SetColours(DefaultColour, CurrentColour, SystemColors.Window, SystemColors.WindowText, Nothing, False)

End Sub

Public Sub SetForeground(DefaultColour As Color, CurrentColour As Color, ByVal BackgroundTexture As System.Drawing.Bitmap)

    SetColours(DefaultColour, CurrentColour, SystemColors.Window, SystemColors.WindowText, BackgroundTexture, False)

End Sub
Public Sub SetForeground(DefaultColour As Color, CurrentColour As Color, Background As Color)

    SetColours(DefaultColour, CurrentColour, Background, SystemColors.WindowText, Nothing, False)

End Sub

Public Sub SetForeground(DefaultColour As Color, CurrentColour As Color, Background As Color, Foreground As Color)

    SetColours(DefaultColour, CurrentColour, Background, Foreground, Nothing, False)

End Sub

''' <summary>
''' The current colour is also passed as the starting sample background. Foreground stays as the
''' fixed text colour.
''' </summary>
Public Sub SetBackground(DefaultColour As Color, CurrentColour As Color, Foreground As Color)

    SetColours(DefaultColour, CurrentColour, CurrentColour, Foreground, Nothing, True)

End Sub

Public Sub SetBackground(DefaultColour As Color, CurrentColour As Color, Foreground As Color, BackgroundTexture As System.Drawing.Bitmap)

    SetColours(DefaultColour, CurrentColour, CurrentColour, Foreground, BackgroundTexture, True)

End Sub

''' <summary>
''' Every field is stored before DisplaySample and SetScrollBars run, because both of them read
''' these fields. ChangedColour is not raised here.
''' </summary>
Private Sub SetColours(DefaultColour As Color, CurrentColour As Color, Background As Color, Foreground As Color, Texture As System.Drawing.Bitmap, SettingBG As Boolean)

    mvarSampleTexture = Texture
    colErrors.Clear()
    ChangingBG = SettingBG
    mvarSampleBG = Background
    mvarSampleFG = Foreground
    mvarDefaultColour = DefaultColour
    mvarCurrentColour = CurrentColour
    DisplaySample()
    SetScrollBars()


End Sub

Private Sub cmdDefaults_Click(sender As Object, e As EventArgs) Handles cmdDefaults.Click

    ' Rebuilding from the ARGB value gives a plain colour. For example, Color.Red becomes an
    ' unnamed colour with the same four bytes.
    mvarCurrentColour = Color.FromArgb(mvarDefaultColour.ToArgb())
    DisplaySample()
    SetScrollBars()
    RaiseEvent SetToDefaults()
    RaiseEvent ChangedColour(mvarCurrentColour)


End Sub

Private Sub cmdPicker_Click(sender As Object, e As EventArgs) Handles cmdPicker.Click

    Dim MyColorDialog As New ColorDialog

    MyColorDialog.FullOpen = True
    MyColorDialog.Color = Color.FromArgb(mvarCurrentColour.ToArgb())
    MyColorDialog.SolidColorOnly = False
    If MyColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
        mvarCurrentColour = Color.FromArgb(MyColorDialog.Color.ToArgb())

        ' The event fires before the bars and samples are refreshed, but NewColour already returns
        ' the new value.
        RaiseEvent ChangedColour(mvarCurrentColour)

        SetScrollBars()
        DisplaySample()
    End If

End Sub

Private Sub SetScrollBars()

    Try

        SuppressUpdates = True

        ' Each channel is a byte, so it fits the 0..255 range that ucColour_Load sets for the
        ' bars. The order of the bar writes makes no difference while updates are suppressed.
        With Color.FromArgb(mvarCurrentColour.ToArgb())
            Dim R As Integer = .R
            Dim G As Integer = .G
            Dim B As Integer = .B
            Dim A As Integer = .A
            HSRed.Value = R
            HSBlue.Value = B
            HSGreen.Value = G
            HSAlpha.Value = A
        End With

        SuppressUpdates = False

    Catch ex As Exception
        colErrors.Add(ex.Message & " in " & System.Reflection.MethodBase.GetCurrentMethod.Name)
    End Try


End Sub

Private Sub DisplaySample()

    Try

        Dim objBox As New CustomControls.clsDrawSample()
        ' A regular-style copy of the control's font, disposed once both samples have been drawn.
        Using NewFont As New Font(Font, FontStyle.Regular)

        PicSample.BackgroundImageLayout = ImageLayout.None
        ' The texture is shown unscaled, at its own size, behind the first sample.
        PicSample.BackgroundImage = mvarSampleTexture

        If ChangingBG = True Then
            If mvarSampleTexture Is Nothing Then
                objBox.DrawSample(PicSample, NewFont, mvarSampleFG, mvarCurrentColour, "Normal Text")
            Else
                objBox.DrawSample(PicSample, NewFont, mvarSampleFG, mvarCurrentColour, "Normal Text", mvarSampleTexture)
            End If
        Else
            If mvarSampleTexture Is Nothing Then
                objBox.DrawSample(PicSample, NewFont, mvarCurrentColour, mvarSampleBG, "Normal Text")
            Else
                objBox.DrawSample(PicSample, NewFont, mvarCurrentColour, mvarSampleBG, "Normal Text", mvarSampleTexture)
            End If
        End If

        ' The second box always uses the edited colour and mvarSampleFG, in the positions the
        ' foreground branch uses for the edited and fixed colours, whatever ChangingBG is. It
        ' never uses the texture.
        objBox.DrawSample(picSample2, NewFont, mvarCurrentColour, mvarSampleFG, "Reversed Text")
        End Using

    Catch ex As Exception
        colErrors.Add(ex.Message & " in " & System.Reflection.MethodBase.GetCurrentMethod.Name)
    End Try

End Sub

Private Sub HSRed_Change(sender As Object, e As EventArgs) Handles HSRed.ValueChanged

    If SuppressUpdates = False Then
        ' The value is read from the bar that raised the event.
        Dim NewValue As Integer = CType(sender, ScrollBar).Value
        ChangeCurrentColour(eScrollbars.Red, NewValue)
    End If

End Sub

Private Sub HSBlue_ValueChanged(sender As Object, e As EventArgs) Handles HSBlue.ValueChanged

    If SuppressUpdates = False Then
        Dim NewValue As Integer = CType(sender, ScrollBar).Value
        ChangeCurrentColour(eScrollbars.Blue, NewValue)
    End If

End Sub

Private Sub HSGreen_ValueChanged(sender As Object, e As EventArgs) Handles HSGreen.ValueChanged

    If SuppressUpdates = False Then
        Dim NewValue As Integer = CType(sender, ScrollBar).Value
        ChangeCurrentColour(eScrollbars.Green, NewValue)
    End If

End Sub

Private Sub HSAlpha_ValueChanged(sender As Object, e As EventArgs) Handles HSAlpha.ValueChanged

    If SuppressUpdates = False Then
        Dim NewValue As Integer = CType(sender, ScrollBar).Value
        ChangeCurrentColour(eScrollbars.Alpha, NewValue)
    End If

End Sub

Private Sub ChangeCurrentColour(eSelection As eScrollbars, NewValue As Integer)

    Try

        ' Starting from the current colour means only the chosen channel changes. For example, if
        ' the colour is (A 255, R 10, G 20, B 30) and the green bar moves to 200, the result is
        ' FromArgb(255, 10, 200, 30).
        Dim R, G, B, A As Integer
        R = NewColour.R
        G = NewColour.G
        B = NewColour.B
        A = NewColour.A


        Select Case eSelection
            Case eScrollbars.Blue
                B = NewValue
            Case eScrollbars.Green
                G = NewValue
            Case eScrollbars.Red
                R = NewValue
            ' Only Alpha reaches this branch.
            Case Else
                A = NewValue
        End Select

        ' FromArgb throws for any value outside 0..255, and the Catch below records that as an
        ' error.
        mvarCurrentColour = System.Drawing.Color.FromArgb(A, R, G, B)

        RaiseEvent ChangedColour(mvarCurrentColour)
        DisplaySample()

    Catch ex As Exception
        colErrors.Add(ex.Message & " in " & System.Reflection.MethodBase.GetCurrentMethod.Name)
    End Try

End Sub

''' <summary>
''' The designer leaves the bars at 0..32767; each channel is one byte, so the reachable range is
''' cut to 0..255 here (Maximum includes LargeChange - 1, since a bar stops at Maximum - LargeChange + 1).
''' </summary>
Private Sub ucColour_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    HSRed.Minimum = 0
    HSRed.Maximum = 255 + 10 - 1
    HSRed.SmallChange = 1
    HSRed.LargeChange = 10

    HSGreen.Minimum = 0
    HSGreen.Maximum = 255 + 10 - 1
    HSGreen.SmallChange = 1
    HSGreen.LargeChange = 10

    HSBlue.Minimum = 0
    HSBlue.Maximum = 255 + 10 - 1
    HSBlue.SmallChange = 1
    HSBlue.LargeChange = 10

    HSAlpha.Minimum = 0
    HSAlpha.Maximum = 255 + 10 - 1
    HSAlpha.SmallChange = 1
    HSAlpha.LargeChange = 10

End Sub

''' <summary>
''' The colour as edited so far. ChangeCurrentColour also reads its starting channels from here.
''' </summary>
Public ReadOnly Property NewColour As Color

    Get

        Return mvarCurrentColour

    End Get

End Property

''' <summary>
''' Returns the control's own collection, so entries added later show up through the same reference.
''' </summary>
Public ReadOnly Property Errors As Collection

    Get

        Return colErrors

    End Get

End Property

''' <summary>
''' Empty; colour updates come only through the ValueChanged handlers.
''' </summary>
Private Sub HSGreen_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HSGreen.Scroll

End Sub

Private Sub HSAlpha_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HSAlpha.Scroll

End Sub
End Class
