''' <summary>
''' Shows the running program's name, version and edition.
''' </summary>
Public Class FormDlgAbout

    ' Processing of form load
    Private Sub FormDlgAbout_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        labelProduct.Text = Application.ProductName
        labelVersion.Text = "Version " & Application.ProductVersion
        labelEdition.Text = AppValue.EditionName
    End Sub

End Class
