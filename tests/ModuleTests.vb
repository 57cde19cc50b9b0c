' Read a SyriLor address, Ballast Info, Monitor and the Dali tester against the gateway
' stand-in.
Public Class ModuleTests

    ' The main window connected to a stand-in with the given ballasts, all found.
    Private Shared Function Connect(ByVal bench As Bench, ByVal ballasts As String) As frm_Main
        ' Unlike GatewayTests.Connect, this always searches and always clears the set-up messages.
        bench.StartGateway(ballasts)
        Dim main = Ui.Forms.frm_Main
        main.Show()
        main.btn_DaliGatewayConnect.PerformClick()
        main.btn_SearchNew.PerformClick()
        Ui.Messages.Clear()
        Return main
    End Function

    Private Shared Function IsOpen(ByVal name As String) As Boolean
        ' A form that is closed or only hidden counts as not open.
        Return Application.OpenForms.Cast(Of Form).Any(Function(f) f.Name = name AndAlso f.Visible)
    End Function

    Private Shared Function Rows(ByVal list As ListView) As String()
        ' Joins every sub-item of each row with " | ". In the info list, the first field is the
        ' row index.
        Return list.Items.Cast(Of ListViewItem).Select(Function(r) String.Join(" | ", r.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(c) c.Text))).ToArray()
    End Function

    <Fact>
    Public Sub ReadSyriLorAddressFillsTheCombosFromATelegramAndEotClearsThem()
        Bench.Run(Sub(bench)
                Dim main = Connect(bench, "3")
                ' Opening the read form switches the gateway to telegram mode.
                main.btn_ReadEVVANEXAddress.PerformClick()
                Assert.True(bench.Saw("telegram mode on"))
                Assert.True(IsOpen("frm_ReadEVVANEXAddress"))
                ' A telegram for group 3 and address 26 with value 100 sets both combos. The form
                ' then closes, telegram mode ends and the shared flag is cleared.
                bench.Tell("telegram 3 26 100")
                ' The telegram arrives asynchronously, so this waits while pumping messages.
                Assert.True(Ui.WaitFor(Function() Not IsOpen("frm_ReadEVVANEXAddress")))
                Assert.Equal(3, main.cmb_EVVANEXGroup.SelectedIndex)
                Assert.Equal(26, main.cmb_EVVANEXAddress.SelectedIndex)
                Assert.True(bench.Saw("telegram mode off"))
                Assert.False(bln_EVVANEXReadAddrMode)

                ' An end-of-transmission with no telegram also closes the form, but it clears both
                ' combos to -1 and brings the main window back.
                main.btn_ReadEVVANEXAddress.PerformClick()
                bench.Tell("eot")
                Assert.True(Ui.WaitFor(Function() Not IsOpen("frm_ReadEVVANEXAddress")))
                Assert.Equal(-1, main.cmb_EVVANEXGroup.SelectedIndex)
                Assert.Equal(-1, main.cmb_EVVANEXAddress.SelectedIndex)
                Assert.True(main.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub BallastInfoReadsEveryBallastAndChangesAFadeTime()
        Bench.Run(Sub(bench)
                Dim main = Connect(bench, "3 5 17")
                ' Ballast 5 is set to level 127 before the read. That is why its row later shows
                ' 50 % where ballast 3 shows 100 %.
                main.cmb_Brightness.SelectedIndex = 10
                Ui.Click(main.lstv_Ballasts, 1)
                main.btn_BallastTest.PerformClick()
                ' Ballast 5 will report a fault, shown as NOK, and ballast 17 will not answer,
                ' shown as dashes.
                bench.Tell("fail 5")
                bench.Tell("remove 17")
                ' Opening Ballast Info hides the main window.
                main.mnu_BallastInfo.PerformClick()
                Dim info = Ui.Forms.frm_BallastInfo
                Assert.False(main.Visible)
                info.btn_Read.PerformClick()
                ' The row for the unanswered ballast has one field fewer than the answered rows.
                Assert.Equal({"0 | 3 | 1 % | 100 % | 100 % | 0.0 s | OK | OK",
                              "1 | 5 | 1 % | 100 % | 50 % | 0.0 s | NOK | OK",
                              "2 | 17 | ---- | ---- | ---- | ---- | ----"}, Rows(info.lstv_BallastInfo))

                ' Selecting a row shows the edit button and sets the fade combo to that ballast's
                ' index, 0 here.
                Ui.Click(info.lstv_BallastInfo, 1)
                Assert.True(info.btn_Edit.Visible)
                Assert.Equal(0, info.cmb_FadeTime.SelectedIndex)
                ' Index 7 is sent to the selected ballast 5 only, and its row immediately shows
                ' 5.7 s.
                info.cmb_FadeTime.SelectedIndex = 7
                info.btn_Edit.PerformClick()
                Assert.True(bench.Saw("ballast 5 fade time 7"))
                Assert.DoesNotContain("ballast 3 fade time 7", bench.Said)
                Assert.Equal("5.7 s", info.lstv_BallastInfo.Items(1).SubItems(5).Text)
                ' A fresh read confirms the value was stored in ballast 5, while ballast 3 keeps
                ' 0.0 s.
                info.btn_Read.PerformClick()
                Assert.Equal("5.7 s", info.lstv_BallastInfo.Items(1).SubItems(5).Text)
                Assert.Equal("0.0 s", info.lstv_BallastInfo.Items(0).SubItems(5).Text)
                ' Closing the info window brings the main window back.
                info.Close()
                Assert.True(main.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub BallastInfoShowsACollisionAsError()
        Bench.Run(Sub(bench)
                ' Two ballasts at the same address 3 collide. They give a single row with ERROR in
                ' every field after the address.
                Connect(bench, "3 3").mnu_BallastInfo.PerformClick()
                Dim info = Ui.Forms.frm_BallastInfo
                info.btn_Read.PerformClick()
                Assert.Equal({"0 | 3 | ERROR | ERROR | ERROR | ERROR | ERROR"}, Rows(info.lstv_BallastInfo))
            End Sub)
    End Sub

    <Fact>
    Public Sub MonitorShowsTelegramsUntilStoppedOrEndedByTheGateway()
        Bench.Run(Sub(bench)
                Dim main = Connect(bench, "3")
                main.mnu_Monitor.PerformClick()
                Dim monitor = Ui.Forms.frm_Monitor
                ' Starting turns the button into Stop and starts a 1800000 ms, or 30-minute,
                ' timeout timer.
                monitor.btn_Command.PerformClick()
                Assert.Equal("Stop", monitor.btn_Command.Text)
                Assert.Equal(1800000, monitor.tmr_Timeout.Interval)
                Assert.True(monitor.tmr_Timeout.Enabled)
                ' Each telegram adds one line: the group right-aligned in 7 characters, the
                ' address in 3 and the percentage in 3. The empty last line follows the final line
                ' break.
                bench.Tell("telegram 3 26 100")
                bench.Tell("telegram 15 255 0")
                Assert.True(Ui.WaitFor(Function() monitor.txt_Data.Lines.Length > 2))
                Assert.Equal({"      3 -  26  -> 100 %", "     15 - 255  ->   0 %", ""}, monitor.txt_Data.Lines)
                ' Stopping sends telegram mode off, restores Start and stops the timer.
                monitor.btn_Command.PerformClick()
                Assert.True(bench.Saw("telegram mode off"))
                Assert.Equal("Start", monitor.btn_Command.Text)
                Assert.False(monitor.tmr_Timeout.Enabled)
                monitor.btn_Clear.PerformClick()
                Assert.Equal("", monitor.txt_Data.Text)

                ' An end-of-transmission from the gateway also ends monitoring and clears the
                ' shared flag.
                monitor.btn_Command.PerformClick()
                bench.Tell("eot")
                Assert.True(Ui.WaitFor(Function() monitor.btn_Command.Text = "Start"))
                Assert.False(bln_MonitorMode)
            End Sub)
    End Sub

    <Fact>
    Public Sub MonitorAndReadAddressDoNotStartWithoutAck()
        Bench.Run(Sub(bench)
                ' Character 21 refuses every command. EnableButtons is called directly to reach
                ' the menus without connecting.
                bench.AnswerWith(ChrW(21))
                Dim main = Ui.Forms.frm_Main
                main.Show()
                main.EnableButtons()
                main.mnu_Monitor.PerformClick()
                Dim monitor = Ui.Forms.frm_Monitor
                ' A refused start keeps the button at Start and leaves the flag cleared.
                monitor.btn_Command.PerformClick()
                Assert.Equal({"Fout: Dali Gateway Monitormode fout -> Geen ACK maar <021>"}, Ui.Messages)
                Assert.Equal("Start", monitor.btn_Command.Text)
                Assert.False(bln_MonitorMode)
                monitor.Close()
                ' The read form does not open when refused. The two boxes counted are one per
                ' refused start.
                main.btn_ReadEVVANEXAddress.PerformClick()
                Assert.False(IsOpen("frm_ReadEVVANEXAddress"))
                Assert.False(bln_EVVANEXReadAddrMode)
                Assert.Equal(2, Ui.Messages.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub AWrongPasswordOpensNothing()
        Bench.Run(Sub(bench)
                Dim main = Connect(bench, "3")
                main.mnu_DaliTester.PerformClick()
                Dim password = Ui.Forms.frm_Paswoord
                ' A wrong password empties the field and keeps the password window open, without
                ' opening the tester.
                password.txt_Paswoord.Text = "1234"
                password.btn_Doorgaan.PerformClick()
                Assert.Equal("", password.txt_Paswoord.Text)
                Assert.True(password.Visible)
                Assert.False(IsOpen("frm_DaliTester"))
            End Sub)
    End Sub

    ' The tester as frm_Paswoord opens it once the password is right.
    Private Shared Function Tester(ByVal main As frm_Main) As frm_DaliTester
        Dim form = Ui.Forms.frm_DaliTester
        form.Show()
        form.myCaller = main
        main.Hide()
        Return form
    End Function

    Private Shared Sub Pick(ByVal combo As ComboBox, ByVal start As String)
        ' Selects the first item whose text starts with start. FindIndex gives -1 when none
        ' matches, which clears the selection.
        combo.SelectedIndex = combo.Items.Cast(Of Object).ToList().FindIndex(Function(i) CStr(i).StartsWith(start))
    End Sub

    <Fact>
    Public Sub DaliTesterSendsLevelsCommandsAndExtendedCommands()
        Bench.Run(Sub(bench)
                Dim tester = ModuleTests.Tester(Connect(bench, "3 5"))
                ' Single address 3 from ByteH index 3 and level 100 from ByteL index 100. The
                ' reply "----" shows that nothing answered.
                tester.rb_Single.Checked = True
                tester.cmb_ByteH.SelectedIndex = 3
                tester.cmb_ByteL.SelectedIndex = 100
                tester.btn_Send.PerformClick()
                Assert.True(bench.Saw("ballast 3 level 100"))
                Assert.Equal("----", tester.txt_Reply.Text)

                tester.rb_ExtCommand.Checked = True
                Pick(tester.cmb_ByteL, "257")
                Assert.True(tester.rb_None.Checked)
                tester.cmb_ByteH.SelectedIndex = 42
                tester.btn_Send.PerformClick()
                Assert.True(bench.Saw("ballast 5 DTR 42"))

                ' Command 042 sent to single address 3 changes only ballast 3's max level.
                tester.rb_Command.Checked = True
                tester.rb_Single.Checked = True
                tester.cmb_ByteH.SelectedIndex = 3
                Pick(tester.cmb_ByteL, "042")
                tester.btn_Send.PerformClick()
                Assert.True(bench.Saw("ballast 3 max level 42"))
                Assert.DoesNotContain("ballast 5 max level 42", bench.Said)
                ' Query 161 on the same ballast reads back the 42 just stored.
                Pick(tester.cmb_ByteL, "161")
                tester.btn_Send.PerformClick()
                Assert.Equal("42", tester.txt_Reply.Text)

                ' The same query as a broadcast reaches both ballasts, and the reply shows ERROR.
                tester.rb_Broadcast.Checked = True
                tester.btn_Send.PerformClick()
                Assert.Equal("ERROR", tester.txt_Reply.Text)
                ' Group 1 has no members, so the query gets no answer.
                tester.rb_Group.Checked = True
                tester.cmb_ByteH.SelectedIndex = 1
                tester.btn_Send.PerformClick()
                Assert.Equal("----", tester.txt_Reply.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub DaliTesterSendsNothingWithoutAddressOrLevel()
        Bench.Run(Sub(bench)
                Dim tester = ModuleTests.Tester(Connect(bench, "3"))
                Dim before = bench.Said.Length
                tester.btn_Send.PerformClick()
                tester.rb_Single.Checked = True
                tester.cmb_ByteL.SelectedIndex = 100
                tester.btn_Send.PerformClick()
                ' Gives a late send time to show up before the log length is compared.
                Threading.Thread.Sleep(500)
                Assert.Equal(before, bench.Said.Length)
                Assert.Equal("", tester.txt_Reply.Text)
            End Sub)
    End Sub

End Class
