Imports Marigold

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    ' The start: the main form as the application framework makes it, with no ports saved.
    <Fact()> _
    Public Sub MainFormLoadsWithUnsetPorts()
        Global.Marigold.My.MySettings.Default.BMI = 0
        Global.Marigold.My.MySettings.Default.BP = 0
        Global.Marigold.My.MySettings.Default.PRT = 0
        Dim frm As fmMarigold = Global.Marigold.My.MyProject.Forms.fmMarigold
        frm.Show()
        Dim tabCtrl As TabControl = frm.Controls(0)
        Assert.Equal(New String() {"Measurement", "Configuration", "Reports"}, tabCtrl.TabPages.Cast(Of TabPage).Select(Function(tp) tp.Text).ToArray())
        frm.Close()
    End Sub

    ' Hide puts the window in the tray; the tray menu's Restore brings it back.
    <Fact()> _
    Public Sub HideThenRestoreFromTheTrayMenu()
        Global.Marigold.My.MySettings.Default.PRT = 0      ' an unset port: the load checks no device
        Dim frm As New fmMarigold()
        frm.Show()
        Dim ico As NotifyIcon = GetMember(frm, "icoMarigold")
        CallMember(frm, "bnHide_Click", frm, EventArgs.Empty)
        Assert.Equal({False, True}, {frm.Visible, ico.Visible})
        CType(GetMember(frm, "mnuRestore"), MenuItem).PerformClick()
        Assert.Equal({True, False, True}, {frm.Visible, ico.Visible, frm.ShowInTaskbar})
        frm.Close()
    End Sub

End Class
