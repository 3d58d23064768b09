Imports LibLorbeto
Imports LibLorbeto.SettingsReader
Imports LibYW7
Imports LibYW7.Components
Imports LibYW7.Constants
Imports LibYW7.Structure
Imports Microsoft.VisualBasic.FileIO
Partial Friend Class frmMain
    Inherits Form

End Class
