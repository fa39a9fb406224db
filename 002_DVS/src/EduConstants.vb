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
    'AdminUserAuthentication returns these when the user row's lock or attendance flag fails
    Public Shared ReadOnly strNotLock As String = App.Resources.StringTable.ReadTextAt18Len2()
    Public Shared ReadOnly strNoActiveAttendence As String = App.Resources.StringTable.ReadTextAt10Len2()
    Public Const strNotAuthorized As String = "NotAuthorized"
    Public Const strSessionNotExists As String = "Your session has ended. Kindly login again."
End Class
