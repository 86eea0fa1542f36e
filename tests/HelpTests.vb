Imports System.Reflection

''' <summary>
''' The Help menu: About in both programs, and TelsanoComm's check for the latest release against the
''' update server stand-in.
''' </summary>
Public Class HelpTests

    ''' <summary>The product and version that the running program reports, from TelsanoComm's project.</summary>
    Private Shared ReadOnly Product As String = GetType(AppValue).Assembly.GetCustomAttribute(Of AssemblyProductAttribute)().Product
    ''' <summary>
    ''' The About box and the update check both compare against this version, read from the same
    ''' assembly as AppValue.
    ''' </summary>
    Private Shared ReadOnly OwnVersion As String = GetType(AppValue).Assembly.GetCustomAttribute(Of AssemblyInformationalVersionAttribute)().InformationalVersion

    <Theory>
    <InlineData(App.TelsanoComm)>
    <InlineData(App.CommChk)>
    Public Sub AboutShowsNameVersionAndEdition(ByVal program As String)
        Using app As New App(program)
            ' About is modal, so the click is posted. Single asserts that exactly one dialog came
            ' up, and that its text holds product, version and edition.
            app.Script.Start(Sub() app.Click("menuHelpAbout")).Answer("OK").Run()
            Assert.Equal(String.Format("About {0} Version {1} {2}", Product, OwnVersion, AppValue.EditionName), app.Script.Messages.Single())
        End Using
    End Sub

    <Fact>
    Public Sub CheckLatestReleaseComparesTheServersVersionWithItsOwn()
        Dim own As New Version(OwnVersion)
        ' The test version has the next major number and minor 0, so it is always higher than the
        ' program's own. For example, 1.4.2 gives 2.0.
        Dim newer As String = New Version(own.Major + 1, 0).ToString()
        Dim answers As New List(Of String)()
        Using app As New App(App.TelsanoComm)
            ' The server looks for a file named after the lower-case update check id plus ".txt",
            ' under UpdateFolder.
            Dim name As String = AppValue.UpdateCheckId.ToString().ToLower() & ".txt"
            Dim check = Sub(content As String, button As String)
                            Dim served As String = Path.Combine(StandIns.UpdateFolder, name)
                            ' Passing Nothing removes the served file, so the server has nothing
                            ' to return. Any other content is placed under a [Data] section.
                            If content Is Nothing Then File.Delete(served) Else File.WriteAllText(served, "[Data]" & vbLf & content)
                            app.Script.Start(Sub() app.Click("menuHelpUpdateCheck")).Answer(button).Run()
                            answers.Add(app.Script.Messages.Last())
                            ' No check may leave a copy of the served file beside the program.
                            Assert.False(File.Exists(Path.Combine(Application.StartupPath, name)))
                        End Sub
            ' A full record with a newer version shows its date, version and message, then asks
            ' about the download; the answer is No.
            check("Date=2026/12/01" & vbLf & "Version=" & newer & vbLf & "URL=http://www.serialtools.example/dl" & vbLf & "Message=Faster.", "No")
            ' A newer version alone leaves the date blank, and the dialog has no message or
            ' question, only OK.
            check("Version=" & newer, "OK")
            ' Neither the own version nor own major.minor with zero build and revision counts as
            ' newer, so both report the latest.
            check("Version=" & own.ToString(), "OK")
            check("Version=" & New Version(own.Major, own.Minor, 0, 0).ToString() & vbLf & "URL=http://x.example/", "OK")
            ' A version that cannot be parsed and a missing file both give the "Can not confirm"
            ' message.
            check("Version=new", "OK")
            check(Nothing, "OK")
        End Using
        Dim found As String = "The latest release was found.      " & vbCrLf & vbCrLf & "Updated Date: {0}" & vbCrLf & "Latest Version: " & newer
        Assert.Equal(String.Format(found, "2026/12/01") & vbCrLf & vbCrLf & "Faster." & vbCrLf & vbCrLf & "Do you download?      ", answers(0))
        Assert.Equal(String.Format(found, ""), answers(1))
        Assert.Equal({"This software is the latest.      ", "This software is the latest.      "}, answers.Skip(2).Take(2))
        Assert.Equal({"Can not confirm the latest release.      " & vbCrLf, "Can not confirm the latest release.      " & vbCrLf}, answers.Skip(4))
    End Sub
End Class
