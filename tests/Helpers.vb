Imports System.Reflection
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a registry of their own, the program started as Main starts it, the X
''' display's windows and keys, message boxes, and the programs that the menu starts.
''' </summary>
Module Helpers
    Public Const Options As String = "SOFTWARE\SOF2 Minimizer\Options"
    Public Const Game As String = "SOFTWARE\Activision\Soldier of Fortune II - Double Helix"

    Sub New()
        ' Mono keeps HKEY_LOCAL_MACHINE in this folder; a fresh one a run, so nothing saved leaks in.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", IO.Path.Combine(IO.Path.GetTempPath(), "sof2-tests-" & Guid.NewGuid().ToString("N")))
    End Sub

    Sub ClearRegistry()
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\SOF2 Minimizer", False)
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Activision", False)
    End Sub

    Sub Save(ByVal Name As String, ByVal Value As String)
        Registry.LocalMachine.CreateSubKey(Options).SetValue(Name, Value)
    End Sub

    Function Saved(ByVal Name As String) As String
        Dim Key As RegistryKey = Registry.LocalMachine.OpenSubKey(Options)
        Return If(Key Is Nothing, Nothing, CStr(Key.GetValue(Name)))
    End Function

    ''' <summary>frmMain made and shown as the compiler's Main does, its timer running.</summary>
    Function StartProgram() As frmMain
        Dim Program As New frmMain
        Program.Show()
        Pump(100)
        Return Program
    End Function

    ''' <summary>Calls the control's protected On... method, as its own message would.</summary>
    Sub Raise(ByVal Target As Object, ByVal Handler As String, ByVal Args As EventArgs)
        Target.GetType().GetMethod(Handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Target, New Object() {Args})
    End Sub

    Sub Pump(ByVal Milliseconds As Integer)
        Dim Until As Date = Now.AddMilliseconds(Milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < Until
    End Sub

    Function OpenForm(Of T As Form)() As List(Of T)
        Return Application.OpenForms.OfType(Of T)().Where(Function(f) Not f.IsDisposed).ToList()
    End Function

    ''' <summary>A window of this process with the given title, shown on the display.</summary>
    Sub OpenWindow(ByVal Title As String)
        Dim Window As New Form With {.Text = Title, .StartPosition = FormStartPosition.Manual, .Bounds = New Rectangle(50, 50, 300, 200)}
        Window.Show()
        Pump(200)
    End Sub

    Function Run(ByVal Program As String, ByVal Arguments As String) As String
        Dim Info As New ProcessStartInfo(Program, Arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using Started As Process = Process.Start(Info)
            Dim Output As String = Started.StandardOutput.ReadToEnd()
            Started.WaitForExit()
            Return Output
        End Using
    End Function

    ''' <summary>xwininfo's report of the top-level window with that title.</summary>
    Function WindowInfo(ByVal Title As String) As String
        Return Run("xwininfo", "-name """ & Title & """")
    End Function

    Function IsFullScreen(ByVal Title As String) As Boolean
        Dim Info As String = WindowInfo(Title)
        Dim Screen As Rectangle = Windows.Forms.Screen.PrimaryScreen.Bounds
        Return Info.Contains("IsViewable") AndAlso Info.Contains("Width: " & Screen.Width & vbLf) AndAlso Info.Contains("Height: " & Screen.Height & vbLf)
    End Function

    ''' <summary>Holds the keys (xdotool names) down on the display while the action runs.</summary>
    Sub HoldKeys(ByVal Keys As String, ByVal Action As Action)
        Run("xdotool", "keydown " & Keys)
        Try
            Action()
        Finally
            Run("xdotool", "keyup " & Keys)
        End Try
    End Sub

    ''' <summary>Does the action and cancels each dialog box that it shows; gives their captions.</summary>
    Function Dialogs(ByVal Action As Action) As List(Of String)
        Dim Captions As New List(Of String)
        Using Closer As New Timer With {.Interval = 100}
            AddHandler Closer.Tick, Sub()
                                        For Each Box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                            Captions.Add(Box.Text)
                                            Box.Close()
                                        Next
                                    End Sub
            Closer.Start()
            Action()
        End Using
        Return Captions
    End Function

    ''' <summary>A fresh folder holding the program stand-in under the given file name.</summary>
    Function StandIn(ByVal FileName As String) As String
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "sof2-program-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Ventrilo.exe"), IO.Path.Combine(Folder, FileName))
        Return Folder
    End Function

    ''' <summary>
    ''' The processes started from the folder, as the system sees them: the arguments after the
    ''' program's path and the working folder. Each is ended once it has been read.
    ''' </summary>
    Function Started(ByVal Folder As String, ByVal Wait As Integer) As List(Of String)
        Dim Found As New List(Of String)
        Dim Until As Date = Now.AddMilliseconds(Wait)
        Do
            For Each Proc As String In IO.Directory.GetDirectories("/proc")
                Dim Line() As String
                Try
                    Line = IO.File.ReadAllText(Proc & "/cmdline").TrimEnd(ChrW(0)).Split(ChrW(0))
                Catch ex As Exception
                    Continue For
                End Try
                Dim Program As Integer = Array.FindIndex(Line, Function(a) a.StartsWith(Folder))
                If Program < 0 Then Continue For
                Found.Add(String.Join(" ", Line.Skip(Program + 1)) & " | " & Run("readlink", Proc & "/cwd").Trim())
                Run("kill", IO.Path.GetFileName(Proc))
            Next
        Loop While Found.Count = 0 AndAlso Now < Until
        Return Found
    End Function
End Module

''' <summary>A test with an empty registry and the program started; closes what it opened.</summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected ReadOnly Program As frmMain

    Protected Sub New()
        ClearRegistry()
        Program = StartProgram()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Open As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Open.Dispose()
        Next
        Program.Dispose()
    End Sub
End Class
