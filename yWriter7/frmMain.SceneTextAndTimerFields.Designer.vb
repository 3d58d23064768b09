Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Public WithEvents txtChapterDesc As System.Windows.Forms.RichTextBox
    Public WithEvents txtDesc As System.Windows.Forms.RichTextBox
    Public WithEvents txtBody As System.Windows.Forms.RichTextBox
    Public WithEvents txtConflict As System.Windows.Forms.TextBox
    Public WithEvents txtOutcome As System.Windows.Forms.TextBox
    Public WithEvents txtGoal As System.Windows.Forms.TextBox
    Public WithEvents lblGoal As System.Windows.Forms.Label
    Public WithEvents lblConflict As System.Windows.Forms.Label
    Public WithEvents lblOutcome As System.Windows.Forms.Label
    Public WithEvents txtSceneNotes As System.Windows.Forms.RichTextBox
    Public WithEvents txtSceneTitle As System.Windows.Forms.TextBox
    Public WithEvents TimerUpdate As System.Windows.Forms.Timer
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class
