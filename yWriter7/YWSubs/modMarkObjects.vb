' Colours every occurrence of the project's known location, character or item names in a rich text
' box. The record kind chooses both the name list to search for and the theme colour to apply.
Imports LibLorbeto
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibYW7
Imports yWriter7.modVariables
Imports System.Windows.Forms
Imports LibYW7.modGetNames

Namespace YWSubs
Public Module modMarkObjects
    Public Sub MarkObjects(RTB As RichTextBox,
                           cProject As clsProject,
                           MarkWhat As eRecord)

        Try
            Dim TextMatches As clsCollection(Of clsTextMatch)

            ' Any other record kind leaves the text untouched. Errors from matching or colouring
            ' are logged and not passed back to the caller.
            Select Case MarkWhat
                Case eRecord.Loc
                    TextMatches = cText.GetWordLocations(RTB.Text, AllLocationNames(cProject), True)
                    modApplyColoursToRTB.ApplyColourToRTB(RTB, TextMatches, cTheme.Colour(ColourNames.Locations))
                Case eRecord.Chars
                    TextMatches = cText.GetWordLocations(RTB.Text, AllCharNames(cProject), True)
                    modApplyColoursToRTB.ApplyColourToRTB(RTB, TextMatches, cTheme.Colour(ColourNames.Characters))
                Case eRecord.Item
                    TextMatches = cText.GetWordLocations(RTB.Text, AllItemNames(cProject), True)
                    modApplyColoursToRTB.ApplyColourToRTB(RTB, TextMatches, cTheme.Colour(ColourNames.Items))
            End Select

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

End Module
End Namespace
