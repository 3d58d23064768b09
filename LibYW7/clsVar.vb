Imports LibLorbeto.XMLKey
Imports LibLorbeto.Globals


''' <summary>
''' Project variable saved as a PROJECTVAR element. Its Key is kept equal to Varname on every
''' rename, save and load.
''' </summary>
Public Class clsVar
    Inherits LibLorbeto.XMLKey.clsBaseKey

    Private Property mvarVarName As String = ""
    Private Property mvarValue As String = ""
    Private Property mvarExportTagFilter As String = ""
    Private Property mvarConditional As String = ""
    Private Property mvarExportCondition As String = ""
    Private Property mvarTransientValue As Integer = 0
    Private TransientSet As Boolean = False

    Public Sub New()
        MyBase.New("PROJECTVAR")
        ' Replacements start empty, so a new variable is not Switchable and SwitchTo returns its
        ' own name.
        colReplacements = New LibLorbeto.clsCollection(Of clsVarReplacement)
    End Sub


    '''<summary>
    ''' Resets the (speculative) transient state to undetermined value.
    ''' </summary>
    Public Sub ResetTransient()
        ' Until a new value is assigned, TransientValue reads fall back to Value again.
        Me.TransientSet = False
    End Sub

    ''' <summary>
    ''' Collection of replacements allowing to ascribe different varnames
    ''' for the same variable to different export tag lists.
    ''' </summary>
    Public Property colReplacements As LibLorbeto.clsCollection(Of clsVarReplacement)

    ''' <summary>
    ''' Returns the variable that ANY ACTIVE TAG wants to switch to according to the list of enabled tags.
    ''' If no tag says to go somewhere, use the varname itself.
    ''' If more than one tag says to go somewhere, first wins.
    ''' </summary>
    ''' <param name="ActiveTags">The filter tags active in the operation.</param>
    ''' <returns>The variable OVERALL to switch to.</returns>
    public Function SwitchTo(ByVal ActiveTags As LibLorbeto.clsCollection(Of String)) As String

        ' With no replacements, no tag can redirect the name.
        If (Not Me.Switchable) Then
            Return mvarVarName
        End If

        ' ActiveTags order decides. With tags {"a","b"} and replacements for both, the name for
        ' "a" is returned.
        For Each Tag As String In ActiveTags
            If (Me.colReplacements.ContainsKey(Tag)) Then
                Return Me.colReplacements.ByKey(Tag).VarName
            End If
        Next Tag

        Return Me.Varname
    End Function

    Public Property Varname As String

        Get
            Return mvarVarName

        End Get
        Set(value As String)
            mvarVarName = value
            ' Key mirrors the name; DataAsXML and CreateFromXML set it again from the field.
            Me.Key = mvarVarName
        End Set
    End Property

    Public Overloads Property Name As String
        Get
            Return Me.Varname
        End Get
        Set(value As String)
            Me.Varname = value
        End Set
    End Property

    ''' <summary>
    ''' True if the variable name replacement may be selected among different names based on filter tags.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property Switchable As Boolean
        Get
            Return Me.colReplacements.Count > 0
        End Get
    End Property

    Public Property Conditional As Boolean
        Get
            ' Only the exact string "1" counts as true; Nothing here converts to False.
            If (mvarConditional = "1") Then Return True Else Return Nothing
        End Get
        Set(value As Boolean)
            ' Stored as "1" or "", the form written to and read from the Tags element.
            If value = True Then
                mvarConditional = "1"
            Else
                mvarConditional = ""
            End If
        End Set
    End Property

    Public Property Value As String
        Get
            Return mvarValue
        End Get
        Set(value As String)
            mvarValue = value
        End Set
    End Property

    ''' <summary>
    ''' Speculative value of the variable for evaluating instruction-based edits sequentially.
    ''' </summary>
    ''' <returns></returns>
    Public Property TransientValue As Integer
        Get
            'use previously set value if any
            If (TransientSet) Then Return mvarTransientValue
            ' Until set, the stored string Value is returned as the Integer; non-numeric text reads as 0.
            If IsNumeric(mvarValue) Then Return CInt(mvarValue)
            Return 0
        End Get
        Set(value As Integer)
            mvarTransientValue = value
            'mark it found if this object is queried in a speculative
            'context sequentially evaluating instruction-based variable changes.
            TransientSet = True
        End Set
    End Property

    Public Property RTFValue As String
        Get
            Return Me.cFields.Str("rtf")
        End Get
        Set(value As String)
            Me.cFields.Str("rtf") = value
        End Set
    End Property

    ''' <summary>
    ''' Semicolon-separated list of external formats for which to export.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property ExportTagFilter As String
        Get
            Return mvarExportTagFilter
        End Get
        Set(value As String)
            mvarExportTagFilter = value
        End Set
    End Property

    Public Function ContainsExporterTag(ByVal TagToCheck As String) As Boolean
        ' Empty entries are dropped, so an empty filter matches no tag and ";;" adds nothing.
        Dim aTargetTags() As String = Me.ExportTagFilter.Split( {";"}, System.StringSplitOptions.RemoveEmptyEntries)
        For Each tTargetTag As String In aTargetTags
            ' Case and surrounding spaces are ignored: filter "HTML; epub" matches " Epub".
            If tTargetTag.Trim().ToLower = TagToCheck.Trim().ToLower Then
                Return True
            End If
        Next

        Return False
    End Function

    Public Property ExportCondition As String
        Get
            Return mvarExportCondition
        End Get
        Set(value As String)
            mvarExportCondition = value
        End Set
    End Property

    Private Sub StoreColInFields()

        ' Both lists are cleared first so removed replacements are not written again.
        Me.cFields.Collection("Tags").Clear() 'legacy
        Me.cFields.Collection("VarNames").Clear() ' varnames, legacy

        For Each replacement As clsVarReplacement In colReplacements
            'enumerate legacy fields
            Me.cFields.Collection("Tags").Add(replacement.Tag)
            ' Tags and VarNames are parallel lists; the same index pairs a tag with its name.
            Me.cFields.Collection("VarNames").Add(replacement.VarName)

        Next replacement

    End Sub

    Private Sub ReadColFromFields()
        Dim listTags As New List(Of String)
        Dim listVarnames As List(Of String)

        ' With no stored tags, the current replacements are left unchanged.
        If (Not Me.cFields.Collection("Tags").Count = 0) Then


            For Each sTag As String In Me.cFields.Collection("Tags")

                listTags.Add(sTag)
            Next sTag
            listVarnames = New List(Of String)
            For Each sVarName As String In Me.cFields.Collection("VarNames")

                listVarnames.Add(sVarName)
            Next sVarName

            ' A count mismatch is only logged; loading continues.
            If (Not (listTags.Count = listVarnames.Count)) Then
                cLog.Add("CRITICAL ISSUE: listTags and lisVarNames don't have the same number of items in clsVar")
            End If

            'clear in case it was constructed already from a previous data read
            Me.colReplacements.Clear()
            ' Pairs are rebuilt by index and keyed by their tag.
            For index As Integer = 0 To Math.Min(listTags.Count, listVarnames.Count) - 1
                Dim replace = New clsVarReplacement()
                replace.Tag = listTags.Item(index)
                replace.VarName = (listVarnames.Item(index))
                'add if necessary.
                Me.colReplacements.Add(replace, replace.Tag)
            Next index


        End If
    End Sub

    'build the XML string for this object and return it
    Overrides Function DataAsXML() As String
        Dim sXML As New System.Text.StringBuilder()
        sXML.AppendLine(OpenTag)
        Me.Key = mvarVarName
        ' Element names differ from the fields: Title=name, Desc=value, ImageFile=export filter,
        ' Tags=conditional, AKA=export condition. CreateFromXML reads the same mapping.
        sXML.AppendLine(cXML.EncloseCData(mvarVarName, "Title"))
        sXML.AppendLine(cXML.EncloseCData(mvarValue, "Desc"))
        sXML.AppendLine(cXML.EncloseCData(mvarExportTagFilter, "ImageFile"))
        sXML.AppendLine(cXML.EncloseCData(mvarConditional, "Tags"))
        sXML.AppendLine(cXML.EncloseCData(mvarExportCondition, "AKA"))

        'write fields into XML data 
        StoreColInFields()


        ' StoreColInFields must run before this so the written fields hold the current
        ' replacements.
        sXML.AppendLine(BaseDataAsXML())

        sXML.AppendLine(CloseTag)
        Return sXML.ToString()
    End Function

    'create this object from the XML string sXMLData and return true
    Overrides Function CreateFromXML(ByVal XMLData As String) As Boolean

        ' Base fields load first; ReadColFromFields below reads them.
        MyBase.CreateFromXML(XMLData)

        Try

            mvarVarName = cXML.ExtractCData(XMLData, "Title")
            Me.Key = mvarVarName
            mvarValue = cXML.ExtractCData(XMLData, "Desc")
            mvarExportTagFilter = cXML.ExtractCData(XMLData, "ImageFile")
            mvarConditional = cXML.ExtractCData(XMLData, "Tags")
            Dim sTmpCondition = cXML.ExtractCData(XMLData, "AKA")
            'patch empty AKA to data
            If sTmpCondition.Contains("!(CDATA") Then
                If mvarConditional = "1" Then
                    sTmpCondition = "!([#TRUE#])" 'compatibility with before it was "&{0}". 
                Else
                    sTmpCondition = "!([#FALSE#])"
                End If
            End If
            mvarExportCondition = sTmpCondition

            'read Expvartype from osx old xml; read list from win Replacements XML.
            ReadColFromFields()


           'try to populate the RTF value if needed
            If mvarValue.StartsWith("{\rtf") Then
                ' The RTF is copied before Value is overwritten with its plain text.
                Me.RTFValue = Me.Value
                Me.Value = cRTF.RtfToPlainText(Me.RTFValue)
            End If

            Return True

        Catch ex As Exception
            Throw

        End Try

    End Function
End Class
