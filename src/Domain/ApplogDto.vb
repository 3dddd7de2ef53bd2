Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' One row of the application log (table app_log).
    ''' </summary>
    Public Class ApplogDto
        Public Property APC_ACTION As String
        Public Property APC_BEFORE As String
        Public Property APC_AFTER As String
        Public Property APC_MODULE As String
        Public Property APC_MODULEFROM As String
        Public Property US_CODE As String
        Public Property CREATED_US_CODE As String
        Public Property APC_REASON As String
        Public Property APC_TYPE As String
        ''' <summary>
        ''' Because this is a DateTime rather than a nullable date, an unset date is
        ''' DateTime.MinValue and never null.
        ''' </summary>
        Public Property APD_DOCDATE As DateTime
        Public Property PT_NO As String
        Public Property APC_DOCNO As String
    End Class
End Namespace
