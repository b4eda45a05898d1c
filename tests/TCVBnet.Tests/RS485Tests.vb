''' <summary>TCIC-MONITOR's RS485 addresses window on a line of cards.</summary>
Module RS485Tests

    Function AddressesWindow(ByVal port As Integer) As FrmRS485AddressesWindow
        ' The card's own port is set to 7 before the window is made, so a test can pick 7 to see
        ' that port refused as an RS485 line.
        iInitialPort = 7
        Dim w As New FrmRS485AddressesWindow
        w.Show()
        ' The port goes into the list as well as into the box's text, so the box names a port the
        ' list holds.
        w.cbxRS485_Port.Items.Add(port)
        w.cbxRS485_Port.Text = port.ToString
        Return w
    End Function

    Public Sub TestScanAllCountsTheAnsweringAddresses()
        StartCard(8, "--address", "b,c,e")
        Dim w As FrmRS485AddressesWindow = AddressesWindow(8)
        ' Scans from b to e over four addresses (b, c, d, e), twice; cards answer only at b, c and
        ' e.
        w.txtRS485Addr.Text = ":b" : w.txtLastAddress.Text = "e" : w.txtLoopNumber.Text = "2" : w.txtTotalAddressNumber.Text = "4"
        CallPrivate(w, "Do_Scan_All")
        ' The first four success labels belong to b, c, d and e in order: d gets no answer, and
        ' each answering address counts once per loop, 2 + 2 + 2 = 6 in all.
        Dim counts As String = String.Join(",", CType(GetField(w, "LbL_Arr_SuccessCounter"), Label()).Take(4).Select(Function(l) l.Text))
        AssertEqual("2,2,0,2", counts, "answers of b, c, d, e")
        AssertEqual("6", w.LbLSuccessCounter.Text, "all answers")
        AssertEqual("2", w.txtLoopCounter.Text, "loops")
        AssertTrue(w.BtnScanAll.Enabled And Not w.btnStop.Enabled, "Scan All again, Stop off")
        ' Each answer keeps the port and the addresses, read back after the label's colon.
        Dim lines As String() = File.ReadAllLines("LastRS485PortConfig.txt")
        ' Each of the file's four lines gives back, after its colon, in turn the port, the first
        ' address, the last address and the address count.
        AssertEqual("8|:b|e|4", String.Join("|", lines.Select(Function(l) CStr(CallPrivate(w, "Get_Value_After", ":", l)))), "settings file")
    End Sub

    Public Sub TestAddressesAndPortsAreChecked()
        StartCard(8, "--address", "b")
        Dim w As FrmRS485AddressesWindow = AddressesWindow(8)
        w.txtRS485Addr.Text = ":c"
        ' A colon-prefixed address in range gives its letter; "a" gives an empty string and an
        ' out-of-range message.
        AssertEqual("c", CallPrivate(w, "Get_RS485Address", w.txtRS485Addr), ":c")
        w.txtRS485Addr.Text = "a"
        AssertEqual("", CallPrivate(w, "Get_RS485Address", w.txtRS485Addr), "a")
        AssertTrue(w.LbLErr_msg.Text.StartsWith("Invalid RS485 address (out of range"), "message: " & w.LbLErr_msg.Text)
        ' Only a lower-case address with a card answering on that port counts as an RS485 card.
        AssertTrue(Not CallPrivate(w, "Is_TCIC_RS485Port", 8, ":"), "no address")
        AssertTrue(Not CallPrivate(w, "Is_TCIC_RS485Port", 8, ":B"), "capital letter")
        AssertTrue(CallPrivate(w, "Is_TCIC_RS485Port", 8, ":b"), "the card at b")
        AssertTrue(Not CallPrivate(w, "Is_TCIC_RS485Port", 8, ":c"), "no card at c")
        ' The card's own port is no RS485 line.
        w.cbxRS485_Port.Items.Add(7)
        ' 7 is the initial port set in AddressesWindow.
        w.cbxRS485_Port.Text = "7"
        AssertTrue(Not CallPrivate(w, "Is_TCIC_RS485Port", 7, ":b"), "initial port")
        AssertEqual("RS485 port is the same as Initial Port.", w.BtnStart.Text, "message")
        AssertEqual("", CallPrivate(w, "Get_Value_After", ":", "  "), "empty line")
        ' No port found, so none in the box: the address is not found.
        w.cbxRS485_Port.Text = ""
        ' With the box empty the scan has no port and reports the address as not found.
        AssertTrue(Not CallPrivate(w, "ScanAddress", w.txtRS485Addr), "a scan with no port")
    End Sub
End Module
