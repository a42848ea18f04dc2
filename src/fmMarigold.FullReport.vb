Option Strict Off

Imports System.IO

Partial Public Class fmMarigold
    Inherits System.Windows.Forms.Form

#Region "Button Events"
    Private Sub bnFull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnFull.Click

        Try
            Dim iTotUserRecords As Integer
            Dim iTotPersonalList As Integer
            Dim iRecords As Integer
            Dim iRowCount As Integer
            Dim iPreviousRecord As Integer
            Dim iPersonalList As Integer
            Dim iDatabaseRowCount As Integer
            Dim iUniqueRecords As Integer
            Dim sTempFile As String
            Dim sFile As String
            Dim fTotalHt As Single
            Dim fMaxHt As Single
            Dim fMinHt As Single
            Dim fTotalWt As Single
            Dim fMaxWt As Single
            Dim fMinWt As Single
            Dim fTotalBMI As Single
            Dim fMaxBMI As Single
            Dim fMinBMI As Single
            Dim fMaxWtChange As Single
            Dim fMinWtChange As Single
            Dim bFound As Boolean
            Dim fFigure As Single
            Dim objExcel As Object
            Dim tblDatabase() As Measurement
            Dim tblPersonal() As Personal
            Dim bMatchFound As Boolean
            Dim mea As Measurement
            Dim per As Personal

            Me.Cursor = Cursors.WaitCursor

            sTempFile = My.Application.Info.DirectoryPath & "\Pre Full Report.xls"
            ' DateString names the file after today's date, so there is one report per day. A
            ' second run on the same day replaces the earlier report.
            sFile = My.Application.Info.DirectoryPath & "\Report " & DateString & ".xls"

            ' File.Copy without an overwrite flag fails if the target exists, so old copies are
            ' removed first.
            If File.Exists(sTempFile) = True Then
                File.Delete(sTempFile)
            End If

            If File.Exists(sFile) = True Then
                File.Delete(sFile)
            End If

            'Copy the working file and the report template
            File.Copy(My.Application.Info.DirectoryPath & "\Full.xls", sTempFile)      'The working Excel file

            ' The report is written into a copy, so the template itself is never changed.
            File.Copy(My.Application.Info.DirectoryPath & "\Templates\Full Report S.xls", sFile)

            objExcel = CreateObject("Excel.Application")        'Create an instance of Excel 

            objExcel.Workbooks.Open(sTempFile)             'Open a specified Excel file

            'Get count of existing records
            With objExcel.worksheets("All")
                ' UsedRange counts the header row, and data starts on row 2. With 11 used rows,
                ' iTotUserRecords is 9 and indices 0 to 9 hold sheet rows 2 to 11. The last array
                ' slot stays empty.
                iRecords = .usedrange.rows.count
            End With

            'Create the database array with an upper bound = to number of records
            ReDim tblDatabase(iRecords - 1)

            'Set the number of records that we have
            iTotUserRecords = iRecords - 2
            pbReport.Visible = True
            pbReport.Minimum = 0
            pbReport.Maximum = iTotUserRecords
            For iRowCount = 0 To iTotUserRecords
                pbReport.Value = iRowCount
                'Put the data into the database array
                mea = New Measurement()
                mea.IDNum = objExcel.Worksheets("All").Cells(iRowCount + 2, 1).value()
                mea.UserHt = objExcel.Worksheets("All").Cells(iRowCount + 2, 2).value
                mea.UserWt = objExcel.Worksheets("All").Cells(iRowCount + 2, 3).value
                mea.UserBMI = objExcel.Worksheets("All").Cells(iRowCount + 2, 4).value
                mea.UserStatus = objExcel.Worksheets("All").Cells(iRowCount + 2, 5).value
                mea.UserRange = objExcel.Worksheets("All").Cells(iRowCount + 2, 6).value
                mea.UserTarget = objExcel.Worksheets("All").Cells(iRowCount + 2, 7).value
                mea.MeasurementDate = objExcel.Worksheets("All").Cells(iRowCount + 2, 12).value
                mea.UserSys = objExcel.Worksheets("All").Cells(iRowCount + 2, 8).value
                mea.UserDia = objExcel.Worksheets("All").Cells(iRowCount + 2, 9).value
                mea.UserBPCat = objExcel.Worksheets("All").Cells(iRowCount + 2, 11).value
                tblDatabase(iRowCount) = mea
            Next

            With objExcel.worksheets("Personal Particulars")
                iRecords = .usedrange.rows.count
            End With
            'Create the database array with an upper bound = to number of records
            ReDim tblPersonal(iRecords - 1)

            'See how many records need to be processed
            iTotPersonalList = iRecords - 1
            pbReport.Minimum = 0
            pbReport.Maximum = iTotPersonalList
            For iRowCount = 0 To iTotPersonalList
                pbReport.Value = iRowCount
                'Put the data into the database array
                per = New Personal()
                ' This sheet is read from row 1, so index 0 holds sheet row 1. The name lookup
                ' below starts at index 1 and never consults it.
                per.IDNum = objExcel.Worksheets("Personal Particulars").Cells(iRowCount + 1, 2).value()
                per.PersonalName = objExcel.Worksheets("Personal Particulars").Cells(iRowCount + 1, 3).value()
                tblPersonal(iRowCount) = per
            Next

            'Close the database 
            objExcel.Workbooks(1).Close()
            objExcel.Quit()                                             'Quit Excel
            objExcel = CreateObject("Excel.Application")
            objExcel.Workbooks.Open(sFile)          'Open the Processing Excel spreadsheet
            objExcel.Worksheets("Report").Cells(1, 2).Value = My.Settings.OrgName
            objExcel.Worksheets("Report").Cells(2, 2).Value = Now.Date
            objExcel.Worksheets("Report").Cells(64, 2).Value = My.Settings.OrgName
            objExcel.Worksheets("Report").Cells(65, 2).Value = Now.Date

            iUniqueRecords = 0
            pbReport.Minimum = 0
            pbReport.Maximum = iTotUserRecords
            ' The first occurrence of an ID in sheet order is written as the first measurement,
            ' and the last occurrence as the latest. This relies on the "All" sheet listing older
            ' rows above newer ones, as UpdateExcel appends them.
            For iRowCount = 0 To iTotUserRecords
                pbReport.Value = iRowCount
                bMatchFound = False
                'Find out if this is a 2nd occurance of a data record on the report
                For iDatabaseRowCount = 0 To iRowCount - 1
                    'If this is not a unique ID number then skip it
                    If tblDatabase(iDatabaseRowCount).IDNum = tblDatabase(iRowCount).IDNum Then
                        bMatchFound = True
                        Exit For
                    End If
                Next

                'If we have a new ID number record then store it, else skip
                If bMatchFound = False Then
                    ' iUniqueRecords is both the running count and the output row offset. Person n
                    ' goes to "Full Records" row n + 1, below the header.
                    iUniqueRecords = iUniqueRecords + 1

                    'Find the name of the person and add it
                    bFound = False
                    For iPersonalList = 1 To iTotPersonalList
                        If tblPersonal(iPersonalList).IDNum = tblDatabase(iRowCount).IDNum Then
                            bFound = True
                            Exit For
                        End If
                    Next

                    ' When no name matches, the ID number is written in the name column.
                    If bFound = True Then
                        objExcel.Worksheets("Full Records").Cells(iUniqueRecords + 1, 1).Value = tblPersonal(iPersonalList).PersonalName
                    Else
                        objExcel.Worksheets("Full Records").Cells(iUniqueRecords + 1, 1).Value = tblDatabase(iRowCount).IDNum
                    End If
                    'Add the first measurement - Could have more than one date stored on the database
                    objExcel.Worksheets("Full Records").Cells(iUniqueRecords + 1, 2).Value = tblDatabase(iRowCount).MeasurementDate
                    objExcel.Worksheets("Full Records").Cells(iUniqueRecords + 1, 3).Value = tblDatabase(iRowCount).UserHt
                    objExcel.Worksheets("Full Records").Cells(iUniqueRecords + 1, 4).Value = tblDatabase(iRowCount).UserWt
                    objExcel.Worksheets("Full Records").Cells(iUniqueRecords + 1, 5).Value = tblDatabase(iRowCount).UserBMI
                    'Find the latest measurement on the current database
                    For iPreviousRecord = 0 To iTotUserRecords
                        ' This scans from the last index back to 0, for example 9, 8, ... 0 when
                        ' iTotUserRecords is 9. The first hit is the bottom-most row for the ID.
                        ' With a single record, that is the same row as the first one.
                        If tblDatabase(iTotUserRecords - iPreviousRecord).IDNum = tblDatabase(iRowCount).IDNum Then
                            objExcel.Worksheets("Full Records").Cells(iUniqueRecords + 1, 6).Value = tblDatabase(iTotUserRecords - iPreviousRecord).MeasurementDate
                            objExcel.Worksheets("Full Records").Cells(iUniqueRecords + 1, 7).Value = tblDatabase(iTotUserRecords - iPreviousRecord).UserHt
                            objExcel.Worksheets("Full Records").Cells(iUniqueRecords + 1, 8).Value = tblDatabase(iTotUserRecords - iPreviousRecord).UserWt
                            objExcel.Worksheets("Full Records").Cells(iUniqueRecords + 1, 9).Value = tblDatabase(iTotUserRecords - iPreviousRecord).UserBMI
                            objExcel.Worksheets("Full Records").Cells(iUniqueRecords + 1, 10).Value = tblDatabase(iTotUserRecords - iPreviousRecord).UserStatus
                            objExcel.Worksheets("Full Records").Cells(iUniqueRecords + 1, 11).Value = tblDatabase(iTotUserRecords - iPreviousRecord).UserRange
                            objExcel.Worksheets("Full Records").Cells(iUniqueRecords + 1, 14).Value = tblDatabase(iTotUserRecords - iPreviousRecord).UserSys
                            objExcel.Worksheets("Full Records").Cells(iUniqueRecords + 1, 15).Value = tblDatabase(iTotUserRecords - iPreviousRecord).UserDia
                            objExcel.Worksheets("Full Records").Cells(iUniqueRecords + 1, 16).Value = tblDatabase(iTotUserRecords - iPreviousRecord).UserBPCat
                            'Account for the target weight stored in the database
                            If Single.TryParse(tblDatabase(iTotUserRecords - iPreviousRecord).UserTarget, fFigure) Then
                                objExcel.Worksheets("Full Records").Cells(iUniqueRecords + 1, 12).Value = Format(fFigure, "0.0")
                            End If
                            'Weight change between the first and the latest measurement
                            If tblDatabase(iTotUserRecords - iPreviousRecord).UserWt - tblDatabase(iRowCount).UserWt <> 0 Then
                                objExcel.Worksheets("Full Records").Cells(iUniqueRecords + 1, 13).Value = Format(tblDatabase(iTotUserRecords - iPreviousRecord).UserWt - tblDatabase(iRowCount).UserWt, "0.0")
                            End If

                            Exit For
                        End If
                    Next
                End If
            Next

            ' Maximums start at 0 and minimums at 1000, so any reading between them replaces the
            ' start value on the first row.
            fMaxHt = 0                  'Largest height so far
            fMinHt = 1000               'Smallest height so far
            fMaxWt = 0                  'Largest weight so far
            fMinWt = 1000               'Smallest weight so far
            fMaxBMI = 0                 'Largest BMI so far
            fMinBMI = 1000              'Smallest BMI so far
            fMaxWtChange = 0            'Largest weight difference so far
            fMinWtChange = 1000         'Smallest weight difference so far
            fTotalHt = 0                'Total Height
            fTotalWt = 0                'Total Weight
            fTotalBMI = 0               'Total BMI
            For iRowCount = 1 To iUniqueRecords
                ' Totals and ranges use columns 7 to 9, which hold each person's latest
                ' measurement, not the first one in columns 3 to 5.
                fTotalHt = fTotalHt + objExcel.Worksheets("Full Records").Cells(iRowCount + 1, 7).value
                fTotalWt = fTotalWt + objExcel.Worksheets("Full Records").Cells(iRowCount + 1, 8).value
                fTotalBMI = fTotalBMI + objExcel.Worksheets("Full Records").Cells(iRowCount + 1, 9).value

                If fMinHt > objExcel.Worksheets("Full Records").Cells(iRowCount + 1, 7).value Then fMinHt = objExcel.Worksheets("Full Records").Cells(iRowCount + 1, 7).value
                If objExcel.Worksheets("Full Records").Cells(iRowCount + 1, 7).value > fMaxHt Then fMaxHt = objExcel.Worksheets("Full Records").Cells(iRowCount + 1, 7).value

                If fMinWt > objExcel.Worksheets("Full Records").Cells(iRowCount + 1, 8).value Then fMinWt = objExcel.Worksheets("Full Records").Cells(iRowCount + 1, 8).value
                If objExcel.Worksheets("Full Records").Cells(iRowCount + 1, 8).value > fMaxWt Then fMaxWt = objExcel.Worksheets("Full Records").Cells(iRowCount + 1, 8).value

                If fMinBMI > objExcel.Worksheets("Full Records").Cells(iRowCount + 1, 9).value Then fMinBMI = objExcel.Worksheets("Full Records").Cells(iRowCount + 1, 9).value
                If objExcel.Worksheets("Full Records").Cells(iRowCount + 1, 9).value > fMaxBMI Then fMaxBMI = objExcel.Worksheets("Full Records").Cells(iRowCount + 1, 9).value

                'Get the difference of the weights
                If fMinWtChange > objExcel.Worksheets("Full Records").Cells(iRowCount + 1, 13).value Then fMinWtChange = objExcel.Worksheets("Full Records").Cells(iRowCount + 1, 13).value
                If objExcel.Worksheets("Full Records").Cells(iRowCount + 1, 13).value > fMaxWtChange Then fMaxWtChange = objExcel.Worksheets("Full Records").Cells(iRowCount + 1, 13).value
            Next


            ' The letters m and kg are not numeric format specifiers, so they are copied
            ' literally. For example, 1.756 becomes "1.76m".
            objExcel.Worksheets("Report").Cells(6, 2).Value = fMaxHt.ToString("0.00m")
            objExcel.Worksheets("Report").Cells(6, 4).Value = fMinHt.ToString("0.00m")
            ' Averages are taken over unique people, not over all rows. For example, heights
            ' totalling 17.1 over 10 people give "1.71m".
            objExcel.Worksheets("Report").Cells(6, 6).Value = Format(fTotalHt / iUniqueRecords, "0.00") & "m"
            objExcel.Worksheets("Report").Cells(7, 2).Value = fMaxWt.ToString("0.0kg")
            objExcel.Worksheets("Report").Cells(7, 4).Value = fMinWt.ToString("0.0kg")
            objExcel.Worksheets("Report").Cells(7, 6).Value = Format(fTotalWt / iUniqueRecords, "0.0") & "kg"
            objExcel.Worksheets("Report").Cells(8, 2).Value = fMaxBMI.ToString("0.00")
            objExcel.Worksheets("Report").Cells(8, 4).Value = fMinBMI.ToString("0.00")
            objExcel.Worksheets("Report").Cells(8, 6).Value = Format(fTotalBMI / iUniqueRecords, "0.00")

            objExcel.Worksheets("Report").Cells(10, 2).Value = fMaxWtChange.ToString("0.00kg")
            objExcel.Worksheets("Report").Cells(11, 2).Value = fMinWtChange.ToString("0.00kg")

            'Trigger the full report to be re-calculated
            objExcel.CalculateFull()   'Re-calculate the records database
            'Save and close the database
            objExcel.Workbooks(1).Save()
            objExcel.Workbooks(1).Close()
            objExcel.Quit()                                             'Quit Excel
            objExcel = Nothing                                          'Release the resources

            'Delete the working template
            File.Delete(sTempFile)

            pbReport.Visible = False
            MsgBox("Report stored as " & sFile, MsgBoxStyle.Information, "Report Generated")

            Me.Cursor = Cursors.Arrow

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Report Generation")
            Me.Cursor = Cursors.Arrow
        End Try

    End Sub
#End Region

End Class
