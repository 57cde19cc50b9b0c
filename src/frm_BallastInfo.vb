''' <summary>
''' Lists the ballasts flagged in bln_BallastExists with their levels, fade time and status, and
''' lets the user change one ballast's fade time. The read pass loads the shared int_DaliTest_*
''' variables with an address and a query opcode before each WriteCommandToDaliGateway call.
''' GetDaliInfo then turns the reply left in int_DaliResponse into one or two list columns. Clicking
''' a row stores its row number in BallastSelection and shows a fade-time editor preset to that
''' row's value. The edit button writes the chosen index to DTR, then tells that ballast to store
''' DTR as its fade time.
''' </summary>
Public Class frm_BallastInfo

    Public myCaller As Form
    ''' <summary>
    ''' Row index of the highlighted list item, or &amp;HFF when none is selected; any value below
    ''' 64 is treated as a row index.
    ''' </summary>
    Private BallastSelection As Integer

    ''' <summary>
    ''' Selects how GetDaliInfo formats a reply: level as a percentage, status as two OK/NOK
    ''' columns, fade time as seconds.
    ''' </summary>
    Private Const _display_level As Integer = 0
    Private Const _display_status As Integer = 1
    Private Const _display_fadetime As Integer = 2

    ''' <summary>
    ''' Indexed by the DALI fade time value 0 to 15. The combo box is filled from this array in the
    ''' same order, so its SelectedIndex is the value written to DTR.
    ''' </summary>
    Private FadeTimes As String() = New String(15) {"0.0", "0.7", "1.0", "1.4", "2.0", "2.8", "4.0", "5.7", "8.0", "11.3", "16.0", "22.6", "32.0", "45.3", "64.0", "90.5"}

    'private Dali commands
    Private Const _DCMD_StoreDTRFadeTime As Integer = &H2E
    Private Const _DCMD_StoreDTRFadeRate As Integer = &H2F
    Private Const _DCMD_QueryStatus As Integer = &H90
    Private Const _DCMD_QueryLampfailure As Integer = &H92
    Private Const _DCMD_QueryActualLevel As Integer = &HA0
    Private Const _DCMD_QueryMaxLevel As Integer = &HA1
    Private Const _DCMD_QueryMinLevel As Integer = &HA2
    Private Const _DCMD_QueryFadeTime As Integer = &HA5
    Private Const _DCMD_DTR As Integer = &H1

    Private Sub btn_Read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Read.Click

        Dim Teller As Integer
        Dim ix As Integer
        Dim _lvitem As ListViewItem

        lstv_BallastInfo.Items.Clear()

        ' Teller numbers the rows from 0 in the order they are added, so each row's first column
        ' equals its index in the list, which the selection code relies on.
        Teller = 0
        For ix = 0 To 63
            If bln_BallastExists(ix) = True Then

                ' Set list view
                _lvitem = New ListViewItem(CStr(Teller))
                Teller = Teller + 1
                _lvitem.SubItems.Add(CStr(ix))
                ' All five queries reuse the same address settings and only ByteL changes. After
                ' the row number and address, the columns come out as min, max, actual, fade time,
                ' lamp status and ballast status.
                int_DaliTest_CommandType = 1
                int_DaliTest_AddressType = 2
                int_DaliTest_ByteH = ix
                int_DaliTest_ByteL = _DCMD_QueryMinLevel
                GetDaliInfo(_lvitem, _display_level)
                int_DaliTest_ByteL = _DCMD_QueryMaxLevel
                GetDaliInfo(_lvitem, _display_level)
                int_DaliTest_ByteL = _DCMD_QueryActualLevel
                GetDaliInfo(_lvitem, _display_level)
                int_DaliTest_ByteL = _DCMD_QueryFadeTime
                GetDaliInfo(_lvitem, _display_fadetime)
                int_DaliTest_ByteL = _DCMD_QueryStatus
                GetDaliInfo(_lvitem, _display_status)
                lstv_BallastInfo.Items.Add(_lvitem)

            End If
            ' The editor is hidden because the rows have just been rebuilt.
            lbl_FadeTime.Visible = False
            cmb_FadeTime.Visible = False
            btn_Edit.Visible = False

        Next ix

    End Sub

    ''' <summary>
    ''' Sends the query already loaded into the int_DaliTest_* variables and appends its formatted
    ''' answer to the row. A failed send adds no column, and a reply whose status is not 1 adds a
    ''' single placeholder, even for the status query.
    ''' </summary>
    Private Sub GetDaliInfo(ByVal _lvitem As ListViewItem, ByVal display As Integer)

        Dim i As Integer

        If (WriteCommandToDaliGateway(&H4F, False, 5000) = True) Then   '* Dali request

            If (int_DaliResponseStatus = 1) Then       'Request ok
                Select Case display

                    Case _display_level
                        ' Scales 0 to 254 to a percentage with rounding. For example, a reply of
                        ' 200 gives 78.74 + 0.5, shown as 79 %.
                        _lvitem.SubItems.Add(CStr(CInt(((int_DaliResponse * 100) / 254.0) + 0.5)) & " %")

                    Case _display_fadetime
                        ' The fade time sits in the high nibble. For example, a reply of &H35
                        ' gives index 3, shown as 1.4 s.
                        _lvitem.SubItems.Add(FadeTimes((int_DaliResponse And &HF0) \ &H10) & " s")

                    Case _display_status

                        '   -- Set lamp status
                        i = int_DaliResponse And &H2
                        ' Bit 1 of the status byte flags a lamp failure.
                        If i = &H2 Then
                            _lvitem.SubItems.Add("NOK")
                        Else
                            _lvitem.SubItems.Add("OK")

                        End If
                        '   -- Set Ballast status
                        i = int_DaliResponse And &H1
                        ' Bit 0 of the status byte is reported as the ballast's own status.
                        If i = &H1 Then
                            _lvitem.SubItems.Add("NOK")
                        Else
                            _lvitem.SubItems.Add("OK")
                        End If

                End Select
            Else
                ' Status 0 shows dashes, and any other status except 1 shows ERROR.
                If (int_DaliResponseStatus = 0) Then
                    _lvitem.SubItems.Add("----")
                Else
                    _lvitem.SubItems.Add("ERROR")
                End If


            End If

        End If


    End Sub

    Private Sub frm_BallastInfo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Brings back the form held in myCaller.
        myCaller.Show()
    End Sub

    Private Sub frm_BallastInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ix As Integer
        cmb_FadeTime.Items.Clear()
        ' Entries use the same "x s" text as the fade time column, so the row click can match them
        ' by string.
        For ix = 0 To FadeTimes.Length - 1
            cmb_FadeTime.Items.Add(FadeTimes(ix) & " s")
        Next ix

        BallastSelection = &HFF

    End Sub

    Private Sub lstv_BallastInfo_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstv_BallastInfo.MouseClick
        Dim ix As Integer

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Clears the highlight of the previously selected row before handling the new click.
            If BallastSelection < 64 Then
                lstv_BallastInfo.Items(BallastSelection).ForeColor = Color.Black
                lstv_BallastInfo.Items(BallastSelection).BackColor = Color.White
            End If
            If lstv_BallastInfo.FocusedItem.SubItems(0).Text <> "" Then
                ' Clicking the row that is already selected deselects it and hides the editor.
                If CInt(lstv_BallastInfo.FocusedItem.SubItems(0).Text) = BallastSelection Then
                    lstv_BallastInfo.FocusedItem.ForeColor = Color.Black
                    lstv_BallastInfo.FocusedItem.BackColor = Color.White
                    BallastSelection = &HFF

                    lbl_FadeTime.Visible = False
                    cmb_FadeTime.Visible = False
                    btn_Edit.Visible = False
                    pnl_Comm.Focus()

                Else
                    lstv_BallastInfo.FocusedItem.ForeColor = Color.White
                    lstv_BallastInfo.FocusedItem.BackColor = Color.DodgerBlue
                    BallastSelection = CInt(lstv_BallastInfo.FocusedItem.SubItems(0).Text)

                    lbl_FadeTime.Visible = True
                    cmb_FadeTime.Visible = True
                    btn_Edit.Visible = True
                    ' Preselects the combo entry whose text matches the row's fade time column. If
                    ' none matches, the combo keeps its earlier selection.
                    For ix = 0 To 15
                        If cmb_FadeTime.Items(ix).ToString = lstv_BallastInfo.FocusedItem.SubItems(5).Text Then
                            cmb_FadeTime.SelectedIndex = ix
                            Exit For
                        End If
                    Next
                    pnl_Comm.Focus()
                End If
            End If
        End If
        ' A right click always clears the selection.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If BallastSelection < 64 Then
                lstv_BallastInfo.Items(BallastSelection).ForeColor = Color.Black
                lstv_BallastInfo.Items(BallastSelection).BackColor = Color.White
            End If
            BallastSelection = &HFF

            lbl_FadeTime.Visible = False
            cmb_FadeTime.Visible = False
            btn_Edit.Visible = False
            pnl_Comm.Focus()
        End If

    End Sub

    Private Sub btn_Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Edit.Click

        If cmb_FadeTime.SelectedIndex = -1 Then
            MsgBox("Geen Fade time geselecteerd !", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Step one loads the chosen fade time index into DTR. It must come before the store
        ' command, which copies DTR into the ballast.
        int_DaliTest_CommandType = 2
        int_DaliTest_AddressType = 0
        int_DaliTest_ByteL = cmb_FadeTime.SelectedIndex
        int_DaliTest_ByteH = _DCMD_DTR
        If WriteCommandToDaliGateway(79, False, 5000) = False Then Exit Sub


        int_DaliTest_CommandType = 1
        int_DaliTest_AddressType = 2
        ' The ballast's bus address comes from column 1, not from the row index.
        int_DaliTest_ByteH = CInt(lstv_BallastInfo.Items(BallastSelection).SubItems(1).Text)
        int_DaliTest_ByteL = _DCMD_StoreDTRFadeTime
        If WriteCommandToDaliGateway(&H4F, False, 5000) = False Then Exit Sub
        ' The list is updated only after both sends report success.
        lstv_BallastInfo.Items(BallastSelection).SubItems(5).Text = CStr(cmb_FadeTime.SelectedItem)


    End Sub

End Class
