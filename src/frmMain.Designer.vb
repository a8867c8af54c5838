Option Strict On
Option Explicit On

Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            ' Mono's NotifyIcon does not join the container that it is given.
            SystemTrayIcon.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents mnuBar2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBar4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLaunchVentrilo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBar3 As System.Windows.Forms.MenuItem
    Friend WithEvents SystemTrayIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents KeyCheck As System.Windows.Forms.Timer
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents TrayContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuSettings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMinimize As System.Windows.Forms.MenuItem
    Friend WithEvents MenuImageList As System.Windows.Forms.ImageList

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.TrayContextMenu = New System.Windows.Forms.ContextMenu
        Me.mnuLaunchSOF = New System.Windows.Forms.MenuItem
        Me.mnuBar1 = New System.Windows.Forms.MenuItem
        Me.mnuLaunchVentrilo = New System.Windows.Forms.MenuItem
        Me.mnuBar2 = New System.Windows.Forms.MenuItem
        Me.mnuMaximize = New System.Windows.Forms.MenuItem
        Me.mnuMinimize = New System.Windows.Forms.MenuItem
        Me.mnuBar3 = New System.Windows.Forms.MenuItem
        Me.mnuSettings = New System.Windows.Forms.MenuItem
        Me.mnuBar4 = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.MenuImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.KeyCheck = New System.Windows.Forms.Timer(Me.components)
        Me.SystemTrayIcon = New System.Windows.Forms.NotifyIcon(Me.components)

        Me.TrayContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuLaunchSOF, Me.mnuBar1, Me.mnuLaunchVentrilo, Me.mnuBar2, Me.mnuMaximize, Me.mnuMinimize, Me.mnuBar3, Me.mnuSettings, Me.mnuBar4, Me.mnuAbout, Me.mnuExit})

        Me.mnuLaunchSOF.Index = 0
        Me.mnuLaunchSOF.OwnerDraw = True
        Me.mnuLaunchSOF.ShowShortcut = False
        Me.mnuLaunchSOF.Text = "&Launch SOF 2"
        Me.mnuBar1.Index = 1
        Me.mnuBar1.OwnerDraw = True
        Me.mnuBar1.Text = "-"
        Me.mnuLaunchVentrilo.Index = 2
        Me.mnuLaunchVentrilo.OwnerDraw = True
        Me.mnuLaunchVentrilo.ShowShortcut = False
        Me.mnuLaunchVentrilo.Text = "&Launch Ventrilo"
        Me.mnuBar2.Index = 3
        Me.mnuBar2.OwnerDraw = True
        Me.mnuBar2.Text = "-"
        Me.mnuMaximize.Index = 4
        Me.mnuMaximize.OwnerDraw = True
        Me.mnuMaximize.Text = "&Maximize"
        Me.mnuMinimize.Index = 5
        Me.mnuMinimize.OwnerDraw = True
        Me.mnuMinimize.Text = "&Minimize"
        Me.mnuBar3.Index = 6
        Me.mnuBar3.OwnerDraw = True
        Me.mnuBar3.Text = "-"
        Me.mnuSettings.Index = 7
        Me.mnuSettings.OwnerDraw = True
        Me.mnuSettings.ShowShortcut = False
        Me.mnuSettings.Text = "&Settings..."
        Me.mnuBar4.Index = 8
        Me.mnuBar4.OwnerDraw = True
        Me.mnuBar4.Text = "-"
        Me.mnuAbout.Index = 9
        Me.mnuAbout.OwnerDraw = True
        Me.mnuAbout.ShowShortcut = False
        Me.mnuAbout.Text = "&About..."
        Me.mnuExit.Index = 10
        Me.mnuExit.OwnerDraw = True
        Me.mnuExit.Shortcut = System.Windows.Forms.Shortcut.AltF4
        Me.mnuExit.Text = "&Exit"
        Me.MenuImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.MenuImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.MenuImageList.ImageStream = CType(resources.GetObject("MenuImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.MenuImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.KeyCheck.Enabled = True
        Me.KeyCheck.Interval = 50
        Me.SystemTrayIcon.ContextMenu = Me.TrayContextMenu
        Me.SystemTrayIcon.Icon = CType(resources.GetObject("SystemTrayIcon.Icon"), System.Drawing.Icon)
        Me.SystemTrayIcon.Text = "Soldier Of Fortune II: Minimizer"
        Me.SystemTrayIcon.Visible = True

        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(314, 160)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.Opacity = 0
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SOF2 Minimizer"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized

    End Sub

    Friend WithEvents mnuBar1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMaximize As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLaunchSOF As System.Windows.Forms.MenuItem
End Class
