' Stand-in for the part of Windows that Mono lacks: Mono never raises SerialPort.DataReceived.
' Windows raises it on a pool thread whenever bytes wait at an open port; here a background loop
' does that for the serial ports of every form it has seen open. Main then starts Marigold
' through the program's own entry point, from this folder, which holds Marigold and its other
' stand-ins.
' It also gives tab pages the Enter event of Windows (see FixEnter), and forms their one Load.
Imports System.ComponentModel
Imports System.IO.Ports
Imports System.Reflection
Imports System.Threading

Public Module Host

    <STAThread()> _
    Public Sub Main(ByVal args() As String)
        StartDataReceived()
        GetType(Marigold.fmMarigold).Assembly.EntryPoint.Invoke(Nothing, New Object() {args})
    End Sub

    Public Sub StartDataReceived()
        Dim thrLoop As New Thread(AddressOf RaiseDataReceived)
        thrLoop.IsBackground = True
        thrLoop.Start()
    End Sub

    Private Sub RaiseDataReceived()
        Dim miRaise As MethodInfo = GetType(SerialPort).GetMethod("OnDataReceived", BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Type() {GetType(SerialDataReceivedEventArgs)}, Nothing)
        Dim objArgs() As Object = {Activator.CreateInstance(GetType(SerialDataReceivedEventArgs), BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Object() {SerialData.Chars}, Nothing)}
        Dim lstSeen As New List(Of Form)
        Do
            Try
                For Each frm As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    If Not lstSeen.Contains(frm) Then
                        lstSeen.Add(frm)
                        frm.BeginInvoke(New Action(Of Control)(AddressOf FixEnter), frm)
                        frm.BeginInvoke(New Action(Of Form)(AddressOf LoadOnce), frm)
                    End If
                Next
                ' Every form seen, since Mono leaves a form out of OpenForms once it is hidden or
                ' its ShowInTaskbar changes; its ports still raise the event on Windows.
                For Each frm As Form In lstSeen.ToArray()
                    For Each fi As FieldInfo In frm.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                        If fi.FieldType Is GetType(SerialPort) Then
                            Dim sp As SerialPort = fi.GetValue(frm)
                            If sp IsNot Nothing AndAlso sp.IsOpen AndAlso sp.BytesToRead > 0 Then miRaise.Invoke(sp, objArgs)
                        End If
                    Next
                Next
            Catch ex As Exception
            End Try
            Thread.Sleep(20)
        Loop
    End Sub

    ' Mono raises a tab page's Enter again each time focus moves between two controls on it;
    ' Windows raises it only when focus comes from outside the page. Each page's Enter handlers
    ' are passed on only then.
    Private Sub FixEnter(ByVal ctl As Control)
        For Each ctlChild As Control In ctl.Controls
            FixEnter(ctlChild)
        Next
        If Not TypeOf ctl Is TabPage Then Return
        Dim objKey As Object = GetType(Control).GetField("EnterEvent", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Dim ehl As EventHandlerList = GetType(Component).GetProperty("Events", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(ctl, Nothing)
        Dim ehEnter As EventHandler = ehl(objKey)
        If ehEnter Is Nothing Then Return
        RemoveHandler ctl.Enter, ehEnter
        Dim page As New PageFocus(ehEnter)
        AddHandler ctl.Enter, AddressOf page.OnEnter
        AddHandler ctl.Leave, AddressOf page.OnLeave
    End Sub

    ' Mono raises a form's Load again when its window is made anew, as Hide and Restore do by
    ' changing ShowInTaskbar; Windows raises it once. A form is seen here after its Load, so its
    ' Load handlers are taken off.
    Private Sub LoadOnce(ByVal frm As Form)
        Dim objKey As Object = GetType(Form).GetField("LoadEvent", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Dim ehl As EventHandlerList = GetType(Component).GetProperty("Events", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm, Nothing)
        ehl.RemoveHandler(objKey, ehl(objKey))
    End Sub

    Private Class PageFocus
        Private ehEnter As EventHandler
        Private blnInside As Boolean = False

        Public Sub New(ByVal eh As EventHandler)
            ehEnter = eh
        End Sub

        Public Sub OnEnter(ByVal sender As Object, ByVal e As EventArgs)
            If Not blnInside Then ehEnter(sender, e)
            blnInside = True
        End Sub

        Public Sub OnLeave(ByVal sender As Object, ByVal e As EventArgs)
            blnInside = False
        End Sub
    End Class

End Module
