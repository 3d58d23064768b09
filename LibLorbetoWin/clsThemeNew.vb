Imports System.Xml.Linq
Imports LibLorbeto
Imports LibLorbetoControls
Imports LibLorbetoControls.CustomControls
Imports LibLorbetoWin.Globals

''' <summary>
''' A theme: named colours kept in colColours, applied to a form's controls, and saved to or loaded
''' from a theme file (XML). It starts with the form colours of ColourNamesBase; a program adds its
''' own with Add.
''' </summary>
Public Class clsThemeNew
    Implements LibLorbetoControls.ITheme

    ''' <summary>
    ''' Colours are keyed by name, and every lookup (Colour, DefaultColour) goes through ByKey. Each
    ''' ThemeItem also gets the count plus one when added, so the ten base colours take 1 to 10 in
    ''' constructor order and a program's first own colour gets 11.
    ''' </summary>
    Private mvarColours As New clsCollection(Of ThemeItem)

    Public Property ThemeName As String = "Default" Implements LibLorbetoControls.ITheme.ThemeName
    Public Property ThemeFileRoot As String = "" Implements LibLorbetoControls.ITheme.ThemeFileRoot
    ''' <summary>
    ''' DataAsXML joins these with commas. An empty array writes an empty element, which
    ''' CreateFromXML skips, leaving the current value.
    ''' </summary>
    Public Property CustomColours As Integer() = {} Implements LibLorbetoControls.ITheme.CustomColours

    ''' <summary>
    ''' IsText is True for the foreground colours and False for backgrounds. Add ignores names it
    ''' already holds, so a later Add with one of these names cannot change its description or
    ''' default.
    ''' </summary>
    Public Sub New()
        Add(ColourNamesBase.MenuFG, "Menu text", DefaultMenuFG, True)
        Add(ColourNamesBase.MenuBG, "Menu background", DefaultMenuBG, False)
        Add(ColourNamesBase.TextFG, "Text", DefaultTextFG, True)
        Add(ColourNamesBase.ControlBG, "Button background", DefaultControlBG, False)
        Add(ColourNamesBase.FormBG, "Window background", DefaultFormBG, False)
        Add(ColourNamesBase.FieldBG, "Field background", DefaultFieldBG, False)
        Add(ColourNamesBase.SelectedRowBG, "Selected row", DefaultSelectedRowBG, False)
        Add(ColourNamesBase.SelectedRowFG, "Selected row text", DefaultSelectedRowFG, True)
        Add(ColourNamesBase.SelectedRowUnfocusedBG, "Selected row (list not focused)", DefaultSelectedRowUnfocusedBG, False)
        Add(ColourNamesBase.SelectedRowUnfocusedFG, "Selected row text (list not focused)", DefaultSelectedRowUnfocusedFG, True)
    End Sub

    ''' <summary>
    ''' A name added twice keeps its first entry.
    ''' </summary>
    Public Sub Add(ColourName As String, Description As String, DefaultColour As Color, IsText As Boolean) Implements LibLorbetoControls.ITheme.Add
        If mvarColours.Contains(ColourName) Then Return
        mvarColours.Add(New ThemeItem(mvarColours.Count + 1, ColourName, Description, DefaultColour, IsText), ColourName)
    End Sub

    ''' <summary>
    ''' Setting this replaces the whole collection without adding the base colours again.
    ''' ApplyColours reads the base names through ByKey, so a replacement collection needs entries
    ''' for them.
    ''' </summary>
    Public Property colColours As clsCollection(Of ThemeItem) Implements LibLorbetoControls.ITheme.colColours
        Get
            Return mvarColours
        End Get
        Set(value As clsCollection(Of ThemeItem))
            mvarColours = value
        End Set
    End Property

    ''' <summary>
    ''' Setting a colour only changes the stored value. Forms already themed keep their old colours
    ''' until SetTheme is called on them again.
    ''' </summary>
    Public Property Colour(ColourName As String) As Color Implements LibLorbetoControls.ITheme.Colour
        Get
            Return mvarColours.ByKey(ColourName).Color
        End Get
        Set(value As Color)
            mvarColours.ByKey(ColourName).Color = value
        End Set
    End Property

    Public Function DefaultColour(Name As String) As Color Implements LibLorbetoControls.ITheme.DefaultColour
        Return mvarColours.ByKey(Name).DefaultColor
    End Function

    ''' <summary>
    ''' Changes only the stored colours and leaves open forms as they are. Reset does the opposite:
    ''' it recolours a form and leaves the stored colours untouched.
    ''' </summary>
    Public Sub SetToDefault() Implements LibLorbetoControls.ITheme.SetToDefault
        For Each Item As ThemeItem In mvarColours
            Item.Color = Item.DefaultColor
        Next
    End Sub

    Public ReadOnly Property SmallIcon(IconName As String) As Bitmap Implements LibLorbetoControls.ITheme.SmallIcon
        Get
            ' ResourceManager.GetObject gives Nothing for an unknown name, and TryCast gives
            ' Nothing for a resource that is not a bitmap, so callers must handle Nothing.
            Return TryCast(My.Resources.ResourceManager.GetObject(IconName), Bitmap)
        End Get
    End Property

#Region "Applying to a form"
    ''' <summary>
    ''' Applies the colours to the form and every control on it. This becomes the theme that
    ''' StandardFormSetup applies.
    ''' </summary>
    Public Sub SetTheme(F As Form) Implements LibLorbetoControls.ITheme.SetTheme
        ' Set before the colours are applied, so later StandardFormSetup calls reuse this
        ' instance. Reset does not change CurrentTheme.
        modGlobals.CurrentTheme = Me
        ApplyColours(F, False)
    End Sub

    ''' <summary>
    ''' Gives the form and its controls the default colours back.
    ''' </summary>
    Public Sub Reset(F As Form) Implements LibLorbetoControls.ITheme.Reset
        ApplyColours(F, True)
    End Sub

    Private Function Pick(Name As String, UseDefault As Boolean) As Color
        If UseDefault Then Return DefaultColour(Name)
        Return Colour(Name)
    End Function

    ''' <summary>
    ''' One Try covers the whole walk, so the first exception stops the remaining controls from
    ''' being coloured and is logged.
    ''' </summary>
    Private Sub ApplyColours(F As Form, UseDefault As Boolean)
        Try
            F.BackColor = Pick(ColourNamesBase.FormBG, UseDefault)
            F.ForeColor = Pick(ColourNamesBase.TextFG, UseDefault)
            For Each C As Control In F.Controls
                ApplyToControl(C, UseDefault)
            Next
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ApplyToControl(C As Control, UseDefault As Boolean)
        ' A rich text box holds the document, whose colours the program sets itself.
        If TypeOf C Is RichTextBox Then Return
        ' Only the first matching branch applies. An SJList therefore gets its highlight and
        ' unfocused-row colours, but its own BackColor and ForeColor are not set here.
        If TypeOf C Is SJList Then
            Dim L As SJList = DirectCast(C, SJList)
            L.HighlightBG = Pick(ColourNamesBase.SelectedRowBG, UseDefault)
            L.HighlightFG = Pick(ColourNamesBase.SelectedRowFG, UseDefault)
            L.UnfocusedRowBG = Pick(ColourNamesBase.SelectedRowUnfocusedBG, UseDefault)
            L.UnfocusedRowFG = Pick(ColourNamesBase.SelectedRowUnfocusedFG, UseDefault)
        ElseIf TypeOf C Is ToolStrip Then
            C.BackColor = Pick(ColourNamesBase.MenuBG, UseDefault)
            C.ForeColor = Pick(ColourNamesBase.MenuFG, UseDefault)
        ElseIf TypeOf C Is TextBoxBase OrElse TypeOf C Is ListControl OrElse TypeOf C Is ListView OrElse TypeOf C Is TreeView Then
            C.BackColor = Pick(ColourNamesBase.FieldBG, UseDefault)
            C.ForeColor = Pick(ColourNamesBase.TextFG, UseDefault)
        ElseIf TypeOf C Is Button Then
            C.BackColor = Pick(ColourNamesBase.ControlBG, UseDefault)
            C.ForeColor = Pick(ColourNamesBase.TextFG, UseDefault)
        Else
            ' Labels and the like keep their own (often transparent) background.
            C.ForeColor = Pick(ColourNamesBase.TextFG, UseDefault)
            If TypeOf C Is Panel OrElse TypeOf C Is GroupBox OrElse TypeOf C Is TabPage OrElse TypeOf C Is SplitContainer Then
                C.BackColor = Pick(ColourNamesBase.FormBG, UseDefault)
            End If
        End If
        ' Children are themed under every branch, including SJList and ToolStrip. Only a rich text
        ' box's children are skipped, because of the early return.
        For Each Child As Control In C.Controls
            ApplyToControl(Child, UseDefault)
        Next
    End Sub
#End Region

#Region "Theme file"
    ''' <summary>
    ''' Each colour is stored by name as an ARGB number, e.g. &lt;Colour Name="TextFG"&gt;-16777216&lt;/Colour&gt;.
    ''' </summary>
    Public Function DataAsXML() As String Implements LibLorbetoControls.ITheme.DataAsXML
        ' Only the theme name, each colour's current value and the custom colours are written.
        ' Descriptions, defaults and ThemeFileRoot are not stored.
        Dim X As New XElement("Theme", New XAttribute("Name", ThemeName))
        For Each Item As ThemeItem In mvarColours
            X.Add(New XElement("Colour", New XAttribute("Name", Item.Name), Item.Color.ToArgb))
        Next
        ' For example, {255, 65280} is written as "255,65280".
        X.Add(New XElement("CustomColours", String.Join(",", CustomColours)))
        Return X.ToString
    End Function

    ''' <summary>
    ''' Colours whose name this theme does not hold are skipped; colours the XML lacks keep their
    ''' value.
    ''' </summary>
    Public Function CreateFromXML(XML As String) As Boolean Implements LibLorbetoControls.ITheme.CreateFromXML
        Try
            ' A parse error, a Colour element with no Name, or a non-numeric value ends in the
            ' Catch and returns False. Colours read before the failure stay changed.
            Dim X As XElement = XElement.Parse(XML)
            If X.Attribute("Name") IsNot Nothing Then ThemeName = X.Attribute("Name").Value
            For Each C As XElement In X.Elements("Colour")
                Dim Name As String = C.Attribute("Name").Value
                ' CInt turns the stored text, e.g. "-16777216", back into the ARGB number that
                ' ToArgb wrote.
                If mvarColours.Contains(Name) Then Colour(Name) = Color.FromArgb(CInt(C.Value))
            Next
            Dim Custom As XElement = X.Element("CustomColours")
            If Custom IsNot Nothing AndAlso Custom.Value <> "" Then
                ' "255,65280" becomes {255, 65280}. An entry that is not a number throws, and the
                ' method returns False.
                CustomColours = Array.ConvertAll(Custom.Value.Split(","c), Function(s) CInt(s))
            End If
            Return True
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    Public Function SaveTheme(Filename As String) As Boolean Implements LibLorbetoControls.ITheme.SaveTheme
        Try
            ' WriteAllText replaces any existing file. ThemeFileRoot changes only after the write
            ' succeeds; for example, Themes\Dark.xml gives "Dark".
            IO.File.WriteAllText(Filename, DataAsXML)
            ThemeFileRoot = IO.Path.GetFileNameWithoutExtension(Filename)
            Return True
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    Public Function LoadTheme(Filename As String) As Boolean Implements LibLorbetoControls.ITheme.LoadTheme
        Try
            ' A missing file returns False without logging. In every failing case ThemeFileRoot
            ' keeps its previous value.
            If Not IO.File.Exists(Filename) Then Return False
            If Not CreateFromXML(IO.File.ReadAllText(Filename)) Then Return False
            ThemeFileRoot = IO.Path.GetFileNameWithoutExtension(Filename)
            Return True
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function
#End Region

End Class
