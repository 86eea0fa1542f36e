''' <summary>
''' Settings saved on close and restored at start, through AwIni, and the exit confirmation.
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' The order here pairs with the chosen indices; TelsanoComm uses all 14 names and CommChk only
    ''' the first ten, through comboModeR.
    ''' </summary>
    Private Shared ReadOnly Combos As String() = {"comboPort", "comboBaudRate", "comboDataBits", "comboParity", "comboStopBits", "comboHandShake", "comboTimeOut", "comboDelimiter", "comboModeW", "comboModeR", "comboThread", "comboMin", "comboMax", "comboCondition"}

    <Theory>
    <InlineData(App.TelsanoComm, 14)>
    <InlineData(App.CommChk, 10)>
    Public Sub ExitConfirmationCancelKeepsTheProgramOkClosesAndSavesEveryChoice(ByVal program As String, ByVal saved As Integer)
        ' Each value is the index set in the combo at the same position, e.g. 14 for comboBaudRate
        ' and 200 for comboMax.
        Dim chosen As Integer() = {2, 14, 3, 4, 2, 3, 6, 3, 2, 1, 1, 5, 200, 4}
        ' This is set inside the script and checked only after the first app has been disposed.
        Dim stillOpen As Boolean = False
        Using app As New App(program)
            For index As Integer = 0 To saved - 1
                app.Combo(Combos(index)).SelectedIndex = chosen(index)
            Next
            ' Closed while connected: TelsanoComm here with its thread, CommChk with none.
            app.Script.Start(Sub() app.Form.Close()).Answer("Cancel") _
                .Do(Sub() stillOpen = app.Form.Visible AndAlso Not File.ReadAllText(App.IniPath).Contains("Port=")) _
                .Start(Sub() app.Check("checkConnect").Checked = True) _
                .WaitFor(Function() CBool(app("_connected"))) _
                .Start(Sub() app.Form.Close()).Answer("OK") _
                .WaitFor(Function() app.Form.IsDisposed).Run()
            ' There is one message for each close attempt: the one answered Cancel and the one
            ' answered OK.
            Assert.Equal(2, app.Script.Messages.Count)
        End Using
        ' This holds only if the form stayed visible after Cancel and the ini still had no "Port="
        ' line, so Cancel neither closed nor saved.
        Assert.True(stillOpen)
        ' A second start on the same prepared files has to read back every index that the OK close
        ' wrote.
        Using app As New App(program, prepared:=True)
            Assert.Equal(chosen.Take(saved), Combos.Take(saved).Select(Function(name) app.Combo(name).SelectedIndex))
        End Using
    End Sub

    <Theory>
    <InlineData(App.TelsanoComm)>
    <InlineData(App.CommChk)>
    Public Sub AValueOutOfItsListStopsTheRestoreAtThatCombo(ByVal program As String)
        App.Prepare(program)
        ' These keys go at the end of the ini, with "parity" in lower case.
        File.AppendAllText(App.IniPath, "BaudRate=14" & vbLf & "DataBits=5" & vbLf & "parity=2" & vbLf)
        Using app As New App(program, prepared:=True)
            Assert.Equal(14, app.Combo("comboBaudRate").SelectedIndex)
            ' DataBits=5 is not taken, so the combo keeps index 4, and the restore stops there:
            ' Parity stays at 0 although the file holds 2.
            Assert.Equal(4, app.Combo("comboDataBits").SelectedIndex)
            Assert.Equal(0, app.Combo("comboParity").SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub IniMatchesNamesInAnyCaseAndKeepsTheRestOfTheFile()
        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllText(file, "; settings" & vbLf & "[Other]" & vbLf & "Port=7" & vbLf & " [user] " & vbLf & " port = 3 " & vbLf & "Mode=1" & vbLf & "[Last]" & vbLf)
        Dim ini As New Telsano.Setting.AwIni(file)
        ' " [user] " matches "User" and " port = 3 " matches "PORT", each after trimming and in
        ' any case, so the value is "3".
        Assert.Equal("3", ini.GetValue("User", "PORT", "0"))
        Assert.Equal("x", ini.GetValue("User", "Missing", "x"))
        Assert.Equal("x", ini.GetValue("Missing", "Port", "x"))
        ini.WriteValue("User", "Port", "4")
        ini.WriteValue("User", "Baud", "9")
        ini.WriteValue("New", "Key", "v")
        ' The existing line is rewritten as "Port=4", but the section header is left as written. A
        ' new key goes after its section's last line, before "[Last]". A new section is added at
        ' the end of the file. Port=7 under [Other] is untouched.
        Assert.Equal({"; settings", "[Other]", "Port=7", " [user] ", "Port=4", "Mode=1", "Baud=9", "[Last]", "[New]", "Key=v"}, IO.File.ReadAllLines(file))
        ' A file that does not exist gives the default.
        Assert.Equal("d", New Telsano.Setting.AwIni(file & ".absent").GetValue("User", "Port", "d"))
        IO.File.Delete(file)
    End Sub
End Class
