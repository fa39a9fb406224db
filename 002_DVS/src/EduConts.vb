'*****************************************************************************************************/
'EduConts.vb
'Names used by the login form: the key of the offline XML files, the user and offline tables and
'their columns, the "Yes" flag, and the offline marks files under the application folder.
'*****************************************************************************************************/
Public Class EduConts
    'OfflineDB.xml is read with this key here and with the same key by Valuation.getAppsettingsValues
    Public Shared ReadOnly PassKey As String = App.Resources.StringTable.ReadTextAt202Len6()
    Public Const TbName As String = "tbDVSUsers"
    Public Const EncrptEDUID As String = "EncrptEDUID"
    Public Const Yese As String = "Yes"
    Public Const tbOfflineDB As String = "tbOfflineDB"
    Public Const EduID As String = "EduID"
    Public Const pwd As String = "pwd"
    Public Const LoginName As String = "LoginName"
    Public Const strDMasterOfflineXMLPath As String = "XMLChanges/DMasterOffline.xml"
    Public Const strRevaluationXMLPath As String = "XMLChanges/Revaluation.xml"
    Public Const strStandardMarks As String = "XMLChanges/StandardMarks.xml"
End Class
