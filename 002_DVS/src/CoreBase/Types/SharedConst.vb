Namespace Global.CoreBase.Types
    '*****************************************************************************************************/
    'SharedConst.vb
    'Constants shared by the screens: the application name, used as the logger name.
    '*****************************************************************************************************/
    Public NotInheritable Class SharedConst
        Public Const ApplicationName As String = "DVS"
    End Class
End Namespace
