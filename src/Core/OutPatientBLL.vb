Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Out-patient business logic. The review screen only creates it.
    ''' </summary>
    Public Class OutPatientBLL
    End Class
End Namespace
