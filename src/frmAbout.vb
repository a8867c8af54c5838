Partial Public Class frmAbout

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        On Error Resume Next
        Me.Close()
    End Sub

    Private Sub lnklblSite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklblSite.LinkClicked
        On Error Resume Next
        Dim weblink As String = "www.clansite.example"
        ' Starting a web address opens it in the default browser. Resume Next drops any error, for
        ' example when no browser is registered.
        Process.Start(weblink)
    End Sub
End Class
