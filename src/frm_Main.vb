''' <summary>
''' Main window that keeps the zone and ballast tables in shared arrays, shows them in two list
''' views and hands numeric command codes to WriteCommandToDaliGateway. On load it reads the serial
''' settings from an INI file in the program folder and blanks the tables. It then fills the pick
''' lists, scans COM1 to COM32 and opens the port through a minimized frm_CommSettings. Received
''' bytes pass one at a time from the port's worker thread through the shared ByteToRead field to
''' DoUpdate on the UI thread. DoUpdate either stores them in byt_RxBuffer or, in monitor or
''' read-address mode, parses seven-byte frames. Clicking a row stores its row number in
''' ZoneSelection or BallastSelection, with 255 meaning none; button handlers use these, change the
''' arrays, send a command and rebuild the lists, and each rebuild clears that list's selection.
''' </summary>
Public Class frm_Main


#Region "Global variables"

    Public _Channel As Integer
    ''' <summary>
    ''' Number of bytes waiting in the port when DataReceived fired; DataReceived reads exactly this
    ''' many.
    ''' </summary>
    Dim Bytenumber As Integer
    ''' <summary>
    ''' Carries each received byte from SerialPort1_DataReceived to DoUpdate. Invoke blocks until
    ''' DoUpdate returns, so the next byte cannot overwrite this one before it is consumed.
    ''' </summary>
    Dim ByteToRead As Byte
    ''' <summary>
    ''' Row number of the highlighted zone in lstv_Zones, or 255 for none. Column 0 of each row
    ''' counts rows from 0, so this value is also the index used to read that row back.
    ''' </summary>
    Public ZoneSelection As Integer
    ''' <summary>
    ''' Row number of the highlighted ballast in lstv_Ballasts, or 255 for none; it doubles as the
    ''' list index in the same way as ZoneSelection.
    ''' </summary>
    Public BallastSelection As Integer
    Dim int_Condition_ptr(24) As Integer

    Dim txt_Command_Ptr As TextBox
    Dim txt_NrCommand_Ptr As TextBox
    Dim txt_Condition_Ptr As TextBox

    Dim bln_Writing As Boolean
#End Region

    ''' <summary>
    ''' Probes COM1 to COM32 by opening and closing each one, and records in COMPorts whether it
    ''' exists and is taken. Usable ports get consecutive _Index values from 0, so COM1 and COM4
    ''' alone would get 0 and 1, with every other port left at 32. Returns 0 when at least one port
    ''' opened, otherwise 1.
    ''' </summary>
    Public Function CheckCOMPorts() As Integer
        Dim ErrorNumber As Integer
        Dim i As Long
        Dim Index As Integer
        Dim Result As Integer
        ' PortName cannot be changed while the port is open, so the port is closed first. Callers
        ' must reopen it afterwards, as both callers do through frm_CommSettings.OpenCOMPort.
        If SerialPort1.IsOpen Then SerialPort1.Close()
        Index = 0   'Index in COM-port array
        Result = 1
        For i = 0 To 31
            ' 32 marks a port that is not usable until a successful open overwrites it.
            COMPorts(i)._Index = 32
            Err.Number = 0
            Try
                SerialPort1.PortName = "COM" & CStr(i + 1)
                SerialPort1.Open()
                SerialPort1.Close()
                COMPorts(i)._Bestaat = True
                COMPorts(i)._Bezet = False
                COMPorts(i)._Index = Index
                Index = Index + 1
                Result = 0
            Catch ex As Exception
                ErrorNumber = Err.Number
                ' A port refused to this program is taken as present but in use, and a port that
                ' cannot be found as absent. 0 (an exception with no Err code) still counts the
                ' port as usable. Any other error leaves the flags untouched and _Index at 32.
                If TypeOf ex Is UnauthorizedAccessException Then
                    COMPorts(i)._Bestaat = True
                    COMPorts(i)._Bezet = True
                ElseIf TypeOf ex Is IO.IOException Then
                    COMPorts(i)._Bestaat = False
                    COMPorts(i)._Bezet = False
                ElseIf ErrorNumber = 0 Then
                    COMPorts(i)._Bestaat = True
                    COMPorts(i)._Bezet = False
                    COMPorts(i)._Index = Index
                    Index = Index + 1
                    Result = 0
                End If
            End Try
        Next
        ' Result becomes 0 on the first usable port and stays 0, so the return value only says
        ' whether any port was found.
        Return Result
    End Function

    ''' <summary>
    ''' Closing the port here stops further DataReceived calls into a closing form. Close waits for
    ''' a running DataReceived, which may wait in Invoke for this thread, so the port is closed on
    ''' another thread while this one goes on handling those calls.
    ''' </summary>
    Private Sub frm_Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If SerialPort1.IsOpen Then
            Dim closer As New System.Threading.Thread(AddressOf SerialPort1.Close)
            closer.Start()
            Do While closer.IsAlive
                Application.DoEvents()
            Loop
        End If
    End Sub
    Private Sub frm_Main_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim index As Integer

        sINIFile = Application.StartupPath & "\PelbeTra.ini"

        ' Val yields 0 for text that does not start with a number, so a damaged INI entry becomes
        ' 0 rather than raising an error.
        int_PC_ComPort = Val(GetFromINI("COMPORT", "Port", "0", sINIFile))
        int_PC_ComBaudrate = Val(GetFromINI("COMPORT", "Baudrate", "4", sINIFile))
        int_PC_ComDataBits = Val(GetFromINI("COMPORT", "Databits", "1", sINIFile))
        int_PC_ComStopBits = Val(GetFromINI("COMPORT", "Stopbits", "0", sINIFile))
        int_PC_ComParity = Val(GetFromINI("COMPORT", "Parity", "0", sINIFile))
        int_PC_ByteDelay = Val(GetFromINI("COMPORT", "Byte_Delay", "1", sINIFile))
        int_PC_DatagramDelay = Val(GetFromINI("COMPORT", "Datagram_Delay", "1000", sINIFile))
        bln_MonitorMode = False

        GenerateBlancoValues()

        ' Adds 21 entries, 0 to 100 in steps of 5, so an entry's index times 5 is its brightness.
        For index = 0 To 100 Step 5
            cmb_Brightness.Items.Add(CStr(index))
        Next
        ' Index 20 is the entry "100", so brightness starts at full.
        cmb_Brightness.SelectedIndex = 20
        ' The item index equals the group number, so SelectedIndex is used directly as the group
        ' value elsewhere, and -1 means no choice yet.
        For index = 0 To 15
            cmb_EVVANEXGroup.Items.Add(CStr(index))
        Next
        cmb_EVVANEXGroup.SelectedIndex = -1
        ' As with the group list, the item index equals the address 0 to 255, which lets DoUpdate
        ' and btn_ZoneEVVANEXEdit_Click move between values and selections without a lookup.
        For index = 0 To 255
            cmb_EVVANEXAddress.Items.Add(CStr(index))
        Next
        cmb_EVVANEXAddress.SelectedIndex = -1

        ' GenerateBlancoValues has just emptied every table, so both lists start empty and both
        ' selections start at 255.
        LaadBallastInfo(False)
        LaadzoneInfo()

        'Instellen pointers
        lng_RxPointer = 0
        System.Threading.Thread.Sleep(2000)
        'Systeem wacht_ 2 sec, voor SerialPort1_DataReceived is uitgevoerd bij opstarten 
        'Setup Serial port
        If CheckCOMPorts() = 0 Then
            frm_CommSettings.WindowState = FormWindowState.Minimized
            frm_CommSettings.Show()
            frm_CommSettings.myCaller = Me
            frm_CommSettings.OpenCOMPort()
            frm_CommSettings.Close()
        Else
            MsgBox("No COM ports found !", vbCritical + vbQuestion + vbSystemModal, "Fout !")
            SerialPort1.Close()
        End If

        lbl_Version.Text = str_Version & " - " & Chr(169) & " Weltenor bvba - " & str_VersionDate
        lbl_Version.Select()
        bln_Writing = False

        ' Every action button and menu stays hidden or disabled from here until EnableButtons is
        ' called.
        DisableButtons()

    End Sub
    ''' <summary>
    ''' Runs on the serial port's worker thread, not the UI thread. Each byte is marshalled to the
    ''' UI thread through Invoke, one call per byte, because DoUpdate touches controls and shared
    ''' receive state.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        Dim bytIndex As Integer

        If SerialPort1.IsOpen Then
            Try
                Bytenumber = SerialPort1.BytesToRead
                For bytIndex = 1 To Bytenumber
                    ByteToRead = SerialPort1.ReadByte
                    ' Invoke is synchronous, so bytes reach DoUpdate in the order they were read
                    ' and each is handled before the next ReadByte.
                    Me.Invoke(New EventHandler(AddressOf DoUpdate))
                Next
            Catch ex As Exception
                MsgBox("read " + ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Consumes ByteToRead on the UI thread. In normal mode it appends the byte to byt_RxBuffer at
    ''' lng_RxPointer. In monitor or read-address mode, lng_RxPointer serves instead as the state of
    ''' a frame parser: byte 2, one group digit, two address digits, two level digits, then byte 3.
    ''' </summary>
    Sub DoUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim index As Integer
        Dim str_Line As String
        Dim frame_ok As Boolean

        ' Both modes off means the byte is stored raw and lng_RxPointer is only a write position
        ' in the buffer.
        If bln_MonitorMode = False And bln_EVVANEXReadAddrMode = False Then
            'Normal mode
            byt_RxBuffer(lng_RxPointer) = ByteToRead
            lng_RxPointer = lng_RxPointer + 1
        Else
            frame_ok = False
            'bln_MonitorMode = True or  bln_EVVANEXReadAddrMode = True
            If ByteToRead = 4 Then
                If bln_MonitorMode Then
                    frm_Monitor.KillMonitorMode()
                    Exit Sub
                End If
                If bln_EVVANEXReadAddrMode Then
                    cmb_EVVANEXAddress.SelectedIndex = -1
                    cmb_EVVANEXGroup.SelectedIndex = -1
                    frm_ReadEVVANEXAddress.Close()
                    Exit Sub
                End If
            End If
            ' Byte 2 restarts the parser from any state, so a frame broken off part way is dropped
            ' when the next one begins.
            If ByteToRead = 2 Then
                lng_RxPointer = 0
            End If
            ' The state is the number of frame bytes accepted so far; any byte that does not fit
            ' the current state sends it back to 0.
            Select Case lng_RxPointer
                Case 0
                    If ByteToRead = 2 Then
                        lng_RxPointer = 1
                    End If
                Case 1
                    ' Only bytes &H30 to &H3F are accepted as digits, and Mod 16 keeps the low
                    ' four bits. &H35 gives group 5, while &H3A gives 10.
                    If (ByteToRead And &HF0) = &H30 Then
                        byt_EVVANEXGroupByte = ByteToRead Mod 16
                        lng_RxPointer = 2
                    Else
                        lng_RxPointer = 0
                    End If
                Case 2
                    If (ByteToRead And &HF0) = &H30 Then
                        ' Address is two hex digits, high one first: &H3A then &H3F gives 16 * 10
                        ' + 15 = 175.
                        byt_EVVANEXAddressByte = 16 * (ByteToRead Mod 16)
                        lng_RxPointer = 3
                    Else
                        lng_RxPointer = 0
                    End If
                Case 3
                    If (ByteToRead And &HF0) = &H30 Then
                        byt_EVVANEXAddressByte = byt_EVVANEXAddressByte + (ByteToRead Mod 16)
                        lng_RxPointer = 4
                    Else
                        lng_RxPointer = 0
                    End If
                Case 4
                    If (ByteToRead And &HF0) = &H30 Then
                        ' Level is built the same way from two digits; &H36 then &H34 gives 16 * 6
                        ' + 4 = 100.
                        byt_EVVANEXLevelByte = 16 * (ByteToRead Mod 16)
                        lng_RxPointer = 5
                    Else
                        lng_RxPointer = 0
                    End If
                Case 5
                    If (ByteToRead And &HF0) = &H30 Then
                        byt_EVVANEXLevelByte = byt_EVVANEXLevelByte + (ByteToRead Mod 16)
                        lng_RxPointer = 6
                    Else
                        lng_RxPointer = 0
                    End If
                Case 6
                    ' Only a closing byte 3 after all six earlier bytes completes a frame;
                    ' anything else discards it.
                    If ByteToRead = 3 Then
                        frame_ok = True
                    Else
                        lng_RxPointer = 0
                    End If
            End Select
            If frame_ok Then
                If bln_MonitorMode And Application.OpenForms.OfType(Of frm_Monitor)().Any() Then
                    ' Group 5, address 175 and level 100 give the line "      5 - 175  -> 100 %".
                    ' The padding keeps the columns lined up for numbers of up to seven and three
                    ' digits.
                    str_Line = CStr(byt_EVVANEXGroupByte).PadLeft(7, " ") & " - "
                    str_Line = str_Line & CStr(byt_EVVANEXAddressByte).PadLeft(3, " ") & "  -> "
                    str_Line = str_Line & CStr(byt_EVVANEXLevelByte).PadLeft(3, " ") & " %"
                    With frm_Monitor.txt_Data
                        .Text = .Text & str_Line & vbCrLf
                        For index = 0 To 4
                            ' Lets the text box repaint before the caret is moved to the end and
                            ' scrolled into view.
                            Application.DoEvents()
                        Next
                        frm_Monitor.txt_Data.Select(frm_Monitor.txt_Data.Text.Length, 0)
                        frm_Monitor.txt_Data.Focus()
                        frm_Monitor.txt_Data.ScrollToCaret()
                    End With
                ElseIf bln_EVVANEXReadAddrMode And Application.OpenForms.OfType(Of frm_Main)().Any() Then
                    ' Works because item index equals value in both lists; the read result appears
                    ' as the current selection for btn_ZoneEVVANEXEdit_Click to use.
                    cmb_EVVANEXGroup.SelectedIndex = byt_EVVANEXGroupByte
                    cmb_EVVANEXAddress.SelectedIndex = byt_EVVANEXAddressByte
                    frm_ReadEVVANEXAddress.Close()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the first count bytes of buffer, each as a one-character string made by Chr. count
    ''' must not exceed the buffer length, and nothing is written while the port is closed.
    ''' </summary>
    Public Sub SerialPortWriteBytes(ByVal count As Integer, ByVal buffer() As Byte)
        Dim Index As Integer
        If SerialPort1.IsOpen Then
            For index = 1 To count
                SerialPort1.Write(Chr(buffer(index - 1)))
                If int_PC_ByteDelay > 0 Then
                End If
            Next
        End If
    End Sub

    Private Sub mnu_Versie_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Versie.Click
        frm_About.Show()
        frm_About.myCaller = Me
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Rebuilds lstv_Ballasts from the ballast arrays for slots 0 to 63. Columns are row number,
    ''' ballast slot, zone slot, and the zone's group and address. With bln_FilterZone set, only
    ''' ballasts linked to the zone in the selected zone row are listed, so ZoneSelection must then
    ''' be a valid row index.
    ''' </summary>
    Public Sub LaadBallastInfo(ByVal bln_FilterZone As Boolean)
        Dim index As Integer
        Dim lstItm As ListViewItem
        Dim vindex As Integer
        lstv_Ballasts.Items.Clear()
        vindex = 0
        For index = 0 To 63
            If bln_BallastExists(index) Then
                If bln_FilterZone = False Then
                    ' vindex counts only the rows actually added, so column 0 always equals the
                    ' row's position in the list, which the click handlers rely on.
                    lstItm = New ListViewItem(CStr(vindex))
                    vindex = vindex + 1
                    lstItm.SubItems.Add(CStr(index))
                    If bln_BallastConn2Zone(index) Then
                        lstItm.SubItems.Add(CStr(byt_Ballast_Zone(index)))
                        If bln_ZoneHasEVVANEXAddr(byt_Ballast_Zone(index)) Then
                            ' Group 3 and address 17 display as " 3 -  17".
                            lstItm.SubItems.Add(CStr(byt_Zone_EVVANEXGroup(byt_Ballast_Zone(index))).PadLeft(2, " ") & " - " & CStr(byt_Zone_EVVANEXAddress(byt_Ballast_Zone(index))).PadLeft(3, " "))
                        Else
                            lstItm.SubItems.Add("")
                        End If
                    Else
                        lstItm.SubItems.Add("")
                        lstItm.SubItems.Add("")
                    End If
                    lstv_Ballasts.Items.Add(lstItm)
                Else
                    ' The filtered branch fills the group and address column without checking
                    ' bln_ZoneHasEVVANEXAddr, so a zone without an address shows its stored 255
                    ' values.
                    If bln_BallastConn2Zone(index) Then
                        If CInt(lstv_Zones.Items(ZoneSelection).SubItems(1).Text) = byt_Ballast_Zone(index) Then
                            lstItm = New ListViewItem(CStr(vindex))
                            vindex = vindex + 1
                            lstItm.SubItems.Add(CStr(index))
                            lstItm.SubItems.Add(CStr(byt_Ballast_Zone(index)))
                            lstItm.SubItems.Add(CStr(byt_Zone_EVVANEXGroup(byt_Ballast_Zone(index))).PadLeft(2, " ") & " - " & CStr(byt_Zone_EVVANEXAddress(byt_Ballast_Zone(index))).PadLeft(3, " "))
                            lstv_Ballasts.Items.Add(lstItm)

                        End If
                    End If
                End If
            End If
        Next

        ' The list was rebuilt and no row is highlighted any more, so the selection is reset to
        ' none.
        BallastSelection = 255
    End Sub
    ''' <summary>
    ''' Rebuilds lstv_Zones for zone slots 0 to 15. Columns are row number, zone slot, group and
    ''' address, with the last two blank when the zone has no address.
    ''' </summary>
    Public Sub LaadzoneInfo()
        Dim index As Integer
        Dim lstItm As ListViewItem
        Dim vindex As Integer
        lstv_Zones.Items.Clear()
        vindex = 0
        For index = 0 To 15
            If bln_ZoneExists(index) Then
                lstItm = New ListViewItem(CStr(vindex))
                vindex = vindex + 1
                lstItm.SubItems.Add(CStr(index))
                If bln_ZoneHasEVVANEXAddr(index) Then
                    lstItm.SubItems.Add(CStr(byt_Zone_EVVANEXGroup(index)))
                    lstItm.SubItems.Add(CStr(byt_Zone_EVVANEXAddress(index)))
                Else
                    lstItm.SubItems.Add("")
                    lstItm.SubItems.Add("")
                End If
                lstv_Zones.Items.Add(lstItm)
            End If
        Next

        ' Any caller that still needs a zone row must pick it again after this reset.
        ZoneSelection = 255
    End Sub

    Private Sub btn_RenewAllBallasts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RenewAllBallasts.Click
        Dim Tekst As String
        Tekst = "Alle bestaande ballasten en bijbehorende koppelingen naar zones worden verwijderd." + vbCrLf + "Alle zones met bijbehorende adressen blijven behouden" + vbCrLf + "Doorgaan ?"
        If MessageBox.Show(Tekst, "Opgepast !", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = vbYes Then
            WriteCommandToDaliGateway(68, False, 300000)
        End If

    End Sub

    ''' <summary>
    ''' Claims the lowest free zone slot and then selects that zone's new row only while command 65
    ''' is sent, clearing the selection again afterwards.
    ''' </summary>
    Private Sub btn_ZoneADD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ZoneADD.Click
        Dim index As Integer
        Dim index2 As Integer
        index = 0

        ' When all 16 slots are taken the loop runs out with index at 16. No row then matches
        ' below, so the command goes out with ZoneSelection still 255.
        For index = 0 To 15
            If bln_ZoneExists(index) = False Then
                bln_ZoneExists(index) = True
                bln_ZoneHasEVVANEXAddr(index) = False
                byt_Zone_EVVANEXAddress(index) = 255
                byt_Zone_EVVANEXGroup(index) = 255
                Exit For
            End If
        Next
        LaadzoneInfo()
        ' Row numbers differ from slot numbers once zones have been deleted, so the new slot's row
        ' is found by matching column 1.
        For index2 = 0 To lstv_Zones.Items.Count - 1
            If CInt(lstv_Zones.Items(index2).SubItems(1).Text) = index Then
                ZoneSelection = index2
                Exit For
            End If
        Next

        WriteCommandToDaliGateway(65, False, 7000)
        ZoneSelection = 255
    End Sub

    ''' <summary>
    ''' A left click highlights the clicked row and stores its row number; clicking the highlighted
    ''' row again clears the selection. The old highlight is removed first so at most one row is
    ''' coloured.
    ''' </summary>
    Private Sub lstv_Ballasts_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstv_Ballasts.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' A value below 64 means a row is highlighted; 255 skips the reset.
            If BallastSelection < 64 Then
                lstv_Ballasts.Items(BallastSelection).ForeColor = Color.Black
                lstv_Ballasts.Items(BallastSelection).BackColor = Color.White
            End If
            If lstv_Ballasts.FocusedItem.SubItems(1).Text <> "" Then
                ' Column 0 is compared, not column 1, because the selection stores row numbers
                ' rather than ballast slots.
                If CInt(lstv_Ballasts.FocusedItem.SubItems(0).Text) = BallastSelection Then
                    lstv_Ballasts.FocusedItem.ForeColor = Color.Black
                    lstv_Ballasts.FocusedItem.BackColor = Color.White
                    BallastSelection = 255
                    lbl_Version.Focus()
                Else
                    lstv_Ballasts.FocusedItem.ForeColor = Color.White
                    lstv_Ballasts.FocusedItem.BackColor = Color.DodgerBlue
                    BallastSelection = CInt(lstv_Ballasts.FocusedItem.SubItems(0).Text)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Left click toggles the zone selection in the same way as the ballast list.
    ''' </summary>
    Private Sub lstv_Zones_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstv_Zones.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If ZoneSelection < 16 Then
                lstv_Zones.Items(ZoneSelection).ForeColor = Color.Black
                lstv_Zones.Items(ZoneSelection).BackColor = Color.White
            End If
            If lstv_Zones.FocusedItem.SubItems(1).Text <> "" Then
                If CInt(lstv_Zones.FocusedItem.SubItems(0).Text) = ZoneSelection Then
                    lstv_Zones.FocusedItem.ForeColor = Color.Black
                    lstv_Zones.FocusedItem.BackColor = Color.White
                    ZoneSelection = 255
                    lbl_Version.Focus()
                Else
                    lstv_Zones.FocusedItem.ForeColor = Color.White
                    lstv_Zones.FocusedItem.BackColor = Color.DodgerBlue
                    ZoneSelection = CInt(lstv_Zones.FocusedItem.SubItems(0).Text)
                End If
            End If
        End If
        ' A right click selects the zone without toggling. It then shows only that zone's ballasts
        ' while the message box is open and restores the full list when it is closed.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If ZoneSelection < 16 Then
                lstv_Zones.Items(ZoneSelection).ForeColor = Color.Black
                lstv_Zones.Items(ZoneSelection).BackColor = Color.White
            End If
            If lstv_Zones.FocusedItem.SubItems(1).Text <> "" Then
                lstv_Zones.FocusedItem.ForeColor = Color.White
                lstv_Zones.FocusedItem.BackColor = Color.DodgerBlue
                ZoneSelection = CInt(lstv_Zones.FocusedItem.SubItems(0).Text)

            End If

            ' This call reads ZoneSelection, so the zone must be selected first;
            ' LaadBallastInfo(False) afterwards also clears BallastSelection.
            LaadBallastInfo(True)
            MessageBox.Show("Gekoppelde ballasten op zone", "Filter", MessageBoxButtons.OK, MessageBoxIcon.Information)
            LaadBallastInfo(False)
        End If
    End Sub

    Private Sub cmb_EVVANEXGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_EVVANEXGroup.SelectedIndexChanged
        lbl_Version.Focus()
    End Sub

    Private Sub cmb_Brightness_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Brightness.SelectedIndexChanged
        lbl_Version.Focus()
    End Sub

    Private Sub cmb_EVVANEXAddress_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_EVVANEXAddress.SelectedIndexChanged
        lbl_Version.Focus()
    End Sub

    Private Sub btn_SearchNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SearchNew.Click
        WriteCommandToDaliGateway(67, False, 300000)
    End Sub

    ''' <summary>
    ''' Needs both a zone row and a ballast row. The arrays are indexed by the slot numbers in
    ''' column 1 of each row, not by row numbers.
    ''' </summary>
    Private Sub btn_BallastZoneLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_BallastZoneLink.Click
        If ZoneSelection > 15 Then
            MsgBox("Selecteer zone", vbCritical, "Opgelet")
            Exit Sub
        End If
        If BallastSelection > 63 Then
            MsgBox("Selecteer Ballast", vbCritical, "Opgelet")
            Exit Sub
        End If
        ' Both arrays are updated before the command is sent and the list is rebuilt afterwards.
        bln_BallastConn2Zone(CInt(lstv_Ballasts.Items(BallastSelection).SubItems(1).Text)) = True
        byt_Ballast_Zone(CInt(lstv_Ballasts.Items(BallastSelection).SubItems(1).Text)) = CInt(lstv_Zones.Items(ZoneSelection).SubItems(1).Text)
        WriteCommandToDaliGateway(70, False, 5000)
        LaadBallastInfo(False)
    End Sub

    ''' <summary>
    ''' Marks the ballast as unlinked, with zone 255 as the no-zone value, before sending command 71
    ''' and rebuilding the list.
    ''' </summary>
    Private Sub btn_BallastZoneUnlink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_BallastZoneUnlink.Click
        If BallastSelection > 63 Then
            MsgBox("Selecteer ballast", vbCritical, "Opgelet")
            Exit Sub
        End If
        bln_BallastConn2Zone(CInt(lstv_Ballasts.Items(BallastSelection).SubItems(1).Text)) = False
        byt_Ballast_Zone(CInt(lstv_Ballasts.Items(BallastSelection).SubItems(1).Text)) = 255
        WriteCommandToDaliGateway(71, False, 5000)
        LaadBallastInfo(False)
    End Sub

    ''' <summary>
    ''' Gives the selected zone the group and address picked in the two lists, sends command 65 and
    ''' then rebuilds both lists. The ballast list also needs rebuilding because it shows each
    ''' ballast's zone address.
    ''' </summary>
    Private Sub btn_ZoneEVVANEXEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ZoneEVVANEXEdit.Click
        If ZoneSelection > 15 Then
            MsgBox("Selecteer zone", vbCritical, "Opgelet")
            Exit Sub
        End If
        If (cmb_EVVANEXAddress.SelectedIndex = -1) Or (cmb_EVVANEXGroup.SelectedIndex = -1) Then
            MsgBox("Selecteer SyriLor groep en adres", vbCritical, "Opgelet")
            Exit Sub
        End If

        bln_ZoneHasEVVANEXAddr(CInt(lstv_Zones.Items(ZoneSelection).SubItems(1).Text)) = True
        ' SelectedIndex is stored as the value because each list's item index equals its number.
        byt_Zone_EVVANEXGroup(CInt(lstv_Zones.Items(ZoneSelection).SubItems(1).Text)) = cmb_EVVANEXGroup.SelectedIndex
        byt_Zone_EVVANEXAddress(CInt(lstv_Zones.Items(ZoneSelection).SubItems(1).Text)) = cmb_EVVANEXAddress.SelectedIndex
        WriteCommandToDaliGateway(65, False, 7000)
        LaadzoneInfo()
        LaadBallastInfo(False)

    End Sub

    Private Sub btn_AllOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AllOn.Click
        WriteCommandToDaliGateway(74, False, 3000)
    End Sub

    Private Sub btn_AllOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AllOff.Click
        WriteCommandToDaliGateway(75, False, 3000)
    End Sub

    ''' <summary>
    ''' Counts lng_Timeout down by one per tick and shows it as three digits, so 5 becomes "004".
    ''' bln_TimeoutFlag is true exactly when the count is 0.
    ''' </summary>
    Private Sub tmr_Timeout_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_Timeout.Tick
        If lng_Timeout > 0 Then
            lng_Timeout = lng_Timeout - 1
            lbl_Busy.Text = CStr(lng_Timeout).PadLeft(3, "0")
        End If
        If lng_Timeout = 0 Then
            bln_TimeoutFlag = True
        Else
            bln_TimeoutFlag = False
        End If
    End Sub

    Private Sub btn_DaliGatewayConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DaliGatewayConnect.Click
        WriteCommandToDaliGateway(73, False, 7000)
    End Sub

    Private Sub btn_BallastTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_BallastTest.Click
        If cmb_Brightness.SelectedIndex = -1 Then
            MsgBox("Selecteer lichtniveau", vbCritical, "Opgelet")
            Exit Sub
        End If
        ' 255 is the no-selection value, so any highlighted row passes.
        If BallastSelection <> 255 Then
            WriteCommandToDaliGateway(69, False, 7000)
        Else
            MsgBox("Selecteer ballast", vbCritical, "Opgelet")
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected zone and then unlinks every ballast that listed it, sending command 71
    ''' once per ballast.
    ''' </summary>
    Private Sub btn_ZoneDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ZoneDelete.Click
        Dim index2 As Integer
        Dim Tekst As String
        Dim ZoneSlot As Integer
        Dim BallastSlot As Byte
        Tekst = "Wil je de zone en bijbehorend adres werkelijk verwijderen ?"
        If MessageBox.Show(Tekst, "Opgepast !", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
            If ZoneSelection <> 255 Then
                ' Read before LaadzoneInfo resets ZoneSelection below.
                ZoneSlot = CInt(lstv_Zones.Items(ZoneSelection).SubItems(1).Text)
                byt_Zone_EVVANEXGroup(ZoneSlot) = 255
                byt_Zone_EVVANEXAddress(ZoneSlot) = 255
                bln_ZoneExists(ZoneSlot) = False
                bln_ZoneHasEVVANEXAddr(ZoneSlot) = False
                WriteCommandToDaliGateway(65, False, 30000)
                LaadzoneInfo()
                ' The ballast list is not rebuilt until after this loop, so row numbers stay valid
                ' while BallastSelection is pointed at each linked row in turn. Column 2 is blank
                ' for unlinked ballasts, which the check skips.
                For index2 = 0 To lstv_Ballasts.Items.Count - 1
                    If lstv_Ballasts.Items(index2).SubItems(2).Text <> "" Then
                        If CInt(lstv_Ballasts.Items(index2).SubItems(2).Text) = ZoneSlot Then
                            BallastSlot = lstv_Ballasts.Items(index2).SubItems(1).Text
                            bln_BallastConn2Zone(BallastSlot) = False
                            byt_Ballast_Zone(BallastSlot) = 255
                            ' Each command 71 sees the row being unlinked as the selected ballast.
                            BallastSelection = index2
                            WriteCommandToDaliGateway(71, False, 5000)
                        End If
                    End If
                Next
                LaadBallastInfo(False)
            Else
                MsgBox("Selecteer zone", vbCritical, "Opgelet")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub btn_ZoneTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ZoneTest.Click
        If cmb_Brightness.SelectedIndex = -1 Then
            MsgBox("Selecteer lichtniveau", vbCritical, "Opgelet")
            Exit Sub
        End If
        If ZoneSelection <> 255 Then
            WriteCommandToDaliGateway(66, False, 7000)
        Else
            MsgBox("Selecteer zone", vbCritical, "Opgelet")
        End If
    End Sub

    Private Sub btn_TestEVVANEX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_TestEVVANEX.Click
        If (cmb_EVVANEXAddress.SelectedIndex = -1) Or (cmb_EVVANEXGroup.SelectedIndex = -1) Then
            MsgBox("Selecteer SyriLor groep en adres", vbCritical, "Opgelet")
            Exit Sub
        End If
        If cmb_Brightness.SelectedIndex = -1 Then
            MsgBox("Selecteer lichtniveau", vbCritical, "Opgelet")
            Exit Sub
        End If
        WriteCommandToDaliGateway(76, False, 7000)
    End Sub
    ''' <summary>
    ''' Both lists are rebuilt from the arrays as they stand after command 77.
    ''' </summary>
    Private Sub btn_DaliGatewayClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DaliGatewayClear.Click
        Dim Tekst As String
        Tekst = "Dali gateway terugzetten naar fabrieksinstellingen ?"
        If MessageBox.Show(Tekst, "Opgepast !", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = vbYes Then
            WriteCommandToDaliGateway(77, False, 7000)
            LaadzoneInfo()
            LaadBallastInfo(False)
        End If
    End Sub

    Private Sub mnu_DaliTester_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_DaliTester.Click
        frm_Paswoord.myCaller = Me
        frm_Paswoord.Show()
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Shows every action button and enables the menus that DisableButtons turns off; the two
    ''' methods cover the same controls.
    ''' </summary>
    Public Sub EnableButtons()
        btn_AllOff.Visible = True
        btn_AllOn.Visible = True
        btn_BallastZoneLink.Visible = True
        btn_BallastZoneUnlink.Visible = True
        btn_BallastTest.Visible = True
        btn_DaliGatewayClear.Visible = True
        btn_ZoneADD.Visible = True
        btn_ZoneEVVANEXEdit.Visible = True
        btn_RenewAllBallasts.Visible = True
        btn_SearchNew.Visible = True
        btn_TestEVVANEX.Visible = True
        btn_ZoneDelete.Visible = True
        btn_ZoneTest.Visible = True
        btn_ReadEVVANEXAddress.Visible = True
        mnu_BallastInfo.Enabled = True
        mnu_Monitor.Enabled = True
        mnu_DaliTester.Enabled = True
    End Sub
    Public Sub DisableButtons()
        btn_AllOff.Visible = False
        btn_AllOn.Visible = False
        btn_BallastZoneLink.Visible = False
        btn_BallastZoneUnlink.Visible = False
        btn_BallastTest.Visible = False
        btn_DaliGatewayClear.Visible = False
        btn_ZoneADD.Visible = False
        btn_ZoneEVVANEXEdit.Visible = False
        btn_RenewAllBallasts.Visible = False
        btn_SearchNew.Visible = False
        btn_TestEVVANEX.Visible = False
        btn_ZoneDelete.Visible = False
        btn_ZoneTest.Visible = False
        btn_ReadEVVANEXAddress.Visible = False
        mnu_BallastInfo.Enabled = False
        mnu_Monitor.Enabled = False
        mnu_DaliTester.Enabled = False
    End Sub

    Private Sub mnu_BallastInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_BallastInfo.Click
        frm_BallastInfo.myCaller = Me
        frm_BallastInfo.Show()
        Me.Hide()

    End Sub

    Private Sub mnu_Monitor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Monitor.Click
        frm_Monitor.myCaller = Me
        frm_Monitor.Show()
        Me.Hide()
    End Sub

    Private Sub btn_ReadEVVANEXAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ReadEVVANEXAddress.Click
        frm_ReadEVVANEXAddress.myCaller = Me
        frm_ReadEVVANEXAddress.Show()
    End Sub

    Private Sub mnu_CommPC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_CommPC.Click
        frm_CommSettings.Show()
        frm_CommSettings.myCaller = Me
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Resets every ballast and zone to absent. 255 is the marker for no zone, no group and no
    ''' address throughout this form.
    ''' </summary>
    Public Sub GenerateBlancoValues()
        Dim index As Integer
        For index = 0 To 63
            bln_BallastExists(index) = False
            bln_BallastConn2Zone(index) = False
            byt_Ballast_Zone(index) = 255
        Next

        For index = 0 To 15
            bln_ZoneExists(index) = False
            bln_ZoneHasEVVANEXAddr(index) = False
            byt_Zone_EVVANEXGroup(index) = 255
            byt_Zone_EVVANEXAddress(index) = 255
        Next
    End Sub

    ''' <summary>
    ''' Rescans the ports and reopens one the same way as frm_Main_Load.
    ''' </summary>
    Private Sub UpdateCOMPoortenToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles UpdateCOMPoortenToolStripMenuItem.Click
        If CheckCOMPorts() = 0 Then
            frm_CommSettings.WindowState = FormWindowState.Minimized
            frm_CommSettings.Show()
            frm_CommSettings.myCaller = Me
            frm_CommSettings.OpenCOMPort()
            frm_CommSettings.Close()
        Else
            MsgBox("Geen COM-poorten beschikbaar", vbCritical + vbQuestion + vbSystemModal, "Fout !")
            SerialPort1.Close()
        End If

    End Sub

End Class
