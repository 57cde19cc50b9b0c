' The machine around the program in a test: a run folder as working directory, pseudo-terminal
' pairs made by socat and linked as COMn there, and the gateway stand-in on the other end.
Friend Class Bench
    Implements IDisposable

    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "pelbetra-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Processes As New List(Of Diagnostics.Process)
    Private ReadOnly Lines As New List(Of String)
    Private Gateway As Diagnostics.Process

    ' The program's settings, as it names them; each test starts without them.
    Public Shared ReadOnly IniFile As String = Application.StartupPath & "\PelbeTra.ini"

    Public Sub New()
        IO.File.Delete(IniFile)
        IO.Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
    End Sub

    ' Runs body on the form thread with a bench whose COM1 is linked.
    Public Shared Sub Run(ByVal body As Action(Of Bench))
        Using bench As New Bench()
            bench.AddPort(1)
            Ui.Run(Sub() body(bench))
        End Using
    End Sub

    ' Links a pseudo-terminal as COMn; its other end is linked as GWn.
    Public Sub AddPort(ByVal n As Integer)
        Start("socat", String.Format("pty,raw,echo=0,link=COM{0} pty,raw,echo=0,link=GW{0}", n))
        If Not Ui.WaitFor(Function() IO.File.Exists(IO.Path.Combine(Folder, "GW" & n)), 5) Then Throw New Exception("socat made no COM" & n)
    End Sub

    ' Starts the gateway stand-in on GW1 with its command line arguments.
    Public Sub StartGateway(ByVal args As String)
        Dim exe = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Bench).Assembly.Location), "Gateway.exe")
        Gateway = Start("mono", exe & " --port GW1 " & args)
        AddHandler Gateway.OutputDataReceived, Sub(sender, e)
                                                   If e.Data IsNot Nothing Then SyncLock Lines : Lines.Add(e.Data) : End SyncLock
                                               End Sub
        Gateway.BeginOutputReadLine()
        If Not Ui.WaitFor(Function() Said.Any(), 10) Then Throw New Exception("the gateway stand-in did not start")
    End Sub

    ' What the stand-in has printed so far.
    Public ReadOnly Property Said As String()
        Get
            SyncLock Lines
                Return Lines.ToArray()
            End SyncLock
        End Get
    End Property

    ' Whether the stand-in prints the line within a few seconds.
    Public Function Saw(ByVal line As String) As Boolean
        Return Ui.WaitFor(Function() Said.Contains(line), 3)
    End Function

    ' A line on the stand-in's standard input.
    Public Sub Tell(ByVal line As String)
        Gateway.StandardInput.WriteLine(line)
        Gateway.StandardInput.Flush()
        Threading.Thread.Sleep(200)
    End Sub

    ' A gateway that answers ENQ with ACK, N with interface build 12, and every other command
    ' with the given frame.
    Public Sub AnswerWith(ByVal frame As String)
        Dim input As New IO.FileStream(IO.Path.Combine(Folder, "GW1"), IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite, 1)
        Dim output As New IO.FileStream(IO.Path.Combine(Folder, "GW1"), IO.FileMode.Open, IO.FileAccess.Write, IO.FileShare.ReadWrite, 1)
        Dim reader As New Threading.Thread(Sub()
                                               Dim command As Integer = 0
                                               Try
                                                   Do
                                                       Dim b = input.ReadByte()
                                                       If b < 0 Then Exit Do
                                                       Dim reply As String = Nothing
                                                       If b = 5 Then reply = ChrW(6)
                                                       If b = 3 Then reply = If(command = AscW("N"c), ChrW(2) & "0<03" & ChrW(3), frame)
                                                       command = If(b = 2, -1, If(command = -1, b, command))
                                                       If reply IsNot Nothing Then
                                                           Dim data = Text.Encoding.GetEncoding(28591).GetBytes(reply)
                                                           output.Write(data, 0, data.Length)
                                                           output.Flush()
                                                       End If
                                                   Loop
                                               Catch ex As IO.IOException
                                               End Try
                                           End Sub)
        reader.IsBackground = True
        reader.Start()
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
        For Each p In Enumerable.Reverse(Processes)
            If Not p.HasExited Then p.Kill()
            p.WaitForExit()
        Next
        IO.Directory.Delete(Folder, True)
    End Sub

End Class
