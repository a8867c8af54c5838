Public Class clsCheckKeyPress
    'FileName:      clsCheckKeyPress
    'Description:   Tells whether a saved shortcut ("Ctrl + Z", "Shift + Z") is held down now.
    Public Declare Function GetAsyncKeyState Lib "user32" (ByVal vKey As Integer) As Short
    Public Const VK_SHIFT As Integer = &H10
    Public Const VK_CONTROL As Integer = &H11

    ''' <summary>
    ''' Name is "Minimize" or "Maximize"; its shortcut is the value Name &amp; " Shortcut" that the
    ''' Settings form saves. Nothing saved, or a text that is not a modifier and a letter: False.
    ''' </summary>
    Public Shared Function FindKey(ByVal Name As String) As Boolean
        Dim RegEdit As New clsRegistry
        Dim Shortcut As String = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", Name & " Shortcut")
        Dim Modifier As Integer

        If Not Shortcut Like "* + [A-Z]" Then Return False
        Select Case Split(Shortcut, " + ")(0)
            Case "Ctrl"
                Modifier = VK_CONTROL
            Case "Shift"
                Modifier = VK_SHIFT
            Case Else
                Return False
        End Select
        ' The high bit of GetAsyncKeyState is set while the key is down; the letter's virtual key
        ' code is its upper-case character code.
        Return (GetAsyncKeyState(Modifier) And &H8000) <> 0 And (GetAsyncKeyState(Asc(Right(Shortcut, 1))) And &H8000) <> 0
    End Function
End Class
