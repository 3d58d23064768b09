Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Public Class clsListViewHeight

    Private Shared ReadOnly HeightListTag As New Object()

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Rows grow to fit small images, so a 1-pixel-wide image of this height sets the row height.
    ''' ImageList accepts only 1 to 256.
    ''' </summary>
    Public Sub SetHeight(ByVal LV As ListView, ByVal Height As Integer)
        ' Listview height control

        ' create a new ImageList
        Dim ilist As New ImageList()


        ' set the image size (will be the height of the ListView rows)
        ilist.ImageSize = New System.Drawing.Size(1, Height)

        ilist.Tag = HeightListTag

        ' assign to small image list of ListView
        Dim oldList As ImageList = LV.SmallImageList
        LV.SmallImageList = ilist
        If oldList IsNot Nothing AndAlso oldList.Tag Is HeightListTag Then oldList.Dispose()

    End Sub

End Class
