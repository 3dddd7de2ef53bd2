Imports System.Web.Services
Imports Cylaza.Mediware.CAS.Core

' The TPA and Insurance boxes' lookups, called by the page script; the chosen code goes into
' hidTPACode or hidInsCode.
Partial Class Insurance_ReviewDetails
    <WebMethod()> Public Shared Function GetTPAList(ByVal name As String) As String()()
        Return New EClaimBLL().GetTPAList(name)
    End Function

    <WebMethod()> Public Shared Function GetInsuranceList(ByVal name As String) As String()()
        Return New EClaimBLL().GetInsuranceList(name)
    End Function
End Class
