Imports System.Threading

Partial Public Class fmMarigold
    Inherits System.Windows.Forms.Form

#Region "BP Values"

    ' A reading from the BP monitor is one record of three-digit values: systolic, diastolic,
    ' pulse, then CR. "125082071" is 125/82 mmHg with pulse 71.
    Private Function GetSystolic(ByVal strBP As String) As Integer
        Return CInt(strBP.Substring(0, 3))
    End Function

    Private Function GetDiastolic(ByVal strBP As String) As Integer
        Return CInt(strBP.Substring(3, 3))
    End Function

    Private Function GetPulse(ByVal strBP As String) As String
        Return CInt(strBP.Substring(6, 3)).ToString
    End Function

    Private Function GetCat(ByVal intS As Integer, ByVal intD As Integer) As String
        If intS < 120 And intD < 80 Then
            Return "Normal"
        ElseIf intS < 140 And intD < 90 Then
            Return "Pre-Hypertension"
        ElseIf intS < 160 And intD < 100 Then
            Return "Stage 1 Hypertension"
        Else
            Return "Stage 2 Hypertension"
        End If
    End Function

#End Region

#Region "Label"

    ' The text of one label, a line for each value.
    Private Function strPrint(ByVal strID As String, ByVal sngHt As Single, ByVal sngWt As Single, ByVal intS As Integer, _
        ByVal intD As Integer, ByVal strPulse As String, ByVal strBPCat As String) As String

        Return "ID: " & strID & vbCrLf & _
            "Ht.: " & sngHt.ToString & " m" & vbCrLf & _
            "Wt.: " & sngWt.ToString & " kg" & vbCrLf & _
            "BP: " & intS.ToString & "/" & intD.ToString & " mmHg" & vbCrLf & _
            "Pulse: " & strPulse & vbCrLf & _
            "Cat.: " & strBPCat

    End Function

    ' tmrClear empties the Measurement tab 3 s after a BMI reading.
    Private Sub TimeOut(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)

        ' The timer runs on a pool thread; an open form's labels are cleared on the form's thread.
        If Me.InvokeRequired And Me.IsHandleCreated Then
            Me.Invoke(New System.Timers.ElapsedEventHandler(AddressOf TimeOut), sender, e)
            Return
        End If
        tmrClear.Stop()
        lbID.Text = String.Empty
        lbWt.Text = String.Empty
        lbHt.Text = String.Empty
        lbBMI.Text = String.Empty
        lbTarget.Text = String.Empty
        lbRange.Text = String.Empty
        lbStatus.Text = String.Empty
        lbBP.Text = String.Empty
        lbPulse.Text = String.Empty
        lbCat.Text = String.Empty

    End Sub

#End Region

#Region "Auto Scan"

    ' Each tries the ports in COMList with its device's probe, as the matching Verify does, and
    ' leaves PortName on the port that answered, the device ready.
    Private Function PRTFound() As Boolean
        For Each strPort As String In COMList
            Try
                blnPRTFound = False
                spPRT.PortName = strPort
                spPRT.Open()
                spPRT.WriteLine(Chr(27) & "@" & Chr(29) & "IB")
                Thread.Sleep(300)
                spPRT.Close()
                If blnPRTFound Then
                    PRTReady = True
                    Return True
                End If
            Catch ex As Exception
            End Try
        Next
        Return False
    End Function

    Private Function BPFound() As Boolean
        For Each strPort As String In COMList
            Try
                blnBPFound = False
                spBP.PortName = strPort
                spBP.Open()
                spBP.WriteLine(Chr(2) & "CPC05;")
                Thread.Sleep(300)
                spBP.WriteLine(Chr(2) & "CPC05;")
                Thread.Sleep(500)
                spBP.WriteLine(Chr(2) & "CPC04:")
                Thread.Sleep(300)
                spBP.Close()
                If blnBPFound Then
                    BPReady = True
                    Return True
                End If
            Catch ex As Exception
            End Try
        Next
        Return False
    End Function

    Private Function BMIFound() As Boolean
        For Each strPort As String In COMList
            Try
                blnBMIFound = False
                spBMI.PortName = strPort
                spBMI.Open()
                spBMI.WriteLine("")
                Thread.Sleep(300)
                spBMI.Close()
                If blnBMIFound Then
                    BMIReady = True
                    Return True
                End If
            Catch ex As Exception
            End Try
        Next
        Return False
    End Function

#End Region

End Class
