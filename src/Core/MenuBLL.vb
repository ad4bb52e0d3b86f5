Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>Menu rights of the signed-in user.</summary>
    Public Class MenuBLL
        ''' <summary>The user's rights in a module, one row with CMENU_UNIQUEID per right.</summary>
        Public Function GetUserMenuData(hoCode As String, userCode As String, userName As String, moduleCode As String, option1 As String, option2 As String) As DataTable
            Return Query("SELECT cmenu_uniqueid FROM user_right WHERE ho_code = @p0 AND user_code = @p1 AND module = @p2", hoCode, userCode, moduleCode)
        End Function
    End Class
End Namespace
