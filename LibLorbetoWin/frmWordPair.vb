' A word-pair dialog whose OK and Cancel buttons set Cancelled and then hide the form, so the
' caller reads Cancelled once the form is hidden. Loading creates the speech talker before
' translating the form. The two test buttons speak the lowercased text of the first and second
' text box.
Option Strict Off
Option Explicit On

Imports LibLorbetoWin.Globals.modGlobals

Partial Friend Class frmWordPair
	Private WithEvents Talker As PeldaTor.clsTalker
    Public Cancelled As Boolean
    
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Cancelled = True
        Me.Hide()

        ' DoEvents lets pending messages such as the hide be processed before the handler returns.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Cancelled = False
        Me.Hide()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub frmWordPair_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Try
			Talker = New PeldaTor.clsTalker()
		Catch ex As Exception
			' If the talker cannot be created, Cancelled is set to True, so the caller sees the
			' same result as a Cancel press.
			Cancelled = True

            Me.Hide()
			Exit Sub
		End Try
		
		cLang.TranslateForm(Me)
	End Sub
	
	Private Sub cmdTestOrig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestOrig.Click
		Talker.Say(LCase(Text1.Text))
	End Sub
	
	Private Sub cmdTestNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestNew.Click
		Talker.Say(LCase(Text2.Text))
	End Sub
End Class
