Imports LibLorbetoControls800.Defaults
Imports LibLorbeto.Globals.modGlobals


Public Class frmAbout

    ''' <summary>
    ''' Read only when the donate label is clicked, so a later change applies to every click after
    ''' it.
    ''' </summary>
    Dim strDonateLink As String = "https://www.paypal.com/cgi-bin/webscr?cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID"

    Public Sub HideDonate()
        Try
            TabControl1.TabPages.Remove(TabPageDonate)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub ChangeDonateToRegister(NewURL As String, Progname As String)
        Try
            ' Only the link and caption change; if HideDonate already ran, the new link is on a
            ' tab no longer shown.
            strDonateLink = NewURL
            LabelPaypalLink.Text = "Register your copy of " & Progname
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


#Disable Warning IDE1006 ' Naming Styles
    Private Sub cmdExit_Click(eventSender As Object, eventArgs As EventArgs)
#Enable Warning IDE1006 ' Naming Styles
        Me.Hide()
    End Sub

#Disable Warning IDE1006 ' Naming Styles
    Private Sub fSHAREDAbout_Load(eventSender As Object, eventArgs As EventArgs) Handles Me.Load
#Enable Warning IDE1006 ' Naming Styles
        ' The end year comes from the system clock at each load.
        Me.Text = "(c) 1999-" & Format(Now, "yyyy") & " Lorbeto Software"
        lblversion.Text = App.ExeRoot & " version " & App.Version()
    End Sub

#Disable Warning IDE1006 ' Naming Styles
    Private Sub lblPadFiles_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
#Enable Warning IDE1006 ' Naming Styles
        cWWW.VisitLorbetoCom("pad/")
    End Sub

#Disable Warning IDE1006 ' Naming Styles
    Private Sub Label9_Click(sender As Object, e As EventArgs) Handles LabelPaypalLink.Click
#Enable Warning IDE1006 ' Naming Styles
        ' Uses the field's value at click time.
        cWWW.WebSiteVisit(strDonateLink)
    End Sub

    Private Sub Label10_Click(sender As Object, e As EventArgs) Handles Label10.Click
        cWWW.WebSiteVisit("https://www.patreon.com/lorbeto")
    End Sub


    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        cWWW.VisitLorbetoCom("")
    End Sub

    Private Sub lblversion_Click(sender As Object, e As EventArgs) Handles lblversion.Click

    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        cWWW.VisitLorbetoComAu("")
    End Sub
End Class
