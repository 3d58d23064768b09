Imports LibLorbetoWin.Globals

Public Class frmCacheSettings

    ''' <summary>
    ''' Both stay 0 until SavedOK accepts input.
    ''' </summary>
    Private _FileSize As Double
    Private _CacheMem As Integer
    Private MAXCACHEFILE_MB As Double = 1
    Private MAXMEM_MB As Double = Math.Round(My.Computer.Info.TotalPhysicalMemory / 1024 / 1024 / 20, 2)

    ReadOnly Property FileSize As Double
        Get
            FileSize = _FileSize
        End Get
    End Property

    ReadOnly Property CacheMem As Integer
        Get
            CacheMem = _CacheMem
        End Get
    End Property

    Public Sub New(ByVal CurrentMaxCacheFileSizeMB As Double, ByVal CurrentMaxCacheMemMB As Double, ByVal JustToForceCodeUpdate As Boolean)
        ' Call this constructor -ONLY- from outside

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' This runs before the clamp below, so the starting text stays within the 1000 that the label
        ' and SavedOK use.
        If MAXMEM_MB > 1000 Then
            ' As an arbitrary, lets keep the text format as in megabytes..
            MAXMEM_MB = 1000
        End If

        If CurrentMaxCacheFileSizeMB > MAXCACHEFILE_MB Then CurrentMaxCacheFileSizeMB = MAXCACHEFILE_MB
        If CurrentMaxCacheMemMB > MAXMEM_MB Then CurrentMaxCacheMemMB = MAXMEM_MB

        txtFileSizeMB.Text = CStr(CurrentMaxCacheFileSizeMB)
        txtCacheMemMB.Text = CStr(CurrentMaxCacheMemMB)

        lblMaxFile.Text = Replace(lblMaxFile.Text, "MAXFILE", CStr(MAXCACHEFILE_MB))
        lblMaxMem.Text = Replace(lblMaxMem.Text, "MAXMEM", CStr(MAXMEM_MB))

    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Hide()
    End Sub


    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click

        If SavedOK() = True Then
            ' Set only after validation passes, so a rejected entry leaves the dialog open.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Hide()
        End If

    End Sub

    Private Function SavedOK() As Boolean
        Try
            SavedOK = True

            ' The file size keeps its fraction, so "0.5" stays 0.5; the memory size goes through
            ' CInt, which rounds to the nearest whole number, halves to even. Text that is not a
            ' number throws and goes to the Catch, which logs and reports it.
            Dim FileSizeMB As Double = CDbl(txtFileSizeMB.Text)
            Dim CacheMemMB As Integer = CInt(txtCacheMemMB.Text)

            If FileSizeMB < 0.1 Or FileSizeMB > MAXCACHEFILE_MB Then
                MsgBox("Maximum cache file size must be between 0.1Mb and " & MAXCACHEFILE_MB & "Mb")
                SavedOK = False
                Exit Function
            End If

            If CacheMemMB < 1 Or CacheMemMB > MAXMEM_MB Then
                MsgBox("Max memory must be between 1 and " & CStr(MAXMEM_MB) & " (mb)")
                SavedOK = False
                Exit Function
            End If

            _FileSize = FileSizeMB
            _CacheMem = CacheMemMB

            Return True
        Catch ex As Exception
            modGlobals.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            MsgBox("Please enter numeric values for the cache file size and max memory.")
            Return False

        End Try

    End Function

    Private Sub cmdDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefaults.Click
        Try
            txtFileSizeMB.Text = CStr(MAXCACHEFILE_MB)
            txtCacheMemMB.Text = CStr(MAXMEM_MB)
            ' This also stores the defaults into FileSize and CacheMem without closing the dialog.
            SavedOK()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmCacheSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modGlobals.cFormFont.SetFormFont(Me, modGlobals.cUIFont.UIFont)
    End Sub
End Class
