Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    '''   A strongly-typed resource class, for looking up localized strings, etc.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("yWriter7.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property yWriter5ico() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("yWriter5ico", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property yWriter6ico() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("yWriter6ico", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property yWriter7ico() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("yWriter7ico", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property yWriter8ico() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("yWriter8ico", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property YWriter7Splash() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("YWriter7Splash", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property yWriter5Splash() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yWriter5Splash", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property yWriter6Splash() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yWriter6Splash", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property yWriter8Splash() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yWriter8Splash", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property New_form_Note_Sml() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_form_Note_Sml", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property New_form_Todo_Sml() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_form_Todo_Sml", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property New_form_Chapter_Sml() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_form_Chapter_Sml", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property yw_Item() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yw_Item", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property yw_Location() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yw_Location", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property New_BTN_Char() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_BTN_Char", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property New_BTN_Item() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_BTN_Item", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property New_BTN_Location() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_BTN_Location", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RMP_Add() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RMP_Add", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RMP_Edit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RMP_Edit", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RMP_Del() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RMP_Del", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RMP_Help() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RMP_Help", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property yMail_Print() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yMail_Print", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property yR_Play_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yR_Play_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property yR_Stop_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yR_Stop_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property yR_Settings_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yR_Settings_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property YW_Highlight_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("YW_Highlight_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_Locked_Sml_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ico_Locked_Sml_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property New_ico_Note_Sml() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_ico_Note_Sml", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property New_ico_Char_VP_Sml() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_ico_Char_VP_Sml", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property New_ico_Char_Secondary_Sml() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_ico_Char_Secondary_Sml", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property New_ico_Location_Sml() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_ico_Location_Sml", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property New_ico_Item_Sml() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_ico_Item_Sml", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property New_Ico_Lock_Sml() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Ico_Lock_Sml", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property New_Ico_Todo_Sml() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Ico_Todo_Sml", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property New_Ico_Unused_Sml() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Ico_Unused_Sml", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property New_Ico_Scene_Sml() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Ico_Scene_Sml", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property New_Ico_Chapter_Sml() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Ico_Chapter_Sml", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property New_Ico_Trash_Sml() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Ico_Trash_Sml", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Shift() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Shift", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Click2() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Click2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSSEbook() As String
            Get
                Return ResourceManager.GetString("CSSEbook", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HtmlHead() As String
            Get
                Return ResourceManager.GetString("HtmlHead", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LatexHeader() As String
            Get
                Return ResourceManager.GetString("LatexHeader", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Latex_5_25x8_Header() As String
            Get
                Return ResourceManager.GetString("Latex_5_25x8_Header", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Latex_A4_Proofing() As String
            Get
                Return ResourceManager.GetString("Latex_A4_Proofing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LatexDefaultStyle() As String
            Get
                Return ResourceManager.GetString("LatexDefaultStyle", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
