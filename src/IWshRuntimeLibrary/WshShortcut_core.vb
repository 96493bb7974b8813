' Declares the Windows Script Host shortcut COM classes and related enums, so the program can
' create and edit shortcut files through COM interop. Every member of the two classes has an empty
' body marked InternalCall, and the runtime forwards each call to the COM object named by the
' class Guid, using the member's DispId. WshShortcutClass carries target, arguments, working
' directory, icon, hotkey, description and window style, while WshURLShortcutClass carries only a
' target. Callers set properties on the object and call Save to write the file; Load reads an
' existing one.
Imports peldeVio
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices


Namespace Global.IWshRuntimeLibrary

#Region "Windows Script definitions"
    ''' <summary>
    ''' The Guid gives the enum its type library identity, and the values skip 5, so
    ''' MinimizedNoFocus is 6; keep these numbers as they are, since the COM side reads them as
    ''' plain integers.
    ''' </summary>
    <Guid("F935DC1F-1CF0-11D0-ADB9-00C04FD58A0B")> _
    Public Enum WshWindowStyle

        WshHide = 0

        WshNormalFocus = 1

        WshMinimizedFocus = 2

        WshMaximizedFocus = 3

        WshNormalNoFocus = 4

        ''' <summary>
        ''' There is no member for 5, so do not renumber this to close the gap.
        ''' </summary>
        WshMinimizedNoFocus = 6
    End Enum

#Region "coclasses"
    ''' <summary>
    ''' ComImport with this Guid makes New WshShortcutClass create the COM object with that class
    ''' ID. ClassInterfaceType.None generates no class interface, so members are reached through the
    ''' implemented interfaces, and DefaultMember makes FullName the default property.
    ''' </summary>
    <ComImport(), Guid("A548B8E4-51D5-4661-8824-DAA1D893DFB2"), ClassInterface(ClassInterfaceType.None), DefaultMember("FullName")> _
    Public Class WshShortcutClass
        Implements IWshShortcut, WshShortcut

        ''' <summary>
        ''' DispId 0 together with DefaultMember makes FullName the value that late-bound code gets
        ''' when it reads the object itself.
        ''' </summary>
        <DispId(0)> _
        Public Overridable ReadOnly Property FullName() As <MarshalAs(UnmanagedType.BStr)> String Implements IWshShortcut.FullName
            <MethodImpl(MethodImplOptions.InternalCall), DispId(0)> _
            Get
            End Get
        End Property

        ''' <summary>
        ''' Strings are marshaled as BSTRs in both directions; the empty Get and Set bodies never
        ''' run, because InternalCall hands each access to the COM object.
        ''' </summary>
        <DispId(1000)> _
        Public Overridable Property Arguments() As <MarshalAs(UnmanagedType.BStr)> String Implements IWshShortcut.Arguments
            <MethodImpl(MethodImplOptions.InternalCall), DispId(1000)> _
            Get
            End Get
            <MethodImpl(MethodImplOptions.InternalCall), DispId(1000)> _
            Set(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal value As String)
            End Set
        End Property

        <DispId(1001)> _
        Public Overridable Property Description() As <MarshalAs(UnmanagedType.BStr)> String Implements IWshShortcut.Description
            <MethodImpl(MethodImplOptions.InternalCall), DispId(1001)> _
            Get
            End Get
            <MethodImpl(MethodImplOptions.InternalCall), DispId(1001)> _
            Set(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal value As String)
            End Set
        End Property

        ''' <summary>
        ''' The hotkey is exchanged as text, so the caller must turn any key code into a string
        ''' before assigning it.
        ''' </summary>
        <DispId(1002)> _
        Public Overridable Property Hotkey() As <MarshalAs(UnmanagedType.BStr)> String Implements IWshShortcut.Hotkey
            <MethodImpl(MethodImplOptions.InternalCall), DispId(1002)> _
            Get
            End Get
            <MethodImpl(MethodImplOptions.InternalCall), DispId(1002)> _
            Set(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal value As String)
            End Set
        End Property

        <DispId(1003)> _
        Public Overridable Property IconLocation() As <MarshalAs(UnmanagedType.BStr)> String Implements IWshShortcut.IconLocation
            <MethodImpl(MethodImplOptions.InternalCall), DispId(1003)> _
            Get
            End Get
            <MethodImpl(MethodImplOptions.InternalCall), DispId(1003)> _
            Set(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal value As String)
            End Set
        End Property

        ''' <summary>
        ''' Write-only, with no Get, so a value assigned here cannot be read back through this
        ''' class.
        ''' </summary>
        <DispId(1004)> _
        Public Overridable WriteOnly Property RelativePath() As String Implements IWshShortcut.RelativePath
            <MethodImpl(MethodImplOptions.InternalCall), DispId(1004)> _
            Set(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal value As String)
            End Set
        End Property

        ''' <summary>
        ''' Shares DispId 1005 with WshURLShortcutClass.TargetPath, so late-bound code reaches the
        ''' target of either shortcut kind in the same way.
        ''' </summary>
        <DispId(1005)> _
        Public Overridable Property TargetPath() As <MarshalAs(UnmanagedType.BStr)> String Implements IWshShortcut.TargetPath
            <MethodImpl(MethodImplOptions.InternalCall), DispId(1005)> _
            Get
            End Get
            <MethodImpl(MethodImplOptions.InternalCall), DispId(1005)> _
            Set(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal value As String)
            End Set
        End Property

        ''' <summary>
        ''' Typed as a plain Integer rather than WshWindowStyle, so under Option Strict an enum
        ''' value must be converted before assignment; the number reaches the COM object unchanged.
        ''' </summary>
        <DispId(1006)> _
        Public Overridable Property WindowStyle() As Integer Implements IWshShortcut.WindowStyle
            <MethodImpl(MethodImplOptions.InternalCall), DispId(1006)> _
            Get
            End Get
            <MethodImpl(MethodImplOptions.InternalCall), DispId(1006)> _
            Set(<[In]()> ByVal value As Integer)
            End Set
        End Property

        <DispId(1007)> _
        Public Overridable Property WorkingDirectory() As <MarshalAs(UnmanagedType.BStr)> String Implements IWshShortcut.WorkingDirectory
            <MethodImpl(MethodImplOptions.InternalCall), DispId(1007)> _
            Get
            End Get
            <MethodImpl(MethodImplOptions.InternalCall), DispId(1007)> _
            Set(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal value As String)
            End Set
        End Property

        ''' <summary>
        ''' FHidden hides Load in the type library, so browsers may not list it, but it can still be
        ''' called with the path of an existing shortcut.
        ''' </summary>
        <MethodImpl(MethodImplOptions.InternalCall), DispId(2000), TypeLibFunc(TypeLibFuncFlags.FHidden)> _
        Public Overridable Sub Load(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal PathLink As String) Implements IWshShortcut.Load
        End Sub

        ''' <summary>
        ''' Persists the properties set on this object; without this call, assignments change only
        ''' the in-memory COM object.
        ''' </summary>
        <MethodImpl(MethodImplOptions.InternalCall), DispId(2001)> _
        Public Overridable Sub Save() Implements IWshShortcut.Save
        End Sub
    End Class

    ''' <summary>
    ''' Follows the same pattern as WshShortcutClass with its own class ID; only FullName,
    ''' TargetPath, Load and Save exist, and each uses the same DispId as its counterpart there.
    ''' </summary>
    <ComImport(), ClassInterface(ClassInterfaceType.None), DefaultMember("FullName"), Guid("50E13488-6F1E-4450-96B0-873755403955")> _
    Public Class WshURLShortcutClass
        Implements IWshURLShortcut, WshURLShortcut

        <DispId(0)> _
        Public Overridable ReadOnly Property FullName() As <MarshalAs(UnmanagedType.BStr)> String Implements IWshURLShortcut.FullName
            <MethodImpl(MethodImplOptions.InternalCall), DispId(0)> _
            Get
            End Get
        End Property

        <DispId(1005)> _
        Public Overridable Property TargetPath() As <MarshalAs(UnmanagedType.BStr)> String Implements IWshURLShortcut.TargetPath
            <MethodImpl(MethodImplOptions.InternalCall), DispId(1005)> _
            Get
            End Get
            <MethodImpl(MethodImplOptions.InternalCall), DispId(1005)> _
            Set(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal value As String)
            End Set
        End Property

        <MethodImpl(MethodImplOptions.InternalCall), DispId(2000), TypeLibFunc(TypeLibFuncFlags.FHidden)> _
        Public Overridable Sub Load(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal PathLink As String) Implements IWshURLShortcut.Load
        End Sub

        <MethodImpl(MethodImplOptions.InternalCall), DispId(2001)> _
        Public Overridable Sub Save() Implements IWshURLShortcut.Save
        End Sub
    End Class
#End Region
#End Region
    ''' <summary>
    ''' Every value except Normal is a distinct power of two, so attributes combine with Or into one
    ''' number, while Normal is zero and means no bit is set.
    ''' </summary>
    Public Enum __MIDL___MIDL_itf_iwshom_0000_0000_0001
        Normal = 0
        [ReadOnly] = 1
        Hidden = 2
        System = 4
        Volume = 8
        Directory = 16
        Archive = 32
        [Alias] = 1024
        Compressed = 2048
    End Enum

    ''' <summary>
    ''' Values run from 0 to 5 in sequence with UnknownType as 0, so an unset field of this type
    ''' reads as UnknownType.
    ''' </summary>
    Public Enum __MIDL___MIDL_itf_iwshom_0000_0000_0002
        UnknownType = 0
        Removable = 1
        Fixed = 2
        Remote = 3
        CDRom = 4
        RamDisk = 5
    End Enum

    ''' <summary>
    ''' Numbered 0 to 2 by declaration order, so reordering the members changes the numbers they
    ''' carry.
    ''' </summary>
    Public Enum __MIDL___MIDL_itf_iwshom_0000_0000_0003
        WindowsFolder = 0
        SystemFolder = 1
        TemporaryFolder = 2
    End Enum

    Public Enum __MIDL___MIDL_itf_iwshom_0000_0000_0004
        StdIn = 0
        StdOut = 1
        StdErr = 2

    End Enum

    ''' <summary>
    ''' Has the same names and values as WshWindowStyle, including the gap at 5, but the two are
    ''' distinct types and need an explicit conversion between them.
    ''' </summary>
    Public Enum __MIDL___MIDL_itf_iwshom_0001_0008_0001
        WshHide = 0
        WshNormalFocus = 1
        WshMinimizedFocus = 2
        WshMaximizedFocus = 3
        WshNormalNoFocus = 4
        WshMinimizedNoFocus = 6
    End Enum

    ''' <summary>
    ''' WshRunning is 0, so a zero status reads as running rather than finished or failed.
    ''' </summary>
    Public Enum __MIDL___MIDL_itf_iwshom_0001_0017_0001
        WshRunning = 0
        WshFinished = 1
        WshFailed = 2
    End Enum


End Namespace
