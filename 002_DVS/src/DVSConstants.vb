'*****************************************************************************************************/
'DVSConstants.vb
'Values used by the status dialog: the upper-case "YES" flag (compared with UCase of settings),
'its log texts and the temporary marks file under the application folder.
'*****************************************************************************************************/
Public Class DVSConstants
    Public Const Yes_Latest As String = "YES"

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
