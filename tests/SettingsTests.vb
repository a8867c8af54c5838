Imports Microsoft.Win32

''' <summary>The Settings dialog, opened from the tray menu.</summary>
Public Class SettingsTests
    Inherits ProgramTest

    ''' <summary>
    ''' The one frmSettings that the constructor opens from the tray menu; each test works on it
    ''' directly.
    ''' </summary>
    Private ReadOnly Settings As frmSettings

    ''' <summary>
    ''' This runs after ProgramTest's constructor has cleared the registry and started frmMain, so
    ''' these values are in place when the menu opens Settings and it loads them.
    ''' </summary>
    Public Sub New()
        Save("Opt-Command", "1")
        Save("Command Line", "+set name tester")
        Save("Alt-Yes-No", "0")
        Save("Alt-Location", "/games/alt.exe")
        Save("Ventrilo Path", "/games/Ventrilo.exe")
        Save("Maximize Shortcut", "Shift + Z")
        Save("Minimize Shortcut", "Ctrl + Z")
        Program.mnuSettings.PerformClick()
        ' Single fails the test unless exactly one Settings form is open.
        Settings = OpenForm(Of frmSettings)().Single()
    End Sub

    <Fact>
    Public Sub OpensOnceAndLoadsWhatIsSaved()
        ' A second click must bring back the same form rather than open another.
        Program.mnuSettings.PerformClick()
        Assert.Same(Settings, OpenForm(Of frmSettings)().Single())

        Assert.True(Settings.chkLaunchCommand.Checked)
        Assert.True(Settings.txtCommandLine.Enabled)
        Assert.Equal("+set name tester", Settings.txtCommandLine.Text)
        ' Alt-Yes-No "0" leaves the box clear, and the location field stays empty and disabled
        ' even though Alt-Location holds a path.
        Assert.False(Settings.chkAlternativeLaunch.Checked)
        Assert.False(Settings.txtAlternativeLocation.Enabled)
        Assert.Equal("", Settings.txtAlternativeLocation.Text)
        Assert.Equal("/games/Ventrilo.exe", Settings.txtVentriloPath.Text)
        Assert.Equal("Shift + Z", Settings.cboMaximize.Text)
        Assert.Equal("Ctrl + Z", Settings.cboMinimize.Text)
    End Sub

    <Fact>
    Public Sub CheckBoxesEnableAndFillOrClearTheirFields()
        ' Checking the box enables both the field and its label and fills in the saved location.
        ' Clearing the command box empties its field, and checking it again brings back the saved
        ' line.
        Settings.chkAlternativeLaunch.Checked = True
        Assert.True(Settings.txtAlternativeLocation.Enabled AndAlso Settings.lblAlternativeLocation.Enabled)
        Assert.Equal("/games/alt.exe", Settings.txtAlternativeLocation.Text)

        Settings.chkLaunchCommand.Checked = False
        Assert.False(Settings.txtCommandLine.Enabled OrElse Settings.lblCommand.Enabled)
        Assert.Equal("", Settings.txtCommandLine.Text)
        Settings.chkLaunchCommand.Checked = True
        Assert.Equal("+set name tester", Settings.txtCommandLine.Text)

        Settings.chkAlternativeLaunch.Checked = False
        Assert.False(Settings.txtAlternativeLocation.Enabled)
        Assert.Equal("", Settings.txtAlternativeLocation.Text)
    End Sub

    <Fact>
    Public Sub ApplySavesAndOkSavesAndCloses()
        Settings.chkAlternativeLaunch.Checked = True
        Settings.txtAlternativeLocation.Text = "/games/other.exe"
        Settings.chkLaunchCommand.Checked = False
        Settings.cboMaximize.Text = "Shift + M"
        ' Apply writes every field without closing. An unchecked command box saves "0" and an
        ' empty Command Line.
        Settings.ApplyButton.PerformClick()
        Assert.Equal("1", Saved("Alt-Yes-No"))
        Assert.Equal("/games/other.exe", Saved("Alt-Location"))
        Assert.Equal("0", Saved("Opt-Command"))
        Assert.Equal("", Saved("Command Line"))
        Assert.Equal("Shift + M", Saved("Maximize Shortcut"))
        Assert.False(Settings.IsDisposed)

        Settings.cboMinimize.Text = "Ctrl + M"
        ' Ok saves and then closes. Pump lets the close finish before IsDisposed is checked.
        Settings.OkButton.PerformClick()
        Pump(50)
        Assert.Equal("Ctrl + M", Saved("Minimize Shortcut"))
        Assert.True(Settings.IsDisposed)
    End Sub

    <Fact>
    Public Sub TheSameKeyForBothShortcutsIsRefused()
        ' Typing the other shortcut's key puts the saved one back.
        Settings.cboMaximize.Text = "Ctrl + Z"
        Assert.Equal("Shift + Z", Settings.cboMaximize.Text)

        ' Where both are the same (here both empty, as before anything is saved), Ok refuses with a
        ' message, saves neither and stays open.
        Registry.LocalMachine.OpenSubKey(Options, True).DeleteValue("Maximize Shortcut")
        ' Both saved values are removed first, so the checks below can tell that Ok wrote neither.
        Registry.LocalMachine.OpenSubKey(Options, True).DeleteValue("Minimize Shortcut")
        Settings.cboMaximize.Text = ""
        Settings.cboMinimize.Text = ""
        ' Dialogs cancels each box as it appears and returns its caption, so a list with a single
        ' caption means the refusal showed exactly one box.
        Dim Boxes As List(Of String) = Dialogs(Sub() Settings.OkButton.PerformClick())
        Assert.Equal({"Duplicated Shortcut Key"}, Boxes)
        Assert.Null(Saved("Maximize Shortcut"))
        Assert.Null(Saved("Minimize Shortcut"))
        Assert.False(Settings.IsDisposed)
    End Sub

    <Fact>
    Public Sub ASaveThatTheRegistryRefusesIsReportedAndOkStaysOpen()
        ' A file where the key's folder would be refuses the key, as HKEY_LOCAL_MACHINE does
        ' without administrator rights.
        ClearRegistry()
        ' ClearRegistry has removed the key's folder under MONO_REGISTRY_PATH, which Helpers set
        ' for this run, so a plain file can take its place.
        Dim Blocker As String = IO.Path.Combine(Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH"), "LocalMachine", "software", "sof2 minimizer")
        IO.File.WriteAllText(Blocker, "")
        Try
            ' Apply and Ok each report the failure with one box, and Ok then leaves the form open.
            Assert.Equal({"SOF2 Minimizer - Settings Not Saved"}, Dialogs(Sub() Settings.ApplyButton.PerformClick()))
            Assert.Equal({"SOF2 Minimizer - Settings Not Saved"}, Dialogs(Sub() Settings.OkButton.PerformClick()))
            Assert.False(Settings.IsDisposed)
        Finally
            ' The file is removed even when an assertion fails, so the registry folder can be
            ' written again.
            IO.File.Delete(Blocker)
        End Try
    End Sub

    <Fact>
    Public Sub CancelledBrowsingLeavesThePathsAsTheyWere()
        ' The dialog still holds the name picked with the other "..." button.
        Settings.chkAlternativeLaunch.Checked = True
        ' This name looks as if the other button had picked it. Dialogs cancels the file dialog,
        ' and the text must then keep the saved value, not this name.
        Settings.OpenFileDialog.FileName = "/games/picked.exe"
        Dialogs(Sub() Settings.DialogButton.PerformClick())
        Assert.Equal("/games/alt.exe", Settings.txtAlternativeLocation.Text)
        ' The Ventrilo browse button, cancelled the same way, must also leave its path unchanged.
        Dialogs(Sub() Settings.DialogButton2.PerformClick())
        Assert.Equal("/games/Ventrilo.exe", Settings.txtVentriloPath.Text)
    End Sub

    <Fact>
    Public Sub CancelClosesWithoutSaving()
        Settings.chkLaunchCommand.Checked = False
        Settings.cboMaximize.Text = "Shift + M"
        ' Cancel comes after two changes, and both values must still read as the constructor saved
        ' them.
        Settings.CancelButton.PerformClick()
        Pump(50)
        Assert.True(Settings.IsDisposed)
        Assert.Equal("1", Saved("Opt-Command"))
        Assert.Equal("Shift + Z", Saved("Maximize Shortcut"))
    End Sub
End Class
