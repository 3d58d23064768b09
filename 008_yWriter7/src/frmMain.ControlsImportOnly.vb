Imports LibLorbetoControls.CustomControls

Partial Friend Class frmMain
	Inherits Form

End Class
