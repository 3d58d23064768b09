Imports System.Reflection
Imports LibYW7
Imports Xunit

''' <summary>Chapter, scene and record commands of the main window, run from its menus and lists.</summary>
Public Class FrmMainCommandsTests

    ''' <summary>Lets the window's update queue (a 250 ms timer) run.</summary>
    Private Shared Sub Settle()
        Dim Until As Date = Now.AddMilliseconds(800)
        Do While Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Answers the message boxes shown while it runs, in turn, with the buttons named.</summary>
    Private Shared Function Answering(ParamArray Answers() As String) As Timer
        Dim Left As New Queue(Of String)(Answers)
        Dim T As New Timer With {.Interval = 100}
        AddHandler T.Tick, Sub()
                               Dim Box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(F) F.GetType.Name = "MessageBoxForm")
                               If Box Is Nothing OrElse Left.Count = 0 Then Exit Sub
                               Dim Answer As String = Left.Dequeue
                               Box.Controls.OfType(Of Button).First(Function(B) B.Text.Replace("&", "") = Answer).PerformClick()
                           End Sub
        T.Start()
        Return T
    End Function

    Private Shared Function Loaded(File As String) As clsProject
        Dim Q As New clsProject
        Assert.True(Q.LoadProjV7(File))
        Return Q
    End Function

    Private Shared Sub SelectOnly(List As LibLorbetoControls.CustomControls.SJList, ID As Integer)
        List.DeselectAll(False)
        List.FocusRowByKey(ID.ToString)
    End Sub

    ''' <summary>Runs the window's own event handler Name for a control's event.</summary>
    Private Shared Sub RunHandler(frm As yWriter7.frmMain, Name As String, Sender As Control, e As EventArgs)
        GetType(yWriter7.frmMain).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {Sender, e})
    End Sub

    ''' <summary>Opens each menu of the path in turn, as a user does, and clicks its last item.</summary>
    Private Shared Sub ClickMenu(ParamArray Path() As ToolStripMenuItem)
        For Each Menu As ToolStripMenuItem In Path.Take(Path.Length - 1)
            Menu.ShowDropDown()
        Next
        Path.Last.PerformClick()
        Path.First.HideDropDown()
    End Sub

    ''' <summary>Chapter > Combine selected chapters with both chapters selected.</summary>
    <Fact>
    Public Sub CombineSelectedChapters_MovesEveryScene_IntoTheFirst()
        FrmMainLoadTests.WithMainWindow(Nothing, Sub(frm, file)
                                                     For Each Row As LibLorbetoControls.CustomControls.clsRow In frm.SJLChapters.Items
                                                         Row.Selected = True
                                                     Next
                                                     ClickMenu(frm.mnuChapters, frm.CombineSelectedChaptersToolStripMenuItem)
                                                     ClickMenu(frm.mnuProject, frm.mnuSaveProj)
                                                     Dim Q As clsProject = Loaded(file)
                                                     Assert.Equal(1, Q.ChapterCount)
                                                     Assert.Equal(3, Q.Chapters.ChapterByIndex(1).SceneCount)
                                                 End Sub)
    End Sub

    ''' <summary>Renumber chapters: the chapter list shows the new titles.</summary>
    <Fact>
    Public Sub RenumberChapters_RefreshesTheChapterList()
        FrmMainLoadTests.WithMainWindow(Sub(P) P.Chapters.ChapterByIndex(1).Title = "Chapter 7",
                                        Sub(frm, file)
                                            Using Answering("Yes")
                                                ClickMenu(frm.mnuChapters, frm.mnuRenumber)
                                            End Using
                                            Settle()
                                            Assert.Equal("Chapter 1", frm.SJLChapters.Items(0).Text)
                                        End Sub)
    End Sub

    ''' <summary>A chapter cut and pasted after another keeps its place by SortOrder in the saved file.</summary>
    <Fact>
    Public Sub CutAndPasteChapter_RenumbersSortOrder()
        FrmMainLoadTests.WithMainWindow(Nothing, Sub(frm, file)
                                                     Dim Ch1 As Integer = CInt(frm.SJLChapters.Items(0).Key)
                                                     Dim Ch2 As Integer = CInt(frm.SJLChapters.Items(1).Key)
                                                     SelectOnly(frm.SJLChapters, Ch1)
                                                     frm.ctxCutChapters.PerformClick()
                                                     SelectOnly(frm.SJLChapters, Ch2)
                                                     frm.ctxPasteChapters.PerformClick()
                                                     ClickMenu(frm.mnuProject, frm.mnuSaveProj)
                                                     Dim Q As clsProject = Loaded(file)
                                                     Assert.Equal({Ch2, Ch1}, Q.ChaptersAsList.Select(Function(C) C.ID).ToArray)
                                                     Assert.Equal({1, 2}, Q.ChaptersAsList.Select(Function(C) C.SortOrder).ToArray)
                                                 End Sub)
    End Sub

    ''' <summary>
    ''' The scene tab's character lists: a character dragged from "All Characters" to "In this
    ''' scene" is added, and that list's right-click menu makes it the viewpoint.
    ''' </summary>
    <Fact>
    Public Sub SceneCharacterLists_DragInAndSetAsViewpoint()
        Dim Rosa As Integer
        FrmMainLoadTests.WithMainWindow(Sub(P)
                                            Rosa = P.AddNewChar
                                            P.CharByID(Rosa).Title = "Rosa"
                                        End Sub,
                                        Sub(frm, file)
                                            Dim Arrival As Integer = CInt(frm.SJLScenes.Items(0).Key)
                                            SelectOnly(frm.SJLScenes, Arrival)
                                            frm.TabControlScene.SelectedTab = frm.tabSceneCharacters
                                            Dim Drag As New DragEventArgs(Nothing, 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move)
                                            SelectOnly(frm.SJLCharAll, Rosa)
                                            RunHandler(frm, "SJLCharAll_ItemDrag", frm.SJLCharAll, Drag)
                                            RunHandler(frm, "SJLCharUsed_DragDrop", frm.SJLCharUsed, Drag)
                                            Settle()
                                            SelectOnly(frm.SJLCharUsed, Rosa)
                                            ' A right-click: the window message that opens a control's context menu.
                                            Dim At As Point = frm.SJLCharUsed.PointToScreen(New Point(5, 5))
                                            Dim RightClick As Message = Message.Create(frm.SJLCharUsed.Handle, &H7B, frm.SJLCharUsed.Handle, New IntPtr(At.Y << 16 Or At.X))
                                            GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.SJLCharUsed, {RightClick})
                                            Assert.True(frm.ctxSJLRC.Visible)
                                            frm.ctxSetVPSJ.PerformClick()
                                            frm.ctxSJLRC.Close()
                                            ClickMenu(frm.mnuProject, frm.mnuSaveProj)
                                            Dim S As clsScene = Loaded(file).SceneByID(Arrival)
                                            Assert.Contains(Rosa, S.CharIDs)
                                            Assert.Equal(Rosa, S.ViewPointID)
                                        End Sub)
    End Sub

    ''' <summary>
    ''' Scene > Copy first line to scene description: selected scenes, then selected chapters, then
    ''' all scenes, adding to what is there (so the scenes the first two filled have it twice).
    ''' </summary>
    <Fact>
    Public Sub CopyFirstLineToDescription_FromEachMenuItem()
        FrmMainLoadTests.WithMainWindow(Nothing, Sub(frm, file)
                                                     Dim Ch2 As Integer = CInt(frm.SJLChapters.Items(1).Key)
                                                     Dim Arrival As Integer = CInt(frm.SJLScenes.Items(0).Key)
                                                     SelectOnly(frm.SJLScenes, Arrival)
                                                     Using Answering("Yes", "Yes")
                                                         ClickMenu(frm.mnuScene, frm.mnuCopyFirstLineToDesc, frm.mnuToSelectedScenesDesc)
                                                     End Using
                                                     SelectOnly(frm.SJLChapters, Ch2)
                                                     Using Answering("Yes", "Yes")
                                                         ClickMenu(frm.mnuScene, frm.mnuCopyFirstLineToDesc, frm.mnuToSelectedChaptersDesc)
                                                     End Using
                                                     ' Neither skipping nor replacing: the first line is added below what is there.
                                                     Using Answering("No", "No", "Yes")
                                                         ClickMenu(frm.mnuScene, frm.mnuCopyFirstLineToDesc, frm.mnuToAllScenesDesc)
                                                     End Using
                                                     ClickMenu(frm.mnuProject, frm.mnuSaveProj)
                                                     Dim Q As clsProject = Loaded(file)
                                                     Dim Descs As String() = Q.ChaptersAsList.SelectMany(Function(C) C.SceneIDs).Select(Function(ID) Q.SceneByID(ID).DescText).ToArray
                                                     Assert.Equal({2, 1, 2}, Descs.Select(Function(D) D.Split(ControlChars.Lf).Length).ToArray)
                                                     Assert.StartsWith("Edmund came to the town", Descs(0))
                                                     Assert.StartsWith("The inn was full of", Descs(1))
                                                     Assert.StartsWith("In the morning", Descs(2))
                                                 End Sub)
    End Sub

End Class
