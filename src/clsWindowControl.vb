Imports System.Runtime.InteropServices
Public Class clsWindowControl
    'FileName:      clsWindowControl
    'Description:   Manipulates window's state with API calls. Includes a method to search a window title given partial string.
    ' Mode Constant  Value  Description
    ' SW_HIDE        0      Hide window
    ' SW_NORMAL      1      Activate and display window 
    ' SW_MINIMIZE    6      (Icon) Minimize window 
    ' SW_MAXIMIZE    3      Maximize window 
    ' SW_RESTORE     9      If window is minimized or maximized, restores default size
    Public Declare Function ShowWindow Lib "user32" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer
    ''' <summary>
    ''' ANSI variants, so titles pass through the system code page.
    ''' </summary>
    Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    Public Declare Function EnumWindows Lib "user32" (ByVal lpEnumFunc As CallBack, ByVal lParam As Integer) As Integer
    Public Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer
    Public Delegate Function CallBack(ByVal hwnd As Integer, ByVal lParam As Integer) As Boolean
    Public Shared gEnumContinue As Boolean
    Public Shared gvWindowName As String
    Public Sub WindowControl(ByVal WindowName As String, ByVal Mode As Integer)
        ' *** DESCRIPTION:   Unhides, shows window, or minimizes at start up

        Dim lng_Window As Integer 'Window handle
        ' Matches the whole title exactly, not a part, and gives 0 when nothing matches. When only
        ' part of the title is known, pass the string returned by FindWindowByName.
        lng_Window = FindWindow(vbNullString, WindowName) 'No class name, search by title only
        ' Mode takes the values listed at the top of the class.
        ShowWindow(lng_Window, Mode)   'see above
    End Sub
    Public Function FindWindowByName(ByVal WindowName As String) As String
        ' *** DESCRIPTION:   Returns a window title given partial string

        ' This will search the open windows and return the first with the passed string in the title
        gEnumContinue = True   'Initialize global variable controlling search state
        ' Shared fields carry the term into the Shared callback and the result back out, so two
        ' searches must not run at the same time.
        gvWindowName = WindowName   'Move passed window text to global for search
        EnumWindows(AddressOf enumAllWindows, 0)    'Init search for all windows passing string
        ' EnumWindows returns only after the last callback, so this value is final. With no match
        ' it is the input unchanged.
        FindWindowByName = gvWindowName
    End Function

    Public Shared Function enumAllWindows(ByVal hwnd As Integer, ByVal lParam As Integer) As Boolean
        Dim WindowText As String
        Dim Length As Integer
        ' GetWindowText writes into this preallocated buffer. Titles longer than 511 characters
        ' are cut short.
        WindowText = Space(512)                             ' Initialize the return buffer
        Length = GetWindowText(hwnd, WindowText, 512)       ' Obtains the string from the handle
        ' Case-insensitive substring test. InStr gives the match position, and any nonzero
        ' position counts as True. An empty search term matches every window.
        If InStr(1, Trim(LCase(WindowText)), Trim(LCase(gvWindowName))) Then
            gvWindowName = Left(WindowText, Length)
            'match found, stop the search
            gEnumContinue = False
            enumAllWindows = gEnumContinue
        Else
            'no match, enumerate further
            enumAllWindows = gEnumContinue
        End If
    End Function
End Class
