' Test helpers: the form's private members, the serial cables and the device stand-in of the
' station, and the dialogs (InputBox, MsgBox) that a user would answer.
Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Threading

Public Module Station

    Private lstProcesses As New List(Of Process)
    Private prcDevices As Process
    Public DeviceOutput As New List(Of String)

    Public Function GetMember(ByVal obj As Object, ByVal strName As String) As Object
        Dim fi As FieldInfo = obj.GetType().GetField(strName, BindingFlags.Instance Or BindingFlags.NonPublic)
        If fi IsNot Nothing Then Return fi.GetValue(obj)
        Return obj.GetType().GetProperty(strName, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(obj, Nothing)
    End Function

    Public Sub SetMember(ByVal obj As Object, ByVal strName As String, ByVal objValue As Object)
        obj.GetType().GetField(strName, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(obj, objValue)
    End Sub

    Public Function CallMember(ByVal obj As Object, ByVal strName As String, ByVal ParamArray args() As Object) As Object
        Return obj.GetType().GetMethod(strName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(obj, args)
    End Function

    ' Makes the pty pair COMn (in the working folder) - devices/COMn.
    Public Sub Cable(ByVal intPort As Integer)
        Directory.CreateDirectory("devices")
        File.Delete("COM" & intPort)
        File.Delete("devices/COM" & intPort)
        lstProcesses.Add(Process.Start("socat", "pty,raw,echo=0,link=COM" & intPort & " pty,raw,echo=0,link=devices/COM" & intPort))
        Do Until File.Exists("COM" & intPort) And File.Exists("devices/COM" & intPort)
            Thread.Sleep(50)
        Loop
    End Sub

    ' Cables COM3-5 with the device stand-in on their far ends, and the host's DataReceived loop.
    Public Sub StartStation()
        If prcDevices IsNot Nothing Then Return
        Cable(3)
        Cable(4)
        Cable(5)
        Dim psi As New ProcessStartInfo("mono", "Devices.exe devices/COM3 devices/COM4 devices/COM5")
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardOutput = True
        prcDevices = Process.Start(psi)
        lstProcesses.Add(prcDevices)
        AddHandler prcDevices.OutputDataReceived, AddressOf DeviceLine
        prcDevices.BeginOutputReadLine()
        AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf StopStation
        WaitFor(DeviceOutput, "Devices ready")
        Host.Host.StartDataReceived()
    End Sub

    Private Sub DeviceLine(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
        SyncLock DeviceOutput
            If e.Data IsNot Nothing Then DeviceOutput.Add(e.Data)
        End SyncLock
    End Sub

    Private Sub StopStation(ByVal sender As Object, ByVal e As EventArgs)
        For Each prc As Process In lstProcesses
            If Not prc.HasExited Then prc.Kill()
        Next
    End Sub

    Public Sub Device(ByVal strCommand As String)
        prcDevices.StandardInput.WriteLine(strCommand)
    End Sub

    ' Waits up to 10 s for a line that starts with strStart. Waiting, the test's thread runs the
    ' form's messages, as the program's message loop does.
    Public Sub WaitFor(ByVal lstLines As List(Of String), ByVal strStart As String)
        For intTry As Integer = 1 To 200
            SyncLock lstLines
                If lstLines.Any(Function(s) s.StartsWith(strStart)) Then Return
            End SyncLock
            Application.DoEvents()
            Thread.Sleep(50)
        Next
        Throw New TimeoutException(strStart)
    End Sub

    Public Sub WaitUntil(ByVal fnCheck As Func(Of Boolean))
        For intTry As Integer = 1 To 200
            If fnCheck() Then Return
            Application.DoEvents()
            Thread.Sleep(50)
        Next
    End Sub

    ' Runs a click handler of the form as a user would meet it: each InputBox gets strInput and
    ' OK, each message box is read and closed. Gives the texts of the message boxes.
    Public Function Answering(ByVal frm As Form, ByVal strHandler As String, Optional ByVal strInput As String = "") As List(Of String)
        Return Answering(frm, Sub() CallMember(frm, strHandler, frm, EventArgs.Empty), strInput)
    End Function

    ' The same for any action of the user's.
    Public Function Answering(ByVal frm As Form, ByVal actUser As Action, Optional ByVal strInput As String = "") As List(Of String)
        Dim answerer As New DialogAnswerer(frm, strInput)
        Dim thrAnswer As New Thread(AddressOf answerer.Run)
        thrAnswer.IsBackground = True
        thrAnswer.Start()
        actUser()
        answerer.blnDone = True
        thrAnswer.Join()
        Return answerer.lstMessages
    End Function

    Private Class DialogAnswerer
        Public lstMessages As New List(Of String)
        Public blnDone As Boolean = False
        Private lstBefore As New List(Of Form)       ' forms already open: not dialogs of this action
        Private strInput As String

        Public Sub New(ByVal frm As Form, ByVal strAnswer As String)
            lstBefore.Add(frm)
            lstBefore.AddRange(Application.OpenForms.Cast(Of Form))
            strInput = strAnswer
        End Sub

        Public Sub Run()
            Do Until blnDone
                Try
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToArray()
                        If Not lstBefore.Contains(frm) AndAlso frm.Visible AndAlso frm.IsHandleCreated Then frm.Invoke(New Action(Of Form)(AddressOf Answer), frm)
                    Next
                Catch ex As Exception
                End Try
                Thread.Sleep(100)
            Loop
        End Sub

        Private Sub Answer(ByVal frm As Form)
            If Not frm.Visible Then Return
            Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            If fi IsNot Nothing Then
                lstMessages.Add(fi.GetValue(frm))
                frm.Close()
            Else
                frm.Controls.OfType(Of TextBox).First().Text = strInput
                frm.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
            End If
        End Sub
    End Class

End Module
