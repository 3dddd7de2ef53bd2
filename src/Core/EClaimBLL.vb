Namespace Cylaza.Mediware.CAS.Core
    Public Class EClaimBLL
        ''' <summary>
        ''' The group's rights on a screen (Nadd, Nedit, Ndelete, Npdf); no row when it has none.
        ''' </summary>
        Public Function GetUserRights(ByVal moduleId As String, ByVal subMenuId As String, ByVal groupId As String) As DataTable
            Return GetDataTable("SELECT nadd, nedit, ndelete, npdf FROM user_rights WHERE module = @p0 AND nsubmenuid = @p1 AND grp_id = @p2", moduleId, subMenuId, groupId)
        End Function

        ''' <summary>
        ''' TPAs whose name contains the typed text, as pairs of code and name.
        ''' </summary>
        Public Function GetTPAList(ByVal name As String) As String()()
            Return ToPairs(GetDataTable("SELECT tp_code, tpadesc FROM tpas WHERE tpadesc ILIKE '%' || @p0 || '%' ORDER BY tpadesc LIMIT 20", name))
        End Function

        ''' <summary>
        ''' Insurers whose name contains the typed text, as pairs of code and name.
        ''' </summary>
        Public Function GetInsuranceList(ByVal name As String) As String()()
            Return ToPairs(GetDataTable("SELECT ins_code, insurancedesc FROM insurers WHERE insurancedesc ILIKE '%' || @p0 || '%' ORDER BY insurancedesc LIMIT 20", name))
        End Function

        Private Function ToPairs(ByVal dt As DataTable) As String()()
            Return dt.Rows.Cast(Of DataRow)().Select(Function(r) New String() {CStr(r(0)), CStr(r(1))}).ToArray()
        End Function
    End Class
End Namespace
