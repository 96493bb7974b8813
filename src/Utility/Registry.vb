' Reads, writes and copies registry data from path strings that begin with a root name such as
' "HKCU" or "HKEY_LOCAL_MACHINE". GetRegistryKey and SetValue_REG_NONE parse paths the same way.
' The root picks a hive, the text after the first backslash is the subkey, and an unknown root
' leaves the whole string as a subkey of the current user. The string CopyTree overloads open
' their paths through GetRegistryKey and then recurse through the key-based overload, which hands
' REG_NONE values to SetValue_REG_NONE.
Imports Microsoft.VisualBasic
Imports System
Imports System.Runtime.InteropServices
Namespace Utility
Public Class Registry
  ' Standard registry keys
  Const HKEY_CURRENT_USER As Int32 = &H80000001

  Const ERROR_SUCCESS As UInt32 = 0
  ''' <summary>
  ''' Type code that SetValue_REG_NONE writes: a named value with no type and no data.
  ''' </summary>
  Const REG_NONE As Int32 = 0 ' No value type
  ' advapi.dll
  Private Declare Function RegOpenKey Lib "advapi32.dll" Alias "RegOpenKeyA" (ByVal hKey As IntPtr, ByVal lpSubKey As String, ByRef phkResult As IntPtr) As Int32
  Private Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As IntPtr) As Int32

  Private Declare Function RegSetValueEx Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As IntPtr, ByVal lpValueName As String, ByVal Reserved As Int32, ByVal dwType As Int32, ByVal lpData As String, ByVal cbData As Int32) As Int32

  ' Ecrit une valeur de type REG_NONE
  Public Shared Sub SetValue_REG_NONE(ByVal sFullKey As String, ByVal ValueName As String)
    ' Writes through the native API. For "HKLM\Software\App" the root becomes &H80000002 and the
    ' subkey "Software\App". If the key cannot be opened, nothing is written and no error is
    ' raised.
    Dim hKey As IntPtr = IntPtr.Zero
    Dim bOK As Boolean = True
    Dim hMainKey As Integer
    If sFullKey.StartsWith("HKEY_CURRENT_USER") OrElse sFullKey.StartsWith("HKCU") Then
      hMainKey = HKEY_CURRENT_USER
    ElseIf sFullKey.StartsWith("HKEY_LOCAL_MACHINE") OrElse sFullKey.StartsWith("HKLM") Then
      hMainKey = &H80000002
    ElseIf sFullKey.StartsWith("HKEY_CLASSES_ROOT") OrElse sFullKey.StartsWith("HKCR") Then
      hMainKey = &H80000000
    ElseIf sFullKey.StartsWith("HKEY_USERS") OrElse sFullKey.StartsWith("HKU") Then
      hMainKey = &H80000003
    ElseIf sFullKey.StartsWith("HKEY_CURRENT_CONFIG") OrElse sFullKey.StartsWith("HKCC") Then
      hMainKey = &H80000005
    Else
      bOK = False
      hMainKey = HKEY_CURRENT_USER
    End If
    Dim strKey As String
    ' Only a recognized root is stripped: everything up to and including the first backslash is
    ' dropped.
    If bOK Then
      strKey = sFullKey.Substring(sFullKey.IndexOf("\") + 1)
    Else
      strKey = sFullKey
    End If
    Dim Ret As Integer
    ' A root key handle is sign-extended to the pointer size, as Windows defines it.
    Ret = RegOpenKey(New IntPtr(hMainKey), strKey, hKey)
    If Ret = ERROR_SUCCESS Then
      ' Passes no data and a size of 0, so the value exists with type REG_NONE and an empty body;
      ' the return code is ignored.
      Call RegSetValueEx(hKey, ValueName, 0, REG_NONE, Nothing, 0)
      ' Only the handle opened here is closed; the predefined root handle is left alone.
      Call RegCloseKey(hKey)
    End If
  End Sub
  ' Copy all values (recursive)
  Public Shared Sub CopyTree(ByVal keySource As Microsoft.Win32.RegistryKey, _
        ByVal keyDestination As Microsoft.Win32.RegistryKey)
    ' Copies depth-first: every value of the source key, then each subkey recreated and recursed
    ' into. The destination must be writable. Neither argument is closed here, only the child
    ' handles this method opens.
    Dim vname As String ' Value Name
    Dim v As Object ' Value
    Dim vtype As Microsoft.Win32.RegistryValueKind ' Value kind
    ' Copy all values in keySource
    For Each vname In keySource.GetValueNames()
      v = keySource.GetValue(vname)
      vtype = keySource.GetValueKind(vname)
      ' A value of kind Unknown with no data is treated as REG_NONE and rewritten by name through
      ' SetValue_REG_NONE. That method reparses keyDestination.Name, a full path such as
      ' "HKEY_CURRENT_USER\Software\App".
      If vtype = Microsoft.Win32.RegistryValueKind.Unknown AndAlso v Is Nothing Then
        ' REG_NONE
        SetValue_REG_NONE(keyDestination.Name, vname)
      Else
        ' Other values are written with the kind read from the source, so their type is kept.
        keyDestination.SetValue(vname, v, vtype)
      End If
    Next
    ' Create all subkey in keySource and call CopyTree
    Dim keySubSource As Microsoft.Win32.RegistryKey
    Dim keySubDestination As Microsoft.Win32.RegistryKey
    Dim sSubKey As String ' Value Name
    For Each sSubKey In keySource.GetSubKeyNames()
      keySubSource = keySource.OpenSubKey(sSubKey)
      ' CreateSubKey opens the subkey if it already exists, so copying onto an existing tree
      ' merges into it and overwrites values of the same name.
      keySubDestination = keyDestination.CreateSubKey(sSubKey)
      CopyTree(keySubSource, keySubDestination)
      ' Each child pair is closed once its whole subtree is copied, so only one pair per depth
      ' level is open at a time.
      keySubSource.Close()
      keySubDestination.Close()
    Next
  End Sub
  ' Copy all values (recursive). Overload
  Public Shared Sub CopyTree(ByVal sKeySource As String, ByVal sKeyDestination As String)
    ' Source is opened read-only and destination writable; both are closed in Finally even if the
    ' copy throws.
    Dim keySource As Microsoft.Win32.RegistryKey
    keySource = GetRegistryKey(sKeySource)
    Dim keyDestination As Microsoft.Win32.RegistryKey
    keyDestination = GetRegistryKey(sKeyDestination, True)
    Try
      CopyTree(keySource, keyDestination)
    Finally
      keySource.Close()
      keyDestination.Close()
    End Try
  End Sub
  ''' <summary>
  ''' The caller keeps ownership of KeyDestination; only the key opened from sKeySource is closed.
  ''' </summary>
  Public Shared Sub CopyTree(ByVal sKeySource As String, ByVal KeyDestination As Microsoft.Win32.RegistryKey)
    Dim keySource As Microsoft.Win32.RegistryKey
    keySource = GetRegistryKey(sKeySource)
    Try
      CopyTree(keySource, KeyDestination)
    Finally
      keySource.Close()
    End Try
  End Sub
  ''' <summary>
  ''' The caller keeps ownership of KeySource; only the writable key opened from sKeyDestination is
  ''' closed.
  ''' </summary>
  Public Shared Sub CopyTree(ByVal KeySource As Microsoft.Win32.RegistryKey, ByVal sKeyDestination As String)
    Dim keyDestination As Microsoft.Win32.RegistryKey
    keyDestination = GetRegistryKey(sKeyDestination, True)
    Try
      CopyTree(KeySource, keyDestination)
    Finally
      keyDestination.Close()
    End Try
  End Sub
  ' Retourne toujours une valeur string
  Public Shared Function NvlGetValue(ByVal key As Microsoft.Win32.RegistryKey, ByVal name As String) As String
    ' Returns "" when the key has no values, the name is absent or reading throws; otherwise the
    ' value's ToString, so a DWORD 5 becomes "5".
    Dim ret As String = ""
    Dim v As Object
    If key.ValueCount > 0 Then
      Try
        v = key.GetValue(name)
        If v IsNot Nothing Then
          ret = v.ToString()
        End If
      Catch ex As Exception
      End Try
    End If
    Return ret
  End Function
  ''' <summary>
  ''' Uses the same root parsing as SetValue_REG_NONE, so "HKCU\Software\App" opens Software\App
  ''' under CurrentUser. OpenSubKey returns Nothing when the subkey does not exist; writable decides
  ''' whether values can be set through the returned key.
  ''' </summary>
  Public Shared Function GetRegistryKey(ByVal sSubKey As String, Optional ByVal writable As Boolean = False) As Microsoft.Win32.RegistryKey
    Dim ret As Microsoft.Win32.RegistryKey = Nothing
    Dim bOK As Boolean = True
    If sSubKey.StartsWith("HKEY_CURRENT_USER") OrElse sSubKey.StartsWith("HKCU") Then
      ret = My.Computer.Registry.CurrentUser
    ElseIf sSubKey.StartsWith("HKEY_LOCAL_MACHINE") OrElse sSubKey.StartsWith("HKLM") Then
      ret = My.Computer.Registry.LocalMachine
    ElseIf sSubKey.StartsWith("HKEY_CLASSES_ROOT") OrElse sSubKey.StartsWith("HKCR") Then
      ret = My.Computer.Registry.ClassesRoot
    ElseIf sSubKey.StartsWith("HKEY_USERS") OrElse sSubKey.StartsWith("HKU") Then
      ret = My.Computer.Registry.Users
    ElseIf sSubKey.StartsWith("HKEY_CURRENT_CONFIG") OrElse sSubKey.StartsWith("HKCC") Then
      ret = My.Computer.Registry.CurrentConfig
    Else
      bOK = False
      ret = My.Computer.Registry.CurrentUser
    End If
    If bOK Then
      sSubKey = sSubKey.Substring(sSubKey.IndexOf("\") + 1)
    End If
    Return ret.OpenSubKey(sSubKey, writable)
  End Function
End Class
End Namespace
