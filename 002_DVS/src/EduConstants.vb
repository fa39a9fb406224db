'*****************************************************************************************************/
'EduConstants.vb
'Login and session outcomes, compared with what Valuation.AdminUserAuthentication and
'Frmlogin.CheckSessionValid return.
'*****************************************************************************************************/
Public Class EduConstants
    Public Const strNoRoleAllocated As String = "NoRoleAllocated"
    Public Const strNoModuleAllocated As String = "NoModuleAllocated"
    'AdminUserAuthentication returns this value when the user or the password does not match
    Public Shared ReadOnly strInvalidPassword As String = App.Resources.StringTable.ReadTextAt2000Len2()
    Public Const strNotLock As String = "NotLock"
    Public Const strNoActiveAttendence As String = "NoActiveAttendence"
    Public Const strNotAuthorized As String = "NotAuthorized"
    Public Const strSessionNotExists As String = "Your session has ended. Kindly login again."
End Class
