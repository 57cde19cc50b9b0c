' Lets the user pick a serial port and its line settings, saves the choices to an INI file, and
' reopens the main form's SerialPort1 with them. Load fills the combo boxes and selects entries
' from stored indices, and Activated rebuilds the port list and closes the port while the form is
' shown. Saving or closing the form calls OpenCOMPort, then shows the form in myCaller again. The
' port choice is a position in the COMPorts array, and each combo item's position there is read
' from its _Index field. An _Index above 31 means the stored port is not listed.
Imports System.IO.Ports

Public Class frm_CommSettings
    ''' <summary>
    ''' Form shown again when this one is saved or closed, so it must be set before either happens.
    ''' </summary>
    Public myCaller As Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds SerialPort1 from the current combo selections. Any exception jumps to OpenFailed,
    ''' which shows a message and leaves the port closed.
    ''' </summary>
    Public Sub OpenCOMPort()
        On Error GoTo OpenFailed
        With frm_Main.SerialPort1
            ' The port must be closed before its properties can be changed.
            If .IsOpen Then .Close()
            .ParityReplace = 59
            .BaudRate = CInt(cmb_Baudrate.Text)
            ' Parity items were added in enum order (None, Odd, Even, Mark, Space), so the list
            ' index equals the Parity value.
            .Parity = cmb_Parity.SelectedIndex
            .DataBits = CInt(cmb_Databits.Text)
            ' CInt of "1" or "2" gives StopBits.One or StopBits.Two.
            .StopBits = CInt(cmb_Stopbits.Text)
            ' The COMPorts array index is zero-based, so index 2 becomes "COM3".
            .PortName = "COM" & CStr(int_PC_ComPort + 1)

            .DtrEnable = False
            .RtsEnable = False
            .NewLine = vbCr
            .ReadTimeout = 1000
            .Handshake = IO.Ports.Handshake.None
            .ReceivedBytesThreshold = 1
            .DiscardNull = False
            .Encoding = System.Text.Encoding.GetEncoding(28591)
            .Open()
            ' Drops bytes that arrived before or during opening.
            .DiscardInBuffer()
        End With
OpenDone:
        Exit Sub

OpenFailed:
        COMErrorReport(Err.Number)
        Resume OpenDone
    End Sub

    ''' <summary>
    ''' Chooses the message box text from the error number. Numbers not listed in a case show the
    ''' raw number.
    ''' </summary>
    Sub COMErrorReport(ByVal _error As Long)
        Select Case _error
            Case 8005
                MsgBox("COM-poort reeds bezet !", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal, "Fout !")
            Case 8002, 8021
                MsgBox("COM-poort bestaat niet (meer)!", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal, "Fout !")
            Case Else
                MsgBox("COM-poort error " + Format(_error, ""), MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal, "Fout !")
        End Select
    End Sub

    ''' <summary>
    ''' Stores combo indices rather than values, so Load can select the same entries again.
    ''' </summary>
    Private Sub btn_Opslaan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Opslaan.Click
        int_PC_ComBaudrate = cmb_Baudrate.SelectedIndex
        int_PC_ComParity = cmb_Parity.SelectedIndex
        int_PC_ComDataBits = cmb_Databits.SelectedIndex
        int_PC_ComStopBits = cmb_Stopbits.SelectedIndex
        int_PC_ByteDelay = cmb_ByteDelay.SelectedIndex
        ' Stores the delay value rather than its index, e.g. index 3 is saved as 300, matching the
        ' item text.
        int_PC_DatagramDelay = cmb_DatagramDelay.SelectedIndex * 100

        ' Maps the selected combo row back to its COMPorts position. If no entry matches,
        ' int_PC_ComPort keeps its old value.
        For n = 0 To 31
            If COMPorts(n)._Index = cmb_ComPort.SelectedIndex Then
                int_PC_ComPort = n
                Exit For
            End If
        Next

        AddToINI("COMPORT", "Port", Format(int_PC_ComPort, ""), sINIFile)
        AddToINI("COMPORT", "Baudrate", Format(int_PC_ComBaudrate, ""), sINIFile)
        AddToINI("COMPORT", "Parity", Format(int_PC_ComParity, ""), sINIFile)
        AddToINI("COMPORT", "Databits", Format(int_PC_ComDataBits, ""), sINIFile)
        AddToINI("COMPORT", "Stopbits", Format(int_PC_ComStopBits, ""), sINIFile)
        AddToINI("COMPORT", "Byte_delay", Format(int_PC_ByteDelay, ""), sINIFile)
        AddToINI("COMPORT", "Datagram_delay", Format(int_PC_DatagramDelay, ""), sINIFile)

        OpenCOMPort()

        ' Hiding does not raise FormClosed, so the port is reopened explicitly above.
        Me.Hide()
        myCaller.Show()
    End Sub

    Private Sub frm_CommSettings_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Frees the port while settings are edited, so it can be reopened with new values.
        If frm_Main.SerialPort1.IsOpen Then frm_Main.SerialPort1.Close()
        ' A result of 1 means no ports are available, so the program is shut down.
        If frm_Main.CheckCOMPorts = 1 Then
            MsgBox("Geen COM-poorten beschikbaar", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal, "Fout !")
            frm_Main.Close()
        End If

        ' The list is rebuilt on each activation because ports may have appeared or disappeared.
        ' Only ports with _Bezet False and _Bestaat True are listed.
        cmb_ComPort.Items.Clear()
        For n = 0 To 31
            If (COMPorts(n)._Bezet = False) And (COMPorts(n)._Bestaat = True) Then
                cmb_ComPort.Items.Add("COM" & CStr(n + 1))
            End If
        Next


        ' The stored port is not in the list, so the first listed port is used instead.
        If COMPorts(int_PC_ComPort)._Index > 31 Then
            For n = 0 To 31
                If (COMPorts(n)._Bezet = False) And (COMPorts(n)._Bestaat = True) Then
                    int_PC_ComPort = n
                    Exit For
                End If
            Next
        End If

        cmb_ComPort.SelectedIndex = COMPorts(int_PC_ComPort)._Index
        End Sub

    Private Sub frm_CommSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmb_Baudrate.Items.Add("300")
        cmb_Baudrate.Items.Add("1200")
        cmb_Baudrate.Items.Add("2400")
        cmb_Baudrate.Items.Add("4800")
        cmb_Baudrate.Items.Add("9600")
        cmb_Baudrate.Items.Add("19200")
        cmb_Baudrate.Items.Add("38400")
        cmb_Baudrate.Items.Add("115200")
        ' The stored indices only stay valid if the order of the items added here is kept.
        cmb_Baudrate.SelectedIndex = int_PC_ComBaudrate

        cmb_ComPort.Items.Clear()
        For n = 0 To 31
            If (COMPorts(n)._Bezet = False) And (COMPorts(n)._Bestaat = True) Then
                cmb_ComPort.Items.Add("COM" & CStr(n + 1))
            End If
        Next

        If COMPorts(int_PC_ComPort)._Index > 31 Then
            MsgBox("Ingestelde COM-poort niet gevonden !" & vbCrLf & " Controleer of DaliGateway is aangesloten en in PROG mode staat." & vbCrLf & " Wijzig eventueel COM-poort.", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal, "Fout !")

            For n = 0 To 31
                If (COMPorts(n)._Bezet = False) And (COMPorts(n)._Bestaat = True) Then
                    int_PC_ComPort = n
                    Exit For
                End If
            Next
        End If
        ' No usable port was found even after the fallback, so the form closes.
        If COMPorts(int_PC_ComPort)._Index > 31 Then Me.Close()
        cmb_ComPort.SelectedIndex = COMPorts(int_PC_ComPort)._Index

        cmb_Parity.Items.Add(Parity.None)
        cmb_Parity.Items.Add(Parity.Odd)
        cmb_Parity.Items.Add(Parity.Even)
        cmb_Parity.Items.Add(Parity.Mark)
        cmb_Parity.Items.Add(Parity.Space)
        cmb_Parity.SelectedIndex = int_PC_ComParity

        cmb_Databits.Items.Add("7")
        cmb_Databits.Items.Add("8")
        cmb_Databits.SelectedIndex = int_PC_ComDataBits

        cmb_Stopbits.Items.Add("1")
        cmb_Stopbits.Items.Add("2")
        cmb_Stopbits.SelectedIndex = int_PC_ComStopBits

        For n = 0 To 10
            cmb_ByteDelay.Items.Add(n)
        Next
        cmb_ByteDelay.SelectedIndex = int_PC_ByteDelay

        For n = 0 To 20
            cmb_DatagramDelay.Items.Add(100 * n)
        Next
        ' Converts the stored value back to an index, e.g. 500 gives index 5.
        cmb_DatagramDelay.SelectedIndex = int_PC_DatagramDelay / 100

    End Sub


    Private Sub frm_CommSettings_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Back and the window's close box both end here, so the port is reopened with whatever the
        ' combos show, even unsaved choices.
        OpenCOMPort()
        myCaller.Show()
    End Sub

    Private Sub btn_back_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_back.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clicking a label enables its matching combo box. The same pattern repeats for each setting
    ''' below.
    ''' </summary>
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        cmb_Baudrate.Enabled = True
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        cmb_Parity.Enabled = True
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
        cmb_Databits.Enabled = True
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        cmb_Stopbits.Enabled = True
    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        cmb_ByteDelay.Enabled = True
    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click
        cmb_DatagramDelay.Enabled = True
    End Sub
End Class
