' Gathers the settings for one export run: the source project, the active tag, which chapters to
' include, the ePub and LaTeX recipes, CSS, the LaTeX header text and a list of variable renames.
' One constructor takes only a tag. A second loads both recipes from a preset and builds the LaTeX
' header. A third inherits the tag, LaTeX recipe and variable switches from a parent recipe.
' Chapters are held as a semicolon-separated ID string, set through SetChids or SetChidsToAll, and
' the project resolves it when ChIDs is read.
Imports LibLorbeto
Imports LibLorbeto.Globals
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibYW7

Namespace Exporter
Public Class clsRecipe
    Private _mvarPreset As LibYW7.clsPreset
    Private Property mvarPreset() As LibYW7.clsPreset
        Get
            Return _mvarPreset
        End Get
        Set(ByVal value As LibYW7.clsPreset)
            _mvarPreset = value
        End Set
    End Property
    Sub New(P As clsProject, ActiveTaG As String)
        _SourceProject = P
        mvarActiveTag = ActiveTaG
    End Sub
    ''' <summary>
    ''' If a key lookup yields Nothing, SetLatexRecipe stores it and skips building the header. The
    ''' LaTeX-derived properties below then fall back to empty strings or False.
    ''' </summary>
    Sub New(P As clsProject, Preset As clsPreset)
        _SourceProject = P
        mvarPreset = Preset
        mvarActiveTag = Preset.ActiveTag
        SetEpubRecipe(P.cEpubRecipes.ByKey(Preset.EbookRecipeKey))
        SetLatexRecipe(P.cLatexRecipes.ByKey(Preset.LatexRecipeKey))
    End Sub

    ''' <summary>
    ''' No preset is kept here, so ChapterSet returns Nothing. The switch collection is the parent's
    ''' own object, returned by its VarSwitches getter, so later additions on either side are
    ''' shared. Reading that getter first adds the parent's ISBN and year switches.
    ''' </summary>
    Sub New(P As clsProject, ParentRecipe As clsRecipe)
        _SourceProject = P
        mvarActiveTag = ParentRecipe.ActiveTag
        mvarLatexRecipe = ParentRecipe.LatexRecipe
        mVarSwitches = ParentRecipe.VarSwitches
    End Sub
    Public ReadOnly Property ChapterSet As LibYW7.clsChIDSet
        Get
            ' Only preset-built recipes have a chapter set, because the other constructors leave
            ' the preset empty.
            If mvarPreset Is Nothing Then
                Return Nothing
            End If
            Return mvarPreset.ChapterSet(SourceProject)
        End Get
    End Property

    Public ReadOnly Property Preset As LibYW7.clsPreset
        Get
            Return mvarPreset
        End Get
    End Property



    Private Sub SetEpubRecipe(Epub As clsEpubRecipe)
        mvarEpubRecipe = Epub
    End Sub

    Private Sub SetLatexRecipe(Latex As clsLatexRecipe)
        Try
            mvarLatexRecipe = Latex
            If mvarLatexRecipe Is Nothing = False Then
                ' New-style recipes generate the header themselves, while older ones read it from
                ' a header file. Without a recipe, the resource default in LatexHeaderContent
                ' stays.
                If Latex.NewStyle Then
                    LatexHeaderContent = mvarLatexRecipe.CreateLatexHeader()
                Else
                    LoadLatexHeader_Legacy()
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub


    Private ReadOnly _SourceProject As clsProject
    Public ReadOnly Property SourceProject() As clsProject
        Get
            Return _SourceProject
        End Get
    End Property


    Dim mvarActiveTag As String
    Public ReadOnly Property ActiveTag() As String
        Get
            Return mvarActiveTag
        End Get
    End Property

    Public ReadOnly Property ActiveTags As clsCollection(Of String)
        Get
            Dim out As New clsCollection(Of String)
            ' Returns a single-entry collection keyed by the tag itself.
            out.Add(mvarActiveTag, mvarActiveTag)
            Return out
        End Get
    End Property

    Public ReadOnly Property ChIDs() As List(Of Integer)
        Get
            Return ReadChids()
        End Get
    End Property

    Public ReadOnly Property ChapterSetChIDs As clsCollection(Of Integer)
        Get
            If ChapterSet Is Nothing Then
                Return Nothing
            Else
                Return ChapterSet.ReadOnlyChidList
            End If
        End Get
    End Property

    Private Function ReadChids() As List(Of Integer)
        ' An empty selection string gives an empty list without asking the project.
        If mvarChIDs.Length = 0 Then
            Return New List(Of Integer)
        End If

        ' The project resolves the stored ID string into an ordered collection, which is copied
        ' into a new List each time ChIDs is read.
        Dim ChapterSet As clsCollection(Of Integer) = SourceProject.SelectedChapterIDsInOrder(mvarChIDs, False)
        Dim out As New List(Of Integer)
        For Each chid As Integer In ChapterSet
            out.Add(chid)
        Next

        Return out
    End Function


    ''' <summary>
    ''' Semicolon-separated chapter IDs, as written by SetChidsToAll. An empty string means no
    ''' chapters.
    ''' </summary>
    Dim mvarChIDs As String = ""

    Dim mVarSwitches As New clsCollection(Of VarSwitch)

    ''' <summary>
    ''' Defaults to a fresh recipe and is replaced only by the preset constructor.
    ''' </summary>
    Dim mvarEpubRecipe As New clsEpubRecipe
    Public ReadOnly Property EpubRecipe() As clsEpubRecipe
        Get
            Return mvarEpubRecipe
        End Get
    End Property

    Dim mvarCSS As String = ""
    Public Property CSS() As String
        Get
            Return mvarCSS
        End Get
        Set(value As String)
            mvarCSS = value
        End Set
    End Property


    ''' <summary>
    ''' Defaults to a fresh recipe and is replaced by the preset constructor or taken from a parent
    ''' recipe.
    ''' </summary>
    Dim mvarLatexRecipe As New clsLatexRecipe
    Public ReadOnly Property LatexRecipe() As clsLatexRecipe
        Get
            Return mvarLatexRecipe
        End Get
    End Property

    Public ReadOnly Property ISBNVar As String
        Get
            If mvarLatexRecipe Is Nothing = False Then
                Return mvarLatexRecipe.ISBNVar
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property PubVar As String
        Get
            If mvarLatexRecipe Is Nothing = False Then
                Return mvarLatexRecipe.PubVar
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property ReplaceIsbnVar As Boolean
        Get
            If mvarLatexRecipe Is Nothing = False Then
                Return mvarLatexRecipe.ReplaceISBNVar
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property ReplacePubVar As Boolean
        Get
            If mvarLatexRecipe Is Nothing = False Then
                Return mvarLatexRecipe.ReplacePubVar
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property LatexHeaderFile_Legacy As String
        Get
            If mvarLatexRecipe Is Nothing Then
                Return ""
            End If
            ' A recipe that overrides project defaults names its own header file; otherwise the
            ' project's default header is used.
            If mvarLatexRecipe.OverrideProjectDefaults Then
                Return mvarLatexRecipe.LatexHeaderFile_Legacy
            Else
                Return SourceProject.DefaultLatexHeader
            End If
        End Get
    End Property


    Public ReadOnly Property VarSwitches As clsCollection(Of VarSwitch)
        Get
            ' This getter has a side effect: it registers the ISBN and year renames when they are
            ' enabled. AddVarSwitch ignores repeats, so reading the property many times adds each
            ' rename at most once.
            If ReplaceIsbnVar Then
                AddVarSwitch("Latex_ISBN", ISBNVar)
            End If

            If ReplacePubVar Then
                AddVarSwitch("PubYear", PubVar)
            End If

            Return mVarSwitches
        End Get
    End Property

    ''' <summary>
    ''' Skips renames that change nothing, have an empty side or are already registered under
    ''' OldName. Otherwise it stores bracketed names, so ("PubYear", "Year2") maps "[PubYear]" to
    ''' "[Year2]".
    ''' </summary>
    Private Sub AddVarSwitch(OldName As String, NewName As String)
        If OldName = NewName Then Exit Sub
        If OldName.Length = 0 Then Return
        If NewName.Length = 0 Then Return
        If mVarSwitches.Contains(OldName) Then Exit Sub

        Dim newVarswitch As New VarSwitch()
        newVarswitch.OldVar = "[" & OldName & "]"
        newVarswitch.NewVar = "[" & NewName & "]"
        mVarSwitches.Add(newVarswitch, OldName)
    End Sub

    Public Sub SetChids(strChids As String)
        mvarChIDs = strChids
    End Sub

    Public Sub SetChidsToAll()
        mvarChIDs = String.Join(";", SourceProject.AllChapterIDs())
    End Sub

    ''' <summary>
    ''' Built-in header, used unless SetLatexRecipe replaces it.
    ''' </summary>
    Public LatexHeaderContent As String = My.Resources.Latex_5_25x8_Header

    Private Sub LoadLatexHeader_Legacy()
        Try
            ' No header file name means an empty header. The name is tried as given, then relative
            ' to the project folder. If neither file exists, the export stops with an exception
            ' naming the file and the recipe key.
            If LatexHeaderFile_Legacy.Length = 0 Then
                LatexHeaderContent = ""
                Exit Sub
            End If

            Dim HeaderPath As String = LatexHeaderFile_Legacy
            If Not LibLorbetoWin.Globals.modGlobals.cFile.FileExists(HeaderPath) Then
                HeaderPath = IO.Path.Combine(SourceProject.ProjectPath(), LatexHeaderFile_Legacy)
                If Not LibLorbetoWin.Globals.modGlobals.cFile.FileExists(HeaderPath) Then
                    Throw New Exception("Latex header file " & LatexHeaderFile_Legacy & " in profile " & LatexRecipe.Key & " was not found. Please fix the exporter and try again.")
                End If
            End If

            Dim TagsDelimited = LatexRecipe.TagsDelimited_Legacy
            LatexHeaderContent = LibLorbetoWin.Globals.modGlobals.cFile.ReadUnicodeForcedF(HeaderPath)

        Catch ex As Exception
            Throw
        End Try

    End Sub


End Class
End Namespace
