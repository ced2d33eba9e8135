Namespace Cylaza.Mediware.CAS.Core
    Public Class UserProfileBLL
        ''' <summary>The clinics that the user belongs to: MH_CODE, MHC_DESC.</summary>
        Public Function GetUserGroups(ByVal userCode As String) As DataTable
            Return DataAccess.GetTable("SELECT C.MH_CODE, C.MHC_DESC FROM USER_CLINIC U JOIN CLINIC C ON C.MH_CODE = U.MH_CODE WHERE U.USER_CODE = @p0 ORDER BY C.MH_CODE", userCode)
        End Function
    End Class
End Namespace
