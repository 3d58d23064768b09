Partial Class frmEditor
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Public WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSaveAndExit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pbar1 As ToolStripSeparator
    Public WithEvents mnuExit As ToolStripMenuItem
    Public WithEvents mnuFile As ToolStripMenuItem
    Public WithEvents mnuNewScene As ToolStripMenuItem
    Public WithEvents mnuInsertScene As ToolStripMenuItem
    Public WithEvents pbar12 As ToolStripSeparator
    Public WithEvents mnuPrintScene As ToolStripMenuItem
    Public WithEvents scnsplit As ToolStripSeparator
    Public WithEvents mnuSplitScene0 As ToolStripMenuItem
    Public WithEvents mnuSplitScene1 As ToolStripMenuItem
    Public WithEvents mnuSplitScene2 As ToolStripMenuItem
    Public WithEvents mnuSplitSceneCustom As ToolStripMenuItem
    Public WithEvents pbarsplit As ToolStripSeparator
    Public WithEvents mnuTop20 As ToolStripMenuItem
    Public WithEvents pbaryb As ToolStripSeparator
    Public WithEvents mnuyBook As ToolStripMenuItem
    Public WithEvents mnuScene As ToolStripMenuItem
    Public WithEvents mnuBarCopy As ToolStripMenuItem
    Public WithEvents mnuBarPaste As ToolStripMenuItem
    Public WithEvents pbarPaste As ToolStripSeparator
    Public WithEvents mnuFind As ToolStripMenuItem
    Public WithEvents mnuFindNext As ToolStripMenuItem
    Public WithEvents mnuFindPrev As ToolStripMenuItem
    Public WithEvents mnuReplace As ToolStripMenuItem
    Public WithEvents mnuSelectFont As ToolStripMenuItem
    Public WithEvents mnuMarkKnownChar As ToolStripMenuItem
    Public WithEvents mnuEdit As ToolStripMenuItem
    Public WithEvents mnuInstallDictionary As ToolStripMenuItem
    Public WithEvents mnuCheckNow As ToolStripMenuItem
    Public WithEvents mnuClear As ToolStripMenuItem
    Public WithEvents mnuSpellingOn As ToolStripMenuItem
    Public WithEvents mnuSpellMenu As ToolStripMenuItem
    Public WithEvents mnuWritingTips As ToolStripMenuItem
    Public WithEvents mnuHelp As ToolStripMenuItem
    Public WithEvents TimerWC As Timer
    Public WithEvents ImageList1 As ImageList
    Public WithEvents TimerExit As System.Windows.Forms.Timer
End Class
