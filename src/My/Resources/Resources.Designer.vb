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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("peldeVio.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property AppIcon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AppIcon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_down() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_down", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_left() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_left", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_up() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_up", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DES_ALTERNATE_ASSOCIATION() As String
            Get
                Return ResourceManager.GetString("DES_ALTERNATE_ASSOCIATION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_AS_ADMIN() As String
            Get
                Return ResourceManager.GetString("DES_AS_ADMIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_DESKTOP_SHORTCUT() As String
            Get
                Return ResourceManager.GetString("DES_DESKTOP_SHORTCUT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_DONT_ASK_AGAIN() As String
            Get
                Return ResourceManager.GetString("DES_DONT_ASK_AGAIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_FILES_SUPPORTED() As String
            Get
                Return ResourceManager.GetString("DES_FILES_SUPPORTED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_FOLDER_BACKUPS() As String
            Get
                Return ResourceManager.GetString("DES_FOLDER_BACKUPS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_FOLDER_BIN() As String
            Get
                Return ResourceManager.GetString("DES_FOLDER_BIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_FOLDER_DOCUMENTS() As String
            Get
                Return ResourceManager.GetString("DES_FOLDER_DOCUMENTS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_FOLDER_DOWNLOADS() As String
            Get
                Return ResourceManager.GetString("DES_FOLDER_DOWNLOADS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_FOLDER_LIB() As String
            Get
                Return ResourceManager.GetString("DES_FOLDER_LIB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_FOLDER_USER() As String
            Get
                Return ResourceManager.GetString("DES_FOLDER_USER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_FOLDER_XDRIVE() As String
            Get
                Return ResourceManager.GetString("DES_FOLDER_XDRIVE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_HOTKEYS() As String
            Get
                Return ResourceManager.GetString("DES_HOTKEYS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_INVALID_LINK() As String
            Get
                Return ResourceManager.GetString("DES_INVALID_LINK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_NOTIFY_ICON() As String
            Get
                Return ResourceManager.GetString("DES_NOTIFY_ICON", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_PRIMARY_ASSOCIATION() As String
            Get
                Return ResourceManager.GetString("DES_PRIMARY_ASSOCIATION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_PROCOLS() As String
            Get
                Return ResourceManager.GetString("DES_PROCOLS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_REMOVE() As String
            Get
                Return ResourceManager.GetString("DES_REMOVE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_REPACKAGE() As String
            Get
                Return ResourceManager.GetString("DES_REPACKAGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_SEND_TO() As String
            Get
                Return ResourceManager.GetString("DES_SEND_TO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_TOOLTIP_CONTRACT() As String
            Get
                Return ResourceManager.GetString("DES_TOOLTIP_CONTRACT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_TOOLTIP_EXPAND() As String
            Get
                Return ResourceManager.GetString("DES_TOOLTIP_EXPAND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_TYPE_ALL() As String
            Get
                Return ResourceManager.GetString("DES_TYPE_ALL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_TYPE_EXECUTABLES() As String
            Get
                Return ResourceManager.GetString("DES_TYPE_EXECUTABLES", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_TYPE_PRESENTATIONS() As String
            Get
                Return ResourceManager.GetString("DES_TYPE_PRESENTATIONS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_TYPE_SHEET_DOCUMENT() As String
            Get
                Return ResourceManager.GetString("DES_TYPE_SHEET_DOCUMENT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DES_TYPE_TEXT_DOCUMENT() As String
            Get
                Return ResourceManager.GetString("DES_TYPE_TEXT_DOCUMENT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ICO_BACKUPS_ico() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ICO_BACKUPS_ico", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property ICO_BIN_ico() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ICO_BIN_ico", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property ICO_DOCUMENTS_ico() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ICO_DOCUMENTS_ico", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property ICO_DOWNLOADS_ico() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ICO_DOWNLOADS_ico", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property ICO_FOLDER() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("ICO_FOLDER", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ICO_LIB_ico() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ICO_LIB_ico", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property ICO_PEN_ico() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ICO_PEN_ico", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property ICO_TWSeparator() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("ICO_TWSeparator", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ICO_USER_ico() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ICO_USER_ico", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property ICO_USER_WPP_ico() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ICO_USER_WPP_ico", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property ICO_WPP() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("ICO_WPP", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ICO_XDRIVE_ico() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ICO_XDRIVE_ico", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property IMG_ABOUT_LOGO_ALTO() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_ABOUT_LOGO_ALTO", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_ADD_PROGRAM() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_ADD_PROGRAM", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_ADD_PROGRAMS_GROUP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_ADD_PROGRAMS_GROUP", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_ADD_SEPARATOR() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_ADD_SEPARATOR", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_APP_LINK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_APP_LINK", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_AVVIO() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_AVVIO", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_BACKUPS_FOLDER() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_BACKUPS_FOLDER", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_BIN_FOLDER() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_BIN_FOLDER", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_CLIPBOARD() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_CLIPBOARD", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_CLOCK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_CLOCK", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_CONTRACT_ITEM() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_CONTRACT_ITEM", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_COPY() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_COPY", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_CREDITS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_CREDITS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_CUT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_CUT", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_DELETE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_DELETE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_DOCUMENTS_FOLDER() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_DOCUMENTS_FOLDER", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_DOWNLOADS_FOLDER() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_DOWNLOADS_FOLDER", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_EN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_EN", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_EXECUTABLE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_EXECUTABLE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_EXECUTE_AS_ADMIN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_EXECUTE_AS_ADMIN", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_EXIT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_EXIT", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_EXPAND_ITEM() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_EXPAND_ITEM", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_EXPLORE_FILES() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_EXPLORE_FILES", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_EXPORT_LIST() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_EXPORT_LIST", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_FILE_ASSOCIATIONS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_FILE_ASSOCIATIONS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_FILE_FIND() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_FILE_FIND", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_GENERIC_FILE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_GENERIC_FILE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_GRAY_CLOSE_FOLDER() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_GRAY_CLOSE_FOLDER", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_GROUP_SOFTWARE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_GROUP_SOFTWARE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_HEADER() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_HEADER", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_HOME() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_HOME", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_HOTKEY() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_HOTKEY", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_IMPORT_LIST() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_IMPORT_LIST", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_INSTALL_SW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_INSTALL_SW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_IT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_IT", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_NEW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_NEW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_OPEN_FOLDER() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_OPEN_FOLDER", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_OPTIONS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_OPTIONS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_ORDER() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_ORDER", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_PASTE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_PASTE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_PAYPAL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_PAYPAL", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_PINK_CLOSE_FOLDER() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_PINK_CLOSE_FOLDER", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_PROPERTY() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_PROPERTY", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_RECENTS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_RECENTS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_SAVE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_SAVE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_SCRIPT_EDIT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_SCRIPT_EDIT", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_SCRIPT_LOG() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_SCRIPT_LOG", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_SPECIAL_FOLDERS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_SPECIAL_FOLDERS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_SPLASH() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_SPLASH", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_TAB_INFO() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_TAB_INFO", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_TAB_PROTOCOL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_TAB_PROTOCOL", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_TAB_STATS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_TAB_STATS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_TAB_TREE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_TAB_TREE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_UPD_MANAGER() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_UPD_MANAGER", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_URL_LINK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_URL_LINK", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_USER_FOLDER() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_USER_FOLDER", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_WPP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_WPP", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_XEXPERT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_XEXPERT", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IMG_ZIP_FILES() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_ZIP_FILES", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LST_ACTION_ON_EXE() As String
            Get
                Return ResourceManager.GetString("LST_ACTION_ON_EXE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LST_ACTION_TRAYICON() As String
            Get
                Return ResourceManager.GetString("LST_ACTION_TRAYICON", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LST_AUTOEXECUTE() As String
            Get
                Return ResourceManager.GetString("LST_AUTOEXECUTE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LST_WINDOW_STATE() As String
            Get
                Return ResourceManager.GetString("LST_WINDOW_STATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ANOTHER_INSTALLATION_PENDING() As String
            Get
                Return ResourceManager.GetString("MSG_ANOTHER_INSTALLATION_PENDING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ARE_YOU_SURE() As String
            Get
                Return ResourceManager.GetString("MSG_ARE_YOU_SURE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ARE_YOU_SURE_TO_DELETE_ITEM() As String
            Get
                Return ResourceManager.GetString("MSG_ARE_YOU_SURE_TO_DELETE_ITEM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ASSOCIATION_DISABLED() As String
            Get
                Return ResourceManager.GetString("MSG_ASSOCIATION_DISABLED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ASSOCIATION_ENABLED() As String
            Get
                Return ResourceManager.GetString("MSG_ASSOCIATION_ENABLED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_BACKUP_ERROR() As String
            Get
                Return ResourceManager.GetString("MSG_BACKUP_ERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_CLOSE_ALL_WINDOW() As String
            Get
                Return ResourceManager.GetString("MSG_CLOSE_ALL_WINDOW", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_CORRUPTED_ZIP_DOWNLOAD_LIST() As String
            Get
                Return ResourceManager.GetString("MSG_CORRUPTED_ZIP_DOWNLOAD_LIST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_DELETE_SW_ARE_YOU_SURE() As String
            Get
                Return ResourceManager.GetString("MSG_DELETE_SW_ARE_YOU_SURE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_DELETE_SW_ERROR() As String
            Get
                Return ResourceManager.GetString("MSG_DELETE_SW_ERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_DELETING_FILE() As String
            Get
                Return ResourceManager.GetString("MSG_DELETING_FILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_DRIVE_ALREADY_USED() As String
            Get
                Return ResourceManager.GetString("MSG_DRIVE_ALREADY_USED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ELEVATION_FAILED() As String
            Get
                Return ResourceManager.GetString("MSG_ELEVATION_FAILED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_END_DELETING_FILE() As String
            Get
                Return ResourceManager.GetString("MSG_END_DELETING_FILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_END_ZIPPING_FILES() As String
            Get
                Return ResourceManager.GetString("MSG_END_ZIPPING_FILES", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ErrorOnRegisterHotKey() As String
            Get
                Return ResourceManager.GetString("MSG_ErrorOnRegisterHotKey", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_EXTENSION_ALREADY_ASSOCIATED() As String
            Get
                Return ResourceManager.GetString("MSG_EXTENSION_ALREADY_ASSOCIATED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_FILE_NOT_EXIST() As String
            Get
                Return ResourceManager.GetString("MSG_FILE_NOT_EXIST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_FILL_NECESSARY_FIELDS() As String
            Get
                Return ResourceManager.GetString("MSG_FILL_NECESSARY_FIELDS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_FOLDER_NOT_EXIST() As String
            Get
                Return ResourceManager.GetString("MSG_FOLDER_NOT_EXIST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_INSTALLATION_PENDING() As String
            Get
                Return ResourceManager.GetString("MSG_INSTALLATION_PENDING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_INVALID_FOLDER() As String
            Get
                Return ResourceManager.GetString("MSG_INVALID_FOLDER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_INVALID_LINK() As String
            Get
                Return ResourceManager.GetString("MSG_INVALID_LINK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_INVALID_X_SOFTWARE_PACKAGE() As String
            Get
                Return ResourceManager.GetString("MSG_INVALID_X_SOFTWARE_PACKAGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_INVALID_ZIP_ARCHIVE() As String
            Get
                Return ResourceManager.GetString("MSG_INVALID_ZIP_ARCHIVE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ITEM_REMOVED() As String
            Get
                Return ResourceManager.GetString("MSG_ITEM_REMOVED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_LINK_NOT_INSERTED() As String
            Get
                Return ResourceManager.GetString("MSG_LINK_NOT_INSERTED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_LOAD_ERROR() As String
            Get
                Return ResourceManager.GetString("MSG_LOAD_ERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_MENU_UPGRADE_AVAILABLE() As String
            Get
                Return ResourceManager.GetString("MSG_MENU_UPGRADE_AVAILABLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_MULTI_DRAG_NOT_ALLOWED() As String
            Get
                Return ResourceManager.GetString("MSG_MULTI_DRAG_NOT_ALLOWED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_NAME_NOT_INSERTED() As String
            Get
                Return ResourceManager.GetString("MSG_NAME_NOT_INSERTED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_NEW_UPGRADES_AVAILABLE() As String
            Get
                Return ResourceManager.GetString("MSG_NEW_UPGRADES_AVAILABLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_NO_UPGRADE_AVAILABLE() As String
            Get
                Return ResourceManager.GetString("MSG_NO_UPGRADE_AVAILABLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_NOT_XSOFTWARE() As String
            Get
                Return ResourceManager.GetString("MSG_NOT_XSOFTWARE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ONE_UPGRADE_AVAILABLE() As String
            Get
                Return ResourceManager.GetString("MSG_ONE_UPGRADE_AVAILABLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_OPEN_DESTINATION_FOLDER() As String
            Get
                Return ResourceManager.GetString("MSG_OPEN_DESTINATION_FOLDER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_PGM_EXECUTED_ASADMIN() As String
            Get
                Return ResourceManager.GetString("MSG_PGM_EXECUTED_ASADMIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_PRIVILEGE_ELEVATION() As String
            Get
                Return ResourceManager.GetString("MSG_PRIVILEGE_ELEVATION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_PROTOCOL_ALREADY_ASSOCIATED() As String
            Get
                Return ResourceManager.GetString("MSG_PROTOCOL_ALREADY_ASSOCIATED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SAVE_COMPLETED() As String
            Get
                Return ResourceManager.GetString("MSG_SAVE_COMPLETED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SAVE_ERROR() As String
            Get
                Return ResourceManager.GetString("MSG_SAVE_ERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SAVE_THE_CHANGES() As String
            Get
                Return ResourceManager.GetString("MSG_SAVE_THE_CHANGES", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SECOND_ISTANCE() As String
            Get
                Return ResourceManager.GetString("MSG_SECOND_ISTANCE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SELECT_BIN_FOLDER() As String
            Get
                Return ResourceManager.GetString("MSG_SELECT_BIN_FOLDER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SELECT_INTO_WPP_DRIVE() As String
            Get
                Return ResourceManager.GetString("MSG_SELECT_INTO_WPP_DRIVE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SELECT_WPP_FOLDER() As String
            Get
                Return ResourceManager.GetString("MSG_SELECT_WPP_FOLDER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_START_DELETING_FILES() As String
            Get
                Return ResourceManager.GetString("MSG_START_DELETING_FILES", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_START_ZIPPING_FILES() As String
            Get
                Return ResourceManager.GetString("MSG_START_ZIPPING_FILES", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_STARTING_NEW_CHECK_UPGRADE() As String
            Get
                Return ResourceManager.GetString("MSG_STARTING_NEW_CHECK_UPGRADE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_SW_WITH_SAME_VERSION() As String
            Get
                Return ResourceManager.GetString("MSG_SW_WITH_SAME_VERSION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_UNABLE_DELETE_BACKUP_FILE() As String
            Get
                Return ResourceManager.GetString("MSG_UNABLE_DELETE_BACKUP_FILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_UNABLE_START_APPLICATION() As String
            Get
                Return ResourceManager.GetString("MSG_UNABLE_START_APPLICATION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_UNABLE_SUBST_DRIVES() As String
            Get
                Return ResourceManager.GetString("MSG_UNABLE_SUBST_DRIVES", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_UNABLE_TO_CHECK_UPGRADES() As String
            Get
                Return ResourceManager.GetString("MSG_UNABLE_TO_CHECK_UPGRADES", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_UNABLE_TO_DELETE_FILE() As String
            Get
                Return ResourceManager.GetString("MSG_UNABLE_TO_DELETE_FILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_UNABLE_TO_INSTALL_APPLICATION() As String
            Get
                Return ResourceManager.GetString("MSG_UNABLE_TO_INSTALL_APPLICATION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_UNABLE_TO_USE_SAME_DRIVE() As String
            Get
                Return ResourceManager.GetString("MSG_UNABLE_TO_USE_SAME_DRIVE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_UNABLE_USE_THIS_HOTKEY() As String
            Get
                Return ResourceManager.GetString("MSG_UNABLE_USE_THIS_HOTKEY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_UNREACHABLE_DOWNLOAD_LIST_URL() As String
            Get
                Return ResourceManager.GetString("MSG_UNREACHABLE_DOWNLOAD_LIST_URL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_UPGRADE_CHECK_ALREADY_IN_PROGRESS() As String
            Get
                Return ResourceManager.GetString("MSG_UPGRADE_CHECK_ALREADY_IN_PROGRESS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_USE_STANDARD_REMOVE() As String
            Get
                Return ResourceManager.GetString("MSG_USE_STANDARD_REMOVE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_WAIT_WHILE_ENABLING_ASSOCIATION() As String
            Get
                Return ResourceManager.GetString("MSG_WAIT_WHILE_ENABLING_ASSOCIATION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_WARNING_COPY_FOLDER() As String
            Get
                Return ResourceManager.GetString("MSG_WARNING_COPY_FOLDER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_WRITE_XINI_FILE() As String
            Get
                Return ResourceManager.GetString("MSG_WRITE_XINI_FILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_XFILE_INI_NOT_FOUND() As String
            Get
                Return ResourceManager.GetString("MSG_XFILE_INI_NOT_FOUND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ZIP_ERROR() As String
            Get
                Return ResourceManager.GetString("MSG_ZIP_ERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ZIP_FILE_CREATED() As String
            Get
                Return ResourceManager.GetString("MSG_ZIP_FILE_CREATED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ZIPPING_FILE() As String
            Get
                Return ResourceManager.GetString("MSG_ZIPPING_FILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sitemap_color() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sitemap_color", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property URL_CONTACT() As String
            Get
                Return ResourceManager.GetString("URL_CONTACT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property URL_LICENSE() As String
            Get
                Return ResourceManager.GetString("URL_LICENSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property URL_PAYPAL() As String
            Get
                Return ResourceManager.GetString("URL_PAYPAL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property URL_SUPPORT() As String
            Get
                Return ResourceManager.GetString("URL_SUPPORT", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
