' Settings dialog that loads its options from the HKEY_LOCAL_MACHINE key "SOFTWARE\SOF2
' Minimizer\Options" through the RegEdit helper, lets the user edit them, and writes them back.
' Load reads the stored values, ticks each checkbox only when its flag is "1", and enables the
' matching label and text box. Apply and OK both create the key, write five plain values, and then
' check that the two shortcut combos differ before writing the shortcuts. OK closes the form only
' when all of that got through. Every handler starts with On Error Resume Next, so a failing
' statement is skipped and the next one still runs.
Option Strict Off
Option Explicit On
Public Class frmSettings
	Inherits System.Windows.Forms.Form
	'____________________________________________________________________
	'                       SETTINGS FORM
	'This Form Is Used As The Master Control Console For The
	'Program. All Options Will Be Configured On This Form.
	'____________________________________________________________________

	Public RegEdit As New clsRegistry

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

#Region " Code "
	''' <summary>
	''' Nothing is written here, so edits made since the last Apply are thrown away. Values saved
	''' earlier by Apply stay in the registry.
	''' </summary>
	Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
		On Error Resume Next
		Me.Close()
	End Sub

	Private Sub chkAlternativeLaunch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlternativeLaunch.CheckedChanged
		On Error Resume Next
		' Ticking the box reloads the stored path from the registry rather than restoring what was
		' typed before. Unticking blanks the box, so saving while it is unticked writes an empty
		' Alt-Location.
		If chkAlternativeLaunch.Checked Then
			lblAlternativeLocation.Enabled = True
			txtAlternativeLocation.Enabled = True
			txtAlternativeLocation.Text = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Alt-Location")
		Else
			lblAlternativeLocation.Enabled = False
			txtAlternativeLocation.Enabled = False
			txtAlternativeLocation.Text = ""
		End If
	End Sub

	''' <summary>
	''' Writes under HKEY_LOCAL_MACHINE usually need administrator rights. When the Options key
	''' cannot be created or opened for writing, a message says so and nothing is saved.
	''' </summary>
	Private Sub ApplyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyButton.Click
		On Error Resume Next
		If RegEdit.CreateKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options") = False Then
			MsgBox("The Settings Could Not Be Saved To The Registry.", MsgBoxStyle.Critical, "SOF2 Minimizer - Settings Not Saved")
			Exit Sub
		End If
		' CheckState is stored as its number: Checked is 1 and Unchecked is 0. Load ticks the box
		' only when it reads back "1", which makes the round trip work.
		RegEdit.CreateValue(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Alt-Yes-No", chkAlternativeLaunch.CheckState)
		RegEdit.CreateValue(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Alt-Location", txtAlternativeLocation.Text)
		RegEdit.CreateValue(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Opt-Command", chkLaunchCommand.CheckState)
		RegEdit.CreateValue(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Command Line", txtCommandLine.Text)
		RegEdit.CreateValue(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Ventrilo Path", txtVentriloPath.Text)

		' The five values above are already written by this point, so a duplicate shortcut only
		' stops the shortcut writes.
		If cboMaximize.Text = cboMinimize.Text Then
			MsgBox("The Shortcut Key Must Be Diffenet From The Minimize Shortcut Key", MsgBoxStyle.Information, "Duplicated Shortcut Key")
			' For example, if both combos show "F9", Maximize goes back to its stored value and
			' nothing more is saved on this click. Changing the text also raises
			' cboShortCuts_TextChanged.
			cboMaximize.Text = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Maximize Shortcut")
			Exit Sub
		Else
			RegEdit.CreateValue(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Maximize Shortcut", cboMaximize.Text)
		End If

		If cboMinimize.Text = cboMaximize.Text Then
			MsgBox("The Shortcut Key Must Be Diffenet From The Maximize Shortcut Key", MsgBoxStyle.Information, "Duplicated Shortcut Key")
			cboMinimize.Text = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Minimize Shortcut")
			Exit Sub
		Else
			RegEdit.CreateValue(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Minimize Shortcut", cboMinimize.Text)
		End If
	End Sub

    ''' <summary>
    ''' Follows the same steps in the same order as Apply. Missing rights or a duplicate shortcut
    ''' leave the form open so the user can correct it.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        On Error Resume Next
        If RegEdit.CreateKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options") = False Then
            MsgBox("The Settings Could Not Be Saved To The Registry.", MsgBoxStyle.Critical, "SOF2 Minimizer - Settings Not Saved")
            Exit Sub
        End If
        RegEdit.CreateValue(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Alt-Yes-No", chkAlternativeLaunch.CheckState)
        RegEdit.CreateValue(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Alt-Location", txtAlternativeLocation.Text)
        RegEdit.CreateValue(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Opt-Command", chkLaunchCommand.CheckState)
        RegEdit.CreateValue(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Command Line", txtCommandLine.Text)
        RegEdit.CreateValue(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Ventrilo Path", txtVentriloPath.Text)

        If cboMaximize.Text = cboMinimize.Text Then
            MsgBox("The Shortcut Key Must Be Diffenet From The Minimize Shortcut Key", MsgBoxStyle.Information, "Duplicated Shortcut Key")
            cboMaximize.Text = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Maximize Shortcut")
            Exit Sub
        Else
            RegEdit.CreateValue(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Maximize Shortcut", cboMaximize.Text)
        End If

        If cboMinimize.Text = cboMaximize.Text Then
            MsgBox("The Shortcut Key Must Be Diffenet From The Maximize Shortcut Key", MsgBoxStyle.Information, "Duplicated Shortcut Key")
            cboMinimize.Text = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Minimize Shortcut")
            Exit Sub
        Else
            RegEdit.CreateValue(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Minimize Shortcut", cboMinimize.Text)
        End If

        ' Reached only when the key was created and neither shortcut check exited early.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Every value is read once up front. The two path text boxes are read later, and only when
    ''' their checkbox is ticked.
    ''' </summary>
    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '___________________________________________________________
        '          Form Load For Settings
        '___________________________________________________________

        On Error Resume Next
        Dim ComLine, AltLine As String
        Dim VPathLoc As String
        Dim MaxShort, MinShort As String
        'Read Entire Registry Of All These Keys
        ComLine = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Opt-Command")
        ' Any stored value other than "1" counts as unticked, so an unknown flag shows as off.
        AltLine = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Alt-Yes-No")
        VPathLoc = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Ventrilo Path")
        MaxShort = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Maximize Shortcut")
        MinShort = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Minimize Shortcut")

        'Compare Each Registry Value To Check If To Retun True Checks
        If ComLine = "1" Then
            ' Assigning Checked can raise chkLaunchCommand_CheckedChanged, which does the same
            ' enabling and reloading. The two code paths must stay in step.
            chkLaunchCommand.Checked = True
            lblCommand.Enabled = True
            txtCommandLine.Enabled = True
            txtCommandLine.Text = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Command Line")
        Else
            chkLaunchCommand.Checked = False
            lblCommand.Enabled = False
            txtCommandLine.Enabled = False
            txtCommandLine.Text = ""
        End If

        'Compare Each Registry Value To Check If To Retun True Checks
        If AltLine = "1" Then
            ' Mirrors the command-line block above, but for the alternative launch path and
            ' chkAlternativeLaunch_CheckedChanged.
            chkAlternativeLaunch.Checked = True
            lblAlternativeLocation.Enabled = True
            txtAlternativeLocation.Enabled = True
            txtAlternativeLocation.Text = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Alt-Location")
        Else
            chkAlternativeLaunch.Checked = False
            lblAlternativeLocation.Enabled = False
            txtAlternativeLocation.Enabled = False
            txtAlternativeLocation.Text = ""
        End If

        ' The Ventrilo path is shown even when empty, because it has no checkbox to gate it.
        txtVentriloPath.Text = VPathLoc
        ' Each assignment raises cboShortCuts_TextChanged, which compares against the other
        ' combo's current text. Minimize still holds its earlier text when Maximize is set here.
        cboMaximize.Text = MaxShort
        cboMinimize.Text = MinShort
    End Sub

    Private Sub chkLaunchCommand_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLaunchCommand.CheckedChanged
        On Error Resume Next
        If chkLaunchCommand.Checked Then
            lblCommand.Enabled = True
            txtCommandLine.Enabled = True
            txtCommandLine.Text = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Command Line")
        Else
            lblCommand.Enabled = False
            txtCommandLine.Enabled = False
            txtCommandLine.Text = ""
        End If
    End Sub

	Private Sub DialogButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DialogButton.Click
		On Error Resume Next
		' DialogButton and DialogButton2 share the same OpenFileDialog, so each handler sets its
		' own filter before showing it.
		OpenFileDialog.Filter = "Applications Files|*.exe;*.bat;*.com|All Files (*.*)|*.*"
		If OpenFileDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
		' A result of OK with no file name leaves the current path unchanged.
		If OpenFileDialog.FileName = "" Then Exit Sub
		txtAlternativeLocation.Text = OpenFileDialog.FileName
	End Sub

    Private Sub DialogButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DialogButton2.Click
        On Error Resume Next
        ' The filter only matches files named exactly Ventrilo.exe, though the all-files option is
        ' not offered here.
        OpenFileDialog.Filter = "Ventrilo.exe|Ventrilo.exe"
        If OpenFileDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        If OpenFileDialog.FileName = "" Then Exit Sub
        txtVentriloPath.Text = OpenFileDialog.FileName
    End Sub

    ''' <summary>
    ''' Handles both combos and reverts whichever one was just changed when it matches the other.
    ''' For example, with Minimize at "F11", picking "F11" for Maximize puts back the stored
    ''' Maximize Shortcut.
    ''' </summary>
    Private Sub cboShortCuts_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMinimize.TextChanged, cboMaximize.TextChanged
        On Error Resume Next
        Dim c As System.Windows.Forms.ComboBox = CType(sender, System.Windows.Forms.ComboBox)
        ' The match is on the control's Name string. Renaming either combo in the designer would
        ' silently skip its check.
        Select Case c.Name
            Case "cboMaximize"
                If cboMaximize.Text = cboMinimize.Text Then
                    ' Writing the Text here raises this handler again for the same combo. The
                    ' comparison then runs against the restored value.
                    cboMaximize.Text = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Maximize Shortcut")
                    Exit Sub
                End If
            Case "cboMinimize"
                If cboMinimize.Text = cboMaximize.Text Then
                    cboMinimize.Text = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Minimize Shortcut")
                    Exit Sub
                End If
        End Select

    End Sub
#End Region

End Class
