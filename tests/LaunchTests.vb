Imports Microsoft.Win32

''' <summary>Launch SOF 2 and Launch Ventrilo from the tray menu, with the program stand-in.</summary>
Public Class LaunchTests
    Inherits ProgramTest

    ''' <summary>
    ''' Each row picks the game or the alternative program, with or without the saved command line.
    ''' The file name and arguments expected follow from the two flags: Alt-Yes-No "1" with
    ''' Opt-Command "0" expects alt.exe started with no arguments.
    ''' </summary>
    <Theory>
    <InlineData("0", "0", "SoF2MP.exe", "")>
    <InlineData("0", "1", "SoF2MP.exe", "+set name tester")>
    <InlineData("1", "0", "alt.exe", "")>
    <InlineData("1", "1", "alt.exe", "+set name tester")>
    Public Sub LaunchSOFStartsTheGameOrTheAlternativeInItsFolder(ByVal Alternative As String, ByVal WithCommand As String, ByVal FileName As String, ByVal Arguments As String)
        Dim Folder As String = StandIn(FileName)
        ' InstallPath and Alt-Location both point into the one fresh folder that Started watches,
        ' so a launch is seen whichever path the click takes.
        Registry.LocalMachine.CreateSubKey(Game).SetValue("InstallPath", Folder)
        Save("Alt-Yes-No", Alternative)
        Save("Alt-Location", IO.Path.Combine(Folder, FileName))
        Save("Opt-Command", WithCommand)
        Save("Command Line", "+set name tester")

        Program.mnuLaunchSOF.PerformClick()
        ' Started gives "arguments | working folder" for each process begun from the folder. One
        ' entry with the folder after the bar shows exactly one launch, run in its own folder.
        Assert.Equal({Arguments & " | " & Folder}, Started(Folder, 10000))
    End Sub

    <Fact>
    Public Sub LaunchVentriloStartsItInItsFolder()
        Dim Folder As String = StandIn("Ventrilo.exe")
        Save("Ventrilo Path", IO.Path.Combine(Folder, "Ventrilo.exe"))

        Program.mnuLaunchVentrilo.PerformClick()
        ' Ventrilo gets no arguments, so its entry is just the separator and the folder.
        Assert.Equal({" | " & Folder}, Started(Folder, 10000))
    End Sub

    <Fact>
    Public Sub OtherSavedValuesStartNothing()
        Dim Folder As String = StandIn("SoF2MP.exe")
        Registry.LocalMachine.CreateSubKey(Game).SetValue("InstallPath", Folder)
        Save("Alt-Location", IO.Path.Combine(Folder, "SoF2MP.exe"))
        ' Flag values other than "0" and "1", and an empty Alt-Yes-No, each get one click.
        For Each Values As String() In {({"2", "0"}), ({"0", "2"}), ({"1", "2"}), ({"", "1"})}
            Save("Alt-Yes-No", Values(0))
            Save("Opt-Command", Values(1))
            Program.mnuLaunchSOF.PerformClick()
        Next
        ' Three seconds with no process found means none of the four clicks started anything.
        Assert.Empty(Started(Folder, 3000))

        ' With no Ventrilo Path saved, the Ventrilo item shows exactly one box with this caption.
        Assert.Equal({"SOF2 Minimizer - Missing Path"}, Dialogs(Sub() Program.mnuLaunchVentrilo.PerformClick()))
    End Sub
End Class
