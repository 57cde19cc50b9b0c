' The machine around the program in a test: a run folder as working directory, pseudo-terminal
' pairs made by socat and linked as COMn there, and the gateway stand-in on the other end.
Friend Class Bench
    Implements IDisposable

    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "pelbetra-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Processes As New List(Of Diagnostics.Process)

    Public Sub New()
        IO.Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
    End Sub

    ' Links a pseudo-terminal as COMn; its other end is linked as GWn.
    Public Sub AddPort(ByVal n As Integer)
        Start("socat", String.Format("pty,raw,echo=0,link=COM{0} pty,raw,echo=0,link=GW{0}", n))
        If Not Ui.WaitFor(Function() IO.File.Exists(IO.Path.Combine(Folder, "GW" & n)), 5) Then Throw New Exception("socat made no COM" & n)
    End Sub

    Protected Function Start(ByVal file As String, ByVal args As String) As Diagnostics.Process
        Dim info As New Diagnostics.ProcessStartInfo(file, args) With {.WorkingDirectory = Folder, .UseShellExecute = False}
        info.RedirectStandardInput = True
        info.RedirectStandardOutput = True
        Dim p = Diagnostics.Process.Start(info)
        Processes.Add(p)
        Return p
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p In Processes
            If Not p.HasExited Then p.Kill()
            p.WaitForExit()
        Next
        IO.Directory.Delete(Folder, True)
    End Sub

End Class
