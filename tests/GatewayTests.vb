' The main window's gateway commands against the gateway stand-in.
Public Class GatewayTests

    ' The main window connected to the stand-in, after "Zoek nieuwe" when search is set.
    Private Shared Function Connect(Optional ByVal search As Boolean = True) As frm_Main
        ' Takes the project's default frm_Main instance. It is shown before any click because
        ' showing it opens the configured serial port, as StartTests checks, and the connect click
        ' talks over that port.
        Dim main = Ui.Forms.frm_Main
        main.Show()
        main.btn_DaliGatewayConnect.PerformClick()
        If search Then main.btn_SearchNew.PerformClick()
        Return main
    End Function

    ' A new main window connected to a stand-in with ballasts 3, 5 and 17, all found, zone 0
    ' added, and ballasts 3 and 5 linked to it; zone 0 stays selected.
    Private Shared Function Commissioned(ByVal bench As Bench) As frm_Main
        bench.StartGateway("3 5 17")
        Dim main = Connect()
        main.btn_ZoneADD.PerformClick()
        ' The simulated click makes zone 0 the selected zone that the link button uses.
        Ui.Click(main.lstv_Zones, 0)
        ' Rows 0 and 1 hold ballasts 3 and 5. Ballast 17 in row 2 stays unlinked, and several
        ' tests use it as the ballast that must not react.
        For Each row In {0, 1}
            Ui.Click(main.lstv_Ballasts, row)
            main.btn_BallastZoneLink.PerformClick()
        Next
        ' Drops the boxes shown during set-up so that a test's message assertions see only its
        ' own.
        Ui.Messages.Clear()
        Return main
    End Function

    ''' <summary>
    ''' Text of sub-item c for each row, top to bottom. On ballasts, column 1 is the address, 2 the
    ''' linked zone (empty when unlinked) and 3 the group and address. On zones, column 1 is the
    ''' zone, 2 the group and 3 the address.
    ''' </summary>
    Private Shared Function Column(ByVal list As ListView, ByVal c As Integer) As String()
        Return list.Items.Cast(Of ListViewItem).Select(Function(item) item.SubItems(c).Text).ToArray()
    End Function

    <Fact>
    Public Sub ConnectReadsTheGatewaysBallastsAndZones()
        Bench.Run(Sub(bench)
                Commissioned(bench).Close()
                Dim main = Connect(False)
                Assert.Equal("Ver 12.3", main.lbl_GatewayVersion.Text)
                Assert.Contains("Succes: DaliGateway uitlezen succes.", Ui.Messages)
                Assert.True(main.btn_AllOn.Visible)
                Assert.True(main.mnu_Monitor.Enabled)
                Assert.Equal({"3", "5", "17"}, Column(main.lstv_Ballasts, 1))
                ' Ballasts 3 and 5 read back as linked to zone 0. Ballast 17 was never linked, so
                ' its zone column is empty.
                Assert.Equal({"0", "0", ""}, Column(main.lstv_Ballasts, 2))
                Assert.Equal({"0"}, Column(main.lstv_Zones, 1))
                Assert.True(WriteCommandToDaliGateway(&H4E, False, 7000))
            End Sub)
    End Sub

    <Fact>
    Public Sub ConnectWithoutAGatewayOrWithAnotherBuildFails()
        Bench.Run(Sub(bench)
                ' No gateway has been started on this bench yet, so the only box shown is the
                ' not-found error.
                Dim main = Connect(False)
                Assert.Equal({"Fout: Dali Gateway niet gevonden !"}, Ui.Messages)
                Assert.False(main.btn_AllOn.Visible)
                Ui.Messages.Clear()
                bench.StartGateway("--build 11 3")
                main.btn_DaliGatewayConnect.PerformClick()
                ' The text must match exactly, including the trailing comma and space.
                Assert.Equal({"Fout: Fout van interface build (11) in DaliGateway ! Vereist : 12, "}, Ui.Messages)
                ' A failed build check leaves the version label and the gateway buttons hidden.
                Assert.False(main.lbl_GatewayVersion.Visible)
                Assert.False(main.btn_AllOn.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub AWrongDataFrameIsRefused()
        ' Characters 2 and 3 open and close a data frame.
        Dim stx = ChrW(2), etx = ChrW(3)
        ' Each case pairs a malformed answer with a phrase the single error box must contain. 190
        ' data characters fail the count check. "A" plus 191 zeros has the accepted count of 192,
        ' so it fails only on its data. A leading "0" instead of character 2 fails the header
        ' check, and so does a frame cut off after two characters.
        For Each test In {Tuple.Create(stx & New String("0"c, 190) & etx, "verkeerd aantal karakters"),
                          Tuple.Create(stx & "A" & New String("0"c, 191) & etx, "verkeerde data karakters"),
                          Tuple.Create("0" & New String("0"c, 192) & etx, "verkeerde header karakters"),
                          Tuple.Create(stx & "00", "verkeerde header karakters")}
            ' Each case gets its own bench, so one broken answer cannot affect the next case.
            Bench.Run(Sub(bench)
                    bench.AnswerWith(test.Item1)
                    ' A frame that stops halfway must end by the command's timeout, not hang.
                    Dim hung = False
                    ' If a case runs past 30000 ms, the timer sets the program's shared timeout
                    ' flag to free a stuck read and records that it had to, so the later assertion
                    ' fails.
                    Using watchdog As New Threading.Timer(Sub()
                                                              hung = True
                                                              bln_TimeoutFlag = True
                                                          End Sub, Nothing, 30000, Threading.Timeout.Infinite)
                        Dim main = Connect(False)
                        ' Single also requires that exactly one message box was shown.
                        Assert.Contains(test.Item2, Ui.Messages.Single())
                        Assert.False(main.btn_AllOn.Visible)
                    End Using
                    ' Checked after the Using block has disposed the timer, so the flag can no
                    ' longer change.
                    Assert.False(hung)
                End Sub)
        Next
    End Sub

    <Fact>
    Public Sub ARefusedCommandShowsNoSuccess()
        Bench.Run(Sub(bench)
                ' Character 21 answers every command in place of an acknowledgement. The error box
                ' shows its code as <021>.
                bench.AnswerWith(ChrW(21))
                Ui.Forms.frm_Main.Show()
                ' Sent with True, a refused command shows the error box and no success box.
                WriteCommandToDaliGateway(&H4A, True, 3000)
                Assert.Equal({"Fout: Dali Gateway Alles AAN fout -> Geen ACK maar <021>"}, Ui.Messages)
            End Sub)
    End Sub

    <Fact>
    Public Sub SearchAddsNewBallastsAndDropsRemovedOnes()
        Bench.Run(Sub(bench)
                ' After the first search the list holds 3, 5 and 17.
                bench.StartGateway("3 5 17")
                Dim main = Connect()
                Assert.Equal({"3", "5", "17"}, Column(main.lstv_Ballasts, 1))
                bench.Tell("remove 5")
                bench.Tell("add 9")
                main.btn_SearchNew.PerformClick()
                ' Ballast 9 lands between 3 and 17, and ballast 5 is gone from the list.
                Assert.Equal({"3", "9", "17"}, Column(main.lstv_Ballasts, 1))
                ' The search also makes the gateway drop ballast 5, not just the list.
                Assert.Contains("ballast 5 dropped", bench.Said)
                Assert.Contains("Succes: DaliGateway bijwerken succes.", Ui.Messages)
            End Sub)
    End Sub

    <Fact>
    Public Sub FindAllAgainAsksThenDropsTheLinksButKeepsTheZones()
        Bench.Run(Sub(bench)
                Dim main = Commissioned(bench)
                ' Answering No to the question leaves the gateway untouched.
                Ui.Answer = DialogResult.No
                main.btn_RenewAllBallasts.PerformClick()
                Assert.DoesNotContain("ballasts and links forgotten", bench.Said)
                Ui.Answer = DialogResult.Yes
                ' Answering Yes finds all three ballasts again with empty zone columns, while zone
                ' 0 itself survives.
                main.btn_RenewAllBallasts.PerformClick()
                Assert.True(bench.Saw("ballasts and links forgotten"))
                Assert.Equal({"3", "5", "17"}, Column(main.lstv_Ballasts, 1))
                Assert.Equal({"", "", ""}, Column(main.lstv_Ballasts, 2))
                Assert.Equal({"0"}, Column(main.lstv_Zones, 1))
            End Sub)
    End Sub

    <Fact>
    Public Sub LinkAndUnlinkTheSelectedBallast()
        Bench.Run(Sub(bench)
                Dim main = Commissioned(bench)
                Assert.True(bench.Saw("ballast 5 zone 0"))
                Assert.Equal({"0", "0", ""}, Column(main.lstv_Ballasts, 2))
                ' Row 1 is ballast 5. Unlinking it leaves ballast 3 linked to zone 0.
                Ui.Click(main.lstv_Ballasts, 1)
                main.btn_BallastZoneUnlink.PerformClick()
                Assert.True(bench.Saw("ballast 5 unlinked"))
                Assert.Equal({"0", "", ""}, Column(main.lstv_Ballasts, 2))
            End Sub)
    End Sub

    <Fact>
    Public Sub LinkUnlinkAndTestAskForWhatIsNotSelected()
        Bench.Run(Sub(bench)
                ' One ballast, no zone, and nothing selected in either list.
                bench.StartGateway("3")
                Dim main = Connect()
                Ui.Messages.Clear()
                ' Each click below lacks a selection, so it shows a warning box instead of sending
                ' anything.
                main.btn_BallastZoneLink.PerformClick()
                main.btn_BallastZoneUnlink.PerformClick()
                main.btn_BallastTest.PerformClick()
                main.btn_ZoneTest.PerformClick()
                main.btn_ZoneEVVANEXEdit.PerformClick()
                main.btn_TestEVVANEX.PerformClick()
                ' Delete asks its question before it checks the selection. With Yes, it then still
                ' warns that no zone is selected.
                Ui.Answer = DialogResult.Yes
                main.btn_ZoneDelete.PerformClick()
                ' With the level cleared, the ballast test warns about the level even though no
                ' ballast is selected. The level check therefore comes before the ballast check.
                main.cmb_Brightness.SelectedIndex = -1
                main.cmb_EVVANEXGroup.SelectedIndex = 0
                main.cmb_EVVANEXAddress.SelectedIndex = 0
                main.btn_TestEVVANEX.PerformClick()
                main.btn_BallastTest.PerformClick()
                Assert.Equal({"Opgelet: Selecteer zone", "Opgelet: Selecteer ballast", "Opgelet: Selecteer ballast",
                              "Opgelet: Selecteer zone", "Opgelet: Selecteer zone", "Opgelet: Selecteer SyriLor groep en adres",
                              "Opgepast !: Wil je de zone en bijbehorend adres werkelijk verwijderen ?", "Opgelet: Selecteer zone",
                              "Opgelet: Selecteer lichtniveau", "Opgelet: Selecteer lichtniveau"}, Ui.Messages)
                Assert.Equal(2, bench.Said.Length)
            End Sub)
    End Sub

    <Fact>
    Public Sub TestTheSelectedBallastAtTheChosenLevel()
        Bench.Run(Sub(bench)
                bench.StartGateway("3 5")
                Dim main = Connect()
                Ui.Click(main.lstv_Ballasts, 1)
                main.cmb_Brightness.SelectedIndex = 10
                Ui.Messages.Clear()
                main.btn_BallastTest.PerformClick()
                Assert.True(bench.Saw("ballast 5 level 127"))
                ' A successful test shows no message box.
                Assert.Empty(Ui.Messages)
            End Sub)
    End Sub

    <Fact>
    Public Sub AddZonesTakeTheFirstFreeSlot()
        Bench.Run(Sub(bench)
                bench.StartGateway("3")
                Dim main = Connect()
                main.btn_ZoneADD.PerformClick()
                main.btn_ZoneADD.PerformClick()
                ' Two adds on a fresh gateway give zones 0 and 1.
                Assert.Equal({"0", "1"}, Column(main.lstv_Zones, 1))
                Ui.Click(main.lstv_Zones, 0)
                ' Deleting zone 0 frees its slot, so the next add reuses 0 instead of taking 2.
                main.btn_ZoneDelete.PerformClick()
                main.btn_ZoneADD.PerformClick()
                Assert.Equal({"0", "1"}, Column(main.lstv_Zones, 1))
                Assert.Equal({"zone 0 stored", "zone 1 stored", "zone 0 deleted", "zone 0 stored"}, bench.Said.Where(Function(l) l.StartsWith("zone")))
            End Sub)
    End Sub

    <Fact>
    Public Sub GiveTheSelectedZoneASyriLorGroupAndAddress()
        Bench.Run(Sub(bench)
                Dim main = Commissioned(bench)
                ' Group index 3 and address index 26 are stored on the selected zone 0.
                main.cmb_EVVANEXGroup.SelectedIndex = 3
                main.cmb_EVVANEXAddress.SelectedIndex = 26
                main.btn_ZoneEVVANEXEdit.PerformClick()
                Assert.True(bench.Saw("zone 0 group 3 address 26"))
                Assert.Equal({"3"}, Column(main.lstv_Zones, 2))
                Assert.Equal({"26"}, Column(main.lstv_Zones, 3))
                ' Both ballasts linked to zone 0 show its group and address: the group
                ' right-aligned in 2 characters, the address in 3. Ballast 17 stays empty.
                Assert.Equal({" 3 -  26", " 3 -  26", ""}, Column(main.lstv_Ballasts, 3))
            End Sub)
    End Sub

    <Fact>
    Public Sub DeleteTheSelectedZoneAsksThenUnlinksItsBallasts()
        Bench.Run(Sub(bench)
                Dim main = Commissioned(bench)
                ' Answering No keeps the zone.
                Ui.Answer = DialogResult.No
                main.btn_ZoneDelete.PerformClick()
                Assert.DoesNotContain("zone 0 deleted", bench.Said)
                Ui.Answer = DialogResult.Yes
                ' Answering Yes unlinks each ballast of the zone, deletes the zone, and empties
                ' the zone columns in the ballast list.
                main.btn_ZoneDelete.PerformClick()
                Assert.True(bench.Saw("ballast 5 unlinked"))
                Assert.Contains("zone 0 deleted", bench.Said)
                Assert.Contains("ballast 3 unlinked", bench.Said)
                Assert.Empty(main.lstv_Zones.Items)
                Assert.Equal({"", "", ""}, Column(main.lstv_Ballasts, 2))
            End Sub)
    End Sub

    <Fact>
    Public Sub TestTheSelectedZoneAtTheChosenLevel()
        Bench.Run(Sub(bench)
                Dim main = Commissioned(bench)
                main.cmb_Brightness.SelectedIndex = 10
                main.btn_ZoneTest.PerformClick()
                ' Only the zone's linked ballasts 3 and 5 get the level. Unlinked ballast 17 does
                ' not.
                Assert.True(bench.Saw("ballast 5 level 127"))
                Assert.Contains("ballast 3 level 127", bench.Said)
                Assert.DoesNotContain("ballast 17 level 127", bench.Said)
            End Sub)
    End Sub

    <Fact>
    Public Sub TestASyriLorGroupAndAddress()
        Bench.Run(Sub(bench)
                Dim main = Commissioned(bench)
                ' Zone 0 first gets group 3 and address 26. Testing that pair at index 4 then
                ' sends level 51 to the zone's ballasts.
                main.cmb_EVVANEXGroup.SelectedIndex = 3
                main.cmb_EVVANEXAddress.SelectedIndex = 26
                main.btn_ZoneEVVANEXEdit.PerformClick()
                main.cmb_Brightness.SelectedIndex = 4
                main.btn_TestEVVANEX.PerformClick()
                Assert.True(bench.Saw("ballast 3 level 51"))
                Assert.Contains("ballast 5 level 51", bench.Said)
                ' Address 27 belongs to no zone, so no ballast receives the index 2 level of 25.
                main.cmb_EVVANEXAddress.SelectedIndex = 27
                main.cmb_Brightness.SelectedIndex = 2
                main.btn_TestEVVANEX.PerformClick()
                Assert.False(bench.Saw("ballast 3 level 25"))
            End Sub)
    End Sub

    <Fact>
    Public Sub AllOnAndAllOff()
        Bench.Run(Sub(bench)
                bench.StartGateway("3 5")
                Dim main = Connect()
                ' All off sends level 0 and all on sends level 254, to each found ballast.
                main.btn_AllOff.PerformClick()
                Assert.True(bench.Saw("ballast 5 level 0"))
                Assert.Contains("ballast 3 level 0", bench.Said)
                main.btn_AllOn.PerformClick()
                Assert.True(bench.Saw("ballast 5 level 254"))
                Assert.Contains("ballast 3 level 254", bench.Said)
            End Sub)
    End Sub

    <Fact>
    Public Sub FactoryResetAsksThenClearsZonesAndLinks()
        Bench.Run(Sub(bench)
                Dim main = Commissioned(bench)
                ' Answering No leaves zone 0 in place.
                Ui.Answer = DialogResult.No
                main.btn_DaliGatewayClear.PerformClick()
                Assert.Single(main.lstv_Zones.Items)
                Ui.Answer = DialogResult.Yes
                ' Answering Yes clears zones and links on the gateway. The ballasts stay listed,
                ' without zones.
                main.btn_DaliGatewayClear.PerformClick()
                Assert.True(bench.Saw("zones and links cleared"))
                Assert.Contains("Succes: DaliGateway fabrieksinstellingen geslaagd.", Ui.Messages)
                Assert.Empty(main.lstv_Zones.Items)
                Assert.Equal({"3", "5", "17"}, Column(main.lstv_Ballasts, 1))
                Assert.Equal({"", "", ""}, Column(main.lstv_Ballasts, 2))
            End Sub)
    End Sub

    <Fact>
    Public Sub RightClickAZoneShowsOnlyItsBallastsWhileTheMessageIsOpen()
        Bench.Run(Sub(bench)
                Dim main = Commissioned(bench)
                ' Zone 1 has no linked ballasts.
                main.btn_ZoneADD.PerformClick()
                Dim shown As String() = Nothing
                ' The ballast filter lasts only while the box is open, so the column is captured
                ' from inside the open box.
                Ui.WhileOpen = Sub() shown = Column(main.lstv_Ballasts, 1)
                ' Right-clicking zone 0 narrows the ballast list to 3 and 5 while its box is open.
                ' Once the box is answered, the full list is back.
                Ui.Click(main.lstv_Zones, 0, MouseButtons.Right)
                Assert.Equal({"3", "5"}, shown)
                Assert.Equal({"3", "5", "17"}, Column(main.lstv_Ballasts, 1))
                ' Right-clicking zone 1, which has no ballasts, shows an empty list.
                Ui.Click(main.lstv_Zones, 1, MouseButtons.Right)
                Assert.Empty(shown)
            End Sub)
    End Sub

End Class
