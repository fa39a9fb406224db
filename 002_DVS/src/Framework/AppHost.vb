'*****************************************************************************************************/
'AppHost.vb
'The program's default form instances, the same as My.Forms (Friend, as My.Forms is).
'*****************************************************************************************************/
Namespace Global.Framework
    Friend NotInheritable Class AppHost
        Friend Shared ReadOnly Property Forms As Global.DVS.My.MyProject.MyForms
            Get
                Return Global.DVS.My.MyProject.Forms
            End Get
        End Property
    End Class
End Namespace
