Imports MellaVik

Public Class StatsTests
    <Fact>
    Public Sub DialogShowsTheCountedFiguresAndCloses()
        Dim stats As New Stats
        For Each line As String In {"MAP|bel_harbor", "DTH|ATT|3", "DTH|ATT|5", "DTH|VIC|3",
                                    "DMG|ATT|3|40|0", "DMG|ATT|3|20|1", "DMG|VIC|5|30|2", "SOT|8",
                                    "FLG|CAP", "FLG|BLK", "SOT|eight"}
            ' The expected figures come from these lines: two DTH|ATT lines make 2 kills and the
            ' DTH|VIC line makes 1 death, so the ratio is 200%; two DMG|ATT hits out of SOT|8
            ' shots give 25%, and "SOT|eight" leaves the shot count at 8.
            stats.AddStat(line)
        Next

        Dim shown As String() = Nothing
        WithDialog(AddressOf stats.CreateStats, Function(f) TypeOf f Is frmStats,
                   Sub(f)
                       Dim dialog As frmStats = f
                       shown = {dialog.lblKills.Text, dialog.lblDeaths.Text, dialog.lblKPD.Text, dialog.lblAccuracy.Text,
                                dialog.lblCaps.Text, dialog.lblDefended.Text, dialog.lblHead.Text, dialog.lblChest.Text, dialog.lblArms.Text}
                       Dim closed As Boolean
                       AddHandler dialog.FormClosing, Sub() closed = True
                       ' cmdClose is expected to close the dialog, which the FormClosing handler
                       ' records.
                       dialog.cmdClose.PerformClick()
                       Assert.True(closed)
                   End Sub)
        ' The last DMG field selects the body part for the player's own hits: 0 adds to head and 1
        ' to chest, while the DMG|VIC line with 2 leaves arms at 0. FLG|CAP and FLG|BLK each add 1
        ' to captures and to defended.
        Assert.Equal({"2", "1", "200%", "25%", "1", "1", "1", "1", "0"}, shown)
    End Sub
End Class
