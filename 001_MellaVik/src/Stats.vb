' Tallies game events that arrive as pipe-delimited text records into three sets of counters:
' overall totals, one entry per map and one per weapon index. AddStat parses each record, and a
' MAP record selects which map entry later records update. A SOT record credits its shots to the
' weapon of the most recent DTH or DMG record. CreateStats copies the overall totals into the
' labels of a single reused form, draws a body outline through DrawHitBoxes and shows the form
' modally.
Imports System.Drawing
Imports System.ComponentModel.Design
Imports System.Drawing.Drawing2D

Public Class Stats
    ''' <summary>
    ''' Created once with this object, so every CreateStats call fills and shows the same form
    ''' instance.
    ''' </summary>
    Dim WithEvents frmStats As frmStats = New frmStats

    ''' <summary>
    ''' The ordinal position of each member must match the weapon number carried in the records.
    ''' </summary>
    Private Enum WeaponTypes
        wtSelf
        wt30cal
        wtAmerKnife
        wtBar
        wtBazooka
        wtc96
        wtColt
        wtFragGer
        wtFragUS
        wtGarand
        wtk98
        wtk98s
        wtM1Carbine
        wtMg42
        wtMp40
        wtMp44
        wtp38
        wtPschreck
        wtSpade
        wtSpring
        wtThompson
        wtCount
    End Enum

    Private Enum StatTypes
        stKILL
        stFLAG
        stTEAM
        stMAP
    End Enum

    ''' <summary>
    ''' The order matches the second index of statHits, and CreateStats reads 0 as head through 3 as
    ''' legs.
    ''' </summary>
    Private Enum HitBoxTypes
        hbHead
        hbChest
        hbArms
        hbLegs
    End Enum

    Private Class Statistics
        Public Name As String
        Public statKills As Long
        Public statDeaths As Long
        Public statTeamKills As Long
        Public statSuicides As Long
        Public statShots As Long
        ''' <summary>
        ''' Holds 2 by 4 counters: first index 0 counts hits dealt as attacker and 1 counts hits
        ''' taken as victim, and the second index is the hit box.
        ''' </summary>
        Public statHits(1, 3) As Long
        Public statFlags As Long
        Public statDefends As Long
        Public statDamage As Long
    End Class

    Private GenStats As Statistics = New Statistics()

    ''' <summary>
    ''' VB bounds are upper bounds, so this holds indices 0 through wtCount, one more entry than the
    ''' weapons listed.
    ''' </summary>
    Private WeaponStats(WeaponTypes.wtCount) As Statistics
    ''' <summary>
    ''' Starts with one unnamed entry, which collects every event seen before the first MAP record.
    ''' </summary>
    Private MapStats(0) As Statistics
    Private CurrentMap As Integer
    ''' <summary>
    ''' Starts as wtSelf (0), so shots reported before any DTH or DMG record go to that entry.
    ''' </summary>
    Private CurrentWeapon As WeaponTypes


    Sub New()
        Dim i As Integer

        MapStats(0) = New Statistics()

        For i = 0 To WeaponStats.GetUpperBound(0)
            WeaponStats(i) = New Statistics()
        Next
    End Sub

    ''' <summary>
    ''' Example: "dmg|att|5|30|0" names weapon 5 (wtc96), 30 damage and hit box 0, so it adds one
    ''' head hit and 30 damage to the overall, current map and weapon 5 tallies.
    ''' </summary>
    Public Sub AddStat(ByVal data As String)

        Try
            Dim Params() As String = Split(data, "|")
            Dim found As Integer
            Dim i As Integer

            Select Case Params(0).ToUpper

                Case "DTH"
                    If Params(1).ToUpper = "ATT" Then
                        GenStats.statKills += 1
                        MapStats(CurrentMap).statKills += 1
                        ' The text field is converted to an array index, so a non-numeric or
                        ' out-of-range weapon raises an error that the Catch below handles.
                        WeaponStats(Params(2)).statKills += 1

                    ElseIf Params(1).ToUpper = "VIC" Then
                        GenStats.statDeaths += 1
                        MapStats(CurrentMap).statDeaths += 1
                        WeaponStats(Params(2)).statDeaths += 1
                    End If
                    CurrentWeapon = CInt(Params(2))

                Case "DMG"
                    If Params(1).ToUpper = "ATT" Then
                        GenStats.statHits(0, Params(4)) += 1
                        MapStats(CurrentMap).statHits(0, Params(4)) += 1
                        WeaponStats(Params(2)).statHits(0, Params(4)) += 1
                        GenStats.statDamage += CInt(Params(3))
                        MapStats(CurrentMap).statDamage += CInt(Params(3))
                        WeaponStats(Params(2)).statDamage += CInt(Params(3))

                    ElseIf Params(1).ToUpper = "VIC" Then
                        GenStats.statHits(1, Params(4)) += 1
                        MapStats(CurrentMap).statHits(1, Params(4)) += 1
                        WeaponStats(Params(2)).statHits(1, Params(4)) += 1
                    End If
                    CurrentWeapon = CInt(Params(2))

                Case "FLG"
                    If Params(1).ToUpper = "CAP" Then
                        GenStats.statFlags += 1
                        MapStats(CurrentMap).statFlags += 1
                    ElseIf Params(1).ToUpper = "BLK" Then
                        GenStats.statDefends += 1
                        MapStats(CurrentMap).statDefends += 1
                    End If

                ' Finds an existing entry by exact name or appends one. With entries 0 (unnamed)
                ' and 1, a new name becomes index 2 and the current map.
                Case "MAP"
                    found = -1
                    For i = 0 To MapStats.GetUpperBound(0)
                        If MapStats(i).Name = Params(1) Then
                            found = i
                            Exit For
                        End If
                    Next i
                    If found = -1 Then
                        ReDim Preserve MapStats(MapStats.GetUpperBound(0) + 1)
                        MapStats(MapStats.GetUpperBound(0)) = New Statistics()
                        MapStats(MapStats.GetUpperBound(0)).Name = Params(1)
                        found = MapStats.GetUpperBound(0)
                    End If
                    CurrentMap = found

                Case "SOT"
                    GenStats.statShots += CInt(Params(1))
                    MapStats(CurrentMap).statShots += CInt(Params(1))
                    WeaponStats(CurrentWeapon).statShots += CInt(Params(1))

            End Select
        Catch
            ' Any failure skips the rest of the record, but counters already incremented earlier
            ' in that same record stay changed.
            ConsolePrint("Error processing a game statistic!")
        End Try
    End Sub

    Sub CreateStats()
        Try
            frmStats.lblKills.Text = GenStats.statKills.ToString
            frmStats.lblDeaths.Text = GenStats.statDeaths.ToString
            frmStats.lblCaps.Text = GenStats.statFlags.ToString
            frmStats.lblDefended.Text = GenStats.statDefends.ToString
            ' Kills over deaths as a percentage; for example, 6 kills and 4 deaths show "150%".
            frmStats.lblKPD.Text = ((GenStats.statKills / GenStats.statDeaths) * 100).ToString & "%"
            frmStats.lblSuicides.Text = GenStats.statSuicides
            frmStats.lblTKs.Text = GenStats.statTeamKills
            ' Hits dealt over all four boxes divided by shots fired; for example, 3 hits from 12
            ' shots show "25%".
            frmStats.lblAccuracy.Text = (((GenStats.statHits(0, 0) + GenStats.statHits(0, 1) + GenStats.statHits(0, 2) + GenStats.statHits(0, 3)) / GenStats.statShots) * 100).ToString & "%"
            frmStats.lblHead.Text = GenStats.statHits(0, 0).ToString
            frmStats.lblChest.Text = GenStats.statHits(0, 1).ToString
            frmStats.lblArms.Text = GenStats.statHits(0, 2).ToString
            frmStats.lblLegs.Text = GenStats.statHits(0, 3).ToString

            DrawHitBoxes(0, 0, 0, 0)

            ' Blocks until the user closes the dialog.
            frmStats.ShowDialog()
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Uses fixed pixel coordinates that reach x 170 and y 225, so a smaller picture box clips the
    ''' outline.
    ''' </summary>
    Sub DrawHitBoxes(ByVal headper As Integer, ByVal chestper As Integer, ByVal armper As Integer, ByVal legper As Integer)

        Dim g As Graphics
        Dim p As Pen

        Dim bitmp As New Bitmap(frmStats.picBody.Width, frmStats.picBody.Height)

        g = Graphics.FromImage(bitmp)
        p = New Pen(Color.Black)

        ' The new bitmap starts transparent, so it is painted white before the outline is drawn.
        g.FillRectangle(Brushes.White, 0, 0, frmStats.picBody.Width, frmStats.picBody.Height)

        g.SmoothingMode = SmoothingMode.AntiAlias

        ' Head
        g.DrawRectangle(p, 80, 10, 50, 50)

        ' Body
        g.DrawRectangle(p, 65, 60, 80, 90)

        ' Arms
        g.DrawRectangle(p, 40, 70, 20, 70)
        g.DrawRectangle(p, 150, 70, 20, 70)

        ' Legs
        g.DrawRectangle(p, 75, 155, 20, 70)
        g.DrawRectangle(p, 115, 155, 20, 70)

        ' The bitmap stays in use by the picture box; the one it replaces, the Pen and the Graphics
        ' are disposed.
        Dim oldBody As Image = frmStats.picBody.Image
        frmStats.picBody.Image = bitmp
        ' The old image is disposed only after the swap, so the picture box never holds a disposed
        ' image.
        If oldBody IsNot Nothing Then oldBody.Dispose()

        p.Dispose()
        g.Dispose()

    End Sub

End Class
