' Stand-in for Excel's automation object: there is no Excel here. CreateObject("Excel.Application")
' finds the class Application below by its ProgId. It keeps only the members that Marigold calls,
' with Excel's meaning, and hands the .xls file work to NPOI.
Imports System.IO
Imports System.Runtime.InteropServices
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

<ProgId("Excel.Application")> _
Public Class Application

    Public DisplayAlerts As Boolean = True
    Private books As New Workbooks
    Private blnQuit As Boolean = False

    ' After Quit, Excel is gone: a call through the object fails, as it does with Excel.
    Public ReadOnly Property Workbooks() As Workbooks
        Get
            If blnQuit Then Throw New COMException("The remote server machine does not exist or is unavailable")
            Return books
        End Get
    End Property

    ' The sheets of the active workbook, the one opened last.
    Public ReadOnly Property Worksheets(ByVal objIndex As Object) As Worksheet
        Get
            Return Workbooks(Workbooks.Count).Worksheets(objIndex)
        End Get
    End Property

    Public Sub CalculateFull()
        For Each wb As Workbook In Workbooks
            HSSFFormulaEvaluator.EvaluateAllFormulaCells(wb.Book)
        Next
    End Sub

    Public Sub Quit()
        blnQuit = True
    End Sub

End Class

Public Class Workbooks
    Implements IEnumerable

    Private lstBooks As New List(Of Workbook)

    Public Function Open(ByVal strPath As String) As Workbook
        Dim wb As New Workbook(strPath, Me)
        lstBooks.Add(wb)
        Return wb
    End Function

    ' 1-based, as in Excel.
    Default Public ReadOnly Property Item(ByVal intIndex As Integer) As Workbook
        Get
            Return lstBooks(intIndex - 1)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return lstBooks.Count
        End Get
    End Property

    Public Sub Close()
        lstBooks.Clear()
    End Sub

    Friend Sub Remove(ByVal wb As Workbook)
        lstBooks.Remove(wb)
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return lstBooks.ToArray().GetEnumerator()
    End Function

End Class

Public Class Workbook

    Friend Book As HSSFWorkbook
    Private strPath As String
    Private owner As Workbooks

    Friend Sub New(ByVal strFile As String, ByVal books As Workbooks)
        strPath = strFile
        owner = books
        Using fs As New FileStream(strFile, FileMode.Open, FileAccess.Read)
            Book = New HSSFWorkbook(fs)
        End Using
    End Sub

    ' By 1-based index or by name.
    Friend Function Worksheets(ByVal objIndex As Object) As Worksheet
        If TypeOf objIndex Is String Then
            Return New Worksheet(Book.GetSheet(objIndex))
        End If
        Return New Worksheet(Book.GetSheetAt(CInt(objIndex) - 1))
    End Function

    Public Sub Save()
        Using fs As New FileStream(strPath, FileMode.Create, FileAccess.Write)
            Book.Write(fs)
        End Using
    End Sub

    Public Sub Close()
        owner.Remove(Me)
    End Sub

End Class

Public Class Worksheet

    Private sheet As ISheet

    Friend Sub New(ByVal sh As ISheet)
        sheet = sh
    End Sub

    ' Cells(r, c) = x sets the value; Cells(r, c) gives the cell, whose Value reads or sets it.
    Public Property Cells(ByVal intRow As Integer, ByVal intCol As Integer) As Object
        Get
            Return New Range(sheet, intRow, intCol)
        End Get
        Set(ByVal value As Object)
            Call New Range(sheet, intRow, intCol).SetValue(value)
        End Set
    End Property

    ' From the first used row to the last, as Excel counts it.
    Public ReadOnly Property UsedRange() As Range
        Get
            Dim intRows As Integer = 1
            If sheet.PhysicalNumberOfRows > 0 Then intRows = sheet.LastRowNum - sheet.FirstRowNum + 1
            Return New Range(sheet, intRows)
        End Get
    End Property

End Class

Public Class Range

    Private sheet As ISheet
    Private intRow, intCol, intRows As Integer

    Friend Sub New(ByVal sh As ISheet, ByVal intR As Integer, ByVal intC As Integer)
        sheet = sh
        intRow = intR
        intCol = intC
    End Sub

    Friend Sub New(ByVal sh As ISheet, ByVal intRowCount As Integer)
        sheet = sh
        intRows = intRowCount
    End Sub

    Public ReadOnly Property Rows() As Range
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return intRows
        End Get
    End Property

    ' Numbers come back as Double, text as String, dates as Date (Excel's day 0 is 1899-12-30),
    ' an empty cell as Nothing.
    Public Property Value() As Object
        Get
            Dim r As IRow = sheet.GetRow(intRow - 1)
            If r Is Nothing Then Return Nothing
            Dim c As ICell = r.GetCell(intCol - 1)
            If c Is Nothing Then Return Nothing
            Dim t As CellType = c.CellType
            If t = CellType.Formula Then t = c.CachedFormulaResultType
            Select Case t
                Case CellType.Numeric
                    If DateUtil.IsCellDateFormatted(c) Then Return Date.FromOADate(c.NumericCellValue)
                    Return c.NumericCellValue
                Case CellType.String
                    Return c.StringCellValue
                Case CellType.Boolean
                    Return c.BooleanCellValue
                Case Else
                    Return Nothing
            End Select
        End Get
        Set(ByVal value As Object)
            SetValue(value)
        End Set
    End Property

    Friend Sub SetValue(ByVal value As Object)
        Dim r As IRow = sheet.GetRow(intRow - 1)
        If r Is Nothing Then r = sheet.CreateRow(intRow - 1)
        Dim c As ICell = r.GetCell(intCol - 1)
        If c Is Nothing Then c = r.CreateCell(intCol - 1)
        If value Is Nothing OrElse (TypeOf value Is String AndAlso value = "") Then
            c.SetBlank()
        ElseIf TypeOf value Is String Then
            c.SetCellValue(CStr(value))
        ElseIf TypeOf value Is Boolean Then
            c.SetCellValue(CBool(value))
        ElseIf TypeOf value Is Date Then
            ' Excel keeps a date as days since 1899-12-30; a time of day alone is a fraction below 1.
            Dim dt As Date = value
            Dim wb As IWorkbook = sheet.Workbook
            Dim intFormat As Short = wb.CreateDataFormat().GetFormat(If(dt.ToOADate() < 1, "h:mm:ss", "dd/mm/yyyy"))
            Dim style As ICellStyle = Nothing
            For i As Integer = 0 To wb.NumCellStyles - 1
                If wb.GetCellStyleAt(i).DataFormat = intFormat Then style = wb.GetCellStyleAt(i)
            Next
            If style Is Nothing Then
                style = wb.CreateCellStyle()
                style.DataFormat = intFormat
            End If
            c.CellStyle = style
            c.SetCellValue(dt.ToOADate())
        Else
            c.SetCellValue(CDbl(value))
        End If
    End Sub

End Class
