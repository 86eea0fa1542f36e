Imports System.Threading


Namespace CommChk
    '''	<summary>
    '''	Summary description for FormDlgLicense.
    '''	</summary>
    Partial Public Class FormDlgLicense
        Inherits Form
        Private _licenseKey As String = ""

        ''' <summary>
        ''' The expected key that the typed key must equal.
        ''' </summary>
        Public Sub New(ByVal licenseKey As String)
            '
            ' Windows Form デザイナ サポートに必要です。
            '
            InitializeComponent()
            _licenseKey = licenseKey
        End Sub

        Private Sub FormDlgLicense_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            'Load information text
            Dim infoText As String = ""
            infoText += "Can try this software for free. "
            infoText += "Please buy the License Key if you use this software continuously. " & _
                    vbCrLf & vbCrLf
            infoText += "Restrictions of software are removed by entering the License Key. " & _
                    vbCrLf & vbCrLf
            infoText += " * The setting to display the dialog for entering the License Key at startup is removed. " & vbCrLf
            infoText += " * The setting to display the web site of Telsano at startup is removed. " & vbCrLf & vbCrLf
            infoText += "Please see the web site for further details. " & vbCrLf
            textInfo.Text = infoText
        End Sub

        Private Sub textLicenseKey_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles textLicenseKey.TextChanged
            'When the input begins, the register button becomes the enter button.
            If (0 < textLicenseKey.Text.Trim().Length) Then
                ' Enter triggers Register once any non-blank text is typed; whitespace alone keeps
                ' Try.
                Me.AcceptButton = buttonRegister
            Else
                Me.AcceptButton = buttonTry
            End If
        End Sub

        Private Sub buttonRegister_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonRegister.Click
            ' Exact, case-sensitive match with no trimming, so surrounding spaces make a key fail.
            If (textLicenseKey.Text <> _licenseKey) Then
                Dim msg As String = "Entered License Key is not right.    "
                MessageBox.Show(msg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' The button itself carries no result (a runtime may close the dialog as soon as
                ' a result is set), so the dialog stays open for another try.
                textLicenseKey.Clear()
                textLicenseKey.Focus()
            Else
                Me.DialogResult = DialogResult.Yes
            End If
        End Sub

        Private Sub buttonTry_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonTry.Click
            'Open the home page and display message.
            Cursor.Current = Cursors.WaitCursor
            ' A failure to open the page is ignored so the reminder still appears.
            Try
                Process.Start("http://www.telsano.com/en/")
            Catch
            End Try
            ' Blocks the UI thread for 2 seconds under the wait cursor; the dialog closes with No
            ' after this handler returns.
            Thread.Sleep(2000)
            Cursor.Current = Cursors.Default
            Dim msg As String = "Please buy the License Key if you use this software continuously.    "
            MessageBox.Show(msg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        ''' <summary>
        ''' Exit and Esc close the dialog with Cancel.
        ''' </summary>
        Private Sub buttonExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonExit.Click
            'No action
        End Sub

    End Class

End Namespace
