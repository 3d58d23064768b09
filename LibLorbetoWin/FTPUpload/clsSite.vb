' Holds one FTP site's connection settings and turns them into or out of a tagged text block.
' DataAsXML writes each field as a named element between SITE tags and encrypts the password
' first. CreateFromXML reads the same tag names back and decrypts the password, so the names and
' the encrypt/decrypt pair in both methods must stay matched.
Option Strict On
Option Explicit On

Imports LibLorbetoWin.Globals.modGlobals

Namespace FTPUpload
Public Class clsSite

    ''' <summary>
    ''' clsSites uses these tags to tell site blocks apart when loading and saving.
    ''' </summary>
    Public Const OpenTag As String = "<SITE>"
    Public Const CloseTag As String = "</SITE>"

    ' Name is unique for each site.
    Private mvarName As String = ""
    Private mvarAddress As String = ""
    Private mvarLogin As String = ""
    Private mvarPassword As String = ""
    Private mvarDefaultDest As String = ""
    ''' <summary>
    ''' The port is kept as text, so an empty string means none was set; nothing here checks that it
    ''' is numeric.
    ''' </summary>
    Private mvarPort As String = ""
    Private mvarUseSSL As Boolean = False

    Public Property UseSSL() As Boolean
        Get
            Return mvarUseSSL
        End Get
        Set(ByVal Value As Boolean)
            mvarUseSSL = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal Value As String)
            mvarName = Value
        End Set
    End Property
    Public Property Address() As String
        Get
            Return mvarAddress
        End Get
        Set(ByVal Value As String)
            mvarAddress = Value
        End Set
    End Property
    Public Property Port() As String
        Get
            Return mvarPort
        End Get
        Set(ByVal Value As String)
            mvarPort = Value
        End Set
    End Property
    Public Property Login() As String
        Get
            Return mvarLogin
        End Get
        Set(ByVal Value As String)
            mvarLogin = Value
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
    Public Property DefaultDest() As String
        Get
            Return mvarDefaultDest
        End Get
        Set(ByVal Value As String)
            mvarDefaultDest = Value
        End Set
    End Property
    ''' <summary>
    ''' Every element, including the close tag, ends in a newline, so blocks from several sites can
    ''' be appended one after another into one file.
    ''' </summary>
    Public Function DataAsXML() As String
        Dim strXML As String = clsSite.OpenTag & vbNewLine
        strXML = strXML & cXML.EncloseCData(mvarName, "NAME") & vbNewLine
        strXML = strXML & cXML.EncloseCData(mvarAddress, "ADDRESS") & vbNewLine
        strXML = strXML & cXML.EncloseCData(mvarPort, "PORT") & vbNewLine
        strXML = strXML & cXML.EncloseCData(mvarLogin, "LOGIN") & vbNewLine
        strXML = strXML & cXML.EncloseCData(mvarDefaultDest, "DEFAULT") & vbNewLine
        ' The stored text is the output of EncryptThenWrap rather than the field itself, and
        ' CreateFromXML reverses it with DecryptWithUnwrap.
        strXML = strXML & cXML.EncloseCData(cEncrypt.EncryptThenWrap(mvarPassword), "PASSWORD") & vbNewLine
        ' SSL goes through EncloseBool rather than CDATA, to match ExtractBool when reading.
        strXML = strXML & cXML.EncloseBool(mvarUseSSL, "SSL") & vbNewLine
        strXML &= clsSite.CloseTag & vbNewLine
        Return strXML
    End Function

    ''' <summary>
    ''' Fields are looked up by tag name, so reading them in a different order from DataAsXML is
    ''' harmless; the result is True whatever the input holds, since no field is checked.
    ''' </summary>
    Public Function CreateFromXML(ByVal XMLData As String) As Boolean
        XMLData = cXML.ExtractBetweenTags(XMLData, clsSite.OpenTag, clsSite.CloseTag)
        mvarName = cXML.ExtractCData(XMLData, "NAME")
        mvarAddress = cXML.ExtractCData(XMLData, "ADDRESS")
        mvarLogin = cXML.ExtractCData(XMLData, "LOGIN")
        mvarPort = cXML.ExtractCData(XMLData, "PORT")
        mvarDefaultDest = cXML.ExtractCData(XMLData, "DEFAULT")
        mvarPassword = cDecrypt.DecryptWithUnwrap(cXML.ExtractCData(XMLData, "PASSWORD"))
        mvarUseSSL = cXML.ExtractBool(XMLData, "SSL")
        Return True
    End Function

End Class
End Namespace
