''' <summary>
''' Builds one DALI frame from radio buttons and two combo boxes, sends it through the gateway call,
''' and shows the reply. The command-type buttons (data, command, extended command) and the
''' address-type buttons each refill the combos through LoadCmbByteH and LoadCmbByteL. For extended
''' commands, the command picked in cmb_ByteL also decides what cmb_ByteH holds and which address
''' button is checked. On Send, the choices are copied into the shared int_DaliTest_* variables
''' before WriteCommandToDaliGateway runs, which reads them. Closing the form shows the form held in
''' myCaller again.
''' </summary>
Public Class frm_DaliTester
    ''' <summary>
    ''' FormClosed calls Show on this form, so whoever opens the tester has to assign it first.
    ''' </summary>
    Public myCaller As Form
    ''' <summary>
    ''' Each entry starts with a three-digit code that btn_Send_Click parses with Mid$(..., 1, 3),
    ''' so the code must stay in the first three characters; the text after it is only shown in
    ''' cmb_ByteL.
    ''' </summary>
    Private str_Commands() As String = {"000 Off", "001 Up", "002 Down", "003 Step Up", "004  Step down", "005 Recall max level", _
                                        "006 Recall min level", "007 Step down and off", "008 On and step up", "016 Go to scene 0", _
                                        "017 Go to scene 1", "018 Go to scene 2", "019 Go to scene 3", "020 Go to scene 4", "021 Go to scene 5", _
                                        "022 Go to scene 6", "023 Go to scene 7", "024 Go to scene 8", "025 Go to scene 9", "026 Go to scene 10", _
                                        "027 Go to scene 11", "028 Go to scene 12", "029 Go to scene 13", "030 Go to scene 14", "031 Go to scene 15", _
                                        "032 Reset", "033 Store actual level in DTR", "042 Store DTR as max level", "043 Store DTR as min level", "044 StoreDTR as system failure level ", _
                                        "045 Store DTR as power on level", "046 Store DTR as fade time", "047 Store DTR as fade rate", "064 Store DTR as Scene 0", "065 Store DTR as Scene 0", _
                                        "066 Store DTR as Scene 2", "067 Store DTR as Scene 3", "068 Store DTR as Scene 4", "069 Store DTR as Scene 5", "070 Store DTR as Scene 6", _
                                        "071 Store DTR as Scene 7", "072 Store DTR as Scene 8", "073 Store DTR as Scene 9", "074 Store DTR as Scene 10", "075 Store DTR as Scene 11", _
                                        "076 Store DTR as Scene 12", "077 Store DTR as Scene 13", "078 Store DTR as Scene 14", "079 Store DTR as Scene 15", "096 Add to group 0", _
                                        "097 Add to group 1", "098 Add to group 2", "099 Add to group 3", "100 Add to group 4", "101 Add to group 5", _
                                        "102 Add to group 6", "103 Add to group 7", "104 Add to group 8", "105 Add to group 9", "106 Add to group 10", _
                                        "107 Add to group 11", "108 Add to group 12", "109 Add to group 13", "110 Add to group 14", "111 Add to group 15", _
                                        "112 Remove from group 0", "113 Remove from group 1", "114 Remove from group 2", "115 Remove from group 3", "116 Remove from group 4", _
                                        "117 Remove from group 5", "118 Remove from group 6", "119 Remove from group 7", "120 Remove from group 8", "121 Remove from group 9", _
                                        "122 Remove from group 10", "123 Remove from group 11", "124 Remove from group 12", "125 Remove from group 13", "126 Remove from group 14", _
                                        "127 Remove from group 15", "144 Query status", "145 Query ballast", "146 Query lamp failure", "147 Query lamp power on", _
                                        "148 Query limit error", "149 Query reset state", "150 Query missing short address", "151 Query Version number", "152 Query content DTR", _
                                        "153 Query device type", "154 Query physical min level", "155 Query power failure", "160 Query actual level", "161 Query max level", _
                                        "162 Query min level", "163 Query power on level", "164 Query system failure level", "165 Query fade time/ fade rate", "192 Query groups 0-7", _
                                        "193 Query groups 8-15", "194 Query random address (H)", "195 Query random address (M)", "196 Query random address (L)"}


    ''' <summary>
    ''' btn_Send_Click subtracts 256 from the leading code, so "258 Initialise" is sent as 2 in the
    ''' high byte.
    ''' </summary>
    Private str_ExtCommands() As String = {"256 Terminate", "257 Data transfer register (DTR)", "258 Initialise", "259 Randomise", "260  Compare", "261 Withdraw", _
                                           "264 SearchAdrrH", "265 SearchAddrM", "266 SearchAddrL", "267 Program short address", "268  Verify short address", _
                                           "269 Query short address", "270 Physical selection"}

    ''' <summary>
    ''' Runs parallel to str_ExtCommands by index, and both hold 13 entries: entry n is the caption
    ''' for cmb_ByteH when extended command n is picked. An empty string means the command takes no
    ''' extra byte and hides cmb_ByteH.
    ''' </summary>
    Private str_ExtCmd_Labels() As String = {"", "Data", "", "", "", "", "Address", "Address", "Address", "Short address", "Short address", "", ""}

    Private Sub frm_DaliTester_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        myCaller.Show()

    End Sub

    Private Sub rb_Data_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_Data.CheckedChanged
        If rb_Data.Checked Then
            rb_Broadcast.Enabled = True
            rb_Group.Enabled = True
            rb_Single.Enabled = True
            rb_None.Enabled = True
            ' Data allows all four address types including None; reloading both combos drops any
            ' earlier selection, so address and level must be picked again.
            LoadCmbByteH()
            LoadCmbByteL()
        End If
    End Sub

    Private Sub rb_Command_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_Command.CheckedChanged
        If rb_Command.Checked Then
            rb_Broadcast.Enabled = True
            rb_Group.Enabled = True
            rb_Single.Enabled = True
            ' None is disabled for commands, so a checked None is moved to Broadcast first rather
            ' than leaving a disabled button selected.
            If rb_None.Checked Then rb_Broadcast.Checked = True
            rb_None.Enabled = False

            LoadCmbByteH()

            LoadCmbByteL()
        End If
    End Sub

    Private Sub rb_ExtCommand_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_ExtCommand.CheckedChanged
        If rb_ExtCommand.Checked Then
            ' The user gets no address buttons here; cmb_ByteL_SelectedIndexChanged checks Single
            ' or None itself, depending on the chosen command.
            rb_Broadcast.Enabled = False
            rb_Group.Enabled = False
            rb_Single.Enabled = False
            rb_None.Enabled = False

            LoadCmbByteH()

            LoadCmbByteL()
        End If
    End Sub

    Private Sub rb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_Single.CheckedChanged, rb_None.CheckedChanged, rb_Group.CheckedChanged, rb_Broadcast.CheckedChanged
        ' Refills only the address combo, keeping the command list and its selection in cmb_ByteL.
        If rb_Broadcast.Checked Or rb_Group.Checked Or rb_Single.Checked Or rb_None.Checked Then
            LoadCmbByteH()
        End If
    End Sub

    ''' <summary>
    ''' Fills cmb_ByteH with the address range for the checked address type: Group gives 0 to 15,
    ''' Single 0 to 63, None 0 to 255. Broadcast hides the combo, because btn_Send_Click then sends
    ''' 255 instead.
    ''' </summary>
    Private Sub LoadCmbByteH()
        Dim i As Integer
        Dim iMax As Integer

        cmb_ByteH.Items.Clear()
        If rb_Broadcast.Checked Then
            cmb_ByteH.Visible = False
        Else
            If rb_Data.Checked Or rb_Command.Checked Then 'Because Byte H on commands is still indicating the deviceaddress or the group
                cmb_ByteH.Visible = True

                lbl_ByteH.Text = "Address"

                'iMax is the last address level valid
                If rb_Group.Checked Then iMax = 15
                If rb_Single.Checked Then iMax = 63
                ' If none of these three is checked, iMax stays 0 and the list holds only "0".
                If rb_None.Checked Then iMax = 255

                For i = 0 To iMax
                    cmb_ByteH.Items.Add(CStr(i))
                Next
            End If

            ' Label and visibility are left to cmb_ByteL_SelectedIndexChanged. This branch runs
            ' when that handler checks Single or None, and it rebuilds the same range the handler
            ' just added.
            If rb_ExtCommand.Checked Then 'This will be depending on the command selected --> cmb_byteL
                'iMax is the last address level valid
                If rb_Group.Checked Then iMax = 15
                If rb_Single.Checked Then iMax = 63
                If rb_None.Checked Then iMax = 255

                For i = 0 To iMax
                    cmb_ByteH.Items.Add(CStr(i))
                Next

            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills cmb_ByteL for the checked command type. For Data, btn_Send_Click sends the item index;
    ''' for the two command lists it sends the code parsed from the item text.
    ''' </summary>
    Private Sub LoadCmbByteL()

        Dim i As Integer

        cmb_ByteL.Items.Clear()
        If rb_Data.Checked Then
            'Event will trigger when coming out of an external command and choosing "Data" again
            '--> Memory could have items --> clear

            lbl_ByteL.Text = "Level"

            ' Adds the values 0 through 254, so each index equals the level it shows.
            For i = 0 To 255 - 1
                cmb_ByteL.Items.Add(CStr(i))
            Next
        End If

        If rb_Command.Checked Then
            lbl_ByteL.Text = "Command"

            For i = 0 To str_Commands.Length - 1
                cmb_ByteL.Items.Add(str_Commands(i))
            Next
        End If

        If rb_ExtCommand.Checked Then
            lbl_ByteL.Text = "Ext. Command"

            For i = 0 To str_ExtCommands.Length - 1
                cmb_ByteL.Items.Add(str_ExtCommands(i))
            Next
        End If

    End Sub

    ''' <summary>
    ''' Acts only in extended-command mode, where the picked command decides what cmb_ByteH means;
    ''' its caption comes from str_ExtCmd_Labels at the same index.
    ''' </summary>
    Private Sub cmb_ByteL_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_ByteL.SelectedIndexChanged
        Dim i As Integer

        If rb_ExtCommand.Checked Then


            'cmb_ByteL.SelectedItem Is one of the ext commands: see load_cmbByteL() for the text
            If cmb_ByteL.SelectedIndex > -1 Then
                lbl_ByteH.Text = str_ExtCmd_Labels(cmb_ByteL.SelectedIndex)

                cmb_ByteH.Items.Clear()
                ' Address and Data take a full byte, 0 to 255, and check None. If that changes the
                ' check, rb_CheckedChanged reloads the same 0 to 255 range through LoadCmbByteH.
                If str_ExtCmd_Labels(cmb_ByteL.SelectedIndex) = "Address" Or str_ExtCmd_Labels(cmb_ByteL.SelectedIndex) = "Data" Then
                    For i = 0 To 255
                        cmb_ByteH.Items.Add(i)
                    Next
                    rb_None.Checked = True
                    cmb_ByteH.Visible = True
                ElseIf str_ExtCmd_Labels(cmb_ByteL.SelectedIndex) = "Short address" Then
                    ' Short address takes 0 to 63 and checks Single, whose reload in LoadCmbByteH
                    ' also gives 0 to 63.
                    For i = 0 To 63
                        cmb_ByteH.Items.Add(i)
                    Next
                    rb_Single.Checked = True
                    cmb_ByteH.Visible = True
                Else
                    ' Commands without an extra byte hide the combo and clear its selection, so
                    ' btn_Send_Click sends 0 as the data byte.
                    cmb_ByteH.SelectedIndex = -1
                    cmb_ByteH.Visible = False
                    rb_None.Checked = True
                End If
            Else
                ' With no command selected, the address side is reset to the same hidden, empty
                ' state.
                lbl_ByteH.Text = ""
                cmb_ByteH.SelectedIndex = -1
                cmb_ByteH.Visible = False
                rb_None.Checked = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Validates the selections, copies the form state into the shared int_DaliTest_* variables,
    ''' then calls WriteCommandToDaliGateway and shows the result in txt_Reply.
    ''' </summary>
    Private Sub btn_Send_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Send.Click

        ' Data and Command need an address unless broadcasting; extended commands may be sent with
        ' no byte chosen in cmb_ByteH.
        If rb_ExtCommand.Checked = False Then 'for commandtypes "command" and "data"
            If rb_Broadcast.Checked = False Then 'Not broadcast, need bytehaddress
                If cmb_ByteH.SelectedIndex = -1 Then
                    Exit Sub
                End If
            End If
        End If

        If cmb_ByteL.SelectedIndex = -1 Then
            Exit Sub
        End If

        'gather the task dali parameters in global variables
        If rb_Broadcast.Checked Then int_DaliTest_AddressType = 0
        If rb_Group.Checked Then int_DaliTest_AddressType = 1 ' ets_DaliGroup
        If rb_Single.Checked Then int_DaliTest_AddressType = 2
        If rb_None.Checked Then int_DaliTest_AddressType = 3

        If rb_Data.Checked Then int_DaliTest_CommandType = 0 ' ets_DaliData
        If rb_Command.Checked Then int_DaliTest_CommandType = 1 ' ets_DaliCommand
        If rb_ExtCommand.Checked Then int_DaliTest_CommandType = 2 '  ets_DaliExtendedCommand

        ' For extended commands the bytes are filled the other way round: ByteH gets the command
        ' code minus 256, and ByteL gets the chosen value, or 0 when cmb_ByteH has no selection.
        ' Example: "267 Program short address" with 12 selected gives ByteH 11 and ByteL 12.
        If rb_ExtCommand.Checked Then
            If cmb_ByteH.SelectedIndex = -1 Then
                int_DaliTest_ByteL = 0
            Else
                int_DaliTest_ByteL = cmb_ByteH.SelectedIndex
            End If
            int_DaliTest_ByteH = CInt(Mid$(cmb_ByteL.SelectedItem, 1, 3)) - 256 'Extcommand value has to be modified by subtracting 256
        Else
            If rb_Broadcast.Checked = True Then
                ' Broadcast puts 255 in the address byte in place of a combo value.
                int_DaliTest_ByteH = 255
            Else
                ' The address lists start at 0 and step by 1, so the selected index equals the
                ' address shown.
                int_DaliTest_ByteH = cmb_ByteH.SelectedIndex
            End If

            If rb_Data.Checked Then
                int_DaliTest_ByteL = cmb_ByteL.SelectedIndex
            Else
                ' Commands send the three-digit code rather than the list index, because the codes
                ' have gaps: "016 Go to scene 0" sits at index 9 but sends 16.
                int_DaliTest_ByteL = CInt(Mid$(cmb_ByteL.SelectedItem, 1, 3)) 'With commands deselect item -->line no
            End If
        End If


        ' The reply fields are read only when the call returns True; on False, txt_Reply keeps
        ' whatever text it had before.
        If WriteCommandToDaliGateway(79, False, 5000) Then
            ' Status 1 shows the returned value, 0 shows dashes, and any other status shows ERROR.
            If int_DaliResponseStatus = 1 Then
                txt_Reply.Text = int_DaliResponse
            ElseIf int_DaliResponseStatus = 0 Then
                txt_Reply.Text = "----"
            Else
                txt_Reply.Text = "ERROR"
            End If
        End If
    End Sub

    Private Sub frm_DaliTester_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
