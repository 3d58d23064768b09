Public Enum eRecord
    ''' <summary>
    ''' eProject is -1 here but 1 in eRecord_Static. Values differ by two, so never cast between
    ''' them.
    ''' </summary>
    eProject = -1
    eChapter = 0
    eCharacter = 1
    eScene = 2
    eDesc = 3
    eNote = 4
    eLocation = 5
    eItem = 6
    ScenesInChapter = 7
    AllChapters = 8
    AllScenes = 9
    AllNotes = 10
    AllLocations = 11
    AllItems = 12
    AllChars = 13
    None = 99
    ' The names the program uses: a kind of record, whether one or a list of them is meant.
    Project = eProject
    Chapter = eChapter
    clsChapter = eChapter
    Character = eCharacter
    [Char] = eCharacter
    Chars = eCharacter
    Characters = eCharacter
    ercharacter = eCharacter
    Charlist = eCharacter
    CharacterList = eCharacter
    clsCharacter = eCharacter
    Scene = eScene
    clsScene = eScene
    Note = eNote
    Notes = eNote
    clsNote = eNote
    Location = eLocation
    Loc = eLocation
    Locations = eLocation
    LocationList = eLocation
    clsLocation = eLocation
    Item = eItem
    Items = eItem
    Itemlist = eItem
    clsItem = eItem
    NotSet = None
    Null = None
    ' What is being dragged: a link to a record, a group of records, a global record, terms, a file.
    CharacterLink = 20
    LocationLink = 21
    ItemLink = 22
    CharacterGroup = 23
    LocationGroup = 24
    ItemGroup = 25
    NoteGroup = 26
    [Global] = 27
    Terms = 28
    File = 29
    ' Records dragged onto scenes to be added to them; a plot thread.
    AddChar = 30
    AddItem = 31
    AddLoc = 32
    Plot_Thread = 33

End Enum


Public Enum eCopyWhat
    Selected = 1
    Chapters = 2
    All = 3
    Scene = 4
    Chapter = 5
    Desc = 6
    ToSelectedChapters = 7
    AllScenes = 8
End Enum

Public Enum eCopyWhere
    Titles = 1
    Description = 2
    Title = Titles
    Desc = Description
    ToDescription = Description
    SelectedScenes = 3
End Enum

Public Enum ChapterOrSceneType
    Unused = -1
    Normal = 0
    Note = 1
    Todo = 2
    Regular = Normal
    Notes = Note
    NotesScene = Note
    TodoScene = Todo
End Enum

''' <summary>
''' The scene type whose scenes an included project's chapter contributes.
''' </summary>
Public Enum eSceneType
    ChapterHeading = ChapterOrSceneType.Normal
End Enum


'didwhat values
Public Enum eDidWhat
    Added
    Saved
    Removed
    Changed
    Closed
    Sorted
    Undo
    Inserted
    Renamed
    SavedLast
    ' The program's windows read the records' notices under these names.
    Edited = Changed
    Deleted = Removed
    Updated = Saved
    Created = Added
End Enum

Public Enum eImportType
    Text = 1
    Rtf = 2
    DocX = 3
    typeTXT = Text
    typeRTF = Rtf
    typeDocX = DocX
End Enum

Public Enum eFinalExportType
    PlainText = 1
    Html = 2
    Latex = 3
    Rtf = 4
    Ebook = 5
    DocX = 6
    Markup = 7
    Epub = Ebook
    Odt = 8
    Txt = PlainText
    Text = PlainText
    Doc = DocX
    ForRTF = Rtf
End Enum

Public Enum eGenerateType
    PlainText = 1
    HTML = 2
    Latex = 3
    RTF = 4
    ''' <summary>
    ''' Value 5 is skipped so shared members keep their eFinalExportType numbers; RTFChapters has no
    ''' counterpart.
    ''' </summary>
    DocX = 6
    Markup = 7
    RTFChapters = 99
    ePub = 5
    Text = PlainText
    Txt = PlainText
    Doc = DocX
    Odt = 8
    UItext = 9
End Enum

Public Enum eRecord_Static
    eProject = 1
    eChapter = 2
    eCharacter = 3
    eScene = 4
    eDesc = 5
    eNote = 6
    eLocation = 7
    eItem = 8
    Location = eLocation
    Item = eItem
    Character = eCharacter
End Enum

Public Enum LineSpacing
    SingleSpaced = 0
    OnePointTwoSpaced = 1
    OnePointFiveSpaced = 2
    DoubleSpaced = 3
    OnePointTwoFiveSpaced = 4
    [Single] = SingleSpaced
    [Double] = DoubleSpaced
    OnePointFive = OnePointFiveSpaced
    OneAndAHalf = OnePointFiveSpaced
    OnePointTwo = OnePointTwoSpaced
    OnePointTwoPointFive = OnePointTwoFiveSpaced

End Enum
