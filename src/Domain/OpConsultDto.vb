Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' An OP consultation. The review screen only creates it.
    ''' </summary>
    Public Class OpConsultDto
    End Class
End Namespace
