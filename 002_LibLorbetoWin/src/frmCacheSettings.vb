' Dialog that collects two cache limits in megabytes: a cache file size and a memory size. The
' constructor clamps the caller's current values to the limits and fills the text boxes. OK
' validates through SavedOK, and only when that succeeds are the values stored in FileSize and
' CacheMem and the dialog closed with DialogResult.OK.
Option Strict On
Option Explicit On

Imports LibLorbetoWin.Globals.modGlobals

Public Class frmCacheSettings

	Private _FileSize As Double
	Private _CacheMem As Integer

	''' <summary>
	''' Upper bound for the file size; SavedOK also requires at least 0.1.
	''' </summary>
	Private MAXCACHEFILE_MB As Double = 1
	''' <summary>
	''' One twentieth of TotalPhysicalMemory in megabytes, rounded to two decimals.
	''' </summary>
	Private MAXMEM_MB As Double = Math.Round((modMy.MyComputer.Info.TotalPhysicalMemory / 1024 / 1024 / 20), 2)


	Public ReadOnly Property FileSize() As Double
		Get

			Return _FileSize

		End Get
	End Property

	Public ReadOnly Property CacheMem() As Integer
		Get

			Return _CacheMem

		End Get
	End Property
	Public Sub New(ByVal CurrentMaxCacheFileSizeMB As Double, ByVal CurrentMaxCacheMemMB As Double, ByVal JustToForceCodeUpdate As Boolean)

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		If CurrentMaxCacheFileSizeMB > MAXCACHEFILE_MB Then CurrentMaxCacheFileSizeMB = MAXCACHEFILE_MB
		If CurrentMaxCacheMemMB > MAXMEM_MB Then CurrentMaxCacheMemMB = MAXMEM_MB

		txtFileSizeMB.Text = CStr(CurrentMaxCacheFileSizeMB)
		txtCacheMemMB.Text = CStr(CurrentMaxCacheMemMB)
		' The 1000 cap is applied after the memory text box is filled, so it affects only the
		' label, later validation and the defaults. For example, 32 GB of memory gives 1638.4,
		' which is capped to 1000.
		If MAXMEM_MB > 1000 Then MAXMEM_MB = 1000

		lblMaxFile.Text = Replace(lblMaxFile.Text, "MAXFILE", CStr(MAXCACHEFILE_MB))
		lblMaxMem.Text = Replace(lblMaxMem.Text, "MAXMEM", CStr(MAXMEM_MB))

	End Sub

	''' <summary>
	''' Hides the dialog without storing anything, so FileSize and CacheMem keep their values from
	''' the last successful validation.
	''' </summary>
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Hide()
	End Sub

	Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
		If SavedOK() Then
			Me.DialogResult = System.Windows.Forms.DialogResult.OK
			Me.Hide()
		End If
	End Sub


	Private Function SavedOK() As Boolean
		Try

			SavedOK = True

			' The file size keeps its fraction, so "0.5" stays 0.5; the memory size goes through
			' CInt, which rounds half to even. Text that is not a number throws, and the error is
			' logged and reported.
			Dim FileSizeMB As Double = CDbl(Me.txtFileSizeMB.Text)
			Dim CacheMemMB As Integer = CInt(Me.txtCacheMemMB.Text)

			If FileSizeMB < 0.1 Or FileSizeMB > MAXCACHEFILE_MB Then
				MsgBox("Maximum cache file size must be between 0.1Mb and " & CStr(MAXCACHEFILE_MB) & "Mb")
				Return False
			End If
			' An integer is compared with a possibly fractional limit: with a limit of 819.2, 819
			' passes and 820 fails.
			If CacheMemMB < 1 Or CacheMemMB > MAXMEM_MB Then
				MsgBox("Max memory must be between 1 and " & CStr(MAXMEM_MB) & " (mb)")
				Return False
			End If

			_FileSize = FileSizeMB
			_CacheMem = CacheMemMB

			Return True

		Catch ex As Exception
			cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
			MsgBox("Please enter numeric values for the cache file size and max memory.")
			Return False
		End Try

	End Function

	Private Sub cmdDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefaults.Click
		Try

			txtFileSizeMB.Text = CStr(MAXCACHEFILE_MB)
			txtCacheMemMB.Text = CStr(MAXMEM_MB)
			' Stores the maximums in FileSize and CacheMem without closing the dialog. A default
			' such as 819.2 is rounded by CInt to 819 and passes.
			SavedOK()

		Catch ex As Exception
		End Try
	End Sub

	Private Sub frmCacheSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		cFormFont.SetFormFont(Me, cUIFont.UIFont)

	End Sub
End Class
