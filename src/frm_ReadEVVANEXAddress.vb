Public Class frm_ReadEVVANEXAddress
    Public myCaller As Form

    ''' <summary>
    ''' Starts the gateway's telegram mode as frm_Monitor does. DoUpdate fills the group and
    ''' address combos of frm_Main from the next telegram and closes this form.
    ''' </summary>
    Private Sub frm_ReadEVVANEXAddress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If WriteCommandToDaliGateway(&H50, False, 5000) = True Then
            bln_EVVANEXReadAddrMode = True
        Else
            Me.Close()
        End If
    End Sub

    Private Sub frm_ReadEVVANEXAddress_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If bln_EVVANEXReadAddrMode Then
            ' Telegram mode stops with EOT, as in frm_Monitor.KillMonitorMode.
            byt_TxBuffer(0) = &H4
            frm_Main.SerialPort1.DiscardInBuffer()
            frm_Main.SerialPortWriteBytes(1, byt_TxBuffer)
            bln_EVVANEXReadAddrMode = False
        End If
        myCaller.Show()
    End Sub
End Class
