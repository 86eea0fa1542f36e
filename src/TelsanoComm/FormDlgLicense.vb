Public Class FormDlgLicense

#Region "Declaration of member variables"

    ' License Key
    Private _licenseKey As String = ""

#End Region

#Region "Constructor"

    ''' <summary>
    ''' The given key is the expected value the entered text must match exactly to close the dialog
    ''' with Yes.
    ''' </summary>
    Public Sub New(ByVal licenseKey As String)

        ' Processing of designer object initialization
        InitializeComponent()

        ' License Key
        Me._licenseKey = licenseKey
    End Sub

#End Region

#Region "Processing of controls"

    ' Processing of form load
    Private Sub FormDlgLicense_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        Dim str As String = ""
        str += "Can try this software for free. "
        str += "Please buy the License Key if you use this software continuously. "
        str += vbCrLf & vbCrLf
        str += "Restrictions of software are removed by entering the License Key. "
        str += vbCrLf & vbCrLf
        str += " * The setting to display the dialog for entering the License Key at startup is removed. "
        str += vbCrLf
        str += " * The setting to display the web site of Telsano at startup is removed. "
        str += vbCrLf & vbCrLf
        str += "Please see the web site for further details. "
        str += vbCrLf

        ' Display information
        textInfo.Text = str
    End Sub

    ' Processing of change of text
    Private Sub textLicenseKey_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles textLicenseKey.TextChanged

        ' Whitespace-only text counts as empty, so Enter falls back to Try.
        If 0 < textLicenseKey.Text.Trim().Length Then
            AcceptButton = buttonRegister
        Else
            AcceptButton = buttonTry
        End If
    End Sub

    ' Processing of press of button "Register"
    Private Sub buttonRegister_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonRegister.Click

        ' The comparison is exact and case-sensitive; the entered text is not trimmed.
        If textLicenseKey.Text <> Me._licenseKey Then
            Dim message As String
            message = "Entered License Key is not right.    "
            MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' The button itself carries no result (a runtime may close the dialog as soon as a
            ' result is set), so the dialog stays open; only the right key closes it with Yes.
            textLicenseKey.Clear()
            textLicenseKey.Focus()
        Else
            DialogResult = DialogResult.Yes
        End If
    End Sub

    ' Processing of press of button "Try"
    Private Sub buttonTry_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonTry.Click

        Cursor.Current = Cursors.WaitCursor

        Try
            ' If the browser cannot be started, the reminder is still shown.
            System.Diagnostics.Process.Start("http://www.telsano.com/en/")
        Catch
        End Try

        ' This blocks the UI thread for two seconds; the dialog then closes with No.
        System.Threading.Thread.Sleep(2000)

        Cursor.Current = Cursors.Default

        Dim message As String
        message = "Please buy the License Key if you use this software continuously.    "
        MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ' Processing of press of button "Exit"
    Private Sub buttonExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonExit.Click

    End Sub

#End Region

End Class
