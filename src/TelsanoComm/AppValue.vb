''' <summary>
''' Holds three shared fields that any code in the process can read or overwrite; they start unset.
''' </summary>
Public Class AppValue
    Public Shared EditionName As String
    Public Shared UpdateCheckId As Guid
    Public Shared LicenseKey As String
End Class
