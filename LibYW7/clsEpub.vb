''' <summary>
''' Ebook exporter files (.ybebk in the project's YWebk folder) and their default Calibre options.
''' </summary>
Public Class clsEpub
    Public Const strDefaultEpubParam As String = "--epub-inline-toc --no-svg-cover --epub-version=2 " &
                                                 "--input-profile=default --output-profile=tablet --disable-font-rescaling " &
                                                 "--no-default-epub-cover --flow-size=260 --change-justification=""justify"" " &
                                                 "--toc-filter=""Unnamed"""
    Public Const strDefaultMobiParam As String = "--mobi-toc-at-start --input-profile=default --output-profile=kindle " &
                                                 "--disable-font-rescaling --change-justification=""justify"" " &
                                                 "--mobi-ignore-margins  --toc-filter=""Unnamed"""

    ''' <summary>
    ''' The settings file of an exporter, e.g. ("C:\Novel\YWebk", "Kindle") gives C:\Novel\YWebk\Kindle.ybebk.
    ''' </summary>
    Public Shared Function CreateFilenameFromExportName(EBKFolder As String, ExportName As String) As String
        Return modEpubSubs.CreateFilenameFromRecipeName(EBKFolder, ExportName)
    End Function

    ''' <summary>
    ''' Moves exporter files left in the project folder into the YWebk folder.
    ''' </summary>
    Public Shared Sub MoveEBKFiles(P As clsProject)
        modEpubSubs.MoveEBKFiles(P)
    End Sub
End Class
