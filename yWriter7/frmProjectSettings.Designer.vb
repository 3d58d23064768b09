Partial Friend Class frmProjectSettings
    Inherits System.Windows.Forms.Form

    Public WithEvents lblDeadlineEnd0 As System.Windows.Forms.Label
    Public WithEvents lblFinish0 As System.Windows.Forms.Label
    Public WithEvents lblDeadlineEnd1 As System.Windows.Forms.Label
    Public WithEvents lblFinish1 As System.Windows.Forms.Label
    Public WithEvents lblDeadlineEnd2 As System.Windows.Forms.Label
    Public WithEvents lblFinish2 As System.Windows.Forms.Label
    Public WithEvents lblDeadlineEnd3 As System.Windows.Forms.Label
    Public WithEvents lblFinish3 As System.Windows.Forms.Label
    Public WithEvents lblDeadlineEnd4 As System.Windows.Forms.Label
    Public WithEvents lblFinish4 As System.Windows.Forms.Label
    Public WithEvents lblDeadlineStart0 As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblDeadlineStart1 As System.Windows.Forms.Label
    Public WithEvents lblDeadlineStart2 As System.Windows.Forms.Label
    Public WithEvents lblDeadlineStart3 As System.Windows.Forms.Label
End Class
