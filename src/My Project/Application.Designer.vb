Namespace My

    Partial Friend Class MyApplication

        ' The default instance of frm_Main is the main form, so frm_Main.SerialPort1 in the
        ' modules is the port of the window the user sees.
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.PelbeTra.frm_Main
        End Sub

    End Class

End Namespace
