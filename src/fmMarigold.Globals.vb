Imports System.IO.Ports
Imports System.Threading

Partial Public Class fmMarigold
    Inherits System.Windows.Forms.Form

#Region " Global variables "

    '============== Global Variables & Parameters For Specific Instrument ==============
    '-- Clock
    Public Shared tmrClear As New System.Timers.Timer

#End Region

End Class
