''' <summary>
''' Specifies the methods and properties needed to facilitate a theme 
''' </summary>
Public Interface ITheme
    ''' <summary>
    ''' The name of the theme
    ''' </summary>
    Property ThemeName() As String
    ''' <summary>
    ''' Returns the Theme class default for the specified Name
    ''' </summary>
    ''' <param name="Name">The name of the class item searched for</param>
    Function DefaultColour(ByVal Name As String) As Color
    ''' <summary>
    ''' Resets the specified form to the general default values of the 
    ''' theme, and not the values stored in the class. Resets the current colours to those 
    ''' of the theme. 
    ''' </summary>
    ''' <param name="F">The form to be reset</param>
    Sub Reset(ByVal F As Form)
    ''' <summary>
    ''' Sets the theme colours for the form provided.
    ''' </summary>
    ''' <param name="F">The form to set</param>
    Sub SetTheme(ByVal F As Form)
    ''' <summary>
    ''' Outputs the colour information in XML format
    ''' </summary>
    Function DataAsXML() As String
    ''' <summary>
    ''' Creates the settings in the class from the provided XML string. Returns true 
    ''' if successful, false if not
    ''' </summary>
    ''' <param name="XML">The XML string</param>
    Function CreateFromXML(ByVal XML As String) As Boolean


    ''' <summary>
    ''' Resets the theme colours to to the theme default values. Also sets window handling settings.
    ''' </summary>
    ''' <remarks>This may or may not be implemented in a theme.</remarks>
    Sub SetToDefault()


End Interface
