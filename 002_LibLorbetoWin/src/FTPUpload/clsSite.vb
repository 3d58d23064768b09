' Holds one FTP site's settings as strings and turns them into, or reads them from, a text block
' wrapped in SITE tags. DataAsXML writes each field inside its own tag through cXML.EncloseCData
' and passes only the password through cEncrypt.EncryptThenWrap. CreateFromXML takes the text
' between OpenTag and CloseTag, reads each field back by its tag, and passes the password through
' cDecrypt.DecryptWithUnwrap. A round trip works only while the tag names and the two password
' calls stay matched between the two methods.
Imports LibLorbetoWin.Globals.modGlobals

Namespace FTPUpload
Public Class clsSite
    Private mvarName As String
    Private mvarAddress As String
    Private mvarLogin As String
    Private mvarPassword As String
    Private mvarDefaultDest As String
    ''' <summary>
    ''' Kept as text; nothing here checks that it is numeric, and it starts empty.
    ''' </summary>
    Private mvarPort As String
    ''' <summary>
    ''' CreateFromXML cuts the block out with these constants, while DataAsXML writes the same tags
    ''' as literals, so both places must change together.
    ''' </summary>
    Public Const OpenTag As String = "<SITE>"
    Public Const CloseTag As String = "</SITE>"

    ''' <summary>
    ''' Every property reads as an empty string, not Nothing, until it is set.
    ''' </summary>
    Public Sub New()
        mvarName = ""
        mvarAddress = ""
        mvarLogin = ""
        mvarPassword = ""
        mvarDefaultDest = ""
        mvarPort = ""
    End Sub

    Public Property Name As String
        Get
            Name = mvarName
        End Get
        Set(Value As String)
            mvarName = Value
        End Set
    End Property

    Public Property Address As String
        Get
            Address = mvarAddress
        End Get
        Set(Value As String)
            mvarAddress = Value
        End Set
    End Property

    Public Property Port As String
        Get
            Port = mvarPort
        End Get
        Set(Value As String)
            mvarPort = Value
        End Set
    End Property

    Public Property Login As String
        Get
            Login = mvarLogin
        End Get
        Set(Value As String)
            mvarLogin = Value
        End Set
    End Property

    Public Property Password As String
        Get
            Password = mvarPassword
        End Get
        Set(Value As String)
            mvarPassword = Value
        End Set
    End Property

    Public Property DefaultDest As String
        Get
            DefaultDest = mvarDefaultDest
        End Get
        Set(Value As String)
            mvarDefaultDest = Value
        End Set
    End Property

    ''' <summary>
    ''' Writes name, address, port, login, default folder and password in that order, one per line
    ''' with CRLF. The DefaultDest value goes in a DEFAULT element.
    ''' </summary>
    Public Function DataAsXML() As String
        DataAsXML = "<SITE>" & vbCrLf
        DataAsXML = DataAsXML & cXML.EncloseCData(mvarName, "<NAME>", "</NAME>") & vbCrLf
        DataAsXML = DataAsXML & cXML.EncloseCData(mvarAddress, "<ADDRESS>", "</ADDRESS>") & vbCrLf
        DataAsXML = DataAsXML & cXML.EncloseCData(mvarPort, "<PORT>", "</PORT>") & vbCrLf
        DataAsXML = DataAsXML & cXML.EncloseCData(mvarLogin, "<LOGIN>", "</LOGIN>") & vbCrLf
        DataAsXML = DataAsXML & cXML.EncloseCData(mvarDefaultDest, "<DEFAULT>", "</DEFAULT>") & vbCrLf
        DataAsXML = DataAsXML & cXML.EncloseCData(cEncrypt.EncryptThenWrap(mvarPassword), "<PASSWORD>", "</PASSWORD>") & vbCrLf
        DataAsXML = DataAsXML & "</SITE>" & vbCrLf
    End Function

    ''' <summary>
    ''' XMLData is passed ByVal, so narrowing it to the SITE block does not change the caller's
    ''' string. Fields are found by tag, so their order in the block does not matter.
    ''' </summary>
    Public Function CreateFromXML(XMLData As String) As Boolean
        XMLData = cXML.ExtractBetweenTags(XMLData, OpenTag, CloseTag)
        mvarName = cXML.ExtractCData(XMLData, "<NAME>", "</NAME>")
        mvarAddress = cXML.ExtractCData(XMLData, "<ADDRESS>", "</ADDRESS>")
        mvarLogin = cXML.ExtractCData(XMLData, "<LOGIN>", "</LOGIN>")
        mvarPort = cXML.ExtractCData(XMLData, "<PORT>", "</PORT>")
        mvarDefaultDest = cXML.ExtractCData(XMLData, "<DEFAULT>", "</DEFAULT>")
        ' Depends on DecryptWithUnwrap reversing the EncryptThenWrap call in DataAsXML.
        mvarPassword = cDecrypt.DecryptWithUnwrap(cXML.ExtractCData(XMLData, "<PASSWORD>", "</PASSWORD>"))
        CreateFromXML = True
    End Function
End Class
End Namespace
