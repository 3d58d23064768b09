' Shared instances of the Visual Basic computer and console application helper objects.
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.ApplicationServices

Public Module modMy
    Public MyComputer As Devices.Computer = New Devices.Computer
    Public MyApplication As ConsoleApplicationBase = New ConsoleApplicationBase
End Module
