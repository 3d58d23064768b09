' Holds one scene of a project: its markup text, timing offsets, goal, conflict and outcome notes,
' linked character, location and item IDs, export conditions and numbered version slots, with some
' values in private fields and others in the inherited cFields store. Setting Markup stamps a
' change time and raises flags, and the plain text, word and letter counts and the RTF file are
' then rebuilt lazily from those flags when they are read or saved. DataAsXML writes the scene as
' a tab-indented SCENE block, and CreateFromXML clears the object, reads the export flags and
' counts itself and then hands the remaining tags to UpdateFromXML, so writer and readers must
' agree tag by tag. For version 5 projects the text lives in a separate numbered RTF file handled
' by GenerateRTFFilename, SaveRTFV5 and LoadRTFV5, while later versions embed the markup in a
' SceneContent tag.
Imports System.IO
Imports LibLorbeto
Imports LibLorbeto.XMLClasses
Imports System.Reflection
Imports System.Text
Imports LibLorbeto.Globals
Imports LibLorbeto.Compat

''' <summary>
''' The SceneType field decides what kind of entry this is: 0 is a normal scene, 1 a note and 2 a
''' to-do item, as the IsNote, IsTodo and NormalType checks below show.
''' </summary>
Public Class clsScene
    Inherits clsBase

    ''' <summary>
    ''' Records which temporary file format, if any, the scene is being edited in; EditingAs starts
    ''' at NONE.
    ''' </summary>
    Public Enum eEditingAs
        NONE = 0
        [RTF] = 1
        [DOCX] = 2
    End Enum

    ''' <summary>
    ''' The only member maps straight onto the normal chapter-or-scene type, so its value is
    ''' whatever ChapterOrSceneType.Normal is.
    ''' </summary>
    Public Enum enumType
        Scene = ChapterOrSceneType.Normal
    End Enum

    ''' <summary>
    ''' DataAsXML writes these two tags on their own lines, one tab in, around everything else it
    ''' emits.
    ''' </summary>
    Public Const OpenTag As String = "<SCENE>"
    Public Const CloseTag As String = "</SCENE>"

    Public EditingAs As eEditingAs = eEditingAs.NONE
    ''' <summary>
    ''' Used only by ContentAsHTMLExport to turn the stored markup into HTML.
    ''' </summary>
    Private cMarkupToHTML As clsMarkupToHTML = New clsMarkupToHTML()
    ''' <summary>
    ''' Holds the scene text; writes should go through the Markup property so the change time,
    ''' recount and RTF flags move with it, and only UpdateFromXML assigns it directly.
    ''' </summary>
    Private strMarkup As String = ""
    Property TempRTFFile As String = ""
    Property TempDOCXFile As String = ""
    Public AddedToProject As Boolean


    ''' <summary>
    ''' Cached plain text, valid only while LastConvertedToPlain equals LastChangedContent.
    ''' </summary>
    Dim mvarPlainText As String = ""
    ''' <summary>
    ''' Raised by the Markup setter and cleared only by a successful write in SaveRTFV5.
    ''' </summary>
    Dim RTFNeedsSaving As Boolean
    Dim mvarRTFFile As String = ""
    ''' <summary>
    ''' Paired with LastChangedContent: when the two differ, ConvertToPlainIfNeeded rebuilds
    ''' mvarPlainText.
    ''' </summary>
    Dim LastConvertedToPlain As Date

    Dim NeedsSaving As Boolean

    Private mvarLastUpdated As Date
    Dim LastChangedContent As Date
    Dim mvarEditingExternal As Boolean
    Dim mvarBelongsToChID As Integer
    Public ExportWhen As clsExportWhen = New clsExportWhen()
    ''' <summary>
    ''' The serialising code reads and writes indexes 1 to 4 only, and turns any zero there into 1.
    ''' </summary>
    Dim mvarField(5) As Integer
    Dim mvarReactionScene As Boolean
    Dim mvarSubplot As Boolean
    ''' <summary>
    ''' A new scene starts at status 1, which DataAsXML always writes.
    ''' </summary>
    Dim mvarStatus As Integer = 1
    Dim mvarWordCount As Integer
    Dim mvarLetterCount As Integer

    ''' <summary>
    ''' Empty until the markup first changes; afterwards a UTC stamp in the form yyyyMMdd.HHmm kept
    ''' in cFields.
    ''' </summary>
    Public ReadOnly Property MarkupLastUpdated() As String
        Get
            Return cFields.Str("MarkupLastUpdated", "")
        End Get
    End Property

    Private Sub SetMarkupUpdated()
        ' The fixed-width, most-significant-first layout lets these stamps be compared as plain
        ' strings.
        cFields.Str("MarkupLastUpdated", "") = Format(Date.Now.ToUniversalTime, "yyyyMMdd.HHmm")
    End Sub

    ''' <summary>
    ''' Reads and writes pass through cMetadata, whose object UpdateFromXML replaces on each load,
    ''' so nothing should keep a reference to the old one.
    ''' </summary>
    Public Property Metadata As String
        Get
            Return cMetadata.CachedOrLive()
        End Get
        Set(value As String)
            cMetadata.CacheMetadata(value)
        End Set
    End Property

    ''' <summary>
    ''' Versions are kept in cFields as numbered slots, SceneVersion1, SceneVersion2 and so on, with
    ''' matching SceneVersionTitle keys, and this count marks the highest slot in use.
    ''' </summary>
    Public Property VersionCount As Integer
        Get
            Return cFields.Int("SceneVersionCount", 0)
        End Get
        Set(value As Integer)
            cFields.Int("SceneVersionCount", 0) = value
        End Set
    End Property

    Public Property VersionIndex As Integer
        Get
            ' Returns -1 when no index has been stored yet.
            Return cFields.Int("SceneVersionIndex", -1)
        End Get
        Set(value As Integer)
            cFields.Int("SceneVersionIndex", 0) = value
        End Set
    End Property

    ''' <summary>
    ''' Being the default property, scene(3) reads or writes the cFields key SceneVersion3; a
    ''' missing slot reads as an empty string.
    ''' </summary>
    Default Public Property VersionContent(ByVal Index As Integer) As String
        Get
            Return cFields.Str("SceneVersion" & CStr(Index), "")
        End Get
        Set(value As String)
            cFields.Str("SceneVersion" & CStr(Index), "") = value
        End Set
    End Property

    Public Property VersionTitle(ByVal Index As Integer) As String
        Get
            Return cFields.Str("SceneVersionTitle" & CStr(Index), "")
        End Get
        Set(value As String)
            cFields.Str("SceneVersionTitle" & CStr(Index), "") = value
        End Set
    End Property

    ''' <summary>
    ''' Closes the gap left by a removed slot. With three versions and Index 2, the keys for slot 2
    ''' are dropped, the loop copies slot 3 into slot 2, the keys for slot 3 are removed, and the
    ''' count falls to 2. Any exception is swallowed, leaving the slots as far as the steps got.
    ''' </summary>
    Public Sub RemoveVersion(ByVal Index As Integer)
        Try
            cFields.Remove("SceneVersionTitle" & CStr(Index))
            cFields.Remove("SceneVersion" & CStr(Index))
            ' Each pass pulls the next slot down one place, so all later versions keep their
            ' order.
            For Count As Integer = Index To VersionCount - 1
                VersionContent(Count) = VersionContent(Count + 1)
                VersionTitle(Count) = VersionTitle(Count + 1)
            Next Count
            ' After the shift the top slot is a duplicate of the one below it, so its keys are
            ' removed before the count drops.
            cFields.Remove("SceneVersionTitle" & CStr(VersionCount))
            cFields.Remove("SceneVersion" & CStr(VersionCount))
            VersionCount -= 1
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Every assignment goes through here, so content loaded from RTF or set by the editor moves
    ''' the change time and flags together.
    ''' </summary>
    Public Property Markup As String
        Get
            Return strMarkup
        End Get
        Set(value As String)
            ' Only a real change moves the stored stamp, but the lines below still run for an
            ' unchanged value, so assigning the same text still forces a recount and an RTF
            ' resave.
            If value <> strMarkup Then
                SetMarkupUpdated()
            End If
            strMarkup = value
            LastChangedContent = Date.Now
            ' Resetting to Date.MinValue guarantees ConvertToPlainIfNeeded sees a mismatch even
            ' when Date.Now returns the same value as the previous change.
            LastConvertedToPlain = Date.MinValue
            RTFNeedsSaving = True
            UpdateCount = True
        End Set
    End Property

    Public Function ContentAsHTMLExport() As String
        Return cMarkupToHTML.MarkupToHTMLExport(strMarkup, True)
    End Function

    ''' <summary>
    ''' SceneType 1 in cFields marks a note; a missing field reads as 0.
    ''' </summary>
    Public ReadOnly Property IsNote As Boolean
        Get
            If cFields.Int("SceneType", 0) = 1 Then
                IsNote = True
            Else
                IsNote = False
            End If
        End Get
    End Property

    Public ReadOnly Property IsTodo As Boolean
        Get
            If cFields.Int("SceneType", 0) = 2 Then
                IsTodo = True
            Else
                IsTodo = False
            End If
        End Get
    End Property

    ''' <summary>
    ''' True only for a SceneType of 0 that is not also flagged Unused, which is how an unused
    ''' normal scene is stored.
    ''' </summary>
    Public ReadOnly Property ActiveContent As Boolean
        Get
            If NormalType And Not Unused Then
                ActiveContent = True
            Else
                ActiveContent = False
            End If
        End Get
    End Property

    Public ReadOnly Property NormalType As Boolean
        Get
            If cFields.Int("SceneType", 0) = 0 Then
                NormalType = True
            Else
                NormalType = False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same result as ActiveContent.
    ''' </summary>
    Public ReadOnly Property RegularScene As Boolean
        Get
            Return ActiveContent
        End Get
    End Property

    ''' <summary>
    ''' The getter folds the Unused flag into the type for normal scenes only, so a note stays a
    ''' note whatever Unused holds.
    ''' </summary>
    Public Property [Type] As ChapterOrSceneType
        Get
            Dim SceneType As ChapterOrSceneType = CType(cFields.Int("SceneType", 0), ChapterOrSceneType)
            If Unused And SceneType = ChapterOrSceneType.Normal Then
                [Type] = ChapterOrSceneType.Unused
            Else
                [Type] = SceneType
            End If
        End Get
        Set(value As ChapterOrSceneType)
            ' Unused is not stored as a SceneType; it is kept as type 0 plus the Unused flag,
            ' which the getter then reports back as Unused.
            If value = ChapterOrSceneType.Unused Then
                cFields.Int("SceneType", 0) = 0
                Unused = True
                Exit Property
            End If
            ' Any type other than normal, such as a note with value 1, also sets Unused, so notes
            ' and to-dos never count as active content.
            If CInt(value) = 0 Then
                Unused = False
            Else
                Unused = True
            End If
            cFields.Int("SceneType", 0) = CInt(value)
        End Set
    End Property

    Public Property ReactionScene() As Boolean
        Get
            Return mvarReactionScene
        End Get
        Set(ByVal value As Boolean)
            mvarReactionScene = value
        End Set
    End Property

    Public Property SubPlot() As Boolean
        Get
            Return mvarSubplot
        End Get
        Set(ByVal value As Boolean)
            mvarSubplot = value
        End Set
    End Property

    ''' <summary>
    ''' Set by MarkExternalEditing and Lock; cleared by MarkNotExternalEditing, Unlock and Clear.
    ''' </summary>
    Dim mvarLocked As Boolean

    Public ReadOnly Property Locked() As Boolean
        Get
            Return mvarLocked
        End Get
    End Property

    Public ReadOnly Property EditingExternal() As Boolean
        Get
            Return mvarEditingExternal
        End Get
    End Property

    Public SpecificDateMode As Boolean
    Public SpecificDateTime As Date
    Dim mvarConflict As String = ""
    Dim mvarGoal As String = ""
    Dim mvarOutcome As String = ""
    Dim mvarMinute As Integer
    Dim mvarHour As Integer
    Dim mvarDay As Integer
    Dim mvarLastsMinutes As Integer
    Dim mvarLastsHours As Integer
    Dim mvarLastsDays As Integer
    Dim mvarCharIDs As clsCollection(Of Integer) = New clsCollection(Of Integer)

    Dim mvarLocIDs As clsCollection(Of Integer) = New clsCollection(Of Integer)
    Dim mvarItemIDs As clsCollection(Of Integer) = New clsCollection(Of Integer)


    Public cMetadata As New clsMetadata
    Public Const ObjectName As String = "Scene"

    Public ReadOnly Property CharIDs() As clsCollection(Of Integer)
        Get
            Return mvarCharIDs
        End Get
    End Property

    Public ReadOnly Property ItemIDs() As clsCollection(Of Integer)
        Get
            Return mvarItemIDs
        End Get
    End Property

    Public ReadOnly Property LocIDs() As clsCollection(Of Integer)
        Get
            Return mvarLocIDs
        End Get
    End Property

    ''' <summary>
    ''' Sets the external-editing and lock flags together; Unlock clears only the lock, so
    ''' EditingExternal stays set until MarkNotExternalEditing is called.
    ''' </summary>
    Public Sub MarkExternalEditing()
        mvarEditingExternal = True
        mvarLocked = True
    End Sub

    Public Sub MarkNotExternalEditing()
        mvarEditingExternal = False
        mvarLocked = False
    End Sub

    ''' <summary>
    ''' The day, hour and minute values are offsets, so day 2, hour 3 and minute 30 give a time two
    ''' days, three hours and thirty minutes after Date.MinValue.
    ''' </summary>
    Public ReadOnly Property StartDate() As Date
        Get
            StartDate = Date.MinValue.AddDays(Day_Renamed).AddHours(Hour_Renamed).AddMinutes(Minute_Renamed)
        End Get
    End Property

    ''' <summary>
    ''' The backing fields of these two auto-properties are read and written directly by the XML
    ''' code below.
    ''' </summary>
    Public Property AppendToPrevious As Boolean
    Public Property ExportCondSpecific As Boolean

    ''' <summary>
    ''' Each ExportWhen property here maps one output format onto the ExportWhen object; the markup
    ''' format has no property and is reached only through XML.
    ''' </summary>
    Public Property ExportWhenRTF As Boolean
        Get
            Return ExportWhen.IsFor(eGenerateType.RTF)
        End Get
        Set(value As Boolean)
            If value Then
                ExportWhen.AllowRTF()
            Else
                ExportWhen.DenyRTF()
            End If
        End Set
    End Property

    Public Property ExportWhenRTFChapters As Boolean
        Get
            Return ExportWhen.IsFor(eGenerateType.RTFChapters)
        End Get
        Set(value As Boolean)
            If value Then
                ExportWhen.AllowRTFChapters()
            Else
                ExportWhen.DenyRTFChapters()
            End If
        End Set
    End Property

    Public Property ExportWhenHTML As Boolean
        Get
            Return ExportWhen.IsFor(eGenerateType.HTML)
        End Get
        Set(value As Boolean)
            If value Then
                ExportWhen.AllowHTML()
            Else
                ExportWhen.DenyHTML()
            End If
        End Set
    End Property

    Public Property ExportWhenDocX As Boolean
        Get
            Return ExportWhen.IsFor(eGenerateType.DocX)
        End Get
        Set(value As Boolean)
            If value Then
                ExportWhen.AllowDocX()
            Else
                ExportWhen.DenyDocX()
            End If
        End Set
    End Property

    Public Property ExportWhenText As Boolean
        Get
            Return ExportWhen.IsFor(eGenerateType.PlainText)
        End Get
        Set(value As Boolean)
            If value Then
                ExportWhen.AllowText()
            Else
                ExportWhen.DenyText()
            End If
        End Set
    End Property

    Public Property ExportWhenLaTeX As Boolean
        Get
            Return ExportWhen.IsFor(eGenerateType.Latex)
        End Get
        Set(value As Boolean)
            If value Then
                ExportWhen.AllowLaTeX()
            Else
                ExportWhen.DenyLaTeX()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored in cFields rather than a private field, so it travels with the base XML.
    ''' </summary>
    Public Property UseExporterTags As Boolean
        Get
            Return cFields.Bool("UseExporterTags", False)
        End Get
        Set(value As Boolean)
            cFields.Bool("UseExporterTags", False) = value
        End Set
    End Property

    ''' <summary>
    ''' The tag list lives in cFields under ActiveExporterTags, and the two methods below add to it
    ''' or empty it.
    ''' </summary>
    Public ReadOnly Property ActiveExporterTags() As clsCollection(Of String)
        Get
            Return cFields.Collection("ActiveExporterTags")
        End Get
    End Property

    Public Sub AddToActiveExporterTags(ByVal Tag As String)
        cFields.AddToCollection("ActiveExporterTags", Tag)
    End Sub

    Public Sub ClearActiveExporterTags()
        cFields.EraseAllFromCollection("ActiveExporterTags")
    End Sub

    Public Property Outcome() As String
        Get
            Return mvarOutcome
        End Get
        Set(ByVal value As String)
            mvarOutcome = value
        End Set
    End Property

    Public Property Conflict() As String
        Get
            Return mvarConflict
        End Get
        Set(ByVal value As String)
            mvarConflict = value
        End Set
    End Property

    Public Property Goal() As String
        Get
            Return mvarGoal
        End Get
        Set(ByVal value As String)
            mvarGoal = value
        End Set
    End Property

    ' Maybe some rejigging of automation will allow me to get rid of this one?
    Public Property Field(ByVal Index As Integer) As Integer
        Get
            Return mvarField(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarField(Index) = Value
        End Set
    End Property

    Public Property Status() As Integer
        Get
            Return mvarStatus
        End Get
        Set(ByVal Value As Integer)
            mvarStatus = Value
        End Set
    End Property

    Public Property BelongsToChID() As Integer
        Get
            Return mvarBelongsToChID
        End Get
        Set(ByVal Value As Integer)
            mvarBelongsToChID = Value
        End Set
    End Property

    ''' <summary>
    ''' Start-time offsets read by StartDate; DataAsXML writes each only when non-zero, and a
    ''' missing tag loads back as 0.
    ''' </summary>
    Public Property Minute_Renamed() As Integer
        Get
            Return mvarMinute
        End Get
        Set(ByVal Value As Integer)
            mvarMinute = Value
        End Set
    End Property

    Public Property Hour_Renamed() As Integer
        Get
            Return mvarHour
        End Get
        Set(ByVal Value As Integer)
            mvarHour = Value
        End Set
    End Property

    Public Property Day_Renamed() As Integer
        Get
            Return mvarDay
        End Get
        Set(ByVal Value As Integer)
            mvarDay = Value
        End Set
    End Property

    ''' <summary>
    ''' Duration parts, written to XML only when non-zero.
    ''' </summary>
    Public Property LastsMinutes() As Integer
        Get
            Return mvarLastsMinutes
        End Get
        Set(ByVal Value As Integer)
            mvarLastsMinutes = Value
        End Set
    End Property

    Public Property LastsHours() As Integer
        Get
            Return mvarLastsHours
        End Get
        Set(ByVal Value As Integer)
            mvarLastsHours = Value
        End Set
    End Property

    Public Property LastsDays() As Integer
        Get
            Return mvarLastsDays
        End Get
        Set(ByVal Value As Integer)
            mvarLastsDays = Value
        End Set
    End Property

    ''' <summary>
    ''' Set by the Markup setter, Clear and ForceWordcount, and by UpdateFromXML when no stored word
    ''' count was read; cleared once DoCount has run.
    ''' </summary>
    Dim UpdateCount As Boolean

    ''' <summary>
    ''' Counts lazily: the plain text is only converted and counted when a change is pending, and
    ''' only then is the changed event raised.
    ''' </summary>
    Public ReadOnly Property Wordcount() As Integer
        Get
            If (UpdateCount) Then
                DoCount()
                UpdateCount = False
                TriggerChangedEvent()
            End If
            Return mvarWordCount
        End Get
    End Property

    ''' <summary>
    ''' Puts the same number into both counts; it does not clear UpdateCount, so a recount still
    ''' pending will replace these values on the next read.
    ''' </summary>
    Public Sub OverrideWordcount(ByVal NewCount As Integer)
        mvarWordCount = NewCount
        mvarLetterCount = NewCount
    End Sub


    ''' <summary>
    ''' Shares the pending flag with Wordcount but raises no changed event when it does the count.
    ''' </summary>
    Public Function Lettercount() As Integer
        If (UpdateCount) Then
            DoCount()
            UpdateCount = False
        End If
        Return mvarLetterCount
    End Function

    Public Function CharCount() As Integer
        CharCount = mvarCharIDs.Count()
    End Function

    ''' <summary>
    ''' The first character in the 1-based collection is treated as the viewpoint; a scene with no
    ''' characters gives 0.
    ''' </summary>
    Public Function ViewPointID() As Integer
        If mvarCharIDs.Count = 0 Then
            Return 0
        End If
        Return mvarCharIDs(1)
    End Function

    Public Sub MarkUpdated(UpdateTime As DateTime)
        mvarLastUpdated = UpdateTime
    End Sub

    Public Function Lastupdated() As DateTime
        Return mvarLastUpdated
    End Function

    ''' <summary>
    ''' Any failure of the collection lookup, such as an out-of-range index, gives -1.
    ''' </summary>
    Public Function CharIDByIndex(ByVal Index As Integer) As Integer
        Try
            CharIDByIndex = mvarCharIDs(Index)
        Catch ex As Exception
            CharIDByIndex = -1
        End Try
    End Function

    Public Function LocationCount() As Integer
        LocationCount = mvarLocIDs.Count()
    End Function

    ''' <summary>
    ''' Returns -1 when the index is above the count, otherwise whatever the collection holds at
    ''' that position.
    ''' </summary>
    Public Function LocationID(ByVal Index As Integer) As Integer
        If (Index <= mvarLocIDs.Count) Then
            LocationID = mvarLocIDs(Index)
        Else
            LocationID = -1
        End If
    End Function

    Public ReadOnly Property ItemID(ByVal Index As Integer) As Integer
        Get
            If (Index <= mvarItemIDs.Count) Then
                Return mvarItemIDs(Index)
            Else
                Return -1
            End If
        End Get
    End Property

    Public ReadOnly Property CharID(ByVal Index As Integer) As Integer
        Get
            If (Index <= mvarCharIDs.Count) Then
                Return mvarCharIDs(Index)
            Else
                Return -1
            End If
        End Get
    End Property

    Public ReadOnly Property LocationIDByIndex(ByVal Index As Integer) As Integer
        Get
            Return LocationID(Index)
        End Get
    End Property

    Public ReadOnly Property ItemCount() As Integer
        Get
            Return mvarItemIDs.Count
        End Get
    End Property

    Public ReadOnly Property ItemIDByIndex(ByVal Index As Integer) As Integer
        Get
            Return ItemID(Index)
        End Get
    End Property

    ''' <summary>
    ''' Raises the pending flag first so Wordcount always recounts and raises its changed event.
    ''' </summary>
    Public Function ForceWordcount() As Integer
        UpdateCount = True
        ForceWordcount = Wordcount()
    End Function

    Private Sub ConvertToPlainIfNeeded()
        ' Make sure the plain text version is up to date
        If (LastChangedContent <> LastConvertedToPlain) Then
            ' Strip the RTF
            mvarPlainText = cRTF.StripMarkupFormatting(strMarkup)
            ' Remove extra spaces, carriage returns etc.
            mvarPlainText = cText.RemoveLFFromEndF(mvarPlainText)
            ' Trimming also removes leading and trailing spaces, which matters because the letter
            ' count is the length of this text.
            mvarPlainText = mvarPlainText.Trim()
            LastConvertedToPlain = LastChangedContent
        End If
    End Sub

    Public Function PlainText() As String
        ConvertToPlainIfNeeded()
        Return mvarPlainText
    End Function

    Public Sub RemoveCharByID(ByVal ID As Integer)
        ' The ID is also the collection key, so removal is by its string form.
        If mvarCharIDs.Contains(ID) Then
            mvarCharIDs.Remove(CStr(ID))
        End If

    End Sub

    ''' <summary>
    ''' Each ID is added with its own string as the key, and the Contains check keeps it from being
    ''' added twice.
    ''' </summary>
    Public Sub AddCharByID(ByVal ID As Integer)
        If mvarCharIDs.Contains(ID) = False Then
            mvarCharIDs.Add(ID, CStr(ID))
        End If
    End Sub

    Public Sub AddLocationByID(ByVal ID As Integer)
        If mvarLocIDs.Contains(ID.ToString) = False Then
            mvarLocIDs.Add(ID, ID.ToString())
        End If
    End Sub

    Public Sub RemoveLocationByID(ByVal ID As Integer)
        If mvarLocIDs.Contains(CStr(ID)) Then
            mvarLocIDs.Remove(CStr(ID))
        End If
    End Sub

    Public Sub AddItemByID(ByVal ID As Integer)
        If mvarItemIDs.Contains(CStr(ID)) = False Then
            mvarItemIDs.Add(ID, ID.ToString())
        End If
    End Sub

    ''' <summary>
    ''' A missing ID is logged rather than raised.
    ''' </summary>
    Public Sub RemoveItemByID(ByVal ID As Integer)
        If mvarItemIDs.Contains(CStr(ID)) Then
            mvarItemIDs.Remove(CStr(ID))
        Else
            cLog.AddAction("Tried to remove item ID " & CStr(ID) & " but it's not in the project.")
        End If
    End Sub

    ''' <summary>
    ''' Empties the ID collections, lock and RTF file name and flags a recount, but leaves strMarkup
    ''' and the private timing, note and count fields for the XML readers to overwrite.
    ''' </summary>
    Public Sub Clear()
        BaseClear()
        mvarLocked = False
        mvarCharIDs.Clear()
        mvarLocIDs.Clear()
        mvarItemIDs.Clear()
        mvarPlainText = ""
        mvarRTFFile = ""
        RTFNeedsSaving = False
        ExportWhen.Clear()
        UpdateCount = True
    End Sub

    Public Sub ClearRTFFilename()
        mvarRTFFile = ""
    End Sub

    Public ReadOnly Property RTFFilename() As String
        Get
            Return mvarRTFFile
        End Get
    End Property

    Public Sub Unlock()
        mvarLocked = False
    End Sub

    Public Sub Lock()
        mvarLocked = True
    End Sub

    ''' <summary>
    ''' Moves the given character to the front so it becomes the viewpoint, keeping the old
    ''' viewpoint as an ordinary member. With characters 5, 7 and 9 and a new ID of 9, 9 is removed
    ''' and reinserted first, giving 9, 5, 7. A save event is raised and exceptions are swallowed.
    ''' </summary>
    Public Sub ChangeViewpointByID(ByVal NewViewpointID As Integer)
        Try
            If (mvarCharIDs.Count > 0) AndAlso NewViewpointID > 0 Then
                RemoveCharByID(NewViewpointID)
            End If

            If mvarCharIDs.Count = 0 Then
                If (NewViewpointID > 0) Then
                    ' Holds the specified VP when the only character is re-inserted
                    mvarCharIDs.Add(NewViewpointID, CStr(NewViewpointID))
                End If
            Else
                mvarCharIDs.Add(NewViewpointID, CStr(NewViewpointID), 1)
            End If
            TriggerSaveEvent()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Replaces the old viewpoint instead of keeping it. With 5, 7, 9 and new ID 9, slot 1 goes (7,
    ''' 9), then 9 is removed (7) and put first, giving 9, 7; with new ID 3 the result is 3, 7, 9.
    ''' IDs of 0 or below do nothing and no save event is raised.
    ''' </summary>
    Public Sub SetViewpointByID(ByVal NewViewpointID As Integer)
        Try
            If NewViewpointID > 0 Then
                If CharCount() > 0 Then mvarCharIDs.Remove(1)
                If CharCount() > 0 Then
                    RemoveCharByID(NewViewpointID)
                End If
                If CharCount() = 0 Then
                    If (NewViewpointID > 0) Then
                        ' Holds the specified VP when the only character is re-inserted
                        mvarCharIDs.Add(NewViewpointID, CStr(NewViewpointID))
                    End If
                Else
                    mvarCharIDs.Add(NewViewpointID, CStr(NewViewpointID), 1)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Counts words in the current plain text, with the hyphen rule taken from settings, and sets
    ''' the letter count to that text's full length including spaces.
    ''' </summary>
    Public Sub DoCount()
        Dim HyphenatedEqualsOneWord As Boolean

        HyphenatedEqualsOneWord = cSettings.sGet("HyphenatedEqualsOneWord", False)

        ConvertToPlainIfNeeded()

        mvarWordCount = cText.Wordcount(mvarPlainText, True, HyphenatedEqualsOneWord)
        mvarLetterCount = mvarPlainText.Length()
    End Sub

    Public Function DataAsXML_YW7_ONLY() As String
        Return DataAsXML(7, "")
    End Function


    ''' <summary>
    ''' Writes optional tags only when they hold something (non-empty text, non-zero numbers, true
    ''' flags), so a missing tag on load means the default. Writing also changes the scene: notes
    ''' and to-dos are flagged Unused, zero Field values become 1, and for version 5 a file name may
    ''' be created and the RTF saved.
    ''' </summary>
    Public Function DataAsXML(ByVal YWProjectVer As Integer, ByVal ProjectPath As String) As String
        DataAsXML = ""
        ' The missing path is only logged; the method carries on and the version 5 branch then
        ' works with an empty project path.
        If (YWProjectVer = 5 And ProjectPath.Length() = 0) Then
            cLog.AddError("FATAL ERROR - version 5 attempting to use DATAASXML in clsScenes with no projectpath supplied.", MethodBase.GetCurrentMethod())
        End If
        Try
            Dim NewData As String
            Dim Count As Integer
            Dim XMLData As StringBuilder = New StringBuilder

            ' Keeps the stored Unused flag in line with the type rule that notes and to-dos are
            ' never active.
            If IsNote Or IsTodo Then Unused = True

            XMLData.AppendLine(vbTab + OpenTag)
            XMLData.Append(BaseDataAsXML())


            NewData = vbTab & vbTab & cXML.EncloseInt(mvarBelongsToChID, "BelongsToChID")
            XMLData.AppendLine(NewData)

            If (mvarGoal.Length() > 0) Then
                NewData = vbTab & vbTab & cXML.EncloseCData(mvarGoal, "Goal")
                XMLData.AppendLine(NewData)
            End If
            If (mvarConflict.Length() > 0) Then
                NewData = vbTab & vbTab & cXML.EncloseCData(mvarConflict, "Conflict")
                XMLData.AppendLine(NewData)
            End If
            If (mvarOutcome.Length() > 0) Then
                NewData = vbTab & vbTab & cXML.EncloseCData(mvarOutcome, "Outcome")
                XMLData.AppendLine(NewData)
            End If

            If (mvarMinute <> 0) Then
                NewData = vbTab & vbTab & cXML.EncloseInt(mvarMinute, "Minute")
                XMLData.AppendLine(NewData)
            End If
            If (mvarHour <> 0) Then
                NewData = vbTab & vbTab & cXML.EncloseInt(mvarHour, "Hour")
                XMLData.AppendLine(NewData)
            End If
            If mvarDay <> 0 Then
                NewData = vbTab & vbTab & cXML.EncloseInt(mvarDay, "Day")
                XMLData.AppendLine(NewData)
            End If

            If SpecificDateMode Then
                XMLData.AppendLine(vbTab & vbTab & cXML.EncloseBool(SpecificDateMode, "SpecificDateMode"))
            End If

            ' This V6 marker sits between the two SpecificDate tags, so its position in the output
            ' follows from this order.
            If YWProjectVer = 6 Then
                XMLData.AppendLine(vbTab & vbTab & cXML.EncloseBool(True, "V6"))
            End If

            If SpecificDateMode Then
                XMLData.AppendLine(vbTab & vbTab & cXML.EncloseDate(SpecificDateTime, "SpecificDateTime"))
            End If

            If (mvarLastsMinutes <> 0) Then
                NewData = vbTab & vbTab & cXML.EncloseInt(mvarLastsMinutes, "LastsMinutes")
                XMLData.AppendLine(NewData)
            End If
            If (mvarLastsHours <> 0) Then
                NewData = vbTab & vbTab & cXML.EncloseInt(mvarLastsHours, "LastsHours")
                XMLData.AppendLine(NewData)
            End If
            If (mvarLastsDays <> 0) Then
                NewData = vbTab & vbTab & cXML.EncloseInt(mvarLastsDays, "LastsDays")
                XMLData.AppendLine(NewData)
            End If

            ' With specific conditions on, only the formats that are allowed get a true tag;
            ' otherwise a single ExportAlways tag carries the ExportWhen.Always value.
            If _ExportCondSpecific = True Then
                NewData = vbTab & vbTab & cXML.EncloseBool(True, "ExportCondSpecific")
                XMLData.AppendLine(NewData)
                If (ExportWhen.IsFor(eGenerateType.RTF) = True) Then
                    NewData = vbTab & vbTab & cXML.EncloseBool(True, "ExportWhenRTF")
                    XMLData.AppendLine(NewData)
                End If
                If (ExportWhen.IsFor(eGenerateType.RTFChapters) = True) Then
                    NewData = vbTab & vbTab & cXML.EncloseBool(True, "ExportWhenRTFChapters")
                    XMLData.AppendLine(NewData)
                End If
                If (ExportWhen.IsFor(eGenerateType.HTML) = True) Then
                    NewData = vbTab & vbTab & cXML.EncloseBool(True, "ExportWhenHTML")
                    XMLData.AppendLine(NewData)
                End If
                If (ExportWhen.IsFor(eGenerateType.PlainText) = True) Then
                    NewData = vbTab & vbTab & cXML.EncloseBool(True, "ExportWhenText")
                    XMLData.AppendLine(NewData)
                End If
                If (ExportWhen.IsFor(eGenerateType.Latex) = True) Then
                    NewData = vbTab & vbTab & cXML.EncloseBool(True, "ExportWhenLaTeX")
                    XMLData.AppendLine(NewData)
                End If
                If (ExportWhen.IsFor(eGenerateType.DocX) = True) Then
                    NewData = vbTab & vbTab & cXML.EncloseBool(True, "ExportWhenDocX")
                    XMLData.AppendLine(NewData)
                End If
                If (ExportWhen.IsFor(eGenerateType.Markup) = True) Then
                    NewData = vbTab & vbTab & cXML.EncloseBool(True, "ExportWhenMarkup")
                    XMLData.AppendLine(NewData)
                End If
            Else
                NewData = vbTab & vbTab & cXML.EncloseBool(ExportWhen.Always, "ExportAlways")
                XMLData.AppendLine(NewData)
            End If

            ' Version 5 keeps text outside the XML, so a scene without a file name gets one and
            ' its RTF is written before the name is stored in the RTFFile tag.
            If (YWProjectVer = 5) Then
                ' v5
                If (mvarRTFFile.Length() = 0) Then
                    ' Update the filename and save the rtf page now.
                    mvarRTFFile = GenerateRTFFilename(ProjectPath)
                    RTFNeedsSaving = True
                    SaveRTFV5(ProjectPath)
                End If
                NewData = vbTab & vbTab & cXML.EncloseCData(mvarRTFFile, "RTFFile")
                XMLData.AppendLine(NewData)
            End If


            ' Writes Field1 to Field4 and repairs zeros to 1 in the scene itself, matching the
            ' same repair on load.
            For Count = 1 To 4
                If (mvarField(Count) = 0) Then
                    mvarField(Count) = 1
                End If
                NewData = vbTab & vbTab & cXML.EncloseInt(mvarField(Count), "Field" & CStr(Count))

                XMLData.AppendLine(NewData)
            Next Count
            If (mvarReactionScene = True) Then
                NewData = vbTab & vbTab & cXML.EncloseBool(mvarReactionScene, "ReactionScene")
                XMLData.AppendLine(NewData)
            End If
            If (mvarSubplot = True) Then
                NewData = vbTab & vbTab & cXML.EncloseBool(mvarSubplot, "SubPlot")
                XMLData.AppendLine(NewData)
            End If
            If (_AppendToPrevious = True) Then
                NewData = vbTab & vbTab & cXML.EncloseBool(True, "AppendToPrev")
                XMLData.AppendLine(NewData)
            End If
            NewData = vbTab & vbTab & cXML.EncloseInt(mvarStatus, "Status")
            XMLData.AppendLine(NewData)
            ' Both counts come from the cached fields without a recount, so they show the last
            ' count made.
            NewData = vbTab & vbTab & cXML.EncloseInt(mvarWordCount, "WordCount")
            XMLData.AppendLine(NewData)
            NewData = vbTab & vbTab & cXML.EncloseInt(mvarLetterCount, "LetterCount")
            XMLData.AppendLine(NewData)

            ' IDs are written in collection order, so the viewpoint character, held first, is
            ' written first and reloads first.
            NewData = vbTab & vbTab & "<Characters>"
            XMLData.AppendLine(NewData)
            For Count = 1 To mvarCharIDs.Count()
                NewData = vbTab & vbTab & vbTab & cXML.EncloseInt((mvarCharIDs(Count)), "CharID")
                XMLData.AppendLine(NewData)
            Next Count
            NewData = vbTab & vbTab & "</Characters>"
            XMLData.AppendLine(NewData)

            NewData = vbTab & vbTab & "<Locations>"
            XMLData.AppendLine(NewData)
            For Count = 1 To mvarLocIDs.Count
                NewData = vbTab & vbTab & vbTab & cXML.EncloseInt((mvarLocIDs(Count)), "LocID")
                XMLData.AppendLine(NewData)
            Next Count
            NewData = vbTab & vbTab & "</Locations>"
            XMLData.AppendLine(NewData)

            XMLData.AppendLine(vbTab & vbTab & "<Items>")
            For Count = 1 To mvarItemIDs.Count()
                XMLData.Append(vbTab & vbTab & vbTab)
                XMLData.AppendLine(cXML.EncloseInt(mvarItemIDs(Count), "ItemID"))
            Next Count
            XMLData.AppendLine(vbTab & vbTab & "</Items>")

            ' Only projects after version 5 carry the text inside the XML.
            If (YWProjectVer <> 5) Then ' i.e. v6+
                XMLData.Append(vbTab & vbTab)
                XMLData.AppendLine(cXML.EncloseCData(strMarkup, "SceneContent"))
            End If

            ' The metadata tag is left out when the cached or live text is empty.
            If (cMetadata.CachedOrLive.Length > 0) Then
                XMLData.Append(vbTab & vbTab)
                XMLData.AppendLine(cXML.EncloseCData(cMetadata.CachedOrLive, "Metadata"))
            End If

            XMLData.AppendLine(vbTab + CloseTag)
            DataAsXML = XMLData.ToString()
        Catch ex As Exception
            ' The return value was set to empty at the start and is only replaced after the block
            ' completes, so any failure yields an empty string.
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Function


    ''' <summary>
    ''' Clears the scene first, then reads the export flags and stored counts here, before
    ''' UpdateFromXML, so its zero word count check sees the loaded value.
    ''' </summary>
    Public Function CreateFromXML(ByVal XMLData As String, ByVal UsingYWVersion As Integer) As Boolean
        CreateFromXML = False
        Clear()

        Try

            ExportWhen.Clear()
            _AppendToPrevious = cXML.ExtractBool(XMLData, "AppendToPrev")
            ' ExportAlways enables every format; the specific flags below can only add more, never
            ' remove any.
            If cXML.ExtractBool(XMLData, "ExportAlways") = True Then
                ExportWhen.AllowAll()
            End If

            _ExportCondSpecific = cXML.ExtractBool(XMLData, "ExportCondSpecific")

            If ExportCondSpecific = True Then
                If cXML.ExtractBool(XMLData, "ExportWhenRTF") = True Then ExportWhen.AllowRTF()
                If cXML.ExtractBool(XMLData, "ExportWhenRTFChapters") = True Then ExportWhen.AllowRTFChapters()
                If cXML.ExtractBool(XMLData, "ExportWhenHTML") = True Then ExportWhen.AllowHTML()
                If cXML.ExtractBool(XMLData, "ExportWhenText") = True Then ExportWhen.AllowText()
                If cXML.ExtractBool(XMLData, "ExportWhenLaTeX") = True Then ExportWhen.AllowLaTeX()
                If cXML.ExtractBool(XMLData, "ExportWhenDocX") = True Then ExportWhen.AllowDocX()
                If cXML.ExtractBool(XMLData, "ExportWhenMarkup") = True Then ExportWhen.AllowMarkup()
            End If
            mvarWordCount = cXML.ExtractInt(XMLData, "WordCount")
            mvarLetterCount = cXML.ExtractInt(XMLData, "LetterCount")

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try


        ' The overall result is whatever UpdateFromXML reports; failures in the block above are
        ' only logged.
        CreateFromXML = UpdateFromXML(XMLData, False, False)

        ' If version greater than v5 then we don't use the RTF filename
        If UsingYWVersion > 5 Then
            ' Projects after version 5 keep text in the XML, so any RTFFile name that was read is
            ' discarded.
            If (mvarRTFFile.Length > 0) Then
                mvarRTFFile = ""
            End If
        End If


    End Function

    ''' <summary>
    ''' Fills the remaining fields from a SCENE block once the base fields load; it returns False
    ''' when BaseCreateFromXML fails and leaves the rest untouched. The ID collections are appended
    ''' to, not emptied, so CreateFromXML clears them beforehand.
    ''' </summary>
    Friend Function UpdateFromXML(ByVal XMLData As String, ResetID As Boolean, TriggerSaveEvent As Boolean) As Boolean
        UpdateFromXML = False

        Try
            Dim NewCharID As Integer
            Dim NewLocID As Integer
            Dim NewIDItemID As Integer
            Dim Count As Integer
            Dim TempArray(1) As String


            If BaseCreateFromXML(XMLData) Then

                ' Applies the same rule as DataAsXML so a note or to-do read from file is never
                ' active.
                If IsNote Or IsTodo Then Unused = True

                ' Plain values are looked up by explicit opening and closing tag pairs, while the
                ' CData text values below are looked up by bare tag names.
                SpecificDateMode = cXML.ExtractBool(XMLData, "<SpecificDateMode>", "</SpecificDateMode>")
                If SpecificDateMode = True Then
                    SpecificDateTime = cXML.ExtractDate(XMLData, "<SpecificDateTime>", "</SpecificDateTime>")
                End If
                mvarBelongsToChID = cXML.ExtractInt(XMLData, "<BelongsToChID>", "</BelongsToChID>")
                mvarReactionScene = cXML.ExtractBool(XMLData, "<ReactionScene>", "</ReactionScene>")
                mvarSubplot = cXML.ExtractBool(XMLData, "<SubPlot>", "</SubPlot>")
                mvarStatus = cXML.ExtractInt(XMLData, "<Status>", "</Status>")
                mvarRTFFile = cXML.ExtractCData(XMLData, "<RTFFile>", "</RTFFile>")
                mvarMinute = cXML.ExtractInt(XMLData, "<Minute>", "</Minute>")
                mvarHour = cXML.ExtractInt(XMLData, "<Hour>", "</Hour>")
                mvarDay = cXML.ExtractInt(XMLData, "<Day>", "</Day>")
                mvarLastsMinutes = cXML.ExtractInt(XMLData, "<LastsMinutes>", "</LastsMinutes>")
                mvarLastsHours = cXML.ExtractInt(XMLData, "<LastsHours>", "</LastsHours>")
                mvarLastsDays = cXML.ExtractInt(XMLData, "<LastsDays>", "</LastsDays>")
                mvarGoal = cXML.ExtractCData(XMLData, "Goal")
                mvarConflict = cXML.ExtractCData(XMLData, "Conflict")
                mvarOutcome = cXML.ExtractCData(XMLData, "Outcome")

                ' A zero word count means the file carried no usable count, so a recount is queued
                ' for the next read.
                If mvarWordCount = 0 Then
                    ' It's v5 normally - or maybe buggy 6alpha
                    UpdateCount = True
                Else
                    UpdateCount = False
                End If
                ' A missing or zero FieldN tag is stored as 1, the same repair DataAsXML makes on
                ' write.
                For Count = 1 To 4
                    mvarField(Count) = cXML.ExtractInt(XMLData, "<Field" & CStr(Count) & ">", "</Field" & CStr(Count) & ">")
                    ' Fix currpos corruptions 
                    If mvarField(Count) = 0 Then
                        mvarField(Count) = 1
                    End If
                Next Count

                ' The block is split at each closing tag, so the last piece after the final
                ' closing tag holds no opening tag and is skipped by the InStr test.
                cXML.ExtractXMLArray(XMLData, "<Characters>", "</Characters>", "</CharID>", TempArray)
                For Count = 0 To (TempArray.Length - 1)
                    If Instr(1, TempArray(Count), "<CharID>", CompatStd.CompareMethod.Text) > 0 Then
                        NewCharID = cXML.ExtractInt(TempArray(Count), "<CharID>", "</CharID>")
                        mvarCharIDs.Add(NewCharID, CStr(NewCharID))
                    End If
                Next Count

                cXML.ExtractXMLArray(XMLData, "<Locations>", "</Locations>", "</LocID>", TempArray)
                For Count = 0 To (TempArray.Length - 1)
                    If Instr(1, TempArray(Count), "<LocID>", CompatStd.CompareMethod.Text) > 0 Then
                        NewLocID = cXML.ExtractInt(TempArray(Count), "<LocID>", "</LocID>")
                        mvarLocIDs.Add(NewLocID, CStr(NewLocID))
                    End If
                Next Count

                cXML.ExtractXMLArray(XMLData, "<Items>", "</Items>", "</ItemID>", TempArray)
                For Count = 0 To (TempArray.Length() - 1)
                    If Instr(1, TempArray(Count), "<ItemID>", CompatStd.CompareMethod.Text) > 0 Then
                        NewIDItemID = cXML.ExtractInt(TempArray(Count), "<ItemID>", "</ItemID>")
                        mvarItemIDs.Add(NewIDItemID, CStr(NewIDItemID))
                    End If
                Next Count


                ' Load the metadata and the markup
                Dim NewMetadata As String
                ' Metadata once stored in cFields under SceneMetadata is moved across when the XML
                ' has none, and the old field is emptied so the move happens only once.
                Dim OldMetadata As String
                OldMetadata = cFields.Str("SceneMetadata", "")

                NewMetadata = cXML.ExtractCData(XMLData, "Metadata")
                If NewMetadata.Length() = 0 And OldMetadata.Length > 0 Then
                    NewMetadata = OldMetadata
                    cFields.Str("SceneMetadata", "") = ""
                End If
                cMetadata = New clsMetadata(NewMetadata)

                ' Assigned directly, not through Markup, so loading does not move
                ' MarkupLastUpdated or flag an RTF save, while the new change time still forces a
                ' fresh plain-text conversion.
                strMarkup = cXML.ExtractCData(XMLData, "SceneContent")
                LastChangedContent = Date.Now

                UpdateFromXML = True
            End If

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Function

    Public Function ContainsCharID(ByVal ID As Integer) As Boolean
        ContainsCharID = mvarCharIDs.Contains(ID)
    End Function


    Public Function ContainsItemID(ByVal ID As Integer) As Boolean
        ContainsItemID = mvarItemIDs.Contains(ID)
    End Function

    Public Function ContainsLocID(ByVal ID As Integer) As Boolean
        ContainsLocID = mvarLocIDs.Contains(ID)
    End Function

    Public Sub RemoveAllChar()
        mvarCharIDs.Clear()
    End Sub

    Public Sub RemoveAllLoc()
        mvarLocIDs.Clear()
    End Sub

    Public Sub RemoveAllItems()
        mvarItemIDs.Clear()
    End Sub

    ''' <summary>
    ''' Copies this scene into NewScene by writing it to XML and reading it back, then sets the
    ''' markup explicitly because version 5 XML has no SceneContent. The copy gets ID 0 and no RTF
    ''' file name and is flagged to save its own RTF. For version 5 the write step may also save
    ''' this scene's RTF.
    ''' </summary>
    Public Function CloneTo(ByVal NewScene As clsScene, ByVal ProjectVer As Integer, ByVal ProjectPath As String) As Boolean

        Try
            Dim NewXMLData As String = DataAsXML(ProjectVer, ProjectPath)
            If Not NewScene.CreateFromXML(NewXMLData, ProjectVer) Then Return False
            NewScene.Markup = strMarkup
            NewScene.ID = 0

            NewScene.ClearRTFFilename()
            NewScene.RTFNeedsSaving = True
            CloneTo = True

        Catch Ex As Exception
            CloneTo = False
            NewScene = Nothing
            cLog.AddAction(Ex, MethodBase.GetCurrentMethod())
        End Try
    End Function

    ''' <summary>
    ''' Starts one past the number of RTF files already in the folder and steps upward until the
    ''' name is free; with twelve files present it first tries RTF_00013.rtf. If that search throws
    ''' it tries random numbers instead, and it returns an empty string if both attempts fail.
    ''' </summary>
    Public Function GenerateRTFFilename(ByVal ProjectPath As String) As String
        Dim NewName As String
        Dim InUse As Boolean
        Dim Path As String = modGlobals.RTFPathV5(ProjectPath)
        Dim tmpStores As clsCollection(Of String)
        tmpStores = New clsCollection(Of String)

        GenerateRTFFilename = ""
        Try
            Dim Count As Integer = 0
            cFile.FillFiles(Path, "*.rtf", tmpStores)
            Count = tmpStores.Count() + 1

            Do
                InUse = False
                NewName = "RTF_" & Format(Count, "00000") & ".rtf"
                If (cFile.FileExists(System.IO.Path.Combine(Path, NewName))) Then
                    InUse = True
                    Count = Count + 1
                End If
            Loop While InUse
            GenerateRTFFilename = NewName
        Catch Ex As Exception
            cLog.AddAction(Ex, MethodBase.GetCurrentMethod())
            ' Should mean we are on a very big data project,
            ' Now try random
            Try
                Dim RandomNumber As Integer
                Do
                    RandomNumber = New Random(Date.Now.Millisecond).Next()
                    NewName = "RTF_" & Format(RandomNumber, "00000") & ".rtf"
                Loop While cFile.FileExists(System.IO.Path.Combine(Path, NewName))
                GenerateRTFFilename = NewName
            Catch Ex2 As Exception
                cLog.AddAction(Ex2, MethodBase.GetCurrentMethod())
            End Try

        End Try

    End Function

    ''' <summary>
    ''' Loads the scene's version 5 RTF file and converts it to markup, throwing when the name is
    ''' empty, the file is missing or the read fails. A missing file also zeroes both counts first.
    ''' </summary>
    Public Function LoadRTFV5(ByVal Projectpath As String) As Boolean
        LoadRTFV5 = False
        Dim Txt As String = ""
        Dim Filepath As String = ""
        Try
            If (mvarRTFFile = "") Then
                Throw New Exception("No RTF filename in scene " & Title)
            End If

            Filepath = IO.Path.Combine(modGlobals.RTFPathV5(Projectpath), mvarRTFFile)

            If (cFile.FileExists((Filepath)) = False) Then
                OverrideWordcount(0)
                cLog.AddAction("Scene file " & Filepath & " is missing.")
                Throw New Exception("Scene file " & Filepath & " is missing. Project load cancelled")
            End If

            Txt = ""
            ' Load the RTF
            If cFile.ReadAsciiForced((Filepath), Txt) Then
                LoadRTFV5 = True
                MarkUpdated(cFile.FileModifiedDate(Filepath))
                ' Going through the Markup setter leaves the scene flagged for recount and for an
                ' RTF resave.
                Markup = cRTF.RTFToMarkup(Txt)

                ' DoCount runs directly here, but UpdateCount stays set from the Markup setter, so
                ' the next Wordcount read counts again.
                If (mvarWordCount = 0) Then
                    ' Might happen if an older version obviously.
                    DoCount()
                End If
            Else
                Throw New Exception("An error occurred while trying to load " & Filepath)
            End If
        Catch Ex As Exception
            cLog.AddAction("An error occurred while trying to load " & Filepath)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Guards SaveRTFV5 against a second call while one is running; such a call logs and returns
    ''' True without writing.
    ''' </summary>
    Private SavingNow As Boolean

    ''' <summary>
    ''' Writes the RTF only when the markup has changed or no file name exists yet, generating a
    ''' name first if needed. It returns True when nothing needed saving, and a failed write with
    ''' non-empty content resets the flags and throws to the caller.
    ''' </summary>
    Public Function SaveRTFV5(ByVal ProjectPath As String) As Boolean
        SaveRTFV5 = True
        If (SavingNow = True) Then
            cLog.AddAction("Already saving", MethodBase.GetCurrentMethod())
            Exit Function
        End If

        SavingNow = True

        Try
            Dim Filepath As String
            If (RTFNeedsSaving = True Or mvarRTFFile = "") Then
                If (mvarRTFFile = "") Then
                    mvarRTFFile = GenerateRTFFilename(ProjectPath)
                End If
                Filepath = IO.Path.Combine(modGlobals.RTFPathV5(ProjectPath), mvarRTFFile)
                If (cFile.WriteAsciiForced((Filepath), cRTF.MarkupToRTF(Markup))) Then
                    RTFNeedsSaving = False
                Else
                    cLog.AddAction("Could not save " & Filepath)
                    ' A failed write of blank content is only logged, so the method still returns
                    ' True, while RTFNeedsSaving stays set for a later attempt.
                    If Markup.Trim() = "" Then
                        cLog.AddAction("Not a critical problem - the scene has no content")
                    Else
                        SaveRTFV5 = False
                        RTFNeedsSaving = True
                        SavingNow = False
                        Throw New Exception("Could not save scene file " & Filepath)
                    End If

                End If
            End If
            SavingNow = False
        Catch Ex As Exception
            SavingNow = False
            cLog.AddAction(Ex, MethodBase.GetCurrentMethod())
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Counts double-quote characters in the markup, so three quotes give True and four give False;
    ''' any error gives False.
    ''' </summary>
    Public Function OddNumberOfQuotes() As Boolean
        Dim Count As Integer
        Dim SearchFor As String

        Try
            SearchFor = """"
            Count = cText.CountStringInString(Markup, SearchFor, CompatStd.CompareMethod.Text)
            OddNumberOfQuotes = New clsMath().IsOdd(Count)
        Catch Ex As Exception
            cLog.AddAction(Ex, MethodBase.GetCurrentMethod())
            OddNumberOfQuotes = False
        End Try
    End Function

    ''' <summary>
    ''' Uses reflection to collect the names of this object's public properties of type String,
    ''' Int32 or Boolean, each added with an empty string as the second argument; Date, enum and
    ''' collection properties are left out.
    ''' </summary>
    Public Function AllProperties() As clsCollection(Of String)
        AllProperties = New clsCollection(Of String)
        Dim Properties() As PropertyInfo = Me.GetType.GetProperties()

        For Each Prop As PropertyInfo In Properties
            If Prop.PropertyType.IsPublic = True Then
                If Prop.PropertyType.FullName.ToString = GetType(System.String).FullName.ToString Then
                    AllProperties.Add(Prop.Name, "")
                ElseIf Prop.PropertyType.FullName.ToString = GetType(System.Int32).FullName.ToString Then
                    AllProperties.Add(Prop.Name, "")
                ElseIf Prop.PropertyType.FullName.ToString = GetType(System.Boolean).FullName.ToString Then
                    AllProperties.Add(Prop.Name, "")
                End If
            End If
        Next

    End Function


End Class
