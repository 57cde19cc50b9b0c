' Stand-in for the Dali Gateway, the device on the serial port that PelbeTra commissions. It is
' not the gateway's firmware: it speaks the protocol as the program uses it, on its end of a
' pseudo-terminal pair made by socat (the other end is COM1 in the program's folder), over a
' simulated DALI bus. Each change of state is written to standard output; a line on standard
' input changes the bus: "add N", "remove N".
'
'   mono Gateway.exe [--port GW] [--build 12] [short address ...]
Module Gateway

    Private Const STX As Byte = 2, ETX As Byte = 3, EOT As Byte = 4, ENQ As Byte = 5, ACK As Byte = 6

    Private Class Ballast
        Public Level As Integer = 254
    End Class

    ' The simulated DALI bus: its ballasts by short address.
    Private ReadOnly Bus As New SortedDictionary(Of Integer, Ballast)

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
                    Bus(CInt(args(i))) = New Ballast()
            End Select
            i += 1
        Loop

        Dim input As New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite, 1)
        Output = New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Write, IO.FileShare.ReadWrite, 1)
        Dim commands As New Threading.Thread(AddressOf ReadCommands)
        commands.IsBackground = True
        commands.Start()
        Say("gateway build " & Build & "." & Firmware & " on " & path & ", bus: " & String.Join(" ", Bus.Keys))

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
                If b = ENQ Then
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
            If words.Length < 2 Then Continue Do
            Dim n As Integer = CInt(words(1))
            SyncLock Bus
                Select Case words(0)
                    Case "add"
                        Bus(n) = New Ballast()
                        Say("bus: ballast " & n & " added")
                    Case "remove"
                        Bus.Remove(n)
                        Say("bus: ballast " & n & " removed")
                End Select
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
                For Each b As Integer In Bus.Keys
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
        End Select
    End Sub

    ' Ballasts on the bus that the gateway does not know are added; known ones that are gone are
    ' dropped with their links.
    Private Sub Rescan()
        For b As Integer = 0 To 63
            If Bus.ContainsKey(b) And Not Known(b) Then
                Known(b) = True
                Say("ballast " & b & " found")
            ElseIf Known(b) And Not Bus.ContainsKey(b) Then
                Known(b) = False
                Linked(b) = False
                Say("ballast " & b & " dropped")
            End If
        Next
    End Sub

    Private Sub SetLevel(ByVal b As Integer, ByVal level As Integer)
        If Not Bus.ContainsKey(b) Then Exit Sub
        Bus(b).Level = level
        Say("ballast " & b & " level " & level)
    End Sub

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
