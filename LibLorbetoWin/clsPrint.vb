' Prints a plain string over as many pages as needed, in one font. PrintText stores the document,
' text and font in fields and calls Print. The PrintDocument then raises PrintPage once per page,
' and the handler reads those fields. A static character offset in PD1_PrintPage records how much
' has been printed and is set back to zero after the last page.
Imports System.Drawing
Imports System.Drawing.Printing

Public Class clsPrint

    Private WithEvents PD1 As PrintDocument
    Private sText As String
    Private fFont As Font

    Public Sub PrintText(ByRef PrintDocument1 As PrintDocument, ByVal TextToPrint As String)

        ' The default font is disposed when Print returns; this is possible because Print runs all
        ' PrintPage events before it returns.
        Using DefaultFont As Font = New Font("Verdana", 12)
            PrintText(PrintDocument1, TextToPrint, DefaultFont)
        End Using

    End Sub

    Public Sub PrintText(ByRef PrintDocument1 As PrintDocument, ByVal TextToPrint As String, ByVal PrinterFont As Font)

        PD1 = PrintDocument1
        sText = TextToPrint
        fFont = PrinterFont
        PD1.Print()

    End Sub

    Private Sub PD1_EndPrint(sender As Object, e As PrintEventArgs) Handles PD1.EndPrint
    End Sub

    Private Sub PD1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PD1.PrintPage

        Static iPrinted%

        'Get printable area
        Dim PrintHeight As Int32, PrintWidth As Int32, LeftMargin As Int32, TopMargin As Int32

        With PD1.DefaultPageSettings
            PrintHeight = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            PrintWidth = .PaperSize.Width - .Margins.Left - .Margins.Right
            LeftMargin = .Margins.Left
            TopMargin = .Margins.Top
        End With

        'Check landscape
        If PD1.DefaultPageSettings.Landscape Then
            Dim tmp As Int32
            tmp = PrintHeight
            PrintHeight = PrintWidth
            PrintWidth = tmp
        End If

        'Calcucate Line number
        Dim LineNr As Int32 = CInt(PrintHeight / fFont.Height)

        'Get printArea
        Dim PrintArea As RectangleF = New RectangleF(LeftMargin, TopMargin, PrintWidth, PrintHeight)

        Dim sf As New StringFormat(StringFormatFlags.LineLimit)

        Dim pChars As Integer
        Dim pLines As Integer

        ' Mid is 1-based, hence iPrinted + 1. With LineLimit, pChars counts only the characters in
        ' whole lines that fit the area. For example, if 1800 of 5000 characters fit, the next
        ' page starts at character 1801.
        e.Graphics.MeasureString(Mid(sText, iPrinted + 1), fFont, New SizeF(PrintWidth, PrintHeight), sf, pChars, pLines)
        e.Graphics.DrawString(Mid(sText, iPrinted + 1), fFont, System.Drawing.Brushes.Black, PrintArea, sf)

        'Update charcount printed
        iPrinted = iPrinted + pChars

        If iPrinted < sText.Length Then
            'There's more to print
            e.HasMorePages = True
        Else
            'Done
            e.HasMorePages = False
            'reset for next job!
            iPrinted = 0
        End If

    End Sub
End Class
