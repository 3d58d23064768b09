''' <summary>
''' Holds one shared Computer and one console ApplicationBase instance for the whole project; the
''' rich text box's key handling reads Shift, Ctrl and Alt state through MyComputer.
''' </summary>
Module modMy
    Public MyComputer As New Global.Microsoft.VisualBasic.Devices.Computer()

    Public MyApplication As New Global.Microsoft.VisualBasic.ApplicationServices.ConsoleApplicationBase()

End Module
