' Keeps a hidden form whose owner-drawn context menu starts two programs, opens the settings and
' about windows, and minimizes or maximizes another window, while a timer polls for hot keys. The
' launch items read paths and options as strings from HKEY_LOCAL_MACHINE through clsRegistry and
' hand them to OpenFile.ExecuteFile, which gets the executable, a working folder and, optionally,
' arguments. Window actions go through clsWindowControl, which first finds a window by title and
' then applies one of the show-command constants below. Most handlers run under On Error Resume
' Next, so a failing step is skipped and the handler carries on.
Option Strict On
Option Explicit On

Public Class frmMain

    'API CONSTANTS
    Public Const SW_HIDE As Integer = 0
    ''' <summary>
    ''' These are the Win32 ShowWindow command values; only SW_MINIMIZE and SW_MAXIMIZE are used
    ''' here, and SW_MAXIMIZE and SW_SHOWMAXIMIZED share the value 3.
    ''' </summary>
    Public Const SW_MAXIMIZE As Integer = 3
    Public Const SW_MINIMIZE As Integer = 6
    Public Const SW_RESTORE As Integer = 9
    Public Const SW_SHOW As Integer = 5
    Public Const SW_SHOWDEFAULT As Integer = 10
    Public Const SW_SHOWMAXIMIZED As Integer = 3
    Public Const SW_SHOWMINIMIZED As Integer = 2
    Public Const SW_SHOWMINNOACTIVE As Integer = 7
    Public Const SW_SHOWNA As Integer = 8
    Public Const SW_SHOWNOACTIVATE As Integer = 4
    Public Const SW_SHOWNORMAL As Integer = 1


    'APPLICATION VARIABLES
    Dim SettingsForm As frmSettings
    ''' <summary>
    ''' The settings and about windows are kept in fields so that a second menu click activates the
    ''' window already open, and a new one is built only after the old one has been disposed by
    ''' closing.
    ''' </summary>
    Dim AboutForm As frmAbout
    ''' <summary>
    ''' One registry helper is shared by both launch handlers.
    ''' </summary>
    Dim RegEdit As New clsRegistry

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The icon is chosen by matching the item's caption, including its &amp; accelerator, so
    ''' renaming a menu item without changing its Case here makes it draw with no icon. Images 0 to
    ''' 4 of MenuImageList must stay in menu order; separators and the two window items draw with no
    ''' image.
    ''' </summary>
    Private Sub mnuContextMenu_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuExit.DrawItem, mnuLaunchSOF.DrawItem, mnuBar1.DrawItem, mnuMinimize.DrawItem, mnuMaximize.DrawItem, mnuBar2.DrawItem, mnuLaunchVentrilo.DrawItem, mnuBar3.DrawItem, mnuBar4.DrawItem, mnuAbout.DrawItem, mnuSettings.DrawItem
        On Error Resume Next
        Dim SelectedItem As MenuItem = DirectCast(sender, MenuItem)
        Select Case SelectedItem.Text
            Case "&Launch SOF 2"
                MenuSettings.DrawMenuItems(e, SelectedItem, MenuImageList.Images.Item(0))
            Case "&Launch Ventrilo"
                MenuSettings.DrawMenuItems(e, SelectedItem, MenuImageList.Images.Item(1))
            Case "&Maximize"
                MenuSettings.DrawMenuItems(e, SelectedItem, Nothing)
            Case "&Minimize"
                MenuSettings.DrawMenuItems(e, SelectedItem, Nothing)
            Case "&Settings..."
                MenuSettings.DrawMenuItems(e, SelectedItem, MenuImageList.Images(2))
            Case "&About..."
                MenuSettings.DrawMenuItems(e, SelectedItem, MenuImageList.Images(3))
            Case "&Exit"
                MenuSettings.DrawMenuItems(e, SelectedItem, MenuImageList.Images(4))
            Case "-"
                MenuSettings.DrawMenuItems(e, SelectedItem, Nothing)
            Case Else
                MenuSettings.DrawMenuItems(e, SelectedItem, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Each item that is drawn in mnuContextMenu_DrawItem also needs this handler to be sized, so
    ''' the two Handles lists should name the same items.
    ''' </summary>
    Private Sub mnuContextMenu_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuExit.MeasureItem, mnuLaunchSOF.MeasureItem, mnuBar1.MeasureItem, mnuMinimize.MeasureItem, mnuMaximize.MeasureItem, mnuBar2.MeasureItem, mnuLaunchVentrilo.MeasureItem, mnuBar3.MeasureItem, mnuBar4.MeasureItem, mnuAbout.MeasureItem, mnuSettings.MeasureItem
        On Error Resume Next
        Dim SelectedItem As MenuItem = DirectCast(sender, MenuItem)
        MenuSettings.MeasureMenuItems(e, SelectedItem)
    End Sub

    Private Sub mnuLaunchSOF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLaunchSOF.Click
        On Error Resume Next

        Dim SOF2Path As String
        Dim AltYesNo As String
        Dim AltLocation As String
        Dim OptCommand As String
        Dim CommandLine As String

        ' All five values are read before branching, even those the chosen branch never uses.
        SOF2Path = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\Activision\Soldier of Fortune II - Double Helix", "InstallPath")
        OptCommand = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Opt-Command")
        CommandLine = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Command Line")
        AltYesNo = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Alt-Yes-No")
        AltLocation = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Alt-Location")

        ' Alt-Yes-No "0" runs SoF2MP.exe from the install folder, and "1" runs the full
        ' Alt-Location path from that path's own folder. Opt-Command "1" adds the stored command
        ' line. For example, Alt-Yes-No "1", Opt-Command "0" and Alt-Location "C:\Games\run.exe"
        ' start C:\Games\run.exe in C:\Games. Any other value in either setting launches nothing.
        Select Case AltYesNo
            Case "0"
                Select Case OptCommand
                    Case "0"
                        OpenFile.ExecuteFile(SOF2Path & "\SoF2MP.exe", SOF2Path)
                    Case "1"
                        OpenFile.ExecuteFile(SOF2Path & "\SoF2MP.exe", SOF2Path, CommandLine)
                End Select
            Case "1"
                Select Case OptCommand
                    Case "0"
                        OpenFile.ExecuteFile(AltLocation, IO.Path.GetDirectoryName(AltLocation))
                    Case "1"
                        OpenFile.ExecuteFile(AltLocation, IO.Path.GetDirectoryName(AltLocation), CommandLine)
                    Case Else
                        Return
                End Select
            Case Else
                Return
        End Select
    End Sub

    Private Sub mnuLaunchVentrilo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLaunchVentrilo.Click
        On Error Resume Next

        Dim PathVentrilo As String

        ' An empty Ventrilo Path is treated as not set yet, and the user is told to set it instead
        ' of a launch being attempted.
        PathVentrilo = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Ventrilo Path")

        If PathVentrilo = "" Then
            MsgBox("Please Set Path To Ventrilo In The Settings Form First.", vbOKOnly Or vbInformation, "SOF2 Minimizer - Missing Path")
        Else
            OpenFile.ExecuteFile(PathVentrilo, IO.Path.GetDirectoryName(PathVentrilo))
        End If
    End Sub

    Private Sub mnuMaximize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMaximize.Click
        On Error Resume Next

        Dim WinControl As clsWindowControl = New clsWindowControl
        ' The window is looked up by its title on each click, and whatever FindWindowByName
        ' returns goes straight to WindowControl.
        Dim Window As String = WinControl.FindWindowByName("Ventrilo")
        WinControl.WindowControl(Window, SW_MAXIMIZE)
    End Sub

    Private Sub mnuMinimize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMinimize.Click
        On Error Resume Next

        Dim WinControl As clsWindowControl = New clsWindowControl
        Dim Window As String = WinControl.FindWindowByName("Ventrilo")
        WinControl.WindowControl(Window, SW_MINIMIZE)
    End Sub

    Private Sub mnuSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSettings.Click
        On Error Resume Next

        If SettingsForm.IsDisposed = True Then
            SettingsForm = New frmSettings
            SettingsForm.Show()
        Else
            SettingsForm.Activate()
        End If
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        On Error Resume Next

        If AboutForm.IsDisposed = True Then
            AboutForm = New frmAbout
            AboutForm.Show()
        Else
            AboutForm.Activate()
        End If
    End Sub

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        On Error Resume Next

        Me.Close()
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form hides itself, so the menu is the only way the user works with it, and hot-key
        ' polling starts only after loading.
        Me.Hide()
        KeyCheck.Enabled = True
    End Sub

    Private Sub KeyCheck_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles KeyCheck.Tick
        On Error Resume Next

        ' A new lookup runs on every tick, so a game window opened after this program started is
        ' still found.
        Dim WinControl As clsWindowControl = New clsWindowControl
        Dim Window As String = WinControl.FindWindowByName("SoF2 MP")

        ' If both keys report pressed in one tick, the window is minimized and then maximized,
        ' so maximize wins.
        If clsCheckKeyPress.FindKey("Minimize") Then
            WinControl.WindowControl(Window, SW_MINIMIZE)
        End If

        If clsCheckKeyPress.FindKey("Maximize") Then
            WinControl.WindowControl(Window, SW_MAXIMIZE)
        End If
    End Sub
End Class
