Namespace Cylaza.Mediware.CAS.Core
    Public Class PatientBLL
        ''' <summary>
        ''' The stored form of a typed patient number: left-padded with zeros to 10 digits.
        ''' </summary>
        Public Function PatientNumberConvert(ByVal patientNo As String) As String
            Return patientNo.PadLeft(10, "0"c)
        End Function
    End Class
End Namespace
