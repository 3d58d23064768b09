' Builds the project settings dialog around a supplied project, groups its numbered labels and
' text boxes into arrays, and closes the dialog as cancelled when the cancel button is clicked.
Option Strict Off
Option Explicit On
Imports LibYW7
Partial Friend Class frmProjectSettings
	Inherits System.Windows.Forms.Form
	Public WithEvents cmdSelectImage As System.Windows.Forms.Button
	Public WithEvents cmdWriteCSS As System.Windows.Forms.Button


    Public Sub New(ProjectClass As clsProject)
        MyBase.New()

        InitializeComponent()

        ' Set before the Try, so the project is kept even if grouping the controls below fails.
        cProject = ProjectClass
        Try
            ' Index 0 to 4 (0 to 3 for the text fields) maps to the control with that number; any
            ' exception is logged, not rethrown, so construction still completes.
            lblFinish = {lblFinish0, lblFinish1, lblFinish2, lblFinish3, lblFinish4}
            lblDeadlineEnd = {lblDeadlineEnd0, lblDeadlineEnd1, lblDeadlineEnd2, lblDeadlineEnd3, lblDeadlineEnd4}
            lblDeadlineStart = {lblDeadlineStart0, lblDeadlineStart1, lblDeadlineStart2, lblDeadlineStart3, lblDeadlineStart4}
            txtField = {txtField0, txtField1, txtField2, txtField3}
        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cmdCancel_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdCancel.Click
        ' Hiding rather than closing leaves the form instance usable, so a caller can read Cancel
        ' from DialogResult.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Hide()
    End Sub

End Class
