' Dialog that lets the user pick a font name and size and stores them under two settings keys that
' the caller supplies. The constructor or ChangeVariableName sets the keys. Load fills the size
' list from the minimum to maximum range and the name list from installed font families, then
' DataToForm shows the stored values. OK writes both combo texts back through FormToData, and
' Cancel leaves the settings untouched. Both buttons hide the form instead of closing it, so the
' same instance can be shown again.
Option Explicit On
Imports LibLorbetoWin.Globals

Friend Class frmPickFont
    Inherits System.Windows.Forms.Form
	
	Private mvarFontNameSettingTitle As String = ""
	Private mvarFontSizeSettingTitle As String = ""
	Private mvarMinFont As Integer = 7
	Private mvarMaxFont As Integer = 26
	
	
	Public Sub New(FontNameSettingTitle As String, FontSizeSettingTitle As String)
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		mvarFontNameSettingTitle = FontNameSettingTitle
		mvarFontSizeSettingTitle = FontSizeSettingTitle
	End Sub
	
	Public Sub SetTitle(strTitle As String)
		Me.Text = strTitle
	End Sub
	
	''' <summary>
	''' Points the dialog at other settings keys and reloads the displayed values from them straight
	''' away.
	''' </summary>
	Public Sub ChangeVariableName(FontNameSettingTitle As String, FontSizeSettingTitle As String)
		mvarFontNameSettingTitle = FontNameSettingTitle
		mvarFontSizeSettingTitle = FontSizeSettingTitle
		DataToForm()
	End Sub
	
	''' <summary>
	''' This and SetMaxFont only take effect if called before the form first loads, because the size
	''' list is built in Load.
	''' </summary>
	Public Sub SetMinFont(MinFont As Integer)
		mvarMinFont = MinFont
	End Sub
	
	Public Sub SetMaxFont(MaxFont As Integer)
		mvarMaxFont = MaxFont
	End Sub
	
	Private Sub cmdCancel_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdCancel.Click
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Hide()
	End Sub

	Private Sub cmdOK_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdOK.Click
		FormToData()
		Me.DialogResult = Windows.Forms.DialogResult.OK
		Me.Hide()
	End Sub

	Private Sub frmPickFont_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
		Dim i As Integer
        ' Each setup step has its own Try, so a failure is logged and the later steps still run.
        Try
            Me.Icon = My.Resources.yWriter7ico

            If cLang.CurrentLanguage <> "English" Then
                cLang.TranslateForm(Me)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try

        Try


			cFormFont.SetFormFont(Me, cUIFont.UIFont)
            
		Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try

        Try

            cmbFontSize.Items.Clear()
			' With the defaults of 7 and 26 this adds 20 sizes; if the minimum exceeds the maximum
			' the list stays empty.
			For i = mvarMinFont To mvarMaxFont
				cmbFontSize.Items.Add(i)
			Next i

		Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try

		Try
			
			cmbFont.Items.Clear()
			For Each sFont As FontFamily In FontFamily.Families
				
				cmbFont.Items.Add(sFont.Name)
				
			Next sFont
			
		Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
		End Try
		
		DataToForm()
		
	End Sub
	
	Private Sub DataToForm()
		Try
			' Falls back to 10 and Segoe UI when a key holds no value; setting Text allows values
			' that are not in the lists.
			cmbFontSize.Text = cSettings.sGet(mvarFontSizeSettingTitle, "10")
            cmbFont.Text = cSettings.sGet(mvarFontNameSettingTitle, "Segoe UI")
        Catch ex as Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
	End Sub
	
	Private Sub FormToData()
		' Saves whatever text the combos hold, including typed values outside the lists, without
		' checking it.
		cSettings.sSet(mvarFontSizeSettingTitle, cmbFontSize.Text)
		cSettings.sSet(mvarFontNameSettingTitle, cmbFont.Text)
	End Sub
End Class
