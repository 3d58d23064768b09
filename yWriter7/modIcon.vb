' Returns the icon matching the executing assembly's major version, 5 to 8, falling back to the
' version 7 icon for any other major version.
Imports System.Drawing

Public Module modIcon

    Public Function ProgIco() As Icon

        Select Case Reflection.Assembly.GetExecutingAssembly().GetName().Version.Major
            Case 5
                Return My.Resources.yWriter5ico

            Case 6
                Return My.Resources.yWriter6ico

            Case 7
                Return My.Resources.yWriter7ico

            Case 8
                Return My.Resources.yWriter8ico
        End Select
        Return My.Resources.yWriter7ico

    End Function
End Module
