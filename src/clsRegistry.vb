' Wraps the Microsoft.Win32 Registry roots so a caller names a hive with the RegistryRoots enum
' plus a subkey path, then reads a value, creates a key, writes a string value or deletes a key or
' value. Each method maps the enum to the matching Registry root in a Select Case and does one
' operation. Errors jump through On Error GoTo to a shared label that turns them into a failure
' result: Nothing from ViewKey, False from the others. CreateValue only opens an existing key, so
' CreateKey must run first for a new path.
Imports Microsoft.Win32
Public Class clsRegistry
    ''' <summary>
    ''' Holds the key most recently opened by ViewKey, CreateValue or DeleteValue; each call
    ''' overwrites it.
    ''' </summary>
    Dim RegKey As RegistryKey
    Public RegUserName As String
    Public RegCompanyName As String
    Public RegSerial As String

    ''' <summary>
    ''' These members are matched only through the methods' Select Case blocks; a number outside the
    ''' enum matches no case and ends in the failure result.
    ''' </summary>
    Enum RegistryRoots
        HKEY_CLASSES_ROOT
        HKEY_CURRENT_CONFIG
        HKEY_CURRENT_USER
        HKEY_DYNDATA
        HKEY_LOCAL_MACHINE
        HKEY_PERFORMANCE_DATA
        HKEY_USERS
    End Enum
    ''' <summary>
    ''' Returns the named value converted to String. If the subkey is absent, OpenSubKey gives
    ''' Nothing and the GetValue call raises an error, so control jumps to ErrorHandle. For example,
    ''' ViewKey(HKEY_CURRENT_USER, "Software\X", "Name") with no "Software\X" key returns Nothing
    ''' rather than throwing.
    ''' </summary>
    Function ViewKey(ByVal lngRoot As RegistryRoots, ByVal SubKey As String, ByVal KeyValueName As String) As String
        On Error GoTo ErrorHandle

        ' OpenSubKey is called with one argument, so keys are opened read-only, which is enough
        ' for GetValue.
        Select Case lngRoot
            Case RegistryRoots.HKEY_CLASSES_ROOT
                RegKey = Registry.ClassesRoot.OpenSubKey(SubKey)
                Return RegKey.GetValue(KeyValueName)
            Case RegistryRoots.HKEY_CURRENT_CONFIG
                RegKey = Registry.CurrentConfig.OpenSubKey(SubKey)
                Return RegKey.GetValue(KeyValueName)
            Case RegistryRoots.HKEY_CURRENT_USER
                RegKey = Registry.CurrentUser.OpenSubKey(SubKey)
                Return RegKey.GetValue(KeyValueName)
            Case RegistryRoots.HKEY_DYNDATA
                RegKey = Registry.DynData.OpenSubKey(SubKey)
                Return RegKey.GetValue(KeyValueName)
            Case RegistryRoots.HKEY_LOCAL_MACHINE
                RegKey = Registry.LocalMachine.OpenSubKey(SubKey)
                Return RegKey.GetValue(KeyValueName)
            Case RegistryRoots.HKEY_PERFORMANCE_DATA
                RegKey = Registry.PerformanceData.OpenSubKey(SubKey)
                Return RegKey.GetValue(KeyValueName)
            Case RegistryRoots.HKEY_USERS
                RegKey = Registry.Users.OpenSubKey(SubKey)
                Return RegKey.GetValue(KeyValueName)
        End Select
' Reached both after an error and when no case matched; with no Return here, the String default
' Nothing is returned.
ErrorHandle:
    End Function
    ''' <summary>
    ''' CreateSubKey opens the key if it already exists and creates missing intermediate keys in a
    ''' path such as "A\B\C", so True comes back for new and existing keys alike; False only when
    ''' the call raises an error.
    ''' </summary>
    Function CreateKey(ByVal lngRoot As RegistryRoots, ByVal SubKey As String) As Boolean
        On Error GoTo ErrorHandle
        Select Case lngRoot
            Case RegistryRoots.HKEY_CLASSES_ROOT
                Registry.ClassesRoot.CreateSubKey(SubKey)
                Return True
            Case RegistryRoots.HKEY_CURRENT_CONFIG
                Registry.CurrentConfig.CreateSubKey(SubKey)
                Return True
            Case RegistryRoots.HKEY_CURRENT_USER
                Registry.CurrentUser.CreateSubKey(SubKey)
                Return True
            Case RegistryRoots.HKEY_DYNDATA
                Registry.DynData.CreateSubKey(SubKey)
                Return True
            Case RegistryRoots.HKEY_LOCAL_MACHINE
                Registry.LocalMachine.CreateSubKey(SubKey)
                Return True
            Case RegistryRoots.HKEY_PERFORMANCE_DATA
                Registry.PerformanceData.CreateSubKey(SubKey)
                Return True
            Case RegistryRoots.HKEY_USERS
                Registry.Users.CreateSubKey(SubKey)
                Return True
        End Select
ErrorHandle:
        ' The same label catches an unmatched root value, so that case also returns False.
        Return False
    End Function
    ''' <summary>
    ''' Opens the key writable (second argument True). If the key does not exist, OpenSubKey returns
    ''' Nothing and SetValue raises an error, giving False. KeyValue is stored as a string and
    ''' replaces any value already under that name.
    ''' </summary>
    Function CreateValue(ByVal lngRoot As RegistryRoots, ByVal SubKey As String, ByVal KeyValueName As String, ByVal KeyValue As String) As Boolean
        On Error GoTo ErrorHandle

        Select Case lngRoot
            Case RegistryRoots.HKEY_CLASSES_ROOT
                RegKey = Registry.ClassesRoot.OpenSubKey(SubKey, True)
                RegKey.SetValue(KeyValueName, KeyValue)
                Return True
            Case RegistryRoots.HKEY_CURRENT_CONFIG
                RegKey = Registry.CurrentConfig.OpenSubKey(SubKey, True)
                RegKey.SetValue(KeyValueName, KeyValue)
                Return True
            Case RegistryRoots.HKEY_CURRENT_USER
                RegKey = Registry.CurrentUser.OpenSubKey(SubKey, True)
                RegKey.SetValue(KeyValueName, KeyValue)
                Return True
            Case RegistryRoots.HKEY_DYNDATA
                RegKey = Registry.DynData.OpenSubKey(SubKey, True)
                RegKey.SetValue(KeyValueName, KeyValue)
                Return True
            Case RegistryRoots.HKEY_LOCAL_MACHINE
                RegKey = Registry.LocalMachine.OpenSubKey(SubKey, True)
                RegKey.SetValue(KeyValueName, KeyValue)
                Return True
            Case RegistryRoots.HKEY_PERFORMANCE_DATA
                RegKey = Registry.PerformanceData.OpenSubKey(SubKey, True)
                RegKey.SetValue(KeyValueName, KeyValue)
                Return True
            Case RegistryRoots.HKEY_USERS
                RegKey = Registry.Users.OpenSubKey(SubKey, True)
                RegKey.SetValue(KeyValueName, KeyValue)
                Return True
        End Select
ErrorHandle:
        Return False
    End Function
    ''' <summary>
    ''' DeleteSubKey with True raises an error when the key is missing, so deleting an absent key
    ''' returns False. A key that still has subkeys also cannot be removed this way and gives False.
    ''' </summary>
    Function DeleteKey(ByVal lngRoot As RegistryRoots, ByVal SubKey As String) As Boolean
        On Error GoTo ErrorHandle

        Select Case lngRoot
            Case RegistryRoots.HKEY_CLASSES_ROOT
                Registry.ClassesRoot.DeleteSubKey(SubKey, True)
                Return True
            Case RegistryRoots.HKEY_CURRENT_CONFIG
                Registry.CurrentConfig.DeleteSubKey(SubKey, True)
                Return True
            Case RegistryRoots.HKEY_CURRENT_USER
                Registry.CurrentUser.DeleteSubKey(SubKey, True)
                Return True
            Case RegistryRoots.HKEY_DYNDATA
                Registry.DynData.DeleteSubKey(SubKey, True)
                Return True
            Case RegistryRoots.HKEY_LOCAL_MACHINE
                Registry.LocalMachine.DeleteSubKey(SubKey, True)
                Return True
            Case RegistryRoots.HKEY_PERFORMANCE_DATA
                Registry.PerformanceData.DeleteSubKey(SubKey, True)
                Return True
            Case RegistryRoots.HKEY_USERS
                Registry.Users.DeleteSubKey(SubKey, True)
                Return True
        End Select
ErrorHandle:
        Return False
    End Function
    ''' <summary>
    ''' Opens the key writable, then deletes the value with throwOnMissingValue set to True, so an
    ''' absent key and an absent value name both return False.
    ''' </summary>
    Function DeleteValue(ByVal lngRoot As RegistryRoots, ByVal SubKey As String, ByVal KeyValueName As String) As Boolean
        On Error GoTo ErrorHandle

        Select Case lngRoot
            Case RegistryRoots.HKEY_CLASSES_ROOT
                RegKey = Registry.ClassesRoot.OpenSubKey(SubKey, True)
                RegKey.DeleteValue(KeyValueName, True)
                Return True
            Case RegistryRoots.HKEY_CURRENT_CONFIG
                RegKey = Registry.CurrentConfig.OpenSubKey(SubKey, True)
                RegKey.DeleteValue(KeyValueName, True)
                Return True
            Case RegistryRoots.HKEY_CURRENT_USER
                RegKey = Registry.CurrentUser.OpenSubKey(SubKey, True)
                RegKey.DeleteValue(KeyValueName, True)
                Return True
            Case RegistryRoots.HKEY_DYNDATA
                RegKey = Registry.DynData.OpenSubKey(SubKey, True)
                RegKey.DeleteValue(KeyValueName, True)
                Return True
            Case RegistryRoots.HKEY_LOCAL_MACHINE
                RegKey = Registry.LocalMachine.OpenSubKey(SubKey, True)
                RegKey.DeleteValue(KeyValueName, True)
                Return True
            Case RegistryRoots.HKEY_PERFORMANCE_DATA
                RegKey = Registry.PerformanceData.OpenSubKey(SubKey, True)
                RegKey.DeleteValue(KeyValueName, True)
                Return True
            Case RegistryRoots.HKEY_USERS
                RegKey = Registry.Users.OpenSubKey(SubKey, True)
                RegKey.DeleteValue(KeyValueName, True)
                Return True
        End Select
ErrorHandle:
        Return False
    End Function
End Class
