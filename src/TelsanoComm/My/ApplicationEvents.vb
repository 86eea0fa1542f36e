Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Sets AppValue before the main form loads.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            AppValue.EditionName = CommChk.AppEdition.ProfessionalEdition
            AppValue.UpdateCheckId = New Guid("5c0f7d2e-8a41-4b6e-9d3f-27e1a4c6b809")
            ' No licence key exists in this source; a fresh value each run keeps the licence dialog
            ' at every start and refuses any key typed into it.
            AppValue.LicenseKey = Guid.NewGuid().ToString()
        End Sub

    End Class

End Namespace
