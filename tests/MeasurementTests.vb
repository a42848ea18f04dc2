Imports System.IO
Imports Marigold

' The station as the program starts it with ports 5/4/3 saved and the devices on them.
Public Class StationForm
    Public frm As fmMarigold
    ''' <summary>
    ''' Nine flags, three per device in the order PRT, BP, BMI, so the first test can check them all
    ''' against one array.
    ''' </summary>
    Public lstAtStart As New List(Of Boolean)      ' ready, port open, icon shown: PRT, BP, BMI
    ''' <summary>
    ''' Any name here means a device reading reached a label off the UI thread; the measurement
    ''' tests expect it to stay empty.
    ''' </summary>
    Public lstOffThread As New List(Of String)     ' labels set from a thread other than the form's

    Public Sub New()
        StartStation()
        ' Set before the form is built and shown, so whatever it reads from settings when it
        ' starts sees these port numbers.
        Global.Marigold.My.MySettings.Default.BMI = 5
        Global.Marigold.My.MySettings.Default.BP = 4
        Global.Marigold.My.MySettings.Default.PRT = 3
        frm = New fmMarigold()
        ' Show runs the form's start-up, so the states read just after are those the form reaches
        ' when it starts.
        frm.Show()
        For Each strDevice As String In New String() {"PRT", "BP", "BMI"}
            lstAtStart.Add(GetMember(frm, strDevice & "Ready"))
            lstAtStart.Add(CType(GetMember(frm, "sp" & strDevice), IO.Ports.SerialPort).IsOpen)
            lstAtStart.Add(CType(GetMember(frm, "pb" & strDevice & "Disconnect"), PictureBox).Visible)
        Next
        For Each strLabel As String In New String() {"lbBP", "lbID"}
            Dim strName As String = strLabel
            ' The lambda captures strName and records it only when the change comes from a thread
            ' other than the form's.
            AddHandler CType(GetMember(frm, strName), Label).TextChanged, Sub() If frm.InvokeRequired Then lstOffThread.Add(strName)
        Next
    End Sub
End Class

''' <summary>
''' As a class fixture, one StationForm, with its form and devices, is shared by every test here, so
''' these tests see each other's readings and device output.
''' </summary>
Public Class MeasurementTests
    Implements IClassFixture(Of StationForm)

    Private frm As fmMarigold
    Private station As StationForm

    Public Sub New(ByVal stationForm As StationForm)
        station = stationForm
        frm = station.frm
    End Sub

    Private Function Text(ByVal strLabel As String) As String
        Return CType(GetMember(frm, strLabel), Label).Text
    End Function

    <Fact()> _
    Public Sub StartWithSavedPortsOpensTheDevices()
        ' For each device: ready, port open, disconnect picture hidden.
        Assert.Equal(New Boolean() {True, True, False, True, True, False, True, True, False}, station.lstAtStart)
    End Sub

    <Fact()> _
    Public Sub BPReadingShowsValuesAndCategory()
        ' The argument follows the Devices command syntax, systolic, diastolic and pulse.
        Device("bp 145 85 68")
        WaitUntil(Function() Text("lbBP") = "145/85 mmHg")
        Assert.Equal("145/85 mmHg", Text("lbBP"))
        Assert.Equal("68", Text("lbPulse"))
        ' 145 is not under 140, so Stage 1 rather than Pre-Hypertension.
        Assert.Equal("Stage 1 Hypertension", Text("lbCat"))
        Assert.Equal("", Text("lbWt"))
        Assert.Empty(station.lstOffThread)
    End Sub

    ' The BMI reading is shown, printed on a label and appended to Full.xls; 3 s later the
    ' display is empty again.
    <Fact()> _
    Public Sub BMIReadingIsShownPrintedAndRecorded()
        ' DeviceOutput is shared and used as its own lock, so it is cleared under that lock; the
        ' assertions below then see only this test's labels.
        SyncLock DeviceOutput
            DeviceOutput.Clear()
        End SyncLock
        ' The BP reading goes first so that the label and the Full.xls row carry 125/82.
        Device("bp 125 82 71")
        WaitUntil(Function() Text("lbBP") = "125/82 mmHg")
        Device("bmi S7654321B 72.5 1.75")
        WaitFor(DeviceOutput, "LABEL Cat.")
        Assert.Equal("S7654321B", Text("lbID"))
        Assert.Equal("72.5 kg", Text("lbWt"))
        ' Worked: 72.5 / (1.75 × 1.75) = 72.5 / 3.0625 = 23.67, shown as 23.7.
        Assert.Equal("23.7 kg/m²", Text("lbBMI"))
        ' The upper healthy weight, 23 × 3.0625 = 70.44, minus 72.5 gives −2.06, shown as −2.1.
        Assert.Equal("-2.1 kg", Text("lbTarget"))
        ' 18.5 × 3.0625 = 56.66 and 23 × 3.0625 = 70.44, rounded to one place.
        Assert.Equal("56.7 kg - 70.4 kg", Text("lbRange"))
        Assert.Equal("Moderate Risk", Text("lbStatus"))
        Assert.Contains("LABEL ID: S7654321B", DeviceOutput)
        Assert.Contains("LABEL BP: 125/82 mmHg", DeviceOutput)

        Dim xl As New Excel.Application
        xl.Workbooks.Open(Path.Combine(Global.Marigold.My.MyProject.Application.Info.DirectoryPath, "Full.xls"))
        ' Worksheets on Application means the sheets of the workbook opened last, here Full.xls.
        Dim sh As Object = xl.Worksheets(1)
        ' UsedRange counts from the first used row to the last, so this is the last row only when
        ' the sheet's first used row is row 1.
        Dim intLast As Integer = sh.UsedRange.Rows.Count
        Assert.Equal("S7654321B", sh.Cells(intLast, 1).Value)
        ' Numbers come back from a cell as Double, so the expected values are written as doubles.
        Assert.Equal(72.5, sh.Cells(intLast, 3).Value)
        Assert.Equal("56.7 - 70.4", sh.Cells(intLast, 6).Value)
        Assert.Equal(125.0, sh.Cells(intLast, 8).Value)
        Assert.Equal(71.0, sh.Cells(intLast, 10).Value)
        ' A cell formatted as a date comes back as a Date, which lets it be compared with Today.
        Assert.Equal(Today, sh.Cells(intLast, 12).Value)

        WaitUntil(Function() Text("lbID") = "")
        Assert.Equal("", Text("lbBMI"))
        Assert.Empty(station.lstOffThread)
    End Sub

    ' A reading that Full.xls can't take is still shown and printed, and the user is told.
    <Fact()> _
    Public Sub BMIReadingNotRecordedSaysSo()
        Dim strFull As String = Path.Combine(Global.Marigold.My.MyProject.Application.Info.DirectoryPath, "Full.xls")
        ' With the file moved away, the program cannot record the reading; Finally moves it back
        ' so that later tests find it.
        File.Move(strFull, strFull & ".away")
        Try
            Dim lstMessages As List(Of String) = Answering(frm, Sub()
                                                                    Device("bmi S0000009C 60 1.6")
                                                                    WaitUntil(Function() Text("lbID") = "S0000009C")
                                                                End Sub)
            ' Exactly one message: the failure to save is reported once, and nothing else is said.
            Assert.Single(lstMessages)
            Assert.StartsWith("Measurement not saved to Full.xls", lstMessages(0))
        Finally
            File.Move(strFull & ".away", strFull)
        End Try
    End Sub

    ' Auto Scan tries the machine's serial ports, where the three cables are linked as ttyUSB3-5.
    <Fact()> _
    Public Sub AutoScanFindsAndOpensTheDevices()
        For intPort As Integer = 3 To 5
            ' Each /dev/ttyUSBn is linked to the target of COMn in the working directory, so the
            ' scan finds the same devices under the machine's port names.
            Diagnostics.Process.Start("bash", "-c ""ln -sf $(readlink -f COM" & intPort & ") /dev/ttyUSB" & intPort & """").WaitForExit()
        Next
        Try
            ' An empty list means the scan ran without showing any message.
            Assert.Empty(Answering(frm, "bnAutoScan_Click"))
            Assert.Equal("v/ttyUSB3", CType(GetMember(frm, "tbPRTPort"), TextBox).Text)
            Assert.Equal("v/ttyUSB4", CType(GetMember(frm, "tbBPPort"), TextBox).Text)
            Assert.Equal("v/ttyUSB5", CType(GetMember(frm, "tbBMIPort"), TextBox).Text)
            For Each strDevice As String In New String() {"PRT", "BP", "BMI"}
                Assert.True(CType(GetMember(frm, "sp" & strDevice), IO.Ports.SerialPort).IsOpen, strDevice)
            Next
        Finally
            For intPort As Integer = 3 To 5
                ' The links are removed even if an assertion fails, so no later run sees stale
                ' ports.
                File.Delete("/dev/ttyUSB" & intPort)
            Next
        End Try
    End Sub

End Class

Public Class DeviceCheckTests

    ' Save checks each device on its port; a port that can't be opened gives the code's message.
    <Fact()> _
    Public Sub SaveWithPortsWithoutDevicesSaysNotFound()
        ' A fresh form that is never shown, kept apart from the shared station form and its
        ' devices.
        Dim frm As New fmMarigold()
        CType(GetMember(frm, "tbPRTPort"), TextBox).Text = "7"
        CType(GetMember(frm, "tbBPPort"), TextBox).Text = "8"
        CType(GetMember(frm, "tbBMIPort"), TextBox).Text = "9"
        Dim lstMessages As List(Of String) = Answering(frm, "bnSave_Click")
        Assert.Contains("Printer not found at COM7", lstMessages)
        Assert.Contains("BP not found at COM8", lstMessages)
        Assert.Contains("B1000-M not found at COM9", lstMessages)
        Assert.False(GetMember(frm, "PRTReady"))
        ' An empty box is port 0, which is not there either.
        CType(GetMember(frm, "tbBMIPort"), TextBox).Text = ""
        ' The same Save, run again with the box emptied, now names COM0.
        Assert.Contains("B1000-M not found at COM0", Answering(frm, "bnSave_Click"))
    End Sub

    ' A port that opens but where nothing answers leaves the device not ready, even after a
    ' device was found before.
    <Fact()> _
    Public Sub VerifyWithNoAnswerLeavesTheDeviceNotReady()
        Cable(6)
        Dim frm As New fmMarigold()
        For Each strDevice As String In New String() {"BMI", "BP", "PRT"}
            ' Each Found flag is set first, so the checks below have to clear readiness that a
            ' past finding would otherwise carry.
            SetMember(frm, "bln" & strDevice & "Found", True)
        Next
        CallMember(frm, "VerifyBP", 6)
        CallMember(frm, "VerifyPRT", 6)
        CallMember(frm, "VerifyBMI", 6)
        Assert.False(GetMember(frm, "BPReady"))
        Assert.False(GetMember(frm, "PRTReady"))
        Assert.False(GetMember(frm, "BMIReady"))
    End Sub

    <Fact()> _
    Public Sub GetCatTakesTheFirstBandBothValuesFitUnder()
        Dim frm As New fmMarigold()
        Assert.Equal("Normal", CallMember(frm, "GetCat", 119, 79))
        ' Each case moves one value onto a band's bound: 120/79 is not under both 120 and 80, so
        ' it falls to the next band.
        Assert.Equal("Pre-Hypertension", CallMember(frm, "GetCat", 120, 79))
        Assert.Equal("Pre-Hypertension", CallMember(frm, "GetCat", 119, 80))
        Assert.Equal("Stage 1 Hypertension", CallMember(frm, "GetCat", 140, 89))
        Assert.Equal("Stage 1 Hypertension", CallMember(frm, "GetCat", 139, 90))
        Assert.Equal("Stage 2 Hypertension", CallMember(frm, "GetCat", 160, 99))
        Assert.Equal("Stage 2 Hypertension", CallMember(frm, "GetCat", 159, 100))
    End Sub

    ' GetInfo's statuses at the BMI bounds 18.5, 23 and 27.5, and the target to the nearest
    ' healthy weight.
    <Theory()> _
    <InlineData("18.4", "Risk of Nutritional Deficiency", 0.4F)> _
    <InlineData("18.5", "Low Risk", 0.0F)> _
    <InlineData("23.0", "Moderate Risk", 0.0F)> _
    <InlineData("27.5", "High Risk", -18.0F)> _
    Public Sub GetInfoGivesStatusAndTarget(ByVal strBMI As String, ByVal strStatus As String, ByVal sngTarget As Single)
        Dim frm As New fmMarigold()
        ' With height 2.0 m the weight is BMI × 4, so the healthy range is 18.5 × 4 = 74.0 to 23 ×
        ' 4 = 92.0 kg and the targets follow: 73.6 gives +0.4, 110 gives −18.
        Dim strWt As String = (CSng(strBMI) * 2.0F * 2.0F).ToString()
        Dim args() As Object = {Chr(2) & "B1008X1" & vbTab & "1" & vbTab & strWt & vbTab & "2.0" & vbTab & strBMI & Chr(3), "", 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, "", "", 0.0F}
        ' Reflection writes GetInfo's ByRef results back into args, which is how the ID, BMI,
        ' status, range and target are read below.
        CallMember(frm, "GetInfo", args)
        Assert.Equal("X1", args(1))
        Assert.Equal(CSng(strBMI), args(4))
        Assert.Equal(strStatus, args(7))
        Assert.Equal("74.0 kg - 92.0 kg", args(8))
        ' Compared to one decimal place, since the target is a Single built from rounded values.
        Assert.Equal(sngTarget, CSng(args(9)), 1)
    End Sub

    ' A record whose numbers can't be read is an error, not a reading of zeros.
    <Fact()> _
    Public Sub GetInfoRejectsARecordItCannotRead()
        Dim frm As New fmMarigold()
        Dim args() As Object = {Chr(2) & "B1008X1" & vbTab & "1" & vbTab & "?" & vbTab & "1.75" & vbTab & "23.7" & Chr(3), "", 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, "", "", 0.0F}
        ' The exception GetInfo throws reaches the test wrapped by the reflective call, hence
        ' TargetInvocationException.
        Assert.Throws(Of Reflection.TargetInvocationException)(Function() CallMember(frm, "GetInfo", args))
    End Sub

End Class
