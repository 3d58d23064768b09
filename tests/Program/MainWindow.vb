Imports System.Collections.ObjectModel

''' <summary>Opens the main window on a project as the program starts it, and answers its dialogs.</summary>
Friend Module MainWindow

    ''' <summary>The command line the program gets when started with a project file.</summary>
    Private Class ProjectCommandLine
        Inherits Microsoft.VisualBasic.ApplicationServices.ConsoleApplicationBase
        Public Sub New(ProjectFile As String)
            InternalCommandLine = New ReadOnlyCollection(Of String)({ProjectFile})
        End Sub
    End Class

    ''' <summary>
    ''' Runs Test on the main window, loaded with a fresh settings folder (basepath.ini in the
    ''' current folder names it) and ProjectFile on the command line.
    ''' </summary>
    Friend Sub WithMainWindow(ProjectFile As String, Test As Action(Of yWriter7.frmMain))
        Dim folder As String = IO.Path.GetDirectoryName(ProjectFile)
        Dim settings As String = IO.Path.Combine(folder, "settings")
        IO.Directory.CreateDirectory(settings)
        Dim oldDir As String = Environment.CurrentDirectory
        Dim oldApp = LibLorbetoWin.modMy.MyApplication
        Dim oldConfig As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Try
            ' Load empties the user's application data folder; here that is the test's own.
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", folder)
            IO.File.WriteAllText(IO.Path.Combine(folder, "basepath.ini"), settings)
            Environment.CurrentDirectory = folder
            LibLorbetoWin.modMy.MyApplication = New ProjectCommandLine(ProjectFile)
            ' As the program's Sub Main does before the window is made.
            Text.Encoding.RegisterProvider(Text.CodePagesEncodingProvider.Instance)

            Using frm As New yWriter7.frmMain
                frm.Show()
                Application.DoEvents()
                Test(frm)
                frm.Hide()
            End Using
        Finally
            LibLorbetoWin.modMy.MyApplication = oldApp
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldConfig)
            Environment.CurrentDirectory = oldDir
        End Try
    End Sub

    ''' <summary>
    ''' Answers the modal windows that open next, one answer each, in turn: a full path is put
    ''' in a file dialog's name box and confirmed, any other answer is the button pressed. A
    ''' window opened after the answers run out is closed, so a test never waits on it.
    ''' </summary>
    Friend Function AnswerDialogs(ParamArray Answers() As String) As Timer
        Dim Left As New Queue(Of String)(Answers)
        Dim Answered As New List(Of Form)
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick,
            Sub()
                Dim Dlg As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(F) F.Modal AndAlso Not Answered.Contains(F))
                If Dlg Is Nothing Then Return
                Answered.Add(Dlg)
                ' A dialog shown again (a file dialog after a refusal) is answered again.
                AddHandler Dlg.VisibleChanged, Sub() If Not Dlg.Visible Then Answered.Remove(Dlg)
                If Left.Count = 0 Then Dlg.Close() : Return
                Dim Answer As String = Left.Dequeue
                Dim Buttons = AllControls(Dlg).OfType(Of Button)
                If IO.Path.IsPathRooted(Answer) Then
                    AllControls(Dlg).OfType(Of ComboBox).First(Function(C) C.GetType Is GetType(ComboBox) AndAlso C.DropDownStyle = ComboBoxStyle.DropDown).Text = Answer
                    Answer = If(Buttons.Any(Function(B) B.Text = "Save"), "Save", "Open")
                End If
                Buttons.First(Function(B) B.Text.Replace("&", "") = Answer).PerformClick()
            End Sub
        T.Start()
        Return T
    End Function

    Private Function AllControls(Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(C) {C}.Concat(AllControls(C)))
    End Function

End Module
