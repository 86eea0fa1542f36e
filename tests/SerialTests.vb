''' <summary>
''' The serial jobs, end to end through AwComm and the serial port stand-in: COM1 of the program
''' and COM2 at the far end of the null-modem pair.
''' </summary>
Public Class SerialTests

    ''' <summary>
    ''' The returned condition only looks at the peer's buffer size. It reads nothing, so a later
    ''' ReadBinary still gets every byte.
    ''' </summary>
    Private Shared Function peerRead(ByVal peer As Telsano.Comm.AwComm, ByVal count As Integer) As Func(Of Boolean)
        Return Function() peer.ReadBufferDataSize >= count
    End Function

    <Theory>
    <InlineData(App.TelsanoComm)>
    <InlineData(App.CommChk)>
    Public Sub PortListHoldsThePortsPresentAndThePlaceholderDisablesConnectRtsAndDtr(ByVal program As String)
        Using app As New App(program)
            ' The "----" placeholder comes first, followed by the two ports the socat pair links
            ' into the COMM_PORT_DIR folder.
            Assert.Equal({"----", "COM1", "COM2"}, app.Combo("comboPort").Items.Cast(Of String)())
            Dim enabled = Function() {"checkConnect", "checkRts", "checkDtr"}.Select(Function(name) app.Check(name).Enabled)
            Assert.Equal({False, False, False}, enabled())
            ' Choosing a real port (index 2, COM2) enables Connect, RTS and DTR together.
            app.Combo("comboPort").SelectedIndex = 2
            Assert.Equal({True, True, True}, enabled())
        End Using
    End Sub

    <Theory>
    <InlineData(App.TelsanoComm)>
    <InlineData(App.CommChk)>
    Public Sub ConnectLocksTheSettingsDisconnectUnlocksAndASettingThePortCannotDoUnchecksConnect(ByVal program As String)
        ' These are the settings that must be locked while connected; comboModeR is among them.
        Dim settings As String() = {"comboPort", "comboBaudRate", "comboDataBits", "comboParity", "comboStopBits", "comboHandShake", "comboTimeOut", "comboModeR"}
        Dim locked As Boolean() = Nothing
        Using app As New App(program)
            Dim enabled = Function() settings.Select(Function(name) app.Combo(name).Enabled).ToArray()
            ' A tty has no 4 data bits.
            app.Combo("comboDataBits").SelectedIndex = 0
            ' Checking Connect can enter the loop that holds the thread, so this goes through
            ' Script with a posted Start.
            app.Script.Do(Sub() app.Combo("comboPort").SelectedIndex = 1) _
                .Start(Sub() app.Check("checkConnect").Checked = True) _
                .WaitFor(Function() Not app.Check("checkConnect").Checked) _
                .Do(Sub() app.Combo("comboDataBits").SelectedIndex = 4) _
                .Do(Sub() app.Combo("comboParity").SelectedIndex = 3) _
                .Do(Sub() app.Combo("comboBaudRate").SelectedIndex = 10) _
                .Run()
            ' After the failed connect, every setting is enabled again.
            Assert.All(enabled(), Sub(e) Assert.True(e))
            ' The connected loop holds the thread, so the locked state can only be read inside the
            ' script, while the port is still connected.
            app.Connect().Do(Sub() locked = enabled()) _
                .Do(Sub() app.Check("checkConnect").Checked = False).Run()
            Assert.All(locked, Sub(e) Assert.False(e))
            Assert.All(enabled(), Sub(e) Assert.True(e))
        End Using
    End Sub

    <Theory>
    <InlineData(App.TelsanoComm)>
    <InlineData(App.CommChk)>
    Public Sub SendWritesHexDecimalAndAsciiDataWithTheChosenDelimiter(ByVal program As String)
        Dim counts As New List(Of String)()
        Dim got As Byte() = Nothing
        Using app As New App(program)
            ' Peer opens COM2, the far end of the null-modem pair, through the program's own
            ' AwComm.
            Dim peer = StandIns.Peer(2)
            Dim send = Sub(mode As Integer, delimiter As Integer, text As String)
                           ' Pick focuses the mode list first, so its Enter handler runs as it
                           ' would for a user.
                           app.Pick("comboModeW", mode)
                           app.Combo("comboDelimiter").SelectedIndex = delimiter
                           app.TypeText("textDataW", text)
                           app.Click("buttonWrite")
                           counts.Add(app.Ctl(Of Label)("labelBytesW").Text)
                       End Sub
            ' The four sends are hex with delimiter 0 (none), decimal with 1 (CR), ASCII with 2
            ' (LF) and ASCII with 3 (CR LF). That makes 2 + 3 + 3 + 4 = 12 bytes, which is why the
            ' peer waits for 12.
            app.Connect() _
                .Do(Sub() send(0, 0, "41 42")) _
                .Do(Sub() send(1, 1, "065 066")) _
                .Do(Sub() send(2, 2, "AB")) _
                .Do(Sub() send(2, 3, "AB")) _
                .WaitFor(peerRead(peer, 12)) _
                .Do(Sub() got = peer.ReadBinary()) _
                .Do(Sub() app.Check("checkConnect").Checked = False).Run()
        End Using
        Assert.Equal(New Byte() {&H41, &H42, &H41, &H42, &HD, &H41, &H42, &HA, &H41, &H42, &HD, &HA}, got)
        ' labelBytesW counts only the data bytes, never the delimiter, so every send shows 2.
        Assert.Equal({"2", "2", "2", "2"}, counts)
    End Sub

    <Theory>
    <InlineData(App.TelsanoComm)>
    <InlineData(App.CommChk)>
    Public Sub ReceivedBytesContinueTheLineLayoutAndWaitForUpdateWithAutoUpdateOff(ByVal program As String)
        Dim before As String = Nothing
        Using app As New App(program)
            Dim peer = StandIns.Peer(2)
            ' This gives a WaitFor condition that holds once the receive count label shows the
            ' given text.
            Dim received = Function(count As String) Function() app.Ctl(Of Label)("labelBytesR").Text = count
            ' Two reads of ten bytes each continue the same 16-byte line layout instead of
            ' starting a new line for each read.
            app.Connect() _
                .Do(Sub() peer.WriteBinary(Enumerable.Range(0, 10).Select(Function(n) CByte(n)).ToArray())) _
                .WaitFor(received("10")) _
                .Do(Sub() peer.WriteBinary(Enumerable.Range(10, 10).Select(Function(n) CByte(n)).ToArray())) _
                .WaitFor(received("20")) _
                .Do(Sub() app.Check("checkAutoUpdateR").Checked = False) _
                .Do(Sub() peer.WriteBinary({&HFE, &HFF})) _
                .WaitFor(received("22")) _
                .Do(Sub() before = app.Box("textDataR").Text) _
                .Do(Sub() app.Click("buttonUpdateR")) _
                .Do(Sub() app.Check("checkConnect").Checked = False).Run()
            ' Bytes 00 to 0F fill the first line, and 10 to 13 begin the second, as they stood
            ' before the FE FF read.
            Dim lines As String = String.Join("", Enumerable.Range(0, 16).Select(Function(n) n.ToString("X2") & " ")) & vbCrLf & "10 11 12 13 "
            Assert.Equal(lines, before)
            Assert.Equal(lines & "FE FF ", app.Box("textDataR").Text)
        End Using
    End Sub

    <Theory>
    <InlineData(3, &HC1, "A")>
    <InlineData(4, &H80, vbLf)>
    <InlineData(4, &H73, "C")>
    Public Sub ReceivedIsoAndEiaBytesShowAsText(ByVal mode As Integer, ByVal code As Integer, ByVal text As String)
        Using app As New App(App.TelsanoComm)
            Dim peer = StandIns.Peer(2)
            ' The receive mode is set before connecting, because comboModeR is locked while the
            ' port is connected.
            app.Combo("comboModeR").SelectedIndex = mode
            app.Connect() _
                .Do(Sub() peer.WriteBinary({CByte(code)})) _
                .WaitFor(Function() app.Box("textDataR").Text <> "") _
                .Do(Sub() app.Check("checkConnect").Checked = False).Run()
            ' In ISO mode, C1 shows as "A" with its parity bit dropped. In EIA mode, 80 shows as a
            ' line break and 73 as "C".
            Assert.Equal(text, app.Box("textDataR").Text)
        End Using
    End Sub

    <Theory>
    <InlineData(App.TelsanoComm)>
    <InlineData(App.CommChk)>
    Public Sub RtsAndDtrShowInTheCtsAndDsrMonitor(ByVal program As String)
        Dim shown As New List(Of String)()
        Using app As New App(program)
            ' Each look records the CTS and DSR labels as one "CTS/DSR" string.
            Dim look = Sub() shown.Add(app.Ctl(Of Label)("labelCts").Text & "/" & app.Ctl(Of Label)("labelDsr").Text)
            ' The look steps run inside the script because the connected loop holds the thread.
            ' They follow every switch of RTS or DTR.
            app.Connect().Do(look) _
                .Do(Sub() app.Check("checkRts").Checked = True).Do(look) _
                .Do(Sub() app.Check("checkDtr").Checked = True).Do(look) _
                .Do(Sub() app.Check("checkRts").Checked = False).Do(look) _
                .Do(Sub() app.Check("checkConnect").Checked = False).Run()
        End Using
        ' The pseudo-terminal is wired as a loopback plug: CTS follows RTS, DSR follows DTR.
        Assert.Equal({"CTS-OFF/DSR-OFF", "CTS- ON/DSR-OFF", "CTS- ON/DSR- ON", "CTS-OFF/DSR- ON"}, shown)
    End Sub

    <Fact>
    Public Sub ThreadOnRunsTheLoopOnItsOwnThreadAndDisconnectEndsIt()
        Dim loopThread As Threading.Thread = Nothing
        Dim got As Byte() = Nothing
        Using app As New App(App.TelsanoComm)
            Dim peer = StandIns.Peer(2)
            ' Thread index 1 runs the communication loop on its own thread instead of the form's
            ' thread.
            app.Combo("comboThread").SelectedIndex = 1
            ' The loop thread is captured while connected, so it can be checked after disconnect.
            app.Connect() _
                .Do(Sub() loopThread = CType(app("_threadCommLoop"), Threading.Thread)) _
                .Do(Sub() app.TypeText("textDataW", "5A")) _
                .Do(Sub() app.Click("buttonWrite")) _
                .WaitFor(peerRead(peer, 1)) _
                .Do(Sub() got = peer.ReadBinary()) _
                .Do(Sub() peer.WriteBinary({&H33})) _
                .WaitFor(Function() app.Box("textDataR").Text = "33 ") _
                .Do(Sub() app.Check("checkConnect").Checked = False).Run()
            ' Disconnecting clears the loop thread field.
            Assert.Null(app("_threadCommLoop"))
        End Using
        ' The loop ran on a thread other than the test's, and that thread has ended.
        Assert.NotEqual(Threading.Thread.CurrentThread.ManagedThreadId, loopThread.ManagedThreadId)
        Assert.False(loopThread.IsAlive)
        Assert.Equal({CByte(&H5A)}, got)
    End Sub

    <Fact>
    Public Sub ThreadOnSendsWhatIsQueuedWhileTheLoopIsStillWriting()
        Dim got As Byte() = Nothing
        Using app As New App(App.TelsanoComm)
            Dim peer = StandIns.Peer(2)
            ' With the thread mode on, a second write can be queued while the loop is still busy
            ' with the first.
            app.Combo("comboThread").SelectedIndex = 1
            ' RTS/CTS with RTS off holds the loop in its write until RTS is switched on.
            app.Combo("comboHandShake").SelectedIndex = 2
            ' The first write (41) blocks under the RTS/CTS handshake. Pause(200) keeps the loop
            ' inside that write while 42 is queued. Switching RTS on then lets both bytes go out,
            ' in order.
            app.Connect() _
                .Do(Sub() app.TypeText("textDataW", "41")) _
                .Do(Sub() app.Click("buttonWrite")) _
                .Pause(200) _
                .Do(Sub() app.TypeText("textDataW", "42")) _
                .Do(Sub() app.Click("buttonWrite")) _
                .Do(Sub() app.Check("checkRts").Checked = True) _
                .WaitFor(peerRead(peer, 2)) _
                .Do(Sub() got = peer.ReadBinary()) _
                .Do(Sub() app.Check("checkConnect").Checked = False).Run()
        End Using
        Assert.Equal(New Byte() {&H41, &H42}, got)
    End Sub

    <Fact>
    Public Sub ContinuousSendWrapsFromMinimumToMaximumOnlyWhileItsConditionHolds()
        Dim got As Byte() = Nothing
        Dim held As New List(Of Integer)()
        Dim checkedAfterMessage As Boolean = True
        Using app As New App(App.TelsanoComm)
            Dim peer = StandIns.Peer(2)
            Dim continuous = Sub(value As Boolean) app.Check("checkContinuous").Checked = value
            ' The list index equals the byte value, so the range is 10 to 12.
            app.Combo("comboMin").SelectedIndex = &H10
            app.Combo("comboMax").SelectedIndex = &H12
            ' Seven bytes cover the 10, 11, 12 cycle twice plus the wrap back to 10. Unchecking
            ' continuous then stops the sending.
            app.Connect() _
                .Do(Sub() continuous(True)) _
                .WaitFor(peerRead(peer, 7)) _
                .Do(Sub() continuous(False)) _
                .Do(Sub() got = peer.ReadBinary(7))
            ' Each condition first fails, so nothing goes out, then holds once its line is switched.
            For Each item In {New With {.Condition = 1, .Line = "checkRts", .Hold = False},
                              New With {.Condition = 2, .Line = "checkRts", .Hold = True},
                              New With {.Condition = 3, .Line = "checkDtr", .Hold = False},
                              New With {.Condition = 4, .Line = "checkDtr", .Hold = True}}
                ' Each iteration's steps capture this copy of the item.
                Dim condition = item
                ' Condition 1 holds with RTS unchecked, 2 with RTS checked, and 3 and 4 the same
                ' way for DTR. The line is first set so the condition fails, 300 ms pass, and the
                ' buffer size (expected 0) is recorded. The line is then switched so one byte goes
                ' out.
                app.Script.Do(Sub() app.Check(condition.Line).Checked = Not condition.Hold) _
                    .Pause(100) _
                    .Do(Sub() peer.ClearReadBuffer()) _
                    .Do(Sub() app.Combo("comboCondition").SelectedIndex = condition.Condition) _
                    .Do(Sub() continuous(True)) _
                    .Pause(300) _
                    .Do(Sub() held.Add(peer.ReadBufferDataSize)) _
                    .Do(Sub() app.Check(condition.Line).Checked = condition.Hold) _
                    .WaitFor(peerRead(peer, 1)) _
                    .Do(Sub() continuous(False))
            Next
            ' A run of some minutes: the pacing's tick count passes the range of an Integer.
            app.Script.Pause(100) _
                .Do(Sub() peer.ClearReadBuffer()) _
                .Do(Sub()
                        continuous(True)
                        ' The pacing fields claim 300000 bytes sent since ten minutes ago. Ten
                        ' minutes is 6,000,000,000 ticks, which is past Integer's 2,147,483,647,
                        ' yet a byte must still arrive.
                        Ui.SetMember(app.Form, "_wroteCount_LW", 300000)
                        Ui.SetMember(app.Form, "_startTicks_LW", Date.Now.AddMinutes(-10).Ticks)
                    End Sub) _
                .WaitFor(peerRead(peer, 1)) _
                .Do(Sub() continuous(False))
            ' With the minimum at 20, above the maximum of 12, checking continuous brings up a
            ' modal message. Once OK is clicked, the box is left unchecked.
            app.Script.Do(Sub() app.Combo("comboMin").SelectedIndex = &H20) _
                .Start(Sub() continuous(True)).Answer("OK") _
                .Do(Sub() checkedAfterMessage = app.Check("checkContinuous").Checked) _
                .Do(Sub() app.Check("checkConnect").Checked = False).Run()
            Assert.Equal("The relation between the minimum value and maximum value is not right.    ", app.Script.Messages.Single())
        End Using
        Assert.Equal({&H10, &H11, &H12, &H10, &H11, &H12, &H10}.Select(Function(n) CByte(n)), got)
        ' While each condition failed, no byte reached the peer in 300 ms.
        Assert.Equal({0, 0, 0, 0}, held)
        Assert.False(checkedAfterMessage)
    End Sub
End Class
