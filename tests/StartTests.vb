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

End Class
