'*****************************************************************************************************/
'frmEvaluationDetails.vb
'Plain answer-script count summary shown after login: the first-evaluation counts of
'frmEvaluationDetailsRechecking (lblMaxAS, lblAllocatedAS, lblEvaluatedAS, lblPendingAS, filled by
'FrmDVSParentPage) without its rechecking group and Recheck button.
'*****************************************************************************************************/
Public Class frmEvaluationDetails

End Class
