''' <summary>
''' Starts a file or program through the Windows shell with a given working directory, and
''' optionally with command-line arguments. Both overloads return whether Start began a new process.
''' </summary>
Module OpenFile

    Public Function ExecuteFile(ByVal FileName As String, ByVal FileDirectory As String) As Boolean
        Dim Execute As New System.Diagnostics.Process
        Execute.StartInfo.FileName = FileName
        ' With the shell, FileName can be a document that opens in its associated program, not
        ' only an executable.
        Execute.StartInfo.UseShellExecute = True
        Execute.StartInfo.RedirectStandardOutput = False
        Execute.StartInfo.WorkingDirectory = FileDirectory
        ExecuteFile = Execute.Start()
        ' Dispose frees only this Process object and its handle. The program that was started
        ' keeps running.
        Execute.Dispose()
    End Function
    Public Function ExecuteFile(ByVal FileName As String, ByVal FileDirectory As String, ByVal Arguments As String) As Boolean

        Dim Execute As New System.Diagnostics.Process
        Execute.StartInfo.FileName = FileName
        Execute.StartInfo.UseShellExecute = True
        Execute.StartInfo.RedirectStandardOutput = False
        Execute.StartInfo.WorkingDirectory = FileDirectory
        Execute.StartInfo.Arguments = Arguments
        ExecuteFile = Execute.Start()
        Execute.Dispose()
    End Function

End Module
