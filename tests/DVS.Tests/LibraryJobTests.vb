'*****************************************************************************************************/
'LibraryJobTests.vb
'Tests of the jobs that rest on the maker's libraries written in DVS (CryptoXML, EncDecFIles,
'IEEncryptDecryptLibrary, SignatureMasking, mDVSFilterationRuleDLL) and on NTWC, each driven the way
'the program's own screens call them. The tests that create forms share one collection, so they
'never run at the same time as each other.
'*****************************************************************************************************/

Friend Module JobTestFiles
    ''' <summary>
    ''' A new empty folder under the temp folder.
    ''' </summary>
    Friend Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "dvs-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' A private field, constant or method of one of the program's forms, read or called as it is.
    ''' </summary>
    Friend Function Member(ByVal owner As Type, ByVal target As Object, ByVal name As String) As Object
        Dim flags As System.Reflection.BindingFlags = System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Static
        Dim field As System.Reflection.FieldInfo = owner.GetField(name, flags)
        If field IsNot Nothing Then Return field.GetValue(target)
        Return owner.GetMethod(name, flags).Invoke(target, Nothing)
    End Function

    Friend Sub SetMember(ByVal owner As Type, ByVal target As Object, ByVal name As String, ByVal value As Object)
        owner.GetField(name, System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance).SetValue(target, value)
    End Sub
End Module

<Collection("DVS forms")>
Public Class OfflineSummaryJobTests

    ''' <summary>
    ''' The offline evaluation summary opened with its files written by XMLEncryptor under the form's
    ''' own key, folder and table names: courses, papers and the per-course counts it shows.
    ''' </summary>
    <Fact>
    Public Sub Summary_ShowsCountsFromEncryptedFiles()
        Dim form As Type = GetType(frmOfflineEvaluationSummary)
        Dim key As String = CStr(Member(form, Nothing, "szPrivate_Key"))
        ' The folder and file names as the form builds them.
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory + CStr(Member(form, Nothing, "szKeyValueDirectory")) + "\"
        Directory.CreateDirectory(folder.TrimEnd("\"c))
        ' Under Mono File.Exists takes the "\" as part of the file name, while XmlReader.Create opens
        ' the file in the folder, so the plain XML is written at both; on Windows they are one file.
        Dim written As New List(Of String) From {folder + "FacultyIdentity.bin", folder + "PaperAllocation.bin", folder + "Evaluatedpapers.bin", folder + "AllocatedPapersData.xml", Path.Combine(folder.TrimEnd("\"c), "AllocatedPapersData.xml")}
        Try
            Dim faculty As New DataSet()
            faculty.Tables.Add("FacultyDetails").Columns.Add("FacultyName")
            faculty.Tables("FacultyDetails").Rows.Add("R. Examiner")
            Dim courses As DataTable = faculty.Tables.Add("CourseDetails")
            courses.Columns.Add("CourseName")
            courses.Columns.Add("CourseID")
            courses.Rows.Add("Select", "0")
            courses.Rows.Add("Physics", "P'1")
            courses.Rows.Add("Botany", "B2")
            Dim allocation As DataTable = faculty.Tables.Add(CStr(Member(form, Nothing, "szPaperAllocationData")))
            allocation.Columns.Add("CourseID")
            For Each course As String In {"P'1", "P'1", "P'1", "P'1", "B2", "B2"}
                allocation.Rows.Add(course)
            Next
            Dim evaluated As New DataSet()
            evaluated.Tables.Add(CStr(Member(form, Nothing, "szEvaluationData"))).Columns.Add("CourseID")
            For Each course As String In {"P'1", "B2", "B2"}
                evaluated.Tables(0).Rows.Add(course)
            Next
            Dim partly As New DataSet()
            partly.Tables.Add(CStr(Member(form, Nothing, "szPartialyEvaluatedData"))).Columns.Add("CourseID")
            partly.Tables(0).Rows.Add("P'1")
            Dim encryptor As New CryptoXML.XMLEncryptor(key, key)
            encryptor.WriteEncryptedXML(faculty, written(0))
            ' The form reads the evaluated table from PaperAllocation.bin and the partly evaluated
            ' one from Evaluatedpapers.bin.
            encryptor.WriteEncryptedXML(evaluated, written(1))
            encryptor.WriteEncryptedXML(partly, written(2))
            Dim allocated As New DataSet("Allocated")
            allocated.Tables.Add(CStr(Member(form, Nothing, "szAllocatedData"))).Columns.Add("ASID")
            For i As Integer = 1 To 7
                allocated.Tables(0).Rows.Add("AS" & i)
            Next
            allocated.WriteXml(written(3))
            allocated.WriteXml(written(4))

            Using summary As New frmOfflineEvaluationSummary()
                summary.Show()
                Assert.Equal("R. Examiner", summary.lblFacultyName.Text)
                Assert.Equal("2", summary.lblNoOFSubjects.Text)
                Assert.Equal("7", summary.lblTotalPapers.Text)
                Dim shown As DataTable = CType(summary.dgvEvaluationSummary.DataSource, DataTable)
                Dim rows As New List(Of String)
                For Each row As DataRow In shown.Rows
                    rows.Add(String.Join("|", row("Subject"), row("CourseID"), row("Allocated"), row("Evaluated"), row("PartialyEvaluated"), row("Pending")))
                Next
                Assert.Equal(New String() {"Physics|P'1|4|1|1|2", "Botany|B2|2|2|0|0"}, rows.ToArray())
                summary.Close()
            End Using
        Finally
            For Each file As String In written
                If IO.File.Exists(file) Then IO.File.Delete(file)
            Next
            If Directory.GetFileSystemEntries(folder.TrimEnd("\"c)).Length = 0 Then Directory.Delete(folder.TrimEnd("\"c))
        End Try
    End Sub

    ''' <summary>
    ''' The detail view that the summary's View link opens, with the rows read from the evaluated
    ''' papers file as text: sorting by S.No. or Marks orders by value, so 10 comes after 9.
    ''' </summary>
    <Fact>
    Public Sub Details_SortBySerialAndMarksByValue()
        Dim evaluated As New DataTable("EvaluationData")
        evaluated.Columns.Add("SrCode")
        evaluated.Columns.Add("Marks")
        For Each paper As String() In {New String() {"R1", "9"}, New String() {"R2", "10"}, New String() {"R3", "2.5"}}
            evaluated.Rows.Add(paper(0), paper(1))
        Next
        Dim papers As New List(Of DataRow)
        For i As Integer = 1 To 10
            papers.Add(evaluated.Rows((i - 1) Mod 3))
        Next
        Using details As New FrmOfflineEvaluationDetails(papers.ToArray(), "Physics")
            details.Show()
            Dim grid As DataGridView = details.dgvEvaluationDetails
            grid.Sort(grid.Columns("Marks"), System.ComponentModel.ListSortDirection.Descending)
            Assert.Equal({"10", "10"}, {grid.Rows(0).Cells("Marks").Value.ToString(), grid.Rows(1).Cells("Marks").Value.ToString()})
            grid.Sort(grid.Columns("SNO"), System.ComponentModel.ListSortDirection.Descending)
            Assert.Equal({"10", "9"}, {grid.Rows(0).Cells("SNO").Value.ToString(), grid.Rows(1).Cells("SNO").Value.ToString()})
            details.Close()
        End Using
    End Sub
End Class

Public Class XmlEncryptorRuleTests

    <Fact>
    Public Sub ReadEncryptedXML_WithWrongKeyFails()
        Dim folder As String = NewFolder()
        Try
            Dim ds As New DataSet()
            ds.Tables.Add("Marks").Columns.Add("Mark")
            ds.Tables(0).Rows.Add("7")
            Dim file As String = Path.Combine(folder, "marks.bin")
            Call New CryptoXML.XMLEncryptor("DVS", "DVS").WriteEncryptedXML(ds, file)
            Assert.ThrowsAny(Of Security.Cryptography.CryptographicException)(Function() New CryptoXML.XMLEncryptor("DVX", "DVX").ReadEncryptedXML(file))
            Assert.ThrowsAny(Of Security.Cryptography.CryptographicException)(Function() New CryptoXML.XMLEncryptor("DVS", "DVX").ReadEncryptedXML(file))
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>
    ''' As frmBatchImageDownload saves the offline data: nulls in columns with a default value or an
    ''' auto-increment seed come back as nulls, and an empty table comes back with its columns and types.
    ''' </summary>
    <Fact>
    Public Sub GetXmlIncludingNull_NullsAndEmptyTablesSurviveWriteAndRead()
        Dim folder As String = NewFolder()
        Try
            Dim ds As New DataSet("Offline")
            Dim marks As DataTable = ds.Tables.Add("Marks")
            marks.Columns.Add("ASID", GetType(String))
            Dim seq As DataColumn = marks.Columns.Add("Seq", GetType(Integer))
            seq.AutoIncrement = True
            seq.AutoIncrementSeed = 5
            marks.Columns.Add("Mark", GetType(Double)).DefaultValue = 0.0
            marks.Columns.Add("Remark", GetType(String)).DefaultValue = "none"
            marks.Rows.Add("AS1", DBNull.Value, DBNull.Value, DBNull.Value)
            marks.Rows.Add("AS2", 9, 6.5, "ok")
            ds.Tables.Add("Pending").Columns.Add("Count", GetType(Integer))
            Dim file As String = Path.Combine(folder, "offline.bin")
            Dim encryptor As New CryptoXML.XMLEncryptor("DVS", "DVS")
            encryptor.WriteEncryptedXML(CryptoXML.XMLEncryptor.GetXmlIncludingNull(ds).Copy, file)
            Dim back As DataSet = encryptor.ReadEncryptedXML(file)

            Dim read As DataTable = back.Tables("Marks")
            Assert.Equal(2, read.Rows.Count)
            Assert.True(IsDBNull(read.Rows(0)("Seq")))
            Assert.True(IsDBNull(read.Rows(0)("Mark")))
            Assert.True(IsDBNull(read.Rows(0)("Remark")))
            Assert.Equal(9, CInt(read.Rows(1)("Seq")))
            Assert.Equal(6.5, CDbl(read.Rows(1)("Mark")))
            Assert.Equal("ok", read.Rows(1)("Remark"))
            Assert.Equal(GetType(Integer), back.Tables("Pending").Columns("Count").DataType)
            Assert.Equal(0, back.Tables("Pending").Rows.Count)
            ' The DataSet given keeps its defaults.
            Assert.Equal(0.0, marks.Columns("Mark").DefaultValue)
            Assert.True(seq.AutoIncrement)
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub
End Class

Public Class FileCipherJobTests

    ''' <summary>
    ''' A marking screen saves its answer table as XML and encrypts it with CryptoHelp; on reopening,
    ''' the screen's clsCmnIEEncryptDecrypt decrypts it and reads the table back.
    ''' </summary>
    <Fact>
    Public Sub SavedAnswerTable_EncryptedByCryptoHelp_IsReadBackThroughScreenCipher()
        Dim folder As String = NewFolder()
        Try
            Dim answers As New DataTable("Answers")
            answers.Columns.Add("QuestionNumber")
            answers.Columns.Add("Mark")
            answers.Rows.Add("01a", "4.5")
            answers.Rows.Add("02", "7")
            Dim plain As String = Path.Combine(folder, "marks.xml")
            Dim encrypted As String = Path.Combine(folder, "marks.enc")
            answers.WriteXml(plain)
            EncDecFIles.CryptoHelp.EncryptFile(plain, encrypted, CStr(App.Resources.StringTable.ReadTextAt202Len6()))
            File.Delete(plain)
            Dim cipherText As String = Text.Encoding.UTF8.GetString(File.ReadAllBytes(encrypted))
            Assert.DoesNotContain("QuestionNumber", cipherText)

            Call New IEEncryptDecryptLibrary.clsCmnIEEncryptDecrypt().DecryptFile(encrypted, plain, CStr(App.Resources.StringTable.ReadTextAt202Len6()))
            Dim back As New DataSet()
            back.ReadXml(plain)
            Assert.Equal(2, back.Tables("Answers").Rows.Count)
            Assert.Equal("4.5", back.Tables("Answers").Rows(0)("Mark"))
            Assert.Equal("02", back.Tables("Answers").Rows(1)("QuestionNumber"))
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub DecryptFile_WithWrongKeyThrowsAndWritesNothing()
        Dim folder As String = NewFolder()
        Try
            Dim plain As String = Path.Combine(folder, "page.xml")
            Dim encrypted As String = Path.Combine(folder, "page.enc")
            Dim output As String = Path.Combine(folder, "page.out")
            File.WriteAllText(plain, "<page>1</page>")
            EncDecFIles.CryptoHelp.EncryptFile(plain, encrypted, "key-one")
            Assert.ThrowsAny(Of Security.Cryptography.CryptographicException)(Sub() Call New IEEncryptDecryptLibrary.clsCmnIEEncryptDecrypt().DecryptFile(encrypted, output, "key-two"))
            Assert.ThrowsAny(Of Security.Cryptography.CryptographicException)(Sub() EncDecFIles.CryptoHelp.DecryptFile(encrypted, output, "key-two"))
            Assert.False(File.Exists(output))
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub EncryptFile_OverwritesALongerTarget()
        Dim folder As String = NewFolder()
        Try
            Dim plain As String = Path.Combine(folder, "marks.xml")
            Dim encrypted As String = Path.Combine(folder, "marks.enc")
            Dim output As String = Path.Combine(folder, "marks.out")
            File.WriteAllBytes(encrypted, New Byte(4095) {})
            File.WriteAllText(plain, "<marks>5</marks>")
            EncDecFIles.CryptoHelp.EncryptFile(plain, encrypted, "key-one")
            Assert.True(New FileInfo(encrypted).Length < 4096)
            Call New IEEncryptDecryptLibrary.clsCmnIEEncryptDecrypt().DecryptFile(encrypted, output, "key-one")
            Assert.Equal("<marks>5</marks>", File.ReadAllText(output))
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub
End Class

Public Class MaskingJobTests
    Private Shared ReadOnly Ink As Color = Color.FromArgb(255, 40, 40, 40)
    Private Shared ReadOnly Shade As Color = Color.FromArgb(255, 200, 200, 200)

    ''' <summary>
    ''' A 40 x 30 scanned page as the image database returns it (TIFF bytes): white, with ink at (1, 1)
    ''' and a light shade at (38, 28).
    ''' </summary>
    Private Shared Function PageBytes() As Byte()
        Using page As New Bitmap(40, 30), g As Graphics = Graphics.FromImage(page), stream As New MemoryStream()
            g.Clear(Color.White)
            page.SetPixel(1, 1, Ink)
            page.SetPixel(38, 28, Shade)
            page.Save(stream, Imaging.ImageFormat.Tiff)
            Return stream.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' The masking area as the screens build it from the application settings.
    ''' </summary>
    Private Shared Function MaskArea() As Rectangle
        Valuation.intStripMaskingX = 10
        Valuation.intStripMaskingY = 5
        Valuation.intStripMaskingWidth = 12
        Valuation.intStripMaskingHeight = 8
        Return New Rectangle(Valuation.intStripMaskingX, Valuation.intStripMaskingY, Valuation.intStripMaskingWidth, Valuation.intStripMaskingHeight)
    End Function

    Private Shared Function Load(ByVal bytes As Byte()) As Bitmap
        Using stream As New MemoryStream(bytes)
            Return New Bitmap(New Bitmap(stream))
        End Using
    End Function

    ''' <summary>
    ''' A colour page masked as FrmValuationNavigation writes it: the area in the mask colour, every
    ''' other pixel as it was, the page's size kept.
    ''' </summary>
    <Fact>
    Public Sub ProcessImage_FillsOnlyTheAreaWithTheColour()
        Dim folder As String = NewFolder()
        Try
            Dim pagePath As String = Path.Combine(folder, "page.tif")
            Dim area As Rectangle = MaskArea()
            Dim bytes As Byte() = PageBytes()
            Dim ms As New MemoryStream()
            ms.Write(bytes, 0, bytes.Length)
            Dim bmp As New Bitmap(ms)
            Call New SignatureMasking.clsStripBlocking().ProcessImage(bmp, pagePath, Color.Red, area)

            Using original As Bitmap = Load(bytes), masked As Bitmap = Load(File.ReadAllBytes(pagePath))
                Assert.Equal(original.Size, masked.Size)
                For x As Integer = 0 To masked.Width - 1
                    For y As Integer = 0 To masked.Height - 1
                        Dim expected As Color = If(area.Contains(x, y), Color.Red, original.GetPixel(x, y))
                        Assert.Equal(expected.ToArgb(), masked.GetPixel(x, y).ToArgb())
                    Next
                Next
            End Using
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>
    ''' The bitonal mode: every pixel comes out black or white, dark ink and a dark mask colour black,
    ''' a light shade white.
    ''' </summary>
    <Fact>
    Public Sub ProcessBlackNWhiteImage_WritesOnlyBlackAndWhite()
        Dim folder As String = NewFolder()
        Try
            Dim pagePath As String = Path.Combine(folder, "page.tif")
            Dim area As Rectangle = MaskArea()
            Using bmp As Bitmap = Load(PageBytes())
                Call New SignatureMasking.clsStripBlocking().ProcessBlackNWhiteImage(bmp, pagePath, Color.Red, area)
            End Using
            Using masked As Bitmap = Load(File.ReadAllBytes(pagePath))
                For x As Integer = 0 To masked.Width - 1
                    For y As Integer = 0 To masked.Height - 1
                        Dim expected As Color = If(area.Contains(x, y) OrElse (x = 1 AndAlso y = 1), Color.Black, Color.White)
                        Assert.Equal(expected.ToArgb(), masked.GetPixel(x, y).ToArgb())
                    Next
                Next
            End Using
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>
    ''' As FrmValuationScreen keeps a masked page in its page table: the bytes are the masked page,
    ''' and nothing is written at the path it passes.
    ''' </summary>
    <Fact>
    Public Sub ProcessByteArray_ReturnsTheMaskedPageAndWritesNothing()
        Dim folder As String = NewFolder()
        Try
            Dim leftOverPath As String = Path.Combine(folder, "page.tif")
            Dim area As Rectangle = MaskArea()
            Dim masked As Byte()
            Using bmp As Bitmap = Load(PageBytes())
                masked = New SignatureMasking.clsStripBlocking().ProcessByteArray(bmp, leftOverPath, Color.Blue, area)
            End Using
            Assert.False(File.Exists(leftOverPath))
            Using page As Bitmap = Load(masked)
                Assert.Equal(Color.Blue.ToArgb(), page.GetPixel(area.Left, area.Top).ToArgb())
                Assert.Equal(Color.Blue.ToArgb(), page.GetPixel(area.Right - 1, area.Bottom - 1).ToArgb())
                Assert.Equal(Color.White.ToArgb(), page.GetPixel(area.Right, area.Bottom).ToArgb())
                Assert.Equal(Ink.ToArgb(), page.GetPixel(1, 1).ToArgb())
            End Using
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub
End Class

<Collection("DVS forms")>
Public Class MarksFilterJobTests

    ''' <summary>
    ''' The template as FrmValuationScreen's query selects it (QuestionNumber, Narrative, Max_Mark).
    ''' </summary>
    Private Shared Function Template(ByVal ParamArray questions As Object()) As DataTable
        Dim table As New DataTable("DMD_DB_ASQ")
        table.Columns.Add("QuestionNumber")
        table.Columns.Add("Narrative")
        table.Columns.Add("Max_Mark", GetType(Decimal))
        For i As Integer = 0 To questions.Length - 1 Step 2
            table.Rows.Add(questions(i), "Q" & CStr(questions(i)), questions(i + 1))
        Next
        Return table
    End Function

    ''' <summary>
    ''' A rule row as CollectMarks writes it: the question and the mark awarded.
    ''' </summary>
    Private Shared Sub AddMark(ByVal rules As DataTable, ByVal question As String, ByVal mark As Double)
        Dim row As DataRow = rules.NewRow()
        row(App.Resources.StringTable.ReadTextAt8140Len20()) = question
        row(App.Resources.StringTable.ReadTextAt6808Len28()) = mark
        rules.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' A non-SME script submitted offline on FrmValuationScreen: the template it keeps, its rule table
    ''' and ComputeFilteredMarks giving the total and the FRESH MARK rows. The screen's
    ''' CreateAnswerAndRuleTables() can't make the rule table here (CreateDetailTable types a column by
    ''' a hidden type name), so the table is made with the columns the filter reads, named and typed as
    ''' CreateAnswerAndRuleTables() makes them.
    ''' Question 01 is "answer 2 of 3", 02 has no choice, 03 is a question alone.
    ''' </summary>
    <Fact>
    Public Sub ValuationScreen_TotalsTheMarksThatCount()
        Dim wasOffline As Boolean = Frmlogin.isOffline
        Dim screenType As Type = GetType(FrmValuationScreen)
        Using screen As New FrmValuationScreen("AS1", "C1", "Physics", "", "KEY", 0)
            Try
                Frmlogin.isOffline = True
                CType(Member(screenType, screen, "_dataSet"), DataSet).Tables.Add(Template("01", 10, "01a", 5, "01b", 5, "01c", 5, "02", 10, "02a", 5, "02b", 5, "03", 4))
                Dim rules As New DataTable()
                rules.Columns.Add(App.Resources.StringTable.ReadTextAt8140Len20())
                rules.Columns.Add(App.Resources.StringTable.ReadTextAt6808Len28())
                SetMember(screenType, screen, "RuleTable", rules)
                AddMark(rules, "01a", 3)
                AddMark(rules, "01b", 4.5)
                AddMark(rules, "01c", 5)
                AddMark(rules, "02a", 2)
                AddMark(rules, "02b", 3)
                AddMark(rules, "03", 4)
                Member(screenType, screen, "ComputeFilteredMarks")

                Assert.Equal(18.5, FrmValuationScreen.grandfilteredmarks)
                Dim counted As New List(Of String)
                For Each row As DataRow In screen.dtFiltered.Select("[Marking Type]='FRESH MARK'")
                    counted.Add(row("Schememarkid").ToString() & "=" & CDbl(row("Grace Mark")).ToString())
                Next
                counted.Sort()
                Assert.Equal(New String() {"01b=" & (4.5).ToString(), "01c=5", "02a=2", "02b=3", "03=4"}, counted.ToArray())
            Finally
                Frmlogin.isOffline = wasOffline
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A choice inside a choice: 01a's best two of three make its score, 01 then takes the better of
    ''' 01a and 01b, and counts 01a's chosen parts. A mark for a question the template lacks counts
    ''' as it is.
    ''' </summary>
    <Fact>
    Public Sub Filter_ChoosesWithinNestedChoicesAndKeepsMarksOutsideTheTemplate()
        Dim rules As New DataTable()
        rules.Columns.Add(App.Resources.StringTable.ReadTextAt8140Len20())
        rules.Columns.Add(App.Resources.StringTable.ReadTextAt6808Len28())
        AddMark(rules, "01a1", 4)
        AddMark(rules, "01a2", 5)
        AddMark(rules, "01a3", 1)
        AddMark(rules, "01b", 7)
        AddMark(rules, "09", 2)
        Dim questions As DataTable = Template("01", 10, "01a", 10, "01a1", 5, "01a2", 5, "01a3", 5, "01b", 10)

        Dim filtered As DataTable = New mDVSFilterationRuleDLL.clsmDVSFilterationRule(questions, rules).GetFilteredMarks()

        Assert.Equal(11.0, CDbl(filtered.Compute("SUM([FreshMark])", "")))
        Dim counted As New List(Of String)
        For Each row As DataRow In filtered.Select("[Marking Type]='FRESH MARK'")
            counted.Add(row("Schememarkid").ToString())
        Next
        counted.Sort()
        Assert.Equal(New String() {"01a1", "01a2", "09"}, counted.ToArray())
    End Sub
End Class

<Collection("DVS forms")>
Public Class TotalInWordsJobTests

    ''' <summary>
    ''' The end summary a marking screen opens after submitting shows the total it was given, and
    ''' that total in words.
    ''' </summary>
    <Fact>
    Public Sub EndSummary_ShowsTheTotalInWords()
        Dim marks As New DataTable()
        marks.Columns.Add("QuestionNumber")
        marks.Columns.Add("Mark")
        marks.Rows.Add("01", "42")
        Using summary As New FrmEndSummary("Physics", "AS1", "C1", marks, 42.0, "KEY", "QP1", "T1", "100")
            Assert.Equal("42", summary.lblTotalMarks.Text)
            Assert.Equal("Forty two.", summary.lblMarksInWords.Text)
        End Using
    End Sub
End Class
