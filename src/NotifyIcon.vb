Namespace NotifyIconSystem.Windows.Forms

    ''' <summary>
    ''' The tray icon of frmMain. It holds the framework's own NotifyIcon, which is sealed, and hands
    ''' the icon, tooltip text and context menu on to it; disposing the container removes the icon.
    ''' </summary>
    Public Class NotifyIcon
        Inherits System.ComponentModel.Component

        Private TrayIcon As New Global.System.Windows.Forms.NotifyIcon

        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            MyBase.New()
            Container.Add(Me)
        End Sub

        Public Property ContextMenu() As Global.System.Windows.Forms.ContextMenu
            Get
                Return TrayIcon.ContextMenu
            End Get
            Set(ByVal Value As Global.System.Windows.Forms.ContextMenu)
                TrayIcon.ContextMenu = Value
            End Set
        End Property

        Public Property Icon() As System.Drawing.Icon
            Get
                Return TrayIcon.Icon
            End Get
            Set(ByVal Value As System.Drawing.Icon)
                TrayIcon.Icon = Value
            End Set
        End Property

        Public Property Text() As String
            Get
                Return TrayIcon.Text
            End Get
            Set(ByVal Value As String)
                TrayIcon.Text = Value
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return TrayIcon.Visible
            End Get
            Set(ByVal Value As Boolean)
                TrayIcon.Visible = Value
            End Set
        End Property

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                TrayIcon.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
