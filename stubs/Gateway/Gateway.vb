' Stand-in for the Dali Gateway, the device on the serial port that PelbeTra commissions. It is
' not the gateway's firmware: it speaks the protocol as the program uses it, on its end of a
' pseudo-terminal pair made by socat (the other end is COM1 in the program's folder), over a
' simulated DALI bus. Each change of state is written to standard output. A line on standard
' input changes the bus: "add N" (a second ballast at N answers queries together with the first:
' a collision), "remove N", "fail N" (a lamp failure); or, in telegram mode, sends a telegram:
' "telegram G A L" (SyriLor group, address and level), "eot" (ends the mode).
'
'   mono Gateway.exe [--port GW] [--build 12] [short address ...]
Module Gateway

    Private Const STX As Byte = 2, ETX As Byte = 3, EOT As Byte = 4, ENQ As Byte = 5, ACK As Byte = 6

    Private Class Ballast
        Public Address As Integer
        Public Level As Integer = 254
        Public Min As Integer = 1
        Public Max As Integer = 254
        Public FadeTime As Integer = 0
        Public FadeRate As Integer = 7
        Public LampFailure As Boolean
        Public Dtr As Integer
        Public Groups As Integer
    End Class

    ' The simulated DALI bus.
    Private ReadOnly Bus As New List(Of Ballast)

    ' The gateway's own tables.
    Private ReadOnly Known(63) As Boolean
    Private ReadOnly Linked(63) As Boolean
    Private ReadOnly BallastZone(63) As Integer
    Private ReadOnly ZoneExists(15) As Boolean
    Private ReadOnly ZoneHasAddress(15) As Boolean
    Private ReadOnly ZoneGroup(15) As Integer
    Private ReadOnly ZoneAddress(15) As Integer

    ' Interface build and firmware that N reports.
    Private Build As Integer = 12
    Private Const Firmware As Integer = 3

    Private Output As IO.FileStream
    Private TelegramMode As Boolean

    Sub Main(ByVal args() As String)
        Dim path As String = "GW"
        Dim i As Integer = 0
        Do While i < args.Length
            Select Case args(i)
                Case "--port"
                    i += 1
                    path = args(i)
                Case "--build"
                    i += 1
                    Build = CInt(args(i))
                Case Else
                    Bus.Add(New Ballast With {.Address = CInt(args(i))})
            End Select
            i += 1
        Loop

        Dim input As New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite, 1)
        Output = New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Write, IO.FileShare.ReadWrite, 1)
        Dim commands As New Threading.Thread(AddressOf ReadCommands)
        commands.IsBackground = True
        commands.Start()
        Say("gateway build " & Build & "." & Firmware & " on " & path & ", bus: " & String.Join(" ", Bus.Select(Function(b) b.Address)))

        Dim frame As New List(Of Byte)
        Dim inFrame As Boolean = False
        Do
            Dim b As Integer
            Try
                b = input.ReadByte()
            Catch ex As IO.IOException
                b = -1
            End Try
            ' The other end is gone.
            If b < 0 Then Exit Do
            SyncLock Bus
                If b = EOT And TelegramMode Then
                    TelegramMode = False
                    Say("telegram mode off")
                ElseIf b = ENQ Then
                    Send(ACK)
                ElseIf b = STX Then
                    frame.Clear()
                    inFrame = True
                ElseIf b = ETX And inFrame Then
                    inFrame = False
                    Execute(frame)
                ElseIf inFrame Then
                    frame.Add(CByte(b))
                End If
            End SyncLock
        Loop
    End Sub

    Private Sub ReadCommands()
        Do
            Dim line As String = Console.ReadLine()
            If line Is Nothing Then Exit Sub
            Dim words() As String = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If words.Length = 0 Then Continue Do
            SyncLock Bus
                Try
                    Dim n() As Integer = words.Skip(1).Select(Function(w) CInt(w)).ToArray()
                    Select Case words(0)
                        Case "add"
                            Bus.Add(New Ballast With {.Address = n(0)})
                            Say("bus: ballast " & n(0) & " added")
                        Case "remove"
                            Bus.Remove(Bus.FirstOrDefault(Function(b) b.Address = n(0)))
                            Say("bus: ballast " & n(0) & " removed")
                        Case "fail"
                            For Each b As Ballast In Bus.Where(Function(x) x.Address = n(0))
                                b.LampFailure = True
                            Next
                            Say("bus: ballast " & n(0) & " lamp failure")
                        Case "telegram"
                            If TelegramMode Then Send(STX, CByte(&H30 + n(0)), Hex2(n(1)), Hex2(n(2)), ETX)
                        Case "eot"
                            If TelegramMode Then Send(EOT)
                            TelegramMode = False
                            Say("telegram mode off")
                    End Select
                Catch ex As Exception
                    Say("not understood: " & line)
                End Try
            End SyncLock
        Loop
    End Sub

    Private Sub Execute(ByVal f As List(Of Byte))
        If f.Count = 0 Then Exit Sub
        Select Case ChrW(f(0))
            Case "N"c
                Send(STX, Hex2(Build), Hex2(Firmware), ETX)
            Case "A"c
                Dim zone As Integer = f(1) And 15
                Dim flags As Integer = ByteAt(f, 2)
                ZoneExists(zone) = (flags And &H80) <> 0
                ZoneHasAddress(zone) = ZoneExists(zone) And (flags And &H10) <> 0
                ZoneGroup(zone) = flags And 15
                ZoneAddress(zone) = ByteAt(f, 4)
                If Not ZoneExists(zone) Then
                    Say("zone " & zone & " deleted")
                ElseIf ZoneHasAddress(zone) Then
                    Say("zone " & zone & " group " & ZoneGroup(zone) & " address " & ZoneAddress(zone))
                Else
                    Say("zone " & zone & " stored")
                End If
                Send(ACK)
            Case "B"c
                Dim zone As Integer = f(1) And 15
                For b As Integer = 0 To 63
                    If Known(b) And Linked(b) And BallastZone(b) = zone Then SetLevel(b, ByteAt(f, 2))
                Next
                Send(ACK)
            Case "C"c
                Rescan()
                SendData(True)
            Case "D"c
                For b As Integer = 0 To 63
                    Known(b) = False
                    Linked(b) = False
                Next
                Say("ballasts and links forgotten")
                Rescan()
                SendData(False)
            Case "E"c
                SetLevel(ByteAt(f, 1), ByteAt(f, 3))
                Send(ACK)
            Case "F"c
                Dim b As Integer = ByteAt(f, 2)
                Linked(b) = True
                BallastZone(b) = f(1) And 15
                Say("ballast " & b & " zone " & BallastZone(b))
                Send(ACK)
            Case "G"c
                Dim b As Integer = ByteAt(f, 1)
                Linked(b) = False
                Say("ballast " & b & " unlinked")
                Send(ACK)
            Case "I"c
                SendData(True)
            Case "J"c, "K"c
                For Each b As Ballast In Bus
                    SetLevel(b, If(f(0) = AscW("J"c), 254, 0))
                Next
                Send(ACK)
            Case "L"c
                Dim group As Integer = f(1) And 15
                Dim address As Integer = ByteAt(f, 2)
                For b As Integer = 0 To 63
                    Dim zone As Integer = BallastZone(b)
                    If Known(b) And Linked(b) AndAlso ZoneHasAddress(zone) And ZoneGroup(zone) = group And ZoneAddress(zone) = address Then SetLevel(b, ByteAt(f, 4))
                Next
                Send(ACK)
            Case "M"c
                For zone As Integer = 0 To 15
                    ZoneExists(zone) = False
                    ZoneHasAddress(zone) = False
                Next
                For b As Integer = 0 To 63
                    Linked(b) = False
                Next
                Say("zones and links cleared")
                SendData(True)
            Case "O"c
                DaliCommand(f(1) And 15, f(2) And 15, ByteAt(f, 3), ByteAt(f, 5))
            Case "P"c
                TelegramMode = True
                Say("telegram mode on")
                Send(ACK)
        End Select
    End Sub

    ' Ballasts on the bus that the gateway does not know are added; known ones that are gone are
    ' dropped with their links.
    Private Sub Rescan()
        For b As Integer = 0 To 63
            Dim onBus As Boolean = Bus.Any(Function(x) x.Address = b)
            If onBus And Not Known(b) Then
                Known(b) = True
                Say("ballast " & b & " found")
            ElseIf Known(b) And Not onBus Then
                Known(b) = False
                Linked(b) = False
                Say("ballast " & b & " dropped")
            End If
        Next
    End Sub

    ' A level as DALI sets it: 255 changes nothing, 0 is off, others are kept within min and max.
    Private Sub SetLevel(ByVal address As Integer, ByVal level As Integer)
        For Each b As Ballast In Bus.Where(Function(x) x.Address = address)
            SetLevel(b, level)
        Next
    End Sub

    Private Sub SetLevel(ByVal b As Ballast, ByVal level As Integer)
        If level = 255 Then Exit Sub
        b.Level = If(level = 0, 0, Math.Min(Math.Max(level, b.Min), b.Max))
        Say("ballast " & b.Address & " level " & b.Level)
    End Sub

    ' Command O: a DALI level (type 0), command (1) or extended command (2) to the ballasts that
    ' the address type (0 broadcast, 1 group h, 2 short address h, 3 none) picks. The answer is
    ' status 1 with the value when one ballast answers, 0 when none does, 2 when several collide.
    Private Sub DaliCommand(ByVal type As Integer, ByVal addressing As Integer, ByVal h As Integer, ByVal l As Integer)
        Dim picked As IEnumerable(Of Ballast) = Bus.Where(Function(b) addressing = 0 Or (addressing = 1 And (b.Groups >> h And 1) = 1) Or (addressing = 2 And b.Address = h))
        Dim answers As New List(Of Integer)
        If type = 2 Then
            ' Extended commands go to every ballast; 257 (DTR) is the only one the bus models.
            If h = 1 Then
                For Each b As Ballast In Bus
                    b.Dtr = l
                    Say("ballast " & b.Address & " DTR " & l)
                Next
            End If
        Else
            For Each b As Ballast In picked.ToList()
                If type = 0 Then
                    SetLevel(b, l)
                Else
                    Dim answer As Integer = Command(b, l)
                    If answer >= 0 Then answers.Add(answer)
                End If
            Next
        End If
        If answers.Count = 1 Then
            Send(STX, CByte(&H31), Hex2(answers(0)), ETX)
        Else
            Send(STX, CByte(If(answers.Count = 0, &H30, &H32)), Hex2(0), ETX)
        End If
    End Sub

    ' One ballast's part of a DALI command: the answer to a query, or -1 for none.
    Private Function Command(ByVal b As Ballast, ByVal l As Integer) As Integer
        Select Case l
            Case 0
                SetLevel(b, 0)
            Case 5
                SetLevel(b, b.Max)
            Case 6
                SetLevel(b, b.Min)
            Case 42
                b.Max = b.Dtr
                Say("ballast " & b.Address & " max level " & b.Max)
            Case 43
                b.Min = b.Dtr
                Say("ballast " & b.Address & " min level " & b.Min)
            Case 46
                b.FadeTime = b.Dtr And 15
                Say("ballast " & b.Address & " fade time " & b.FadeTime)
            Case 96 To 111
                b.Groups = b.Groups Or (1 << (l - 96))
                Say("ballast " & b.Address & " in group " & (l - 96))
            Case 112 To 127
                b.Groups = b.Groups And Not (1 << (l - 112))
                Say("ballast " & b.Address & " out of group " & (l - 112))
            Case 144
                Return If(b.LampFailure, 2, 0) Or If(b.Level > 0, 4, 0)
            Case 145
                Return 255
            Case 146
                Return If(b.LampFailure, 255, -1)
            Case 147
                Return If(b.Level > 0, 255, -1)
            Case 152
                Return b.Dtr
            Case 160
                Return b.Level
            Case 161
                Return b.Max
            Case 162
                Return b.Min
            Case 165
                Return b.FadeTime * 16 + b.FadeRate
            Case 192
                Return b.Groups And 255
            Case 193
                Return b.Groups >> 8
        End Select
        Return -1
    End Function

    ' The data frame (ballasts and zones) or the ballast frame (ballasts only).
    Private Sub SendData(ByVal withZones As Boolean)
        Dim frame As New List(Of Byte) From {STX}
        For b As Integer = 0 To 63
            frame.AddRange(Hex2(If(Known(b), &H80, 0) Or If(Linked(b), &H10 Or BallastZone(b), 0)))
        Next
        If withZones Then
            For zone As Integer = 0 To 15
                frame.AddRange(Hex2(If(ZoneExists(zone), &H80, 0) Or If(ZoneHasAddress(zone), &H10 Or ZoneGroup(zone), 0)))
                frame.AddRange(Hex2(If(ZoneHasAddress(zone), ZoneAddress(zone), 0)))
            Next
        End If
        frame.Add(ETX)
        Send(frame.ToArray())
    End Sub

    ' A byte travels as two characters, 0x30 plus the high nibble, then 0x30 plus the low one.
    Private Function Hex2(ByVal value As Integer) As Byte()
        Return New Byte() {CByte(&H30 + (value \ 16)), CByte(&H30 + (value Mod 16))}
    End Function

    Private Function ByteAt(ByVal f As List(Of Byte), ByVal p As Integer) As Integer
        Return 16 * (f(p) And 15) + (f(p + 1) And 15)
    End Function

    Private Sub Send(ByVal ParamArray parts() As Object)
        Dim data As New List(Of Byte)
        For Each part As Object In parts
            If TypeOf part Is Byte Then data.Add(CByte(part)) Else data.AddRange(CType(part, Byte()))
        Next
        Output.Write(data.ToArray(), 0, data.Count)
        Output.Flush()
    End Sub

    Private Sub Say(ByVal line As String)
        Console.WriteLine(line)
        Console.Out.Flush()
    End Sub

End Module
