''' <summary>
''' TelsanoComm's File menu: loading and saving the send and receive data through the file dialogs.
''' </summary>
Public Class FileTests

    ''' <summary>
    ''' The same open-and-save run is made for the send box and the receive box.
    ''' </summary>
    <Theory>
    <InlineData("W")>
    <InlineData("R")>
    Public Sub LoadFillsTheBoxAndSaveWritesItsBytesOverAnExistingFileToo(ByVal box As String)
        Dim loaded As String = Path.GetTempFileName()
        Dim saved As String = Path.GetTempFileName()
        ' The 00 and FF bytes check that Open reads the file as raw bytes.
        File.WriteAllBytes(loaded, {&H41, &H0, &HFF})
        Dim menu As String = If(box = "W", "menuFile{0}W", "menuFile{0}R")
        Using app As New App(App.TelsanoComm)
            ' Open's file dialog is modal and holds the thread, so the click is posted through
            ' Start while ChooseFile types the path.
            app.Script.Start(Sub() app.Click(String.Format(menu, "Open"))).ChooseFile(loaded).Run()
            Assert.Equal("41 00 FF ", app.Box("textData" & box).Text)
            Assert.Equal("3", app.Ctl(Of Label)("labelBytes" & box).Text)
            app.Box("textData" & box).Text = "01 02"
            ' GetTempFileName has already created the saved file, so this Save writes over an
            ' existing file. Two dialogs are answered OK, and the last one reports the save.
            app.Script.Start(Sub() app.Click(String.Format(menu, "Save"))).ChooseFile(saved).Answer("OK").Answer("OK").Run()
            ' The typed "01 02" is written as two raw bytes, not as text.
            Assert.Equal({CByte(1), CByte(2)}, File.ReadAllBytes(saved))
            Assert.EndsWith(If(box = "W", "Saved send data.    ", "Saved receive data.    "), app.Script.Messages.Last())
            ' Cancel changes nothing.
            app.Script.Start(Sub() app.Click(String.Format(menu, "Open"))).Answer("Cancel").Run()
            ' After the save the box shows the formatted "01 02 ", and a cancelled Open leaves it
            ' as it was.
            Assert.Equal("01 02 ", app.Box("textData" & box).Text)
        End Using
        File.Delete(loaded)
        File.Delete(saved)
    End Sub
End Class
