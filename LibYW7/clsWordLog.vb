' Represents one day's entry in the word-count log: the date, a word count and a total word count.
' It writes itself as a <WC> block with Date, Count and TotalCount children and reads the same
' block back, resetting all fields first so that values from an earlier load do not linger. Errors
' in either direction are logged rather than thrown.
Imports LibLorbeto
Imports LibLorbeto.XMLClasses
Imports LibLorbeto.Globals
Imports LibLorbeto.Compat

Public Class clsWordLog

    Public Const OpenTag As String = "<WC>"
    Public Const CloseTag As String = "</WC>"

    Private mvarDate As Date
    Private mvarWordCount As Integer
    Private mvarTotalWordCount As Integer


#Region "Public Properties"

    Public Property LogDate() As Date

        Get
            LogDate = mvarDate
        End Get
        Set(value As Date)
            mvarDate = value
        End Set

    End Property

    Public Property WordCount() As Integer
        Get
            WordCount = mvarWordCount
        End Get
        Set(value As Integer)
            mvarWordCount = value
        End Set
    End Property

    Public Property TotalWordCount() As Integer
        Get
            TotalWordCount = mvarTotalWordCount
        End Get
        Set(value As Integer)
            mvarTotalWordCount = value
        End Set
    End Property

#End Region

#Region "XML functions"
    ''' <summary>
    ''' If building the text fails the error is logged and an empty string is returned instead of a
    ''' partial block.
    ''' </summary>
    Public Function DataAsXML() As String

        Dim strData As String = ""
        Dim strTemp As String

        Try

            With New Text.StringBuilder
                .AppendLine(vbTab & OpenTag)

                strTemp = vbTab & vbTab & cXML.EncloseDate(mvarDate, "Date")
                .AppendLine(strTemp)

                strTemp = vbTab & vbTab & cXML.EncloseInt(mvarWordCount, "Count")
                .AppendLine(strTemp)

                strTemp = vbTab & vbTab & cXML.EncloseInt(mvarTotalWordCount, "TotalCount")
                .AppendLine(strTemp)

                .AppendLine(vbTab & CloseTag)
                strData = .ToString()
            End With

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        Return strData
    End Function

    Public Sub CreateFromXML(XMLData As String)

        Try
            Clear()
            mvarDate = cXML.ExtractDate(XMLData, "Date")
            ' The time of day is dropped so that entries compare and key by calendar day, matching
            ' the date-only keys used by the log collection.
            mvarDate = mvarDate.Date
            mvarWordCount = cXML.ExtractInt(XMLData, "Count")
            mvarTotalWordCount = cXML.ExtractInt(XMLData, "TotalCount")
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub Clear()
        ' A cleared entry is dated now rather than given an empty date, so a block with no usable
        ' Date still yields a current date.
        mvarDate = Date.Now
        mvarWordCount = 0
        mvarTotalWordCount = 0
    End Sub

#End Region

End Class
