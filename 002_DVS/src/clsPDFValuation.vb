'*****************************************************************************************************/
'clsPDFValuation.vb
'Column names of the question table that the marking screen filters on.
'*****************************************************************************************************/
Public Class clsPDFValuation
    Public Const strrno As String = "rno"
    Public Const strReAttempted As String = "ReAttempted"
    Public Const strReadonly As String = "Readonly"
End Class
