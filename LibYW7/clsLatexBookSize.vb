Imports LibLorbeto.XMLKey

''' <summary>
''' Page and type-block dimensions stored as strings under the key "BookSize". They are inserted
''' into the template verbatim, with no unit or range checking.
''' </summary>
Public Class clsLatexBookSize
       Inherits clsBaseKey


       ''' <summary>
       ''' The key name goes to the base constructor; every property below reads and writes through
       ''' the inherited cValues under this key.
       ''' </summary>
       Public Sub New()
           MyBase.New("BookSize")
       End Sub

#Region "Properties"


       ''' <summary>
       ''' Each property uses a cValues entry whose key string matches the property name, and the
       ''' getter and setter must use the same literal, or a value set here would not be the one
       ''' read back.
       ''' </summary>
       Public Property StockH As String
           Get
               ' No conversion is applied, so "8.5in" or "216mm" comes back exactly as it was
               ' stored.
               Return cValues.Value("StockH")
           End Get
           Set(value As String)
               cValues.Value("StockH") = value
           End Set
       End Property

       Public Property StockW As String
           Get
               Return cValues.Value("StockW")
           End Get
           Set(value As String)
               cValues.Value("StockW") = value
           End Set
       End Property

       Public Property TypeBlockH As String
           Get
               Return cValues.Value("TypeBlockH")
           End Get
           Set(value As String)
               cValues.Value("TypeBlockH") = value
           End Set
       End Property

       Public Property TypeBlockW As String
           Get
               Return cValues.Value("TypeBlockW")
           End Get
           Set(value As String)
               cValues.Value("TypeBlockW") = value
           End Set
       End Property

       ''' <summary>
       ''' The four margins fill [[MARGIN_LEFT]], [[MARGIN_RIGHT]], [[MARGIN_UPPER]] and
       ''' [[MARGIN_LOWER]]; renaming a property does not change which placeholder it fills.
       ''' </summary>
       Public Property MarginLeft As String
           Get
               Return cValues.Value("MarginLeft")
           End Get
           Set(value As String)
               cValues.Value("MarginLeft") = value
           End Set
       End Property

       Public Property MarginRight As String
           Get
               Return cValues.Value("MarginRight")
           End Get
           Set(value As String)
               cValues.Value("MarginRight") = value
           End Set
       End Property

       Public Property MarginUpper As String
           Get
               Return cValues.Value("MarginUpper")
           End Get
           Set(value As String)
               cValues.Value("MarginUpper") = value
           End Set
       End Property

       Public Property MarginLower As String
           Get
               Return cValues.Value("MarginLower")
           End Get
           Set(value As String)
               cValues.Value("MarginLower") = value
           End Set
       End Property

       ''' <summary>
       ''' This placeholder name does not follow the property name, so searching a template for
       ''' "HEADER" finds nothing.
       ''' </summary>
       Public Property MarginHeader As String
           Get
               Return cValues.Value("MarginHeader")
           End Get
           Set(value As String)
               cValues.Value("MarginHeader") = value
           End Set
       End Property

       Public Property MarginFooter As String
           Get
               Return cValues.Value("MarginFooter")
           End Get
           Set(value As String)
               cValues.Value("MarginFooter") = value
           End Set
       End Property


#End Region


#Region "Methods"


       ''' <summary>
       ''' Each placeholder is replaced by the stored text, so "[[STOCK_W]]" with StockW "6in"
       ''' becomes "6in". [[HEAD_FOOT_1]] takes MarginHeader and [[HEAD_FOOT_2]] takes
       ''' MarginFooter. Replacements run in sequence, so a value containing a later placeholder
       ''' would itself be substituted.
       ''' </summary>
       Public Function GetFormattedTemplate(sizeTemplate As String) As String
           ' Replace is case-sensitive and replaces every occurrence. For example, "[[STOCK_W]] x
           ' [[STOCK_H]]" with StockW "6in" and StockH "9in" gives "6in x 9in", while
           ' "[[stock_w]]" or an unknown placeholder is left as it is. A property that returns
           ' Nothing removes its placeholder, since String.Replace treats a null replacement as
           ' empty. A Nothing sizeTemplate throws NullReferenceException.
           Return sizeTemplate.Replace("[[STOCK_H]]", StockH).Replace("[[STOCK_W]]", StockW).Replace("[[BLOCK_H]]", TypeBlockH).Replace("[[BLOCK_W]]", TypeBlockW).Replace("[[MARGIN_LEFT]]", MarginLeft).Replace("[[MARGIN_RIGHT]]", MarginRight).Replace("[[MARGIN_UPPER]]", MarginUpper).Replace("[[MARGIN_LOWER]]", MarginLower).Replace("[[HEAD_FOOT_1]]", MarginHeader).Replace("[[HEAD_FOOT_2]]", MarginFooter)
       End Function


#End Region

   End Class
