' Declares one part of a partial Windows Forms class: the designer-managed controls, the disposal
' of their component container, and a few private fields shared by every part of the class. Most
' controls are WithEvents fields, so Handles clauses anywhere in the class can bind to their
' events. The arrays and the project field hold no value until other code in the class assigns
' them.
Imports LibYW7
Imports LibLorbetoControls
Imports LibLorbetoWin

''' <summary>
''' Form for entering information about this yWriter project.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmProjectSettings
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only for an explicit Dispose call; from a finalizer it is False, and
        ' the managed container must not be touched then.
        If Disposing Then
            ' The container is created only when the designer adds components that need one, so it
            ' can be Nothing.
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs whether Disposing is True or False, so the form's own handle and
        ' child controls are still released.
        MyBase.Dispose(Disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Unlike most of the fields below, this one is not WithEvents, so no Handles clause can bind
    ''' to its events.
    ''' </summary>
    Public ToolTip1 As ToolTip
    ''' <summary>
    ''' Public WithEvents fields can be read and set from outside the form, and re-assigning one
    ''' moves its Handles bindings to the new control.
    ''' </summary>
    Public WithEvents txtTitle As TextBox
    Public WithEvents txtDesc As RichTextBox
    Public WithEvents _Label1_5 As Label
    Public WithEvents Label6 As Label
    Public WithEvents txtBio As RichTextBox
    Public WithEvents txtAuthor As TextBox
    Public WithEvents Label5 As Label
    Public WithEvents Label4 As Label
    Public WithEvents cmdCancel As Button
    Public WithEvents cmdSave As Button
    Public WithEvents txtField0 As TextBox
    Public WithEvents txtField1 As TextBox
    Public WithEvents txtField2 As TextBox
    Public WithEvents txtField3 As TextBox
    Public WithEvents cmdDefault As Button
    Public WithEvents _Label1_4 As Label
    Public WithEvents _Label1_1 As Label
    Public WithEvents _Label1_2 As Label
    Public WithEvents _Label1_3 As Label
    Public WithEvents LblInstr As Label
    Public WithEvents lblDeadlineStart4 As Label
    ''' <summary>
    ''' This field is typed as the library's clsTabControl rather than the standard TabControl, so
    ''' its behaviour comes from that class.
    ''' </summary>
    Friend WithEvents TabControl1 As LibLorbetoControls.clsTabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents chkOverWrite As CheckBox
    Friend WithEvents tabLatex As TabPage
    Friend WithEvents cmdDefaultLatex As Button
    Friend WithEvents cmdEditHeader As Button
    Friend WithEvents cmdLatex As Button
    Friend WithEvents txtLatexHeader As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents chkLatexSingleQuotes As CheckBox
    Friend WithEvents chkLatexSuppressTitles As CheckBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents cmbLatexSceneDivider As ComboBox
    Friend WithEvents GroupBoxPW As GroupBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents chkSetPassword As CheckBox
    Friend WithEvents txtPassword As TextBox
    Friend WithEvents lblPasswordCopy As Label
    Friend WithEvents txtPasswordCopy As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents pnlPassword As Panel
    Friend WithEvents TabPage6 As TabPage
    Friend WithEvents Label13 As Label
    Friend WithEvents cmbHtmlSceneDivider As ComboBox
    Friend WithEvents Label14 As Label
    Friend WithEvents cmbHTMLEncoding As ComboBox
    Friend WithEvents chkHTMLUnicode As CheckBox
    Friend WithEvents PanelYWFormat As Panel
    Friend WithEvents Label16 As Label
    Friend WithEvents optYW7 As RadioButton
    Friend WithEvents Label15 As Label
    Friend WithEvents optYW6 As RadioButton
    Friend WithEvents optYW5 As RadioButton
    Friend WithEvents txtAppendToEbookExportPath As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents tabRTF As TabPage
    Friend WithEvents Label19 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents cmbRTFEncoding As ComboBox
    Friend WithEvents Label20 As Label
    Friend WithEvents chkPlainTextMode As CheckBox
    Friend WithEvents Label21 As Label
    Friend WithEvents chkSuppressLatexPageNumbers As CheckBox
    Friend WithEvents chkNoLatexAuthor As CheckBox
    Friend WithEvents Label22 As Label
    Friend WithEvents cmbRTFDivider As ComboBox
    Friend WithEvents TabPage7 As TabPage
    Friend WithEvents Label23 As Label
    Friend WithEvents cmbDocXDivider As ComboBox

    ''' <summary>
    ''' A class-level field, so it is shared by all members across every part of the partial class.
    ''' </summary>
    Private cProject As clsProject
    ''' <summary>
    ''' These arrays are declared without bounds, so each is Nothing until ReDim or an assignment
    ''' gives it elements; indexing one before that throws a NullReferenceException.
    ''' </summary>
    Private lblFinish() As Label
    Private lblDeadlineEnd() As Label
    Private lblDeadlineStart() As Label
    ''' <summary>
    ''' This array is separate from the txtField0 to txtField3 fields and refers to them only if
    ''' code stores them in it.
    ''' </summary>
    Private txtField() As TextBox

End Class
