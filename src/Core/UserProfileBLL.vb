Namespace Cylaza.Sysatro.CAS.Core
    Public Class UserProfileBLL
        ' The clinics (MH_CODE, MHC_DESC) that the user belongs to.
        Public Function GetUserGroups(ByVal userCode As String) As DataTable
            Return GetTable("SELECT g.mh_code, h.mhc_desc FROM user_groups g JOIN hospitals h ON h.mh_code = g.mh_code WHERE g.user_code = @p0 ORDER BY g.mh_code", userCode)
        End Function
    End Class
End Namespace
