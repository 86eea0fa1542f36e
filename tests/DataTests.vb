''' <summary>
''' Format, Mode switching and Clear on the send and receive boxes, and the ISO and EIA text modes.
''' </summary>
Public Class DataTests

    ''' <summary>
    ''' Each row runs one program on one box, so the send box (W) and the receive box (R) of both
    ''' forms go through the same Format, Mode and Clear steps.
    ''' </summary>
    <Theory>
    <InlineData(App.TelsanoComm, "W")>
    <InlineData(App.TelsanoComm, "R")>
    <InlineData(App.CommChk, "W")>
    <InlineData(App.CommChk, "R")>
    Public Sub FormatModeAndClearWorkOnEachBox(ByVal program As String, ByVal box As String)
        Using app As New App(program)
            Dim text As TextBox = app.Box("textData" & box)
            Dim format As Action(Of String) = Sub(typed As String)
                                                  text.Text = typed
                                                  app.Click("buttonFormat" & box)
                                              End Sub
            ' A bad token or one past FF becomes 00; blanks and line breaks only separate.
            format("a  ff" & vbCrLf & "zz 100")
            ' The input "a", "ff", "zz" and "100" gives 0A, FF, 00 and 00: "a" is padded to two
            ' digits, "zz" is not hex and 100 is past FF. Every byte is followed by a space, and
            ' labelBytes counts the four bytes.
            Assert.Equal("0A FF 00 00 ", text.Text)
            Assert.Equal("4", app.Ctl(Of Label)("labelBytes" & box).Text)
            ' Hex lines hold 16 bytes, decimal lines 12.
            format(String.Join(" ", Enumerable.Range(1, 17).Select(Function(n) n.ToString("X"))))
            ' The seventeen tokens 1 to 11 hex fill one line with the first sixteen bytes, then
            ' CRLF, then 11 starts the second line.
            Assert.Equal(String.Join("", Enumerable.Range(1, 16).Select(Function(n) n.ToString("X2") & " ")) & vbCrLf & "11 ", text.Text)
            app.Pick("comboMode" & box, 1)
            ' Picking Mode 1 lays out the same seventeen bytes in decimal. Each line holds twelve
            ' three-digit values, so the second line holds hex 0D to 11, shown as 013 to 017.
            Assert.Equal(String.Join("", Enumerable.Range(1, 12).Select(Function(n) n.ToString("000") & " ")) & vbCrLf & "013 014 015 016 017 ", text.Text)
            format("65 300 x 127")
            ' In decimal, 300 is past 255 and "x" is not a number, so both become 000.
            Assert.Equal("065 000 000 127 ", text.Text)
            ' Switching Mode shows the same bytes; a byte with no ASCII character shows as Chr(&H80).
            format("65 0 66")
            app.Pick("comboMode" & box, 2)
            Assert.Equal("A" & Chr(&H80) & "B", text.Text)
            ' Mode 0 again turns the shown text back into hex, which proves the bytes themselves
            ' were kept.
            app.Pick("comboMode" & box, 0)
            Assert.Equal("41 00 42 ", text.Text)
            ' Formatting an empty box leaves it empty and sets the count to 0.
            format("")
            Assert.Equal("", text.Text)
            Assert.Equal("0", app.Ctl(Of Label)("labelBytes" & box).Text)
            format("01 02")
            ' Clear empties the box and resets the count, just as formatting empty input does.
            app.Click("buttonClear" & box)
            Assert.Equal("", text.Text)
            Assert.Equal("0", app.Ctl(Of Label)("labelBytes" & box).Text)
        End Using
    End Sub

    <Fact>
    Public Sub IsoAndEiaTextShowAsTheirTapeCodes()
        Using app As New App(App.TelsanoComm)
            Dim text As TextBox = app.Box("textDataW")
            ' Mode 3 is the ISO text mode. The text is typed and formatted there, then read back
            ' as hex in Mode 0.
            app.Pick("comboModeW", 3)
            text.Text = "A1%"
            app.Click("buttonFormatW")
            app.Pick("comboModeW", 0)
            ' Bit 7 is set where the 7-bit code has an odd number of ones, so every byte ends with
            ' even parity. For example, 41 has two ones and stays 41, while 31 ("1") has three
            ' ones and becomes B1.
            Assert.Equal("41 B1 A5 ", text.Text)
            app.Pick("comboModeW", 3)
            Assert.Equal("A1%", text.Text)
            app.Pick("comboModeW", 4)
            text.Text = "g01 x-1.5" & vbLf & "#"
            app.Click("buttonFormatW")
            app.Pick("comboModeW", 0)
            ' Twelve typed characters give eleven EIA bytes. The line break is stored as 80.
            Assert.Equal("67 20 01 10 37 40 01 6B 15 80 00 ", text.Text)
            app.Pick("comboModeW", 4)
            ' Lower-case input comes back upper-case, 80 shows as vbLf, and the final 00, which
            ' has no character, shows as Chr(&H80).
            Assert.Equal("G01 X-1.5" & vbLf & Chr(&H80), text.Text)
        End Using
    End Sub
End Class
