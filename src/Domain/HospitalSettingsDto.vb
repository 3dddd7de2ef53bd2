Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' The hospital settings row (table hospital_settings).
    ''' </summary>
    Public Class HospitalSettingsDto
        ''' <summary>Web address of the folder that holds the PatientPhoto folder.</summary>
        Public Property WebImagePath As String
    End Class
End Namespace
