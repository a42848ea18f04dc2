<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fmMarigold
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tabCtrl As System.Windows.Forms.TabControl
    Friend WithEvents tabMeasurement As System.Windows.Forms.TabPage
    Friend WithEvents lbStatus As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbTarget As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbRange As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents bnQuit As System.Windows.Forms.Button
    Friend WithEvents bnHide As System.Windows.Forms.Button
    Friend WithEvents lbID As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pbBMIDisconnect As System.Windows.Forms.PictureBox
    Friend WithEvents pbBMIConnect As System.Windows.Forms.PictureBox
    Friend WithEvents lbBMI As System.Windows.Forms.Label
    Friend WithEvents lbHt As System.Windows.Forms.Label
    Friend WithEvents lbWt As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tabConfig As System.Windows.Forms.TabPage
    Friend WithEvents tbOrganisation As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bnCancel As System.Windows.Forms.Button
    Friend WithEvents bnSave As System.Windows.Forms.Button
    Friend WithEvents tbBMIPort As System.Windows.Forms.TextBox
    Friend WithEvents lb1 As System.Windows.Forms.Label
    Friend WithEvents tabReport As System.Windows.Forms.TabPage
    Friend WithEvents bnDept As System.Windows.Forms.Button
    Friend WithEvents pbReport As System.Windows.Forms.ProgressBar
    Friend WithEvents bnFull As System.Windows.Forms.Button
    Friend WithEvents bnIndividual As System.Windows.Forms.Button
    Friend WithEvents tbBPPort As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    ''' <summary>
    ''' If DataReceived is handled, it fires on a thread-pool thread rather than the UI thread, so
    ''' labels must be updated through Invoke. The same applies to spBP and spPRT.
    ''' </summary>
    Friend WithEvents spBMI As System.IO.Ports.SerialPort
    ''' <summary>
    ''' If this icon is not hidden or disposed on exit, it can linger in the tray until the pointer
    ''' passes over it.
    ''' </summary>
    Friend WithEvents icoMarigold As System.Windows.Forms.NotifyIcon
    Friend WithEvents lbCat As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents lbPulse As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lbBP As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents pbPRTDisconnect As System.Windows.Forms.PictureBox
    Friend WithEvents pbPRTConnect As System.Windows.Forms.PictureBox
    Friend WithEvents pbBPDisconnect As System.Windows.Forms.PictureBox
    Friend WithEvents pbBPConnect As System.Windows.Forms.PictureBox
    Friend WithEvents spBP As System.IO.Ports.SerialPort
    Friend WithEvents spPRT As System.IO.Ports.SerialPort
    Friend WithEvents bnAutoScan As System.Windows.Forms.Button
    Friend WithEvents tbPRTPort As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tt As System.Windows.Forms.ToolTip

    Dim COMList As New ArrayList          ' temp for available COM list
    Dim FlgPrt As Boolean = False            ' Flag for monitoring Printer
    Dim FlgBP As Boolean = False            ' Flag for monitoring BP MOnitor
    Dim FlgBMI As Boolean = False           ' Flag for monitoring BMI Machine
    ''' <summary>
    ''' Unlike the flags above, these have no initializer but still start False.
    ''' </summary>
    Dim BMIReady As Boolean               ' Flag whether BMI Machine is connected
    Dim BPReady As Boolean                ' Flag whether BP Monitor is connected
    Dim PRTReady As Boolean               ' Flag whether Label Printer is connected
    Dim blnBMIFound As Boolean            ' Flag whether BMI Machine is found during AUTO SCAN
    Dim blnBPFound As Boolean             ' Flag whether BP Machine is found during AUTO SCAN
    Dim blnPRTFound As Boolean            ' Flag whether PRT Machine is found during AUTO SCAN
    ''' <summary>
    ''' These buffers persist between reads, so leftover text carries into the next read unless it
    ''' is cleared.
    ''' </summary>
    Dim strBMI As String = String.Empty   ' Buffer for incoming data from BMI Machine
    Dim strPRT As String = String.Empty   ' Buffer for incoming data from PRT Printer
    Dim strBP As String = String.Empty    ' Buffer for incoming data from BP Monitor
    Dim strRecord As String               ' Temp string to build up the record into from various parameters
    ''' <summary>
    ''' In VB.NET both names are declared as Integer by this one clause.
    ''' </summary>
    Dim intS, intD As Integer             ' value for Systolic and Diastolic values of BP in integer
    Dim strPulse As String                ' value for Pulse in string
    Dim strBPCat As String                ' value for BP catagory
    ''' <summary>
    ''' Member calls on an Object variable are late-bound and compile only with Option Strict Off.
    ''' Errors in them surface at run time.
    ''' </summary>
    Dim objXls As Object                  ' Excel Application object
    Dim mnu As ContextMenu                ' context menu for icon in system tray
    ''' <summary>
    ''' WithEvents lets Click handlers attach through Handles clauses. Assigning a new MenuItem to
    ''' the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents mnuExit As MenuItem                             ' Menu item for the context menu
    Friend WithEvents mnuRestore As MenuItem                          ' Menu item for the context menu

    ''' <summary>
    ''' Every control field is Nothing until InitializeComponent runs, so no control may be touched
    ''' before this call. Field initializers such as COMList and the empty buffers run earlier.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is disposed even if disposing the components
        ' throws.
        Try
            ' Components are only released on an explicit Dispose call. The field stays Nothing
            ' when no component was added to the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
