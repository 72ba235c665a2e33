Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("lorvaDex.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property button_vncoff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("button_vncoff", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property button_vncon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("button_vncon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property COLORPICKER_1() As String
            Get
                Return ResourceManager.GetString("COLORPICKER_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COLORPICKER_2() As String
            Get
                Return ResourceManager.GetString("COLORPICKER_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COLORPICKER_FILL() As String
            Get
                Return ResourceManager.GetString("COLORPICKER_FILL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COLORPICKER_LINE() As String
            Get
                Return ResourceManager.GetString("COLORPICKER_LINE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COLORPICKER_NOFILL() As String
            Get
                Return ResourceManager.GetString("COLORPICKER_NOFILL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COLORPICKER_NOLINE() As String
            Get
                Return ResourceManager.GetString("COLORPICKER_NOLINE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COLORPICKER_TEXT() As String
            Get
                Return ResourceManager.GetString("COLORPICKER_TEXT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property custom_stamp1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("custom_stamp1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property custom_stamp1x_sz() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("custom_stamp1x_sz", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property custom_stamp2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("custom_stamp2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property custom_stamp2_sz() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("custom_stamp2_sz", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property custom_stamp3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("custom_stamp3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property custom_stamp3_sz() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("custom_stamp3_sz", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FILLTER_ADD_DOC() As String
            Get
                Return ResourceManager.GetString("FILLTER_ADD_DOC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property flock01_24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flock01_24", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FORMAT_DATE() As String
            Get
                Return ResourceManager.GetString("FORMAT_DATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FORMAT_LONG_DATE() As String
            Get
                Return ResourceManager.GetString("FORMAT_LONG_DATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HEAD_MEETING() As String
            Get
                Return ResourceManager.GetString("HEAD_MEETING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HEAD_TITILE() As String
            Get
                Return ResourceManager.GetString("HEAD_TITILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property icon_arrowline() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_arrowline", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_color_line() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_color_line", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_color_line2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_color_line2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_cursor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_cursor", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_freetext() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_freetext", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_hand() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_hand", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_heilight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_heilight", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_help() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_help", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_line() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_line", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_pen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_pen", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_rectangle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_rectangle", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_snapshort() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_snapshort", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_syncon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_syncon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_viewer() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_viewer", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icon_viewnote() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_viewnote", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_viewnote2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_viewnote2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_viewpdf() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_viewpdf", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Icon1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon1", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Icon2() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon2", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Icon3() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon3", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Icon4() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon4", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Icon5() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon5", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Icon6() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon6", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Icon7() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon7", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Icon8() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon8", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Icon9() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon9", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property LABEL_DEFUALT() As String
            Get
                Return ResourceManager.GetString("LABEL_DEFUALT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LABEL_JUMPPAGE() As String
            Get
                Return ResourceManager.GetString("LABEL_JUMPPAGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LABEL_JUMPURL() As String
            Get
                Return ResourceManager.GetString("LABEL_JUMPURL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LABEL_NORECV() As String
            Get
                Return ResourceManager.GetString("LABEL_NORECV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LABEL_PAGE() As String
            Get
                Return ResourceManager.GetString("LABEL_PAGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LABEL_RECV() As String
            Get
                Return ResourceManager.GetString("LABEL_RECV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LABEL_REGIST_MSG() As String
            Get
                Return ResourceManager.GetString("LABEL_REGIST_MSG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LABEL_ROOM() As String
            Get
                Return ResourceManager.GetString("LABEL_ROOM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property memoline_null() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("memoline_null", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property memoline0() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("memoline0", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MESSAGE_SEARCH_REQ() As String
            Get
                Return ResourceManager.GetString("MESSAGE_SEARCH_REQ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ACCSEPT_NOTE() As String
            Get
                Return ResourceManager.GetString("MSG_ACCSEPT_NOTE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ADDDOC_SYNC() As String
            Get
                Return ResourceManager.GetString("MSG_ADDDOC_SYNC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ALREADY_OPENED() As String
            Get
                Return ResourceManager.GetString("MSG_ALREADY_OPENED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_AUTOCONFIG() As String
            Get
                Return ResourceManager.GetString("MSG_AUTOCONFIG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_AUTOCONFIG_ERROR() As String
            Get
                Return ResourceManager.GetString("MSG_AUTOCONFIG_ERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_AUTOCONFIG_URL() As String
            Get
                Return ResourceManager.GetString("MSG_AUTOCONFIG_URL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_CAPTURE_ERR() As String
            Get
                Return ResourceManager.GetString("MSG_CAPTURE_ERR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_CHANGE_MEETING() As String
            Get
                Return ResourceManager.GetString("MSG_CHANGE_MEETING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_CLIPBOARD() As String
            Get
                Return ResourceManager.GetString("MSG_CLIPBOARD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_CONF_ADMIN_NOTE() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_ADMIN_NOTE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_CONF_CONNECT() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_CONNECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_CONF_DEL_ATT() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_DEL_ATT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_CONF_DELALL() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_DELALL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_CONF_NODELETE_ADMIN() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_NODELETE_ADMIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_CONF_PRINTBEFORE() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_PRINTBEFORE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_CONF_PRINTBEFORE2() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_PRINTBEFORE2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_CONF_PUBLIC() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_PUBLIC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_CONF_RECOV() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_RECOV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_CONF_REOPEN() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_REOPEN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_CONF_SAVE() As String
            Get
                Return ResourceManager.GetString("MSG_CONF_SAVE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_COPYED_MINUTS() As String
            Get
                Return ResourceManager.GetString("MSG_COPYED_MINUTS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_DBCS_FILENAME_ERR() As String
            Get
                Return ResourceManager.GetString("MSG_DBCS_FILENAME_ERR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_DELETE_OK() As String
            Get
                Return ResourceManager.GetString("MSG_DELETE_OK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_DISCONNECT_ALL() As String
            Get
                Return ResourceManager.GetString("MSG_DISCONNECT_ALL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_ADD_BEFORE_SEND() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_ADD_BEFORE_SEND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_ADD_MUST2() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_ADD_MUST2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_CONCURENT_USER() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_CONCURENT_USER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_DIFFFILE() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_DIFFFILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_EKIT() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_EKIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_EKITSERVER1() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_EKITSERVER1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_EKITSERVER2() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_EKITSERVER2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_FILE_NOTFOUND() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_FILE_NOTFOUND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_FILEATT_EXT() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_FILEATT_EXT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_FILEATT_NOTFOUND() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_FILEATT_NOTFOUND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_FILEATT_REQFILENAME() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_FILEATT_REQFILENAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_FILEATT_SIZE() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_FILEATT_SIZE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_INVALID_URL() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_INVALID_URL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_INVALID_XML() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_INVALID_XML", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_LINK_PAGE() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_LINK_PAGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_LINK_URL() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_LINK_URL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_LINK_URLREQ() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_LINK_URLREQ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_LOGIN_PASSWORD() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_LOGIN_PASSWORD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_MAXCHOSE() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_MAXCHOSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_NOATT() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_NOATT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_NOCOMMENT_SERVER() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_NOCOMMENT_SERVER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_NOPAINT_TOOL() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_NOPAINT_TOOL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_NOPREVIEW() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_NOPREVIEW", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_NOTCOMPATIBLE() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_NOTCOMPATIBLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_NOTFOUND() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_NOTFOUND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_NOTFOUND_FOLDER() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_NOTFOUND_FOLDER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_ONLYOPENPDF() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_ONLYOPENPDF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_PAINTTOOL() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_PAINTTOOL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_PDFFOLDER() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_PDFFOLDER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_PROXY_HTTP() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_PROXY_HTTP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_PROXY_LOCALPORT() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_PROXY_LOCALPORT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_PROXY_PORT() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_PROXY_PORT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_PROXY_REQ() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_PROXY_REQ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_QUERY() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_QUERY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_REC_ACTIONFILE() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_REC_ACTIONFILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_SAVEFOLDER() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_SAVEFOLDER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_SEND_FILE() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_SEND_FILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_SERVER1() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_SERVER1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_SERVER2() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_SERVER2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_SERVERSAVE() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_SERVERSAVE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_VNCCONNECT() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_VNCCONNECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERROR_ARROW_H() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_ARROW_H", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERROR_ARROW_V() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_ARROW_V", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERROR_ATT() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_ATT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERROR_COMPNAME() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_COMPNAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERROR_CONFPASS() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_CONFPASS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERROR_LINE_H() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_LINE_H", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERROR_LINE_V() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_LINE_V", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERROR_NOSELECT_ANNOTATIN() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_NOSELECT_ANNOTATIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERROR_PDFNAME() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_PDFNAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERROR_PICTURE1() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_PICTURE1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERROR_PICTURE2() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_PICTURE2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERROR_REQNEWPASS() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_REQNEWPASS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERROR_WINDOWSAUTH() As String
            Get
                Return ResourceManager.GetString("MSG_ERROR_WINDOWSAUTH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ESERVER_CONFIG() As String
            Get
                Return ResourceManager.GetString("MSG_ESERVER_CONFIG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ESERVER_CONFIG2() As String
            Get
                Return ResourceManager.GetString("MSG_ESERVER_CONFIG2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_FILEATT_SEND_ERR() As String
            Get
                Return ResourceManager.GetString("MSG_FILEATT_SEND_ERR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_FONTNAME_REQ() As String
            Get
                Return ResourceManager.GetString("MSG_FONTNAME_REQ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_GETTING_FROM_SERVER() As String
            Get
                Return ResourceManager.GetString("MSG_GETTING_FROM_SERVER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_HELPF1() As String
            Get
                Return ResourceManager.GetString("MSG_HELPF1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_HTTP_FILETRANSFER_ERR() As String
            Get
                Return ResourceManager.GetString("MSG_HTTP_FILETRANSFER_ERR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_INFO_NEWVERSION() As String
            Get
                Return ResourceManager.GetString("MSG_INFO_NEWVERSION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_INPUT_ESC() As String
            Get
                Return ResourceManager.GetString("MSG_INPUT_ESC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_INS_MSGSEND() As String
            Get
                Return ResourceManager.GetString("MSG_INS_MSGSEND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_JUMP_PAGE() As String
            Get
                Return ResourceManager.GetString("MSG_JUMP_PAGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_JUMP_URL() As String
            Get
                Return ResourceManager.GetString("MSG_JUMP_URL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_LIMITPERS() As String
            Get
                Return ResourceManager.GetString("MSG_LIMITPERS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_LOCK_PASSWORD() As String
            Get
                Return ResourceManager.GetString("MSG_LOCK_PASSWORD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_LOGIN_CONFIRM() As String
            Get
                Return ResourceManager.GetString("MSG_LOGIN_CONFIRM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_LOGIN_REQ() As String
            Get
                Return ResourceManager.GetString("MSG_LOGIN_REQ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_LOGIN_REQUIRED() As String
            Get
                Return ResourceManager.GetString("MSG_LOGIN_REQUIRED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_MAX_REC() As String
            Get
                Return ResourceManager.GetString("MSG_MAX_REC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_MSGSEND() As String
            Get
                Return ResourceManager.GetString("MSG_MSGSEND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_MUST_SAVE_MINUTS() As String
            Get
                Return ResourceManager.GetString("MSG_MUST_SAVE_MINUTS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_MUTEX_ERROR() As String
            Get
                Return ResourceManager.GetString("MSG_MUTEX_ERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_NAME_REQ() As String
            Get
                Return ResourceManager.GetString("MSG_NAME_REQ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_NEWREC_CONFIRM() As String
            Get
                Return ResourceManager.GetString("MSG_NEWREC_CONFIRM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_NO_REGISTED_COURSE() As String
            Get
                Return ResourceManager.GetString("MSG_NO_REGISTED_COURSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_NO_REL_COURSE() As String
            Get
                Return ResourceManager.GetString("MSG_NO_REL_COURSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_NO_SERVER() As String
            Get
                Return ResourceManager.GetString("MSG_NO_SERVER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_NOCOURSE() As String
            Get
                Return ResourceManager.GetString("MSG_NOCOURSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_NOEKIT() As String
            Get
                Return ResourceManager.GetString("MSG_NOEKIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_NOLOGIN_RECVMSG() As String
            Get
                Return ResourceManager.GetString("MSG_NOLOGIN_RECVMSG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_NORECV() As String
            Get
                Return ResourceManager.GetString("MSG_NORECV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_NORSS() As String
            Get
                Return ResourceManager.GetString("MSG_NORSS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_NOTESIZE_ERR() As String
            Get
                Return ResourceManager.GetString("MSG_NOTESIZE_ERR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_NOTEXT() As String
            Get
                Return ResourceManager.GetString("MSG_NOTEXT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_OABOARD() As String
            Get
                Return ResourceManager.GetString("MSG_OABOARD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ONLYEDIT_IMAGE() As String
            Get
                Return ResourceManager.GetString("MSG_ONLYEDIT_IMAGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_OPTION_REQ() As String
            Get
                Return ResourceManager.GetString("MSG_OPTION_REQ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_OPTION_SAVED() As String
            Get
                Return ResourceManager.GetString("MSG_OPTION_SAVED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_OVER_PAGES() As String
            Get
                Return ResourceManager.GetString("MSG_OVER_PAGES", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_PAGE() As String
            Get
                Return ResourceManager.GetString("MSG_PAGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_PASSWORD() As String
            Get
                Return ResourceManager.GetString("MSG_PASSWORD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_PASSWORD_REQ() As String
            Get
                Return ResourceManager.GetString("MSG_PASSWORD_REQ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_PDF_SAVE_COMMENTERR() As String
            Get
                Return ResourceManager.GetString("MSG_PDF_SAVE_COMMENTERR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_PDFDailog_MSG17() As String
            Get
                Return ResourceManager.GetString("MSG_PDFDailog_MSG17", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_PDFDailog_MSG19() As String
            Get
                Return ResourceManager.GetString("MSG_PDFDailog_MSG19", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_PDFNOTFOUND() As String
            Get
                Return ResourceManager.GetString("MSG_PDFNOTFOUND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_PIC() As String
            Get
                Return ResourceManager.GetString("MSG_PIC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_POINTER_SEND() As String
            Get
                Return ResourceManager.GetString("MSG_POINTER_SEND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_PORT_ERROR() As String
            Get
                Return ResourceManager.GetString("MSG_PORT_ERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_PRINT_ALL() As String
            Get
                Return ResourceManager.GetString("MSG_PRINT_ALL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_PRINT_EXEC() As String
            Get
                Return ResourceManager.GetString("MSG_PRINT_EXEC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_PRINT_REQ() As String
            Get
                Return ResourceManager.GetString("MSG_PRINT_REQ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_PRINTVIEW_EXEC() As String
            Get
                Return ResourceManager.GetString("MSG_PRINTVIEW_EXEC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_PRIVATE_OK() As String
            Get
                Return ResourceManager.GetString("MSG_PRIVATE_OK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_PROCESS_ERR() As String
            Get
                Return ResourceManager.GetString("MSG_PROCESS_ERR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_PUBLIC_OK() As String
            Get
                Return ResourceManager.GetString("MSG_PUBLIC_OK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_RDP_OFF_SEND() As String
            Get
                Return ResourceManager.GetString("MSG_RDP_OFF_SEND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_RDP_ON_SEND() As String
            Get
                Return ResourceManager.GetString("MSG_RDP_ON_SEND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_RECV() As String
            Get
                Return ResourceManager.GetString("MSG_RECV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_RECV_CONFIRM() As String
            Get
                Return ResourceManager.GetString("MSG_RECV_CONFIRM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_REQ_CHOSE() As String
            Get
                Return ResourceManager.GetString("MSG_REQ_CHOSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_REQ_LOGIN() As String
            Get
                Return ResourceManager.GetString("MSG_REQ_LOGIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_REQ_RECFILE() As String
            Get
                Return ResourceManager.GetString("MSG_REQ_RECFILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_REQ_SELECTCUST() As String
            Get
                Return ResourceManager.GetString("MSG_REQ_SELECTCUST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_RESET_HISTORY_CONFIRM2() As String
            Get
                Return ResourceManager.GetString("MSG_RESET_HISTORY_CONFIRM2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_REST_HISTORY_CONFIRM() As String
            Get
                Return ResourceManager.GetString("MSG_REST_HISTORY_CONFIRM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_RESTORE() As String
            Get
                Return ResourceManager.GetString("MSG_RESTORE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_RESTORE_MEETING() As String
            Get
                Return ResourceManager.GetString("MSG_RESTORE_MEETING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_RESTPOINTER_SEND() As String
            Get
                Return ResourceManager.GetString("MSG_RESTPOINTER_SEND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_RSSSTOP_CONFIRM() As String
            Get
                Return ResourceManager.GetString("MSG_RSSSTOP_CONFIRM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SELECT_PICTURE() As String
            Get
                Return ResourceManager.GetString("MSG_SELECT_PICTURE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SELECT_VIDEO() As String
            Get
                Return ResourceManager.GetString("MSG_SELECT_VIDEO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SEND_MESSAGE() As String
            Get
                Return ResourceManager.GetString("MSG_SEND_MESSAGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SENDERROR() As String
            Get
                Return ResourceManager.GetString("MSG_SENDERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SENDMSGALL() As String
            Get
                Return ResourceManager.GetString("MSG_SENDMSGALL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SENDRESPONSE() As String
            Get
                Return ResourceManager.GetString("MSG_SENDRESPONSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SENT_PICTURE() As String
            Get
                Return ResourceManager.GetString("MSG_SENT_PICTURE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SENT_POINTER() As String
            Get
                Return ResourceManager.GetString("MSG_SENT_POINTER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SENT_VIDEOFILE() As String
            Get
                Return ResourceManager.GetString("MSG_SENT_VIDEOFILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SETTING_ERR_SERVER() As String
            Get
                Return ResourceManager.GetString("MSG_SETTING_ERR_SERVER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SHARED_MINUTS_CONFIRM() As String
            Get
                Return ResourceManager.GetString("MSG_SHARED_MINUTS_CONFIRM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SPACE_FILENAME_ERR() As String
            Get
                Return ResourceManager.GetString("MSG_SPACE_FILENAME_ERR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SYNC() As String
            Get
                Return ResourceManager.GetString("MSG_SYNC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SYNC_MEETING() As String
            Get
                Return ResourceManager.GetString("MSG_SYNC_MEETING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_TITLE_REQ() As String
            Get
                Return ResourceManager.GetString("MSG_TITLE_REQ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_URLERROR() As String
            Get
                Return ResourceManager.GetString("MSG_URLERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_VNC_OFF_SEND() As String
            Get
                Return ResourceManager.GetString("MSG_VNC_OFF_SEND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_VNC_ON_SEND() As String
            Get
                Return ResourceManager.GetString("MSG_VNC_ON_SEND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_VNCADMIN() As String
            Get
                Return ResourceManager.GetString("MSG_VNCADMIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_VNCRUNNING() As String
            Get
                Return ResourceManager.GetString("MSG_VNCRUNNING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_VNCUSER() As String
            Get
                Return ResourceManager.GetString("MSG_VNCUSER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_WRN_MAC50BYTE() As String
            Get
                Return ResourceManager.GetString("MSG_WRN_MAC50BYTE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_XMLOPEN_ERROR() As String
            Get
                Return ResourceManager.GetString("MSG_XMLOPEN_ERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPENDIALOG1() As String
            Get
                Return ResourceManager.GetString("OPENDIALOG1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPENDIALOG1_FILLTER() As String
            Get
                Return ResourceManager.GetString("OPENDIALOG1_FILLTER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPENDIALOG2() As String
            Get
                Return ResourceManager.GetString("OPENDIALOG2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPENDIALOG2_FILLTER() As String
            Get
                Return ResourceManager.GetString("OPENDIALOG2_FILLTER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Pointing() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pointing", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PRINT_FONT() As String
            Get
                Return ResourceManager.GetString("PRINT_FONT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RUNTIME_VERSION() As String
            Get
                Return ResourceManager.GetString("RUNTIME_VERSION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SAVEDIALOG1() As String
            Get
                Return ResourceManager.GetString("SAVEDIALOG1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property splashflat() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("splashflat", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property splashflat_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("splashflat_15", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property STATUS_ALLSAVE() As String
            Get
                Return ResourceManager.GetString("STATUS_ALLSAVE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_AUTOSAVE() As String
            Get
                Return ResourceManager.GetString("STATUS_AUTOSAVE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_CAPTURE() As String
            Get
                Return ResourceManager.GetString("STATUS_CAPTURE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_CLEAR() As String
            Get
                Return ResourceManager.GetString("STATUS_CLEAR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_CLIPBOARD_COPY() As String
            Get
                Return ResourceManager.GetString("STATUS_CLIPBOARD_COPY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_CLOSE() As String
            Get
                Return ResourceManager.GetString("STATUS_CLOSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_COMMENT_LIST() As String
            Get
                Return ResourceManager.GetString("STATUS_COMMENT_LIST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_DOCOPEN() As String
            Get
                Return ResourceManager.GetString("STATUS_DOCOPEN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_ERR_NOSERVER() As String
            Get
                Return ResourceManager.GetString("STATUS_ERR_NOSERVER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_FIND() As String
            Get
                Return ResourceManager.GetString("STATUS_FIND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_HSCROLL() As String
            Get
                Return ResourceManager.GetString("STATUS_HSCROLL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_MOUSESCROLL() As String
            Get
                Return ResourceManager.GetString("STATUS_MOUSESCROLL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_OPEN() As String
            Get
                Return ResourceManager.GetString("STATUS_OPEN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_OPEN_EKIT() As String
            Get
                Return ResourceManager.GetString("STATUS_OPEN_EKIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_OPEN_EKIT2() As String
            Get
                Return ResourceManager.GetString("STATUS_OPEN_EKIT2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_PAGECHANGE() As String
            Get
                Return ResourceManager.GetString("STATUS_PAGECHANGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_PRINT() As String
            Get
                Return ResourceManager.GetString("STATUS_PRINT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_RECOV() As String
            Get
                Return ResourceManager.GetString("STATUS_RECOV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_REMOTE_ACTION() As String
            Get
                Return ResourceManager.GetString("STATUS_REMOTE_ACTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_REMOTE_INVALID() As String
            Get
                Return ResourceManager.GetString("STATUS_REMOTE_INVALID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_REQ_CUST() As String
            Get
                Return ResourceManager.GetString("STATUS_REQ_CUST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_RIGHTCLICK_ACTION() As String
            Get
                Return ResourceManager.GetString("STATUS_RIGHTCLICK_ACTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SAVED() As String
            Get
                Return ResourceManager.GetString("STATUS_SAVED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SAVED_MEETING() As String
            Get
                Return ResourceManager.GetString("STATUS_SAVED_MEETING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SEND_ELLIPSE() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_ELLIPSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SEND_FILEATT() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_FILEATT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SEND_FREETEXT() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_FREETEXT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SEND_HEIGHLIGHT() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_HEIGHLIGHT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SEND_LINE() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_LINE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SEND_LINK() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_LINK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SEND_NOTE() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_NOTE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SEND_PICTURE() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_PICTURE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SEND_RESETPOINTER() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_RESETPOINTER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SEND_SQUIGGLY() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_SQUIGGLY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SEND_STAMP() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_STAMP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SEND_STRIKE() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_STRIKE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SEND_TEXT() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_TEXT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SEND_UNDERLINE() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_UNDERLINE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SEND_VIDEO() As String
            Get
                Return ResourceManager.GetString("STATUS_SEND_VIDEO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SENDPAGE() As String
            Get
                Return ResourceManager.GetString("STATUS_SENDPAGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SENT_PEN() As String
            Get
                Return ResourceManager.GetString("STATUS_SENT_PEN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SENT_RECTANGLE() As String
            Get
                Return ResourceManager.GetString("STATUS_SENT_RECTANGLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_SQUIGGLY() As String
            Get
                Return ResourceManager.GetString("STATUS_SQUIGGLY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_THRAED_PAGE() As String
            Get
                Return ResourceManager.GetString("STATUS_THRAED_PAGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_VSCROLL() As String
            Get
                Return ResourceManager.GetString("STATUS_VSCROLL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_WORKARROWLINE() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKARROWLINE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_WORKEDIT() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKEDIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_WORKELLIPSE() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKELLIPSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_WORKFILEATT() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKFILEATT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_WORKFREETEXT() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKFREETEXT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_WORKHAND() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKHAND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_WORKHIEGHLIGHT() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKHIEGHLIGHT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_WORKLINE() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKLINE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_WORKLINK() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKLINK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_WORKPEN() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKPEN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_WORKRECTANGLE() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKRECTANGLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_WORKSELECT() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKSELECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_WORKSTAMP() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKSTAMP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_WORKSTRIKE() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKSTRIKE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_WORKTEXT() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKTEXT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STATUS_WORKUNDERLINE() As String
            Get
                Return ResourceManager.GetString("STATUS_WORKUNDERLINE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property system_help() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("system_help", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TEXT_ABORT() As String
            Get
                Return ResourceManager.GetString("TEXT_ABORT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_ADMIN() As String
            Get
                Return ResourceManager.GetString("TEXT_ADMIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_ANSWER() As String
            Get
                Return ResourceManager.GetString("TEXT_ANSWER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_ARROWLINE() As String
            Get
                Return ResourceManager.GetString("TEXT_ARROWLINE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_ASSIGN() As String
            Get
                Return ResourceManager.GetString("TEXT_ASSIGN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_ATTENDEE() As String
            Get
                Return ResourceManager.GetString("TEXT_ATTENDEE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_ATTIMG_FILE() As String
            Get
                Return ResourceManager.GetString("TEXT_ATTIMG_FILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_CAPTUTE() As String
            Get
                Return ResourceManager.GetString("TEXT_CAPTUTE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_COMM_SERVER() As String
            Get
                Return ResourceManager.GetString("TEXT_COMM_SERVER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_COMPLETEDBY() As String
            Get
                Return ResourceManager.GetString("TEXT_COMPLETEDBY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_CURENCY() As String
            Get
                Return ResourceManager.GetString("TEXT_CURENCY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_DATETIME() As String
            Get
                Return ResourceManager.GetString("TEXT_DATETIME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_DESCRIPTION() As String
            Get
                Return ResourceManager.GetString("TEXT_DESCRIPTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_DUEDATE() As String
            Get
                Return ResourceManager.GetString("TEXT_DUEDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_ELLIPSE() As String
            Get
                Return ResourceManager.GetString("TEXT_ELLIPSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_FILE_ATT3() As String
            Get
                Return ResourceManager.GetString("TEXT_FILE_ATT3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_FILEATT() As String
            Get
                Return ResourceManager.GetString("TEXT_FILEATT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_FILEATT_ARG() As String
            Get
                Return ResourceManager.GetString("TEXT_FILEATT_ARG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_FILEATT2() As String
            Get
                Return ResourceManager.GetString("TEXT_FILEATT2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_FIND() As String
            Get
                Return ResourceManager.GetString("TEXT_FIND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_FINDING() As String
            Get
                Return ResourceManager.GetString("TEXT_FINDING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_FREETEXT() As String
            Get
                Return ResourceManager.GetString("TEXT_FREETEXT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_FROM() As String
            Get
                Return ResourceManager.GetString("TEXT_FROM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_HAED_ELAPSE() As String
            Get
                Return ResourceManager.GetString("TEXT_HAED_ELAPSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_HEAD_COST() As String
            Get
                Return ResourceManager.GetString("TEXT_HEAD_COST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_HIGHLIGHT() As String
            Get
                Return ResourceManager.GetString("TEXT_HIGHLIGHT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_INS_NOTE() As String
            Get
                Return ResourceManager.GetString("TEXT_INS_NOTE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_INTRACTIVE() As String
            Get
                Return ResourceManager.GetString("TEXT_INTRACTIVE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_ISTUDYSITE() As String
            Get
                Return ResourceManager.GetString("TEXT_ISTUDYSITE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_LINE() As String
            Get
                Return ResourceManager.GetString("TEXT_LINE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_LINK() As String
            Get
                Return ResourceManager.GetString("TEXT_LINK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_LOCAL() As String
            Get
                Return ResourceManager.GetString("TEXT_LOCAL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_MARK() As String
            Get
                Return ResourceManager.GetString("TEXT_MARK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_MARK_FILL() As String
            Get
                Return ResourceManager.GetString("TEXT_MARK_FILL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_MARK_NO() As String
            Get
                Return ResourceManager.GetString("TEXT_MARK_NO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_MEETING() As String
            Get
                Return ResourceManager.GetString("TEXT_MEETING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_MENU_RESPONSE() As String
            Get
                Return ResourceManager.GetString("TEXT_MENU_RESPONSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_MINUTS() As String
            Get
                Return ResourceManager.GetString("TEXT_MINUTS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_MINUTS_1() As String
            Get
                Return ResourceManager.GetString("TEXT_MINUTS_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_MINUTS_2() As String
            Get
                Return ResourceManager.GetString("TEXT_MINUTS_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_MINUTS_3() As String
            Get
                Return ResourceManager.GetString("TEXT_MINUTS_3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_MINUTS_4() As String
            Get
                Return ResourceManager.GetString("TEXT_MINUTS_4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_MINUTS_SHARE() As String
            Get
                Return ResourceManager.GetString("TEXT_MINUTS_SHARE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_MINUTS_TITLE() As String
            Get
                Return ResourceManager.GetString("TEXT_MINUTS_TITLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_NONE() As String
            Get
                Return ResourceManager.GetString("TEXT_NONE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_NOTE() As String
            Get
                Return ResourceManager.GetString("TEXT_NOTE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_OABOARD_DESCRIPTION() As String
            Get
                Return ResourceManager.GetString("TEXT_OABOARD_DESCRIPTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_OABOARD_SUBJECT() As String
            Get
                Return ResourceManager.GetString("TEXT_OABOARD_SUBJECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_OVERTIME() As String
            Get
                Return ResourceManager.GetString("TEXT_OVERTIME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_PAGE() As String
            Get
                Return ResourceManager.GetString("TEXT_PAGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_PAGENO() As String
            Get
                Return ResourceManager.GetString("TEXT_PAGENO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_PAINT_IMAGEFILE() As String
            Get
                Return ResourceManager.GetString("TEXT_PAINT_IMAGEFILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_PEN() As String
            Get
                Return ResourceManager.GetString("TEXT_PEN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_PEPOLE() As String
            Get
                Return ResourceManager.GetString("TEXT_PEPOLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_PICTURE() As String
            Get
                Return ResourceManager.GetString("TEXT_PICTURE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_PLACE() As String
            Get
                Return ResourceManager.GetString("TEXT_PLACE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_PLAY() As String
            Get
                Return ResourceManager.GetString("TEXT_PLAY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_PUB() As String
            Get
                Return ResourceManager.GetString("TEXT_PUB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_QUIZ() As String
            Get
                Return ResourceManager.GetString("TEXT_QUIZ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_QUIZ_FINISH() As String
            Get
                Return ResourceManager.GetString("TEXT_QUIZ_FINISH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_QUIZ_NEXT() As String
            Get
                Return ResourceManager.GetString("TEXT_QUIZ_NEXT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_QUIZ_NONAME() As String
            Get
                Return ResourceManager.GetString("TEXT_QUIZ_NONAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_READ_CD() As String
            Get
                Return ResourceManager.GetString("TEXT_READ_CD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_READ_FILE() As String
            Get
                Return ResourceManager.GetString("TEXT_READ_FILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_RECORDER() As String
            Get
                Return ResourceManager.GetString("TEXT_RECORDER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_RECTANGLE() As String
            Get
                Return ResourceManager.GetString("TEXT_RECTANGLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_RECV() As String
            Get
                Return ResourceManager.GetString("TEXT_RECV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_REPLY() As String
            Get
                Return ResourceManager.GetString("TEXT_REPLY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_REPORT_TITLE() As String
            Get
                Return ResourceManager.GetString("TEXT_REPORT_TITLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_RESPONSE() As String
            Get
                Return ResourceManager.GetString("TEXT_RESPONSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_RESPONSE_HISTORY() As String
            Get
                Return ResourceManager.GetString("TEXT_RESPONSE_HISTORY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_RESPONSE_NG() As String
            Get
                Return ResourceManager.GetString("TEXT_RESPONSE_NG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_RESPONSE_NONAME() As String
            Get
                Return ResourceManager.GetString("TEXT_RESPONSE_NONAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_RESPONSE_OK() As String
            Get
                Return ResourceManager.GetString("TEXT_RESPONSE_OK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_RESULT_GRAPH() As String
            Get
                Return ResourceManager.GetString("TEXT_RESULT_GRAPH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_SELECT_QUIZ() As String
            Get
                Return ResourceManager.GetString("TEXT_SELECT_QUIZ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_SELECT_QUIZ_FILLTER() As String
            Get
                Return ResourceManager.GetString("TEXT_SELECT_QUIZ_FILLTER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_SELECT_QUIZFILE() As String
            Get
                Return ResourceManager.GetString("TEXT_SELECT_QUIZFILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_SELECT_QUIZFILE_FILLTER() As String
            Get
                Return ResourceManager.GetString("TEXT_SELECT_QUIZFILE_FILLTER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_SELECT_RECFILE() As String
            Get
                Return ResourceManager.GetString("TEXT_SELECT_RECFILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_SELECT_RECFILE_FILLTER() As String
            Get
                Return ResourceManager.GetString("TEXT_SELECT_RECFILE_FILLTER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_SEND() As String
            Get
                Return ResourceManager.GetString("TEXT_SEND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_SEND_REPLY_MSG() As String
            Get
                Return ResourceManager.GetString("TEXT_SEND_REPLY_MSG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_SENDMSGALL() As String
            Get
                Return ResourceManager.GetString("TEXT_SENDMSGALL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_SENDNOTE() As String
            Get
                Return ResourceManager.GetString("TEXT_SENDNOTE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_SENDRESPONSE() As String
            Get
                Return ResourceManager.GetString("TEXT_SENDRESPONSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_SHAREDWHITEBOARD() As String
            Get
                Return ResourceManager.GetString("TEXT_SHAREDWHITEBOARD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_SHAREPAGE() As String
            Get
                Return ResourceManager.GetString("TEXT_SHAREPAGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_SHOW() As String
            Get
                Return ResourceManager.GetString("TEXT_SHOW", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_SQUIGGLY() As String
            Get
                Return ResourceManager.GetString("TEXT_SQUIGGLY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_STAMP() As String
            Get
                Return ResourceManager.GetString("TEXT_STAMP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_STAMP1() As String
            Get
                Return ResourceManager.GetString("TEXT_STAMP1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_STAMP2() As String
            Get
                Return ResourceManager.GetString("TEXT_STAMP2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_STAMP3() As String
            Get
                Return ResourceManager.GetString("TEXT_STAMP3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_STARTDATE() As String
            Get
                Return ResourceManager.GetString("TEXT_STARTDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_STICKY() As String
            Get
                Return ResourceManager.GetString("TEXT_STICKY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_STICKY_SUBJECT() As String
            Get
                Return ResourceManager.GetString("TEXT_STICKY_SUBJECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_STOP() As String
            Get
                Return ResourceManager.GetString("TEXT_STOP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_STRIKEOUT() As String
            Get
                Return ResourceManager.GetString("TEXT_STRIKEOUT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_TEXT() As String
            Get
                Return ResourceManager.GetString("TEXT_TEXT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_UNDERLINE() As String
            Get
                Return ResourceManager.GetString("TEXT_UNDERLINE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_UPDATED() As String
            Get
                Return ResourceManager.GetString("TEXT_UPDATED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_USERNAME() As String
            Get
                Return ResourceManager.GetString("TEXT_USERNAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_VIDEOFILE() As String
            Get
                Return ResourceManager.GetString("TEXT_VIDEOFILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_VIEWER_LINK() As String
            Get
                Return ResourceManager.GetString("TEXT_VIEWER_LINK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_WHITEBOARD() As String
            Get
                Return ResourceManager.GetString("TEXT_WHITEBOARD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TEXT_ZOOM() As String
            Get
                Return ResourceManager.GetString("TEXT_ZOOM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TITLE() As String
            Get
                Return ResourceManager.GetString("TITLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TITLE_ACTION_MEETING() As String
            Get
                Return ResourceManager.GetString("TITLE_ACTION_MEETING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TITLE_ADD_DOC() As String
            Get
                Return ResourceManager.GetString("TITLE_ADD_DOC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TITLE_COMMENT_LIST() As String
            Get
                Return ResourceManager.GetString("TITLE_COMMENT_LIST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TITLE_DOWN_COURSE() As String
            Get
                Return ResourceManager.GetString("TITLE_DOWN_COURSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TITLE_DOWN_SELECT() As String
            Get
                Return ResourceManager.GetString("TITLE_DOWN_SELECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TITLE_DOWN_SELECT2() As String
            Get
                Return ResourceManager.GetString("TITLE_DOWN_SELECT2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TITLE_EKIT_SELECT() As String
            Get
                Return ResourceManager.GetString("TITLE_EKIT_SELECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TITLE_FILEATT() As String
            Get
                Return ResourceManager.GetString("TITLE_FILEATT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TITLE_INS_MSGSEND() As String
            Get
                Return ResourceManager.GetString("TITLE_INS_MSGSEND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TITLE_MEETING_LIST() As String
            Get
                Return ResourceManager.GetString("TITLE_MEETING_LIST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TITLE_MSGSEND() As String
            Get
                Return ResourceManager.GetString("TITLE_MSGSEND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TITLE_REF() As String
            Get
                Return ResourceManager.GetString("TITLE_REF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TITLE_SAVE_FILE() As String
            Get
                Return ResourceManager.GetString("TITLE_SAVE_FILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TITLE_SELECT_PICTURE() As String
            Get
                Return ResourceManager.GetString("TITLE_SELECT_PICTURE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TITLE_SELECT_VIDEO() As String
            Get
                Return ResourceManager.GetString("TITLE_SELECT_VIDEO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TITLE_SERVER_LIST() As String
            Get
                Return ResourceManager.GetString("TITLE_SERVER_LIST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TITLE_STARTPAGE() As String
            Get
                Return ResourceManager.GetString("TITLE_STARTPAGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property videoblack() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("videoblack", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
