Namespace Controller
    ''' <summary>
    ''' These numbers match the Windows shell's SHCNE event constants. Changing one breaks any value
    ''' handed to the shell. As a Flags enum, members combine with Or.
    ''' </summary>
    <Flags()> Public Enum HChangeNotifyEventID
        ''' Occurs when any event has occurred.
        ''' <remarks>This includes all other events that follows</remarks>
        SHCNE_ALLEVENTS = &H7FFFFFFF
        ''' Occurs after Windows executes a registration function(file extension)
        SHCNE_ASSOCCHANGED = &H8000000
        ''' Occurs after an item attributes changed
        SHCNE_ATTRIBUTES = &H800
        ''' Occurs after an item or folder is created
        ''' <deprecated> value: 2</deprecated>
        SHCNE_CREATE = &H2
        ''' Occurs after an item or folder is deleted
        ''' <deprecated> value: 4</deprecated>
        SHCNE_DELETE = &H4
        ''' Occurs after a drive is added 
        SHCNE_DRIVEADD = &H100
        ''' Occurs after a drive is added with the info of the drive in dwItem1.
        SHCNE_DRIVEADDGUI = &H10000
        ''' Occurs after a drive is removed.dwItem1 contains the drive letter.
        SHCNE_DRIVEREMOVED = &H80
        ''' Free space on a drive has changed.
        ''' <remarks>The drive affected is stored in dwItem1.</remarks>
        SHCNE_FREESPACE = &H40000
        ''' Sent when pidl2 is the item ID list of the inserted media.
        ''' <remarks>New in Internet Explorer 5.0.</remarks>
        SHCNE_MEDIAINSERTED = &H20
        ''' Sent when pidl2 is the item ID list of the removed media. 
        ''' <remarks>New in Internet Explorer 5.0.</remarks>
        SHCNE_MEDIAREMOVED = &H40
        ''' Occurs after a folder is created.
        SHCNE_MKDIR = &H8
        ''' Occurs after an item or folder is renamed.
        ''' <remarks>In this case, only dwItem1 contains valid data. If a folder contents are renamed and fire events, the dwItem1 will 
        ''' be filled for the root folder as well.</remarks>
        SHCNE_RENAMEFOLDER = &H20000
        ''' Occurs after an item or folder is renamed.
        ''' <remarks>In this case, only dwItem1 and pidl1 contain valid data.pidl1 contains the parent of the items that are being renamed.</remarks>
        SHCNE_RENAMEITEM = &H1
        ''' Occurs after a folder is removed.
        SHCNE_RMDIR = &H10
        ''' Occurs after the computer is disconnected from a server.
        SHCNE_SERVERDISCONNECT = &H4000
        ''' Occurs after a network drive has been added.
        ''' <remarks>dwItem1 contains the server name. <br/>In Internet Explorer 4, must be a UNC server name. <br/>
        ''' In Internet Explorer 5 and later, can be either a UNC server name or a URL.</remarks>
        SHCNE_NETSHARE = &H200
        ''' Occurs after a network drive has been issued return "true".
        SHCNE_NETUNSHARE = &H400
        ''' An existing item was changed. 
        ''' <remarks>In this case, only dwItem1 contains valid data. This happens when the AssociationChange event occurs.</remarks>
        SHCNE_UPDATEDIR = &H1000
        ''' An existing image was changed. Only dwItem1 contains valid data, and it is the index of the changed image.
        ''' <remarks>Not yet Implemented. Will eventually be used to cache thumbnails.</remarks>
        SHCNE_UPDATEIMAGE = &H8000
    End Enum

    ''' <summary>
    ''' The low bits select how dwItem1 and dwItem2 are read, and those codes are not independent
    ''' bits. SHCNF_PATHW (5) is 4 Or 1, so HasFlag(SHCNF_PATHA) is also True for it. SHCNF_DWORD
    ''' (3) is 1 Or 2. SHCNF_IDLIST is 0, so HasFlag(SHCNF_IDLIST) is always True. Compare the type
    ''' code by equality instead. SHCNF_FLUSH and SHCNF_FLUSHNOWAIT are real bits and may be Or-ed
    ''' onto a type code.
    ''' </summary>
    <Flags()> Public Enum HChangeNotifyFlags
        ''' The dwItem1 and dwItem2 parameters are DWORD values. 
        SHCNF_DWORD = &H3
        ''' The dwItem1 contains a pointer to a SHChangeNotifyEventID structure.
        SHCNF_IDLIST = &H0
        ''' the dwItem1 parameter contains a pointer to a text string containing a path and file name.
        ''' The dwItem2 parameter is unused. 
        ''' <para>Warning</para> Single character drive designater: (C:,D:) should be modified to (C:\, D:\)
        ''' this is accounted for in the Marshal class.
        SHCNF_PATHA = &H1
        ''' Same as SHCNF_PATHA, but using unicode strings
        SHCNF_PATHW = &H5
        ''' The dwItem1 parameter contains a pointer to a text string containing the name of a printer. 
        ''' The dwItem2 parameter is unused. 
        ''' <remarks>Not yet Implemented.</remarks>
        SHCNF_PRINTERA = &H2
        ''' <summary>
        ''' Same as SHCNF_PRINTERA, but using Unicode strings.
        ''' </summary>
        SHCNF_PRINTERW = &H6
        ''' <para>Windows Vista and later.</para>
        ''' All events that have occurred will be processed. This overrides the 
        ''' <see cref="HChangeNotifyFlags.SHCNF_FLUSHNOWAIT"/> value.<br/>Sending the 
        ''' <see cref="HChangeNotifyFlags.SHCNF_FLUSH"/> value asks the system to flush the 
        ''' change-notify queue to the recipient of the event and will no return until the queue is empty.<br/>
        ''' This value is not supported when using file system event or 
        ''' SHCNF_PATH or SHCNF_PRINTER event types. 
        ''' <para>In Windows XP and earlier versions of Windows</para> When an client registers for change-notification 
        ''' events using SHChangeNotifyRegister, an event ID number must be specified. There is no event ID for 
        ''' "no events".<br/>If a client needs to flush the queue but was not expecting any particular event types, 
        ''' register for SHCNE_ALLEVENTS. In this case your application will receive some event notifications that 
        ''' you did not expect.
        ''' <remarks>Not yet Implemented.</remarks>
        SHCNF_FLUSH = &H1000
        ''' <para>Windows Vista and later.</para>
        ''' All events that have occurred will be processed, but if the queue is empty, the function will return immediately. 
        SHCNF_FLUSHNOWAIT = &H2000
    End Enum
End Namespace
