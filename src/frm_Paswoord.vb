''' <summary>
''' Checks a typed password and, on a match, opens frm_DaliTester and hides itself, handing on
''' myCaller so the chain can return to the form that opened this one.
''' </summary>
Public Class frm_Paswoord
    Public myCaller As Form

    Private Sub frm_Paswoord_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        myCaller.Show()
    End Sub

    Private Sub frm_Paswoord_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btn_Doorgaan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Doorgaan.Click
        If txt_Paswoord.Text = "<PASSWORD>" Then
            txt_Paswoord.Text = ""
            frm_DaliTester.Show()
            ' Passing myCaller on lets frm_DaliTester show the original form again.
            frm_DaliTester.myCaller = myCaller
            Me.Hide()
        Else
            txt_Paswoord.Text = ""
        End If
    End Sub

End Class
