Imports System.Diagnostics
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs a test's steps on the forms' thread, one step a timer tick, so that the steps go on while a
''' modal dialog or the connected communication loop holds that thread, as a user's clicks would.
''' </summary>
Friend Class Script
    Private ReadOnly _steps As New Queue(Of Func(Of Boolean))()
    Private ReadOnly _context As New WindowsFormsSynchronizationContext()
    Private WithEvents _timer As New Windows.Forms.Timer() With {.Interval = 10}
    Private _busy As Boolean
    Private _deadline As Date
    Private _failure As Exception
    ''' <summary>The message of each dialog answered, in order.</summary>
    Public ReadOnly Messages As New List(Of String)()

    Public Function [Do](ByVal action As Action) As Script
        _steps.Enqueue(Function()
                           action()
                           Return True
                       End Function)
        Return Me
    End Function

    ''' <summary>For an action that holds the thread (a modal dialog, the connected loop).</summary>
    Public Function Start(ByVal action As Action) As Script
        Return [Do](Sub() _context.Post(Sub(state) action(), Nothing))
    End Function

    Public Function WaitFor(ByVal condition As Func(Of Boolean)) As Script
        _steps.Enqueue(condition)
        Return Me
    End Function

    ''' <summary>Lets the program run on for a while, its loop included.</summary>
    Public Function Pause(ByVal milliseconds As Integer) As Script
        Dim until As Date = Nothing
        Return WaitFor(Function()
                           If until = Nothing Then until = Date.Now.AddMilliseconds(milliseconds)
                           Return until <= Date.Now
                       End Function)
    End Function

    ''' <summary>Waits for a modal dialog with this button, keeps its message and clicks it.</summary>
    Public Function Answer(ByVal button As String) As Script
        _steps.Enqueue(Function()
                           Dim dialog As Form = Nothing
                           Dim target As Button = FindDialogButton(button, dialog)
                           If target Is Nothing Then Return False
                           Dim text As Object = Ui.Member(dialog, "msgbox_text")
                           Messages.Add(If(text, String.Join(" ", {dialog.Text}.Concat(Ui.AllControls(dialog).OfType(Of Label)().Select(Function(l) l.Text).Where(Function(t) t <> "")))).ToString())
                           press(target)
                           Return True
                       End Function)
        Return Me
    End Function

    ''' <summary>Waits for a file dialog, types the path into it and presses Open or Save.</summary>
    Public Function ChooseFile(ByVal path As String) As Script
        _steps.Enqueue(Function()
                           Dim dialog As Form = Nothing
                           Dim target As Button = If(FindDialogButton("Open", dialog), FindDialogButton("Save", dialog))
                           If target Is Nothing Then Return False
                           Ui.AllControls(dialog).OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                           press(target)
                           Return True
                       End Function)
        Return Me
    End Function

    ''' <summary>Types into the text box of the modal dialog that is open.</summary>
    Public Function TypeInDialog(ByVal text As String) As Script
        Return [Do](Sub()
                        Dim dialog As Form = Nothing
                        FindDialogButton("", dialog)
                        Ui.AllControls(dialog).OfType(Of TextBox)().First(Function(t) Not t.ReadOnly).Text = text
                    End Sub)
    End Function

    ''' <summary>Posted, since a click can open the next dialog.</summary>
    Private Sub press(ByVal button As Button)
        _context.Post(Sub(state) button.PerformClick(), Nothing)
    End Sub

    Public Sub Run(Optional ByVal seconds As Integer = 30)
        _deadline = Date.Now.AddSeconds(seconds)
        _timer.Start()
        While _steps.Count > 0 AndAlso _failure Is Nothing
            Application.DoEvents()
            Thread.Sleep(2)
            checkDeadline()
        End While
        _timer.Stop()
        If _failure IsNot Nothing Then
            Throw New Exception("Script failed: " & _failure.Message, _failure)
        End If
    End Sub

    Private Sub tick(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
        If _busy OrElse _steps.Count = 0 OrElse _failure IsNot Nothing Then Return
        _busy = True
        Try
            If _steps.Peek()() Then _steps.Dequeue()
            checkDeadline()
        Catch ex As Exception
            fail(ex)
        Finally
            _busy = False
        End Try
    End Sub

    Private Sub checkDeadline()
        If _failure Is Nothing AndAlso _deadline < Date.Now Then
            fail(New TimeoutException("timed out; dialogs: " & String.Join(" | ", Messages) & "; forms: " & String.Join(", ", Application.OpenForms.Cast(Of Form)().Select(Function(f) f.Name & If(f.Modal, " modal", "") & If(f.Visible, " visible", "")))))
        End If
    End Sub

    ''' <summary>Ends every dialog and connected loop, so a failed script lets its thread go.</summary>
    Private Sub fail(ByVal ex As Exception)
        _failure = ex
        _steps.Clear()
        For Each form As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
            If form.Modal Then form.DialogResult = DialogResult.Cancel
            Dim connect As CheckBox = TryCast(Ui.Member(form, "checkConnect"), CheckBox)
            If connect IsNot Nothing Then connect.Checked = False
        Next
    End Sub

    Friend Shared Function FindDialogButton(ByVal text As String, ByRef dialog As Form) As Button
        For Each form As Form In Application.OpenForms.Cast(Of Form)().Reverse()
            If form.Modal AndAlso form.Visible Then
                dialog = form
                Return Ui.AllControls(form).OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso b.Text.Replace("&", "") = text)
            End If
        Next
        Return Nothing
    End Function
End Class

''' <summary>
''' Reaches the forms' private controls and fields by name, as the designer declared them.
''' </summary>
Friend Module Ui
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    Public Function Member(ByVal target As Object, ByVal name As String) As Object
        Dim type As Type = target.GetType()
        While type IsNot Nothing
            Dim field As FieldInfo = type.GetField(name, Flags Or BindingFlags.DeclaredOnly)
            If field IsNot Nothing Then Return field.GetValue(target)
            Dim prop As PropertyInfo = type.GetProperty(name, Flags Or BindingFlags.DeclaredOnly)
            If prop IsNot Nothing Then Return prop.GetValue(target, Nothing)
            type = type.BaseType
        End While
        Return Nothing
    End Function

    Public Sub SetMember(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, Flags).SetValue(target, value)
    End Sub

    Public Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function
End Module

''' <summary>
''' One of the two programs' main forms, opened in this process with fresh settings.
''' </summary>
Friend Class App
    Implements IDisposable

    Public Const TelsanoComm As String = "TelsanoComm"
    Public Const CommChk As String = "CommChk"
    Public Const TestKey As String = "test-key-of-the-tests"

    Public ReadOnly Form As Form
    Public ReadOnly Script As New Script()

    ''' <summary>The settings file: the running program's name with .ini, beside it.</summary>
    Public Shared ReadOnly Property IniPath As String
        Get
            Return Path.ChangeExtension(Application.ExecutablePath, ".ini")
        End Get
    End Property

    ''' <summary>
    ''' Sets AppValue as the program's start does, but with the tests' own licence key, which the
    ''' settings hold as after Register; with register False the licence dialog comes up.
    ''' </summary>
    Public Shared Sub Prepare(ByVal program As String, Optional ByVal register As Boolean = True)
        File.Delete(IniPath)
        StandIns.Ready()
        AppValue.EditionName = If(program = TelsanoComm, Global.CommChk.AppEdition.ProfessionalEdition, Global.CommChk.AppEdition.StandardEdition)
        AppValue.UpdateCheckId = New Guid("5c0f7d2e-8a41-4b6e-9d3f-27e1a4c6b809")
        AppValue.LicenseKey = TestKey
        If register Then Call New Telsano.Setting.AwIni().WriteValue("User", "LicenseKey", TestKey)
    End Sub

    ''' <summary>Opens the program's main form; prepared: AppValue and the settings are set already.</summary>
    Public Sub New(ByVal program As String, Optional ByVal prepared As Boolean = False, Optional ByVal show As Boolean = True)
        If Not prepared Then Prepare(program)
        Form = If(program = TelsanoComm, CType(New Telsano.Comm.FormMain(), Form), New Global.CommChk.FormMain())
        If show Then Form.Show()
    End Sub

    Public Function Ctl(Of T)(ByVal name As String) As T
        Return CType(Ui.Member(Form, name), T)
    End Function

    Default Public ReadOnly Property Item(ByVal name As String) As Object
        Get
            Return Ui.Member(Form, name)
        End Get
    End Property

    Public Function Combo(ByVal name As String) As ComboBox
        Return Ctl(Of ComboBox)(name)
    End Function

    Public Function Box(ByVal name As String) As TextBox
        Return Ctl(Of TextBox)(name)
    End Function

    Public Function Check(ByVal name As String) As CheckBox
        Return Ctl(Of CheckBox)(name)
    End Function

    ''' <summary>Types text into a box as a user does: focus in, type, then focus out.</summary>
    Public Sub TypeText(ByVal name As String, ByVal text As String)
        Box(name).Focus()
        Box(name).Text = text
        Ctl(Of Control)("buttonFormatW").Focus()
    End Sub

    ''' <summary>Picks the port and checks Connect, whose loop then holds the thread.</summary>
    Public Function Connect(Optional ByVal port As Integer = 1) As Script
        Return Script.Do(Sub() Combo("comboPort").SelectedIndex = port) _
            .Start(Sub() Check("checkConnect").Checked = True) _
            .WaitFor(Function() CBool(Item("_connected")))
    End Function

    Public Sub Click(ByVal name As String)
        Dim target As Object = Ui.Member(Form, name)
        If TypeOf target Is Control Then CType(target, Control).Focus()
        target.GetType().GetMethod("PerformClick").Invoke(target, Nothing)
    End Sub

    ''' <summary>Picks a list entry as a user does, focus first, so the list's Enter runs.</summary>
    Public Sub Pick(ByVal name As String, ByVal index As Integer)
        Combo(name).Focus()
        Combo(name).SelectedIndex = index
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Form.IsDisposed Then
            Ui.SetMember(Form, "_immediateCloseRequested", True)
            Form.Close()
        End If
        Form.Dispose()
        StandIns.ClosePeer()
    End Sub
End Class

''' <summary>
''' The stand-ins the programs use, started once: COM1 and COM2 as a null-modem pair (socat) in the
''' folder COMM_PORT_DIR names, and the update server (stubs/update-server.conf) as the HTTP proxy.
''' </summary>
Friend Module StandIns
    Private _started As List(Of Process)
    Private _peer As Telsano.Comm.AwComm
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "commchk-tests-" & Process.GetCurrentProcess().Id)
    ''' <summary>Where the update server finds http://www.serialtools.example/en/update/ files.</summary>
    Public ReadOnly UpdateFolder As String = Path.Combine(Folder, "updates/en/update")

    Public Sub Ready()
        If _started IsNot Nothing Then Return
        Directory.CreateDirectory(UpdateFolder)
        Environment.SetEnvironmentVariable("COMM_PORT_DIR", Folder)
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:8631")
        Dim conf As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/update-server.conf"))
        _started = New List(Of Process) From {
            Process.Start("socat", String.Format("pty,raw,echo=0,link={0}/COM1 pty,raw,echo=0,link={0}/COM2", Folder)),
            Process.Start("nginx", String.Format("-p {0}/updates -c {1}", Folder, conf))}
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub(s, e) _started.ForEach(Sub(p) p.Kill())
        While Not (File.Exists(Path.Combine(Folder, "COM1")) AndAlso File.Exists(Path.Combine(Folder, "COM2")) AndAlso File.Exists(Path.Combine(Folder, "updates/update-server.pid")))
            If _started.Any(Function(p) p.HasExited) Then Throw New InvalidOperationException("a stand-in did not start")
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>The far end of the null-modem pair, through the program's own AwComm.</summary>
    Public Function Peer(ByVal port As Byte) As Telsano.Comm.AwComm
        ClosePeer()
        _peer = New Telsano.Comm.AwComm()
        _peer.TimeOut = 200
        Assert.True(_peer.OpenPort(port))
        Return _peer
    End Function

    Public Sub ClosePeer()
        If _peer IsNot Nothing Then _peer.ClosePort()
        _peer = Nothing
    End Sub
End Module
