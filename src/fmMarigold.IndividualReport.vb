' Builds a one-person report from the master workbook: the ID typed by the user picks rows, and
' the results are written into a copy of the report template. The master is copied and each copy
' is opened in its own Excel instance. Every master row whose first column matches the ID is
' copied into the template's Data and ChartTable sheets. The Report sheet then gets the person's
' particulars and age, extremes and first-to-latest figures, a BMI band and healthy weight range.
' Both copies are saved, Excel is quit and the master copy deleted, with any exception shown in a
' message box.
Imports System.IO
Imports Microsoft.VisualBasic
Partial Public Class fmMarigold
    Inherits System.Windows.Forms.Form

    Private Sub bnIndividual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnIndividual.Click
        Dim sAns As String
        Dim lRow, lColumn As Integer

        Try
            sAns = InputBox("Enter the ID no.:", "Report Generation")
            ' InputBox returns an empty string on Cancel, so Cancel and an empty entry both do
            ' nothing. The ID is uppercased, and the later equality tests are case-sensitive.
            If sAns.Length > 0 Then
                sAns = sAns.ToUpper
                ' Counts the matched rows, so Data row lDestinationRow + 2 and ChartTable column
                ' lDestinationRow + 1 are the next free slots. After the loop, Data row
                ' lDestinationRow + 1 holds the last match.
                Dim lDestinationRow As Integer = 0
                Dim sInput As String = My.Application.Info.DirectoryPath & "\Pre Report.xls"
                ' Including DateString in the name means a second run for the same ID on the same
                ' day replaces the earlier report, via the delete on the next lines.
                Dim sOutput As String = My.Application.Info.DirectoryPath & "\" & sAns & " Report " & DateString & ".xls"
                Dim fIndividual, fTemplate As Object

                ' File.Copy throws if the destination exists, so both targets are deleted first;
                ' the master itself is only ever opened through this copy.
                If File.Exists(sInput) Then File.Delete(sInput)
                If File.Exists(sOutput) Then File.Delete(sOutput)
                File.Copy(My.Application.Info.DirectoryPath & "\Full.xls", sInput)
                File.Copy(My.Application.Info.DirectoryPath & "\Templates\Report.xls", sOutput)

                ' Two separate instances each hold exactly one workbook, so Workbooks(1) at the
                ' end unambiguously names the master copy in one and the template in the other.
                fIndividual = CreateObject("Excel.Application")
                fTemplate = CreateObject("Excel.Application")

                'Open the info file and the templates file.
                fIndividual.Workbooks.Open(sInput)
                fTemplate.Workbooks.Open(sOutput)

                'Find the content of the ID row so that we can input it into the workbook.
                Dim lLength As Integer = fIndividual.worksheets(1).usedrange.rows.count

                ' Row 1 is a header. Every matching row is copied, in master order, not just the
                ' first one.
                For lRow = 2 To lLength
                    If fIndividual.Worksheets("All").Cells(lRow, 1).value = sAns Then
                        'We have found the ID row. Copy its cells to the Report.xls.
                        For lColumn = 1 To 13
                            If lColumn = 2 Or lColumn = 3 Then 'Data wanted for 2nd and 3rd columns need to be changed.
                                fTemplate.Worksheets("Data").Cells(lDestinationRow + 2, lColumn) = CSng(fIndividual.Worksheets("All").Cells(lRow, lColumn).value)
                            Else
                                fTemplate.Worksheets("Data").Cells(lDestinationRow + 2, lColumn) = fIndividual.Worksheets("All").Cells(lRow, lColumn).value
                            End If

                            ' ChartTable stores one match per column: rows 1 and 4 get column 12,
                            ' row 2 column 3, row 5 column 8 and row 6 column 9. The third match,
                            ' for example, fills ChartTable column 3 and Data row 4.
                            If lColumn = 3 Then
                                fTemplate.Worksheets("ChartTable").Cells(2, lDestinationRow + 1) = CSng(fIndividual.Worksheets("All").Cells(lRow, lColumn).value)
                            End If

                            If lColumn = 8 Then
                                fTemplate.Worksheets("ChartTable").Cells(5, lDestinationRow + 1) = CSng(fIndividual.Worksheets("All").Cells(lRow, lColumn).value)
                            End If

                            If lColumn = 9 Then
                                fTemplate.Worksheets("ChartTable").Cells(6, lDestinationRow + 1) = CSng(fIndividual.Worksheets("All").Cells(lRow, lColumn).value)
                            End If

                            If lColumn = 12 Then
                                fTemplate.Worksheets("ChartTable").Cells(1, lDestinationRow + 1) = fIndividual.Worksheets("All").Cells(lRow, lColumn).value
                                fTemplate.Worksheets("ChartTable").Cells(4, lDestinationRow + 1) = fIndividual.Worksheets("All").Cells(lRow, lColumn).value
                            End If
                        Next
                        lDestinationRow += 1
                    End If
                Next
                ' Same position-versus-name pairing as above: the count comes from the second
                ' sheet, and rows are read from Personal Particulars.
                lLength = fIndividual.worksheets(2).usedrange.rows.count

                For lRow = 2 To lLength
                    ' Here the ID sits in column 2, not column 1, and only the first matching row
                    ' is used because of the Exit For below.
                    If fIndividual.Worksheets("Personal Particulars").Cells(lRow, 2).value = sAns Then
                        fTemplate.Worksheets("Report").Cells(1, 2) = fIndividual.Worksheets("Personal Particulars").Cells(lRow, 3).value

                        fTemplate.Worksheets("Report").Cells(2, 2) = fIndividual.Worksheets("Personal Particulars").Cells(lRow, 1).value

                        fTemplate.Worksheets("Report").Cells(3, 2) = sAns

                        'Age, one less until this year's birthday
                        Dim dtBirth As Date = CDate(fIndividual.Worksheets("Personal Particulars").Cells(lRow, 4).value)
                        ' IIf subtracts one while this year's birthday is still ahead. Someone
                        ' born 30 years before this year whose birthday falls later in the year
                        ' gets 29.
                        Dim intAge As Integer = Now.Year - dtBirth.Year - IIf(dtBirth.AddYears(Now.Year - dtBirth.Year) > Today, 1, 0)
                        fTemplate.Worksheets("Report").Cells(4, 2) = intAge

                        ' Report rows 60 to 63 repeat the block written to rows 1 to 4.
                        fTemplate.Worksheets("Report").Cells(60, 2) = fIndividual.Worksheets("Personal Particulars").Cells(lRow, 3).value

                        fTemplate.Worksheets("Report").Cells(61, 2) = fIndividual.Worksheets("Personal Particulars").Cells(lRow, 1).value

                        fTemplate.Worksheets("Report").Cells(62, 2) = sAns

                        'Age
                        fTemplate.Worksheets("Report").Cells(63, 2) = intAge

                        Exit For
                    End If
                Next

                ' The starting values 0 and 1000 are written as the extremes unchanged when there
                ' are no matched rows, since the loop then never runs.
                Dim sngMaxHeight As Single = 0
                Dim sngMaxWeight As Single = 0
                Dim sngMaxBMI As Single = 0
                Dim sngMinHeight As Single = 1000
                Dim sngMinWeight As Single = 1000
                Dim sngMinBMI As Single = 1000

                ' Scans Data rows 2 to lDestinationRow + 1, the copied rows only. Column 4 is
                ' taken as copied from the master, not computed here.
                For lRow = 1 To lDestinationRow
                    If sngMinHeight > fTemplate.Worksheets("Data").Cells(lRow + 1, 2).value Then sngMinHeight = CSng(fTemplate.Worksheets("Data").Cells(lRow + 1, 2).value)
                    If fTemplate.Worksheets("Data").Cells(lRow + 1, 2).value > sngMaxHeight Then sngMaxHeight = CSng(fTemplate.Worksheets("Data").Cells(lRow + 1, 2).value)
                    If sngMinWeight > fTemplate.Worksheets("Data").Cells(lRow + 1, 3).value Then sngMinWeight = CSng(fTemplate.Worksheets("Data").Cells(lRow + 1, 3).value)
                    If fTemplate.Worksheets("Data").Cells(lRow + 1, 3).value > sngMaxWeight Then sngMaxWeight = CSng(fTemplate.Worksheets("Data").Cells(lRow + 1, 3).value)
                    If sngMinBMI > fTemplate.Worksheets("Data").Cells(lRow + 1, 4).value Then sngMinBMI = CSng(fTemplate.Worksheets("Data").Cells(lRow + 1, 4).value)
                    If fTemplate.Worksheets("Data").Cells(lRow + 1, 4).value > sngMaxBMI Then sngMaxBMI = CSng(fTemplate.Worksheets("Data").Cells(lRow + 1, 4).value)
                Next

                ' Column 2 is the height, shown with an "m" suffix, and column 3 the weight, with
                ' "kg".
                fTemplate.Worksheets("Report").Cells(6, 2) = sngMaxHeight.ToString("0.00m")
                fTemplate.Worksheets("Report").Cells(6, 4) = sngMinHeight.ToString("0.00m")
                fTemplate.Worksheets("Report").Cells(7, 2) = sngMaxWeight.ToString("0.0kg")
                fTemplate.Worksheets("Report").Cells(7, 4) = sngMinWeight.ToString("0.0kg")
                fTemplate.Worksheets("Report").Cells(8, 2) = sngMaxBMI.ToString("0.00")
                fTemplate.Worksheets("Report").Cells(8, 4) = sngMinBMI.ToString("0.00")

                ' The latest figures come from the last copied row, which is the last match in
                ' master row order. With no matching rows this reads row 1 of Data; a value there
                ' that is not a number throws, and the Catch ends the run with its message.
                Dim h As Single = CSng(fTemplate.Worksheets("Data").Cells(lDestinationRow + 1, 2).value)
                Dim w As Single = CSng(fTemplate.Worksheets("Data").Cells(lDestinationRow + 1, 3).value)
                Dim bmi As Single = CSng(fTemplate.Worksheets("Data").Cells(lDestinationRow + 1, 4).value)

                fTemplate.Worksheets("Report").Cells(10, 2) = h.ToString("0.00m")
                fTemplate.Worksheets("Report").Cells(11, 2) = w.ToString("0.0kg")
                fTemplate.Worksheets("Report").Cells(12, 2) = bmi.ToString("0.00")
                ' Report column 4 holds the earliest figures, from Data row 2, against the latest
                ' ones in column 2. With a single match both come from the same row.
                fTemplate.Worksheets("Report").Cells(10, 4) = FormatNumber(fTemplate.Worksheets("Data").Cells(2, 2).value, 2) & "m"
                fTemplate.Worksheets("Report").Cells(11, 4) = FormatNumber(fTemplate.Worksheets("Data").Cells(2, 3).value, 1) & "kg"
                fTemplate.Worksheets("Report").Cells(12, 4) = FormatNumber(fTemplate.Worksheets("Data").Cells(2, 4).value, 2)

                ' Bands: below 18.5, 18.5 up to 23, 23 up to 27.5, then 27.5 and above. A BMI of
                ' 24.0 gives Moderate Risk.
                Select Case bmi
                    Case Is < 18.5
                        fTemplate.Worksheets("Report").Cells(14, 2) = "Risk of Nutritional Deficiency"
                    Case Is < 23
                        fTemplate.Worksheets("Report").Cells(14, 2) = "Low Risk"
                    Case Is < 27.5
                        fTemplate.Worksheets("Report").Cells(14, 2) = "Moderate Risk"
                    Case Is >= 27.5
                        fTemplate.Worksheets("Report").Cells(14, 2) = "High Risk"
                End Select

                ' The cases are tested in order, so a BMI from 18.5 up to 23 falls to Case Else
                ' and leaves the cell blank. A negative result means weight to lose, a positive
                ' one weight to gain.
                Select Case bmi
                    Case Is >= 23
                        ' Amount to reach the nearest healthy bound. Example: h 1.70, w 75.0
                        ' gives 23 × 2.89 − 75 = −8.5kg.
                        fTemplate.Worksheets("Report").Cells(16, 2) = Format((23 * h * h) - w, "0.0") & "kg"
                    Case Is < 18.5
                        ' Example: h 1.60, w 45.0 gives 18.5 × 2.56 − 45 = 2.36, shown as 2.4kg.
                        fTemplate.Worksheets("Report").Cells(16, 2) = Format((18.5 * h * h) - w, "0.0") & "kg"
                    Case Else
                        fTemplate.Worksheets("Report").Cells(16, 2) = ""
                End Select

                ' Healthy range from BMI 18.5 to 23 at height h. Example: h 1.70 gives "53.5kg -
                ' 66.5kg".
                fTemplate.Worksheets("Report").Cells(15, 2) = Format(18.5 * h * h, "0.0") & "kg - " & Format(23 * h * h, "0.0") & "kg"
                ' Latest minus first row. Weights 70.0 then 72.5 give 2.5kg; a single match gives
                ' 0.0kg. The next line does the same for column 4.
                fTemplate.Worksheets("Report").Cells(17, 2) = Format(fTemplate.Worksheets("Data").Cells(lDestinationRow + 1, 3).value - fTemplate.Worksheets("Data").Cells(2, 3).value, "0.0") & "kg"
                fTemplate.Worksheets("Report").Cells(18, 2) = Format(fTemplate.Worksheets("Data").Cells(lDestinationRow + 1, 4).value - fTemplate.Worksheets("Data").Cells(2, 4).value, "0.00")

                ' CInt rounds non-integer readings to the nearest whole number, with halves going
                ' to the even one.
                Dim lMaxSBP, lMaxDBP, lMinSBP, lMinDBP As Integer
                lMaxSBP = 0
                lMaxDBP = 0
                lMinSBP = 1000
                lMinDBP = 1000

                ' Same scan as for height and weight, over columns 8 and 9, the columns that also
                ' fill ChartTable rows 5 and 6.
                For lRow = 1 To lDestinationRow
                    If lMinSBP > fTemplate.Worksheets("Data").Cells(lRow + 1, 8).value Then lMinSBP = CInt(fTemplate.Worksheets("Data").Cells(lRow + 1, 8).value)
                    If fTemplate.Worksheets("Data").Cells(lRow + 1, 8).value > lMaxSBP Then lMaxSBP = CInt(fTemplate.Worksheets("Data").Cells(lRow + 1, 8).value)
                    If lMinDBP > fTemplate.Worksheets("Data").Cells(lRow + 1, 9).value Then lMinDBP = CInt(fTemplate.Worksheets("Data").Cells(lRow + 1, 9).value)
                    If fTemplate.Worksheets("Data").Cells(lRow + 1, 9).value > lMaxDBP Then lMaxDBP = CInt(fTemplate.Worksheets("Data").Cells(lRow + 1, 9).value)
                Next

                fTemplate.Worksheets("Report").Cells(65, 2) = lMaxSBP.ToString
                fTemplate.Worksheets("Report").Cells(65, 4) = lMinSBP.ToString
                fTemplate.Worksheets("Report").Cells(66, 2) = lMaxDBP.ToString
                fTemplate.Worksheets("Report").Cells(66, 4) = lMinDBP.ToString

                ' Like h, w and bmi, these come from the last copied row. Only columns 8 and 9
                ' also get first-row values, in column 4 below.
                Dim lLastSBP As Integer = CInt(fTemplate.Worksheets("Data").Cells(lDestinationRow + 1, 8).value)
                Dim lLastDBP As Integer = CInt(fTemplate.Worksheets("Data").Cells(lDestinationRow + 1, 9).value)
                Dim lLastPulse As Integer = CInt(fTemplate.Worksheets("Data").Cells(lDestinationRow + 1, 10).value)

                fTemplate.Worksheets("Report").Cells(68, 2) = lLastSBP
                fTemplate.Worksheets("Report").Cells(69, 2) = lLastDBP
                fTemplate.Worksheets("Report").Cells(70, 2) = lLastPulse
                fTemplate.Worksheets("Report").Cells(68, 4) = fTemplate.Worksheets("Data").Cells(2, 8).value
                fTemplate.Worksheets("Report").Cells(69, 4) = fTemplate.Worksheets("Data").Cells(2, 9).value
                ' Column 11 of the last copied row is passed through as it is.
                fTemplate.Worksheets("Report").Cells(72, 2) = fTemplate.Worksheets("Data").Cells(lDestinationRow + 1, 11).value

                ' The master copy's instance is saved, closed and quit before the template's. It
                ' is deleted only after its instance has quit, so Excel no longer holds the file
                ' open then.
                fIndividual.Workbooks(1).Save()
                fIndividual.Workbooks(1).Close()
                fIndividual.Quit()

                fIndividual = Nothing

                fTemplate.Workbooks(1).Save()
                fTemplate.Workbooks(1).Close()
                fTemplate.Quit()

                fTemplate = Nothing

                File.Delete(sInput)
                MsgBox("Report stored as " & sOutput, MsgBoxStyle.Information, "Report Generated")
            End If
        Catch ex As Exception
            ' Any exception ends here, including missing source files, a missing sheet name or a
            ' failed number conversion, and its message is shown.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Report Generation")
        End Try

    End Sub

End Class
