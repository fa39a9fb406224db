'*****************************************************************************************************/
'AppConfiguration.vb
'Names used by the summary report: stored procedures, tables and columns of their results, the
'report folder, the combo placeholder and the messages shown when a choice is missing.
'*****************************************************************************************************/
Public Class AppConfiguration
    Public Const UspGetExamReportCategory As String = "UspGetExamReportCategory"
    Public Const UpsfetchSubjectRel_final As String = "UpsfetchSubjectRel_final"
    Public Const UspGetEvaluationDateReportNewPan As String = "UspGetEvaluationDateReportNewPan"
    Public Const UspGetVisualizerSlotNo As String = "UspGetVisualizerSlotNo"

    Public Const TableReportType As String = "tbReportType"
    Public Const TableSubject As String = "tbSubject"
    Public Const TableName As String = "tbVisualizerSlot"
    Public Const TableNameEvaluation As String = "tbEvaluation"
    Public Const TableStudent As String = "tbStudent"

    Public Const ExamReportCategoryName As String = "ExamReportCategoryName"
    Public Const ExamReportCategory As String = "ExamReportCategory"
    Public Const SubjectName As String = "SubjectName"
    Public Const SubjectId As String = "SubjectId"
    ''' <summary>
    ''' The column named is ExamDate; the Namepan part exists only in the constant's name.
    ''' </summary>
    Public Const ExamDateNamepan As String = "ExamDate"
    Public Const FiledViewPageSetNo As String = "ViewPageSetNo"
    Public Const FieldExamEndtime As String = "ExamEndtime"

    'GetVisualSlotNo joins its two fields with this and the callers split on "&"
    Public Const TimeSlotSeparator As String = "&"
    Public Const CmbTextAppendAll As String = "All"
    ''' <summary>
    ''' This is a relative folder that ends in a slash, so a file name can be appended without a
    ''' separator: Reports/ plus x.pdf gives Reports/x.pdf.
    ''' </summary>
    Public Const ROOTSubjectWiseBEReport As String = "Reports/"
    Public Const strcheck As String = ""
    Public Const strStudentImageCenterID As String = ""
    ''' <summary>
    ''' "Stage2" is also the first six characters of ConstDVSSummaryReportForStage2andStage1, so
    ''' only an exact comparison tells the two values apart.
    ''' </summary>
    Public Const strStage2 As String = "Stage2"
    Public Const allowreviewerStr As String = "Yes"
    Public Const ConstDVSSummaryReportForStage3 As String = "Stage3"
    Public Const ConstDVSSummaryReportForStage2andStage1 As String = "Stage2andStage1"

    ''' <summary>
    ''' Unlike the four prompts below, which ask for a missing choice, this text refuses the report
    ''' outright.
    ''' </summary>
    Public Const Chkbox_meg21 As String = "You are not allowed to view this report."
    Public Const chkdate As String = "Select Date"
    Public Const chksubject As String = "Select Subject"
    Public Const chkReporttype As String = "Select Report Type"
    Public Const chkexam As String = "Select Exam"
End Class
