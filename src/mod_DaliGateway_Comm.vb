''' <summary>
''' Talks to the DALI gateway over frm_Main.SerialPort1 using framed messages, and copies its
''' replies into the shared state arrays. WriteCommandToDaliGateway is the entry point: it shows the
''' busy indicator and runs the ENQ/ACK handshake and version check in CheckDaliGateway. It then
''' builds an STX, command, payload, ETX frame in byt_TxBuffer, sends it through
''' TransmitBufferToDaliGateway and passes the reply to ReadFromDaliGateway, which checks for an ACK
''' or decodes a data frame. Every wait shares tmr_Timeout, lng_Timeout, bln_TimeoutFlag,
''' lng_RxPointer and byt_RxBuffer, so each send resets them first. Payload numbers travel as the
''' characters '0' to '?', one per 4-bit nibble, through the Add and Get helpers.
''' </summary>
Module mod_DaliGateway_Comm

    ' De module houdt de overdracht naar de daligateway bij.
    ' Deze module maakt gebruik van mod_PublicVariables voor alle gegevensuitwisseling.

    Private Function CheckDaliGateway() As Boolean
        'Geeft true als gateway gevonden.
        'Geeft ook zijn firmware versie.
        Dim MissingBuilds As String
        ' Checks the gateway in two exchanges. First a single ENQ byte must be answered with ACK
        ' as the first received byte; then an STX 'N' ETX version request must get a reply that
        ' passes the checks and is decoded into int_InterfaceBuild and int_FirmwareBuild. Any
        ' failure shows a message and returns False; success leaves lbl_GatewayVersion visible
        ' with the version text.
        Dim MatchedBuild As Boolean
        Dim int_NeededBuild As Integer
        Dim int_TotalChars As Integer

        ''''Handshake
        byt_TxBuffer(0) = &H5      'ENQ-character

        ' Each wait gets five ticks of 1000 ms; lbl_Busy shows lng_Timeout padded to three digits,
        ' so 5 appears as "005".
        frm_Main.tmr_Timeout.Interval = 1000
        lng_Timeout = 5
        frm_Main.lbl_Busy.Text = CStr(lng_Timeout).PadLeft(3, "0"c)
        bln_TimeoutFlag = False
        frm_Main.tmr_Timeout.Enabled = True
        lng_RxPointer = 0

        ' Clearing the first receive byte keeps a byte left from an earlier exchange from passing
        ' as the ACK tested below.
        byt_RxBuffer(0) = 0

        ' Stale input is dropped before sending, so only the reply to this ENQ can move
        ' lng_RxPointer.
        frm_Main.SerialPort1.DiscardInBuffer()

        frm_Main.SerialPortWriteBytes(1, byt_TxBuffer)

        ' DoEvents keeps the message loop running while waiting, so received bytes and timer
        ' events can be handled; the loop ends on the first byte or on timeout.
        Do Until (bln_TimeoutFlag) Or (lng_RxPointer <> 0)
            Application.DoEvents()
        Loop

        frm_Main.tmr_Timeout.Enabled = False

        ' On timeout byt_RxBuffer(0) is still 0, so a missing reply and a wrong reply both end
        ' here.
        If byt_RxBuffer(0) <> &H6 Then   'Geen ACK
            MessageBox.Show("Dali Gateway niet gevonden !", "Fout", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ''''Versie opvragen
        byt_TxBuffer(0) = &H2     'STX
        byt_TxBuffer(1) = &H4E    'N
        byt_TxBuffer(2) = &H3     'ETX

        int_TotalChars = 3

        frm_Main.tmr_Timeout.Interval = 1000
        lng_Timeout = 5
        frm_Main.lbl_Busy.Text = CStr(lng_Timeout).PadLeft(3, "0"c)
        bln_TimeoutFlag = False
        frm_Main.tmr_Timeout.Enabled = True
        lng_RxPointer = 0
        byt_RxBuffer(0) = 0

        frm_Main.SerialPort1.DiscardInBuffer()

        frm_Main.SerialPortWriteBytes(int_TotalChars, byt_TxBuffer)

        ' The reply is complete once its last received byte is ETX; a timeout before that ends the
        ' check with a message.
        Do
            If (lng_RxPointer <> 0) AndAlso (byt_RxBuffer(lng_RxPointer - 1) = &H3) Then Exit Do
            Application.DoEvents()
            If bln_TimeoutFlag Then
                MessageBox.Show("Geen verbinding met Dali Gateway !", "Fout", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                frm_Main.tmr_Timeout.Enabled = False
                Return False
            End If
        Loop

        frm_Main.tmr_Timeout.Enabled = False

        If (lng_RxPointer <> 0) Then
            ' The loop above only exits with ETX as the last byte, so in practice this checks that
            ' the frame starts with STX.
            If (byt_RxBuffer(lng_RxPointer - 1) <> &H3) Or (byt_RxBuffer(0) <> &H2) Then   'ACK met ETX, STX
                MessageBox.Show("Dali Gateway firmware fout -> verkeerde header karakters !", "Fout", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                frm_Main.lbl_GatewayVersion.Visible = False
                Return False
            End If
        End If

        ''''Versie bepalen
        Dim ptr As Integer
        ' Every byte between STX and ETX must lie in '0' (&H30) to '?' (&H3F), the nibble
        ' characters that AddByteToTXBuffer produces.
        For ptr = 1 To lng_RxPointer - 2
            If (byt_RxBuffer(ptr) < &H30) Or (byt_RxBuffer(ptr) > &H3F) Then
                MessageBox.Show("Dali Gateway firmware fout !-> verkeerde data karakters", "Fout", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                frm_Main.lbl_GatewayVersion.Visible = False
                Return False
            End If
        Next

        ' Characters 1 and 2 hold the interface build; GetByteFromRXBuffer leaves ptr at 3, ready
        ' for the firmware build.
        ptr = 1

        GetByteFromRXBuffer(ptr, int_InterfaceBuild)

        'Controle op vereiste interfacebuild
        MatchedBuild = False
        ' The build is accepted only if it equals one of the entries in int_NeedInterfaceBuild.
        For Each int_NeededBuild In int_NeedInterfaceBuild
            If int_InterfaceBuild = int_NeededBuild Then
                MatchedBuild = True
                Exit For
            End If
        Next

        If MatchedBuild = False Then
            For Each int_NeededBuild In int_NeedInterfaceBuild
                ' Builds the list shown in the message, e.g. required builds 2 and 3 give "2, 3,
                ' ".
                MissingBuilds = MissingBuilds & int_NeededBuild & ", "
            Next
            MessageBox.Show("Fout van interface build (" & int_InterfaceBuild & ") in DaliGateway ! Vereist : " & MissingBuilds, "Fout", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            frm_Main.lbl_GatewayVersion.Visible = False
            Return False
        Else
            frm_Main.lbl_GatewayVersion.Visible = True
            frm_Main.lbl_GatewayVersion.Text = "Ver " & int_InterfaceBuild & "."
        End If

        ' A reply of six bytes or more (STX, four characters, ETX) also carries the firmware build
        ' in characters 3 and 4, so build 3 with firmware 7 shows "Ver 3.7"; a shorter reply shows
        ' firmware 1.
        If lng_RxPointer > 5 Then
            GetByteFromRXBuffer(ptr, int_FirmwareBuild)
            frm_Main.lbl_GatewayVersion.Text &= int_FirmwareBuild
        Else
            frm_Main.lbl_GatewayVersion.Text &= "1"
        End If

        Return True
    End Function

    ''' <summary>
    ''' Sends the first _TotalChars bytes of byt_TxBuffer and waits at most _waittime milliseconds
    ''' for the first reply byte. On timeout it returns False without a message and leaves the
    ''' caller to report it.
    ''' </summary>
    Private Function TransmitBufferToDaliGateway(ByVal _TotalChars As Integer, ByVal _waittime As Long) As Boolean
        'Packet met _TotalChars versturen
        lng_Timeout = _waittime / 1000
        ' _waittime is turned into whole timer ticks of 1000 ms, so 5000 ms gives 5.
        frm_Main.lbl_Busy.Text = CStr(lng_Timeout).PadLeft(3, "0"c)
        frm_Main.tmr_Timeout.Interval = 1000
        bln_TimeoutFlag = False
        frm_Main.tmr_Timeout.Enabled = True
        ' Resetting the pointer and the first byte makes the loop below wait for a fresh reply
        ' instead of the previous frame.
        lng_RxPointer = 0
        byt_RxBuffer(0) = 0

        frm_Main.SerialPort1.DiscardInBuffer()

        frm_Main.SerialPortWriteBytes(_TotalChars, byt_TxBuffer)

        ' Only the first received byte is awaited here. The rest of a data frame is awaited in
        ' CheckDataFromDaliGateway, which starts the timer again for it.
        Do Until (bln_TimeoutFlag) Or (lng_RxPointer <> 0)
            'Wacht tot timeout of tot er data ontvangen is.
            Application.DoEvents()
        Loop

        If (bln_TimeoutFlag) Then
            TransmitBufferToDaliGateway = False
            frm_Main.tmr_Timeout.Enabled = False
            Exit Function
        End If

        frm_Main.tmr_Timeout.Enabled = False

        Return True

    End Function


    ''' <summary>
    ''' Used for commands that the gateway answers with a single ACK byte; _State names the
    ''' operation in the error text. Format prints the received byte as three decimal digits, e.g.
    ''' 21 as "021". The busy indicator is cleared only on success.
    ''' </summary>
    Private Function CheckACKFromDaliGateway(ByVal _State As String) As Boolean

        If byt_RxBuffer(0) <> &H6 Then   'Geen ACK
            MessageBox.Show("Dali Gateway " & _State & " fout -> Geen ACK maar <" & Format(byt_RxBuffer(0), "000") & ">", "Fout", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        Call HideBusy()

        Return True
    End Function

    ''' <summary>
    ''' Checks a data frame after TransmitBufferToDaliGateway has seen its first byte. _Packetlength
    ''' is the expected total byte count including STX and ETX; 0 skips the length check, which is
    ''' how the version reply of varying length is handled.
    ''' </summary>
    Private Function CheckDataFromDaliGateway(ByVal _State As String, ByVal _Packetlength As Integer) As Boolean

        ' The rest of the frame gets the time that the first byte left over.
        frm_Main.tmr_Timeout.Enabled = True
        ' Waits until the last byte received is ETX or until the timer runs out of the time that
        ' is left.
        Do Until ((lng_RxPointer <> 0) AndAlso byt_RxBuffer(lng_RxPointer - 1) = &H3) Or (bln_TimeoutFlag)
            Application.DoEvents()
        Loop

        frm_Main.tmr_Timeout.Enabled = False

        ' Frames of one byte or none skip the format checks; with a positive _Packetlength, the
        ' count check below still rejects them.
        If lng_RxPointer > 1 Then
            If (byt_RxBuffer(lng_RxPointer - 1) <> &H3) Or (byt_RxBuffer(0) <> &H2) Then   'ETX, STX
                MessageBox.Show("Dali Gateway " & _State & " fout -> verkeerde header karakters", "Fout", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Return False

            End If

            ' Same character rule as in CheckDaliGateway: every payload byte must be a nibble
            ' character from '0' to '?'.
            For ptr As Int64 = 1 To lng_RxPointer - 2
                If (byt_RxBuffer(ptr) < &H30) Or (byt_RxBuffer(ptr) > &H3F) Then
                    MessageBox.Show("Dali Gateway " & _State & " fout -> verkeerde data karakters", "Fout", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Return False

                End If
            Next
        End If

        If _Packetlength > 0 Then
            ' e.g. ReadAllBallasts expects 130 bytes: STX, 64 ballasts of two characters each,
            ' then ETX.
            If _Packetlength <> lng_RxPointer Then
                MessageBox.Show("Dali Gateway " & _State & " fout > verkeerd aantal karakters", "Fout", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Return False

            End If
        End If

        Call HideBusy()

        Return True
    End Function

    ''' <summary>
    ''' byt_command is the command letter, _popup adds a success message and _waittime is the reply
    ''' timeout in milliseconds. Returns True only if the gateway check, the send and the reply
    ''' handling in ReadFromDaliGateway all succeed.
    ''' </summary>
    Public Function WriteCommandToDaliGateway(ByVal byt_command As Byte, ByVal _popup As Boolean, ByVal _waittime As Long) As Boolean
        'Verzend een commando naar de DaliGateway brug.
        'In geval van READDATA wordt de hele database vernieuwd.
        'De DaliGateway zal 3 antwoorden mogelijk geven :
        ' ACK : alles gelukt, ga naar Readfromdaligateway()
        ' NACK : er is iets mis met het commando dat verzonden is -> foutmelding geven
        ' Geen respons (=timeout, fout in dataverzending)

        Dim byt As Integer
        Dim int_TotalChars As Integer

        ShowBusy()

        ' The gateway is checked before every command; on failure the main form is reset to blank
        ' data and its buttons are disabled.
        If CheckDaliGateway() = False Then
            'Geen geldige Dali Gateway gevonden.
            frm_Main.GenerateBlancoValues()
            frm_Main.LaadBallastInfo(False)
            frm_Main.LaadzoneInfo()
            frm_Main.DisableButtons()
            HideBusy()

            Return False
        End If

        ' Frame layout: STX at 0, the command letter at 1, the payload from 2 and ETX after the
        ' payload; int_TotalChars always holds the next free position.
        byt_TxBuffer(0) = &H2 ' STX
        int_TotalChars = 2

        byt_TxBuffer(1) = byt_command ' Commando

        'Op basis van het commando worden de juiste karakters achteraan toegevoegd !!
        'Normale nummers met 2 cijfers zijn in twee elkaar aansluitende karakters gesplitst.
        Select Case byt_command

            Case &H41 'A : Zone wijzigen
                Dim byt_Item As Byte
                Dim byt_Group As Byte
                Dim byt_Addressing As Byte

                byt_Item = CByte(frm_Main.lstv_Zones.Items(frm_Main.ZoneSelection).SubItems(1).Text)
                ' A zone item is sent as the single character 48 + item, so zone 5 becomes '5' and
                ' zone 12 becomes '<'; for the zones 0 to 15 that ReadAllData reads, this stays in
                ' the nibble range.
                byt_TxBuffer(2) = 48 + byt_Item
                int_TotalChars += 1

                ' The group byte uses the layout that ReadAllData decodes: &H80 marks an existing
                ' zone, 16 marks a known address and the low nibble holds the group, so group 3
                ' with an address gives 3 + 16 + 128 = 147. An unknown zone sends 0 and 0; an
                ' existing zone without an address sends &H80 and 0.
                If Not bln_ZoneExists(byt_Item) Then
                    'Ongelijk commando geven
                    byt_Group = 0
                    byt_Addressing = &H0
                Else
                    If bln_ZoneHasEVVANEXAddr(byt_Item) Then
                        byt_Group = byt_Zone_EVVANEXGroup(byt_Item) + 16 + &H80
                        byt_Addressing = byt_Zone_EVVANEXAddress(byt_Item)
                    Else
                        byt_Group = &H80
                        byt_Addressing = &H0
                    End If
                End If

                int_TotalChars = AddByteToTXBuffer(byt_Group, int_TotalChars)
                int_TotalChars = AddByteToTXBuffer(byt_Addressing, int_TotalChars)

            Case &H42 'B
                Dim byt_Item As Byte

                byt_Item = CByte(frm_Main.lstv_Zones.Items(frm_Main.ZoneSelection).SubItems(1).Text)
                byt_TxBuffer(2) = 48 + byt_Item
                int_TotalChars += 1

                ' The brightness index is scaled to 254 in twentieths, e.g. index 10 gives 127 and
                ' index 20 gives 254; the Double result is converted to Byte when passed.
                int_TotalChars = AddByteToTXBuffer(frm_Main.cmb_Brightness.SelectedIndex * 254 / 20, int_TotalChars)

            ' Commands with no payload, such as C and D, send only STX, the letter and ETX, three
            ' bytes in all.
            Case &H43 'C
            Case &H44 'D

            Case &H45 'E
                ' The ballast number is taken from the selected list item and sent as two nibble
                ' characters, followed by the scaled brightness.
                int_TotalChars = AddByteToTXBuffer(CByte(frm_Main.lstv_Ballasts.Items(frm_Main.BallastSelection).SubItems(1).Text), int_TotalChars)
                int_TotalChars = AddByteToTXBuffer(frm_Main.cmb_Brightness.SelectedIndex * 254 / 20, int_TotalChars)

            Case &H46 'F
                Dim byt_Item As Byte

                byt_Item = CByte(frm_Main.lstv_Zones.Items(frm_Main.ZoneSelection).SubItems(1).Text)
                byt_TxBuffer(2) = 48 + byt_Item
                int_TotalChars += 1
                int_TotalChars = AddByteToTXBuffer(CByte(frm_Main.lstv_Ballasts.Items(frm_Main.BallastSelection).SubItems(1).Text), int_TotalChars)

            Case &H47 'G
                int_TotalChars = AddByteToTXBuffer(CByte(frm_Main.lstv_Ballasts.Items(frm_Main.BallastSelection).SubItems(1).Text), int_TotalChars)

            Case &H49 'I
            Case &H4A 'J
            Case &H4B 'K

            Case &H4C 'L Blogicx, sequentieel
                'Groep en adressering
                byt = frm_Main.cmb_EVVANEXGroup.SelectedIndex
                byt_TxBuffer(2) = 48 + byt ' Groepreeks
                int_TotalChars += 1
                int_TotalChars = AddByteToTXBuffer(frm_Main.cmb_EVVANEXAddress.SelectedIndex, int_TotalChars)
                ' Vermogen
                int_TotalChars = AddByteToTXBuffer(frm_Main.cmb_Brightness.SelectedIndex * 254 / 20, int_TotalChars)

            Case &H4D 'M
            Case &H4E 'N

            Case &H4F 'O = Dalitestcommand
                'Dalitest command
                byt_TxBuffer(2) = 48 + int_DaliTest_CommandType
                byt_TxBuffer(3) = 48 + int_DaliTest_AddressType
                int_TotalChars += 2
                int_TotalChars = AddByteToTXBuffer(int_DaliTest_ByteH, int_TotalChars)
                int_TotalChars = AddByteToTXBuffer(int_DaliTest_ByteL, int_TotalChars)

            Case &H50 'P
            Case &H51 'Q
        End Select

        ' ETX goes at the first free position, e.g. position 4 for a command with one payload byte
        ' (STX, letter, two characters), so 5 bytes are sent.
        byt_TxBuffer(int_TotalChars) = 3 ' ETX
        int_TotalChars += 1

        ' The send only waits for the first byte; ReadFromDaliGateway then decides, per command,
        ' whether that byte was an ACK or the start of a data frame.
        WriteCommandToDaliGateway = TransmitBufferToDaliGateway(int_TotalChars, _waittime)
        If WriteCommandToDaliGateway = True Then
            WriteCommandToDaliGateway = ReadFromDaliGateway(byt_command)
        Else
            MessageBox.Show("Kijk de verbinding met Dali Gateway na. ", "Fout")
            Exit Function
        End If

        ' The success popup appears only when asked for and when the whole exchange succeeded.
        If _popup = True And WriteCommandToDaliGateway = True Then
            MessageBox.Show("Data overdracht geslaagd ", "Succes")
        End If

    End Function

    ''' <summary>
    ''' Handles the reply for byt_command after the send. ACK-only commands go through
    ''' CheckACKFromDaliGateway, the full reads through ReadAllData or ReadAllBallasts, and N and O
    ''' through CheckDataFromDaliGateway. A command letter without a case here leaves the result
    ''' False.
    ''' </summary>
    Public Function ReadFromDaliGateway(ByVal byt_command As Byte) As Boolean
        'Leest de Dali Gateway bij nadat daar een commando naar is verzonden.

        Dim ptr As Integer

        Select Case byt_command
            Case &H41 'A
                ReadFromDaliGateway = CheckACKFromDaliGateway("Zone wijzigen")
            Case &H42 'B
                ReadFromDaliGateway = CheckACKFromDaliGateway("Testen Zone")
            Case &H43 'C
                If ReadAllData() = True Then
                    MessageBox.Show("DaliGateway bijwerken succes.", "Succes")
                    ReadFromDaliGateway = True
                Else
                    ReadFromDaliGateway = False
                    ' Afgehandeld door ReadAllData()
                End If
            Case &H44 'D
                If ReadAllBallasts() = True Then
                    MessageBox.Show("DaliGateway vernieuwen succes.", "Succes")
                    ReadFromDaliGateway = True
                Else
                    ReadFromDaliGateway = False
                    ' Afgehandeld door ReadAllBallasts()
                End If

            Case &H45 'E
                ReadFromDaliGateway = CheckACKFromDaliGateway("Testen ballast")

            Case &H46 'F
                ReadFromDaliGateway = CheckACKFromDaliGateway("Koppelen ballast op zone")
            Case &H47 'G
                ReadFromDaliGateway = CheckACKFromDaliGateway("Ontkoppelen ballast op zone")

            Case &H49 'I
                If ReadAllData() = True Then
                    MessageBox.Show("DaliGateway uitlezen succes.", "Succes")
                    frm_Main.EnableButtons()
                    ReadFromDaliGateway = True
                Else
                    ' After a failed full read the main form is blanked and its buttons are
                    ' disabled, the same as after a failed gateway check.
                    frm_Main.GenerateBlancoValues()
                    frm_Main.LaadBallastInfo(False)
                    frm_Main.LaadzoneInfo()
                    frm_Main.DisableButtons()
                    ReadFromDaliGateway = False
                    ' Afgehandeld door ReadAllData()
                End If
            Case &H4A 'J
                ReadFromDaliGateway = CheckACKFromDaliGateway("Alles AAN")

            Case &H4B 'K
                ReadFromDaliGateway = CheckACKFromDaliGateway("Alles UIT")

            Case &H4C 'L
                ReadFromDaliGateway = CheckACKFromDaliGateway("B-Galrevia adres testen")

            Case &H4D 'M
                If ReadAllData() = True Then
                    MessageBox.Show("DaliGateway fabrieksinstellingen geslaagd.", "Succes")
                    ReadFromDaliGateway = True
                Else
                    ReadFromDaliGateway = False
                    ' Afgehandeld door ReadAllData()
                End If
            Case &H4E 'N
                ' Answered with STX, the build (2 characters), maybe the firmware (2), ETX.
                ReadFromDaliGateway = CheckDataFromDaliGateway("Firmware opvragen", 0)

            Case &H4F 'O
                ' The test reply is five bytes: STX, a status character, two characters for the
                ' response byte, then ETX.
                ReadFromDaliGateway = CheckDataFromDaliGateway("Lees Dali response", 5)
                If ReadFromDaliGateway = False Then Exit Function

                ' The status character is turned back into a number, so '1' gives 1; only status
                ' '1' carries a response byte in characters 2 and 3.
                int_DaliResponseStatus = byt_RxBuffer(1) - 48
                If byt_RxBuffer(1) = &H31 Then
                    ptr = 2
                    GetByteFromRXBuffer(ptr, int_DaliResponse)
                End If

            Case &H50 'P
                ReadFromDaliGateway = CheckACKFromDaliGateway("Monitormode")


        End Select

        Return ReadFromDaliGateway

    End Function

    ''' <summary>
    ''' Splits one byte into the two characters 48 + high nibble and 48 + low nibble, always within
    ''' '0' to '?'; e.g. &amp;HA5 (165) gives 58 (':') and 53 ('5'). Writes at ptr and ptr + 1 and
    ''' returns the next free position.
    ''' </summary>
    Private Function AddByteToTXBuffer(ByVal byt As Byte, ByVal ptr As Integer) As Integer
        'One byte wordt opgedeeld in 2 aansluitende ASCII karakters "ByteH" "ByteL"
        '"ByteH" bereken je door Byte \ 16
        '"ByteL" bereken je door Mod 16

        'Offset to make it visible as ASCII

        byt_TxBuffer(ptr) = 48 + (byt \ 16)
        byt_TxBuffer(ptr + 1) = 48 + (byt Mod 16)

        Return ptr + 2

    End Function

    ''' <summary>
    ''' Writes a 16-bit value as four nibble characters with the low byte first: ptr and ptr + 1 get
    ''' the low byte's nibbles, ptr + 2 and ptr + 3 the high byte's. For example, &amp;H1234 gives
    ''' characters for 3, 4, 1, 2, matching GetWordFromRXBuffer.
    ''' </summary>
    Private Function AddWordToTXBuffer(ByVal _integer As Integer, ByVal ptr As Integer) As Integer
        'One integer (16 Bits) bestaat uit 4 karakters en wordt opgedeeld in 4 aansluitende ASCII karakters.

        byt_TxBuffer(ptr + 2) = 48 + (_integer \ 4096)
        _integer = _integer Mod 4096

        byt_TxBuffer(ptr + 3) = 48 + (_integer \ 256)
        _integer = _integer Mod 256

        byt_TxBuffer(ptr + 0) = 48 + (_integer \ 16)
        _integer = _integer Mod 16

        byt_TxBuffer(ptr + 1) = 48 + _integer

        Return ptr + 4

    End Function


    ''' <summary>
    ''' Sends exactly _bytes characters of _string, each as two nibble characters. Shorter strings
    ''' are padded with 0 and longer ones are cut off, so "AB" with 3 bytes takes 6 positions and
    ''' ends with two '0' characters.
    ''' </summary>
    Private Function AddStringToTXBuffer(ByVal _string As String, ByVal _bytes As Integer, ByVal ptr As Integer) As Integer
        'Stelt een lettercombinatie voor in X bytes die voorgesteld worden in 2*X verzendbytes.
        Dim byt As Integer

        For x As Integer = 0 To _bytes - 1
            If x < Len(_string) Then
                byt = Asc(_string.Chars(x))
            Else
                byt = 0
            End If

            byt_TxBuffer(ptr) = 48 + (byt \ 16)
            byt = byt Mod 16
            byt_TxBuffer(ptr + 1) = 48 + byt

            ptr += 2
        Next

        Return ptr

    End Function


    ''' <summary>
    ''' Reverses AddByteToTXBuffer: only the low four bits of each character count, so ':' (58) and
    ''' '5' (53) give 16 * 10 + 5 = 165. Moves ptr on by two so that calls can be chained through a
    ''' frame.
    ''' </summary>
    Private Sub GetByteFromRXBuffer(ByRef ptr As Integer, ByRef byt As Byte)
        'One byte is relaying through 2 low-weight byte characters
        byt = 16 * (byt_RxBuffer(ptr) And &HF)
        ptr += 1
        byt += (byt_RxBuffer(ptr) And &HF)
        ptr += 1
    End Sub

    ''' <summary>
    ''' Reads four characters in the order AddWordToTXBuffer writes them: the first two form the low
    ''' byte, then the high byte's nibbles are weighted 4096 and 256. So 3, 4, 1, 2 give 52 + 4096 +
    ''' 512 = 4660 (&amp;H1234).
    ''' </summary>
    Private Sub GetWordFromRXBuffer(ByRef ptr As Integer, ByRef _word As Integer)
        'One Word is relaying through 4 low-weight byte characters
        _word = 16 * (byt_RxBuffer(ptr) And &HF)
        ptr += 1
        _word += (byt_RxBuffer(ptr) And &HF)
        ptr += 1
        _word = _word + 4096 * (byt_RxBuffer(ptr) And &HF)
        ptr += 1
        _word = _word + 256 * (byt_RxBuffer(ptr) And &HF)
        ptr += 1
    End Sub

    ''' <summary>
    ''' Reads _bytes encoded bytes and appends each nonzero one as a character, so the zero padding
    ''' from AddStringToTXBuffer is dropped.
    ''' </summary>
    Private Sub GetStringFromRXBuffer(ByRef ptr As Integer, ByRef _string As String, ByRef _bytes As Integer)
        'Same as above but convert the end result into a letter-sequence.
        Dim byt As Integer

        _string = ""

        For x As Integer = 0 To _bytes - 1
            GetByteFromRXBuffer(ptr, byt)
            If byt <> 0 Then
                _string &= Chr(byt)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Maps the parity letters 'N', 'O' and 'E' to 0, 1 and 2 in place; any other value is left as
    ''' it is.
    ''' </summary>
    Private Sub Asc2Parity(ByRef data As Integer)
        Select Case data
            Case Asc("N")
                data = 0
            Case Asc("O")
                data = 1
            Case Asc("E")
                data = 2
        End Select
    End Sub

    ''' <summary>
    ''' Only 1 gives True; 0 and every other value give False.
    ''' </summary>
    Private Function Int2FalseTrue(ByVal data As Integer) As Boolean

        Select Case data
            Case 0
                Return False
            Case 1
                Return True
            Case Else
                Return False

        End Select

    End Function

    ''' <summary>
    ''' Returns 1 for True and 0 for False.
    ''' </summary>
    Private Function FalseTrue2Int(ByVal bln As Boolean) As Integer
        Select Case bln
            Case False
                Return 0
            Case True
                Return 1
            Case Else
                Return 1
        End Select

    End Function

    ''' <summary>
    ''' Reads the 194-byte reply to a full read: STX, 64 ballast bytes and 16 two-byte zone entries
    ''' as nibble characters (128 + 64), then ETX. Fills the shared ballast and zone arrays and
    ''' reloads both lists on the main form.
    ''' </summary>
    Private Function ReadAllData() As Boolean
        'Vraagt alle data vanuit de interface op.
        Dim ptr As Integer
        Dim byt As Byte
        Dim ballast As Integer
        Dim zone As Integer

        If CheckDataFromDaliGateway("Lees alle data", 194) = False Then
            Return False
        End If

        'Verwerk gegevens Dali gateway van naar Programma
        ptr = 1
        ' Ballast byte layout: &H80 means the ballast exists, and &H10 means it is linked to the
        ' zone held in the low nibble; e.g. &H93 is an existing ballast in zone 3. Unlinked
        ' ballasts get zone &HFF.
        For ballast = 0 To 63
            GetByteFromRXBuffer(ptr, byt)
            If (byt And &H80) <> 0 Then
                bln_BallastExists(ballast) = True
            Else
                bln_BallastExists(ballast) = False
            End If

            If (byt And &H10) <> 0 Then           'Ballast info
                bln_BallastConn2Zone(ballast) = True
                byt_Ballast_Zone(ballast) = CByte(byt And &HF)
            Else
                bln_BallastConn2Zone(ballast) = False
                byt_Ballast_Zone(ballast) = &HFF
            End If
        Next

        For zone = 0 To 15
            GetByteFromRXBuffer(ptr, byt)

            If (byt And &H80) <> 0 Then
                bln_ZoneExists(zone) = True
            Else
                bln_ZoneExists(zone) = False
            End If

            ' Zones use the same flag bits, with the EVVANEX group in the low nibble and the
            ' address in the second byte.
            If (byt And &H10) <> 0 Then               'Zone EVVANEX-info
                bln_ZoneHasEVVANEXAddr(zone) = True
                byt_Zone_EVVANEXGroup(zone) = CByte(byt And &HF)
                GetByteFromRXBuffer(ptr, byt)
                byt_Zone_EVVANEXAddress(zone) = byt
            Else
                ' The address byte is read even when unused, so ptr stays aligned on the next zone
                ' entry.
                GetByteFromRXBuffer(ptr, byt)
                bln_ZoneHasEVVANEXAddr(zone) = False
                byt_Zone_EVVANEXGroup(zone) = &HFF
                byt_Zone_EVVANEXAddress(zone) = &HFF
            End If
        Next

        Call frm_Main.LaadBallastInfo(False)
        Call frm_Main.LaadzoneInfo()

        ReadAllData = True

    End Function

    ''' <summary>
    ''' Decodes ballasts the same way as ReadAllData, for the 130-byte reply that holds only the 64
    ''' ballast bytes; only the ballast list is reloaded.
    ''' </summary>
    Private Function ReadAllBallasts() As Boolean
        'Vraagt alle ballasten op vanuit de interface.
        Dim ptr As Integer
        Dim byt As Byte
        Dim ballast As Integer

        If CheckDataFromDaliGateway("Lees alle ballasten", 130) = False Then
            Return False
        End If

        'Verwerk gegevens Dali gateway van naar Programma
        ptr = 1
        For ballast = 0 To 63
            GetByteFromRXBuffer(ptr, byt)
            If (byt And &H80) <> 0 Then
                bln_BallastExists(ballast) = True
            Else
                bln_BallastExists(ballast) = False
            End If

            If (byt And &H10) <> 0 Then           'Ballast info
                bln_BallastConn2Zone(ballast) = True
                byt_Ballast_Zone(ballast) = CByte(byt And &HF)
            Else
                bln_BallastConn2Zone(ballast) = False
                byt_Ballast_Zone(ballast) = &HFF
            End If
        Next

        Call frm_Main.LaadBallastInfo(False)

        ReadAllBallasts = True

    End Function

    ''' <summary>
    ''' Returns the communication panels to their idle colour and hides the countdown label; the
    ''' tester and ballast info forms are updated only when one of them is open.
    ''' </summary>
    Private Sub HideBusy()
        frm_Main.pnl_Comm.BackColor = Color.WhiteSmoke
        frm_Main.lbl_Busy.Visible = False

        If Application.OpenForms.OfType(Of frm_DaliTester).Any Then
            frm_DaliTester.pnl_Comm.BackColor = Color.WhiteSmoke
        End If

        If Application.OpenForms.OfType(Of frm_BallastInfo).Any Then
            frm_BallastInfo.pnl_Comm.BackColor = Color.WhiteSmoke
        End If

    End Sub

    ''' <summary>
    ''' Marks communication as in progress in red on the main form, and on the tester and ballast
    ''' info forms when they are open.
    ''' </summary>
    Private Sub ShowBusy()
        frm_Main.pnl_Comm.BackColor = Color.Red
        frm_Main.lbl_Busy.Visible = True
        If Application.OpenForms.OfType(Of frm_DaliTester).Any Then
            frm_DaliTester.pnl_Comm.BackColor = Color.Red
        End If

        If Application.OpenForms.OfType(Of frm_BallastInfo).Any Then
            frm_BallastInfo.pnl_Comm.BackColor = Color.Red
        End If
    End Sub


End Module
