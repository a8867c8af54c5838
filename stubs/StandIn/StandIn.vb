''' <summary>
''' Stand-in for the programs that the tray menu launches: Ventrilo (Ventrilo.exe, window title
''' "Ventrilo") and the game (the same program as SoF2MP.exe, window title "SoF2 MP"). It shows and
''' prints the arguments and the working folder that it was started with. Started with /install, it
''' writes its own folder as the game's InstallPath, as the game's installer does.
''' </summary>
Module StandIn

    Sub Main(ByVal Args() As String)
        Dim Folder As String = IO.Path.GetDirectoryName(Application.ExecutablePath)
        If Args.Length = 1 AndAlso Args(0) = "/install" Then
            Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Activision\Soldier of Fortune II - Double Helix").SetValue("InstallPath", Folder)
            Return
        End If

        Dim Report As String = "Arguments: " & Join(Args, " ") & vbNewLine & "Working folder: " & Environment.CurrentDirectory
        Console.WriteLine(Report)
        Dim Window As New Form
        ' The game is started as InstallPath & "\SoF2MP.exe", so its path may end in a backslash part.
        Window.Text = If(Application.ExecutablePath.EndsWith("SoF2MP.exe"), "SoF2 MP", "Ventrilo")
        Window.Controls.Add(New Label With {.Text = Report, .Dock = DockStyle.Fill})
        Application.Run(Window)
    End Sub
End Module
