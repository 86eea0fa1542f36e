Imports System.Reflection

''' <summary>
''' Each program's own start, behind its licence dialog, and the dialog's three answers.
''' </summary>
Public Class StartTests

    ''' <summary>Starts the program as it starts itself; returns when the program has ended.</summary>
    Private Shared Sub startProgram(ByVal program As String)
        ' TelsanoComm has no public entry point, so its MyApplication is built through reflection,
        ' with True allowing a non-public constructor, and its Run is called with empty arguments.
        ' CommChk has a shared Main.
        If program = App.TelsanoComm Then
            Dim type As Type = GetType(Telsano.Comm.FormMain).Assembly.GetType("Telsano.Comm.My.MyApplication")
            Dim application As Object = Activator.CreateInstance(type, True)
            type.GetMethod("Run", {GetType(String())}).Invoke(application, {New String() {}})
        Else
            Global.CommChk.FormMain.Main()
        End If
    End Sub

    Private Shared Function mainForm() As Form
        ' Only a visible form named FormMain counts, so the licence dialog is never returned and
        ' Nothing means no main window yet.
        Return Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = "FormMain" AndAlso f.Visible)
    End Function

    <Theory>
    <InlineData(App.TelsanoComm, "Professional Edition", 5)>
    <InlineData(App.CommChk, "Standard Edition", 3)>
    Public Sub ProgramStartsBehindTheLicenceDialogAndTryGoesOn(ByVal program As String, ByVal edition As String, ByVal modes As Integer)
        ' With no registered key in the settings and none left from an earlier test, the licence
        ' dialog must appear.
        App.Prepare(program, register:=False)
        AppValue.LicenseKey = Nothing
        Dim ended As Boolean = False
        Dim shownModes As Integer = 0
        Dim script As New Script()
        ' Run or Main returns only when the program's message loop ends, so ended marks a full
        ' exit.
        script.Start(Sub()
                         startProgram(program)
                         ended = True
                     End Sub) _
            .Answer("Try").Answer("OK") _
            .WaitFor(Function() mainForm() IsNot Nothing) _
            .Do(Sub() shownModes = CType(Ui.Member(mainForm(), "comboModeW"), ComboBox).Items.Count) _
            .Start(Sub() mainForm().Close()).Answer("OK") _
            .WaitFor(Function() ended).Run()
        ' Edition and mode count differ by program: 5 modes for TelsanoComm and 3 for CommChk.
        Assert.Equal(edition, AppValue.EditionName)
        Assert.Equal(modes, shownModes)
        ' After the first recorded message come the reminder shown after Try and the close
        ' confirmation.
        Assert.Equal({"Please buy the License Key if you use this software continuously.    ", "Do you permit of closing this software?    "}, script.Messages.Skip(1))
        ' The start's own key is in no file, so the licence check was not passed by the settings.
        Assert.False(String.IsNullOrEmpty(AppValue.LicenseKey))
        ' The default ini has no stored key.
        Assert.Equal("", New Telsano.Setting.AwIni().GetValue("User", "LicenseKey", ""))
    End Sub

    <Theory>
    <InlineData(App.TelsanoComm)>
    <InlineData(App.CommChk)>
    Public Sub WrongKeyIsRefusedAndExitClosesWithoutConfirmation(ByVal program As String)
        App.Prepare(program, register:=False)
        Dim ended As Boolean = False
        Dim dialogStays As Boolean = False
        Dim script As New Script()
        script.Start(Sub()
                         startProgram(program)
                         ended = True
                     End Sub) _
            .TypeInDialog(App.TestKey).Answer("Register").Answer("OK") _
            .Do(Sub() dialogStays = Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Name = "FormDlgLicense" AndAlso f.Visible)) _
            .Answer("Exit") _
            .WaitFor(Function() ended).Run()
        Assert.True(dialogStays)
        Assert.Equal({"Entered License Key is not right.    "}, script.Messages.Skip(1).Take(1))
        ' Only three messages are recorded, so Exit asked for no confirmation.
        Assert.Equal(3, script.Messages.Count)
        Assert.Null(mainForm())
    End Sub

    <Theory>
    <InlineData(App.TelsanoComm)>
    <InlineData(App.CommChk)>
    Public Sub RegisterStoresTheKeySoTheNextStartSkipsTheDialog(ByVal program As String)
        App.Prepare(program, register:=False)
        Using first As New App(program, prepared:=True, show:=False)
            ' With show:=False, showing the form is what brings up the dialog; Register then lets
            ' the form become visible.
            first.Script.Start(Sub() first.Form.Show()).TypeInDialog(App.TestKey).Answer("Register") _
                .WaitFor(Function() first.Form.Visible).Run()
        End Using
        ' The accepted key is stored in the User section of the default ini.
        Assert.Equal(App.TestKey, New Telsano.Setting.AwIni().GetValue("User", "LicenseKey", ""))
        Using second As New App(program, prepared:=True)
            Assert.True(second.Form.Visible)
            ' The second start finds the stored key, so no licence dialog is opened.
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) f.Name = "FormDlgLicense")
        End Using
    End Sub
End Class
