Imports App.Resources

Namespace Global.mDVSFilterationRuleDLL
    '*****************************************************************************************************/
    'clsmDVSFilterationRule.vb
    'Rule engine for non-SME scripts: applies the question paper's choice rules to the marks entered.
    'The template table (question number, narrative, maximum mark, in that order, as the screens select it)
    'gives the question tree: a question's parent is the longest other question
    'number that begins it (01 -> 01a -> 01a1). Where the children's maximum marks add up to more than the
    'parent's, the examinee chose: the best-marked children count as long as their maximum marks fit in the
    'parent's (best N of M). The rule table holds one row per mark entered, written by the screens with
    'the question in the column the answer rows match on and the mark awarded.
    '*****************************************************************************************************/
    Public Class clsmDVSFilterationRule
        Private ReadOnly _template As DataTable
        Private ReadOnly _rules As DataTable

        Public Sub New(ByVal marks As DataTable, ByVal rules As DataTable)
            _template = marks
            _rules = rules
        End Sub

        ''' <summary>
        ''' The marks that count, one row per question: Schememarkid, Grace Mark (the mark to record),
        ''' FreshMark (numeric, for SUM) and Marking Type 'FRESH MARK'.
        ''' </summary>
        Public Function GetFilteredMarks() As DataTable
            Dim awarded As New Dictionary(Of String, Double)
            For Each rule As DataRow In _rules.Rows
                Dim question As String = rule(StringTable.ReadTextAt8140Len20()).ToString().Trim()
                If Not awarded.ContainsKey(question) Then awarded.Add(question, CDbl(rule(StringTable.ReadTextAt6808Len28())))
            Next

            Dim maxMark As New Dictionary(Of String, Double)
            For Each question As DataRow In _template.Rows
                Dim number As String = question(0).ToString().Trim()
                If Not maxMark.ContainsKey(number) Then maxMark.Add(number, If(IsDBNull(question(2)), 0.0, CDbl(question(2))))
            Next

            Dim children As New Dictionary(Of String, List(Of String))
            Dim roots As New List(Of String)
            For Each number As String In maxMark.Keys
                Dim parent As String = Nothing
                For Each other As String In maxMark.Keys
                    If other.Length < number.Length AndAlso number.StartsWith(other) AndAlso (parent Is Nothing OrElse other.Length > parent.Length) Then parent = other
                Next
                If parent Is Nothing Then
                    roots.Add(number)
                Else
                    If Not children.ContainsKey(parent) Then children.Add(parent, New List(Of String))
                    children(parent).Add(number)
                End If
            Next

            Dim counted As New List(Of String)
            For Each root As String In roots
                counted.AddRange(Choose(root, awarded, maxMark, children).Value)
            Next
            ' A mark for a question the template doesn't hold counts as it is.
            For Each question As String In awarded.Keys
                If Not maxMark.ContainsKey(question) Then counted.Add(question)
            Next

            Dim filtered As New DataTable("FilteredMarks")
            filtered.Columns.Add("Schememarkid", GetType(String))
            filtered.Columns.Add("Grace Mark", GetType(Double))
            filtered.Columns.Add("FreshMark", GetType(Double))
            filtered.Columns.Add("Marking Type", GetType(String))
            For Each question As String In counted
                filtered.Rows.Add(question, awarded(question), awarded(question), "FRESH MARK")
            Next
            Return filtered
        End Function

        ''' <summary>
        ''' The score of a question and the answered questions under it that count.
        ''' </summary>
        Private Shared Function Choose(ByVal number As String, ByVal awarded As Dictionary(Of String, Double), ByVal maxMark As Dictionary(Of String, Double), ByVal children As Dictionary(Of String, List(Of String))) As KeyValuePair(Of Double, List(Of String))
            Dim parts As New List(Of KeyValuePair(Of String, KeyValuePair(Of Double, List(Of String))))
            If children.ContainsKey(number) Then
                For Each child As String In children(number)
                    Dim part = Choose(child, awarded, maxMark, children)
                    If part.Value.Count > 0 Then parts.Add(New KeyValuePair(Of String, KeyValuePair(Of Double, List(Of String)))(child, part))
                Next
            End If
            If parts.Count = 0 Then
                If awarded.ContainsKey(number) Then Return New KeyValuePair(Of Double, List(Of String))(awarded(number), New List(Of String) From {number})
                Return New KeyValuePair(Of Double, List(Of String))(0.0, New List(Of String))
            End If

            Dim limit As Double = maxMark(number)
            Dim totalMax As Double = 0.0
            For Each part In parts
                totalMax += maxMark(part.Key)
            Next
            ' Best first; a stable sort keeps paper order between equal marks.
            Dim ordered = parts.OrderByDescending(Function(p) p.Value.Key).ToList()
            Dim score As Double = 0.0, used As Double = 0.0
            Dim leaves As New List(Of String)
            For Each part In ordered
                If limit <= 0 OrElse totalMax <= limit OrElse used + maxMark(part.Key) <= limit Then
                    used += maxMark(part.Key)
                    score += part.Value.Key
                    leaves.AddRange(part.Value.Value)
                End If
            Next
            Return New KeyValuePair(Of Double, List(Of String))(score, leaves)
        End Function
    End Class
End Namespace
