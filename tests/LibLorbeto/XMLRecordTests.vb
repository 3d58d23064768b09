Imports LibLorbeto
Imports LibLorbeto.XMLClasses
Imports LibLorbeto.XMLKey
Imports Xunit

''' <summary>
''' The record bases LibYW7's project model inherits from: a record written to XML reads back
''' equal, missing values take their defaults, IDs and keys are unique, and lookups by ID work.
''' </summary>
Public Class XMLRecordTests

    ''' <summary>
    ''' Gives clsBaseKey a concrete type with a parameterless constructor that passes "REC" to the
    ''' base, so the tests can create it with New and use it as the key database's item type.
    ''' </summary>
    Private Class KeyRec
        Inherits clsBaseKey
        Public Sub New()
            MyBase.New("REC")
        End Sub
    End Class

    <Fact>
    Public Sub RecordWrittenToXmlReadsBackEqual()
        Dim r As New clsBase
        ' The title holds markup and the CDATA terminator "]]>". Equality on read-back shows the
        ' writer keeps such text intact.
        r.ID = 12 : r.Title = "A <b> & ]]> C" : r.DescText = "line1" & vbCrLf & "line2"
        r.AKA = "Bob;Rob" : r.Tags = "x;y" : r.SortOrder = 3 : r.Unused = True
        r.cFields.Bool("IsTrash", False) = True
        r.cFields.Int("SceneType", 0) = 2
        r.cFields.Str("Note", "") = "say ""hi"" <there>"
        ' Adds an entry keyed "epub" to a named collection inside the fields. The entry must
        ' survive the round trip.
        r.cFields.AddToCollection("AllExporterTags", "epub", "epub")

        Dim back As New clsBase
        ' BaseDataAsXML yields only the record's inner elements. The test wraps them in a CHAPTER
        ' tag with a tab and CRLF, as a project file would.
        Assert.True(back.BaseCreateFromXML(vbTab & "<CHAPTER>" & vbCrLf & r.BaseDataAsXML() & vbTab & "</CHAPTER>"))

        Assert.Equal(12, back.ID)
        Assert.Equal(r.Title, back.Title)
        Assert.Equal(r.DescText, back.DescText)
        ' The AKA text is split on semicolons into an array.
        Assert.Equal({"Bob", "Rob"}, back.AKAArray)
        Assert.Equal(3, back.SortOrder)
        Assert.True(back.Unused)
        Assert.True(back.cFields.Bool("IsTrash", False))
        Assert.Equal(2, back.cFields.Int("SceneType", 0))
        Assert.Equal("say ""hi"" <there>", back.cFields.Str("Note", ""))
        Assert.True(back.cFields.Collection("AllExporterTags").ContainsKey("epub"))
    End Sub

    <Fact>
    Public Sub MissingValuesTakeTheirDefaults()
        Dim r As New clsBase
        ' These values are set beforehand to show that reading replaces the whole record instead
        ' of merging into it.
        r.SortOrder = 9 : r.cFields.Str("Old", "") = "stale"
        Assert.True(r.BaseCreateFromXML("<ITEM><Title><![CDATA[Hat]]></Title></ITEM>"))
        Assert.Equal("Hat", r.Title)
        Assert.Equal(0, r.SortOrder)
        Assert.False(r.Unused)
        Assert.Equal("", r.DescText)
        ' A field absent from the XML returns the default passed in.
        Assert.Equal(-1, r.cFields.Int("SceneVersionIndex", -1))
        Assert.Equal("", r.cFields.Str("Old"))
        ' The old field is removed entirely, not merely blanked.
        Assert.False(r.cFields.Contains("Old"))
    End Sub

    <Fact>
    Public Sub IdsAreGivenOnceAndCollisionsRefused()
        Dim col As New clsGenericBase(Of clsBase)
        Dim a As New clsBase With {.ID = 3}
        Dim b As New clsBase With {.ID = 3}
        Dim c As New clsBase
        Assert.True(col.Added(a))
        ' b repeats ID 3, so it is refused and the count does not grow.
        Assert.False(col.Added(b))
        Assert.True(col.Added(c))
        ' c had no ID and is given 4, one past a's 3.
        Assert.Equal(4, c.ID)
        Assert.Equal(2, col.Count)
        Assert.Same(c, col.ByID(4))
        ' Indexes start at 1: c, added second, is at index 2.
        Assert.Equal(2, col.IndexFromID(4))
        ' An unknown ID gives a blank record outside the collection, as the project's checks expect.
        Assert.Equal(0, col.ByID(99).ID)
        ' An unknown ID gives index -1.
        Assert.Equal(-1, col.IndexFromID(99))
        col.RemoveByID(3)
        Assert.False(col.IDUsed(3))
        ' Once ID 3 is removed, c moves up to index 1.
        Assert.Equal(4, col.IDFromIndex(1))
    End Sub

    <Fact>
    Public Sub DraggedRecordsTakeTheTargetsPlace()
        Dim col As New clsGenericBase(Of clsBase)
        For Each t In {"A", "B", "C", "D", "E"}
            ' SortOrder is read before the add, so A to E get 1 to 5.
            col.Added(New clsBase With {.Title = t, .SortOrder = col.Count + 1})
        Next
        ' Drag B and C below E: the last dragged moves first, as the chapter list does it.
        col.ChangeSortOrder(3, 5)
        ' Iteration follows the new order, and the SortOrder values stay contiguous from 1 to 5.
        col.ChangeSortOrder(2, 5)
        Dim order As String = ""
        For Each r As clsBase In col
            order &= r.Title & r.SortOrder
        Next
        Assert.Equal("A1D2E3B4C5", order)
    End Sub

    <Fact>
    Public Sub KeyedRecordsAreUniqueByKeyAndReadBack()
        ' Both databases are built with the same "RECS" name for the read-back.
        Dim db As New clsBaseKeyDB(Of KeyRec)("RECS")
        Dim first As New KeyRec With {.Key = "Paperback"}
        first.Fields("ChapterSetKey") = "All"
        first.Bools("ExportEpub") = True
        Assert.True(db.Added(first))
        ' A second "Paperback" is refused because keys must be unique.
        Assert.False(db.Add(New KeyRec, "Paperback"))
        Assert.True(db.Add(New KeyRec, "Ebook"))
        ' An unknown key gives Nothing here, unlike ByID on clsGenericBase, which returns a blank
        ' record.
        Assert.Null(db.ByKey("Missing"))
        Assert.NotEqual(db.ByKey("Ebook").ID, first.ID)

        Dim back As New clsBaseKeyDB(Of KeyRec)("RECS")
        Assert.True(back.CreateFromXML("<PROJECT>" & db.DataAsXML() & "</PROJECT>"))
        ' LastIndex of 2 means both records were read back.
        Assert.Equal(2, back.LastIndex)
        Assert.Equal("All", back("Paperback").Fields("ChapterSetKey"))
        Assert.True(back.ByKey("Paperback").Bools("ExportEpub"))
        ' The ID is read back rather than assigned anew.
        Assert.Equal(first.ID, back.ByKey("Paperback").ID)
    End Sub

    <Fact>
    Public Sub TagsAreFoundWhateverTheirCase()
        Dim x As New clsXml
        ' The XML uses mixed-case tags such as <Scenes> and <ScID>, while the searches below use
        ' upper case, so tag matching ignores case.
        Dim chapter As String = "<CHAPTER>" & x.EncloseInt(2, "Type") & "<Scenes><ScID>5</ScID><ScID>7</ScID></Scenes></CHAPTER>"
        Dim parts(0) As String
        Assert.True(x.ExtractXMLArray(chapter, "<SCENES>", "</SCENES>", "</SCID>", parts))
        ' parts is filled by the call. Element 1 yields 7, the second ScID in the block.
        Assert.Equal(7, x.ExtractInt(parts(1), "<SCID>", "</SCID>"))
        Assert.Equal(2, x.ExtractInt(chapter, "Type"))
        ' The project's own Fields block is found even after a recipe's nested one.
        Dim proj As String = "<PROJECT><Rec><Fields>inner</Fields></Rec>" & x.EncloseString("<br>", "Divider") & "<Fields>outer</Fields></PROJECT>"
        ' The nested Fields block inside Rec comes first, so a first-match search would return
        ' "inner". "Project" also matches <PROJECT> regardless of case.
        Assert.Equal("<Fields>outer</Fields>", x.ExtractDirectChildBlock(proj, "Project", "Fields"))
        ' The divider text "<br>" is itself markup, yet it comes back unchanged.
        Assert.Equal("<br>", x.ExtractString(proj, "Divider"))
    End Sub

End Class
