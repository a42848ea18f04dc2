' Stand-in for the three serial devices, which are not here: the Epson label printer, the BP
' monitor and the B1000-M BMI machine. Each sits on the far end of a pty pair whose other end
' Marigold opens as its COM port, and follows the protocol of ../shared/HOST.md.
' Usage: Devices <printer end> <BP end> <BMI end>, then on standard input:
'   bp <systolic> <diastolic> <pulse>     e.g. bp 125 82 71
'   bmi <ID> <weight kg> <height m>       e.g. bmi S1234567A 72.5 1.75
'   quit
' Every label the printer receives is printed here.
Imports System.Globalization
Imports System.IO.Ports
Imports System.Threading

Public Module Devices

    Private spPRT, spBP, spBMI As SerialPort
    Private intCount As Integer = 0            ' the BMI machine's own running number

    Public Sub Main(ByVal args() As String)
        spPRT = OpenPort(args(0))
        spBP = OpenPort(args(1))
        spBMI = OpenPort(args(2))
        Dim thrAnswer As New Thread(AddressOf Answer)
        thrAnswer.IsBackground = True
        thrAnswer.Start()
        Console.WriteLine("Devices ready: bp SYS DIA PULSE | bmi ID KG M | quit")

        Dim strLine As String = Console.ReadLine()
        Do While strLine IsNot Nothing AndAlso strLine.Trim <> "quit"
            Dim arrWords() As String = strLine.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Try
                If arrWords.Length = 4 AndAlso arrWords(0) = "bp" Then
                    spBP.Write(CInt(arrWords(1)).ToString("000") & CInt(arrWords(2)).ToString("000") & CInt(arrWords(3)).ToString("000") & vbCr)
                    Console.WriteLine("BP sent")
                ElseIf arrWords.Length = 4 AndAlso arrWords(0) = "bmi" Then
                    Dim dblWt As Double = Double.Parse(arrWords(2), CultureInfo.InvariantCulture)
                    Dim dblHt As Double = Double.Parse(arrWords(3), CultureInfo.InvariantCulture)
                    Dim dblBMI As Double = Math.Round(dblWt / (dblHt * dblHt), 1)
                    intCount += 1
                    spBMI.Write(Chr(2) & "B1008" & arrWords(1) & vbTab & intCount & vbTab & _
                        dblWt.ToString(CultureInfo.InvariantCulture) & vbTab & dblHt.ToString(CultureInfo.InvariantCulture) & vbTab & _
                        dblBMI.ToString("0.0", CultureInfo.InvariantCulture) & Chr(3))
                    Console.WriteLine("BMI sent")
                ElseIf arrWords.Length > 0 Then
                    Console.WriteLine("?")
                End If
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
            strLine = Console.ReadLine()
        Loop
    End Sub

    Private Function OpenPort(ByVal strPath As String) As SerialPort
        Dim sp As New SerialPort(strPath)
        sp.Open()
        Return sp
    End Function

    ' Answers the probes that Marigold sends, each a line, and prints the labels.
    Private Sub Answer()
        Dim strPRT As String = String.Empty
        Dim strBP As String = String.Empty
        Dim strBMI As String = String.Empty
        Do
            Try
                For Each strLine As String In Lines(spPRT, strPRT)
                    If strLine = Chr(27) & "@" & Chr(29) & "IB" Then
                        spPRT.Write("EPSON TM-L90" & vbCr)
                    Else
                        Console.WriteLine("LABEL " & strLine.TrimEnd(vbCr))
                    End If
                Next
                For Each strLine As String In Lines(spBP, strBP)
                    If strLine.EndsWith("CPC05;") Then spBP.Write("PC" & Chr(6))
                Next
                For Each strLine As String In Lines(spBMI, strBMI)
                    If strLine = "" Then spBMI.Write(Chr(2) & Chr(6) & Chr(3))
                Next
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
            Thread.Sleep(20)
        Loop
    End Sub

    ' The whole lines that have come in on a port; the rest stays in the buffer.
    Private Function Lines(ByVal sp As SerialPort, ByRef strBuffer As String) As String()
        If sp.BytesToRead > 0 Then strBuffer &= sp.ReadExisting()
        Dim intEnd As Integer = strBuffer.LastIndexOf(vbLf)
        If intEnd < 0 Then Return New String() {}
        Dim arrLines() As String = strBuffer.Substring(0, intEnd).Split(vbLf)
        strBuffer = strBuffer.Substring(intEnd + 1)
        Return arrLines
    End Function

End Module
