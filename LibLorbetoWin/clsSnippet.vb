''' <summary>
''' A <c>clsSanippet</c> object allows you to build a boilerplate contrl sequence that
''' can be added to a ProScript document by selecting from a menu of snippets. A clsSnippet
''' will typically contain noise words, but may contain other sounds, comments, and notes.  (It
''' may contain named keystrokes, but it is unlikely this would ever be useful.)
''' </summary>
Public Class clsSnippet

    ''' <summary>
    ''' The Name is what the operator sees on the menu of Snippets
    ''' </summary>
    Public Property Name As String

    ''' <summary>
    ''' The Content is the text to be inserted when the Snippet is selected.
    ''' Carrots <c>^</c> in this text indicated where the cursor is to be moved
    ''' after the insertion.  The first carrat will be the cursor insertion point,
    ''' proceeding to the last.  If nest carrots are used, the cusor will be moved
    ''' Control-rignt by the number of spaces equal to the number of adjacent carrots.
    ''' </summary>
    Public Property Content As String


End Class
