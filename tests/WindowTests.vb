''' <summary>Maximize and Minimize from the tray menu, and the hotkeys.</summary>
Public Class WindowTests
    Inherits ProgramTest

    <Fact>
    Public Sub MenuMaximizesAndMinimizesTheVentriloWindowOnly()
        ' Both windows belong to this process, and only the one whose title holds Ventrilo may
        ' change.
        OpenWindow("Ventrilo - Server")
        OpenWindow("Other")
        Dim Other As String = WindowInfo("Other")

        Program.mnuMaximize.PerformClick()
        ' IsFullScreen passes when xwininfo reports the window viewable at the primary screen's
        ' width and height.
        Assert.True(IsFullScreen("Ventrilo - Server"))

        Program.mnuMinimize.PerformClick()
        ' Under X a minimized window shows as unmapped. The other window's xwininfo report must
        ' stay exactly as it was.
        Assert.Contains("IsUnMapped", WindowInfo("Ventrilo - Server"))
        Assert.Equal(Other, WindowInfo("Other"))
    End Sub

    <Fact>
    Public Sub FindWindowByNameGivesTheWholeTitle()
        OpenWindow("Ventrilo - Server")
        ' The search is given only part of the title, in lower case, and must return the whole
        ' title.
        Assert.Equal("Ventrilo - Server", New clsWindowControl().FindWindowByName("ventrilo"))
    End Sub

    <Fact>
    Public Sub HotkeysMinimizeAndMaximizeTheGameWindow()
        Save("Minimize Shortcut", "Ctrl + Z")
        Save("Maximize Shortcut", "Shift + Z")
        OpenWindow("SoF2 MP")

        ' Each Pump of 300 ms lets the hotkey timer see the held keys. Holding z alone, then ctrl
        ' alone, must leave the window unmapped, so the two keys are needed together.
        HoldKeys("ctrl+z", Sub() Pump(300))
        Assert.Contains("IsUnMapped", WindowInfo("SoF2 MP"))
        HoldKeys("z", Sub() Pump(300))
        HoldKeys("ctrl", Sub() Pump(300))
        Assert.Contains("IsUnMapped", WindowInfo("SoF2 MP"))

        ' Shift+Z, the saved Maximize shortcut, brings the game window back at full-screen size.
        HoldKeys("shift+z", Sub() Pump(300))
        Assert.True(IsFullScreen("SoF2 MP"))
    End Sub

    <Fact>
    Public Sub FindKeyNeedsTheSavedModifierAndLetterBothHeld()
        ' With nothing saved, FindKey gives False.
        Assert.False(clsCheckKeyPress.FindKey("Minimize"))
        Save("Minimize Shortcut", "Ctrl + Q")
        Save("Maximize Shortcut", "Shift + Q")

        Dim Held As New Dictionary(Of String, Boolean())
        For Each Keys As String In {"ctrl+q", "shift+q", "q", "ctrl", "shift", "ctrl+w"}
            ' Both shortcuts are read while the keys are still held. Ctrl+W shows that the letter
            ' must match too, not just the modifier.
            HoldKeys(Keys, Sub() Held(Keys) = {clsCheckKeyPress.FindKey("Minimize"), clsCheckKeyPress.FindKey("Maximize")})
        Next
        Assert.Equal({True, False}, Held("ctrl+q"))
        Assert.Equal({False, True}, Held("shift+q"))
        Assert.Equal({False, False}, Held("q"))
        Assert.Equal({False, False}, Held("ctrl"))
        Assert.Equal({False, False}, Held("shift"))
        Assert.Equal({False, False}, Held("ctrl+w"))
    End Sub
End Class
