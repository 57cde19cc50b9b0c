' Start, Comm. PC, Update COM poorten and About.
Public Class StartTests

    <Fact>
    Public Sub StartOpensTheConfiguredPortAndKeepsTheGatewayButtonsHidden()
        Using bench As New Bench()
            ' Only COM1 exists. No gateway is started, because start alone does not talk to one.
            bench.AddPort(1)
            Ui.Run(Sub()
                       Dim main = Ui.Forms.frm_Main
                       main.Show()
                       Assert.Empty(Ui.Messages)
                       ' Showing the window opens the configured port without any box.
                       Assert.True(main.SerialPort1.IsOpen)
                       Assert.Equal("COM1", main.SerialPort1.PortName)
                       Assert.Equal(str_Version & " - " & ChrW(169) & " Weltenor bvba - " & str_VersionDate, main.lbl_Version.Text)
                       ' Gateway buttons and menus stay off until a connect succeeds.
                       Assert.False(main.btn_AllOn.Visible)
                       Assert.False(main.mnu_BallastInfo.Enabled)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub StartWithoutComPortsSaysSo()
        Using bench As New Bench()
            Ui.Run(Sub()
                       Dim main = Ui.Forms.frm_Main
                       main.Show()
                       ' With no ports the window shows one error box and opens nothing.
                       Assert.Equal({"Fout !: No COM ports found !"}, Ui.Messages)
                       Assert.False(main.SerialPort1.IsOpen)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub CommSettingsBackKeepsThemAndSaveIsReadAtTheNextStart()
        Using bench As New Bench()
            bench.AddPort(1)
            bench.AddPort(2)
            Ui.Run(Sub()
                       Dim main = Ui.Forms.frm_Main
                       main.Show()
                       Dim settings = Ui.Forms.frm_CommSettings
                       main.mnu_CommPC.PerformClick()
                       Assert.Equal({"COM1", "COM2"}, settings.cmb_ComPort.Items.Cast(Of String))
                       ' The stop-bits combo starts disabled. A click on Label4 unlocks it.
                       Assert.False(settings.cmb_Stopbits.Enabled)
                       Ui.Click(settings.Label4)
                       Assert.True(settings.cmb_Stopbits.Enabled)
                       settings.cmb_Stopbits.SelectedIndex = 1
                       ' Back discards the change: no settings file is written, and the window
                       ' returns with the port still open.
                       settings.btn_back.PerformClick()
                       Assert.False(IO.File.Exists(Bench.IniFile))
                       Assert.True(main.Visible)
                       Assert.True(main.SerialPort1.IsOpen)

                       main.mnu_CommPC.PerformClick()
                       settings = Ui.Forms.frm_CommSettings
                       settings.cmb_ComPort.SelectedIndex = 1
                       settings.cmb_Stopbits.SelectedIndex = 1
                       ' Save switches to COM2 and stop-bits index 1, which is StopBits.Two. The
                       ' file stores the index, not the enum name.
                       settings.btn_Opslaan.PerformClick()
                       Assert.Equal("COM2", main.SerialPort1.PortName)
                       Assert.Equal(IO.Ports.StopBits.Two, main.SerialPort1.StopBits)
                       Assert.Contains("Stopbits=1", IO.File.ReadAllLines(Bench.IniFile))
                       main.Close()

                       ' A new main window reads the saved file and opens COM2 with two stop bits.
                       main = Ui.Forms.frm_Main
                       main.Show()
                       Assert.True(main.SerialPort1.IsOpen)
                       Assert.Equal("COM2", main.SerialPort1.PortName)
                       Assert.Equal(IO.Ports.StopBits.Two, main.SerialPort1.StopBits)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateComPortsFindsANewPortAndReopensTheConfiguredOne()
        Using bench As New Bench()
            bench.AddPort(1)
            Ui.Run(Sub()
                       Dim main = Ui.Forms.frm_Main
                       main.Show()
                       ' COMPorts is indexed by port number minus one, so entry 2 is COM3. After
                       ' the update it exists with _Index 1, second in the found list.
                       Assert.False(COMPorts(2)._Bestaat)
                       bench.AddPort(3)
                       main.UpdateCOMPoortenToolStripMenuItem.PerformClick()
                       Assert.True(COMPorts(2)._Bestaat)
                       Assert.Equal(1, COMPorts(2)._Index)
                       ' The update reopens the configured COM1 rather than the new port.
                       Assert.Equal("COM1", main.SerialPort1.PortName)
                       Assert.True(main.SerialPort1.IsOpen)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsVersionAndDateAndReturnsToTheMainWindow()
        Using bench As New Bench()
            Ui.Run(Sub()
                       Dim main = Ui.Forms.frm_Main
                       main.Show()
                       ' About hides the main window. Closing About shows the main window again.
                       main.mnu_Versie.PerformClick()
                       Dim about = Ui.Forms.frm_About
                       Assert.True(about.Visible)
                       Assert.False(main.Visible)
                       Assert.Equal(str_Version, about.txt_Version.Text)
                       Assert.Equal(str_VersionDate, about.txt_Date.Text)
                       about.Close()
                       Assert.True(main.Visible)
                   End Sub)
        End Using
    End Sub

End Class
