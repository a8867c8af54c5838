''' <summary>The start, the tray menu, About and Exit.</summary>
Public Class StartTests
    Inherits ProgramTest

    ''' <summary>Draws the item as the menu does and counts its dark pixels right of x = 120.</summary>
    Private Shared Function ShortcutInk(ByVal Item As MenuItem) As Integer
        ' The bitmap is the 220 by 22 rectangle that the item is drawn into. Only columns 120 to
        ' 219 are counted, at most 100 × 22 = 2200 pixels.
        Using Picture As New Bitmap(220, 22), Canvas As Graphics = Graphics.FromImage(Picture)
            Raise(Item, "OnDrawItem", New DrawItemEventArgs(Canvas, SystemFonts.MenuFont, New Rectangle(0, 0, 220, 22), Item.Index, DrawItemState.None))
            Dim Ink As Integer = 0
            For X As Integer = 120 To 219
                For Y As Integer = 0 To 21
                    ' Each pixel below 0.3 brightness adds one to the count.
                    If Picture.GetPixel(X, Y).GetBrightness() < 0.3 Then Ink += 1
                Next
            Next
            Return Ink
        End Using
    End Function

    <Fact>
    Public Sub StartShowsTheTrayIconWithItsOwnerDrawnMenu()
        ' This is saved before any drawing, so the Maximize item has a shortcut to show.
        Save("Maximize Shortcut", "Shift + Z")
        Dim Menu As ContextMenu = Program.SystemTrayIcon.ContextMenu
        Assert.Same(Program.TrayContextMenu, Menu)
        Assert.True(Program.SystemTrayIcon.Visible)
        ' Eleven items, counting separators. Raise calls each item's OnMeasureItem as the menu
        ' would.
        Assert.Equal(11, Menu.MenuItems.Count)

        For Each Item As MenuItem In Menu.MenuItems
            Assert.True(Item.OwnerDraw)
            Using Picture As New Bitmap(1, 1), Canvas As Graphics = Graphics.FromImage(Picture)
                Dim Measure As New MeasureItemEventArgs(Canvas, Item.Index, 0)
                Raise(Item, "OnMeasureItem", Measure)
                If Item.Text = "-" Then
                    ' Separators ("-") measure 9 pixels high. Every other item must be at least 22
                    ' high and over 100 wide.
                    Assert.Equal(9, Measure.ItemHeight)
                Else
                    Assert.True(Measure.ItemHeight >= 22 AndAlso Measure.ItemWidth > 100)
                End If
            End Using
        Next

        ' The saved shortcut beside Maximize, Alt+F4 beside Exit, nothing beside Launch SOF 2.
        Assert.True(ShortcutInk(Program.mnuMaximize) > 20)
        Assert.True(ShortcutInk(Program.mnuExit) > 20)
        Assert.Equal(0, ShortcutInk(Program.mnuLaunchSOF))
        ' Emptying the saved shortcut leaves nothing beside Maximize on the next draw, so the
        ' shortcut is read when the item is drawn, not kept from the start.
        Save("Maximize Shortcut", "")
        Assert.Equal(0, ShortcutInk(Program.mnuMaximize))
    End Sub

    <Fact>
    Public Sub AboutOpensOnceAndOkClosesIt()
        Program.mnuAbout.PerformClick()
        Dim About As frmAbout = OpenForm(Of frmAbout)().Single()
        Assert.True(About.Visible)

        ' A second click must bring back the same About form.
        Program.mnuAbout.PerformClick()
        Assert.Same(About, OpenForm(Of frmAbout)().Single())

        About.OkButton.PerformClick()
        ' Pump lets the close be handled before checking that the form is disposed and gone from
        ' OpenForms.
        Pump(50)
        Assert.True(About.IsDisposed)
        Assert.Empty(OpenForm(Of frmAbout)())
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgramAndItsTrayIconEvenDuringTheHotkeyTick()
        Dim IconGone As Boolean = False
        ' frmMain runs its own message loop on a separate thread, so the test can wait for it with
        ' Join. The thread is a background thread, so a loop that never ends does not keep the
        ' test run alive.
        Dim Running As New Threading.Thread(
            Sub()
                Dim Main As New frmMain
                AddHandler Main.SystemTrayIcon.Disposed, Sub() IconGone = True
                ' Exit is clicked while the hotkey timer's tick runs, as it often is.
                Dim Click As New Timer With {.Interval = 300, .Enabled = True}
                AddHandler Click.Tick, Sub()
                                           Click.Stop()
                                           ' Exit is queued with BeginInvoke before KeyCheck's
                                           ' tick is raised by hand. The click therefore arrives
                                           ' during that tick's handler or right after it.
                                           Main.BeginInvoke(New MethodInvoker(AddressOf Main.mnuExit.PerformClick))
                                           Raise(Main.KeyCheck, "OnTick", EventArgs.Empty)
                                       End Sub
                Application.Run(Main)
            End Sub) With {.IsBackground = True}
        Running.Start()
        ' Join returning within ten seconds shows Application.Run ended. IconGone shows the tray
        ' icon was disposed.
        Assert.True(Running.Join(10000))
        Assert.True(IconGone)
    End Sub
End Class
