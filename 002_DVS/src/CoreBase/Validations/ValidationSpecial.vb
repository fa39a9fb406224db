Namespace Global.DVS.CoreBase.Validations
    '*****************************************************************************************************/
    'ValidationSpecial.vb
    'StrSelect: the first item of a selection list, which selects nothing (index 0, as the screens'
    'SelectedIndex > 0 checks expect); the same text as frmViewQuestionDetails' lists.
    '*****************************************************************************************************/
    Public NotInheritable Class ValidationSpecial
        Public Const StrSelect As String = "--Select--"
    End Class
End Namespace
