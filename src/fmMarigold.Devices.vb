Imports Microsoft.Win32
Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports System.Collections.Generic
Imports System.Drawing

Partial Public Class fmMarigold
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs at form start-up. Any port setting of 0 counts as not configured: the Configuration tab
    ''' is shown and no device is probed. Otherwise each Verify probes its saved port and leaves it
    ''' closed, so the port is reopened here only when the probe's reply set the Ready flag. Any
    ''' exception ends the start-up with a message, which also leaves objXls unset.
    ''' </summary>
    Private Sub fmMarigold_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' TimeOut clears the Measurement tab 3 s after spBMI_DataReceived starts the timer. The
        ' handler is added only here, since adding it again would run TimeOut twice.
        tmrClear.Interval = 3000
        AddHandler tmrClear.Elapsed, AddressOf TimeOut

        Try
            ' Turns off the cross-thread check on controls, so control updates made from a serial
            ' or timer thread without Invoke do not raise it.
            Control.CheckForIllegalCrossThreadCalls = False

            tbBMIPort.Text = My.Settings.BMI
            tbBPPort.Text = My.Settings.BP
            tbPRTPort.Text = My.Settings.PRT
            tbOrganisation.Text = My.Settings.OrgName

            BMIReady = False
            BPReady = False
            PRTReady = False

            If My.Settings.BMI = 0 Or My.Settings.BP = 0 Or My.Settings.PRT = 0 Then
                tabConfig.Select()
            Else
                Me.VerifyPRT(My.Settings.PRT)
                If PRTReady Then
                    spPRT.Open()
                    pbPRTDisconnect.Visible = False
                End If
                Me.VerifyBP(My.Settings.BP)
                If BPReady Then
                    spBP.Open()
                    pbBPDisconnect.Visible = False
                End If
                Me.VerifyBMI(My.Settings.BMI)
                If BMIReady Then
                    spBMI.Open()
                    pbBMIDisconnect.Visible = False
                End If
            End If
            ' One Excel instance serves every UpdateExcel call and is quit in bnQuit_Click.
            objXls = CreateObject("Excel.Application")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Marigold")
        End Try

    End Sub

    ''' <summary>
    ''' Closes all three ports so each can be probed, fills COMList with the system's serial port
    ''' names, and then probes the printer, BP monitor and BMI scale in that order. Each found port
    ''' is reopened for use and shown on the Configuration tab.
    ''' </summary>
    Private Sub bnAutoScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnAutoScan.Click

        If spPRT.IsOpen Then
            spPRT.Close()
        End If
        If spBP.IsOpen Then
            spBP.Close()
        End If
        If spBMI.IsOpen Then
            spBMI.Close()
        End If

        For Each sp As String In My.Computer.Ports.SerialPortNames
            COMList.Add(sp)
        Next

        ' With the Ready flags false, the DataReceived handlers treat incoming data as probe
        ' replies, not as readings.
        BMIReady = False
        BPReady = False
        PRTReady = False

        If PRTFound() Then
            ' Removing the printer's port keeps BPFound and BMIFound from opening a port that is
            ' now held.
            COMList.Remove(spPRT.PortName)
            spPRT.Open()
            ' Substring(3) drops "COM", so "COM4" is shown as "4", the number that Verify later
            ' turns back into "COM4".
            tbPRTPort.Text = spPRT.PortName.Substring(3)
        Else
            MsgBox("Printer not found, please check the connection and restart the program.", MsgBoxStyle.Critical, "Connection Error")
        End If

        If BPFound() Then
            COMList.Remove(spBP.PortName)
            spBP.Open()
            tbBPPort.Text = spBP.PortName.Substring(3)
        Else
            MsgBox("BP not found, please check the connection and restart the program.", MsgBoxStyle.Critical, "Connection Error")
        End If

        If (BMIFound()) Then
            COMList.Remove(spBMI.PortName)
            COMList.Clear()
            spBMI.Open()
            tbBMIPort.Text = spBMI.PortName.Substring(3)
        Else
            MsgBox("BMI not found, please check the connection and restart the program.", MsgBoxStyle.Critical, "Connection Error")
        End If

    End Sub

#Region "Device Initialization"

    ''' <summary>
    ''' Probes one port. It closes the port, names it "COM" &amp; PortNum, opens it, sends an empty
    ''' line and waits 300 ms for spBMI_DataReceived to see the reply. BMIReady becomes True only if
    ''' that reply arrived in time. The port is closed again on every path, and the caller reopens
    ''' it.
    ''' </summary>
    Private Sub VerifyBMI(ByRef PortNum As Integer)
        ' A reply flag left over from an earlier probe must not count for this port.
        blnBMIFound = False
        If spBMI.IsOpen Then
            spBMI.Close()
        End If
        spBMI.PortName = "COM" & PortNum.ToString
        Try
            spBMI.Open()
        Catch ex As Exception
            MsgBox("Error opening " & spBMI.PortName, MsgBoxStyle.Exclamation, "B1000-M")
            pbBMIDisconnect.Visible = True
        End Try
        If spBMI.IsOpen Then
            ' While BMIReady is False, spBMI_DataReceived takes its probe branch without Invoke.
            ' So it can set blnBMIFound on the serial thread while this thread sleeps.
            BMIReady = False
            spBMI.WriteLine("")
            Thread.Sleep(300)
            If blnBMIFound Then
                BMIReady = True
            End If
            spBMI.Close()
        Else
            MsgBox("B1000-M not found at " & spBMI.PortName, MsgBoxStyle.Exclamation, "B1000-M")
            pbBMIDisconnect.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Works as VerifyBMI does, but sends the three commands below with 300, 500 and 300 ms pauses,
    ''' 1.1 s in all. The reply must contain "PC" followed by Chr(6) before the pauses end.
    ''' </summary>
    Private Sub VerifyBP(ByRef PortNum As Integer)
        blnBPFound = False
        If spBP.IsOpen Then
            spBP.Close()
        End If
        spBP.PortName = "COM" & PortNum.ToString
        Try
            spBP.Open()
        Catch ex As Exception
            MsgBox("Error opening " & spBP.PortName, MsgBoxStyle.Exclamation, "BP")
            pbBPDisconnect.Visible = True
        End Try
        If spBP.IsOpen Then
            BPReady = False
            spBP.WriteLine(Chr(2) & "CPC05;")
            Thread.Sleep(300)
            spBP.WriteLine(Chr(2) & "CPC05;")
            Thread.Sleep(500)
            spBP.WriteLine(Chr(2) & "CPC04:")
            Thread.Sleep(300)
            If blnBPFound Then
                BPReady = True
            End If
            spBP.Close()
        Else
            MsgBox("BP not found at " & spBP.PortName, MsgBoxStyle.Exclamation, "BP")
            pbBPDisconnect.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Works as VerifyBMI does. The printer must answer the command with text containing "EPSON"
    ''' within 300 ms.
    ''' </summary>
    Private Sub VerifyPRT(ByRef PortNum As Integer)

        blnPRTFound = False
        If spPRT.IsOpen Then
            spPRT.Close()
        End If
        spPRT.PortName = "COM" & PortNum.ToString
        Try
            spPRT.Open()
        Catch ex As Exception
            MsgBox("Error opening " & spPRT.PortName, MsgBoxStyle.Exclamation, "Printer")
            pbPRTDisconnect.Visible = True
        End Try

        If spPRT.IsOpen Then
            PRTReady = False
            spPRT.WriteLine(Chr(27) & "@" & Chr(29) & "IB")
            Thread.Sleep(300)
            If blnPRTFound Then
                PRTReady = True
            End If
            spPRT.Close()
        Else
            MsgBox("Printer not found at " & spPRT.PortName, MsgBoxStyle.Exclamation, "Printer")
            pbPRTDisconnect.Visible = True
        End If
    End Sub

#End Region

#Region "Reading"

    Private Sub spBP_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles spBP.DataReceived

        Dim strMsg As String

        ' A reading updates the labels, so it is handled on the form's thread.
        If BPReady And Me.InvokeRequired Then
            Me.Invoke(New SerialDataReceivedEventHandler(AddressOf spBP_DataReceived), sender, e)
            Return
        End If
        ' ReadExisting returns only what has arrived so far, so both branches keep adding to strBP
        ' across events until a whole reply or reading is there.
        strMsg = spBP.ReadExisting()
        If Not BPReady Then
            strBP &= strMsg
            If strBP.Contains("PC" & Chr(6)) Then
                FlgBP = True
                blnBPFound = True
                strBP = String.Empty
            End If
        ElseIf strMsg IsNot Nothing Then
            strBP &= strMsg
            ' Ten characters are three 3-digit values plus CR. "125082071" gives 125/82, pulse
            ' "71" and "Pre-Hypertension", since 125 is not under 120 but is under 140 and 82 is
            ' under 90.
            If strBP.Length >= 10 Then
                strPulse = GetPulse(strBP)
                intS = GetSystolic(strBP)
                intD = GetDiastolic(strBP)
                lbBP.Text = intS.ToString & "/" & intD.ToString & " mmHg"
                lbPulse.Text = GetPulse(strBP)
                lbCat.Text = GetCat(intS, intD)
                ' The BMI labels are emptied so the tab shows only this BP reading until a BMI
                ' reading arrives.
                lbID.Text = String.Empty
                lbWt.Text = String.Empty
                lbHt.Text = String.Empty
                lbBMI.Text = String.Empty
                lbTarget.Text = String.Empty
                lbRange.Text = String.Empty
                lbStatus.Text = String.Empty
                ' intS, intD, strPulse and strBPCat stay in these fields until the next BMI
                ' reading writes them to Full.xls and the printed label.
                strBPCat = lbCat.Text
                ' Emptying the buffer drops any characters received after the first ten.
                strBP = String.Empty
            End If
        End If

    End Sub

    Private Sub spPRT_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles spPRT.DataReceived

        Dim strMsg As String

        ' Once the printer is ready, whatever it sends is read and discarded.
        strMsg = spPRT.ReadExisting()
        If Not PRTReady Then
            strPRT &= strMsg
            If (strPRT.Contains("EPSON")) Then
                FlgPrt = True
                blnPRTFound = True
                strPRT = String.Empty
            End If
        End If

    End Sub

    ''' <summary>
    ''' In probe mode, the scale counts as found once the buffer holds both Chr(3) and Chr(6) at a
    ''' position after 0. In reading mode, a record is complete when it starts with Chr(2) and ends
    ''' with Chr(3). It is parsed, written to Full.xls with the latest BP values, shown and printed.
    ''' </summary>
    Private Sub spBMI_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles spBMI.DataReceived

        Dim strID, strCurrStat, strCurrRange As String
        Dim sngHt, sngWt, sngBMI, sngHWt, sngLWt, sngTarget As Single

        ' A reading updates the labels, so it is handled on the form's thread.
        If BMIReady And Me.InvokeRequired Then
            Me.Invoke(New SerialDataReceivedEventHandler(AddressOf spBMI_DataReceived), sender, e)
            Return
        End If
        Try
            If (Not BMIReady) Then
                blnBMIFound = False
                strBMI &= spBMI.ReadExisting
                If strBMI.IndexOf(Chr(3)) > 0 Then
                    If strBMI.IndexOf(Chr(6)) > 0 Then
                        strBMI = String.Empty
                        FlgBMI = True
                        blnBMIFound = True
                    End If
                End If
            Else
                lbWt.Text = String.Empty
                lbHt.Text = String.Empty
                lbBMI.Text = String.Empty
                strRecord &= spBMI.ReadExisting
                ' A buffer of more than 60 characters that never formed a record is dropped, so it
                ' cannot grow without limit.
                If strRecord.Length > 60 Then
                    strRecord = String.Empty
                End If
                If strRecord.StartsWith(Chr(2)) And strRecord.EndsWith(Chr(3)) Then
                    strID = String.Empty
                    strCurrStat = String.Empty
                    strCurrRange = String.Empty
                    Call GetInfo(strRecord, strID, sngHt, sngWt, sngBMI, sngLWt, sngHWt, strCurrStat, strCurrRange, sngTarget)
                    ' The BP values come from the latest spBP reading. A BP reading must therefore
                    ' come before the BMI reading that it is saved and printed with.
                    Call UpdateExcel(strID, sngHt, sngWt, sngBMI, strCurrStat, sngTarget, strCurrRange, intS, intD, CInt(strPulse), strBPCat)

                    lbID.Text = strID
                    lbWt.Text = sngWt.ToString & " kg"
                    lbHt.Text = sngHt.ToString & " m"
                    lbBMI.Text = sngBMI.ToString & " kg/m²"
                    lbTarget.Text = sngTarget.ToString & " kg"
                    lbRange.Text = strCurrRange
                    lbStatus.Text = strCurrStat
                    strRecord = String.Empty
                    ' WriteLine throws if spPRT is not open, and the Catch below then shows the
                    ' error after the labels were already filled.
                    spPRT.WriteLine(strPrint(strID, sngHt, sngWt, intS, intD, strPulse, strBPCat))
                    tmrClear.Start()
                End If
            End If
        Catch ex As Exception
            ' The partial record is dropped so that the next Chr(2) starts a new one.
            strRecord = String.Empty
            MsgBox(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Splits the record on tabs. Field 0 holds the ID after its first 6 characters, field 2 the
    ''' weight, field 3 the height in metres, and field 4 the BMI with its last character dropped.
    ''' The healthy weights are 18.5·h² and 23·h², each rounded to one decimal. With h = 1.70 (h² =
    ''' 2.89) they are 53.5 and 66.5, giving "53.5 kg - 66.5 kg".
    ''' </summary>
    Private Sub GetInfo(ByVal strRecord As String, ByRef strID As String, _
        ByRef sngHt As Single, ByRef sngWt As Single, ByRef sngBMI As Single, _
        ByRef LowWt As Single, ByRef HighWt As Single, ByRef strStatus As String, ByRef strRange As String, ByRef sngTarget As Single)

        Dim arrRecord() As String

        Try
            arrRecord = strRecord.Split(vbTab)

            ' the first value of the array is a record that looks like "B1008 12", we remove the first 6 characters to get just the record number for the subject
            strID = arrRecord(0).Substring(6)

            ' convert values in array (2:kg, 3:m, 4:kg/m2) to single, dropping the last character of the BMI value
            sngHt = Single.Parse(arrRecord(3))
            sngWt = Single.Parse(arrRecord(2))
            sngBMI = Single.Parse(arrRecord(4).Substring(0, arrRecord(4).Length - 1))

            ' calculate weight range
            LowWt = FormatNumber((18.5 * sngHt * sngHt), 1)
            HighWt = FormatNumber((23 * sngHt * sngHt), 1)
            strRange = FormatNumber(LowWt, 1) & " kg - " & FormatNumber(HighWt, 1) & " kg"

            ' check BMI and assign status to strStatus
            Select Case sngBMI
                Case Is < 18.5F
                    strStatus = "Risk of Nutritional Deficiency"
                    sngTarget = FormatNumber((LowWt - sngWt), 1)
                Case Is < 23
                    strStatus = "Low Risk"
                Case Is < 27.5F
                    strStatus = "Moderate Risk"
                    sngTarget = FormatNumber((HighWt - sngWt), 1)
                Case Is >= 27.5F
                    strStatus = "High Risk"
                    sngTarget = FormatNumber((HighWt - sngWt), 1)
            End Select

        Catch ex As Exception
            ' The exception goes back to spBMI_DataReceived, which clears its buffer and shows the
            ' message.
            Throw
        End Try

    End Sub

#End Region

#Region "Configuration"

    ''' <summary>
    ''' The BMI port is closed so that VerifyBMI can open it after Save. Exceptions here are
    ''' ignored.
    ''' </summary>
    Private Sub tabConfig_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabConfig.Enter

        Try
            If spBMI.IsOpen Then
                spBMI.Close()
            End If
            tbBMIPort.Text = My.Settings.BMI
            tbOrganisation.Text = My.Settings.OrgName

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Val reads the leading number of each box, so "4" gives 4 and "abc" gives 0. A ready device
    ''' has its port reopened and the first tab shown. All three numbers are saved whether or not
    ''' their devices answered.
    ''' </summary>
    Private Sub bnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnSave.Click

        My.Settings.OrgName = tbOrganisation.Text
        BMIReady = False
        BPReady = False
        PRTReady = False
        Call Me.VerifyBMI(Val(tbBMIPort.Text))
        Call Me.VerifyBP(Val(tbBPPort.Text))
        Call Me.VerifyPRT(Val(tbPRTPort.Text))

        If BMIReady Then
            My.Settings.BMI = Val(tbBMIPort.Text)
            tabCtrl.SelectTab(0)
            spBMI.Open()
            pbBMIDisconnect.Visible = False
        End If
        If BPReady Then
            tabCtrl.SelectTab(0)
            spBP.Open()
            pbBPDisconnect.Visible = False
        End If
        If PRTReady Then
            tabCtrl.SelectTab(0)
            spPRT.Open()
            pbPRTDisconnect.Visible = False
        End If

        My.Settings.BMI = Val(tbBMIPort.Text)
        My.Settings.BP = Val(tbBPPort.Text)
        My.Settings.PRT = Val(tbPRTPort.Text)
        My.Settings.Save()

    End Sub

    Private Sub bnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnCancel.Click

        tabCtrl.SelectTab(0)

    End Sub

    Private Sub bnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnQuit.Click

        ' Quitting the Excel instance first matters, because End stops the program at once without
        ' closing it.
        If objXls IsNot Nothing Then objXls.Quit()
        End

    End Sub

#End Region

#Region "File Operations"

    ''' <summary>
    ''' Opens Full.xls each time, appends one row below the used range of the first sheet, saves,
    ''' and closes. The row is placed at the used row count + 1, so the used range must start at row
    ''' 1. The department report reads these columns back: date from 12, latest values from 2 to 9
    ''' and 11, and column 10 (pulse) is skipped.
    ''' </summary>
    Private Sub UpdateExcel(ByVal strID As String, ByVal sngHt As Single, ByVal sngWt As Single, ByVal sngBMI As Single, ByVal strStatus As String, _
          ByVal sngTarget As Single, ByVal strrange As String, ByVal intSys As Integer, ByVal intDia As Integer, ByVal intPulse As Integer, ByVal strCat As String)

        Try
            Dim X As Integer
            objXls.workbooks.open(My.Application.Info.DirectoryPath & "\Full.xls")
            X = objXls.worksheets(1).usedrange.rows.count + 1

            objXls.worksheets(1).cells(X, 1) = strID
            objXls.worksheets(1).cells(X, 2) = sngHt
            objXls.worksheets(1).cells(X, 3) = sngWt
            objXls.worksheets(1).cells(X, 4) = sngBMI
            objXls.worksheets(1).cells(X, 5) = strStatus
            ' "53.5 kg - 66.5 kg" is stored as "53.5 - 66.5".
            objXls.worksheets(1).cells(X, 6) = Replace(strrange, " kg", "")
            ' A zero target, as for Low Risk, leaves column 7 blank. The department report then
            ' leaves its target column empty, since TryParse fails.
            If Not sngTarget = 0 Then
                objXls.worksheets(1).cells(X, 7) = sngTarget
            End If
            objXls.worksheets(1).cells(X, 8) = intSys
            objXls.worksheets(1).cells(X, 9) = intDia
            objXls.worksheets(1).cells(X, 10) = intPulse
            objXls.worksheets(1).cells(X, 11) = strCat
            objXls.worksheets(1).cells(X, 12) = Now.Date
            objXls.worksheets(1).cells(X, 13) = TimeOfDay

            ' DisplayAlerts is set to False so that Save does not stop for a prompt. Every open
            ' workbook is saved and closed, so the next call opens Full.xls afresh.
            objXls.DisplayAlerts = False
            For Each xls As Object In objXls.Workbooks
                xls.Save()
            Next
            objXls.Workbooks.Close()
        Catch ex As Exception
            MsgBox("Measurement not saved to Full.xls: " & ex.Message, MsgBoxStyle.Critical, "Full.xls")
            ' Closing the workbooks after a failure lets the next measurement open Full.xls again.
            If objXls IsNot Nothing Then objXls.Workbooks.Close()
        End Try

    End Sub

#End Region

End Class
