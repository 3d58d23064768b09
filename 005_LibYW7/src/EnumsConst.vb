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

End Enum


Public Enum eCopyWhat
    Selected = 1
    Chapters = 2
    All = 3
End Enum

Public Enum eCopyWhere
    Titles = 1
    Description = 2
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
End Enum

Public Enum eImportType
    Text = 1
    Rtf = 2
    DocX = 3
End Enum

Public Enum eFinalExportType
    PlainText = 1
    Html = 2
    Latex = 3
    Rtf = 4
    Ebook = 5
    DocX = 6
    Markup = 7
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
End Enum

Public Enum LineSpacing
    SingleSpaced = 0
    OnePointTwoSpaced = 1
    OnePointFiveSpaced = 2
    DoubleSpaced = 3

End Enum
