Imports Microsoft.Win32

''' <summary>clsRegistry's deletes, on the key that holds the settings.</summary>
Public Class RegistryTests
    <Fact>
    Public Sub DeleteValueAndDeleteKeyActOnTheNamedKey()
        ' This class does not inherit ProgramTest, so it empties the registry itself before Save
        ' creates the Options key.
        ClearRegistry()
        Save("Command Line", "+set name tester")
        Dim RegEdit As New clsRegistry
        Assert.True(RegEdit.DeleteValue(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, Options, "Command Line"))
        Assert.Null(Saved("Command Line"))
        ' OpenSubKey returning Nothing shows the whole Options key is gone, not just its values.
        Assert.True(RegEdit.DeleteKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, Options))
        Assert.Null(Registry.LocalMachine.OpenSubKey(Options))
    End Sub
End Class
