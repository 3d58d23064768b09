''' <summary>
''' Supplies the application's UI font, built lazily on the first read from a fixed default face and
''' a size kept in the global settings, and writes the chosen font back to settings when one is
''' assigned.
''' </summary>
Public Class clsUIFont

    Private mvarUIFont As Font
    Private mvarDefaultUIFont As Font
    Private Initialised As Boolean

    ''' <summary>
    ''' Runs on the first read of either property; each step falls back on failure, first to the
    ''' system default family at size 10, then to the default font itself.
    ''' </summary>
    Private Sub Init()
        Try
            mvarDefaultUIFont = New Font("Segoe UI", 10.25)
        Catch ex As Exception
            Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
            mvarDefaultUIFont = New Font(SystemFonts.DefaultFont.FontFamily, 10)
        End Try
        Try
            ' The face name always comes from the default font; only the size is read from
            ' settings.
            mvarUIFont = New Font(mvarDefaultUIFont.Name, Globals.modGlobals.cSettings.sGet("UIFontSize", mvarDefaultUIFont.Size))
        Catch ex As Exception
            Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
            mvarUIFont = mvarDefaultUIFont
        End Try
        Initialised = True
    End Sub

    Public Sub New()

    End Sub

    Public ReadOnly Property DefaultUIFont As Font
        Get
            If Not Initialised Then Init()
            Return mvarDefaultUIFont
        End Get
    End Property

    Public Property UIFont As Font
        Get
            If Not Initialised Then Init()
            Return mvarUIFont
        End Get
        Set(value As Font)
            ' Settings are written before the new font is built, so they change even if
            ' construction fails and the old font stays.
            Globals.modGlobals.cSettings.sSet("FormFont", value.Name)
            Globals.modGlobals.cSettings.sSet("UIFontSize", value.Size)
            Try
                mvarUIFont = New Font(value.Name, value.Size)
            Catch ex As Exception
                Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
            End Try
        End Set
    End Property

End Class
