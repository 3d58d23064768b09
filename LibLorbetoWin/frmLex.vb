' Dialog for editing the word-replacement list held by a clsDict: on load it reads the list from
' the given data path and file into a two-column list view, the user can delete rows, and OK
' replaces the dictionary's contents with the remaining rows and saves them to the same file.
' Cancel closes without touching the dictionary, so deletions only last through OK.
Option Strict Off
Option Explicit On
Imports LibLorbetoWin.Globals
Public Class frmLex
    Inherits System.Windows.Forms.Form
    Private cDict As MelroRen.clsDict
    Private Datapath As String
    Private Dictfile As String

    Public Sub New(ByVal DictClass As MelroRen.clsDict, ByVal strDatapath As String, ByVal strDictfile As String)
        MyBase.New()
        InitializeComponent()
        cDict = DictClass
        Datapath = strDatapath
        Dictfile = strDictfile
    End Sub
    Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
        On Error Resume Next
    End Sub
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' Edits in the list are simply not saved.
        Close()
        Application.DoEvents()
    End Sub
    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        ' Removes only the row from the view; the dictionary changes when OK rebuilds it.
        If ListView1.FocusedItem IsNot Nothing Then ListView1.FocusedItem.Remove()
    End Sub
    Private Sub cmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEdit.Click
        On Error Resume Next
    End Sub
    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ' Clearing first makes the list view the whole new contents, in row order; column one
        ' becomes the original word, column two its replacement.
        cDict.ClearWords()
        Dim i As Integer
        Dim WordPair As MelroRen.clsWordPair
        For i = 0 To ListView1.Items.Count - 1
            WordPair = New MelroRen.clsWordPair
            WordPair.OriginalWord = ListView1.Items(i).Text
            WordPair.NewWord = ListView1.Items(i).SubItems(1).Text
            cDict.AddWordPair(WordPair)
        Next
        cDict.SaveWords(Datapath, Dictfile)
        Close()
        Application.DoEvents()
    End Sub
    Private Sub frmLex_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        cLang.TranslateForm(Me)
        cDict.LoadWords(Datapath, Dictfile)
        DisplayCurrent()
    End Sub
    Private Sub DisplayCurrent()
        On Error Resume Next
        Dim i As Integer
        Dim li As ListViewItem
        Dim tmpWordPair As MelroRen.clsWordPair
        ' Words are read with 1-based indexes up to WordCount; the view is not cleared first, as
        ' this runs only from Load.
        For i = 1 To cDict.WordCount
            tmpWordPair = cDict.Words.Item(i)
            li = ListView1.Items.Add(tmpWordPair.OriginalWord)
            li.SubItems.Add(tmpWordPair.NewWord)
        Next
    End Sub
End Class
