Imports System.IO
Imports Marigold

' Full.xls with four people in two departments, two measurements each, the newer below, and a
' fifth person with no department and no measurement. Alice's birthday is tomorrow.
Public Class ReportData
    ''' <summary>
    ''' Folder of the running program: the fixture copies Full.xls here, and every report is
    ''' expected to be stored here too.
    ''' </summary>
    Public strDir As String = Global.Marigold.My.MyProject.Application.Info.DirectoryPath

    Public Sub New()
        ' Copies Full.xls from the source folder four levels up, overwriting any copy left by an
        ' earlier run, so each run starts from the same workbook.
        File.Copy(Path.Combine(strDir, "..", "..", "..", "..", "src", "Full.xls"), Path.Combine(strDir, "Full.xls"), True)
        ' The full and department reports show this name in cell B1 of their Report sheet.
        Global.Marigold.My.MySettings.Default.OrgName = "Acme Health"
        Dim xl As New Excel.Application
        xl.Workbooks.Open(Path.Combine(strDir, "Full.xls"))
        ' Columns are department, ID, name and birthday. Alice's birthday is one day past 36 years
        ' ago, so she is still 35, the age the individual report must show.
        Dim arrPeople(,) As Object = { _
            {"ENG", "S1", "Alice Tan", Today.AddDays(1).AddYears(-36)}, {"ENG", "S2", "Bob Lim", #3/2/1980#}, _
            {"HR", "S3", "Carol Ng", #7/3/1995#}, {"HR", "S4", "Dan Koh", #1/4/1970#}, {Nothing, "S5", "Eve Ong", #2/5/1985#}}
        ' Twelve columns per measurement: ID first and date last. The first four rows are each
        ' person's first measurement and the last four their newer one. Eve (S5) has none.
        Dim arrRows(,) As Object = { _
            {"S1", 1.6, 60.0, 23.4, "Moderate Risk", "47.4 - 58.9", -1.1, 120, 80, 70, "Pre-Hypertension", #1/10/2026#}, _
            {"S2", 1.8, 90.0, 27.8, "High Risk", "59.9 - 74.5", -15.5, 150, 95, 80, "Stage 1 Hypertension", #1/11/2026#}, _
            {"S3", 1.55, 44.0, 18.3, "Risk of Nutritional Deficiency", "44.4 - 55.3", 0.4, 110, 70, 65, "Normal", #1/12/2026#}, _
            {"S4", 1.7, 70.0, 24.2, "Moderate Risk", "53.5 - 66.5", -3.5, 130, 85, 75, "Pre-Hypertension", #1/13/2026#}, _
            {"S1", 1.6, 58.0, 22.7, "Low Risk", "47.4 - 58.9", Nothing, 118, 78, 72, "Normal", #6/10/2026#}, _
            {"S2", 1.8, 85.0, 26.2, "Moderate Risk", "59.9 - 74.5", -10.5, 145, 92, 78, "Stage 1 Hypertension", #6/11/2026#}, _
            {"S3", 1.55, 45.0, 18.7, "Low Risk", "44.4 - 55.3", Nothing, 112, 72, 66, "Normal", #6/12/2026#}, _
            {"S4", 1.7, 70.0, 24.2, "Moderate Risk", "53.5 - 66.5", -3.5, 128, 84, 74, "Pre-Hypertension", #6/13/2026#}}
        ' People go in from row 2 of columns A to D, leaving row 1 for the sheet's headings.
        For intRow As Integer = 0 To 4
            For intCol As Integer = 0 To 3
                xl.Worksheets("Personal Particulars").Cells(intRow + 2, intCol + 1) = arrPeople(intRow, intCol)
            Next
        Next
        ' The eight measurements fill rows 2 to 9 of columns A to L of the All sheet.
        For intRow As Integer = 0 To 7
            For intCol As Integer = 0 To 11
                xl.Worksheets("All").Cells(intRow + 2, intCol + 1) = arrRows(intRow, intCol)
            Next
        Next
        ' Saved before closing, so the program reads the filled-in rows when a report is made.
        xl.Workbooks(1).Save()
        xl.Workbooks.Close()
    End Sub

    ' The cells of a sheet of a report, as text.
    Public Function Cells(ByVal strFile As String, ByVal strSheet As String) As Func(Of Integer, Integer, String)
        Dim xl As New Excel.Application
        xl.Workbooks.Open(Path.Combine(strDir, strFile))
        Dim sh As Object = xl.Worksheets(strSheet)
        ' The returned function keeps the sheet and reads the cell on each call. An empty cell
        ' gives Nothing, which the asserts use to mean "empty".
        Return Function(r, c) CStr(sh.Cells(r, c).Value)
    End Function
End Class

Public Class ReportTests
    Implements IClassFixture(Of ReportData)

    Private data As ReportData
    ''' <summary>
    ''' xUnit makes a new test-class instance for each test, so each test gets a fresh form, while
    ''' ReportData is made once and shared.
    ''' </summary>
    Private frm As New fmMarigold()

    Public Sub New(ByVal reportData As ReportData)
        data = reportData
    End Sub

    ' Runs a report button and checks that its only message names strFile beside the program.
    Private Sub StoredAs(ByVal strFile As String, ByVal strHandler As String, Optional ByVal strInput As String = "")
        Dim lstMessages As List(Of String) = Answering(frm, strHandler, strInput)
        ' Backslashes become slashes before comparing, and the one-element array means there must
        ' be exactly one message.
        Assert.Equal({"Report stored as " & Path.Combine(data.strDir, strFile)}, lstMessages.Select(Function(s) s.Replace("\", "/")).ToArray())
    End Sub

    <Fact()> _
    Public Sub IndividualReportHoldsThePersonsFigures()
        Dim strFile As String = "S1 Report " & DateString & ".xls"
        ' The ID is typed in lower case, yet the file name expected has "S1".
        StoredAs(strFile, "bnIndividual_Click", "s1")
        Dim cell As Func(Of Integer, Integer, String) = data.Cells(strFile, "Report")
        Assert.Equal({"Alice Tan", "ENG", "S1", "35", "35"}, {cell(1, 2), cell(2, 2), cell(3, 2), cell(4, 2), cell(63, 2)})
        ' In rows 6 to 8, column 2 holds the first measurement (60.0kg) and column 4 the latest
        ' (58.0kg). Rows 10 to 12 swap them.
        Assert.Equal({"1.60m", "1.60m", "60.0kg", "58.0kg", "23.40", "22.70"}, {cell(6, 2), cell(6, 4), cell(7, 2), cell(7, 4), cell(8, 2), cell(8, 4)})
        Assert.Equal({"1.60m", "58.0kg", "22.70", "1.60m", "60.0kg", "23.40"}, {cell(10, 2), cell(11, 2), cell(12, 2), cell(10, 4), cell(11, 4), cell(12, 4)})
        ' The empty cell in row 16 matches the latest row's empty seventh column. Row 17 is 58.0 -
        ' 60.0 = -2.0kg.
        Assert.Equal({"Low Risk", "47.4kg - 58.9kg", Nothing, "-2.0kg"}, {cell(14, 2), cell(15, 2), cell(16, 2), cell(17, 2)})
        Assert.Equal({"120", "118", "80", "78", "118", "78", "72", "120", "80", "Normal"}, _
            {cell(65, 2), cell(65, 4), cell(66, 2), cell(66, 4), cell(68, 2), cell(69, 2), cell(70, 2), cell(68, 4), cell(69, 4), cell(72, 2)})
        Assert.Equal("S1", data.Cells(strFile, "Data")(3, 1))
    End Sub

    ' One row a person: the first measurement in columns 2-5, the latest in 6-16.
    <Fact()> _
    Public Sub FullReportHoldsEveryPersonAndTheTotals()
        Dim strFile As String = "Report " & DateString & ".xls"
        StoredAs(strFile, "bnFull_Click")
        Dim cell As Func(Of Integer, Integer, String) = data.Cells(strFile, "Full Records")
        ' Eve has no department and no measurement, so row 6 stays empty.
        Assert.Equal({"Alice Tan", "Bob Lim", "Carol Ng", "Dan Koh", Nothing}, {cell(2, 1), cell(3, 1), cell(4, 1), cell(5, 1), cell(6, 1)})
        Assert.Equal({CStr(#1/10/2026#), "60", CStr(#6/10/2026#), "58", "Low Risk", Nothing, "-2.0"}, {cell(2, 2), cell(2, 4), cell(2, 6), cell(2, 8), cell(2, 10), cell(2, 12), cell(2, 13)})
        ' Bob's change is 85 - 90 = -5.0.
        Assert.Equal({"90", "85", "-10.5", "-5.0", "145", "Stage 1 Hypertension"}, {cell(3, 4), cell(3, 8), cell(3, 12), cell(3, 13), cell(3, 14), cell(3, 16)})
        cell = data.Cells(strFile, "Report")
        Assert.Equal({"Acme Health", CStr(Today)}, {cell(1, 2), cell(2, 2)})
        ' These use the latest measurements. Heights give a maximum of 1.80, a minimum of 1.55,
        ' and a mean of 6.65 / 4 = 1.6625, shown as 1.66m. Weights 58, 85, 45 and 70 give 85, 45
        ' and 258 / 4 = 64.5.
        Assert.Equal({"1.80m", "1.55m", "1.66m", "85.0kg", "45.0kg", "64.5kg"}, {cell(6, 2), cell(6, 4), cell(6, 6), cell(7, 2), cell(7, 4), cell(7, 6)})
        ' The weight changes are -2, -5, +1 and 0, so the largest is 1.00kg and the smallest
        ' -5.00kg.
        Assert.Equal({"1.00kg", "-5.00kg"}, {cell(10, 2), cell(11, 2)})
    End Sub

    <Fact()> _
    Public Sub DepartmentReportHoldsItsPeopleOnly()
        Dim strFile As String = "ENG Report " & DateString & ".xls"
        StoredAs(strFile, "bnDept_Click", "eng")
        Dim cell As Func(Of Integer, Integer, String) = data.Cells(strFile, "Full Records")
        ' Only the two ENG people are listed, and row 4 is empty.
        Assert.Equal({"Alice Tan", "Bob Lim", Nothing}, {cell(2, 1), cell(3, 1), cell(4, 1)})
        Assert.Equal({"60", "58", "-2.0", "90", "85", "-10.5", "-5.0"}, {cell(2, 4), cell(2, 8), cell(2, 13), cell(3, 4), cell(3, 8), cell(3, 12), cell(3, 13)})
        cell = data.Cells(strFile, "Report")
        Assert.Equal({"Acme Health", "ENG", "1.80m", "1.60m", "1.70m", "85.0kg", "58.0kg", "71.5kg", "0.0kg", "-5.0kg"}, _
            {cell(1, 2), cell(1, 5), cell(6, 2), cell(6, 4), cell(6, 6), cell(7, 2), cell(7, 4), cell(7, 6), cell(10, 2), cell(11, 2)})
        ' A department with no measurements (a mistyped name) gives a report with no rows.
        StoredAs("NOBODY Report " & DateString & ".xls", "bnDept_Click", "nobody")
    End Sub

    ' A report that fails, here for want of its template, says why.
    <Fact()> _
    Public Sub FailedReportSaysWhy()
        ' Each template in turn is moved aside, so the report that needs it fails.
        For Each strTemplate As String In New String() {"Report.xls", "Full Report S.xls"}
            Dim strPath As String = Path.Combine(data.strDir, "Templates", strTemplate)
            File.Move(strPath, strPath & ".away")
            Try
                Dim lstMessages As List(Of String) = Answering(frm, If(strTemplate = "Report.xls", "bnIndividual_Click", "bnFull_Click"), "s1")
                Assert.Single(lstMessages)
                Assert.Contains(strTemplate, lstMessages(0))
            Finally
                ' Restored in Finally, even when an assert fails, so later tests still find the
                ' template.
                File.Move(strPath & ".away", strPath)
            End Try
        Next
    End Sub

    ' An empty (or cancelled) ID or department writes no report.
    <Fact()> _
    Public Sub EmptyAnswerWritesNoReport()
        ' Counts the workbooks before and after, so any report written would show up as an extra
        ' file.
        Dim intFiles As Integer = Directory.GetFiles(data.strDir, "*.xls").Length
        Assert.Empty(Answering(frm, "bnIndividual_Click", ""))
        Assert.Empty(Answering(frm, "bnDept_Click", ""))
        Assert.Equal(intFiles, Directory.GetFiles(data.strDir, "*.xls").Length)
    End Sub

End Class
