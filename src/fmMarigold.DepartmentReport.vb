' Builds a per-department health report workbook from a master workbook using late-bound Excel
' automation. The click handler asks for a department name, copies the master data and a report
' template next to the application, and loads the matching people from the "Personal Particulars"
' sheet. It then collects their measurement rows from the "All" sheet and writes each person's
' first and last measurement to "Full Records". Finally it reads that sheet back to compute the
' extremes and averages for the "Report" sheet, and deletes the working copy of the master while
' keeping the dated report.
Imports Marigold.def
Imports System.IO

Partial Public Class fmMarigold
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only when a non-empty name is typed; the rest of the form is touched only through the
    ''' cursor, pbReport and My.Settings.
    ''' </summary>
    Private Sub bnDept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnDept.Click
        'Create department report

        'Ask for dept if user did not enter
        Dim sDept As String = InputBox("Enter the Dept. name:", "Report Generation")

        Dim sReportName As String

        ' InputBox returns an empty string when nothing is typed or Cancel is pressed, so this
        ' guard skips all file and Excel work in that case.
        If sDept.Length > 0 Then

            ' The input is uppercased so the UCase comparison below ignores case on both sides;
            ' for example, "hr" typed and "Hr" stored both become "HR".
            sDept = sDept.ToUpper

            Dim iRowCount As Integer
            Dim iAllRowCount As Integer
            Dim iTotalRows As Integer
            Dim iPerson As Integer
            Dim iMatch As Integer
            Dim iOwnership As Integer

            Dim objEx As Object
            Dim sSource As String
            Dim bTemp As Boolean

            Dim iUserCount As Integer

            Dim sngTarget As Single

            Dim sngHtMin As Single
            Dim sngWtMin As Single
            Dim sngBmiMin As Single
            Dim sngWtChangeMin As Single

            Dim sngHtMax As Single
            Dim sngWtMax As Single
            Dim sngBmiMax As Single
            Dim sngWtChangeMax As Single

            Dim sngAvHt As Single
            Dim sngAvWt As Single
            Dim sngAvBmi As Single

            Dim iEntryCount As Integer

            ' Holds only the department's members and grows by one slot per match, so it remains
            ' Nothing when no row matches.
            Dim tblPersonal() As Personal
            Dim iSize As Integer

            ' Starts as an empty array so that tblMeasurement.Count below is 0 rather than failing
            ' when no measurement matches; iMSize starts at 0 by default.
            Dim tblMeasurement() As Measurement = {}
            Dim iMSize As Integer

            Dim mea As Measurement
            Dim per As Personal

            ' The master Full.xls is copied and only the copy is opened, so the master file itself
            ' is never opened by Excel here.
            sSource = My.Application.Info.DirectoryPath & "\Pre Full Report.xls"
            ' The name combines the department with DateString, so rerunning the same department
            ' on the same day replaces that day's report.
            sReportName = My.Application.Info.DirectoryPath & "\" & sDept & " Report " & DateString & ".xls"

            ' File.Copy without an overwrite flag throws if the target exists, so both targets are
            ' removed before copying.
            If File.Exists(sSource) Then
                File.Delete(sSource)
            End If

            If File.Exists(sReportName) Then
                File.Delete(sReportName)
            End If

            File.Copy(My.Application.Info.DirectoryPath & "\Full.xls", sSource)
            File.Copy(My.Application.Info.DirectoryPath & "\Templates\Full Report S.xls", sReportName)


            iAllRowCount = 0
            Me.Cursor = Cursors.WaitCursor


            sSource = My.Application.Info.DirectoryPath & "\Pre Full Report.xls"
            If File.Exists(sSource) Then
                File.Delete(sSource)
            End If
            File.Copy(My.Application.Info.DirectoryPath & "\Full.xls", sSource)

            ' objEx is declared as Object, so every Excel member below is resolved at run time and
            ' needs Excel installed.
            objEx = CreateObject("Excel.Application")
            objEx.Workbooks.Open(sSource)

            ' The loop runs from 0 to count minus 1 and reads rows 1 to count; for example, a used
            ' range of 5 rows reads rows 1 through 5, including the first row.
            iTotalRows = objEx.worksheets("Personal Particulars").usedrange.rows.count
            iRowCount = iTotalRows - 1
            iMatch = 0

            'Load Personal Particulars Records
            For iPerson = 0 To iRowCount
                per = New Personal
                per.DeptName = objEx.worksheets("Personal Particulars").cells(iPerson + 1, 1).value
                per.IDNum = objEx.Worksheets("Personal Particulars").Cells(iPerson + 1, 2).value
                per.PersonalName = objEx.Worksheets("Personal Particulars").Cells(iPerson + 1, 3).value

                If UCase(per.DeptName) = sDept Then
                    ' ReDim Preserve reallocates the array and keeps earlier matches, so slot
                    ' iMatch is always the next free one.
                    ReDim Preserve tblPersonal(iMatch)

                    tblPersonal(iMatch) = per

                    iMatch = iMatch + 1
                End If

            Next
            ' iSize is the number of department members and bounds the ID matching loop below.
            iSize = iMatch

            iTotalRows = objEx.worksheets("All").usedrange.rows.count
            ' Measurement data begins on row 2, so the count minus 2 is used; for example, 10 used
            ' rows give iPerson 0 to 8, which reads rows 2 to 10.
            iAllRowCount = iTotalRows - 2
            For iPerson = 0 To iAllRowCount
                mea = New Measurement
                mea.IDNum = objEx.Worksheets("All").Cells(iPerson + 2, 1).value

                ' A measurement row is added once for each tblPersonal entry with the same ID, so an
                ' ID listed twice in the department duplicates its rows.
                For iEntryCount = 0 To iSize - 1
                    If mea.IDNum = tblPersonal(iEntryCount).IDNum Then

                        ' Fields are read only for matching IDs. Column 12 holds the date, columns
                        ' 8, 9 and 11 hold the blood pressure values, and column 10 is never read.
                        mea.UserHt = objEx.Worksheets("All").Cells(iPerson + 2, 2).value
                        mea.UserWt = objEx.Worksheets("All").Cells(iPerson + 2, 3).value
                        mea.UserBMI = objEx.Worksheets("All").Cells(iPerson + 2, 4).value
                        mea.UserStatus = objEx.Worksheets("All").Cells(iPerson + 2, 5).value
                        mea.UserRange = objEx.Worksheets("All").Cells(iPerson + 2, 6).value
                        mea.UserTarget = objEx.Worksheets("All").Cells(iPerson + 2, 7).value
                        mea.MeasurementDate = objEx.Worksheets("All").Cells(iPerson + 2, 12).value
                        mea.UserSys = objEx.Worksheets("All").Cells(iPerson + 2, 8).value
                        mea.UserDia = objEx.Worksheets("All").Cells(iPerson + 2, 9).value
                        mea.UserBPCat = objEx.Worksheets("All").Cells(iPerson + 2, 11).value

                        ' tblMeasurement keeps the All sheet's row order. Below, the first row for
                        ' an ID counts as the first entry and the last row as the latest. Dates are
                        ' never compared, so the sheet must already be in date order.
                        ReDim Preserve tblMeasurement(iMSize)
                        tblMeasurement(iMSize) = mea
                        iMSize = iMSize + 1
                    End If
                Next

            Next

            ' The source workbook is closed and Excel is quit, then a new instance opens the
            ' report copy so that Workbooks(1) refers to the report from here on.
            objEx.Workbooks(1).Close()
            objEx.Quit()
            objEx = CreateObject("Excel.Application")

            objEx.Workbooks.Open(sReportName)

            ' The organisation, date and department header is written twice, to rows 1 to 2 and
            ' again to rows 64 to 65 of the Report sheet.
            objEx.Worksheets("Report").Cells(1, 2) = My.Settings.OrgName
            objEx.Worksheets("Report").Cells(2, 2) = Now.Date
            objEx.Worksheets("Report").Cells(1, 4) = "Department"
            objEx.Worksheets("Report").Cells(1, 5) = sDept

            objEx.Worksheets("Report").Cells(64, 2) = My.Settings.OrgName
            objEx.Worksheets("Report").Cells(65, 2) = Now.Date
            objEx.Worksheets("Report").Cells(64, 4) = "Department"
            objEx.Worksheets("Report").Cells(64, 5) = sDept

            iUserCount = 0

            'Filter the highest entry date for each person
            For iPerson = 0 To tblMeasurement.Count - 1
                'Scan to check entry date
                bTemp = False
                ' Each ID is handled only at its first row in tblMeasurement; a later row with an
                ' ID already seen sets bTemp and is skipped.
                For iEntryCount = 0 To iPerson - 1
                    If tblMeasurement(iEntryCount).IDNum = tblMeasurement(iPerson).IDNum Then
                        bTemp = True
                        Exit For
                    End If
                Next

                If bTemp = False Then 'Load data if no similar entry
                    ' iUserCount counts distinct IDs and also chooses the output row: the nth
                    ' person goes to row n+1 of Full Records, so row 1 is left for the template.
                    iUserCount = iUserCount + 1
                    bTemp = False
                    'Check if He/She is in this particular department
                    For iOwnership = 0 To iRowCount - 1
                        If tblPersonal(iOwnership).IDNum = tblMeasurement(iPerson).IDNum Then
                            bTemp = True
                            Exit For
                        End If
                    Next

                    ' When no member entry is found, the ID itself is written in place of the
                    ' name.
                    If bTemp = True Then 'Check if He/She is in this particular department
                        'If Yes, retrieve name
                        objEx.Worksheets("Full Records").Cells(iUserCount + 1, 1) = tblPersonal(iOwnership).PersonalName
                    Else
                        'If No retrieve ID
                        objEx.Worksheets("Full Records").Cells(iUserCount + 1, 1) = tblMeasurement(iPerson).IDNum
                    End If

                    ' Columns 2 to 5 take the person's first row (date, height, weight, BMI),
                    ' which by the ordering rule above is their earliest entry.
                    objEx.Worksheets("Full Records").Cells(iUserCount + 1, 2) = tblMeasurement(iPerson).MeasurementDate
                    objEx.Worksheets("Full Records").Cells(iUserCount + 1, 3) = tblMeasurement(iPerson).UserHt
                    objEx.Worksheets("Full Records").Cells(iUserCount + 1, 4) = tblMeasurement(iPerson).UserWt
                    objEx.Worksheets("Full Records").Cells(iUserCount + 1, 5) = tblMeasurement(iPerson).UserBMI


                    ' Indexes are visited from the end (for 5 rows: 4, 3, 2, 1, 0), so the first
                    ' hit is the person's last row; with only one row, first and last are the same
                    ' row.
                    For iEntryCount = 0 To tblMeasurement.Count - 1
                        If tblMeasurement(tblMeasurement.Count - 1 - iEntryCount).IDNum = tblMeasurement(iPerson).IDNum Then
                            objEx.Worksheets("Full Records").Cells(iUserCount + 1, 6) = tblMeasurement(tblMeasurement.Count - 1 - iEntryCount).MeasurementDate
                            objEx.Worksheets("Full Records").Cells(iUserCount + 1, 7) = tblMeasurement(tblMeasurement.Count - 1 - iEntryCount).UserHt
                            objEx.Worksheets("Full Records").Cells(iUserCount + 1, 8) = tblMeasurement(tblMeasurement.Count - 1 - iEntryCount).UserWt
                            objEx.Worksheets("Full Records").Cells(iUserCount + 1, 9) = tblMeasurement(tblMeasurement.Count - 1 - iEntryCount).UserBMI
                            objEx.Worksheets("Full Records").Cells(iUserCount + 1, 10) = tblMeasurement(tblMeasurement.Count - 1 - iEntryCount).UserStatus
                            objEx.Worksheets("Full Records").Cells(iUserCount + 1, 11) = tblMeasurement(tblMeasurement.Count - 1 - iEntryCount).UserRange
                            objEx.Worksheets("Full Records").Cells(iUserCount + 1, 14) = tblMeasurement(tblMeasurement.Count - 1 - iEntryCount).UserSys
                            objEx.Worksheets("Full Records").Cells(iUserCount + 1, 15) = tblMeasurement(tblMeasurement.Count - 1 - iEntryCount).UserDia
                            objEx.Worksheets("Full Records").Cells(iUserCount + 1, 16) = tblMeasurement(tblMeasurement.Count - 1 - iEntryCount).UserBPCat
                            ' The target is written to column 12 with one decimal only when it
                            ' parses as a number; otherwise that cell keeps whatever the template
                            ' holds.
                            If Single.TryParse(tblMeasurement(tblMeasurement.Count - 1 - iEntryCount).UserTarget, sngTarget) = True Then
                                objEx.Worksheets("Full Records").Cells(iUserCount + 1, 12) = Format(sngTarget, "0.0")
                            End If
                            ' Column 13 is the latest weight minus the first weight and is left
                            ' unwritten when the two are equal; for example, first 72.5 and latest
                            ' 70.0 give "-2.5".
                            If (tblMeasurement(tblMeasurement.Count - 1 - iEntryCount).UserWt - tblMeasurement(iPerson).UserWt) <> 0 Then
                                objEx.Worksheets("Full Records").Cells(iUserCount + 1, 13) = Format(tblMeasurement(tblMeasurement.Count - 1 - iEntryCount).UserWt - tblMeasurement(iPerson).UserWt, "0.0")
                            End If
                            Exit For
                        End If
                    Next

                End If
            Next

            'Min/Max Calculations

            sngHtMax = 0
            ' The minimums start at 1000 and the maximums at 0. If every weight change is a loss,
            ' sngWtChangeMax stays 0 and 0.0kg is reported as the maximum.
            sngHtMin = 1000
            sngWtMax = 0
            sngWtMin = 1000
            sngBmiMax = 0
            sngBmiMin = 1000
            sngWtChangeMax = 0
            sngWtChangeMin = 1000
            sngAvHt = 0
            sngAvWt = 0
            sngAvBmi = 0

            ' Statistics are read back from Full Records rows 2 to iUserCount+1, using columns 7
            ' to 9 (the latest height, weight and BMI) and column 13 (the change), not the first
            ' measurement.
            For iPerson = 1 To iUserCount

                sngAvHt += objEx.Worksheets("Full Records").Cells(iPerson + 1, 7).value

                sngAvWt += objEx.Worksheets("Full Records").Cells(iPerson + 1, 8).value

                sngAvBmi += objEx.Worksheets("Full Records").Cells(iPerson + 1, 9).value

                If sngHtMin > objEx.Worksheets("Full Records").Cells(iPerson + 1, 7).value Then
                    sngHtMin = objEx.Worksheets("Full Records").Cells(iPerson + 1, 7).value
                End If

                If objEx.Worksheets("Full Records").Cells(iPerson + 1, 7).value > sngHtMax Then
                    sngHtMax = objEx.Worksheets("Full Records").Cells(iPerson + 1, 7).value
                End If

                If sngWtMin > objEx.Worksheets("Full Records").Cells(iPerson + 1, 8).value Then
                    sngWtMin = objEx.Worksheets("Full Records").Cells(iPerson + 1, 8).value
                End If

                If objEx.Worksheets("Full Records").Cells(iPerson + 1, 8).value > sngWtMax Then
                    sngWtMax = objEx.Worksheets("Full Records").Cells(iPerson + 1, 8).value
                End If

                If sngBmiMin > objEx.Worksheets("Full Records").Cells(iPerson + 1, 9).value Then
                    sngBmiMin = objEx.Worksheets("Full Records").Cells(iPerson + 1, 9).value
                End If

                If objEx.Worksheets("Full Records").Cells(iPerson + 1, 9).value > sngBmiMax Then
                    sngBmiMax = objEx.Worksheets("Full Records").Cells(iPerson + 1, 9).value
                End If

                If sngWtChangeMin > objEx.Worksheets("Full Records").Cells(iPerson + 1, 13).value Then
                    sngWtChangeMin = objEx.Worksheets("Full Records").Cells(iPerson + 1, 13).value
                End If

                If objEx.Worksheets("Full Records").Cells(iPerson + 1, 13).value > sngWtChangeMax Then
                    sngWtChangeMax = objEx.Worksheets("Full Records").Cells(iPerson + 1, 13).value
                End If


            Next

            ' In these custom formats "m" and "kg" are not numeric specifiers and are copied
            ' literally, so 1.756 becomes "1.76m", the same shape as the Format plus "m" used for
            ' the averages.
            objEx.Worksheets("Report").Cells(6, 2) = sngHtMax.ToString("0.00m")
            objEx.Worksheets("Report").Cells(6, 4) = sngHtMin.ToString("0.00m")
            ' Each average is the column sum divided by the number of distinct people, iUserCount.
            objEx.Worksheets("Report").Cells(6, 6) = Format(sngAvHt / iUserCount, "0.00") & "m"
            objEx.Worksheets("Report").Cells(7, 2) = sngWtMax.ToString("0.0kg")
            objEx.Worksheets("Report").Cells(7, 4) = sngWtMin.ToString("0.0kg")
            objEx.Worksheets("Report").Cells(7, 6) = Format(sngAvWt / iUserCount, "0.0") & "kg"
            objEx.Worksheets("Report").Cells(8, 2) = sngBmiMax.ToString("0.00")
            objEx.Worksheets("Report").Cells(8, 4) = sngBmiMin.ToString("0.00")
            objEx.Worksheets("Report").Cells(8, 6) = Format(sngAvBmi / iUserCount, "0.00")
            objEx.Worksheets("Report").Cells(10, 2) = sngWtChangeMax.ToString("0.0kg")
            objEx.Worksheets("Report").Cells(11, 2) = sngWtChangeMin.ToString("0.0kg")


            ' A full recalculation runs before saving so that any template formulas reflect the
            ' newly written cells.
            objEx.calculatefull()
            objEx.Workbooks(1).Save()
            objEx.Workbooks(1).Close()
            objEx.Quit()

            objEx = Nothing

            ' Only the working copy of the master is removed; the dated report file stays beside
            ' the application.
            File.Delete(sSource)
            pbReport.Visible = False

            MsgBox("Report stored as " & sReportName, MsgBoxStyle.Information, "Report Generated")

            ' The wait cursor set before the Excel work is restored only at the end of the
            ' successful path.
            Me.Cursor = Cursors.Arrow

        End If

    End Sub

End Class
