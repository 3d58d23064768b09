' Holds one writing project in memory (its chapters, scenes, characters, locations, items, notes,
' variables, presets and project-wide settings) and moves it to and from a single XML project file
' in format version 5, 6 or 7. Loading runs LoadProjV7, then LoadProjectFromXML, then
' ExtractEntireProjectFromXML. That last step reads the project block first, which sets
' mvarUsingYWVersion, then each record section in turn, then repairs scene–chapter links and
' migrates legacy settings. Saving goes through a token stack: RequestSave and QuickSave only push
' a token, and the 30-second SaveTimer does the real write through SaveProject when tokens are
' waiting, while CriticalSave writes at once. Many settings live in the shared cFields and cValues
' stores rather than in private fields, and change events from the record collections are passed
' on as DidSomething so listeners can refresh.
Imports LibLorbeto
Imports LibLorbeto.Globals
Imports LibLorbeto.Rtb
Imports LibLorbeto.Compat
Imports LibLorbeto.XMLKey
Imports LibLorbeto.XMLClasses

Imports System.Timers
Imports System.Text

Imports System.Text.RegularExpressions


Partial Public Class clsProject
  ''' <summary>
  ''' Full path of the open project file. An empty string marks a blank project (see IsEmpty and
  ''' NotBlank), and Save rewrites its extension from the current format version before each write.
  ''' </summary>
  Private mvarXMLFileWithPath As String = ""

  ''' <summary>
  ''' Root tags of the three supported file formats. ExtractEntireProjectFromXML tests for them from
  ''' 7 down to 5, so a file containing more than one of them is read as the highest.
  ''' </summary>
  Public Const XMLOpenYW5Tag As String = "<YWRITER5>"
  Public Const XMLCloseYW5Tag As String = "</YWRITER5>"
  Public Const XMLOpenYW6Tag As String = "<YWRITER6>"
  Public Const XMLCloseYW6Tag As String = "</YWRITER6>"
  Public Const XMLOpenYW7Tag As String = "<YWRITER7>"
  Public Const XMLCloseYW7Tag As String = "</YWRITER7>"

  Const MinYWFileVersion As Integer = 5
  Const MaxYWFileVersion As Integer = 7

  ''' <summary>
  ''' Format version of the loaded project. It picks the root tag, the XML header, the file
  ''' extension and the backup name, and for version 5 it also causes scene text to be written as
  ''' separate RTF files. Clear and an empty project block reset it to 7.
  ''' </summary>
  Private mvarUsingYWVersion As Integer = 7


  ''' <summary>
  ''' These Friend and Public raisers let other classes in the library fire this class's events,
  ''' which Visual Basic only allows from inside the declaring class.
  ''' </summary>
  Friend Sub RaiseProgress(strProgress As String)
    RaiseEvent Progress(strProgress)
  End Sub
  Friend Sub RaiseChanged(ToWhat As eRecord, ID As Integer)
    RaiseEvent DidSomething(New ProjectUpdateChanged(ToWhat, ID))
  End Sub
  Public Sub RaiseDidSomething(Update As IProjectUpdate)
    RaiseEvent DidSomething(Update)
  End Sub

  Public Sub ResetTransientVars()
    'Null all vars that wouldn't be in a built script
    'Purpose is to stick something in a var so that it appears available to $VARIABLES setting, but then still won't run
    'because it doesn't evaluate to true
    For Each cVar In cVars
      cVar.ResetTransient()
    Next
  End Sub

  Public ReadOnly Property LoadedProjectVersion As Integer
    Get
      Return mvarUsingYWVersion
    End Get
  End Property

  ''' <summary>
  ''' The value is stored in cFields under the key shown, with False as the default, so it travels
  ''' inside the Fields block of the project file rather than as its own XML element. The other
  ''' cFields-backed properties below work the same way.
  ''' </summary>
  Public Property DragLocked() As Boolean
    Get
      Return cFields.Bool("DragLocked", False)
    End Get
    Set(Value As Boolean)
      cFields.Bool("DragLocked", False) = Value
    End Set
  End Property
  Public Property EpubRecipesMigrated As Boolean
    Get
      Return cFields.Bool("EpubRecipesMigrated", False)
    End Get
    Set(value As Boolean)
      cFields.Bool("EpubRecipesMigrated", False) = value
    End Set
  End Property

  Public ReadOnly Property AllRecipeTags As clsCollection(Of String)
    Get
      Return cFields.Collection("AllExporterTags")
    End Get
  End Property
  ''' <summary>
  ''' The tag is used as its own key. Any exception from the store is swallowed, so an add that
  ''' fails leaves the list unchanged without notice.
  ''' </summary>
  Public Sub AddToAllRecipes(Tag As String)
    Try
      Dim key As String = Tag

      cFields.AddToCollection("AllExporterTags", Tag, key)
    Catch ex As Exception
      'Do nothing
    End Try
  End Sub
  ''' <summary>
  ''' Created lazily. The first read on a project with no stored GUID generates one as 32
  ''' hexadecimal digits without hyphens (format "N") and stores it in cValues, so it is saved with
  ''' the project and stays the same from then on.
  ''' </summary>
  Public ReadOnly Property GUID As String
    Get
      If cValues.Value("GUID").Length = 0 Then
        cValues.Value("GUID") = System.Guid.NewGuid.ToString("N")
      End If
      Return cValues.Value("GUID")
    End Get
  End Property
  ''' <summary>
  ''' Removes duplicate tags in two passes. It first copies each distinct tag, in first-seen order,
  ''' into a scratch collection, then empties the stored list and re-adds each tag keyed by itself.
  ''' Example: A, B, A becomes A, B.
  ''' </summary>
  Public Sub CleanDupeTags()
    Dim colNewList As New clsCollection(Of String)
    For Each strTag As String In AllRecipeTags
      If Not colNewList.Contains(strTag) Then
        colNewList.Add(strTag, "", Nothing, Nothing)
      End If
    Next

    ClearAllRecipeTags()
    For Each strTag As String In colNewList
      If Not AllRecipeTags.ContainsKey(strTag) Then
        AllRecipeTags.Add(strTag, strTag, Nothing, Nothing)
      End If
    Next
  End Sub
  Public Sub ClearAllRecipeTags()
    Try
      cFields.EraseAllFromCollection("AllExporterTags")
    Catch ex As Exception
      '  Do nothing
    End Try
  End Sub

  ''' <summary>
  ''' Named chapter sets, keyed by set name. Only this in-memory collection is edited at run time;
  ''' SaveChapterSets copies it into cFields just before each save.
  ''' </summary>
  Public colChapterSets As New clsCollection(Of clsChIDSet)
  ''' <summary>
  ''' Default property, so project("Name") reads or replaces a set. Reading a missing name gives
  ''' Nothing. Assigning first removes any set already under that key, so a name never holds two
  ''' sets.
  ''' </summary>
  Default Public Property ChapterSet(Key As String) As clsChIDSet
    Get
      If colChapterSets.Contains(Key) Then
        Return colChapterSets.ByKey(Key)
      Else
        Return Nothing
      End If
    End Get
    Set(value As clsChIDSet)
      If colChapterSets.Contains(Key) Then
        colChapterSets.Remove(Key)
      End If
      colChapterSets.Add(value, Key, Nothing, Nothing)
    End Set
  End Property
  ''' <summary>
  ''' Flattens each set to one "Name=ID-list" string in the ChapterSets collection of cFields.
  ''' DataAsXML calls this just before writing cFields, so edits to colChapterSets reach the file
  ''' only through here.
  ''' </summary>
  Private Sub SaveChapterSets()
    cFields.Collection("ChapterSets").Clear()
    For Each CSet In colChapterSets
      cFields.Collection("ChapterSets").Add(CSet.Name & "=" & CSet.ID_String, "", Nothing, Nothing)
    Next
  End Sub
  ''' <summary>
  ''' Rebuilds colChapterSets from the strings SaveChapterSets wrote. It has to run after chapters
  ''' are loaded, because each ID list is reordered against the current chapter order.
  ''' </summary>
  Private Sub LoadChapterSets()
    colChapterSets.Clear()
    Dim cttmp As clsChIDSet
    For Each strStg As String In cFields.Collection("ChapterSets")
      ' Splits at the last "=" so a set name may itself contain "=". For "Draft=A=3;7" the name is
      ' "Draft=A" and the IDs are "3;7". A string with no "=", or one that starts with it, gives
      ' splitpos -1 or 0 and is skipped.
      Dim splitpos As Integer = strStg.LastIndexOf("="c)
      If splitpos > 0 Then
        Dim strName As String = strStg.Substring(0, splitpos)
        Dim strIDs As String = strStg.Substring(splitpos + 1)
        ' This set is not taken from the stored list; it is rebuilt from the chapters that are
        ' active now.
        If strName = "All Active Chapters" Then
          strIDs = AllActiveChapterIDsString()
        End If
        ' Puts the IDs into current chapter order and drops IDs of zero or less and unused
        ' chapters. For example, "9;3;5" with chapters ordered 3, 5, 9 and chapter 5 unused
        ' becomes "3;9".
        strIDs = SelectedChapterIDsInOrder(strIDs)
        cttmp = New clsChIDSet(strName, strIDs)
        ' If two stored strings share a name, the first one read is kept.
        If Not colChapterSets.Contains(strName) Then
          colChapterSets.Add(cttmp, strName, Nothing, Nothing)
        Else
          'Do nothing
        End If
      End If
    Next

  End Sub

  Public Property PlainTextMode As Boolean
    Get
      Return cFields.Bool("PlainTextMode", False)
    End Get
    Set(value As Boolean)
      cFields.Bool("PlainTextMode", False) = value
    End Set
  End Property

  Public Property AppendToEbookPath As String
    Get
      Return cFields.Str("AppendToEbookPath", "")
    End Get
    Set(value As String)
      cFields.Str("AppendToEbookPath", "") = value
    End Set
  End Property

  Public Property EpubExporterXML As String
    Get
      Return cFields.Str("EpubExporterXML", "")
    End Get
    Set(value As String)
      cFields.Str("EpubExporterXML", "") = value
    End Set
  End Property

  Public Property DefaultLatexHeader As String
    Get
      Return cFields.Str("DefaultLatexHeader", "")
    End Get
    Set(value As String)
      cFields.Str("DefaultLatexHeader", "") = value
    End Set
  End Property
  ''' <summary>
  ''' Any exception from the store is swallowed, so a failed add is silent.
  ''' </summary>
  Public Sub AddToLatexHeaders(Filename As String)
    Try
      cFields.AddToCollection("LatexExporters", Filename)
    Catch ex As Exception
      'Do nothing
    End Try
  End Sub
  Public Property LatexHeaders As clsCollection(Of String)
    Get
      Return cFields.Collection("LatexExporters")
    End Get
    Set(value As clsCollection(Of String))
      cFields.Collection("LatexExporters") = value
    End Set
  End Property
  Public Property EnableStoryboardEdits As Boolean
    Get
      Return cFields.Bool("EnableStoryboardEdits", False)
    End Get
    Set(value As Boolean)
      cFields.Bool("EnableStoryboardEdits", False) = value
    End Set
  End Property

  Public Sub RemoveFromLatexExporters(Filename As String)
    cFields.RemoveFromCollection("LatexExporters", Filename)
  End Sub

  ''' <summary>
  ''' Whether Name is one of the given alternative names (spaces around them are ignored).
  ''' </summary>
  Public Function AKAContains(AKAArray As String(), Name As String) As Boolean
    If AKAArray Is Nothing Then Return False
    ' Both sides are trimmed, so " Bob " matches "Bob"; the comparison is still case-sensitive.
    Return AKAArray.Any(Function(A) A.Trim = Name.Trim)
  End Function

  Public Sub NotifyChanged(What As eRecord, ID As Integer)
    RaiseEvent DidSomething(New ProjectUpdateChanged(What, ID))
  End Sub

  ''' <summary>
  ''' Looks up the scene and converts its markup to RTF with the given font. Any exception is passed
  ''' on to the caller unchanged.
  ''' </summary>
  Public Function SceneContentAsRTF(ScID As Integer, Font As Font) As String
    Try
      Dim cSc As clsScene = SceneByID(ScID)
      Return cRTF.MarkupToRTF(cSc.Markup, Font)
    Catch ex As Exception
      Throw
    End Try
  End Function
  ''' <summary>
  ''' Rewrites the open project in another format version. The lock is released, the version is
  ''' changed, and CriticalSave writes the file under an extension derived from the new version
  ''' (Book.yw7 becomes Book.yw6 when switching to 6). Requests for the current version, or for a
  ''' version outside 5 to 7, are only logged.
  ''' </summary>
  Public Sub ChangeProjectVersion(NewVersion As Integer)
    If NewVersion = mvarUsingYWVersion Then
      cLog.AddAction("Tried to change yWriter project format to same format. Ignoring.")
      Return
    End If

    ' Version 5 keeps scene text in RTF files beside the project, so that folder must exist before
    ' the save writes them.
    If NewVersion = 5 Then
      'Creating version 5 project, make sure there's an RTF folder
      cFile.MkMissingDir(RTFPathV5(ProjectPath()))
    End If

    If NewVersion >= 5 And NewVersion <= 7 Then
      ' Unlocking has to use the old path. After CriticalSave, FileWithPath carries the new
      ' extension, so LockProject locks the newly written file.
      UnlockProject(Me, FileWithPath)

      mvarUsingYWVersion = NewVersion
      CriticalSave()

      LockProject(Me, FileWithPath)
    Else
      cLog.AddAction("Tried to change yWriter project format to " & NewVersion & ". Ignoring.")
    End If

  End Sub
  Public ReadOnly Property Saving As Boolean
    Get
      Return mvarSaving
    End Get
  End Property
  Public ReadOnly Property Loading As Boolean
    Get
      Return mvarLoading
    End Get
  End Property
  Public ReadOnly Property WordLogs As clsWordLogs
    Get
      Return mvarWordLogs
    End Get
  End Property
  ''' <summary>
  ''' Semicolon-joined IDs such as "3;5;9", the format used by chapter sets and by
  ''' SelectedChapterIDsInOrder.
  ''' </summary>
  Public Function AllActiveChapterIDsString() As String
    Return cText.CollectionToDelimitedString(AllActiveChapterIDs, ";")
  End Function
  Public Function AllChapterIDsString() As String
    Return cText.CollectionToDelimitedString(AllChapterIDs, ";")
  End Function
  ''' <summary>
  ''' Walks chapters by 1-based index in their stored order and keys each ID by its own text.
  ''' </summary>
  Public Function AllChapterIDs() As clsCollection(Of Integer)
    Dim colChs As New clsCollection(Of Integer)
    Dim cCh As clsChapter
    Dim intID As Integer
    For intCt As Integer = 1 To ChapterCount
      cCh = Chapters.ByIndex(intCt)
      intID = cCh.ID
      colChs.Add(intID, CStr(intID), Nothing, Nothing)
    Next
    Return colChs
  End Function
  ''' <summary>
  ''' Same walk, keeping only the chapters whose ActiveContent is set.
  ''' </summary>
  Public Function AllActiveChapterIDs() As clsCollection(Of Integer)
    Dim colChs As New clsCollection(Of Integer)
    Dim cCh As clsChapter
    Dim intID As Integer
    For intCt As Integer = 1 To ChapterCount
      If Chapters.ByIndex(intCt).ActiveContent Then
        cCh = Chapters.ByIndex(intCt)
        intID = cCh.ID
        colChs.Add(intID, CStr(intID), Nothing, Nothing)
      End If
    Next
    Return colChs
  End Function
  ''' <summary>
  ''' DataAsXML writes only the date part, so the time of day is lost when the project is reloaded.
  ''' </summary>
  Private mvarLastFullBackup As Date
  Public Property LastFullBackup() As Date
    Get
      Return mvarLastFullBackup
    End Get
    Set(ByVal Value As Date)
      mvarLastFullBackup = Value
    End Set
  End Property

  Private mvarLastFullBackupFilename As String = ""
  Public Property LastFullBackupFilename As String
    Get
      Return mvarLastFullBackupFilename
    End Get
    Set(value As String)
      mvarLastFullBackupFilename = value
    End Set
  End Property
  ''' <summary>
  ''' Opposite of IsEmpty: true once a file path has been set.
  ''' </summary>
  Public Function NotBlank() As Boolean
    If mvarXMLFileWithPath <> "" Then
      Return True
    Else
      Return False
    End If
  End Function

  Public ReadOnly Property Scenes As clsScenes
    Get
      Return cScenes
    End Get
  End Property
  Public ReadOnly Property Chapters As clsChapters
    Get
      Return cChapters
    End Get
  End Property
  ''' <summary>
  ''' Each *AsList property copies the current records into a new List, so callers can sort or bind
  ''' it without changing the project collections. The record objects themselves are shared with the
  ''' project.
  ''' </summary>
  Public ReadOnly Property ChaptersAsList As List(Of clsChapter)
    Get
      Dim lst As New List(Of clsChapter)
      Dim cCh As clsChapter
      ' Uses FirstIndex to LastIndex, so the list follows the collection's own index range and
      ' order.
      For I As Integer = cChapters.FirstIndex To cChapters.LastIndex
        cCh = cChapters.ByIndex(I)
        lst.Add(cCh)
      Next
      Return lst
    End Get
  End Property
  Public ReadOnly Property Locations As clsLocations
    Get
      Return cLocations
    End Get
  End Property
  Public ReadOnly Property LocationsAsList As List(Of clsLocation)
    Get
      Dim lst As New List(Of clsLocation)
      For Each cLoc As clsLocation In cLocations
        lst.Add(cLoc)
      Next
      Return lst
    End Get
  End Property
  Public ReadOnly Property Items As clsItems
    Get
      Return cItems
    End Get
  End Property
  Public ReadOnly Property ItemsAsList As List(Of clsItem)
    Get
      Dim lst As New List(Of clsItem)
      For Each cIt As clsItem In cItems
        lst.Add(cIt)
      Next
      Return lst
    End Get
  End Property
  Public ReadOnly Property Chars As clsCharacters
    Get
      Return cChars
    End Get
  End Property
  Public ReadOnly Property CharsAsList As List(Of clsCharacter)
    Get
      Dim lst As New List(Of clsCharacter)
      For Each cChr As clsCharacter In cChars
        lst.Add(cChr)
      Next
      Return lst
    End Get
  End Property
  Public ReadOnly Property Notes As clsNotes
    Get
      Return cNotes
    End Get
  End Property
  Public ReadOnly Property NotesAsList As List(Of clsNote)
    Get
      Dim lst As New List(Of clsNote)
      For Each cN As clsNote In cNotes
        lst.Add(cN)
      Next
      Return lst
    End Get
  End Property
  Public Property WordTargetStartDate As Date
    Get
      Return mvarWordTargetStartDate
    End Get
    Set(value As Date)
      mvarWordTargetStartDate = value
    End Set
  End Property
  Public Property LastViewedScID As Integer
    Get
      Return mvarLastViewedScID
    End Get
    Set(value As Integer)
      mvarLastViewedScID = value
    End Set
  End Property

  ''' <summary>
  ''' Autosave timer from System.Timers, so Elapsed runs on a pool thread. The constructor sets it
  ''' to 30 seconds; SaveProject stops it during a write and restarts it afterwards.
  ''' </summary>
  Private WithEvents SaveTimer As New Timers.Timer
  Public Event Progress(ByVal ProgressString As String)
  Public Event DidSomething(Update As IProjectUpdate)
  Public Event DoEdit(ByVal EditedWhat As eRecord, ID As Integer)
  Public Event ShowCharLocItemListEvent(ByVal DisplayList As eRecord)
  'LockStream to maintain a lock on a project file, e.g. to prevent autosave while a forum report is being prepared
  Friend LockStream As IO.Stream
  Public Event FinishedEditingEvent(ByVal EditingWhat As eRecord, ByVal ID As Integer)
  Public Event HideSplash()

  ''' <summary>
  ''' The record collections are declared WithEvents so that Record_DidSomething can relay their
  ''' changes and cScenes_LoadingNum and cScenes_SavingNum can report progress.
  ''' </summary>
  Friend WithEvents cChapters As New clsChapters
  Friend WithEvents cLocations As New clsLocations
  Friend WithEvents cItems As New clsItems
  Friend WithEvents cChars As New clsCharacters
  Friend WithEvents cNotes As New clsNotes
  Friend WithEvents cScenes As New clsScenes
  ''' <summary>
  ''' Presets are stored under the PROJECTEXPS tag. cExports wraps them for callers that use the
  ''' older export type.
  ''' </summary>
  Public cPresets As New clsBaseKeyDB(Of clsPreset)("PROJECTEXPS")
  Public cFields As New clsFields
  Public cVars As New clsVars

  ''' <summary>
  ''' The presets (cPresets) under their older type, clsExport.
  ''' </summary>
  Public ReadOnly Property cExports As clsExports
    Get
      ' A new wrapper is built on each read; nothing is cached between calls.
      Return New clsExports(cPresets)
    End Get
  End Property
  ''' <summary>
  ''' Second key/value store alongside cFields, filled from the A_VALS block. It holds GUID and the
  ''' LaTeX style and page-size settings.
  ''' </summary>
  Public cValues As New clsValues
  'Include these three simply to track XML open and close tags for migration
  Public cEbookRecipes As New clsBaseKeyDB(Of clsEbookRecipe_Obsolete)("EbookRecipes")
  Public cLatexRecipes As New clsBaseKeyDB(Of clsLatexRecipe)("LatexRecipes")
  Public cEpubRecipes As New clsBaseKeyDB(Of clsEpubRecipe)("EpubRecipes")


  Public CurrentEditorTab As Integer = -1
  Private mvarTitle As String = ""
  Private mvarAuthorName As String = ""
  Private mvarBio As String = ""
  Private mvarDesc As String = ""
  Private mvarWordTargetStartDate As Date
  Private mvarWordTargetEndDate As Date
  Private mvarWordTarget As Integer
  Private mvarWordCountStart As Integer
  Private mvarEndFrontMatterChID As Integer
  Private mvarEndMiddleChID As Integer
  Private mvarEndBeginningChID As Integer
  Private mvarLatexSingleQuotes As Boolean
  Private mvarLatexSuppressChapterTitles As Boolean
  Private mvarLatexSceneDivider As String = ""
  Private mvarHtmlSceneDivider As String = ""
  Private mvarHTMLEncoding As String = ""
  Private mvarHTMLUnicode As Boolean
  ''' <summary>
  ''' The deadline arrays hold indexes 0 to 6, but only 1 to 5 are saved and loaded. An index
  ''' outside 0 to 6 is caught by the DeadlineDate and DeadlineStartDate properties.
  ''' </summary>
  Private mvarDeadlineDate(6) As Date
  Private mvarDeadlineStartDate(6) As Date
  ''' <summary>
  ''' Indexes 0 to 5 exist; only 1 to 4 are saved, as FieldTitle1 to FieldTitle4.
  ''' </summary>
  Private mvarFieldTitle(5) As String
  Private mvarPassword As String = ""
  Private mvarUsePassword As Boolean
  Private mvarLastViewedScID As Integer
  Private mvarMRUSpecificDate As Date
  Private mvarMRUSpecificTime As Date
  Private mvarWordLogs As New clsWordLogs

  ''' <summary>
  ''' Set by SaveProject while a critical write runs. A second critical save that arrives meanwhile
  ''' returns False instead of writing.
  ''' </summary>
  Private mvarSaving As Boolean
  Private mvarLoading As Boolean


  ''' <summary>
  ''' Reads the instructions file again on every access; nothing is cached.
  ''' </summary>
  Public ReadOnly Property MetadataInstructions As String
    Get
      Return cFile.ReadUnicodeForcedF(METADATAINSTR_FILE)
    End Get
  End Property
  Public ReadOnly Property MetadataBulkInstructions As String
    Get
      Return cFile.ReadUnicodeForcedF(METADATABULKPROMPT_FILE)
    End Get
  End Property

  ''' <summary>
  ''' Autosave starts as soon as a project object exists, even before a file is loaded. A tick does
  ''' nothing until a save token has been pushed.
  ''' </summary>
  Public Sub New()
    SaveTimer.Interval = 30000
    SaveTimer.Start()
  End Sub


  Public Property Title As String
    Get
      Return mvarTitle
    End Get
    Set(value As String)
      mvarTitle = value
    End Set
  End Property
  Public Property SeriesName As String
    Get
      Return cFields.Str("SeriesName", "")
    End Get
    Set(value As String)
      cFields.Str("SeriesName", "") = value
    End Set
  End Property
  Public Property BookShortCode As String
    Get
      Return cFields.Str("BookShortCode", "")
    End Get
    Set(value As String)
      cFields.Str("BookShortCode", "") = value
    End Set
  End Property
  Public Property SeriesIndex As String
    Get
      Return cFields.Str("SeriesIndex", "")
    End Get
    Set(value As String)
      cFields.Str("SeriesIndex", "") = value
    End Set
  End Property
  Public Property AuthorName As String
    Get
      Return mvarAuthorName
    End Get
    Set(value As String)
      mvarAuthorName = value
    End Set
  End Property
  Public Property DescText As String
    Get
      Return mvarDesc
    End Get
    Set(value As String)
      mvarDesc = value
    End Set
  End Property
  Public Property AuthorBio As String
    Get
      Return mvarBio
    End Get
    Set(value As String)
      mvarBio = value
    End Set
  End Property


  ''' <summary>
  ''' Raw legacy value as read from the file. EndFrontMatterChID moves it into cFields on its first
  ''' read.
  ''' </summary>
  Public Property OLDEndFrontmatterChID() As Integer
    Get
      Return mvarEndFrontMatterChID
    End Get
    Set(value As Integer)
      mvarEndFrontMatterChID = value
    End Set
  End Property
  ''' <summary>
  ''' One-time migration on read. A positive legacy value from an older file is copied into cFields
  ''' and the legacy field is zeroed, so it moves only once. Example: a file with EndFrontMatterChID
  ''' 5 in its project block returns 5 here, and after that DataAsXML writes 0 for the legacy
  ''' element.
  ''' </summary>
  Public Property EndFrontMatterChID() As Integer
    Get
      If mvarEndFrontMatterChID > 0 Then
        cFields.Int("EndFrontMatterChID", 0) = mvarEndFrontMatterChID
        mvarEndFrontMatterChID = 0
      End If
      Return cFields.Int("EndFrontMatterChID", 0)
    End Get
    Set(value As Integer)
      cFields.Int("EndFrontMatterChID", 0) = value
    End Set
  End Property
  Public Property StartNovelChID As Integer
    Get
      Return cFields.Int("StartNovelChID", 0)
    End Get
    Set(value As Integer)
      cFields.Int("StartNovelChID", 0) = value
    End Set
  End Property
  ''' <summary>
  ''' Same one-time migration, taking the legacy EndBeginningChID value as the start of the middle
  ''' section.
  ''' </summary>
  Public Property StartMiddleChID() As Integer
    Get
      If mvarEndBeginningChID > 0 Then
        cFields.Int("StartMiddleChID", 0) = mvarEndBeginningChID
        mvarEndBeginningChID = 0
      End If
      Return cFields.Int("StartMiddleChID", 0)
    End Get
    Set(value As Integer)
      cFields.Int("StartMiddleChID", 0) = value
    End Set
  End Property
  ''' <summary>
  ''' Same one-time migration, taking the legacy EndMiddleChID value as the start of the end
  ''' section.
  ''' </summary>
  Public Property StartEndChID() As Integer
    Get
      If mvarEndMiddleChID > 0 Then
        cFields.Int("StartEndChID", 0) = mvarEndMiddleChID
        mvarEndMiddleChID = 0
      End If
      Return cFields.Int("StartEndChID", 0)
    End Get
    Set(value As Integer)
      cFields.Int("StartEndChID", 0) = value
    End Set
  End Property
  Public Property StartBackmatterChID As Integer
    Get
      Return cFields.Int("StartBackmatterChID", 0)
    End Get
    Set(value As Integer)
      cFields.Int("StartBackmatterChID", 0) = value
    End Set
  End Property


  Public Property UsePassword() As Boolean
    Get
      Return mvarUsePassword
    End Get
    Set(value As Boolean)
      mvarUsePassword = value
    End Set
  End Property
  Public Property LatexSingleQuotes() As Boolean
    Get
      Return mvarLatexSingleQuotes
    End Get
    Set(value As Boolean)
      mvarLatexSingleQuotes = value
    End Set
  End Property
  Public Property LatexSuppressChapterTitles() As Boolean
    Get
      Return mvarLatexSuppressChapterTitles
    End Get
    Set(value As Boolean)
      mvarLatexSuppressChapterTitles = value
    End Set
  End Property
  Public Property LatexSuppressEarlyPageNums() As Boolean
    Get
      Return cFields.Bool("LatexSuppressEarlyPageNums", False)
    End Get
    Set(value As Boolean)
      cFields.Bool("LatexSuppressEarlyPageNums", False) = value
    End Set
  End Property
  Public Property LatexSuppressAuthorAndTitle() As Boolean
    Get
      Return cFields.Bool("LatexSuppressAuthorAndTitle", False)
    End Get
    Set(value As Boolean)
      cFields.Bool("LatexSuppressAuthorAndTitle", False) = value
    End Set
  End Property
  Public Property LatexStyleOverride() As String
    Get
      Return cValues.Value("LatexStyleOverride")
    End Get
    Set(value As String)
      cValues.Value("LatexStyleOverride") = value
    End Set
  End Property
  Public Property LatexPageSizeFile() As String
    Get
      Return cValues.Value("LatexPageSizeFile")
    End Get
    Set(value As String)
      cValues.Value("LatexPageSizeFile") = value
    End Set
  End Property
  Public Property LatexSceneDivider() As String
    Get
      Return mvarLatexSceneDivider
    End Get
    Set(value As String)
      mvarLatexSceneDivider = value
    End Set
  End Property
  Public Sub AddLatexDivider(Divider As String)
    cFields.AddToCollection("LatexDiv", Divider)
  End Sub
  Public Function ReadAllLatexDividers() As List(Of String)
    Dim ls As New List(Of String)
    For Each strDiv As String In cFields.Collection("LatexDiv")
      ls.Add(strDiv)
    Next
    Return ls
  End Function
  Public Sub AddHTMLDivider(Divider As String)
    cFields.AddToCollection("HTMLDiv", Divider)
  End Sub
  Public Function ReadAllHtmlDividers() As List(Of String)
    Dim ls As New List(Of String)
    For Each strDiv As String In cFields.Collection("HTMLDiv")
      ls.Add(strDiv)
    Next
    Return ls
  End Function

  Public Property HtmlSceneDivider() As String
    Get
      Return mvarHtmlSceneDivider
    End Get
    Set(value As String)
      mvarHtmlSceneDivider = value
    End Set
  End Property
  ''' <summary>
  ''' The "* * *" default applies only while the key is absent. Once the key is set, even to an
  ''' empty string, the stored value is returned.
  ''' </summary>
  Public Property RTFSceneDivider() As String
    Get
      If cFields.Contains("RTFSceneDivider") Then
        Return cFields.Str("RTFSceneDivider", "")
      Else
        Return "* * *"
      End If
    End Get
    Set(value As String)
      cFields.Str("RTFSceneDivider", "") = value
    End Set
  End Property
  Public Property DocxSceneDivider() As String
    Get
      If cFields.Contains("DocxSceneDivider") Then
        Return cFields.Str("DocxSceneDivider", "")
      Else
        Return "* * *"
      End If
    End Get
    Set(value As String)
      cFields.Str("DocxSceneDivider", "") = value
    End Set
  End Property
  Public Property HtmlEncoding() As String
    Get
      Return mvarHTMLEncoding
    End Get
    Set(value As String)
      mvarHTMLEncoding = value
    End Set
  End Property
  Public Property HtmlUnicode() As Boolean
    Get
      Return mvarHTMLUnicode
    End Get
    Set(value As Boolean)
      mvarHTMLUnicode = value
    End Set
  End Property

  Public Property WordTargetEndDate() As Date
    Get
      Return mvarWordTargetEndDate
    End Get
    Set(ByVal Value As Date)
      mvarWordTargetEndDate = Value
    End Set
  End Property

  Public Property WordTarget() As Integer
    Get
      Return mvarWordTarget
    End Get
    Set(ByVal Value As Integer)
      mvarWordTarget = Value
    End Set
  End Property

  Public Property WordCountStart() As Integer
    Get
      Return mvarWordCountStart
    End Get
    Set(ByVal Value As Integer)
      mvarWordCountStart = Value
    End Set
  End Property

  Public Property MRUSpecificDate As Date
    Get
      Return mvarMRUSpecificDate
    End Get
    Set(value As Date)
      mvarMRUSpecificDate = value
    End Set
  End Property
  Public Property MRUSpecificTime As Date
    Get
      Return mvarMRUSpecificTime
    End Get
    Set(value As Date)
      mvarMRUSpecificTime = value
    End Set
  End Property
  ''' <summary>
  ''' Out-of-range indexes do not throw. Reading one returns today's date and writing one is
  ''' ignored; DeadlineStartDate behaves the same way.
  ''' </summary>
  Public Property DeadlineDate(ByVal Index As Integer) As Date
    Get
      Try
        Return mvarDeadlineDate(Index)
      Catch ex As Exception
        Return Date.Now.Date
      End Try
    End Get
    Set(ByVal Value As Date)
      Try
        mvarDeadlineDate(Index) = Value
      Catch
        'Do nothing
      End Try
    End Set
  End Property
  Public Property DeadlineStartDate(ByVal Index As Integer) As Date
    Get
      Try
        Return mvarDeadlineStartDate(Index)
      Catch ex As Exception
        Return Date.Now.Date
      End Try
    End Get
    Set(ByVal Value As Date)
      Try
        mvarDeadlineStartDate(Index) = Value
      Catch
        'Do nothing
      End Try
    End Set
  End Property
  ''' <summary>
  ''' An empty stored title falls back to the translated default from FieldDefault. Any exception,
  ''' such as one from an index outside 0 to 5, gives "Undefined".
  ''' </summary>
  Public Property FieldTitle(ByVal Index As Integer) As String
    Get
      Dim strTmp As String
      Try
        strTmp = mvarFieldTitle(Index)
        If strTmp = "" Then strTmp = cLang.GetTranslation(FieldDefault(Index))
        Return strTmp
      Catch ex As Exception
        Return "Undefined"
      End Try
    End Get
    Set(ByVal Value As String)
      Try
        mvarFieldTitle(Index) = Value
      Catch
        'Do nothing
      End Try
    End Set
  End Property
  Public Property MobiEpubEnabled As Boolean
    Get
      Return cFields.Bool("MobiEpubEnabled", False)
    End Get
    Set(value As Boolean)
      cFields.Bool("MobiEpubEnabled", False) = value
    End Set
  End Property
  ''' <summary>
  ''' Stored under the ExporterName key rather than under the property's own name.
  ''' </summary>
  Public Property MRUEbookRecipe As String
    Get
      Return cFields.Field("ExporterName", "")
    End Get
    Set(value As String)
      cFields.Field("ExporterName", "") = value
    End Set
  End Property
  Public Property Password() As String
    Get
      Return mvarPassword
    End Get
    Set(ByVal Value As String)
      mvarPassword = Value
    End Set
  End Property
  ''' <summary>
  ''' Sums ChapterWordcount over every chapter with unused content excluded; WordcountWithUnused
  ''' passes True to include it.
  ''' </summary>
  Public Function Wordcount() As Integer
    Dim cCh As clsChapter
    Dim intWC As Integer = 0

    For Each cCh In cChapters
      intWC += ChapterWordcount(Me, cCh.ID, False)
    Next
    Return intWC
  End Function
  Public Function WordcountWithUnused() As Integer
    Dim cCh As clsChapter
    Dim intWC As Integer = 0

    For Each cCh In cChapters
      intWC += ChapterWordcount(Me, cCh.ID, True)
    Next
    Return intWC
  End Function
  Public Sub PruneWordLogs(MaxCount As Integer)
    mvarWordLogs.PruneWordLogs(MaxCount)
  End Sub
  ''' <summary>
  ''' Moves a scene one place up in manuscript order. Inside a chapter it is removed and reinserted
  ''' before its predecessor, so [4,7,9] with 9 moved up becomes [4,9,7]. The first scene of a
  ''' chapter goes to the bottom of the previous chapter, and the first scene of the first chapter
  ''' wraps round to the bottom of the last chapter. With only one chapter a top scene stays where
  ''' it is, and a scene its owner does not list (index -1) is left alone.
  ''' </summary>
  Public Sub MoveSceneUp(ScID As Integer)
    Dim blnAtTop As Boolean = False

    'Check if this is the first scene in the first chapter
    Dim cScene As clsScene = SceneByID(ScID)
    Dim cChapter As clsChapter = ChapterThatOwns(ScID)
    Dim intChID As Integer = cChapter.ID
    Dim intSceneIdx As Integer = cChapter.SceneIndex(ScID)
    Dim intChapterIdx As Integer = ChapterIndex(intChID)

    If intChapterIdx = 1 Then blnAtTop = True

    If intSceneIdx <> -1 Then
      If intSceneIdx = 1 Then
        'If we are at the top already
        If ChapterCount > 1 Then
          If blnAtTop Then
            'Move scene to bottom of last chapter
            Dim intLastChID As Integer

            intLastChID = ChapterByIndex(ChapterCount).ID
            cScene.BelongsToChID = intLastChID
            RemoveSceneFromChapterSKIPTRASH(Me, cChapter, ScID, False)
            cScene.BelongsToChID = intLastChID
            AddSceneToChapter(Me, ChapterByID(intLastChID), ScID)
          Else
            'Move the scene to the bottom of the previous chapter
            RemoveSceneFromChapterSKIPTRASH(Me, cChapter, ScID, False)
            AddSceneToChapter(Me, ChapterByIndex(intChapterIdx - 1), ScID)
            cScene.BelongsToChID = ChapterByIndex(intChapterIdx - 1).ID
          End If
        End If
      Else
        'Move it up a slot
        Dim intSceneID As Integer = cChapter(intSceneIdx - 1)
        RemoveSceneFromChapterSKIPTRASH(Me, cChapter, ScID, False)
        InsertSceneBeforeID(Me, cChapter, ScID, intSceneID)
      End If
    End If
  End Sub
  ''' <summary>
  ''' Mirror of MoveSceneUp. Inside a chapter the scene is reinserted after its successor, so
  ''' [4,7,9] with 4 moved down becomes [7,4,9]. The last scene of a chapter goes to the top of the
  ''' next chapter, and the last scene of the last chapter wraps round to the top of the first.
  ''' </summary>
  Public Sub MoveSceneDown(ScID As Integer)
    Dim blnAtBottom As Boolean = False

    'Check if this is the last scene in the last chapter
    Dim cScene As clsScene = SceneByID(ScID)
    Dim cChapter As clsChapter = ChapterThatOwns(ScID)
    Dim intChID As Integer = cChapter.ID
    Dim intSceneIdx As Integer = cChapter.SceneIndex(ScID)
    Dim intChapterIdx As Integer = ChapterIndex(intChID)

    If intChapterIdx = ChapterCount Then blnAtBottom = True

    If intSceneIdx <> -1 Then
      If intSceneIdx = cChapter.SceneCount Then
        'If we are at the bottom already
        If ChapterCount > 1 Then
          If blnAtBottom Then
            'Move scene to top of first chapter
            Dim intLastChID As Integer

            intLastChID = ChapterByIndex(1).ID
            cScene.BelongsToChID = intLastChID
            RemoveSceneFromChapterSKIPTRASH(Me, cChapter, ScID, False)
            cScene.BelongsToChID = intLastChID
            InsertSceneIDBeforeIndex(Me, ChapterByID(intLastChID), ScID, 1)
          Else
            'Move the scene to the top of the next chapter
            RemoveSceneFromChapterSKIPTRASH(Me, cChapter, ScID, False)
            InsertSceneIDBeforeIndex(Me, ChapterByIndex(intChapterIdx + 1), ScID, 1)
            cScene.BelongsToChID = ChapterByIndex(intChapterIdx + 1).ID
          End If
        End If
      Else
        'Move it down a slot
        Dim intSceneID As Integer = cChapter(intSceneIdx + 1)
        RemoveSceneFromChapterSKIPTRASH(Me, cChapter, ScID, False)
        AppendSceneAfterID(Me, cChapter, ScID, intSceneID)
      End If
    End If
  End Sub
  ''' <summary>
  ''' Returns the 1-based position of the chapter in chapter order, or -1 if no chapter has that ID.
  ''' </summary>
  Public Function ChapterIndex(ChID As Integer) As Integer
    Dim intChNum As Integer = -1

    For I = 1 To ChapterCount
      If ChapterByIndex(I).ID = ChID Then
        intChNum = I
        Exit For
      End If
    Next
    Return intChNum
  End Function
  ''' <summary>
  ''' Filters first, then orders. IDs of zero or less are dropped, as are unused chapters unless
  ''' WithUnused is set. The survivors are then emitted by walking the chapter list, so the output
  ''' follows manuscript order whatever order the input had, and each chapter appears at most once.
  ''' </summary>
  Public Function SelectedChapterIDsInOrder(ChidList As clsCollection(Of Integer), Optional WithUnused As Boolean = False) As clsCollection(Of Integer)
    Dim colNotUnused As clsCollection(Of Integer)
    Dim colOrdered As clsCollection(Of Integer)
    Dim cChapter As clsChapter
    Try
      colNotUnused = New clsCollection(Of Integer)
      colOrdered = New clsCollection(Of Integer)

      For Each ID As Integer In ChidList
        If ID > 0 AndAlso (WithUnused Or Not ChapterByID(ID).Unused) Then colNotUnused.Add(ID, ID.ToString, Nothing, Nothing)
      Next
      For I = Chapters.FirstIndex To Chapters.LastIndex
        cChapter = Chapters.ByIndex(I)
        If colNotUnused.ContainsID(cChapter.ID) Then colOrdered.Add(cChapter.ID, cChapter.ID.ToString, Nothing, Nothing)
      Next

      Return colOrdered

    Catch ex As Exception
      Throw
    End Try
  End Function
  ''' <summary>
  ''' Parses a semicolon list with empty entries skipped, so "3;;5;" yields 3 and 5. A non-numeric
  ''' entry makes CInt throw, and that exception is passed on.
  ''' </summary>
  Public Function SelectedChapterIDsInOrder(ChIDs As String, WithUnused As Boolean) As clsCollection(Of Integer)
    Try
      Dim strIDs As String() = ChIDs.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
      Dim cChidList As New clsCollection(Of Integer)
      For Each s In strIDs
        cChidList.Add(CInt(s), "", Nothing, Nothing)
      Next
      Return SelectedChapterIDsInOrder(cChidList, WithUnused)
    Catch ex As Exception
      Throw
    End Try
  End Function

  ''' <summary>
  ''' String-in, string-out form used for chapter sets and for legacy preset ID lists. Unused
  ''' chapters are always dropped here.
  ''' </summary>
  Public Function SelectedChapterIDsInOrder(ChIDs As String) As String
    Try
      Dim strIDs As String() = ChIDs.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
      Dim cChidList As New clsCollection(Of Integer)
      Dim colSorted As clsCollection(Of Integer)
      For Each s In strIDs
        cChidList.Add(CInt(s), "", Nothing, Nothing)
      Next
      colSorted = SelectedChapterIDsInOrder(cChidList, False)
      Return cText.CollectionToDelimitedString(colSorted, ";")
    Catch ex As Exception
      Throw
    End Try
  End Function
  Public ReadOnly Property ChapterCount() As Integer
    Get
      Return cChapters.Count
    End Get
  End Property
  Public ReadOnly Property SceneCount() As Integer
    Get
      Return cScenes.Count
    End Get
  End Property
  ''' <summary>
  ''' Counts scenes that are not unused and whose owning chapter is a regular chapter. The property
  ''' name itself serves as the running total.
  ''' </summary>
  Public ReadOnly Property UsedSceneCount As Integer
    Get
      UsedSceneCount = 0
      For intSc As Integer = Scenes.FirstIndex To Scenes.LastIndex
        With Scenes.ByIndex(intSc)
          If Not (.Unused) Then
            If ChapterThatOwns(.ID).RegularChapter Then
              UsedSceneCount += 1
            End If
          End If
        End With
      Next
      Return UsedSceneCount
    End Get
  End Property
  Public ReadOnly Property LocationCount() As Integer
    Get
      Return cLocations.Count
    End Get
  End Property

  Public ReadOnly Property ItemCount() As Integer
    Get
      Return cItems.Count
    End Get
  End Property

  Public ReadOnly Property NoteCount As Integer
    Get
      Return cNotes.Count
    End Get
  End Property
  Public ReadOnly Property ChapterByIndex(ByVal Index As Integer) As clsChapter
    Get
      Return cChapters.ChapterByIndex(Index)
    End Get
  End Property
  Public ReadOnly Property ChapterByID(ByVal ID As Integer) As clsChapter
    Get
      Return cChapters.ChapterByID(ID)
    End Get
  End Property
  Public ReadOnly Property LocationByIndex(ByVal Index As Integer) As clsLocation
    Get
      Return cLocations.ByIndex(Index)
    End Get
  End Property
  Public ReadOnly Property LocationByID(ByVal ID As Integer) As clsLocation
    Get
      Return cLocations.ByID(ID)
    End Get
  End Property
  Public ReadOnly Property ItemByIndex(ByVal Index As Integer) As clsItem
    Get
      Return cItems.ByIndex(Index)
    End Get
  End Property

  Public ReadOnly Property ItemByID(ByVal ID As Integer) As clsItem
    Get
      Return cItems.ByID(ID)
    End Get
  End Property
  Friend ReadOnly Property SceneByIndex(ByVal Index As Integer) As clsScene
    Get
      Return cScenes.SceneByIndex(Index)
    End Get
  End Property
  Public ReadOnly Property SceneByID(ByVal ID As Integer) As clsScene
    Get
      Return cScenes.SceneByID(ID)
    End Get
  End Property
  ''' <summary>
  ''' IDX is the 1-based position in the chapter's scene list; the chapter's default property turns
  ''' it into a scene ID.
  ''' </summary>
  Public Function SceneByChIDAndIndex(ChID As Integer, IDX As Integer) As clsScene
    Return SceneByID(ChapterByID(ChID)(IDX))
  End Function
  Public ReadOnly Property NoteByID(ByVal ID As Integer) As clsNote
    Get
      Return cNotes.ByID(ID)
    End Get
  End Property
  ''' <summary>
  ''' IDs of zero or less give a new placeholder character titled "N/A" that is not part of the
  ''' project, so callers can show a name without a null check.
  ''' </summary>
  Public ReadOnly Property CharByID(ByVal ID As Integer) As clsCharacter
    Get
      If ID <= 0 Then
        Dim cNullCh As New clsCharacter
        cNullCh.Title = "N/A"
        Return cNullCh
      Else
        Return cChars.CharByID(ID)
      End If
    End Get
  End Property

  Public ReadOnly Property CharCount() As Integer
    Get
      Dim intCount As Integer
      intCount = cChars.Count
      Return intCount
    End Get
  End Property

  Public ReadOnly Property CharByIndex(ByVal Index As Integer) As clsCharacter
    Get
      Dim Ch As clsCharacter
      Ch = cChars.CharByIndex(Index)
      Return Ch
    End Get
  End Property
  Public ReadOnly Property IsEmpty() As Boolean
    Get
      If mvarXMLFileWithPath = "" Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property
  Public Property FileWithPath As String
    Get
      Return mvarXMLFileWithPath
    End Get
    Set(value As String)
      mvarXMLFileWithPath = value
    End Set
  End Property
  Public Property MRULatexRecipe As String
    Get
      Return cFields.Str("CurrentLatexExporter", "")
    End Get
    Set(value As String)
      cFields.Str("CurrentLatexExporter", "") = value

    End Set
  End Property

  ''' <summary>
  ''' Soft delete. The scene is marked unused, its owner ID is pointed at the trash chapter (which
  ''' TrashChapter creates on demand), and it is moved from its chapter's list into the trash list.
  ''' A scene already in the trash is left as it is.
  ''' </summary>
  Private Sub MoveSceneToTrash(ScID As Integer)
    'Actually move scene to the trash

    Dim cSc As clsScene = SceneByID(ScID)
    Dim cChapter As clsChapter = ChapterThatOwns(ScID)

    'If cChapter is already trash, never mind.
    If cChapter.ID <> TrashID() Then
      cSc.BelongsToChID = TrashChapter.ID
      cSc.Unused = True
      RemoveSceneFromChapterSKIPTRASH(Me, cChapter, ScID, False)
      AddSceneToChapter(Me, TrashChapter, ScID)
    End If
  End Sub

  ''' <summary>
  ''' Linear scan for the chapter flagged IsTrash; returns -1 when there is none.
  ''' </summary>
  Private Function TrashID() As Integer
    Dim cCh As clsChapter

    For I = cChapters.FirstIndex To cChapters.LastIndex
      cCh = cChapters.ByIndex(I)
      If cCh.IsTrash Then
        Return cCh.ID
      End If
    Next
    Return -1
  End Function

  ''' <summary>
  ''' Returns the trash chapter, creating it first if it is missing. The new chapter is marked
  ''' unused and given sort order 10000, so it sorts after chapters with lower sort orders.
  ''' </summary>
  Public Function TrashChapter() As clsChapter
    If TrashID() = -1 Then
      'Create trash
      Dim cCh As New clsChapter
      cCh.IsTrash = True
      cCh.Unused = True
      cCh.Title = "Trash"
      cCh.DescText = "This chapter was created automatically to hold deleted scenes."
      cCh.SortOrder = 10000
      If cChapters.AddChapter(cCh) Then
        RaiseAdded(eRecord.eChapter, cCh.ID)
      End If
    End If

    Return ChapterByID(TrashID())
  End Function
  ''' <summary>
  ''' Removes only the chapter record; the scenes listed in it are neither moved nor deleted.
  ''' </summary>
  Public Sub RemoveChapterOnlyByID(ID As Integer)
    cChapters.RemoveChapterByID(ID)
    RaiseEvent DidSomething(New ProjectUpdateRemoved(eRecord.eChapter, ID))
  End Sub
  ''' <summary>
  ''' Walks the scenes from last to first, so each removal does not shift the indexes still to be
  ''' visited. Scenes of a normal chapter go to the trash; when the trash chapter itself is deleted,
  ''' its scenes are removed from it. Errors are logged, and the chapter is removed regardless.
  ''' </summary>
  Public Sub DeleteChapterANDScenesByID(ChapterID As Integer)
    Dim cCh As clsChapter = cChapters.ChapterByID(ChapterID)
    Dim I As Integer
    Dim intScID As Integer


    Try
      For I = cCh.SceneCount To 1 Step -1
        intScID = cCh(I)
        If ChapterID <> TrashID() Then
          MoveSceneToTrash(intScID)
        Else
          RemoveSceneFromChapterSKIPTRASH(Me, cCh, intScID, True)
        End If
      Next
    Catch ex As Exception
      cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
    End Try

    cChapters.RemoveChapterByID(ChapterID)
    RaiseEvent DidSomething(New ProjectUpdateRemoved(eRecord.eChapter, ChapterID))
  End Sub

  ''' <summary>
  ''' Returns the preset whose key was last stored by SetLastUsedPreset. It returns Nothing if none
  ''' was stored or if that preset no longer exists.
  ''' </summary>
  Public Function MRUPreset() As clsPreset
    Dim strLastUsed As String = cFields.Str("LastUsedPreset", "")
    cLog.Add("Reading MRU preset as " & strLastUsed)
    If cPresets.Contains(strLastUsed) Then
      Return cPresets.ByKey(strLastUsed)
    Else
      Return Nothing
    End If
  End Function
  Public Sub SetLastUsedPreset(PresetKey As String)
    cLog.Add("Saved MRU preset as " & PresetKey)
    cFields.Str("LastUsedPreset", "") = PresetKey
  End Sub
  ''' <summary>
  ''' Character links are removed from every scene first, so no scene is left pointing at a missing
  ''' ID; then the record is removed and the change announced. Any error is logged, not thrown.
  ''' </summary>
  Public Sub DeleteCharByID(ByVal ID As Integer)
    Dim intSc As Integer
    Try
      For intSc = 1 To SceneCount
        SceneByIndex(intSc).RemoveCharByID(ID)
      Next
      cChars.RemoveCharByID(ID)
      RaiseEvent DidSomething(New ProjectUpdateRemoved(eRecord.eCharacter, ID))
    Catch ex As Exception
      cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
    End Try
  End Sub


  ''' <summary>
  ''' Two-stage delete. A scene outside the trash is moved into it; deleting it again from the trash
  ''' removes it from the scene collection and from the trash list for good. Both paths announce the
  ''' removal.
  ''' </summary>
  Public Sub DeleteSceneByID(ByVal ScID As Integer)
    Try
      'If deleting from the trash chapter, pull it out from everywhere
      If SceneByID(ScID).BelongsToChID = TrashID() Then
        Scenes.RemoveSceneByID(ScID)
        RemoveSceneFromChapterSKIPTRASH(Me, TrashChapter, ScID, False)
      Else
        MoveSceneToTrash(ScID)
      End If
      RaiseEvent DidSomething(New ProjectUpdateRemoved(eRecord.eScene, ScID))
    Catch ex As Exception
      cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
    End Try
  End Sub


  ''' <summary>
  ''' Same pattern as DeleteCharByID, for locations: unlink from every scene, remove the record,
  ''' then announce.
  ''' </summary>
  Public Sub DeleteLocationByID(ByVal ID As Integer)
    Dim intSc As Integer
    Try
      For intSc = 1 To SceneCount
        SceneByIndex(intSc).RemoveLocationByID(ID)
      Next
      cLocations.RemoveLocationByID(ID)
      RaiseEvent DidSomething(New ProjectUpdateRemoved(eRecord.eLocation, ID))
    Catch ex As Exception
      cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
    End Try
  End Sub


  ''' <summary>
  ''' Same pattern again, for items.
  ''' </summary>
  Public Sub DeleteItemByID(ByVal ID As Integer)

    Dim intSc As Integer

    Try

      For intSc = 1 To SceneCount
        SceneByIndex(intSc).RemoveItemByID(ID)
      Next

      cItems.RemoveByID(ID)
      RaiseEvent DidSomething(New ProjectUpdateRemoved(eRecord.eItem, ID))
    Catch ex As Exception
      cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
    End Try

  End Sub

  ''' <summary>
  ''' Unlike the other deletes, this raises nothing itself; any event comes from cNotes through
  ''' Record_DidSomething.
  ''' </summary>
  Public Sub DeleteNoteByID(ByVal ID As Integer)
    cNotes.RemoveNoteByID(ID)
  End Sub

  Public Function ProjectPath() As String
    Return cFile.PathOnly(mvarXMLFileWithPath)
  End Function

  ''' <summary>
  ''' Default export folder, named Export under the project folder; MakeSubFolders creates it.
  ''' </summary>
  Public ReadOnly Property ExportFolder As String
    Get
      Return IO.Path.Combine(cFile.PathOnly(mvarXMLFileWithPath), "Export")
    End Get
  End Property
  ''' <summary>
  ''' Loads records from a file without recording its path, locking it or running ProjectIsSane. An
  ''' empty file returns False. ExtractEntireProjectFromXML clears the current project first.
  ''' </summary>
  Public Function StealthLoadProject(Filename As String) As Boolean
    Dim strXML As String
    Dim blnOK As Boolean

    strXML = cFile.ReadUnicodeForcedF(Filename)
    If strXML.Length > 0 Then
      blnOK = ExtractEntireProjectFromXML("", strXML)
    Else
      blnOK = False
    End If
    Return blnOK
  End Function

  ''' <summary>
  ''' Clears the records but keeps FileWithPath and the lock, then extracts. It either returns True
  ''' or throws: a failed extraction and a failed sanity check both raise an exception, after
  ''' logging it.
  ''' </summary>
  Public Function LoadProjectFromXML(strProjectPath As String, XMLData As String) As Boolean

    Dim blnCreatedOK As Boolean
    LoadProjectFromXML = True
    Try
      Clear(False, False)

      cLog.AddAction("Extracting project from xml")

      blnCreatedOK = ExtractEntireProjectFromXML(strProjectPath, XMLData)

      If blnCreatedOK Then
        RaiseEvent Progress("Loading Complete")
        ' The sanity check runs only after every section is loaded, because it cross-checks scene,
        ' character, location and item IDs against each other.
        If ProjectIsSane() = False Then
          Throw New System.Exception("Indexing error in project file. To avoid losing data, the project will not be loaded." & vbCrLf &
                     "See the log.txt file (tools - debug - view log) For details." & vbCrLf &
                     "Best recourse is to copy your project somewhere safe, then rename the " & vbCrLf &
                     "BAK file in your project folder and try opening that instead." & vbCrLf &
                     "You will also find archived copies of your project in the Autobackups folder.")
        End If
        If PlainTextMode Then
          cLog.AddDebug("Plain text editor mode activated")
        End If

      End If

      If blnCreatedOK = True Then
        cLog.AddAction("Project extracted")
      Else
        cLog.AddAction("Project extraction failed")
        Throw New System.Exception("Project extraction failed. See the log file for details (Tools - Debug - View Log File)")
      End If

    Catch ex As Exception
      cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
      Throw
    End Try
  End Function
  ''' <summary>
  ''' Throws unless the text contains the version 7 root tag. No file path is recorded.
  ''' </summary>
  Public Function CreateFromXML_V7(XMLData As String) As Boolean
    'Overload for the v7 XML project only
    Dim strXML As String
    strXML = XMLData
    If strXML.Contains(XMLOpenYW7Tag) Then

      Return ExtractEntireProjectFromXML("", strXML)
    Else
      Throw New Exception("ExtractEntireProjectFromXML(XMLData As String) can only be called with version 7 projects")
    End If
  End Function
  ''' <summary>
  ''' Rebuilds the whole project from file text. The PROJECT block is read first because
  ''' CreateFromXML sets mvarUsingYWVersion, which the scene loader receives. Chapters, scenes,
  ''' locations, characters and items are required: once one of them fails, blnOK skips every later
  ''' section. Notes, variables, presets and word logs only log their failures. Any exception is
  ''' logged and turned into False.
  ''' </summary>
  Public Function ExtractEntireProjectFromXML(strProjectPath As String, XMLData As String) As Boolean
    Dim blnOK As Boolean = True
    Dim strProjBlock As String = ""
    Dim cCh As clsChapter
    Clear(False, False)
    Try
      Dim writingProjectVersion As Integer
      ' Tests from the newest tag to the oldest, so text that contains several root tags is read
      ' as the newest version.
      If XMLData.Contains(XMLOpenYW7Tag) Then
        writingProjectVersion = 7
        cLog.Add("Version 7 project")
      ElseIf XMLData.Contains(XMLOpenYW6Tag) Then
        writingProjectVersion = 6
        cLog.Add("Version 6 project")
      ElseIf XMLData.Contains(XMLOpenYW5Tag) Then
        writingProjectVersion = 5
        cLog.Add("Version 5 project")
      Else
        Throw New System.Exception("Unrecognised Project. Only versions " & 5 & " to " & 7 & " are supported.")
      End If

      strProjBlock = cXML.ExtractWithTags(XMLData, "<PROJECT>", "</PROJECT>")

      If CreateFromXML(strProjBlock, writingProjectVersion) = False Then
        cLog.AddError("Load failed ... unable to extract project data from " & FileWithPath, Reflection.MethodBase.GetCurrentMethod)
        blnOK = False
      End If

      '**********************************
      'Chapters
      '**********************************
      If blnOK Then
        RaiseEvent Progress("Loading Chapters")
        strProjBlock = cXML.ExtractWithTags(XMLData, "<CHAPTERS>", "</CHAPTERS>")
        If Not cChapters.CreateFromXML(strProjBlock) Then
          cLog.AddAction("Load failed ... unable to extract chapter data from " & FileWithPath)
          blnOK = False
        End If
      End If
      '**********************************
      'SCENES
      '**********************************

      If blnOK Then
        RaiseEvent Progress("Loading Scenes")

        strProjBlock = cXML.ExtractWithTags(XMLData, "<SCENES>", "</SCENES>")
        ' mvarUsingYWVersion was set just before this by CreateFromXML. The project path is passed
        ' along with it, matching SaveScenesRTFV5, which writes version 5 scene files under that
        ' path.
        If cScenes.CreateFromXML(strProjBlock, mvarUsingYWVersion, strProjectPath) = False Then
          cLog.AddAction("Load failed ... unable to extract scene data / load scenes from " & FileWithPath)
          blnOK = False
        End If
      End If
      '**********************************
      'LOCATIONS
      '**********************************
      If blnOK Then

        RaiseEvent Progress("Loading Locations")

        strProjBlock = cXML.ExtractWithTags(XMLData, "<LOCATIONS>", "</LOCATIONS>")
        If Not cLocations.CreateFromXML(strProjBlock) Then
          cLog.AddAction("Load failed ... unable to extract location data from " & FileWithPath)
          blnOK = False
        End If
      End If
      '**********************************
      'CHARACTERS
      '**********************************
      If blnOK Then

        RaiseEvent Progress("Loading Characters")

        strProjBlock = cXML.ExtractWithTags(XMLData, "<CHARACTERS>", "</CHARACTERS>")
        If Not cChars.CreateFromXML(strProjBlock) Then
          cLog.AddAction("Load failed ... unable to extract character data from " & FileWithPath)
          blnOK = False
        End If
      End If
      '**********************************
      'Items
      '**********************************
      If blnOK Then
        RaiseEvent Progress("Loading Items")

        strProjBlock = cXML.ExtractWithTags(XMLData, "<ITEMS>", "</ITEMS>")
        If Not cItems.CreateFromXML(strProjBlock) Then
          cLog.AddAction("Load failed ... unable to extract items data from " & FileWithPath)
          blnOK = False
        End If
      End If
      '**********************************
      'NOTES
      '**********************************
      If blnOK Then
        RaiseEvent Progress("Loading Notes")

        strProjBlock = cXML.ExtractWithTags(XMLData, "<PROJECTNOTES>", "</PROJECTNOTES>")
        If Not cNotes.CreateFromXML(strProjBlock) Then
          cLog.AddAction("Unable to extract notes data from " & FileWithPath)
          'Don't trash the entire project over this.
        End If
      End If

      '**********************************
      'VARIABLES
      '**********************************
      If blnOK Then

        ' Throwaway instances supply the collection's open and close tags and the element name of
        ' a single variable, so those names are defined in one place.
        Dim TempCnt = New clsVars
        Dim TempProto = New clsVar


        RaiseEvent Progress("Loading Variables")

        strProjBlock = cXML.ExtractWithTags(XMLData, TempCnt.OpenTag, TempCnt.CloseTag)
        If Not cVars.CreateFromXML(strProjBlock, TempProto.ObjectName) Then
          cLog.AddAction("Unable to extract variables from " & FileWithPath)
          'Don't trash the entire project over this.
        End If
      End If
      '**********************************
      'Exports
      '**********************************
      If blnOK Then
        RaiseEvent Progress("Loading Custom Exports")

        strProjBlock = cXML.ExtractWithTags(XMLData, cPresets.OpenTag, cPresets.CloseTag)
        If Not cPresets.CreateFromXML(strProjBlock, (New clsPreset).ObjectName) Then
          cLog.AddAction("Unable to extract Custom Exports from " & FileWithPath)
          'Don't trash the entire project over this.
        End If
      End If
      '**********************************

      'WORDCOUNT LOG
      '**********************************
      If blnOK Then
        RaiseEvent Progress("Loading Wordcount Logs")

        strProjBlock = cXML.ExtractWithTags(XMLData, "<WCLog>", "</WCLog>")
        If Not mvarWordLogs.CreateFromXML(strProjBlock) Then
          cLog.AddAction("Unable to extract wordcount log data from " & FileWithPath)
          'Don't trash the entire project over this.
        End If
      End If

      '**********************************
      '  SANITY CHECKS
      ' Remove any chapter scene references to scenes
      ' that don't exist
      '**********************************

      If blnOK Then
        'Make sure all scenes think they belong to the chapters they are in
        For I = Chapters.FirstIndex To Chapters.LastIndex
          ' First pass trusts the chapter lists. A listed scene whose BelongsToChID disagrees is
          ' pointed back at the chapter that lists it. Scenes with ID 0 are lookups that found
          ' nothing, and they are skipped.
          cCh = Chapters.ByIndex(I)
          For intSc = 1 To cCh.SceneCount
            Dim cSc As clsScene = SceneByID(cCh(intSc))
            If cSc.ID > 0 Then 'a 0 has probably already been shouted about i.e. missing scene
              If cSc.BelongsToChID <> cCh.ID Then
                cLog.AddAction("Scene ID " & CStr(cSc.ID) & " says it belongs to chapter ID " &
                               CStr(cSc.BelongsToChID) & " but should be " & cCh.ID & ". Fixed")
                cSc.BelongsToChID = cCh.ID
              End If
            End If
          Next
        Next
        Dim cSc2 As clsScene
        ' Second pass trusts the scenes. A scene whose chapter exists but does not list it is
        ' appended to that chapter. A scene naming a missing chapter is moved into the trash,
        ' which is created if needed. Example: scene 12 claiming chapter 40, when no chapter 40
        ' exists, ends up at the end of the trash chapter.
        For I = Scenes.FirstIndex To Scenes.LastIndex
          cSc2 = Scenes.ByIndex(I)
          If Chapters.Contains(cSc2.BelongsToChID) Then
            cCh = ChapterThatOwns(cSc2.ID)
            If Not cCh.ContainsSceneID(cSc2.ID) Then
              cLog.AddAction("Scene ID " & CStr(cSc2.ID) & " says it belongs to chapter ID " &
                               CStr(cSc2.BelongsToChID) & " but the chapter doesn't know it. Fixed")
              cLog.AddAction("Title: " & cSc2.Title)
              AddSceneToChapter(Me, cCh, cSc2.ID)
            End If
          Else
            cLog.AddAction("Scene ID " & CStr(cSc2.ID) & " says it belongs to chapter ID " &
                           CStr(cSc2.BelongsToChID) & " but the chapter doesn't exist. Moved scene to trash.")
            cLog.AddAction("Title: " & cSc2.Title)
            cCh = TrashChapter()
            cSc2.BelongsToChID = cCh.ID
            AddSceneToChapter(Me, cCh, cSc2.ID)
          End If
        Next
      End If
      ' These run even when a section failed. LoadChapterSets needs the chapters in place to order
      ' set IDs, and PerformProjectUpgrades uses the presets and variables that were just loaded.
      UpdateAllTypes(Me)
      LoadChapterSets()
      PerformProjectUpgrades()

      Return (blnOK)
    Catch ex As Exception
      cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Upgrades older data after a load. Legacy chapter ID lists in presets are sorted into chapter
  ''' order and turned into named chapter sets, and the series name and index are copied from the
  ''' old variables while those fields are still empty.
  ''' </summary>
  Private Sub PerformProjectUpgrades()
    'Sort all chapter IDs in a project into chapter order
    For Each cP As clsPreset In cPresets
      Dim strIDs As String = cP.LEGACY_ChIDsSemiColonSeparated
      Dim sortedstrIDs As String = SelectedChapterIDsInOrder(strIDs)
      If sortedstrIDs <> strIDs Then
        cP.LEGACY_ChIDsSemiColonSeparated = sortedstrIDs
        cLog.AddAction("Sorted CHIds in preset " & cP.Name)
      End If
      MigratePresetChapterSet(cP)
    Next
    'pre77 a series was named in SeriesName and SeriesNum variables
    If SeriesName.Length = 0 Then
      ' The old variables hold RTF, so their text is converted to plain text before it is stored.
      SeriesName = cRTF.RtfToPlainText(cVars.ValueByName("SeriesName"), False)
    End If
    If SeriesIndex.Length = 0 Then
      SeriesIndex = cRTF.RtfToPlainText(cVars.ValueByName("SeriesNum"), False)
    End If
  End Sub
  ''' <summary>
  ''' Example: a preset named Kindle with legacy IDs "7;2" gets a set named "Kindle Chapters"
  ''' holding those IDs in chapter order, and its ChapterSetKey points at that set. If a set with
  ''' that name already exists, it is kept and the preset still points at it. Presets that already
  ''' have a key are left untouched.
  ''' </summary>
  Private Sub MigratePresetChapterSet(cPreset As clsPreset)
    If cPreset.ChapterSetKey = "" Then
      'Presets prior to 2.2 set LegacyChIDs only as semicolon separated list
      'Construct a temp chapter set from these IDs, give it the name specified, and store with the Preset key name

      If Not String.IsNullOrWhiteSpace(cPreset.LEGACY_ChIDsSemiColonSeparated) Then
        Dim strTempSetname As String
        Dim strTempIDs As String
        strTempSetname = cPreset.Name & " Chapters"
        strTempIDs = cPreset.LEGACY_ChIDsSemiColonSeparated
        strTempIDs = SelectedChapterIDsInOrder(strTempIDs)
        Dim tmpSet = New clsChIDSet(strTempSetname, strTempIDs)

        If Not colChapterSets.Contains(strTempSetname) Then
          colChapterSets.Add(tmpSet, strTempSetname, Nothing, Nothing)
        End If
        cPreset.ChapterSetKey = strTempSetname
      End If
    End If
  End Sub
  ''' <summary>
  ''' Returns whether a set with that title existed and was removed. The change reaches the file at
  ''' the next save.
  ''' </summary>
  Public Function DeleteChSet(ChapterSetTitle As String) As Boolean
    If colChapterSets.ContainsKey(ChapterSetTitle) Then
      colChapterSets.Remove(ChapterSetTitle)
      Return True
    Else
      Return False
    End If
  End Function

  ''' <summary>
  ''' Writes immediately. Exceptions are logged and give False, which is the default value of
  ''' blnResult, so callers never see them.
  ''' </summary>
  Public Function CriticalSave() As Boolean
    Dim blnResult As Boolean
    Try
      blnResult = Save(True)
    Catch ex As Exception
      cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
    End Try
    Return blnResult
  End Function

  ''' <summary>
  ''' Only queues a save: Save(False) pushes a token and returns True, and the timer does the actual
  ''' write. Exceptions are logged and give False.
  ''' </summary>
  Public Function RequestSave() As Boolean
    Dim blnResult As Boolean
    Try
      blnResult = Save(False)
    Catch ex As Exception
      cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
    End Try
    Return blnResult
  End Function

  ''' <summary>
  ''' Queues a save like RequestSave, but lets exceptions reach the caller.
  ''' </summary>
  Public Function QuickSave() As Boolean
    Dim blnResult As Boolean
    blnResult = Save(False)
    Return blnResult
  End Function

  ''' <summary>
  ''' Forces the file name to match the current version before writing. For example, Book.yw6 with
  ''' version 7 becomes Book.yw7; this code does not touch the file under the old name.
  ''' </summary>
  Private Function Save(ByVal CriticalSave As Boolean) As Boolean
    'Critical save has to wait if autosave in progress
    'Never critical on autosave

    Try
      If mvarXMLFileWithPath = "" Then Throw New System.Exception("Project file name cannot be empty in SaveProject")
      mvarXMLFileWithPath = cFile.FileWithoutExt(mvarXMLFileWithPath) & ProjectExtension()
      Return SaveProject(CriticalSave)
    Catch ex As Exception
      Throw
    End Try

  End Function

  ''' <summary>
  ''' Central write routine. A non-critical call only pushes a token onto SaveTokens and returns
  ''' True. A critical call refuses to start while another write is running, records how many tokens
  ''' were waiting, and stops the timer. It then refreshes the word log, backs up the current file,
  ''' checks that the folder is writable, and builds and writes the XML. Finally it drops the
  ''' recorded tokens and restarts the timer.
  ''' </summary>
  Private Function SaveProject(ByVal CriticalSave As Boolean) As Boolean

    'Critical save now always waits for existing save to complete
    'Therefore never skips a save
    'Therefore no longer return TRUE if save in progress, return whether save succeeded or not

    'This gets called by the autosave timer
    'and possibly also for critical saves
    Dim strMsg As String


    Try
      If mvarXMLFileWithPath.Length = 0 Then
        Throw New System.Exception("Project file name cannot be empty in SaveProject")
      End If

      If CriticalSave = False Then
        ' SaveTokens is shared with the timer thread, so every access to it is inside SyncLock.
        SyncLock SaveTokens
          SaveTokens.Push(True)
        End SyncLock
        Return True
      End If

      Dim intTokensTaken As Integer
      SyncLock SaveTokens
        ' Another critical write is running. Return False without touching the tokens, so the
        ' queued requests stay for the next tick.
        If mvarSaving Then
          cLog.AddAction("Project save cancelled - another save is already in progress", Reflection.MethodBase.GetCurrentMethod)
          Return False
        End If


        mvarSaving = True
        ' Snapshot of the queued requests this write will satisfy; tokens pushed after this point
        ' survive and trigger another autosave. Example: 3 tokens now and 2 pushed during the
        ' write leave 5, 3 are popped afterwards, and 2 remain for the next tick.
        intTokensTaken = SaveTokens.Count
      End SyncLock
      ' Stopped so that a tick cannot start another write while this one is running.
      SaveTimer.Stop()
      Dim strXMLBlock As String = ""
      ' The word log is brought up to date before the XML is built, so the saved log includes the
      ' current count.
      UpdateWCLog()
      'Before the save, the current BAK file is preserved with a version marker
      Try
        ' The copy is made before writing, so the .bak file holds the previous contents of the
        ' project file.
        If Not CopyCurrentProjectFile(Me) Then cLog.AddAction("Unable to rename current project to a .bak file")
      Catch ex As Exception
        cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
      End Try

      'If we are in the middle of loading a project this can cause the folder
      'deletion to fail, it must be that some code is creating empty folders somewhere?
      'Same problem prior to start of the crash after renaming file
      Try
        cFile.MkMissingDir(ProjectPath())
        'And their subfolders

        MakeSubFolders()

        ' A throwaway write detects a read-only folder before the project file is touched. The
        ' scratch file is deleted when the write succeeds.
        Dim strScratchPath = IO.Path.Combine(ProjectPath(), "TestWrite.dat")
        If cFile.WriteTextFile(strScratchPath, "Test data", False) = False Then
          'Read only? Warn and abort
          strMsg = "The folder you have chosen appears to be read-only. Please specify a new folder."
          cLog.AddAction(strMsg, Reflection.MethodBase.GetCurrentMethod)
          Throw New System.IO.IOException("ErrMsg", 23001)
        Else
          cFile.EraseFile(strScratchPath)
        End If

        Dim blnWroteOK As Boolean
        RaiseEvent Progress("Saving project")
        cLog.AddAction("Saving project to " & FileWithPath)
        Dim dat As Date
        dat = Date.Now
        cLog.AddAction("Packing project into XML data")
        strXMLBlock = EntireProjectAsXML()
        Try
          cLog.AddAction("Took " & Date.Now.Subtract(dat).TotalMilliseconds & " ms")
        Catch
          'Do nothing
        End Try
        blnWroteOK = False
        ' Version 5 keeps scene text in separate RTF files, and these are written here before the
        ' project XML.
        If mvarUsingYWVersion = 5 Then
          Scenes.SaveScenesRTFV5(ProjectPath())
        End If
        blnWroteOK = cFile.WriteUnicodeForced(FileWithPath, strXMLBlock)

        ' On failure the same write is tried once more. If that also fails, the XML goes to a side
        ' file such as Book.yw7_retry.yw7, and success there counts as a successful save.
        If blnWroteOK = False Then
          cLog.AddAction("Project file in use while trying to save. Waiting 3 seconds.")
          blnWroteOK = cFile.WriteUnicodeForced(FileWithPath, strXMLBlock)

          If blnWroteOK = False Then
            blnWroteOK = cFile.WriteUnicodeForced(FileWithPath & "_retry." & cFile.ExtOnly(FileWithPath), strXMLBlock)
            cLog.AddAction("Project file STILL in use while trying to save. Displaying dialog to user.")
          End If
        End If
        If blnWroteOK = False Then
          Throw New System.IO.IOException("Error saving your project", 23000)
        Else
          cLog.Add("Project save complete in " & Reflection.MethodBase.GetCurrentMethod.Name)
          SaveProject = True
        End If

        ' Cleared on both the success path and the error path, so a later critical save is not
        ' blocked.
        mvarSaving = False

      Catch ex As Exception
        cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        SaveProject = False
        mvarSaving = False
      End Try

      ' Queued autosave requests present when the save started are dropped after every write
      ' attempt that got past the in-progress check.
      SyncLock SaveTokens
        For intTok As Integer = 1 To Math.Min(intTokensTaken, SaveTokens.Count)
          SaveTokens.Pop()
        Next
      End SyncLock

      ' Restarted whether or not the write succeeded.
      SaveTimer.Start()
      Try
        cLog.WriteActionsToLog()
      Catch
        'Do nothing
      End Try
    Catch ex As Exception
      cLog.AddAction(ex.Message, Reflection.MethodBase.GetCurrentMethod)
      Throw
    End Try
  End Function

  ''' <summary>
  ''' Assembles the file in this order: the XML header (a separate one for version 5), a root tag
  ''' built from the version number so it matches the XMLOpen…Tag constants, and the project block.
  ''' Then come locations, items, characters, notes, variables and presets, then scenes, chapters
  ''' and the word log. Failures in the record sections are logged and the rest is still written;
  ''' errors from scenes and the word log are rethrown.
  ''' </summary>
  Public Function EntireProjectAsXML() As String
    Dim bldr As New StringBuilder
    Try
      If mvarUsingYWVersion = 5 Then
        bldr.AppendLine(cXML.XMLHeaderV5)
      Else
        bldr.AppendLine(cXML.XMLHeaderUTF)
      End If
      bldr.AppendLine("<YWRITER" & mvarUsingYWVersion & ">")
      bldr.AppendLine(DataAsXML)
    Catch ex As Exception
      cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
    End Try

    'Chapters MUST go last as sort order determined on loading

    If cChapters.Count = 0 Then
      cLog.AddAction("No chapters in project")
    End If

    Try

      If Not cLocations.WriteXML(bldr) Then cLog.AddAction("Error packing locations into project")
      If Not cItems.WriteXML(bldr) Then cLog.AddAction("Error packing items into project")
      If Not cChars.WriteXML(bldr) Then cLog.AddAction("Error packing characters into project")
      If Not cNotes.WriteXML(bldr) Then cLog.AddAction("Error packing notes into project")
      If Not cVars.WriteXML(bldr) Then cLog.AddAction("Error packing vars into project")
      If Not cPresets.WriteXML(bldr) Then cLog.AddAction("Error packing exports into project")

    Catch ex As Exception
      cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
    End Try

    'Scenes MUST go before chapters or last viewed scene info is lost
    Try
      bldr.Append(cScenes.DataAsXML(mvarUsingYWVersion, ProjectPath))
    Catch ex As Exception
      Throw
    End Try


    Try

      If Not cChapters.WriteXML(bldr) Then cLog.AddAction("Error packing chapters into project")

    Catch ex As Exception
      cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
    End Try

    'Wordcount Log
    Try
      bldr.Append(mvarWordLogs.DataAsXML)
    Catch ex As Exception
      Throw
    End Try

    bldr.AppendLine("</YWRITER" & mvarUsingYWVersion & ">")

    Return bldr.ToString
  End Function


  ''' <summary>
  ''' The Edit* methods only raise DoEdit; a listener decides how to open the editor.
  ''' </summary>
  Public Sub EditChar(ByVal ID As Integer)
    RaiseEvent DoEdit(eRecord.eCharacter, ID)
  End Sub

  Public Sub EditItem(ByVal ID As Integer)
    RaiseEvent DoEdit(eRecord.eItem, ID)
  End Sub

  Public Sub EditLoc(ByVal ID As Integer)
    RaiseEvent DoEdit(eRecord.eLocation, ID)
  End Sub

  Public Sub EditChapter(ByVal ID As Integer)
    RaiseEvent DoEdit(eRecord.eChapter, ID)
  End Sub

  Public Sub EditScene(ByVal ID As Integer)
    RaiseEvent DoEdit(eRecord.eScene, ID)
  End Sub

  ''' <summary>
  ''' Announces the addition only when the collection accepted the character. Errors are logged and
  ''' give False.
  ''' </summary>
  Public Function AddChar(ByVal cChr As clsCharacter) As Boolean
    Try
      If cChars.AddChar(cChr) Then
        RaiseEvent DidSomething(New ProjectUpdateAdded(eRecord.eCharacter, cChr.ID))
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
      Return False
    End Try
  End Function
  ''' <summary>
  ''' Adds a new character entry to the project and returns the ID of that character
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function AddNewChar() As Integer
    ' Returns the ID the collection assigned during AddChar, or -1 if the character was rejected
    ' or an exception occurred.
    Try
      Dim newchar As New clsCharacter
      newchar.Title = "New Character"
      If AddChar(newchar) Then
        Return newchar.ID
      Else
        Return -1
      End If
    Catch ex As Exception
      Return -1
    End Try
  End Function
  ''' <summary>
  ''' Adds new scene to the end of the specified chapter and returns the new scene ID or -1 for failure
  ''' </summary>
  ''' <param name="BelongsToChID"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function AddNewScene(BelongsToChID As Integer) As Integer
    Try
      Dim newScene As New clsScene
      newScene.Title = "New Scene"
      If AddSceneToProjectAndChapter(newScene, BelongsToChID) Then
        Return newScene.ID
      Else
        Return -1
      End If
    Catch ex As Exception
      Return -1
    End Try
  End Function
  ''' <summary>
  ''' Adds new scene to the chapter at the position before the specified scene index
  ''' </summary>
  ''' <param name="BelongsToChID"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function AddNewScene(BelongsToChID As Integer, BeforeSceneIndex As Integer) As Integer
    ' BeforeSceneIndex is a 1-based position in the chapter; 0 appends.
    Try
      Dim newScene As New clsScene
      newScene.Title = "New Scene"
      AddSceneToProjectAndChapter(newScene, BelongsToChID, BeforeSceneIndex)
      Return newScene.ID
    Catch ex As Exception
      Return -1
    End Try
  End Function
  ''' <summary>
  ''' Titles the chapter one past the highest number found in any chapter title. For example, titles
  ''' Chapter 3 and Chapter 10 give Chapter 11.
  ''' </summary>
  Public Function AddNewChapter() As Integer
    Try
      Dim newChapter As New clsChapter
      newChapter.Title = "Chapter " & GetHighestChapterNum() + 1
      AddChapter(newChapter)
      Return newChapter.ID
    Catch ex As Exception
      Return -1
    End Try
  End Function
  Public Sub RaiseAdded(What As eRecord, ID As Integer)
    RaiseEvent DidSomething(New ProjectUpdateAdded(What, ID))
  End Sub

  Public Sub RaiseRemoved(What As eRecord, ID As Integer)
    RaiseEvent DidSomething(New ProjectUpdateRemoved(What, ID))
  End Sub

  Public Sub RaiseSaved(What As eRecord, ID As Integer)
    RaiseEvent DidSomething(New ProjectUpdateSaved(What, ID))
  End Sub

  ''' <summary>
  ''' Inserts a new chapter directly after ChID, with a SortOrder one more than its neighbour's.
  ''' UpdateChapterSortOrder is then called to bring the sort orders in line with the new position.
  ''' Returns the new ID, or -1 on any exception.
  ''' </summary>
  Public Function InsertChapterAfter(ChID As Integer) As Integer
    Try
      Dim intChSortOrder As Integer = ChapterByID(ChID).SortOrder
      Dim intChIndex As Integer = ChapterIndex(ChID)

      Dim newChapter As New clsChapter
      newChapter.Title = "Chapter " & GetHighestChapterNum() + 1
      newChapter.SortOrder = intChSortOrder + 1
      InsertChapterAfter(newChapter, intChIndex)
      UpdateChapterSortOrder(Me)
      Return newChapter.ID
    Catch ex As Exception
      Return -1
    End Try
  End Function
  ''' <summary>
  ''' Invisible is copied onto the new record before it is added.
  ''' </summary>
  Public Function AddNewItem(Optional Invisible As Boolean = False) As Integer
    Try
      Dim newItem As New clsItem
      newItem.Title = "New Item"
      newItem.Invisible = Invisible
      If AddItem(newItem) Then
        Return newItem.ID
      Else
        Return -1
      End If
    Catch ex As Exception
      Return -1
    End Try
  End Function
  Public Function AddNewLocation(Optional Invisible As Boolean = False) As Integer
    Try
      Dim newLoc As New clsLocation
      newLoc.Invisible = Invisible
      newLoc.Title = "New Location"
      If AddLocation(newLoc) Then
        Return newLoc.ID
      Else
        Return -1
      End If
    Catch ex As Exception
      Return -1
    End Try
  End Function
  Public Function AddChapter(ByVal cChapter As clsChapter) As Boolean
    Try
      If cChapters.AddChapter(cChapter) Then
        RaiseAdded(eRecord.eChapter, cChapter.ID)
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Full reset: forgets the file path and releases the lock.
  ''' </summary>
  Public Sub Clear()
    Clear(True, True)
  End Sub

  ''' <summary>
  ''' Chooses the ebook output folder. It is the project's Export folder unless the global
  ''' EBOOK_EXPORT_PATH is set. In that case the global folder is used, with AppendToEbookPath as a
  ''' subfolder (created if missing) when that setting is not empty.
  ''' </summary>
  Public Function MakeEbookExportPath() As String
    Dim dirEbook As String
    dirEbook = Me.ExportFolder
    If EBOOK_EXPORT_PATH.Length > 0 Then
      If AppendToEbookPath.Length > 0 Then
        dirEbook = IO.Path.Combine(EBOOK_EXPORT_PATH, AppendToEbookPath)
        cFile.MkMissingDir(dirEbook)
      Else
        dirEbook = EBOOK_EXPORT_PATH
      End If
    End If
    Return dirEbook
  End Function

  ''' <summary>
  ''' Empties every record collection, the fields store and the word logs. It then resets
  ''' project-level values by parsing an empty project block as version 7, announces the close and
  ''' sets version 7. FilenameToo drops the path; Unlock releases the file lock first, and unlock
  ''' errors are ignored.
  ''' </summary>
  Public Sub Clear(ByVal FilenameToo As Boolean, Unlock As Boolean)
    Try
      If Unlock Then
        If FileWithPath.Length > 0 Then UnlockProject(Me, FileWithPath)
      End If
    Catch ex As Exception

    End Try
    If FilenameToo = True Then
      mvarXMLFileWithPath = ""
    End If

    cChapters.Clear()

    cChars.Clear()
    cLocations.Clear()
    cScenes.Clear()
    cItems.Clear()
    cNotes.Clear()
    cVars.Clear()
    cFields.Clear()

    ClearWordLogs()
    ' Running the normal parser on an empty string resets the title, dates, divider settings and
    ' the rest in one place instead of clearing them one by one.
    CreateFromXML("", 7)

    RaiseEvent DidSomething(New ProjectUpdateClosed(eRecord.eProject))
    mvarUsingYWVersion = 7
  End Sub
  Public Sub ClearWordLogs()
    mvarWordLogs.Clear()
  End Sub
  Public Function InsertCharacter(Character As clsCharacter) As Boolean
    Try
      If cChars.AddChar(Character) Then
        RaiseAdded(eRecord.eCharacter, Character.ID)
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      Return False
    End Try
  End Function
  Public Function InsertChapterBefore(Chapter As clsChapter, Before As Integer) As Boolean
    Try
      If cChapters.InsertChapterBefore(Chapter, Before) Then
        RaiseAdded(eRecord.eChapter, Chapter.ID)
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      Return False
    End Try
  End Function

  Public Function InsertChapterAfter(Chapter As clsChapter, After As Integer) As Boolean
    Try
      If cChapters.InsertChapterAfter(Chapter, After) Then
        RaiseAdded(eRecord.eChapter, Chapter.ID)
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' BelongsToChID is set before the scene is added, so the scene already names its chapter when
  ''' the chapter list is updated. Returns True only if both the scene collection and the chapter
  ''' accepted it.
  ''' </summary>
  Public Function AddSceneToProjectAndChapter(Scene As clsScene, BelongsToChID As Integer) As Boolean
    Dim blnResult As Boolean = False

    Try
      Scene.BelongsToChID = BelongsToChID
      If cScenes.AddScene(Scene) Then
        If AddSceneToChapter(Me, ChapterByID(BelongsToChID), Scene.ID) Then
          cLog.AddAction("Added scene ID: " & Scene.ID & " Title: " & Scene.Title)
          blnResult = True
        End If
      End If
    Catch ex As Exception
      Return False
    End Try

    Return blnResult
  End Function


  ''' <summary>
  ''' BeforeSceneIndex 0 appends; any other value inserts before that 1-based position.
  ''' </summary>
  Public Function AddSceneToProjectAndChapter(Scene As clsScene, BelongsToChID As Integer, BeforeSceneIndex As Integer) As Boolean
    Dim blnResult As Boolean = False

    Try
      Scene.BelongsToChID = BelongsToChID
      If cScenes.AddScene(Scene) Then
        If BeforeSceneIndex = 0 Then
          blnResult = AddSceneToChapter(Me, ChapterByID(BelongsToChID), Scene.ID)
        Else
          blnResult = InsertSceneIDBeforeIndex(Me, ChapterByID(BelongsToChID), Scene.ID, BeforeSceneIndex)
        End If
      End If
    Catch ex As Exception
      Return False
    End Try
    Return blnResult
  End Function

  Public Function AddLocation(ByVal Location As clsLocation) As Boolean
    Try
      If cLocations.AddLocation(Location) Then
        RaiseAdded(eRecord.eLocation, Location.ID)
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      Return False
    End Try
  End Function

  Public Function AddItem(ByVal Item As clsItem) As Boolean
    Try
      If cItems.AddItem(Item) Then
        RaiseAdded(eRecord.eItem, Item.ID)
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      Return False
    End Try
  End Function

  Public Function AddNote(ByVal cNote As clsNote) As Boolean
    Try
      If cNotes.AddNote(cNote) Then
        RaiseAdded(eRecord.eNote, cNote.ID)
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Relays per-scene load and save counts as Progress text.
  ''' </summary>
  Private Sub cScenes_LoadingNum(Scenenum As Integer) Handles cScenes.LoadingNum
    RaiseEvent Progress("Loading Scene " & Scenenum)
  End Sub

  Private Sub cScenes_SavingNum(Scenenum As Integer) Handles cScenes.SavingNum
    RaiseEvent Progress("Saving Scene " & Scenenum)
  End Sub

  ''' <summary>
  ''' Writes the PROJECT block. Ver holds 7 for version 7 and 5 for any other version. The password
  ''' elements are written only when UsePassword is set. The three legacy chapter IDs come from the
  ''' raw fields, which read 0 once the matching properties have migrated them.
  ''' </summary>
  Private Function DataAsXML() As String
    Dim str As String
    Dim builder As New System.Text.StringBuilder
    Dim DataNode As String = ""
    Dim intF As Integer

    Try

      builder.AppendLine(vbTab & "<PROJECT>")
      If mvarUsingYWVersion = 7 Then
        DataNode = Chr(9) & Chr(9) & cXML.EncloseInt(7, "Ver")
      Else
        DataNode = Chr(9) & Chr(9) & cXML.EncloseInt(5, "Ver")
      End If
      builder.AppendLine(DataNode)

      DataNode = Chr(9) & Chr(9) & cXML.EncloseString(App.Version(), "SavedWith")
      builder.AppendLine(DataNode)

      DataNode = Chr(9) & Chr(9) & cXML.EncloseDate(Date.Now(), "SavedOn")
      builder.AppendLine(DataNode)

      DataNode = Chr(9) & Chr(9) & cXML.EncloseCData(mvarTitle, "Title")
      builder.AppendLine(DataNode)

      DataNode = Chr(9) & Chr(9) & cXML.EncloseCData(mvarAuthorName, "AuthorName")
      builder.AppendLine(DataNode)

      DataNode = Chr(9) & Chr(9) & cXML.EncloseCData(mvarBio, "Bio")
      builder.AppendLine(DataNode)

      DataNode = Chr(9) & Chr(9) & cXML.EncloseCData(mvarDesc, "Desc")
      builder.AppendLine(DataNode)


      ' Only field titles 1 to 4 are written, matching what UpdateFromXML reads back.
      For intF = 1 To 4
        DataNode = Chr(9) & Chr(9) & cXML.EncloseCData(mvarFieldTitle(intF), "FieldTitle" & intF)
        builder.AppendLine(DataNode)
      Next
      If mvarUsePassword Then
        DataNode = Chr(9) & Chr(9) & cXML.EncloseBase64(mvarPassword, "Password", True)
        builder.AppendLine(DataNode)
        DataNode = Chr(9) & Chr(9) & cXML.EncloseBool(mvarUsePassword, "UsePassword")
        builder.AppendLine(DataNode)
      End If
      DataNode = Chr(9) & Chr(9) & cXML.EncloseDate(mvarLastFullBackup.Date(), "LastFullBackup")
      builder.AppendLine(DataNode)

      DataNode = Chr(9) & Chr(9) & cXML.EncloseInt(mvarWordTarget, "WordTarget")
      builder.AppendLine(DataNode)

      DataNode = Chr(9) & Chr(9) & cXML.EncloseDate(mvarWordTargetStartDate, "WordTargetStartDate")
      builder.AppendLine(DataNode)

      DataNode = Chr(9) & Chr(9) & cXML.EncloseDate(mvarWordTargetEndDate, "WordTargetEndDate")
      builder.AppendLine(DataNode)

      DataNode = Chr(9) & Chr(9) & cXML.EncloseInt(mvarWordCountStart, "WordCountStart")
      builder.AppendLine(DataNode)
      'NB This is for migrating v5 projects only
      DataNode = Chr(9) & Chr(9) & cXML.EncloseInt(mvarEndFrontMatterChID, "EndFrontMatterChID")
      builder.AppendLine(DataNode)
      DataNode = Chr(9) & Chr(9) & cXML.EncloseInt(mvarEndMiddleChID, "EndMiddleChID")
      builder.AppendLine(DataNode)
      DataNode = Chr(9) & Chr(9) & cXML.EncloseInt(mvarEndBeginningChID, "EndBeginningChID")
      builder.AppendLine(DataNode)

      DataNode = Chr(9) & Chr(9) & cXML.EncloseBool(mvarLatexSingleQuotes, "LatexSingleQuotes")
      builder.AppendLine(DataNode)

      DataNode = Chr(9) & Chr(9) & cXML.EncloseBool(mvarLatexSuppressChapterTitles, "LatexSuppressChapterTitles")
      builder.AppendLine(DataNode)
      DataNode = Chr(9) & Chr(9) & cXML.EncloseString(mvarLatexSceneDivider, "LatexSceneDivider")
      builder.AppendLine(DataNode)

      DataNode = Chr(9) & Chr(9) & cXML.EncloseString(mvarHtmlSceneDivider, "HtmlSceneDivider")
      builder.AppendLine(DataNode)

      DataNode = Chr(9) & Chr(9) & cXML.EncloseString(mvarHTMLEncoding, "HtmlEncoding")
      builder.AppendLine(DataNode)
      DataNode = Chr(9) & Chr(9) & cXML.EncloseBool(mvarHTMLUnicode, "HtmlUnicode")
      builder.AppendLine(DataNode)

      DataNode = Chr(9) & Chr(9) & cXML.EncloseDate(mvarMRUSpecificDate, "MRUSpecificDate")
      builder.AppendLine(DataNode)
      DataNode = Chr(9) & Chr(9) & cXML.EncloseTime(mvarMRUSpecificTime, "MRUSpecificTime")
      builder.AppendLine(DataNode)

      DataNode = Chr(9) & Chr(9) & cXML.EncloseInt(mvarLastViewedScID, "LastViewedScID")
      builder.AppendLine(DataNode)

      For intF = 1 To 5
        DataNode = Chr(9) & Chr(9) & cXML.EncloseDate(mvarDeadlineDate(intF), "DeadlineDate" & intF)
        builder.AppendLine(DataNode)
      Next

      For intF = 1 To 5
        DataNode = Chr(9) & Chr(9) & cXML.EncloseDate(mvarDeadlineStartDate(intF), "DeadlineStartDate" & intF)
        builder.AppendLine(DataNode)
      Next
      ' Must come before cFields is written, because chapter sets are stored inside the Fields
      ' block.
      SaveChapterSets()
      builder.AppendLine(cFields.DataAsXML())
      builder.AppendLine(cValues.DataAsXML())
      builder.AppendLine(cEbookRecipes.DataAsXML())
      builder.AppendLine(cLatexRecipes.DataAsXML())
      builder.AppendLine(cEpubRecipes.DataAsXML())
      builder.AppendLine(vbTab & "</PROJECT>")
      str = builder.ToString
      Return str
    Catch ex As Exception
      Throw
    End Try
  End Function


  ''' <summary>
  ''' Reads the PROJECT block. UpdateFromXML handles the shared values, and the rest, read here, are
  ''' set only on a file load. A stored password is base64 in the XML and is decoded as ASCII text.
  ''' </summary>
  Private Function CreateFromXML(ProjectXML As String, ProjectVer As Integer) As Boolean
    Try

      UpdateFromXML(ProjectXML, ProjectVer)


      mvarLastViewedScID = cXML.ExtractInt(ProjectXML, "LastViewedScID")

      mvarUsePassword = cXML.ExtractBool(ProjectXML, "UsePassword")
      If mvarUsePassword Then
        Dim strEncPwd() As Byte = cXML.ExtractBase64(ProjectXML, "<Password>", "</Password>")
        mvarPassword = System.Text.Encoding.ASCII.GetString(strEncPwd)
      End If

      mvarLastFullBackup = cXML.ExtractDate(ProjectXML, "LastFullBackup")


      'MRU pane
      mvarMRUSpecificDate = cXML.ExtractDate(ProjectXML, "<MRUSpecificDate>", "</MRUSpecificDate>")

      mvarMRUSpecificTime = cXML.ExtractTime(ProjectXML, "<MRUSpecificTime>", "</MRUSpecificTime>")

      'HTML Options

      mvarLatexSingleQuotes = cXML.ExtractBool(ProjectXML, "LatexSingleQuotes")
      mvarLatexSuppressChapterTitles = cXML.ExtractBool(ProjectXML, "LatexSuppressChapterTitles")
      mvarLatexSceneDivider = cXML.ExtractString(ProjectXML, "LatexSceneDivider")
      mvarHtmlSceneDivider = cXML.ExtractString(ProjectXML, "HtmlSceneDivider")
      mvarHTMLEncoding = cXML.ExtractString(ProjectXML, "HtmlEncoding")
      mvarHTMLUnicode = cXML.ExtractBool(ProjectXML, "HtmlUnicode")

      CreateFromXML = True
    Catch ex As Exception
      Throw
    End Try
  End Function
  ''' <summary>
  ''' Runs once per project, because the EpubRecipesMigrated flag is kept in cFields and saved with
  ''' it. Each obsolete ebook recipe whose key is not already an epub recipe is copied field by
  ''' field under the same key.
  ''' </summary>
  Private Sub MigrateRecipes()
    If EpubRecipesMigrated Then Return

    'Migration of project from yw6
    For Each ebr As clsEbookRecipe_Obsolete In cEbookRecipes
      If Not cEpubRecipes.Contains(ebr.Key) Then
        Dim epub As New clsEpubRecipe
        CType(epub, clsBaseKey).Key = ebr.Key
        epub.Name = ebr.Title
        epub.Author = ebr.Author
        epub.AuthorSort = ebr.AuthorSort
        epub.Blurb = ebr.Blurb
        epub.CoverFile = ebr.CoverFile
        epub.ISBN = ebr.EpubISBN
        epub.Language = ebr.Language
        epub.Publisher = ebr.Publisher
        epub.PubDate_Legacy = ebr.PubDate
        epub.SeriesName = ebr.SeriesName
        epub.SeriesNumber = ebr.SeriesNumber
        epub.TitleSort = ebr.TitleSort
        epub.BookTags = ebr.BookTags
        epub.ExporterTags = ebr.ExporterTags
        cEpubRecipes.Add(epub, "")
      End If
    Next
    EpubRecipesMigrated = True
  End Sub
  ''' <summary>
  ''' Also used by Clear with an empty string; the version then becomes 7 whatever was passed.
  ''' Versions outside 5 to 7 throw. It reads the title, author, field titles, targets, deadlines
  ''' and legacy chapter IDs, and loads the Fields and A_VALS stores. It then merges default tags
  ''' from settings and loads the recipe stores before migrating them.
  ''' </summary>
  Public Function UpdateFromXML(XMLData As String, ProjectVer As Integer) As Boolean

    'Only updates project values NOT stored elsewhere
    '***********************************************

    Try
      Dim strProjItem As String
      Dim I As Integer

      ' The passed version is taken first; an empty block means a fresh project and forces 7.
      mvarUsingYWVersion = ProjectVer
      If XMLData.Length = 0 Then
        mvarUsingYWVersion = 7
      End If

      If mvarUsingYWVersion < 5 Or mvarUsingYWVersion > 7 Then Throw New System.Exception("Version " & mvarUsingYWVersion & " invalid. Only yWriter " & 5 & " to " & 7 & " projects are supported.")


      'All these values come from project block AFTER scenes and chapters have converted
      'Therefore no messing with RTF decisions required here.

      mvarTitle = cXML.ExtractCData(XMLData, "<Title>", "</Title>")
      mvarAuthorName = cXML.ExtractCData(XMLData, "<AuthorName>", "</AuthorName>")
      mvarBio = cXML.ExtractCData(XMLData, "<Bio>", "</Bio>")
      mvarDesc = cXML.ExtractCData(XMLData, "<Desc>", "</Desc>")


      For I = 1 To 4
        mvarFieldTitle(I) = cXML.ExtractCData(XMLData, "<FieldTitle" & I & ">", "</FieldTitle" & I & ">")
      Next

      mvarWordTarget = cXML.ExtractInt(XMLData, "<WordTarget>", "</WordTarget>")


      mvarWordTargetStartDate = cXML.ExtractDate(XMLData, "<WordTargetStartDate>", "</WordTargetStartDate>")
      mvarWordTargetEndDate = cXML.ExtractDate(XMLData, "<WordTargetEndDate>", "</WordTargetEndDate>")
      mvarWordCountStart = cXML.ExtractInt(XMLData, "<WordCountStart>", "</WordCountStart>")

      'Migration code for eb v5 to newer, not needed (in eb now)
      mvarEndMiddleChID = cXML.ExtractInt(XMLData, "<EndMiddleChID>", "</EndMiddleChID>")
      mvarEndBeginningChID = cXML.ExtractInt(XMLData, "<EndBeginningChID>", "</EndBeginningChID>")
      mvarEndFrontMatterChID = cXML.ExtractInt(XMLData, "<EndFrontMatterChID>", "</EndFrontMatterChID>")

      For I = 1 To 5
        mvarDeadlineDate(I) = cXML.ExtractDate(XMLData, "<DeadlineDate" & I & ">", "</DeadlineDate" & I & ">")
        mvarDeadlineStartDate(I) = cXML.ExtractDate(XMLData, "<DeadlineStartDate" & I & ">", "</DeadlineStartDate" & I & ">")
      Next


      strProjItem = cXML.ExtractDirectChildBlock(XMLData, "Project", "Fields")
      Me.cFields.CreateFromXML(strProjItem, True)
      strProjItem = cXML.ExtractDirectChildBlock(XMLData, "Project", "A_VALS")
      Me.cValues.CreateFromXML(strProjItem, True)

      'Remove first use problems with no default tags
      Try
        ' Tags from the DefaultExportTags setting are merged into the project's tag list on every
        ' load, then duplicates are removed. Errors here are ignored, so they cannot stop a load.
        For Each strTag In cSettings.sGet("DefaultExportTags", "").Split(";"c)
          If strTag.Length > 0 Then AddToAllRecipes(strTag)
        Next
        CleanDupeTags()
      Catch ex As Exception

      End Try

      cEbookRecipes.CreateFromXML(XMLData, "EbookRecipe", True)
      cLatexRecipes.CreateFromXML(XMLData, "LatexRecipe", True)
      cEpubRecipes.CreateFromXML(XMLData, "EpubRecipe", True)
      MigrateRecipes()


      Return True

    Catch ex As Exception
      Throw
    End Try
  End Function

  ''' <summary>
  ''' These subfolders are computed from the folder of FileWithPath; MakeSubFolders creates them on
  ''' save and after a load.
  ''' </summary>
  Public ReadOnly Property EBKFolder As String
    Get
      Return IO.Path.Combine(ProjectPath, "YWebk")
    End Get
  End Property
  Public ReadOnly Property LatexFolder As String
    Get
      Return IO.Path.Combine(ProjectPath, "Latex")
    End Get
  End Property
  Public ReadOnly Property TempFolder As String
    Get
      Return IO.Path.Combine(ProjectPath, "YWTemp")
    End Get
  End Property
  Public ReadOnly Property LogsFolder As String
    Get
      Return IO.Path.Combine(ProjectPath, "Logs")
    End Get
  End Property

  Public ReadOnly Property ImagesFolder As String
    Get
      Return IO.Path.Combine(ProjectPath, "Images")
    End Get
  End Property
  Public Sub MakeImagesFolder()
    Try
      cFile.MkMissingDir(ImagesFolder)
    Catch ex As Exception
      Throw
    End Try
  End Sub
  ''' <summary>
  ''' Cross-checks references after a load. A chapter other than the trash that lists a missing
  ''' scene makes the project insane and blocks the load, and so does a scene naming a missing
  ''' location or item. A scene naming a missing character is only logged, and that link is removed.
  ''' A lookup counts as missing when it returns a record with ID 0, or 0 or less for scenes.
  ''' </summary>
  Private Function ProjectIsSane() As Boolean

    'Check LinkedScene is a real scene and raise shout if it's not

    Dim intCh As Integer
    Dim intSc As Integer
    Dim intScCount As Integer
    Dim intChCount As Integer

    ProjectIsSane = True
    Try
      intChCount = cChapters.Count
      For intCh = 1 To intChCount
        intScCount = Me.ChapterByIndex(intCh).SceneCount
        For intSc = 1 To intScCount
          Dim intSceneID As Integer
          intSceneID = ChapterByIndex(intCh)(intSc)
          If ChapterByIndex(intCh).IsTrash = False Then
            If SceneByID(intSceneID).ID <= 0 Then
              cLog.AddAction("Scene ID " & intSceneID & " is referenced by '" & ChapterByIndex(intCh).Title & "', but doesn't exist in the project")
              ProjectIsSane = False
            End If
          End If
        Next
      Next

      Dim intLinkedScIDX As Integer

      intScCount = cScenes.Count
      For intSc = 1 To intScCount
        intChCount = SceneByIndex(intSc).CharCount
        ' Counts down because RemoveCharByID shrinks the list being walked.
        For intCh = intChCount To 1 Step -1
          intLinkedScIDX = SceneByIndex(intSc).CharID(intCh)
          If CharByID(intLinkedScIDX).ID = 0 Then
            cLog.AddAction("Character ID " & intLinkedScIDX & " is referenced by '" & SceneByIndex(intSc).Title & "', but doesn't exist in the project")
            SceneByIndex(intSc).RemoveCharByID(intLinkedScIDX)
          End If
        Next
      Next

      intScCount = cScenes.Count
      For intSc = 1 To intScCount
        intChCount = SceneByIndex(intSc).LocationCount
        For intCh = intChCount To 1 Step -1
          intLinkedScIDX = SceneByIndex(intSc).LocationID(intCh)
          If LocationByID(intLinkedScIDX).ID = 0 Then
            cLog.AddAction("Location ID " & intLinkedScIDX & " is referenced by '" & SceneByIndex(intSc).Title & "', but doesn't exist in the project")
            ProjectIsSane = False
          End If
        Next
      Next

      intScCount = cScenes.Count
      For intSc = 1 To intScCount
        intChCount = SceneByIndex(intSc).ItemCount
        For intCh = intChCount To 1 Step -1
          intLinkedScIDX = SceneByIndex(intSc).ItemID(intCh)
          If ItemByID(intLinkedScIDX).ID = 0 Then
            cLog.AddAction("Item ID " & intLinkedScIDX & " is referenced by '" & SceneByIndex(intSc).Title & "', but doesn't exist in the project")
            ProjectIsSane = False
          End If
        Next
      Next
    Catch ex As Exception
      cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
    End Try
  End Function
  ''' <summary>
  ''' Forwards change events from every record collection as one project-level DidSomething.
  ''' </summary>
  Private Sub Record_DidSomething(Update As IProjectUpdate) Handles cNotes.DidSomething, cChapters.DidSomething, cScenes.DidSomething, cItems.DidSomething, cLocations.DidSomething, cChars.DidSomething
    RaiseDidSomething(Update)
  End Sub
  ''' <summary>
  ''' Call this before examining wordlogs or exporting them. Runs UpdateCount to make sure log reflects current actual count
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function LatestWCDiff(WithUnused As Boolean) As Integer
    'Call UpdateWCLog before performing this calculation
    Return mvarWordLogs.LatestDiff(WithUnused)
  End Function
  ''' <summary>
  ''' Hands both current totals to the word log. Called before each critical save and by
  ''' RecalcProgressive.
  ''' </summary>
  Public Sub UpdateWCLog()
    Try
      mvarWordLogs.UpdateCount(Wordcount(), WordcountWithUnused())
    Catch ex As Exception
      Throw
    End Try
  End Sub

  Private Sub MakeSubFolders()
    Try

      cFile.MkMissingDir(ExportFolder)
      cFile.MkMissingDir(LatexFolder)
      cFile.MkMissingDir(EBKFolder)
      cFile.MkMissingDir(LogsFolder)
      cFile.MkMissingDir(ImagesFolder)
      cFile.MkMissingDir(TempFolder)
    Catch ex As Exception
      Throw
    End Try
  End Sub
  ''' <summary>
  ''' The Static flag makes a nested call during a recalculation return 0 at once. Each chapter
  ''' receives the running total up to and including itself; non-regular chapters add nothing but
  ''' still receive the total. Example: regular 1000, non-regular 500 and regular 2000 words give
  ''' 1000, 1000 and 3000, and the method returns 3000.
  ''' </summary>
  Public Function RecalcProgressive() As Integer
    'Recalcs progressive totals
    'Returns overall total of all scenes marked as usable (regardless of unused chapters / scenes)
    Static blnRecalcBusy As Boolean

    If blnRecalcBusy Then Return 0
    blnRecalcBusy = True
    Try
      Dim intCount As Integer = 0
      Dim cCh As clsChapter

      For I = cChapters.FirstIndex To cChapters.LastIndex
        cCh = cChapters.ByIndex(I)
        If cCh.RegularChapter Then intCount += ChapterWordcount(Me, cCh, False)
        cCh.ProgressiveCount = intCount
      Next
      RecalcProgressive = intCount
      UpdateWCLog()
      blnRecalcBusy = False
    Catch ex As Exception
      Throw
    End Try
  End Function
  ''' <summary>
  ''' Takes the filename of a non-existent file as a parameter and creates a new YWProject file
  ''' on disk, ready for use with nothing in it. Does not open or lock the project for editing.
  ''' </summary>
  ''' <param name="strFilenameWithPath"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function CreateEmptyProject(strFilenameWithPath As String) As Boolean
    ' Clear(True, True) drops any previous path and lock; the critical save then writes the empty
    ' project to the new path and reports its result.
    Try
      Clear(True, True)
      mvarXMLFileWithPath = strFilenameWithPath
      Return CriticalSave()
    Catch ex As Exception
      Return False
    End Try
  End Function
  ''' <summary>
  ''' The event is raised only when there is at least one character.
  ''' </summary>
  Public Sub SortCharAlpha()
    cChars.AlphaSort()
    If cChars.Count > 0 Then
      RaiseEvent DidSomething(New ProjectUpdateSavedAll(eRecord.AllChars))
    End If
  End Sub

  ''' <summary>
  ''' Numbering continues from the highest number in existing titles: with Chapter 12 present,
  ''' adding 3 gives Chapter 13, 14 and 15, using the translated word for "Chapter" when one is
  ''' available. All the new chapters get the same SortOrder, 10000 plus that number. ResortChapters
  ''' is then called, followed by a critical save.
  ''' </summary>
  Public Function AddMultipleChaptersToProject(NumberToAdd As Integer) As Boolean
    Dim blnOK As Boolean = True
    Try
      Dim intSc As Integer
      Dim strTitleBase As String
      Dim cCh As clsChapter
      Dim highestchapternum As Integer
      Try
        strTitleBase = cLang.GetTranslation("Chapter") & " "
      Catch ex As Exception
        cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        strTitleBase = "Chapter "
      End Try
      highestchapternum = GetHighestChapterNum()

      Try
        'Assumes chapters call themselves vaguely similar things
        For intSc = 1 To NumberToAdd
          cCh = New clsChapter
          cCh.Title = strTitleBase & highestchapternum + intSc
          cCh.SortOrder = 10000 + highestchapternum
          AddChapter(cCh)
        Next
      Catch ex As Exception
        cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        blnOK = False
      End Try
      ResortChapters(Me)
      CriticalSave()
    Catch ex As Exception
      blnOK = False
    End Try

    Return blnOK
  End Function
  ''' <summary>
  ''' Each scene from AddNewScene is renamed New Scene 1, New Scene 2 and so on, and RaiseSaved
  ''' fires when AddSceneToChapter reports success. The save is only queued, through QuickSave.
  ''' </summary>
  Public Function AddMultipleScenesToChapter(ChID As Integer, NumberSc As Integer) As Boolean
    Try
      Dim cC As clsChapter = ChapterByID(ChID)
      Dim intCount As Integer
      Dim intScID As Integer
      For intCount = 1 To NumberSc
        intScID = AddNewScene(ChID)
        If intScID > -1 Then
          SceneByID(intScID).Title = "New Scene " & intCount
          If AddSceneToChapter(Me, cC, intScID) Then
            'Add the scene to the chapter
            RaiseSaved(eRecord.eScene, intScID)
          End If
        End If
      Next
      QuickSave()
      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Takes the first run of digits in each title. Chapter 3, Prologue and Part 2 Chapter 10 give 3,
  ''' nothing and 2, so the result is 3. A number too large for Integer throws, and the method then
  ''' returns 0.
  ''' </summary>
  Public Function GetHighestChapterNum() As Integer
    'Returns zero if no numbers in chapter titles
    Try
      Dim intNum As Integer = 0
      For I = cChapters.FirstIndex To cChapters.LastIndex
        Dim chm As Match = Regex.Match(cChapters.ByIndex(I).Title, "[0-9]+")
        If chm.Success Then
          If CDbl(chm.Value) > intNum Then
            intNum = CInt(chm.Value)
          End If
        End If
      Next
      Return intNum
    Catch ex As Exception
      Return 0
    End Try
  End Function
  ''' <summary>
  ''' Any failure gives a new, empty clsChapter instead of Nothing, so callers can still read its
  ''' properties.
  ''' </summary>
  Public Function ChapterThatOwns(ScID As Integer) As clsChapter
    Try
      Dim cSc As clsScene = SceneByID(ScID)
      Dim intChID As Integer = cSc.BelongsToChID
      Return ChapterByID(intChID)
    Catch ex As Exception
      Return New clsChapter
    End Try
  End Function
  Public Function ScenesInChapter(ChID As Integer, WithUnused As Boolean) As clsCollection(Of clsScene)
    Return ScenesInChapter(ChID, WithUnused, "")
  End Function
  ''' <summary>
  ''' With WithUnused, every listed scene that passes the tag filter is returned, whatever the
  ''' chapter type. Without it, only regular chapters contribute and unused scenes are left out.
  ''' Results keep the chapter's order and are keyed by scene ID; an error returns whatever was
  ''' collected so far.
  ''' </summary>
  Public Function ScenesInChapter(ChID As Integer, WithUnused As Boolean, MatchingTagOrEmpty As String) As clsCollection(Of clsScene)
    Dim colOut As New clsCollection(Of clsScene)
    Try
      Dim cCh As clsChapter = ChapterByID(ChID)
      Dim intScID As Integer
      If WithUnused Then
        For intCt As Integer = cCh.SceneIDs.FirstIndex To cCh.SceneIDs.LastIndex
          intScID = cCh.SceneIDs.Item(intCt)
          If SceneByID(intScID).PassesTagFilter(MatchingTagOrEmpty) Then
            colOut.Add(SceneByID(intScID), intScID.ToString, Nothing, Nothing)
          End If
        Next
      Else
        If cCh.RegularChapter Then
          For intCt As Integer = cCh.SceneIDs.FirstIndex To cCh.SceneIDs.LastIndex
            intScID = cCh.SceneIDs.Item(intCt)
            If Not SceneByID(intScID).Unused AndAlso SceneByID(intScID).PassesTagFilter(MatchingTagOrEmpty) Then
              colOut.Add(SceneByID(intScID), intScID.ToString, Nothing, Nothing)
            End If
          Next
        End If
      End If
      Return colOut
    Catch ex As Exception
      Return colOut
    End Try
  End Function
  ''' <summary>
  ''' Same selection as ScenesInChapter, returned as an unkeyed ObjectModel.Collection.
  ''' </summary>
  Public Function ScenesInChapterItemSourceNoKeys(ChID As Integer, WithUnused As Boolean, MatchingTagOrEmpty As String) As ObjectModel.Collection(Of clsScene)
    Dim colOut As New ObjectModel.Collection(Of clsScene)
    Try
      Dim cCh As clsChapter = ChapterByID(ChID)
      Dim intScID As Integer
      If WithUnused Then
        For intCt As Integer = cCh.SceneIDs.FirstIndex To cCh.SceneIDs.LastIndex
          intScID = cCh.SceneIDs.Item(intCt)
          If SceneByID(intScID).PassesTagFilter(MatchingTagOrEmpty) Then
            colOut.Add(SceneByID(intScID))
          End If
        Next
      Else
        If cCh.RegularChapter Then
          For intCt As Integer = cCh.SceneIDs.FirstIndex To cCh.SceneIDs.LastIndex
            intScID = cCh.SceneIDs.Item(intCt)
            If Not SceneByID(intScID).Unused AndAlso SceneByID(intScID).PassesTagFilter(MatchingTagOrEmpty) Then
              colOut.Add(SceneByID(intScID))
            End If
          Next
        End If
      End If
      Return colOut
    Catch ex As Exception
      Return colOut
    End Try
  End Function
  ''' <summary>
  ''' Copies the current file to a name such as Book.V7.bak (the version comes from this project)
  ''' before a save, replacing any earlier backup of that name. If the open file is itself that
  ''' backup, nothing is copied. Returns False when no file exists yet or the copy fails.
  ''' </summary>
  Public Function CopyCurrentProjectFile(cProject As clsProject) As Boolean
    CopyCurrentProjectFile = False
    Try
      'Copy current file to as a backup before saving
      Dim strNewBackupName As String
      Dim strOldFilename As String

      strNewBackupName = cFile.FileWithoutExt(cProject.FileWithPath) & ".V" & mvarUsingYWVersion & ".bak"

      If strNewBackupName = cProject.FileWithPath Then
        cLog.AddAction("User has been editing their project BAK file instead of the project file")
        Exit Function
      End If

      cFile.EraseFile(strNewBackupName)
      strOldFilename = cProject.FileWithPath
      If cFile.FileExists(strOldFilename) Then
        If cFile.CopyFile(strOldFilename, strNewBackupName) Then
          cLog.AddAction("Previous project file copied to: " & strNewBackupName)
          CopyCurrentProjectFile = True
        Else
          cLog.AddAction("Unable to rename project to: " & strNewBackupName)
        End If
      End If
    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Opens a project file. It refuses if the file is already locked, takes the lock, and reads .yw5
  ''' files with ReadTextAuto and other files as forced Unicode. It then records the path, loads the
  ''' project and creates the subfolders. If anything throws after the lock was taken, the lock is
  ''' released before the exception is passed on.
  ''' </summary>
  Public Function LoadProjV7(ByVal FileWithPath As String) As Boolean
    'Only for version 7 or latest projects
    'convert earlier projects with ReadProjectFile instead

    LoadProjV7 = False
    Dim strData As String = ""
    Dim blnLocked As Boolean = False

    Try
      Console.WriteLine((Reflection.MethodBase.GetCurrentMethod.Name))
      If ProjectIsLocked(Me, FileWithPath) Then
        Throw New System.Exception("Cannot open project, already locked." & vbCrLf & vbCrLf &
                   "See http://www.authortools.example/yWriterProjectLocked.html for information on this error message.")
      End If

      If LockProject(Me, FileWithPath) Then
        blnLocked = True
        Dim blnReadOK As Boolean

        Select Case cFile.ExtOnly(FileWithPath).ToLower
          Case "yw5"
            blnReadOK = cFile.ReadTextAuto(FileWithPath, strData, True)
          Case Else
            blnReadOK = cFile.ReadUnicodeForced(FileWithPath, strData)
        End Select

        If Not blnReadOK Then
          Throw New System.Exception("Could not load project file " & FileWithPath)
        End If

        ' The path must be set before loading, because ProjectPath() is derived from it.
        mvarXMLFileWithPath = FileWithPath
        If LoadProjectFromXML(ProjectPath(), strData) = False Then
          Exit Function
        End If

        'Must go after loadproject from xml etc as overwrites other values
        mvarXMLFileWithPath = FileWithPath

        MakeSubFolders()

        mvarXMLFileWithPath = FileWithPath

        LoadProjV7 = True
      Else
        Throw New System.Exception("Could not lock project file " & FileWithPath)
      End If

    Catch ex As Exception
      If blnLocked Then UnlockProject(Me, FileWithPath)
      Throw
    End Try

  End Function

  Public Sub ShowCharLocItemList(ByVal Displaylist As eRecord)
    RaiseEvent ShowCharLocItemListEvent(Displaylist)
  End Sub

  Public Sub FinishedEditing(EditingWhat As eRecord, ID As Integer)
    'Notifies user interface to update after returning from POV form
    ' e.g. rtb care
    RaiseEvent FinishedEditingEvent(EditingWhat, ID)
  End Sub


  ''' <summary>
  ''' Runs on each timer tick and does a critical save if any save has been requested. When Save
  ''' returns False because another write was running, the tokens stay and the next tick tries
  ''' again.
  ''' </summary>
  Private Sub SaveTimer_Tick(sender As Object, e As System.EventArgs) Handles SaveTimer.Elapsed
    Try
      If SaveTokens.Count > 0 Then
        cLog.AddAction("Triggering auto save. Token count: " & SaveTokens.Count)
        RaiseEvent Progress("Autosaving project")
        If Save(True) = False Then
          RaiseEvent Progress("Autosave failed")
          cLog.AddAction("Auto save failed, keeping save tokens")
        End If
      End If
    Catch ex As Exception
      cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
    End Try
  End Sub

  ''' <summary>
  ''' Used only as a count of pending save requests; the pushed values are never read.
  ''' </summary>
  Private SaveTokens As New Stack(Of Boolean)

  Public Sub StopAutoSaveTimer()
    SaveTimer.Stop()
  End Sub

  ''' <summary>
  ''' Gives .yw5, .yw6 or .yw7 from the current version.
  ''' </summary>
  Public Function ProjectExtension() As String
    Return ".yw" & mvarUsingYWVersion
  End Function

  Public Sub RemoveBlankLines(ProtectUnused As Boolean)
    Dim sc As clsScene
    Try
      For I = Scenes.FirstIndex To Scenes.LastIndex
        sc = Scenes.ByIndex(I)
        RemoveBlankLines(ProtectUnused, sc)
      Next
    Catch ex As Exception
      Throw
    End Try
  End Sub

  ''' <summary>
  ''' ProtectUnused leaves unused scenes untouched. The markup is trimmed, doubled line breaks are
  ''' collapsed and leading breaks removed, and the scene is saved only if its length changed.
  ''' </summary>
  Public Sub RemoveBlankLines(ProtectUnused As Boolean, Sc As clsScene)

    Try
      If (ProtectUnused And Not Sc.Unused) Or ProtectUnused = False Then
        Dim str As String = Sc.Markup.Trim
        str = cText.RemoveDblCRLF(str)
        str = cText.RemoveDblLF(str)
        str = cText.RemoveCRLFFromStartF(str)
        If str.Length <> Sc.Markup.Length Then
          Sc.Markup = str
          Sc.Save()
        End If
      End If
    Catch ex As Exception
      Throw
    End Try
  End Sub

  ''' <summary>
  ''' After the scene type is set, the owning chapter takes the same type if every scene in it now
  ''' matches.
  ''' </summary>
  Public Sub SetSceneType(ScID As Integer, DesiredType As ChapterOrSceneType)
    If ScID <= 0 Then Return
    Dim cSc As clsScene = SceneByID(ScID)
    cSc.Type = DesiredType
    cSc.Save()
    SetChapterTypeFromScenes(ChapterThatOwns(ScID).ID, DesiredType)
  End Sub

  ''' <summary>
  ''' A chapter with no scenes also counts as all matching, so it takes the type.
  ''' </summary>
  Public Sub SetChapterTypeFromScenes(ChID As Integer, DesiredType As ChapterOrSceneType)
    If ChID <= 0 Then Return
    Dim blnAllScenesMatch As Boolean = True
    Dim cC As clsChapter = ChapterByID(ChID)
    For Each cSc As clsScene In ScenesInChapter(ChID, True)
      If cSc.Type <> DesiredType Then blnAllScenesMatch = False
    Next
    If blnAllScenesMatch Then
      cC.Type = DesiredType
      cC.Save()
    End If
  End Sub

  Public Sub SetChapterTypeWithScenes(ChID As Integer, DesiredType As ChapterOrSceneType)
    If ChID <= 0 Then Return
    Try
      cLog.Add("Setting chapter ID " & ChID & " to " & DesiredType.ToString)
      Dim cC As clsChapter = ChapterByID(ChID)
      Dim intOldType As ChapterOrSceneType = cC.Type
      cC.Type = DesiredType
      Try 'The new chapter...
        For Each cSc As clsScene In ScenesInChapter(ChID, True)
          'Don't change to unused from the Note or Todo migration
          If Not (DesiredType = ChapterOrSceneType.Unused And (cSc.Type = ChapterOrSceneType.Note Or cSc.Type = ChapterOrSceneType.Todo)) Then
            If intOldType = ChapterOrSceneType.Unused And DesiredType = ChapterOrSceneType.Normal Then
              'Don't change scene format if changing Unused chapter to Normal
              'Likely that a hidden Chapter contains the Todo / Note scenes / chapters
              If Not (cSc.Type = ChapterOrSceneType.Note Or cSc.Type = ChapterOrSceneType.Todo) Then
                cSc.Type = DesiredType
                cSc.Save()
              End If
            Else
              cSc.Type = DesiredType
              cSc.Save()
            End If
          End If
        Next
      Catch ex As Exception
        cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
      End Try
      cC.Save()
    Catch ex As Exception
      cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
    End Try
  End Sub
  ''' <summary>
  ''' Rewrites the first number in each chapter title as a running count; chapters whose titles have
  ''' no digits are skipped and do not use up a number. Example: Prologue, Chapter 5, Chapter 9
  ''' become Prologue, Chapter 1, Chapter 2. Because the match is the first run of digits, replacing
  ''' the first occurrence of its text changes exactly that run.
  ''' </summary>
  Public Sub RenumberChapters()
    Try

      Dim cCh As clsChapter
      Dim intChapNum As Integer
      Dim chm As System.Text.RegularExpressions.Match
      intChapNum = 1
      For Each cCh In Chapters
        chm = System.Text.RegularExpressions.Regex.Match(cCh.Title, "[0-9]+")
        If chm.Success Then
          If chm.Value <> intChapNum.ToString Then
            cCh.Title = CompatStd.Replace(cCh.Title, chm.Value, intChapNum.ToString, 1, 1, CompatStd.CompareMethod.Binary)
          End If
          intChapNum += 1
        End If
      Next

      RaiseDidSomething(New ProjectUpdateChangedAll(eRecord.AllChapters))
    Catch ex As Exception
      Throw
    End Try
  End Sub

  ''' <summary>
  ''' Same renumbering for the scenes of one chapter, in list order; each changed scene is saved.
  ''' </summary>
  Public Sub RenumberScenes(ChID As Integer)
    Dim cCh As clsChapter = ChapterByID(ChID)
    Dim cSc As clsScene
    Dim I As Integer
    Dim intScID As Integer
    Dim intSceneNum = 1
    Dim chm As System.Text.RegularExpressions.Match
    Try
      For I = 1 To cCh.SceneCount
        intScID = cCh(I)
        cSc = SceneByID(intScID)
        chm = System.Text.RegularExpressions.Regex.Match(cSc.Title, "[0-9]+")
        If chm.Success Then
          If chm.Value <> intSceneNum.ToString Then
            cSc.Title = CompatStd.Replace(cSc.Title, chm.Value, intSceneNum.ToString, 1, 1, CompatStd.CompareMethod.Binary)
            cSc.Save()
          End If
          intSceneNum += 1
        End If
      Next

    Catch ex As Exception
      Throw
    End Try
  End Sub
  ''' <summary>
  ''' Searches forward through the visible scenes (those ScenesInChapter returns without unused
  ''' ones) for the next scene with the same viewpoint. In the current chapter the search starts at
  ''' the count of visible scenes up to this one plus one, so the scene itself is skipped; later
  ''' chapters start at 1. Returns -1 if there is no such scene.
  ''' </summary>
  Public Function NextSceneWithSameViewpoint(ScID As Integer) As Integer
    'Returns ID of next scene in the manuscript with same viewpoint (or -1)
    Dim intStartCh As Integer = ChapterIndex(SceneByID(ScID).BelongsToChID)
    Dim intStartSc As Integer = FilteredSceneCountUpTo(ChapterByIndex(intStartCh), ChapterByIndex(intStartCh).SceneIndex(ScID)) + 1
    Dim cCurrentChapter As clsChapter
    Dim cMovingScene As clsScene = SceneByID(ScID)
    Dim intVp As Integer = cMovingScene.ViewPointID
    Dim intScID As Integer = -1

    For I As Integer = intStartCh To ChapterCount
      cCurrentChapter = ChapterByIndex(I)
      If intStartSc = -1 Then intStartSc = 1
      ' Example: visible scenes A, B and C, with A and C sharing a viewpoint. Starting at A gives
      ' a start of 2, B is skipped and C is returned.
      For J As Integer = intStartSc To ScenesInChapter(cCurrentChapter.ID, False).Count
        cMovingScene = ScenesInChapter(cCurrentChapter.ID, False).ByIndex(J)
        If cMovingScene.ViewPointID = intVp Then
          intScID = cMovingScene.ID
          Exit For
        End If
      Next
      intStartSc = 1
      If intScID <> -1 Then Exit For
    Next
    Return intScID
  End Function

  ''' <summary>
  ''' Backward counterpart. It counts the visible scenes before this one to find where to start,
  ''' scans back to 1, then moves to earlier chapters, starting each from its last visible scene.
  ''' </summary>
  Public Function PrevSceneWithSameViewpoint(ScID As Integer) As Integer
    'Returns ID of prev scene in the manuscript with same viewpoint (or -1)
    Dim intStartCh As Integer = ChapterIndex(SceneByID(ScID).BelongsToChID)
    Dim cCurrentChapter As clsChapter
    Dim cMovingScene As clsScene = SceneByID(ScID)
    Dim intVp As Integer = cMovingScene.ViewPointID
    Dim intStartSc As Integer = FilteredSceneCountUpTo(ChapterByIndex(intStartCh), ChapterByIndex(intStartCh).SceneIndex(ScID) - 1)
    ' 0 skips the current chapter. -1 means "start from the last listed scene of the chapter".
    Dim intScID As Integer = -1

    For I As Integer = intStartCh To 1 Step -1
      cCurrentChapter = ChapterByIndex(I)
      If intStartSc = -1 Then intStartSc = ScenesInChapter(cCurrentChapter.ID, False).Count
      For J As Integer = intStartSc To 1 Step -1
        cMovingScene = ScenesInChapter(cCurrentChapter.ID, False).ByIndex(J)
        If cMovingScene.ViewPointID = intVp Then
          intScID = cMovingScene.ID
          Exit For
        End If
      Next
      If intScID <> -1 Then Exit For
      intStartSc = -1
    Next
    Return intScID
  End Function

  ''' <summary>
  ''' Counts visible scenes whose position in the full list is at most FullIndex. Example: the list
  ''' 10, 11, 12, 13 with 11 unused and FullIndex 3 gives 2 (scenes 10 and 12).
  ''' </summary>
  Private Function FilteredSceneCountUpTo(cCh As clsChapter, FullIndex As Integer) As Integer
    Dim intCount As Integer = 0
    For Each cSc As clsScene In ScenesInChapter(cCh.ID, False)
      If cCh.SceneIndex(cSc.ID) <= FullIndex Then intCount += 1
    Next
    Return intCount
  End Function

End Class
