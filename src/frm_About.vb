Public Class frm_About

    Public myCaller As Form
    Private Sub frm_About_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' myCaller must be set before this form closes.
        myCaller.Show()
    End Sub

    Private Sub frm_About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        lbl_Copyright.Text = Chr(&HA9) & " John"
        txt_Date.Text = str_VersionDate
        txt_Version.Text = str_Version
        ' Moves focus to the label.
        lbl_Copyright.Select()
    End Sub
End Class
