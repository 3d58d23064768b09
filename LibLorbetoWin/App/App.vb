' Exposes read-only facts about the running program and machine: computer name, whether the Mono
' runtime is present, startup folder, version, product name, and the executable file name with and
' without its extension. The members are independent and can be read in any order.
Imports System.Windows.Forms
Imports LibLorbetoWin.Globals.modGlobals

Namespace App
    Public Module App
        Private MyComputer As New Microsoft.VisualBasic.Devices.Computer

        Public ReadOnly Property ComputerName() As String
            Get
                ComputerName = MyComputer.Name
            End Get
        End Property

        Public Function IsMono() As Boolean
            ' Detects Mono by probing for the Mono.Runtime type. Type.GetType returns Nothing when
            ' the type cannot be found, so on other runtimes the result is False.
            If Type.GetType("Mono.Runtime") Is Nothing Then
                IsMono = False
            Else
                IsMono = True
            End If
        End Function

        Public ReadOnly Property Path() As String
            Get
                Return Application.StartupPath
            End Get
        End Property

        Public Function Version() As String
            Return modMy.MyApplication.Info.Version.ToString()
        End Function

        Public ReadOnly Property Title() As String
            Get
                Return Application.ProductName
            End Get
        End Property

        Public ReadOnly Property ExeName() As String
            Get
                Return System.IO.Path.GetFileName(Application.ExecutablePath)
            End Get
        End Property

        Public ReadOnly Property ExeRoot() As String
            Get
                ' Drops the extension through cFile.FileWithoutExt. For example, an executable
                ' named Tool.exe gives Tool, which clsFindSettingsFolder uses as a folder name
                ' under My Documents.
                Return cFile.FileWithoutExt(System.IO.Path.GetFileName(Application.ExecutablePath))
            End Get
        End Property
    End Module
End Namespace
