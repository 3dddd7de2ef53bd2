Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    Public Class SettingsBLL
        Public Function GetHospitalSettings() As HospitalSettingsDto
            Dim settings As New HospitalSettingsDto
            Dim dt As DataTable = GetDataTable("SELECT webimagepath FROM hospital_settings LIMIT 1")
            ' Only the first row is read. With no row, WebImagePath stays Nothing, and a null
            ' column becomes "".
            If dt.Rows.Count > 0 Then
                settings.WebImagePath = dt.Rows(0)("webimagepath") & ""
            End If
            Return settings
        End Function
    End Class
End Namespace
