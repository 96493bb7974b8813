Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Shared read-only properties, one per translated text, with no instance state. Each getter
''' passes its key and a built-in default to ResourceManagerLite.GetString. Nothing is cached
''' here: every read repeats the lookup. A caller that keeps the returned string keeps the text
''' of that moment and will not see later changes.
''' </summary>
Public Class MyResources


    ''' <summary>
    ''' The key literal repeats the property name and the name of the My.Resources member. These
    ''' are three separate copies of one name. Renaming the property leaves the key literal as
    ''' it was, and the compiler cannot detect a mismatch between the literal and the member.
    ''' Adding a text needs both a resource entry (for the default) and a property here.
    ''' </summary>
    Public Shared ReadOnly Property MSG_LOAD_ERROR() As String
        Get
            ' The key comes first and the default second. Both are String, so swapping them
            ' still compiles and only changes which text is looked up.
            Return Utility.ResourceManagerLite.GetString("MSG_LOAD_ERROR", My.Resources.Resources.MSG_LOAD_ERROR)
        End Get
    End Property


    ''' <summary>
    ''' From here on, each property copies the MSG_LOAD_ERROR pattern. When a new text is added by
    ''' copying one of these blocks, the property name, the key literal and the My.Resources member
    ''' must all be edited in the copy. If the literal is left unchanged, the new property looks up
    ''' the old key. If the member is left unchanged, it passes the old default.
    ''' </summary>
    Public Shared ReadOnly Property MSG_BACKUP_ERROR() As String
        Get
            ' Option Strict On is set, so this line compiles only if GetString's result widens to
            ' String. The value goes back to the caller exactly as GetString returned it, because
            ' nothing here trims, formats or replaces it.
            Return Utility.ResourceManagerLite.GetString("MSG_BACKUP_ERROR", My.Resources.Resources.MSG_BACKUP_ERROR)
        End Get
    End Property


    ''' <summary>
    ''' There is no setter and no parameter, so callers can only read the text. A different text can
    ''' only come from whatever ResourceManagerLite consults, never from assigning through this
    ''' class.
    ''' </summary>
    Public Shared ReadOnly Property MSG_CLOSE_ALL_WINDOW() As String
        Get
            ' Visual Basic evaluates both arguments before GetString runs. The My.Resources getter
            ' for the default is therefore read on every access, whether or not a translated entry
            ' for the key is then used.
            Return Utility.ResourceManagerLite.GetString("MSG_CLOSE_ALL_WINDOW", My.Resources.Resources.MSG_CLOSE_ALL_WINDOW)
        End Get
    End Property


    ''' <summary>
    ''' This key and MSG_UNABLE_TO_DELETE_FILE further down are different literals with different
    ''' defaults. An entry supplied for one leaves the other untouched.
    ''' </summary>
    Public Shared ReadOnly Property MSG_UNABLE_DELETE_BACKUP_FILE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_UNABLE_DELETE_BACKUP_FILE", My.Resources.Resources.MSG_UNABLE_DELETE_BACKUP_FILE)
        End Get
    End Property


    ''' <summary>
    ''' MSG_ARE_YOU_SURE_TO_DELETE_ITEM, MSG_DELETE_SW_ARE_YOU_SURE and the shorter MSG_ARE_YOU_SURE
    ''' are three separate keys. Translating one changes only the property that passes that exact
    ''' literal.
    ''' </summary>
    Public Shared ReadOnly Property MSG_ARE_YOU_SURE_TO_DELETE_ITEM() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_ARE_YOU_SURE_TO_DELETE_ITEM", My.Resources.Resources.MSG_ARE_YOU_SURE_TO_DELETE_ITEM)
        End Get
    End Property


    ''' <summary>
    ''' The word order differs from MSG_ARE_YOU_SURE_TO_DELETE_ITEM: here DELETE_SW comes before
    ''' ARE_YOU_SURE. The literal must keep this order to reach its own entry.
    ''' </summary>
    Public Shared ReadOnly Property MSG_DELETE_SW_ARE_YOU_SURE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_DELETE_SW_ARE_YOU_SURE", My.Resources.Resources.MSG_DELETE_SW_ARE_YOU_SURE)
        End Get
    End Property


    ''' <summary>
    ''' This is the only name in the list written in mixed case rather than capitals. The literal
    ''' copies that casing exactly, so turning it to upper case here would change the key string
    ''' handed to GetString.
    ''' </summary>
    Public Shared ReadOnly Property MSG_ErrorOnRegisterHotKey() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_ErrorOnRegisterHotKey", My.Resources.Resources.MSG_ErrorOnRegisterHotKey)
        End Get
    End Property


    ''' <summary>
    ''' MSG_FOLDER_NOT_EXIST and MSG_FILE_NOT_EXIST further down differ only in FOLDER versus FILE.
    ''' Each reads its own entry, so a caller that reports a missing path must pick the property
    ''' matching the path kind.
    ''' </summary>
    Public Shared ReadOnly Property MSG_FOLDER_NOT_EXIST() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_FOLDER_NOT_EXIST", My.Resources.Resources.MSG_FOLDER_NOT_EXIST)
        End Get
    End Property


    ''' <summary>
    ''' MSG_ANOTHER_INSTALLATION_PENDING further down is a separate key that starts with this one's
    ''' words after an extra ANOTHER_. Neither lookup falls back to the other.
    ''' </summary>
    Public Shared ReadOnly Property MSG_INSTALLATION_PENDING() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_INSTALLATION_PENDING", My.Resources.Resources.MSG_INSTALLATION_PENDING)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_INVALID_FOLDER() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_INVALID_FOLDER", My.Resources.Resources.MSG_INVALID_FOLDER)
        End Get
    End Property


    ''' <summary>
    ''' This key has an underscore between X and SOFTWARE, whereas MSG_NOT_XSOFTWARE further down
    ''' has none. Each literal has to keep its own form for its entry to be found.
    ''' </summary>
    Public Shared ReadOnly Property MSG_INVALID_X_SOFTWARE_PACKAGE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_INVALID_X_SOFTWARE_PACKAGE", My.Resources.Resources.MSG_INVALID_X_SOFTWARE_PACKAGE)
        End Get
    End Property


    ''' <summary>
    ''' MSG_LINK_NOT_INSERTED and MSG_NAME_NOT_INSERTED form a pair of separate keys. Which of them
    ''' is shown for an empty field is decided by the caller, not here.
    ''' </summary>
    Public Shared ReadOnly Property MSG_LINK_NOT_INSERTED() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_LINK_NOT_INSERTED", My.Resources.Resources.MSG_LINK_NOT_INSERTED)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_NAME_NOT_INSERTED() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_NAME_NOT_INSERTED", My.Resources.Resources.MSG_NAME_NOT_INSERTED)
        End Get
    End Property


    ''' <summary>
    ''' MSG_SAVE_COMPLETED and MSG_SAVE_ERROR are read independently, so a translation may supply
    ''' one while the other still comes from its My.Resources default.
    ''' </summary>
    Public Shared ReadOnly Property MSG_SAVE_COMPLETED() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_SAVE_COMPLETED", My.Resources.Resources.MSG_SAVE_COMPLETED)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_SAVE_ERROR() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_SAVE_ERROR", My.Resources.Resources.MSG_SAVE_ERROR)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_UNABLE_START_APPLICATION() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_UNABLE_START_APPLICATION", My.Resources.Resources.MSG_UNABLE_START_APPLICATION)
        End Get
    End Property


    ''' <summary>
    ''' This key and MSG_ErrorOnRegisterHotKey both concern hot keys but are looked up separately,
    ''' each with its own default.
    ''' </summary>
    Public Shared ReadOnly Property MSG_UNABLE_USE_THIS_HOTKEY() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_UNABLE_USE_THIS_HOTKEY", My.Resources.Resources.MSG_UNABLE_USE_THIS_HOTKEY)
        End Get
    End Property


    ''' <summary>
    ''' The zipping texts use three keys: MSG_START_ZIPPING_FILES, MSG_ZIPPING_FILE and
    ''' MSG_END_ZIPPING_FILES. The first and last end in FILES, while the middle one ends in FILE.
    ''' </summary>
    Public Shared ReadOnly Property MSG_START_ZIPPING_FILES() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_START_ZIPPING_FILES", My.Resources.Resources.MSG_START_ZIPPING_FILES)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_ZIPPING_FILE() As String
        Get
            ' Any filling in of names or counts in this text, if done, happens in the caller,
            ' because this getter returns the looked-up string untouched.
            Return Utility.ResourceManagerLite.GetString("MSG_ZIPPING_FILE", My.Resources.Resources.MSG_ZIPPING_FILE)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_END_ZIPPING_FILES() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_END_ZIPPING_FILES", My.Resources.Resources.MSG_END_ZIPPING_FILES)
        End Get
    End Property


    ''' <summary>
    ''' The deleting texts mirror the zipping trio, except that the closing key is
    ''' MSG_END_DELETING_FILE in the singular, not FILES. Its literal must stay singular to match
    ''' its entry.
    ''' </summary>
    Public Shared ReadOnly Property MSG_START_DELETING_FILES() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_START_DELETING_FILES", My.Resources.Resources.MSG_START_DELETING_FILES)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_DELETING_FILE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_DELETING_FILE", My.Resources.Resources.MSG_DELETING_FILE)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_END_DELETING_FILE() As String
        Get
            ' The singular ending belongs to this key as written. The property name, the literal
            ' and the resource member all carry it, so making it plural in only one place would
            ' break the pairing.
            Return Utility.ResourceManagerLite.GetString("MSG_END_DELETING_FILE", My.Resources.Resources.MSG_END_DELETING_FILE)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_UNABLE_TO_DELETE_FILE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_UNABLE_TO_DELETE_FILE", My.Resources.Resources.MSG_UNABLE_TO_DELETE_FILE)
        End Get
    End Property


    ''' <summary>
    ''' MSG_UNABLE_TO_INSTALL_APPLICATION and MSG_UNABLE_START_APPLICATION higher up differ in more
    ''' than one word: this key has TO and INSTALL, the other has neither TO nor INSTALL. They are
    ''' unrelated lookups.
    ''' </summary>
    Public Shared ReadOnly Property MSG_UNABLE_TO_INSTALL_APPLICATION() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_UNABLE_TO_INSTALL_APPLICATION", My.Resources.Resources.MSG_UNABLE_TO_INSTALL_APPLICATION)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_USE_STANDARD_REMOVE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_USE_STANDARD_REMOVE", My.Resources.Resources.MSG_USE_STANDARD_REMOVE)
        End Get
    End Property


    ''' <summary>
    ''' The zip-related keys MSG_ZIP_FILE_CREATED, MSG_ZIP_ERROR, MSG_INVALID_ZIP_ARCHIVE and
    ''' MSG_CORRUPTED_ZIP_DOWNLOAD_LIST each carry their own default. Sharing the ZIP word does not
    ''' make them share a text.
    ''' </summary>
    Public Shared ReadOnly Property MSG_ZIP_FILE_CREATED() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_ZIP_FILE_CREATED", My.Resources.Resources.MSG_ZIP_FILE_CREATED)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_ITEM_REMOVED() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_ITEM_REMOVED", My.Resources.Resources.MSG_ITEM_REMOVED)
        End Get
    End Property


    ''' <summary>
    ''' MSG_DELETE_SW_ERROR is separate from the confirmation key MSG_DELETE_SW_ARE_YOU_SURE, even
    ''' though both begin with MSG_DELETE_SW.
    ''' </summary>
    Public Shared ReadOnly Property MSG_DELETE_SW_ERROR() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_DELETE_SW_ERROR", My.Resources.Resources.MSG_DELETE_SW_ERROR)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_ZIP_ERROR() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_ZIP_ERROR", My.Resources.Resources.MSG_ZIP_ERROR)
        End Get
    End Property


    ''' <summary>
    ''' MSG_SELECT_BIN_FOLDER, MSG_SELECT_WPP_FOLDER and MSG_SELECT_INTO_WPP_DRIVE are distinct
    ''' keys. The last one adds INTO and ends in DRIVE rather than FOLDER.
    ''' </summary>
    Public Shared ReadOnly Property MSG_SELECT_BIN_FOLDER() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_SELECT_BIN_FOLDER", My.Resources.Resources.MSG_SELECT_BIN_FOLDER)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_SELECT_WPP_FOLDER() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_SELECT_WPP_FOLDER", My.Resources.Resources.MSG_SELECT_WPP_FOLDER)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_NOT_XSOFTWARE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_NOT_XSOFTWARE", My.Resources.Resources.MSG_NOT_XSOFTWARE)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_SELECT_INTO_WPP_DRIVE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_SELECT_INTO_WPP_DRIVE", My.Resources.Resources.MSG_SELECT_INTO_WPP_DRIVE)
        End Get
    End Property


    ''' <summary>
    ''' This key spells its middle part XFILE_INI, while MSG_WRITE_XINI_FILE further down uses XINI.
    ''' Each literal keeps its own spelling, and neither lookup matches the other's entry.
    ''' </summary>
    Public Shared ReadOnly Property MSG_XFILE_INI_NOT_FOUND() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_XFILE_INI_NOT_FOUND", My.Resources.Resources.MSG_XFILE_INI_NOT_FOUND)
        End Get
    End Property


    ''' <summary>
    ''' MSG_EXTENSION_ALREADY_ASSOCIATED and MSG_PROTOCOL_ALREADY_ASSOCIATED differ only in their
    ''' first word after the prefix. Each is passed as its full literal.
    ''' </summary>
    Public Shared ReadOnly Property MSG_EXTENSION_ALREADY_ASSOCIATED() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_EXTENSION_ALREADY_ASSOCIATED", My.Resources.Resources.MSG_EXTENSION_ALREADY_ASSOCIATED)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_PROTOCOL_ALREADY_ASSOCIATED() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_PROTOCOL_ALREADY_ASSOCIATED", My.Resources.Resources.MSG_PROTOCOL_ALREADY_ASSOCIATED)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_FILE_NOT_EXIST() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_FILE_NOT_EXIST", My.Resources.Resources.MSG_FILE_NOT_EXIST)
        End Get
    End Property


    ''' <summary>
    ''' MSG_WARNING_COPY_FOLDER and MSG_OPEN_DESTINATION_FOLDER are read one after the other in this
    ''' list, but each property call performs its own lookup and nothing links the two.
    ''' </summary>
    Public Shared ReadOnly Property MSG_WARNING_COPY_FOLDER() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_WARNING_COPY_FOLDER", My.Resources.Resources.MSG_WARNING_COPY_FOLDER)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_OPEN_DESTINATION_FOLDER() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_OPEN_DESTINATION_FOLDER", My.Resources.Resources.MSG_OPEN_DESTINATION_FOLDER)
        End Get
    End Property


    ''' <summary>
    ''' MSG_PRIVILEGE_ELEVATION, MSG_ELEVATION_FAILED and MSG_PGM_EXECUTED_ASADMIN further down are
    ''' three independent keys. The word order differs between the first two, which this literal
    ''' keeps as PRIVILEGE_ELEVATION.
    ''' </summary>
    Public Shared ReadOnly Property MSG_PRIVILEGE_ELEVATION() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_PRIVILEGE_ELEVATION", My.Resources.Resources.MSG_PRIVILEGE_ELEVATION)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_ELEVATION_FAILED() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_ELEVATION_FAILED", My.Resources.Resources.MSG_ELEVATION_FAILED)
        End Get
    End Property


    ''' <summary>
    ''' No property here takes a count or a flag. Choosing among MSG_NO_UPGRADE_AVAILABLE,
    ''' MSG_ONE_UPGRADE_AVAILABLE and MSG_NEW_UPGRADES_AVAILABLE is left to callers, and each of
    ''' them is its own key.
    ''' </summary>
    Public Shared ReadOnly Property MSG_MENU_UPGRADE_AVAILABLE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_MENU_UPGRADE_AVAILABLE", My.Resources.Resources.MSG_MENU_UPGRADE_AVAILABLE)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_UNABLE_TO_CHECK_UPGRADES() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_UNABLE_TO_CHECK_UPGRADES", My.Resources.Resources.MSG_UNABLE_TO_CHECK_UPGRADES)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_NEW_UPGRADES_AVAILABLE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_NEW_UPGRADES_AVAILABLE", My.Resources.Resources.MSG_NEW_UPGRADES_AVAILABLE)
        End Get
    End Property


    ''' <summary>
    ''' ONE_UPGRADE is singular, while NEW_UPGRADES in the previous key is plural. The literals keep
    ''' those forms, so the two entries cannot be confused by the lookup.
    ''' </summary>
    Public Shared ReadOnly Property MSG_ONE_UPGRADE_AVAILABLE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_ONE_UPGRADE_AVAILABLE", My.Resources.Resources.MSG_ONE_UPGRADE_AVAILABLE)
        End Get
    End Property


    ''' <summary>
    ''' MSG_UNREACHABLE_DOWNLOAD_LIST_URL and MSG_CORRUPTED_ZIP_DOWNLOAD_LIST share DOWNLOAD_LIST
    ''' but are separate lookups with separate defaults.
    ''' </summary>
    Public Shared ReadOnly Property MSG_UNREACHABLE_DOWNLOAD_LIST_URL() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_UNREACHABLE_DOWNLOAD_LIST_URL", My.Resources.Resources.MSG_UNREACHABLE_DOWNLOAD_LIST_URL)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_CORRUPTED_ZIP_DOWNLOAD_LIST() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_CORRUPTED_ZIP_DOWNLOAD_LIST", My.Resources.Resources.MSG_CORRUPTED_ZIP_DOWNLOAD_LIST)
        End Get
    End Property


    ''' <summary>
    ''' This key is used with the spelling exactly as it stands. The lookup is by this literal,
    ''' so changing the spelling here alone changes which entry is found.
    ''' </summary>
    Public Shared ReadOnly Property MSG_SECOND_ISTANCE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_SECOND_ISTANCE", My.Resources.Resources.MSG_SECOND_ISTANCE)
        End Get
    End Property


    ''' <summary>
    ''' This literal uses XINI, unlike the XFILE_INI spelling in MSG_XFILE_INI_NOT_FOUND. Aligning
    ''' the two would change which entry this property reads.
    ''' </summary>
    Public Shared ReadOnly Property MSG_WRITE_XINI_FILE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_WRITE_XINI_FILE", My.Resources.Resources.MSG_WRITE_XINI_FILE)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_PGM_EXECUTED_ASADMIN() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_PGM_EXECUTED_ASADMIN", My.Resources.Resources.MSG_PGM_EXECUTED_ASADMIN)
        End Get
    End Property


    ''' <summary>
    ''' MSG_UPGRADE_CHECK_ALREADY_IN_PROGRESS and MSG_STARTING_NEW_CHECK_UPGRADE put UPGRADE and
    ''' CHECK in opposite orders. Each literal must keep its own order.
    ''' </summary>
    Public Shared ReadOnly Property MSG_UPGRADE_CHECK_ALREADY_IN_PROGRESS() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_UPGRADE_CHECK_ALREADY_IN_PROGRESS", My.Resources.Resources.MSG_UPGRADE_CHECK_ALREADY_IN_PROGRESS)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_NO_UPGRADE_AVAILABLE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_NO_UPGRADE_AVAILABLE", My.Resources.Resources.MSG_NO_UPGRADE_AVAILABLE)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_STARTING_NEW_CHECK_UPGRADE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_STARTING_NEW_CHECK_UPGRADE", My.Resources.Resources.MSG_STARTING_NEW_CHECK_UPGRADE)
        End Get
    End Property


    ''' <summary>
    ''' This is a different key from MSG_INSTALLATION_PENDING. A translation that supplies only one
    ''' of them leaves the other on its default.
    ''' </summary>
    Public Shared ReadOnly Property MSG_ANOTHER_INSTALLATION_PENDING() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_ANOTHER_INSTALLATION_PENDING", My.Resources.Resources.MSG_ANOTHER_INSTALLATION_PENDING)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_MULTI_DRAG_NOT_ALLOWED() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_MULTI_DRAG_NOT_ALLOWED", My.Resources.Resources.MSG_MULTI_DRAG_NOT_ALLOWED)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_UNABLE_SUBST_DRIVES() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_UNABLE_SUBST_DRIVES", My.Resources.Resources.MSG_UNABLE_SUBST_DRIVES)
        End Get
    End Property


    ''' <summary>
    ''' The association texts MSG_WAIT_WHILE_ENABLING_ASSOCIATION, MSG_ASSOCIATION_ENABLED and
    ''' MSG_ASSOCIATION_DISABLED are read separately, so each can be shown on its own without
    ''' reading the others.
    ''' </summary>
    Public Shared ReadOnly Property MSG_WAIT_WHILE_ENABLING_ASSOCIATION() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_WAIT_WHILE_ENABLING_ASSOCIATION", My.Resources.Resources.MSG_WAIT_WHILE_ENABLING_ASSOCIATION)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_ASSOCIATION_ENABLED() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_ASSOCIATION_ENABLED", My.Resources.Resources.MSG_ASSOCIATION_ENABLED)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_ASSOCIATION_DISABLED() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_ASSOCIATION_DISABLED", My.Resources.Resources.MSG_ASSOCIATION_DISABLED)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_SW_WITH_SAME_VERSION() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_SW_WITH_SAME_VERSION", My.Resources.Resources.MSG_SW_WITH_SAME_VERSION)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_INVALID_ZIP_ARCHIVE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_INVALID_ZIP_ARCHIVE", My.Resources.Resources.MSG_INVALID_ZIP_ARCHIVE)
        End Get
    End Property


    ''' <summary>
    ''' MSG_UNABLE_TO_USE_SAME_DRIVE and MSG_DRIVE_ALREADY_USED are distinct keys. Which one applies
    ''' is chosen by the caller's own checks, not by anything in this class.
    ''' </summary>
    Public Shared ReadOnly Property MSG_UNABLE_TO_USE_SAME_DRIVE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_UNABLE_TO_USE_SAME_DRIVE", My.Resources.Resources.MSG_UNABLE_TO_USE_SAME_DRIVE)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_DRIVE_ALREADY_USED() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_DRIVE_ALREADY_USED", My.Resources.Resources.MSG_DRIVE_ALREADY_USED)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_SAVE_THE_CHANGES() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_SAVE_THE_CHANGES", My.Resources.Resources.MSG_SAVE_THE_CHANGES)
        End Get
    End Property


    ''' <summary>
    ''' This short key is separate from both longer ARE_YOU_SURE keys above. The lookup uses the
    ''' whole literal, so no prefix match links them.
    ''' </summary>
    Public Shared ReadOnly Property MSG_ARE_YOU_SURE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_ARE_YOU_SURE", My.Resources.Resources.MSG_ARE_YOU_SURE)
        End Get
    End Property


    ''' <summary>
    ''' MSG_INVALID_LINK and DES_INVALID_LINK further down share everything after the prefix.
    ''' Because the prefix is part of the literal, they are still two entries with two defaults.
    ''' </summary>
    Public Shared ReadOnly Property MSG_INVALID_LINK() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_INVALID_LINK", My.Resources.Resources.MSG_INVALID_LINK)
        End Get
    End Property


    Public Shared ReadOnly Property MSG_FILL_NECESSARY_FIELDS() As String
        Get
            Return Utility.ResourceManagerLite.GetString("MSG_FILL_NECESSARY_FIELDS", My.Resources.Resources.MSG_FILL_NECESSARY_FIELDS)
        End Get
    End Property


    ''' <summary>
    ''' The DES_ group starts here. As with MSG_, the prefix is written into each literal and is
    ''' never added or stripped by this class, so the full string shown is the key GetString
    ''' receives.
    ''' </summary>
    Public Shared ReadOnly Property DES_NOTIFY_ICON() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_NOTIFY_ICON", My.Resources.Resources.DES_NOTIFY_ICON)
        End Get
    End Property


    Public Shared ReadOnly Property DES_REMOVE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_REMOVE", My.Resources.Resources.DES_REMOVE)
        End Get
    End Property


    Public Shared ReadOnly Property DES_REPACKAGE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_REPACKAGE", My.Resources.Resources.DES_REPACKAGE)
        End Get
    End Property


    ''' <summary>
    ''' The DES_TYPE_ keys for all files, executables, presentations, sheet documents and text
    ''' documents are read one at a time. Anything that combines them into one list, if done,
    ''' happens outside this class.
    ''' </summary>
    Public Shared ReadOnly Property DES_TYPE_ALL() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_TYPE_ALL", My.Resources.Resources.DES_TYPE_ALL)
        End Get
    End Property


    Public Shared ReadOnly Property DES_TYPE_EXECUTABLES() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_TYPE_EXECUTABLES", My.Resources.Resources.DES_TYPE_EXECUTABLES)
        End Get
    End Property


    Public Shared ReadOnly Property DES_TYPE_PRESENTATIONS() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_TYPE_PRESENTATIONS", My.Resources.Resources.DES_TYPE_PRESENTATIONS)
        End Get
    End Property


    Public Shared ReadOnly Property DES_TYPE_SHEET_DOCUMENT() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_TYPE_SHEET_DOCUMENT", My.Resources.Resources.DES_TYPE_SHEET_DOCUMENT)
        End Get
    End Property


    Public Shared ReadOnly Property DES_TYPE_TEXT_DOCUMENT() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_TYPE_TEXT_DOCUMENT", My.Resources.Resources.DES_TYPE_TEXT_DOCUMENT)
        End Get
    End Property


    ''' <summary>
    ''' DES_FILES_SUPPORTED has no TYPE_ part and is looked up on its own, independent of the
    ''' DES_TYPE_ keys above it.
    ''' </summary>
    Public Shared ReadOnly Property DES_FILES_SUPPORTED() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_FILES_SUPPORTED", My.Resources.Resources.DES_FILES_SUPPORTED)
        End Get
    End Property


    ''' <summary>
    ''' DES_TOOLTIP_EXPAND and DES_TOOLTIP_CONTRACT are a pair of separate keys. The caller picks
    ''' one to show for the current state.
    ''' </summary>
    Public Shared ReadOnly Property DES_TOOLTIP_EXPAND() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_TOOLTIP_EXPAND", My.Resources.Resources.DES_TOOLTIP_EXPAND)
        End Get
    End Property


    Public Shared ReadOnly Property DES_TOOLTIP_CONTRACT() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_TOOLTIP_CONTRACT", My.Resources.Resources.DES_TOOLTIP_CONTRACT)
        End Get
    End Property


    ''' <summary>
    ''' This default does not come from My.Resources. Editing the resource file has no effect on
    ''' the fallback for this key.
    ''' </summary>
    Public Shared ReadOnly Property DES_DEFAULT_BUTTONS_TEXT() As String
        Get
            ' The fallback is TaskDialog.ButtonsText, so the built-in text for these buttons
            ' is kept in TaskDialog itself.
            Return Utility.ResourceManagerLite.GetString("DES_DEFAULT_BUTTONS_TEXT", Utility.Window.TaskDialog.ButtonsText)
        End Get
    End Property


    ''' <summary>
    ''' Immediately after DES_DEFAULT_BUTTONS_TEXT, the default comes from My.Resources again,
    ''' following the usual pattern.
    ''' </summary>
    Public Shared ReadOnly Property DES_DONT_ASK_AGAIN() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_DONT_ASK_AGAIN", My.Resources.Resources.DES_DONT_ASK_AGAIN)
        End Get
    End Property


    ''' <summary>
    ''' DES_PRIMARY_ASSOCIATION and DES_ALTERNATE_ASSOCIATION are independent lookups. They are not
    ''' related to the MSG_ association messages, which use different literals.
    ''' </summary>
    Public Shared ReadOnly Property DES_PRIMARY_ASSOCIATION() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_PRIMARY_ASSOCIATION", My.Resources.Resources.DES_PRIMARY_ASSOCIATION)
        End Get
    End Property


    Public Shared ReadOnly Property DES_ALTERNATE_ASSOCIATION() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_ALTERNATE_ASSOCIATION", My.Resources.Resources.DES_ALTERNATE_ASSOCIATION)
        End Get
    End Property


    ''' <summary>
    ''' This key is used with the spelling exactly as it stands. The property name, the key
    ''' literal and the resource member must keep this same spelling to stay paired.
    ''' </summary>
    Public Shared ReadOnly Property DES_PROCOLS() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_PROCOLS", My.Resources.Resources.DES_PROCOLS)
        End Get
    End Property


    ''' <summary>
    ''' DES_HOTKEYS and the two MSG_ hot-key keys are three separate entries. Changing one text does
    ''' not affect the others.
    ''' </summary>
    Public Shared ReadOnly Property DES_HOTKEYS() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_HOTKEYS", My.Resources.Resources.DES_HOTKEYS)
        End Get
    End Property


    Public Shared ReadOnly Property DES_SEND_TO() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_SEND_TO", My.Resources.Resources.DES_SEND_TO)
        End Get
    End Property


    ''' <summary>
    ''' DES_SEND_TO and DES_DESKTOP_SHORTCUT are separate keys, each with its own My.Resources
    ''' default.
    ''' </summary>
    Public Shared ReadOnly Property DES_DESKTOP_SHORTCUT() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_DESKTOP_SHORTCUT", My.Resources.Resources.DES_DESKTOP_SHORTCUT)
        End Get
    End Property


    Public Shared ReadOnly Property DES_INVALID_LINK() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_INVALID_LINK", My.Resources.Resources.DES_INVALID_LINK)
        End Get
    End Property


    ''' <summary>
    ''' DES_AS_ADMIN and MSG_PGM_EXECUTED_ASADMIN write ADMIN differently, one as AS_ADMIN and the
    ''' other as ASADMIN. Each literal keeps its own form.
    ''' </summary>
    Public Shared ReadOnly Property DES_AS_ADMIN() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_AS_ADMIN", My.Resources.Resources.DES_AS_ADMIN)
        End Get
    End Property


    ''' <summary>
    ''' The DES_FOLDER_ keys from BACKUPS through XDRIVE each name one entry. Adding another folder
    ''' text means adding both a resource member and a property that follows this same pattern.
    ''' </summary>
    Public Shared ReadOnly Property DES_FOLDER_BACKUPS() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_FOLDER_BACKUPS", My.Resources.Resources.DES_FOLDER_BACKUPS)
        End Get
    End Property


    Public Shared ReadOnly Property DES_FOLDER_BIN() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_FOLDER_BIN", My.Resources.Resources.DES_FOLDER_BIN)
        End Get
    End Property


    Public Shared ReadOnly Property DES_FOLDER_DOCUMENTS() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_FOLDER_DOCUMENTS", My.Resources.Resources.DES_FOLDER_DOCUMENTS)
        End Get
    End Property


    Public Shared ReadOnly Property DES_FOLDER_DOWNLOADS() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_FOLDER_DOWNLOADS", My.Resources.Resources.DES_FOLDER_DOWNLOADS)
        End Get
    End Property


    Public Shared ReadOnly Property DES_FOLDER_LIB() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_FOLDER_LIB", My.Resources.Resources.DES_FOLDER_LIB)
        End Get
    End Property


    Public Shared ReadOnly Property DES_FOLDER_USER() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_FOLDER_USER", My.Resources.Resources.DES_FOLDER_USER)
        End Get
    End Property


    ''' <summary>
    ''' XDRIVE is written as one word in this literal. The property name and the resource member
    ''' must match it for the pairing to hold.
    ''' </summary>
    Public Shared ReadOnly Property DES_FOLDER_XDRIVE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("DES_FOLDER_XDRIVE", My.Resources.Resources.DES_FOLDER_XDRIVE)
        End Get
    End Property


    ''' <summary>
    ''' LST_ texts are returned as a single String, like every other property here. Splitting
    ''' them into separate items, if that happens, is done outside this class.
    ''' </summary>
    Public Shared ReadOnly Property LST_ACTION_TRAYICON() As String
        Get
            Return Utility.ResourceManagerLite.GetString("LST_ACTION_TRAYICON", My.Resources.Resources.LST_ACTION_TRAYICON)
        End Get
    End Property


    ''' <summary>
    ''' The LST_ keys that follow behave exactly like LST_ACTION_TRAYICON: each returns one String,
    ''' and any splitting into items is up to the caller.
    ''' </summary>
    Public Shared ReadOnly Property LST_AUTOEXECUTE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("LST_AUTOEXECUTE", My.Resources.Resources.LST_AUTOEXECUTE)
        End Get
    End Property


    Public Shared ReadOnly Property LST_WINDOW_STATE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("LST_WINDOW_STATE", My.Resources.Resources.LST_WINDOW_STATE)
        End Get
    End Property


    Public Shared ReadOnly Property LST_ACTION_ON_EXE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("LST_ACTION_ON_EXE", My.Resources.Resources.LST_ACTION_ON_EXE)
        End Get
    End Property


    ''' <summary>
    ''' Links go through the same keyed lookup as the messages. A language entry for this key
    ''' therefore replaces the link as well, and the built-in resource link serves only as the
    ''' default.
    ''' </summary>
    Public Shared ReadOnly Property URL_CONTACT() As String
        Get
            Return Utility.ResourceManagerLite.GetString("URL_CONTACT", My.Resources.Resources.URL_CONTACT)
        End Get
    End Property


    ''' <summary>
    ''' Each URL_ property returns a plain String. Converting it to a Uri or opening it, if that
    ''' happens, is the caller's job, because no parsing or checking takes place here.
    ''' </summary>
    Public Shared ReadOnly Property URL_LICENSE() As String
        Get
            Return Utility.ResourceManagerLite.GetString("URL_LICENSE", My.Resources.Resources.URL_LICENSE)
        End Get
    End Property


    Public Shared ReadOnly Property URL_SUPPORT() As String
        Get
            Return Utility.ResourceManagerLite.GetString("URL_SUPPORT", My.Resources.Resources.URL_SUPPORT)
        End Get
    End Property


    ''' <summary>
    ''' URL_PAYPAL goes through the same keyed lookup as the other URL_ keys, so a language entry
    ''' for it can replace the link that My.Resources supplies as its default.
    ''' </summary>
    Public Shared ReadOnly Property URL_PAYPAL() As String
        Get
            Return Utility.ResourceManagerLite.GetString("URL_PAYPAL", My.Resources.Resources.URL_PAYPAL)
        End Get
    End Property

End Class
