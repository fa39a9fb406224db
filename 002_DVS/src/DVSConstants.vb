'*****************************************************************************************************/
'DVSConstants.vb
'Values used by the status dialog: the yes flag (compared with UCase of settings and IsNonSme),
'its log texts and the temporary marks file under the application folder.
'*****************************************************************************************************/
Public Class DVSConstants
    Public Shared ReadOnly Yes_Latest As String = App.Resources.StringTable.ReadTextAt1378Len2()

    Public Class ResponseConstants
        Public Const INSERTION_STATUS As String = ": final mark was not saved"
        Public Const ASSESSMENT_UPDATION_MISMATCH As String = ": marks count does not match the questions"
        Public Const INSERTION_EXCEPTION As String = ": error while saving marks: "
        Public Const PUBLISHING_ERROR As String = ": error while publishing the answer script: "
        Public Const ANSWERSCRIPDATA_INSERTION_EXCEPTION As String = ": error while uploading the answer script data: "
    End Class

    Public Class XmlFiles
        Public Const AS_Marks As String = "AS_Marks.xml"
    End Class
End Class
