''' <summary>
''' Pairs a string ID with display text so ComboBox entries can carry a key, and provides helpers
''' that copy items between combo boxes and select the entry whose ID matches a number. Failures go
''' to the global log instead of being raised to the caller.
''' </summary>
Public Class clsComboItem

    Dim mvarID As String
    Dim mvarTitle As String = ""

    Public Sub New(ByVal NewID As String, ByVal NewTitle As String)
        mvarID = NewID
        mvarTitle = NewTitle
    End Sub

    Public Property Title() As String
        Get
            Return mvarTitle
        End Get
        Set(ByVal value As String)
            mvarTitle = value
        End Set
    End Property

    Public Property ID() As String
        Get
            Return mvarID
        End Get
        Set(ByVal value As String)
            mvarID = value
        End Set
    End Property

End Class
Public Class clsComboSubs

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Item references are copied, not cloned, so both boxes hold the same objects; AppendMode
    ''' keeps the target's existing items and adds after them.
    ''' </summary>
    Public Sub DuplicateComboBox(Source As ComboBox, Target As ComboBox, Optional AppendMode As Boolean = False)
        Try
            If Not AppendMode Then Target.Items.Clear()
            Dim i As Integer
            For i = 0 To Source.Items.Count - 1
                Target.Items.Add(Source.Items(i))
            Next
        Catch ex As Exception
            Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub

    Public Sub FindIDinCombo(ID As Integer, ByRef CB As ComboBox)

        Dim Found As Boolean

        If CB.Items.Count <> 0 Then
            Try
                Dim i As Integer

                For i = 0 To CB.Items.Count - 1
                    ' Each item must be a clsComboItem with a numeric ID: any other item or ID
                    ' text throws, which ends the search and is logged. Example: ID "7" matches 7.
                    If CDbl(DirectCast(CB.Items(i), clsComboItem).ID) = ID Then
                        CB.SelectedIndex = i
                        Found = True
                        Exit For
                    End If
                Next

                ' An unmatched ID falls back to the first entry; an empty box is left untouched.
                If Not Found Then CB.SelectedIndex = 0

            Catch ex As Exception
                Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
            End Try
        End If
    End Sub
End Class
