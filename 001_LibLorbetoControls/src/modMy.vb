''' <summary>
''' Module-wide instances of the Visual Basic Computer and console application objects; MyComputer
''' supplies keyboard modifier state.
''' </summary>
Module modMy

    Public MyComputer As Global.Microsoft.VisualBasic.Devices.Computer = New Global.Microsoft.VisualBasic.Devices.Computer()

    Public MyApplication As Global.Microsoft.VisualBasic.ApplicationServices.ConsoleApplicationBase = New Global.Microsoft.VisualBasic.ApplicationServices.ConsoleApplicationBase()

End Module
