''' <summary>
''' Toggles a monitor mode on the DALI gateway with one button, tracked in the shared flag
''' bln_MonitorMode. Starting arms a timeout only when WriteCommandToDaliGateway reports success.
''' The button, the timeout and closing the form all stop it through KillMonitorMode, which writes a
''' byte to frm_Main's serial port and resets the button.
''' </summary>
Public Class frm_Monitor
    Public myCaller As Form
    Private BallastSelection As Integer

    Private Sub btn_Command_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Command.Click
        If bln_MonitorMode = False Then
            If WriteCommandToDaliGateway(&H50, False, 5000) = True Then
                btn_Command.Text = "Stop"
                tmr_Timeout.Enabled = True
                ' 1800000 ms is 30 minutes; after that, Tick ends monitoring and tells the user.
                tmr_Timeout.Interval = 1800000
                tmr_Timeout.Start()
                bln_MonitorMode = True
            End If
        Else
            KillMonitorMode()
        End If
    End Sub

    Private Sub frm_Monitor_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If bln_MonitorMode Then
            KillMonitorMode()
        End If
        ' myCaller must be set by the opening form, or this throws when the form closes.
        myCaller.Show()
    End Sub

    Private Sub frm_Monitor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bln_MonitorMode = False
    End Sub

    Public Sub KillMonitorMode()
        byt_TxBuffer(0) = &H4
        ' Pending received bytes are dropped before the stop byte goes out.
        frm_Main.SerialPort1.DiscardInBuffer()
        frm_Main.SerialPortWriteBytes(1, byt_TxBuffer)

        bln_MonitorMode = False
        tmr_Timeout.Stop()
        tmr_Timeout.Enabled = False
        btn_Command.Text = "Start"
    End Sub

    Private Sub tmr_Timeout_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_Timeout.Tick
        KillMonitorMode()
        btn_Command.Text = "Start"

        MsgBox("Maximum monitortijd overschreden" & vbCrLf & " Start eventueel opnieuw.", MsgBoxStyle.Information, "Opgelet")
    End Sub

    Private Sub btn_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Clear.Click
        txt_Data.Clear()
    End Sub
End Class
