Namespace My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("allaBex.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースに対し、
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property adddoc_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("adddoc_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property adddoc_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("adddoc_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property arrowline_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrowline_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property bookmark_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bookmark_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property bookmark_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bookmark_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property cancel_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cancel_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property cancel_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cancel_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property chisel_tip_marker_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("chisel_tip_marker_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property chisel_tip_marker_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("chisel_tip_marker_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property close_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("close_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property close_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("close_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property close_paint_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("close_paint_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property close_paint_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("close_paint_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property COLORPICKER_1() As String
            Get
                Return ResourceManager.GetString("COLORPICKER_1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property COLORPICKER_2() As String
            Get
                Return ResourceManager.GetString("COLORPICKER_2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property COLORPICKER_FILL() As String
            Get
                Return ResourceManager.GetString("COLORPICKER_FILL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property COLORPICKER_FILL_TITLE() As String
            Get
                Return ResourceManager.GetString("COLORPICKER_FILL_TITLE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property COLORPICKER_LINE() As String
            Get
                Return ResourceManager.GetString("COLORPICKER_LINE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property COLORPICKER_LINE_TITLE() As String
            Get
                Return ResourceManager.GetString("COLORPICKER_LINE_TITLE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property COLORPICKER_NOFILL() As String
            Get
                Return ResourceManager.GetString("COLORPICKER_NOFILL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property COLORPICKER_NOLINE() As String
            Get
                Return ResourceManager.GetString("COLORPICKER_NOLINE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property COLORPICKER_TEXT() As String
            Get
                Return ResourceManager.GetString("COLORPICKER_TEXT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property COLORPICKER_TEXT_TITLE() As String
            Get
                Return ResourceManager.GetString("COLORPICKER_TEXT_TITLE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property comments_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("comments_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property comments_26_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("comments_26_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property cursor_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cursor_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property cursor_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cursor_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property custom_stamp1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("custom_stamp1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property custom_stamp1_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("custom_stamp1_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property custom_stamp1_sz() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("custom_stamp1_sz", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property custom_stamp1_sz_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("custom_stamp1_sz_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property custom_stamp2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("custom_stamp2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property custom_stamp2_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("custom_stamp2_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property custom_stamp2_sz() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("custom_stamp2_sz", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property custom_stamp2_sz_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("custom_stamp2_sz_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property custom_stamp3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("custom_stamp3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property custom_stamp3_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("custom_stamp3_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property custom_stamp3_sz() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("custom_stamp3_sz", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property custom_stamp3_sz_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("custom_stamp3_sz_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property delete_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("delete_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property delete_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("delete_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property document_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("document_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property edit_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("edit_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property ellipse_stroked_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ellipse_stroked_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property erase_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("erase_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property erase_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("erase_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property FILLTER_ADD_DOC() As String
            Get
                Return ResourceManager.GetString("FILLTER_ADD_DOC", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property fullscreen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fullscreen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property fullscreen_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fullscreen_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property generic_text_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("generic_text_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property guest_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("guest_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property guest_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("guest_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property HEAD_MEETING() As String
            Get
                Return ResourceManager.GetString("HEAD_MEETING", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property HEAD_TITILE() As String
            Get
                Return ResourceManager.GetString("HEAD_TITILE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property httpstatus_green() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("httpstatus_green", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property httpstatus_green_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("httpstatus_green_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property httpstatus_red() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("httpstatus_red", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property httpstatus_red_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("httpstatus_red_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property icon_arrowmark() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_arrowmark", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Icon 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property icon_viewer() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_viewer", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property icon_viewer_90() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_viewer_90", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property icon_viewer_90_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_viewer_90_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Icon 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Icon1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Icon 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Icon10() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon10", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Icon 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Icon11() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon11", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Icon 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Icon12() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon12", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Icon 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Icon2() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon2", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Icon 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Icon3() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon3", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Icon 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Icon4() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon4", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Icon 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Icon5() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon5", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Icon 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Icon6() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon6", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Icon 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Icon7() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon7", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Icon 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Icon8() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon8", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Icon 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Icon9() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon9", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property LABEL_JUMPPAGE() As String
            Get
                Return ResourceManager.GetString("LABEL_JUMPPAGE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property LABEL_JUMPURL() As String
            Get
                Return ResourceManager.GetString("LABEL_JUMPURL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property LABEL_NORECV() As String
            Get
                Return ResourceManager.GetString("LABEL_NORECV", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property LABEL_PAGE() As String
            Get
                Return ResourceManager.GetString("LABEL_PAGE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property LABEL_RECV() As String
            Get
                Return ResourceManager.GetString("LABEL_RECV", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property LABEL_REGIST_MSG() As String
            Get
                Return ResourceManager.GetString("LABEL_REGIST_MSG", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property LABEL_ROOM() As String
            Get
                Return ResourceManager.GetString("LABEL_ROOM", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property left_circular_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("left_circular_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property left_circular_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("left_circular_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property line_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("line_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_change() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_change", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_change_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_change_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_close() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_close", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_close_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_close_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_help() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_help", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_help_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_help_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_latefile() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_latefile", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_latefile_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_latefile_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_logout() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_logout", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_logout_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_logout_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_new_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_new_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_open() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_open", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_open_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_open_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_option() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_option", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_option_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_option_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_preview() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_preview", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_preview_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_preview_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_print() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_print", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_print_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_print_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_related() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_related", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_related_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_related_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_responce() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_responce", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_responce_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_responce_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_save() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_save", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_save_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_save_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_synconly() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_synconly", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property menu_synconly_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu_synconly_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property mini_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mini_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property mini_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mini_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property minutes_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("minutes_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property minutes_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("minutes_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MINUTES_FONT() As String
            Get
                Return ResourceManager.GetString("MINUTES_FONT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property mouse_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mouse_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property mouse_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mouse_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ADDDOC_SYNC() As String
            Get
                Return ResourceManager.GetString("MSG_ADDDOC_SYNC", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ALREADY_OPENED() As String
            Get
                Return ResourceManager.GetString("MSG_ALREADY_OPENED", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_AUTOCONFIG() As String
            Get
                Return ResourceManager.GetString("MSG_AUTOCONFIG", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_AUTOCONFIG_ERROR() As String
            Get
                Return ResourceManager.GetString("MSG_AUTOCONFIG_ERROR", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_AUTOCONFIG_URL() As String
            Get
                Return ResourceManager.GetString("MSG_AUTOCONFIG_URL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_CAPTURE_ERR() As String
            Get
                Return ResourceManager.GetString("MSG_CAPTURE_ERR", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_CHANGE_MEETING() As String
            Get
                Return ResourceManager.GetString("MSG_CHANGE_MEETING", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_CLEAR_TEXT() As String
            Get
                Return ResourceManager.GetString("MSG_CLEAR_TEXT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_CONF_ADMIN_NOTE() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_ADMIN_NOTE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_CONF_CONNECT() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_CONNECT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_CONF_DEL_ATT() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_DEL_ATT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_CONF_DELALL() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_DELALL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_CONF_NODELETE_ADMIN() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_NODELETE_ADMIN", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_CONF_PRINTBEFORE() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_PRINTBEFORE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_CONF_PRINTBEFORE2() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_PRINTBEFORE2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_CONF_PUBLIC() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_PUBLIC", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_CONF_RECOV() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_RECOV", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_CONF_REOPEN() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_REOPEN", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_CONF_SAVE() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_SAVE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_CONFIG_ERROR() As String
            Get
                Return ResourceManager.GetString("MSG_CONFIG_ERROR", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_CONFIG_RESTAERT_ENABLING() As String
            Get
                Return ResourceManager.GetString("MSG_CONFIG_RESTAERT_ENABLING", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_CONNECTERR_CONFIGURL() As String
            Get
                Return ResourceManager.GetString("MSG_CONNECTERR_CONFIGURL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_CONNECTERR_SERVER() As String
            Get
                Return ResourceManager.GetString("MSG_CONNECTERR_SERVER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_COPYED_MINUTS() As String
            Get
                Return ResourceManager.GetString("MSG_COPYED_MINUTS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_DBCS_FILENAME_ERR() As String
            Get
                Return ResourceManager.GetString("MSG_DBCS_FILENAME_ERR", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_DELETE_OK() As String
            Get
                Return ResourceManager.GetString("MSG_DELETE_OK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_ADD_BEFORE_SEND() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_ADD_BEFORE_SEND", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_ADD_MUST2() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_ADD_MUST2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_CONCURENT_USER() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_CONCURENT_USER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_DIFFFILE() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_DIFFFILE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_EKIT() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_EKIT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_EKITSERVER1() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_EKITSERVER1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_EKITSERVER2() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_EKITSERVER2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_FILE_NOTFOUND() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_FILE_NOTFOUND", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_FILEATT_EXT() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_FILEATT_EXT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_FILEATT_NOTFOUND() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_FILEATT_NOTFOUND", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_FILEATT_REQFILENAME() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_FILEATT_REQFILENAME", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_FILEATT_SIZE() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_FILEATT_SIZE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_INVALID_URL() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_INVALID_URL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_INVALID_XML() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_INVALID_XML", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_LINK_PAGE() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_LINK_PAGE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_LINK_URL() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_LINK_URL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_LINK_URLREQ() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_LINK_URLREQ", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_LOGIN_PASSWORD() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_LOGIN_PASSWORD", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_MAXCHOSE() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_MAXCHOSE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_NOATT() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_NOATT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_NOCOMMENT_SERVER() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_NOCOMMENT_SERVER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_NOPAINT_TOOL() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_NOPAINT_TOOL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_NOPREVIEW() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_NOPREVIEW", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_NOTCOMPATIBLE() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_NOTCOMPATIBLE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_NOTFOUND() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_NOTFOUND", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_NOTFOUND_FOLDER() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_NOTFOUND_FOLDER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_ONLYOPENPDF() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_ONLYOPENPDF", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_PAINTTOOL() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_PAINTTOOL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_PDFFOLDER() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_PDFFOLDER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_PROXY_HTTP() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_PROXY_HTTP", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_PROXY_LOCALPORT() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_PROXY_LOCALPORT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_PROXY_PORT() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_PROXY_PORT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_PROXY_REQ() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_PROXY_REQ", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_QUERY() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_QUERY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_SAVEFOLDER() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_SAVEFOLDER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_SEND_FILE() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_SEND_FILE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_SERVER1() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_SERVER1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_SERVER2() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_SERVER2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_SERVERSAVE() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_SERVERSAVE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERR_VNCCONNECT() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_VNCCONNECT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERROR_ARROW_H() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_ARROW_H", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERROR_ARROW_V() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_ARROW_V", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERROR_ATTDOCCOMMENT() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_ATTDOCCOMMENT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERROR_CONFPASS() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_CONFPASS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERROR_LINE_H() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_LINE_H", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERROR_LINE_V() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_LINE_V", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERROR_NOSELECT_ANNOTATIN() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_NOSELECT_ANNOTATIN", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERROR_PDFNAME() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_PDFNAME", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERROR_REQNEWPASS() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_REQNEWPASS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ERROR_WINDOWSLOGIN() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_WINDOWSLOGIN", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ESERVRER_REQ() As String
            Get
                Return ResourceManager.GetString("MSG_ESERVRER_REQ", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_FILEATT_NEED_ESERVER() As String
            Get
                Return ResourceManager.GetString("MSG_FILEATT_NEED_ESERVER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_FILEATT_SEND_ERR() As String
            Get
                Return ResourceManager.GetString("MSG_FILEATT_SEND_ERR", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_FONTNAME_REQ() As String
            Get
                Return ResourceManager.GetString("MSG_FONTNAME_REQ", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_GETTING_FROM_SERVER() As String
            Get
                Return ResourceManager.GetString("MSG_GETTING_FROM_SERVER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_INFO_NEWVERSION() As String
            Get
                Return ResourceManager.GetString("MSG_INFO_NEWVERSION", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_INPUT_ESC() As String
            Get
                Return ResourceManager.GetString("MSG_INPUT_ESC", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_INPUT_PASSWORD() As String
            Get
                Return ResourceManager.GetString("MSG_INPUT_PASSWORD", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_INS_MSGSEND() As String
            Get
                Return ResourceManager.GetString("MSG_INS_MSGSEND", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_JUMP_PAGE() As String
            Get
                Return ResourceManager.GetString("MSG_JUMP_PAGE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_JUMP_URL() As String
            Get
                Return ResourceManager.GetString("MSG_JUMP_URL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_LIMITPERS() As String
            Get
                Return ResourceManager.GetString("MSG_LIMITPERS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_LOGIN_CONFIRM() As String
            Get
                Return ResourceManager.GetString("MSG_LOGIN_CONFIRM", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_LOGIN_REQ() As String
            Get
                Return ResourceManager.GetString("MSG_LOGIN_REQ", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_LOGIN_REQUIRED() As String
            Get
                Return ResourceManager.GetString("MSG_LOGIN_REQUIRED", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_MAX_REC() As String
            Get
                Return ResourceManager.GetString("MSG_MAX_REC", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_MUST_SAVE_MINUTS() As String
            Get
                Return ResourceManager.GetString("MSG_MUST_SAVE_MINUTS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_MUTEX_ERROR() As String
            Get
                Return ResourceManager.GetString("MSG_MUTEX_ERROR", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_NAME_REQ() As String
            Get
                Return ResourceManager.GetString("MSG_NAME_REQ", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_NO_REGISTED_COURSE() As String
            Get
                Return ResourceManager.GetString("MSG_NO_REGISTED_COURSE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_NO_REL_COURSE() As String
            Get
                Return ResourceManager.GetString("MSG_NO_REL_COURSE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_NO_SERVER() As String
            Get
                Return ResourceManager.GetString("MSG_NO_SERVER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_NOCOURSE() As String
            Get
                Return ResourceManager.GetString("MSG_NOCOURSE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_NODOCUMENT() As String
            Get
                Return ResourceManager.GetString("MSG_NODOCUMENT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_NOEKIT() As String
            Get
                Return ResourceManager.GetString("MSG_NOEKIT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_NOLOGIN_RECVMSG() As String
            Get
                Return ResourceManager.GetString("MSG_NOLOGIN_RECVMSG", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_NORECV() As String
            Get
                Return ResourceManager.GetString("MSG_NORECV", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_NOTESIZE_ERR() As String
            Get
                Return ResourceManager.GetString("MSG_NOTESIZE_ERR", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_OABOARD() As String
            Get
                Return ResourceManager.GetString("MSG_OABOARD", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_ONLYEDIT_IMAGE() As String
            Get
                Return ResourceManager.GetString("MSG_ONLYEDIT_IMAGE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_OPTION_SAVED() As String
            Get
                Return ResourceManager.GetString("MSG_OPTION_SAVED", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_PAGE() As String
            Get
                Return ResourceManager.GetString("MSG_PAGE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_PAGENO_ERR() As String
            Get
                Return ResourceManager.GetString("MSG_PAGENO_ERR", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_PAGENO_INVALID() As String
            Get
                Return ResourceManager.GetString("MSG_PAGENO_INVALID", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_PASSWORD() As String
            Get
                Return ResourceManager.GetString("MSG_PASSWORD", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_PASSWORD_REQ() As String
            Get
                Return ResourceManager.GetString("MSG_PASSWORD_REQ", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_PDF_DOWNLOAD1() As String
            Get
                Return ResourceManager.GetString("MSG_PDF_DOWNLOAD1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_PDF_DOWNLOAD2() As String
            Get
                Return ResourceManager.GetString("MSG_PDF_DOWNLOAD2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_PDF_SAVE_COMMENTERR() As String
            Get
                Return ResourceManager.GetString("MSG_PDF_SAVE_COMMENTERR", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_PDFDailog_MSG17() As String
            Get
                Return ResourceManager.GetString("MSG_PDFDailog_MSG17", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_PDFDailog_MSG19() As String
            Get
                Return ResourceManager.GetString("MSG_PDFDailog_MSG19", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_PDFNOTFOUND() As String
            Get
                Return ResourceManager.GetString("MSG_PDFNOTFOUND", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_PIC() As String
            Get
                Return ResourceManager.GetString("MSG_PIC", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_PRINT_ALL() As String
            Get
                Return ResourceManager.GetString("MSG_PRINT_ALL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_PRINT_EXEC() As String
            Get
                Return ResourceManager.GetString("MSG_PRINT_EXEC", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_PRINTVIEW_EXEC() As String
            Get
                Return ResourceManager.GetString("MSG_PRINTVIEW_EXEC", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_PRIVATE_OK() As String
            Get
                Return ResourceManager.GetString("MSG_PRIVATE_OK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_PROCESS_ERR() As String
            Get
                Return ResourceManager.GetString("MSG_PROCESS_ERR", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_PUBLIC_OK() As String
            Get
                Return ResourceManager.GetString("MSG_PUBLIC_OK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_RECV() As String
            Get
                Return ResourceManager.GetString("MSG_RECV", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_RECV_CONFIRM() As String
            Get
                Return ResourceManager.GetString("MSG_RECV_CONFIRM", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_REQ_CHOSE() As String
            Get
                Return ResourceManager.GetString("MSG_REQ_CHOSE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_REQ_SELECTCUST() As String
            Get
                Return ResourceManager.GetString("MSG_REQ_SELECTCUST", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_RESTORE() As String
            Get
                Return ResourceManager.GetString("MSG_RESTORE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_RESTORE_MEETING() As String
            Get
                Return ResourceManager.GetString("MSG_RESTORE_MEETING", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_SEND_ALL() As String
            Get
                Return ResourceManager.GetString("MSG_SEND_ALL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_SEND_GROUP() As String
            Get
                Return ResourceManager.GetString("MSG_SEND_GROUP", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_SEND_MESSAGE() As String
            Get
                Return ResourceManager.GetString("MSG_SEND_MESSAGE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_SENDERROR() As String
            Get
                Return ResourceManager.GetString("MSG_SENDERROR", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_SENT_PICTURE() As String
            Get
                Return ResourceManager.GetString("MSG_SENT_PICTURE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_SENT_POINTER() As String
            Get
                Return ResourceManager.GetString("MSG_SENT_POINTER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_SENT_VIDEOFILE() As String
            Get
                Return ResourceManager.GetString("MSG_SENT_VIDEOFILE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_SETTING_ERR_SERVER() As String
            Get
                Return ResourceManager.GetString("MSG_SETTING_ERR_SERVER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_SHARED_MINUTS_CONFIRM() As String
            Get
                Return ResourceManager.GetString("MSG_SHARED_MINUTS_CONFIRM", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_SPACE_FILENAME_ERR() As String
            Get
                Return ResourceManager.GetString("MSG_SPACE_FILENAME_ERR", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_SYNC() As String
            Get
                Return ResourceManager.GetString("MSG_SYNC", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_SYNC_MEETING() As String
            Get
                Return ResourceManager.GetString("MSG_SYNC_MEETING", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_TITLE_REQ() As String
            Get
                Return ResourceManager.GetString("MSG_TITLE_REQ", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_URLERROR() As String
            Get
                Return ResourceManager.GetString("MSG_URLERROR", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_VNCADMIN() As String
            Get
                Return ResourceManager.GetString("MSG_VNCADMIN", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_VNCRUNNING() As String
            Get
                Return ResourceManager.GetString("MSG_VNCRUNNING", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_VNCUSER() As String
            Get
                Return ResourceManager.GetString("MSG_VNCUSER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_WRN_MAC50BYTE() As String
            Get
                Return ResourceManager.GetString("MSG_WRN_MAC50BYTE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property MSG_XMLOPEN_ERROR() As String
            Get
                Return ResourceManager.GetString("MSG_XMLOPEN_ERROR", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property normalscreen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("normalscreen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property oaboard_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("oaboard_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property oaboard_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("oaboard_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property OPENDIALOG1() As String
            Get
                Return ResourceManager.GetString("OPENDIALOG1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property OPENDIALOG1_FILLTER() As String
            Get
                Return ResourceManager.GetString("OPENDIALOG1_FILLTER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property OPENDIALOG2() As String
            Get
                Return ResourceManager.GetString("OPENDIALOG2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property OPENDIALOG2_FILLTER() As String
            Get
                Return ResourceManager.GetString("OPENDIALOG2_FILLTER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property page2_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("page2_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property page2_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("page2_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property pageheight_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pageheight_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property pageheight_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pageheight_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property pagenew_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pagenew_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property pagenew_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pagenew_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property pageshare_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pageshare_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property pageshare_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pageshare_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property pagewidth_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pagewidth_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property pagewidth_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pagewidth_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property paint_palette_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("paint_palette_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property paint_palette_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("paint_palette_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property pencil_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pencil_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property pencil_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pencil_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property pentab_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pentab_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property pentab_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pentab_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property person() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("person", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property person_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("person_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property persontow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("persontow", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property persontwo_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("persontwo_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property picture_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("picture_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property picture_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("picture_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Pointer_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pointer_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Pointer_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pointer_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Pointing() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pointing", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property PRINT_FONT() As String
            Get
                Return ResourceManager.GetString("PRINT_FONT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property rectangle_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rectangle_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property rectangle_stroked_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rectangle_stroked_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property responce_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("responce_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property responce_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("responce_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property restore_window_w_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("restore_window_w_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property result_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("result_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property result_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("result_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property right_circular_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("right_circular_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property right_circular_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("right_circular_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property RUNTIME_VERSION() As String
            Get
                Return ResourceManager.GetString("RUNTIME_VERSION", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property save_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("save_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property save_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("save_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property save_off() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("save_off", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property save_off_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("save_off_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property SAVEDIALOG1() As String
            Get
                Return ResourceManager.GetString("SAVEDIALOG1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property sinchronize_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sinchronize_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property sinchronize_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sinchronize_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property sinchronize_main_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sinchronize_main_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property sinchronize_main_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sinchronize_main_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property splashflat() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("splashflat", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property splashflat_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("splashflat_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property stamp_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("stamp_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property stamp_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("stamp_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_ALLSAVE() As String
            Get
                Return ResourceManager.GetString("STATUS_ALLSAVE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_AUTOSAVE() As String
            Get
                Return ResourceManager.GetString("STATUS_AUTOSAVE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_CAPTURE() As String
            Get
                Return ResourceManager.GetString("STATUS_CAPTURE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_CLEAR() As String
            Get
                Return ResourceManager.GetString("STATUS_CLEAR", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_CLIPBOARD_COPY() As String
            Get
                Return ResourceManager.GetString("STATUS_CLIPBOARD_COPY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_CLOSE() As String
            Get
                Return ResourceManager.GetString("STATUS_CLOSE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_COMMENT_LIST() As String
            Get
                Return ResourceManager.GetString("STATUS_COMMENT_LIST", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_DOCOPEN() As String
            Get
                Return ResourceManager.GetString("STATUS_DOCOPEN", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_ERR_NOSERVER() As String
            Get
                Return ResourceManager.GetString("STATUS_ERR_NOSERVER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_FIND() As String
            Get
                Return ResourceManager.GetString("STATUS_FIND", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_HSCROLL() As String
            Get
                Return ResourceManager.GetString("STATUS_HSCROLL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_OPEN() As String
            Get
                Return ResourceManager.GetString("STATUS_OPEN", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_OPEN_EKIT() As String
            Get
                Return ResourceManager.GetString("STATUS_OPEN_EKIT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_OPEN_EKIT2() As String
            Get
                Return ResourceManager.GetString("STATUS_OPEN_EKIT2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_PRINT() As String
            Get
                Return ResourceManager.GetString("STATUS_PRINT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_RECOV() As String
            Get
                Return ResourceManager.GetString("STATUS_RECOV", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_REMOTE_ACTION() As String
            Get
                Return ResourceManager.GetString("STATUS_REMOTE_ACTION", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_REMOTE_INVALID() As String
            Get
                Return ResourceManager.GetString("STATUS_REMOTE_INVALID", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_REQ_CUST() As String
            Get
                Return ResourceManager.GetString("STATUS_REQ_CUST", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_RIGHTCLICK_ACTION() As String
            Get
                Return ResourceManager.GetString("STATUS_RIGHTCLICK_ACTION", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SAVED() As String
            Get
                Return ResourceManager.GetString("STATUS_SAVED", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SAVED_MEETING() As String
            Get
                Return ResourceManager.GetString("STATUS_SAVED_MEETING", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SEND_ELLIPSE() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_ELLIPSE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SEND_FILEATT() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_FILEATT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SEND_FREETEXT() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_FREETEXT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SEND_HEIGHLIGHT() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_HEIGHLIGHT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SEND_LINE() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_LINE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SEND_LINK() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_LINK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SEND_NOTE() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_NOTE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SEND_PEN() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_PEN", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SEND_PICTURE() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_PICTURE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SEND_RESETPOINTER() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_RESETPOINTER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SEND_SQUIGGLY() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_SQUIGGLY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SEND_STAMP() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_STAMP", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SEND_STRIKE() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_STRIKE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SEND_TEXT() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_TEXT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SEND_UNDERLINE() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_UNDERLINE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SEND_VIDEO() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_VIDEO", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SENDPAGE() As String
            Get
                Return ResourceManager.GetString("STATUS_SENDPAGE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SENT_RECTANGLE() As String
            Get
                Return ResourceManager.GetString("STATUS_SENT_RECTANGLE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_SQUIGGLY() As String
            Get
                Return ResourceManager.GetString("STATUS_SQUIGGLY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_THRAED_PAGE() As String
            Get
                Return ResourceManager.GetString("STATUS_THRAED_PAGE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_VSCROLL() As String
            Get
                Return ResourceManager.GetString("STATUS_VSCROLL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_WORKARROWLINE() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKARROWLINE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_WORKEDIT() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKEDIT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_WORKELLIPSE() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKELLIPSE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_WORKFILEATT() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKFILEATT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_WORKFREETEXT() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKFREETEXT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_WORKHAND() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKHAND", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_WORKHIEGHLIGHT() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKHIEGHLIGHT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_WORKLINE() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKLINE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_WORKLINK() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKLINK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_WORKPEN() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKPEN", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_WORKRECTANGLE() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKRECTANGLE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_WORKSELECT() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKSELECT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_WORKSTAMP() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKSTAMP", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_WORKSTRIKE() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKSTRIKE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_WORKTEXT() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKTEXT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property STATUS_WORKUNDERLINE() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKUNDERLINE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property tabletpen_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tabletpen_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property text_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("text_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property text_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("text_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_ABORT() As String
            Get
                Return ResourceManager.GetString("TEXT_ABORT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_ADMIN() As String
            Get
                Return ResourceManager.GetString("TEXT_ADMIN", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_ADMIN_TAB() As String
            Get
                Return ResourceManager.GetString("TEXT_ADMIN_TAB", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_ANSWER() As String
            Get
                Return ResourceManager.GetString("TEXT_ANSWER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_ARROWLINE() As String
            Get
                Return ResourceManager.GetString("TEXT_ARROWLINE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_ASSIGN() As String
            Get
                Return ResourceManager.GetString("TEXT_ASSIGN", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_ATTENDEE() As String
            Get
                Return ResourceManager.GetString("TEXT_ATTENDEE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_ATTIMG_FILE() As String
            Get
                Return ResourceManager.GetString("TEXT_ATTIMG_FILE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_CAPTUTE() As String
            Get
                Return ResourceManager.GetString("TEXT_CAPTUTE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_COMM_SERVER() As String
            Get
                Return ResourceManager.GetString("TEXT_COMM_SERVER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_COMPLETEDBY() As String
            Get
                Return ResourceManager.GetString("TEXT_COMPLETEDBY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_CURENCY() As String
            Get
                Return ResourceManager.GetString("TEXT_CURENCY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_DATETIME() As String
            Get
                Return ResourceManager.GetString("TEXT_DATETIME", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_DESCRIPTION() As String
            Get
                Return ResourceManager.GetString("TEXT_DESCRIPTION", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_DOWN() As String
            Get
                Return ResourceManager.GetString("TEXT_DOWN", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_DUEDATE() As String
            Get
                Return ResourceManager.GetString("TEXT_DUEDATE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_ELLIPSE() As String
            Get
                Return ResourceManager.GetString("TEXT_ELLIPSE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_FILE_ATT3() As String
            Get
                Return ResourceManager.GetString("TEXT_FILE_ATT3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_FILEATT() As String
            Get
                Return ResourceManager.GetString("TEXT_FILEATT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_FILEATT_ARG() As String
            Get
                Return ResourceManager.GetString("TEXT_FILEATT_ARG", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_FIND() As String
            Get
                Return ResourceManager.GetString("TEXT_FIND", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_FINDING() As String
            Get
                Return ResourceManager.GetString("TEXT_FINDING", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_FREETEXT() As String
            Get
                Return ResourceManager.GetString("TEXT_FREETEXT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_FROM() As String
            Get
                Return ResourceManager.GetString("TEXT_FROM", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_HAED_ELAPSE() As String
            Get
                Return ResourceManager.GetString("TEXT_HAED_ELAPSE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_HEAD_COST() As String
            Get
                Return ResourceManager.GetString("TEXT_HEAD_COST", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_HIGHLIGHT() As String
            Get
                Return ResourceManager.GetString("TEXT_HIGHLIGHT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_INS_NOTE() As String
            Get
                Return ResourceManager.GetString("TEXT_INS_NOTE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_LESSON() As String
            Get
                Return ResourceManager.GetString("TEXT_LESSON", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_LINE() As String
            Get
                Return ResourceManager.GetString("TEXT_LINE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_LINK() As String
            Get
                Return ResourceManager.GetString("TEXT_LINK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_LOCAL() As String
            Get
                Return ResourceManager.GetString("TEXT_LOCAL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_MARK() As String
            Get
                Return ResourceManager.GetString("TEXT_MARK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_MARK_FILL() As String
            Get
                Return ResourceManager.GetString("TEXT_MARK_FILL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_MARK_NO() As String
            Get
                Return ResourceManager.GetString("TEXT_MARK_NO", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_MEETING() As String
            Get
                Return ResourceManager.GetString("TEXT_MEETING", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_MENU_RELOAD() As String
            Get
                Return ResourceManager.GetString("TEXT_MENU_RELOAD", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_MENU_RESPONSE() As String
            Get
                Return ResourceManager.GetString("TEXT_MENU_RESPONSE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_MINUTS() As String
            Get
                Return ResourceManager.GetString("TEXT_MINUTS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_MINUTS_1() As String
            Get
                Return ResourceManager.GetString("TEXT_MINUTS_1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_MINUTS_2() As String
            Get
                Return ResourceManager.GetString("TEXT_MINUTS_2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_MINUTS_3() As String
            Get
                Return ResourceManager.GetString("TEXT_MINUTS_3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_MINUTS_4() As String
            Get
                Return ResourceManager.GetString("TEXT_MINUTS_4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_MINUTS_SHARE() As String
            Get
                Return ResourceManager.GetString("TEXT_MINUTS_SHARE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_MINUTS_TITLE() As String
            Get
                Return ResourceManager.GetString("TEXT_MINUTS_TITLE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_NOCAT() As String
            Get
                Return ResourceManager.GetString("TEXT_NOCAT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_NONE() As String
            Get
                Return ResourceManager.GetString("TEXT_NONE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_OABOARD_DESCRIPTION() As String
            Get
                Return ResourceManager.GetString("TEXT_OABOARD_DESCRIPTION", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_OABOARD_SUBJECT() As String
            Get
                Return ResourceManager.GetString("TEXT_OABOARD_SUBJECT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_OVERTIME() As String
            Get
                Return ResourceManager.GetString("TEXT_OVERTIME", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_PAGE() As String
            Get
                Return ResourceManager.GetString("TEXT_PAGE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_PAGECHANGE() As String
            Get
                Return ResourceManager.GetString("TEXT_PAGECHANGE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_PAGENO() As String
            Get
                Return ResourceManager.GetString("TEXT_PAGENO", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property text_paint_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("text_paint_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property text_paint_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("text_paint_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_PAINT_IMAGEFILE() As String
            Get
                Return ResourceManager.GetString("TEXT_PAINT_IMAGEFILE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_PAINT_NOPANTABLET() As String
            Get
                Return ResourceManager.GetString("TEXT_PAINT_NOPANTABLET", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_PASTDAY() As String
            Get
                Return ResourceManager.GetString("TEXT_PASTDAY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_PEN() As String
            Get
                Return ResourceManager.GetString("TEXT_PEN", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_PEPOLE() As String
            Get
                Return ResourceManager.GetString("TEXT_PEPOLE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_PICTURE() As String
            Get
                Return ResourceManager.GetString("TEXT_PICTURE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_PLACE() As String
            Get
                Return ResourceManager.GetString("TEXT_PLACE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_PLAY() As String
            Get
                Return ResourceManager.GetString("TEXT_PLAY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_PUB() As String
            Get
                Return ResourceManager.GetString("TEXT_PUB", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_QUIZ_NONAME() As String
            Get
                Return ResourceManager.GetString("TEXT_QUIZ_NONAME", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_READ_CD() As String
            Get
                Return ResourceManager.GetString("TEXT_READ_CD", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_READ_FILE() As String
            Get
                Return ResourceManager.GetString("TEXT_READ_FILE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_RECENT() As String
            Get
                Return ResourceManager.GetString("TEXT_RECENT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_RECORDER() As String
            Get
                Return ResourceManager.GetString("TEXT_RECORDER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_RECTANGLE() As String
            Get
                Return ResourceManager.GetString("TEXT_RECTANGLE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_RECV() As String
            Get
                Return ResourceManager.GetString("TEXT_RECV", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_REPLY() As String
            Get
                Return ResourceManager.GetString("TEXT_REPLY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_RESPONSE() As String
            Get
                Return ResourceManager.GetString("TEXT_RESPONSE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_RESPONSE_HISTORY() As String
            Get
                Return ResourceManager.GetString("TEXT_RESPONSE_HISTORY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_RESPONSE_NG() As String
            Get
                Return ResourceManager.GetString("TEXT_RESPONSE_NG", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_RESPONSE_NONAME() As String
            Get
                Return ResourceManager.GetString("TEXT_RESPONSE_NONAME", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_RESPONSE_OK() As String
            Get
                Return ResourceManager.GetString("TEXT_RESPONSE_OK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_RESPONSE_WIZARD() As String
            Get
                Return ResourceManager.GetString("TEXT_RESPONSE_WIZARD", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_RESULT_GRAPH() As String
            Get
                Return ResourceManager.GetString("TEXT_RESULT_GRAPH", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_SELECT_QUIZ() As String
            Get
                Return ResourceManager.GetString("TEXT_SELECT_QUIZ", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_SELECT_QUIZ_FILLTER() As String
            Get
                Return ResourceManager.GetString("TEXT_SELECT_QUIZ_FILLTER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_SELECT_QUIZFILE() As String
            Get
                Return ResourceManager.GetString("TEXT_SELECT_QUIZFILE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_SELECT_QUIZFILE_FILLTER() As String
            Get
                Return ResourceManager.GetString("TEXT_SELECT_QUIZFILE_FILLTER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_SEND_ANNOTATION() As String
            Get
                Return ResourceManager.GetString("TEXT_SEND_ANNOTATION", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_SEND_REPLY_MSG() As String
            Get
                Return ResourceManager.GetString("TEXT_SEND_REPLY_MSG", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_SHAREDWHITEBOARD() As String
            Get
                Return ResourceManager.GetString("TEXT_SHAREDWHITEBOARD", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_SQUIGGLY() As String
            Get
                Return ResourceManager.GetString("TEXT_SQUIGGLY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_STAMP() As String
            Get
                Return ResourceManager.GetString("TEXT_STAMP", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_STAMP1() As String
            Get
                Return ResourceManager.GetString("TEXT_STAMP1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_STAMP2() As String
            Get
                Return ResourceManager.GetString("TEXT_STAMP2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_STAMP3() As String
            Get
                Return ResourceManager.GetString("TEXT_STAMP3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_STARTDATE() As String
            Get
                Return ResourceManager.GetString("TEXT_STARTDATE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_STICKY_SUBJECT() As String
            Get
                Return ResourceManager.GetString("TEXT_STICKY_SUBJECT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_STOP() As String
            Get
                Return ResourceManager.GetString("TEXT_STOP", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_STRIKEOUT() As String
            Get
                Return ResourceManager.GetString("TEXT_STRIKEOUT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_TEXT() As String
            Get
                Return ResourceManager.GetString("TEXT_TEXT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_TODAY() As String
            Get
                Return ResourceManager.GetString("TEXT_TODAY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_TOOL_HIDE() As String
            Get
                Return ResourceManager.GetString("TEXT_TOOL_HIDE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_TOOL_SHOW() As String
            Get
                Return ResourceManager.GetString("TEXT_TOOL_SHOW", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_UNDERLINE() As String
            Get
                Return ResourceManager.GetString("TEXT_UNDERLINE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_UP() As String
            Get
                Return ResourceManager.GetString("TEXT_UP", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_USERNAME() As String
            Get
                Return ResourceManager.GetString("TEXT_USERNAME", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_VIDEOFILE() As String
            Get
                Return ResourceManager.GetString("TEXT_VIDEOFILE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_VIEWER_LINK() As String
            Get
                Return ResourceManager.GetString("TEXT_VIEWER_LINK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_VOTEINIT() As String
            Get
                Return ResourceManager.GetString("TEXT_VOTEINIT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_VOTENO() As String
            Get
                Return ResourceManager.GetString("TEXT_VOTENO", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_VOTEYES() As String
            Get
                Return ResourceManager.GetString("TEXT_VOTEYES", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_WEEKDAY() As String
            Get
                Return ResourceManager.GetString("TEXT_WEEKDAY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TEXT_WHITEBOARD() As String
            Get
                Return ResourceManager.GetString("TEXT_WHITEBOARD", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property textselect() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("textselect", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property textselect_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("textselect_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TITLE() As String
            Get
                Return ResourceManager.GetString("TITLE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TITLE_ACTION_MEETING() As String
            Get
                Return ResourceManager.GetString("TITLE_ACTION_MEETING", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TITLE_ADD_DOC() As String
            Get
                Return ResourceManager.GetString("TITLE_ADD_DOC", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TITLE_COMMENT_LIST() As String
            Get
                Return ResourceManager.GetString("TITLE_COMMENT_LIST", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TITLE_DOWN_COURSE() As String
            Get
                Return ResourceManager.GetString("TITLE_DOWN_COURSE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TITLE_DOWN_SELECT() As String
            Get
                Return ResourceManager.GetString("TITLE_DOWN_SELECT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TITLE_DOWN_SELECT2() As String
            Get
                Return ResourceManager.GetString("TITLE_DOWN_SELECT2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TITLE_EKIT_SELECT() As String
            Get
                Return ResourceManager.GetString("TITLE_EKIT_SELECT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TITLE_FILEATT() As String
            Get
                Return ResourceManager.GetString("TITLE_FILEATT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TITLE_INS_MSGSEND() As String
            Get
                Return ResourceManager.GetString("TITLE_INS_MSGSEND", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TITLE_REF() As String
            Get
                Return ResourceManager.GetString("TITLE_REF", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TITLE_SAVE_FILE() As String
            Get
                Return ResourceManager.GetString("TITLE_SAVE_FILE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TITLE_SERVER_LIST() As String
            Get
                Return ResourceManager.GetString("TITLE_SERVER_LIST", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  文字列型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property TITLE_STARTPAGE() As String
            Get
                Return ResourceManager.GetString("TITLE_STARTPAGE", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property unchecked_checkbox_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("unchecked_checkbox_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property vote_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("vote_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property vote_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("vote_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property w_left_round_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("w_left_round_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property w_left_round_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("w_left_round_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property whole_hand_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("whole_hand_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property whole_hand_26_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("whole_hand_26_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
