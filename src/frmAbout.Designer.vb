Partial Public Class frmAbout
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lnklblSite As System.Windows.Forms.LinkLabel
    Friend WithEvents picLogo2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents lnklblWebPage As System.Windows.Forms.LinkLabel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAbout))
        Me.lnklblWebPage = New System.Windows.Forms.LinkLabel()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.picLogo2 = New System.Windows.Forms.PictureBox()
        Me.lnklblSite = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lnklblWebPage
        '
        Me.lnklblWebPage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lnklblWebPage.Location = New System.Drawing.Point(24, 194)
        Me.lnklblWebPage.Name = "lnklblWebPage"
        Me.lnklblWebPage.Size = New System.Drawing.Size(256, 16)
        Me.lnklblWebPage.TabIndex = 12
        Me.lnklblWebPage.TabStop = True
        Me.lnklblWebPage.Text = "http://www.gzip.com"
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(320, 112)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(88, 24)
        Me.OkButton.TabIndex = 13
        Me.OkButton.Text = "&Ok"
        '
        'picLogo2
        '
        Me.picLogo2.Image = CType(resources.GetObject("picLogo2.Image"), System.Drawing.Bitmap)
        Me.picLogo2.Location = New System.Drawing.Point(5, 5)
        Me.picLogo2.Name = "picLogo2"
        Me.picLogo2.Size = New System.Drawing.Size(408, 80)
        Me.picLogo2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picLogo2.TabIndex = 14
        Me.picLogo2.TabStop = False
        '
        'lnklblSite
        '
        Me.lnklblSite.Location = New System.Drawing.Point(8, 120)
        Me.lnklblSite.Name = "lnklblSite"
        Me.lnklblSite.Size = New System.Drawing.Size(120, 16)
        Me.lnklblSite.TabIndex = 15
        Me.lnklblSite.TabStop = True
        Me.lnklblSite.Text = "www.clansite.example"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(64, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(288, 16)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Version 1.0.0"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmAbout
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(418, 144)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.lnklblSite, Me.picLogo2, Me.lnklblWebPage, Me.OkButton})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "-=CLAN=- SOF 2 Minimizer"
        Me.ResumeLayout(False)

    End Sub

End Class
