Imports System.IO
Imports Planner.Module2

''' <summary>CALCULATE (job 3) through btnCalc, then the rules that the calculation rests on.</summary>
Public Class CalcTests

    ''' <summary>
    ''' Checks the planner's capacity calculation by driving Form1 as a user would, then the table
    ''' readers and the tipping balance that the calculation draws on. EnterExampleLift puts one
    ''' fixed rail lift on the form, and Calculate clears the dialog record and clicks CALCULATE;
    ''' each test then alters one input and compares the capacity read back from lblRat. Results are
    ''' also read from Module2's shared globals, which hold only the last calculation, so each is
    ''' checked right after the click that sets it. WithFiles points strDir at a temporary folder
    ''' holding the given files for one action, then restores it.
    ''' </summary>
    Private Shared Sub EnterExampleLift(frm As Form1)
        frm.btnRailUse.Checked = True : frm.chkAxleLock.Checked = False : frm.btnBP.Checked = True
        frm.txtCant.Text = "150" : frm.btnCantDn.Checked = True
        frm.btnBrit.Checked = True : frm.txtGrad.Text = "25" : frm.btnGradDn.Checked = True
        frm.txtSlewMin.Text = "135" : frm.txtSlewMax.Text = "225"
        frm.txtMaxLiftRadius.Text = "6.0" : frm.txtHeightMin.Text = "3.0" : frm.txtHeightMax.Text = "3.0"
        frm.txtPickLoad.Text = "4.0" : frm.txtAttachLoad.Text = "0.5"
        frm.chkSlow.Checked = True
    End Sub

    ''' <summary>
    ''' Clearing Seen first lets callers use Assert.Single on the dialogs of this one click alone.
    ''' Val takes the leading number of the label's text and gives 0 when there is none.
    ''' </summary>
    Private Shared Function Calculate(frm As Form1, answerer As DialogAnswerer) As Double
        answerer.Seen.Clear()
        frm.btnCalc.PerformClick()
        Return Val(frm.lblRat.Text)
    End Function

    <Fact>
    Public Sub CalculateShowsCapacityArcsAndReport()
        Using answerer As New DialogAnswerer, frm = StartPlanner(answerer)
            EnterExampleLift(frm)
            Dim capacity = Calculate(frm, answerer)
            ' The example lift is 4.0 t picked plus a 0.5 t attachment, so a capacity in this
            ' range passes and the label turns green.
            Assert.InRange(capacity, 4.5, 6.0)
            Assert.Equal(Color.LimeGreen, frm.lblLiftOk.BackColor)
            ' The label shows load over capacity in two digits: at a capacity of 5.0 t, 4500 /
            ' 5000 × 100 = 90, shown as 90%.
            Assert.Equal(Format(4500 / (capacity * 1000) * 100, "00") & "%", frm.lblLiftOk.Text)
            Assert.StartsWith("   from ", frm.lblArc1.Text)
            Assert.Contains("Safe arc", frm.lblArcTop.Text & frm.lblArcBot.Text)
            ' Exactly one dialog follows the click, and it names the same capacity as lblRat.
            Assert.Contains("Min available capacity in lift range " & frm.lblRat.Text & " t", Assert.Single(answerer.Seen))
            Assert.Contains(" Rated Min. Capacity " & frm.lblRat.Text & " t", txtResult1)
            Assert.Contains(" Hook Point BP", txtResult1)
            Assert.Contains(frm.lblArc1.Text, txtResult1)
            ' CopyFromScreen reads what is on the screen, so the box is repainted first and the
            ' form must be shown and uncovered.
            frm.picResult.Refresh()
            Dim shot As New Bitmap(frm.picResult.Width, frm.picResult.Height)
            Graphics.FromImage(shot).CopyFromScreen(frm.picResult.PointToScreen(Point.Empty), Point.Empty, shot.Size)
            Assert.Equal({Color.Pink.ToArgb(), Color.LimeGreen.ToArgb()}, {shot.GetPixel(267, 187).ToArgb(), shot.GetPixel(167, 87).ToArgb()})

            frm.txtMaxLiftRadius.Text = "7.5"
            Assert.InRange(Calculate(frm, answerer), 0.1, capacity - 0.1)
            ' 9.5 t in all is above the 6.0 t that the capacity at this radius was held to, so the
            ' label turns red and shows two minus signs (U+2212, not hyphens).
            frm.txtMaxLiftRadius.Text = "6.0" : frm.txtPickLoad.Text = "9.0"
            Calculate(frm, answerer)
            Assert.Equal("−−%", frm.lblLiftOk.Text)
            Assert.Equal(Color.Red, frm.lblLiftOk.BackColor)
            frm.txtMaxLiftRadius.Text = "12"
            Calculate(frm, answerer)
            Assert.Contains("No result, apparently out of reach or hydraulically limited", Assert.Single(answerer.Seen))
        End Using
    End Sub

    <Fact>
    Public Sub HookLandsOnTheTargetOnRailAndOnStabilisers()
        Using answerer As New DialogAnswerer, frm = StartPlanner(answerer)
            EnterExampleLift(frm)
            Calculate(frm, answerer)
            ' Hook radius and height are in millimetres, so the entered 6.0 m and 3.0 m must be
            ' met within 10 mm.
            Assert.InRange(dblRadiusHook, 5990, 6010)
            Assert.InRange(dblHeightHook, 2990, 3010)
            ' The boom tip carries the hook, as the pulley sits at the tip on this machine.
            Assert.InRange(dblHeight, 2990, 3010)
            frm.btnRoadUse.Checked = True
            frm.chkStabiliser.Checked = True
            Dim onStabilisers = Calculate(frm, answerer)
            Assert.InRange(dblRadiusHook, 5990, 6010)
            Assert.InRange(dblHeightHook, 2990, 3010)
            frm.chkStabiliser.Checked = False
            Assert.NotEqual(onStabilisers, Calculate(frm, answerer))
        End Using
    End Sub

    <Fact>
    Public Sub CounterweightOutUsesItsOwnTippingTables()
        Using answerer As New DialogAnswerer, frm = StartPlanner(answerer)
            EnterExampleLift(frm)
            Dim cwtIn = Calculate(frm, answerer)
            Assert.Equal(0.0, TippingCRl1W(0, 0, 0, 0).CWt)
            ' Checking the box gives the first entry of both rail tipping tables a CWt of 300, and
            ' the capacity moves with it.
            frm.chkCwtOut.Checked = True
            Dim cwtOut = Calculate(frm, answerer)
            Assert.Equal(300.0, TippingCRl1W(0, 0, 0, 0).CWt)
            Assert.Equal(300.0, TippingCRl2W(0, 0, 0).CWt)
            Assert.NotEqual(cwtIn, cwtOut)
        End Using
    End Sub

    <Fact>
    Public Sub DipperLimitsApplyToTheBoomAngleThatReachesTheTarget()
        ' Level rail: with the stub at 60° this point needs the jib at about 72° (its angle to the
        ' pulley is about 75.5°), inside the 75° limit.
        Using answerer As New DialogAnswerer, frm = StartPlanner(answerer)
            EnterExampleLift(frm)
            ' Axle locked, cant and gradient zero: the level machine that the comment above
            ' assumes.
            frm.chkAxleLock.Checked = True
            frm.txtCant.Text = "0" : frm.txtGrad.Text = "0"
            frm.txtMaxLiftRadius.Text = "2.55" : frm.txtHeightMin.Text = "8.57" : frm.txtHeightMax.Text = "8.57"
            frm.txtPickLoad.Text = "1.0" : frm.txtAttachLoad.Text = "0"
            Assert.True(Calculate(frm, answerer) > 0)
            ' The angle used must lie within 5° below dblDipperMax and not beyond it.
            Assert.InRange(dblDipperA, dblDipperMax - 5, dblDipperMax)
            ' At the stub tip itself the jib step leaves no angle to reach it with.
            frm.txtMaxLiftRadius.Text = "2.3" : frm.txtHeightMin.Text = "2.0" : frm.txtHeightMax.Text = "2.0"
            Calculate(frm, answerer)
            Assert.Contains("No result", Assert.Single(answerer.Seen))
        End Using
    End Sub

    <Fact>
    Public Sub MachineCentreOfGravityCarriesTheArmAndLeansWithTheCant()
        Using answerer As New DialogAnswerer, frm = StartPlanner(answerer)
            EnterExampleLift(frm)
            Calculate(frm, answerer)
            ' The example lift stands on a cant: the chassis leans the same way as the slewing mass.
            Assert.NotEqual(0, Math.Sign(dblZbas))
            Assert.Equal(Math.Sign(dblBrot), Math.Sign(dblZbas))
            ' With a stub boom fitted, moving the arm's centre of gravity moves the machine's.
            Dim withArm = dblXcrn
            ' Moving the arm's centre 1000 out and rerunning only DoMcCogs, without a new
            ' calculation, isolates the machine's centre of gravity.
            dblAf += 1000
            updates.DoMcCogs()
            Assert.NotEqual(withArm, dblXcrn)
        End Using
    End Sub

    Private Shared Sub WithFiles(files As Dictionary(Of String, String), action As Action)
        ' strDir is the Module2 folder the readers use, so it is kept here and restored in
        ' Finally.
        Dim keep = strDir
        strDir = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(strDir)
        Try
            For Each kv In files
                File.WriteAllText(Path.Combine(strDir, kv.Key), kv.Value)
            Next
            action()
        Finally
            ' The folder is removed even when the action throws, as the Assert.Throws calls that
            ' wrap WithFiles require.
            Directory.Delete(strDir, True)
            strDir = keep
        End Try
    End Sub

    <Fact>
    Public Sub BoomLimitInterpolatesRollAngleAndExtensionAndRejectsBadTables()
        Dim limits As New BoomLimits
        ' A header, a name line and a skipped blank line, then one block per roll (0 and 10): the
        ' roll value, then rows of boom angle, extension and limit.
        Dim table = "[Palfinger Data]" & vbLf & "test" & vbLf & "   " & vbLf &
            "0" & vbLf & "0,1000,8000" & vbLf & "0,5000,4000" & vbLf & "60,2000,6000" & vbLf & "60,6000,2000" & vbLf &
            "10" & vbLf & "0,1000,4000" & vbLf & "0,5000,2000" & vbLf & "60,2000,3000" & vbLf & "60,6000,1000" & vbLf
        WithFiles(New Dictionary(Of String, String) From {{"limitings.csv", table}}, Sub() limits.LimitFileRead())
        ' Roll 0, boom 30°, extension 3000: 6000 at 0°, 5000 at 60°, so 5500; roll 10 gives 2750.
        Assert.Equal(5500.0, limits.BoomLimit(0, 30, 3000, 1000), 3)
        ' Roll 5 is halfway between roll 0 (5500) and roll 10, where 0° gives 3000 and 60° gives
        ' 2500, so 2750; halfway between is 4125.
        Assert.Equal(4125.0, limits.BoomLimit(5, 30, 3000, 1000), 3)
        ' Below the minimum extension the minimum is used.
        Assert.Equal(limits.BoomLimit(0, 0, 1000, 1000), limits.BoomLimit(0, 0, 500, 1000))
        ' A file with one roll block of a single row is rejected.
        Assert.Throws(Of BoomLimits.BadLimitingsData)(
            Sub() WithFiles(New Dictionary(Of String, String) From {{"limitings.csv", "[Palfinger Data]" & vbLf & "x" & vbLf & "0" & vbLf & "0,1000,8000" & vbLf}}, Sub() limits.LimitFileRead()))
        ' After a rejected read BoomLimit throws too, so the earlier good table is not kept.
        Assert.Throws(Of BoomLimits.BadLimitingsData)(Sub() limits.BoomLimit(0, 30, 3000, 1000))
        ' A field that is not a number is bad data too, and the rejected file is closed again.
        WithFiles(New Dictionary(Of String, String) From {{"limitings.csv", table.Replace("0,5000,4000", "0,5000,x")}},
            Sub()
                Assert.Throws(Of BoomLimits.BadLimitingsData)(Sub() limits.LimitFileRead())
                File.WriteAllText(Path.Combine(strDir, "limitings.csv"), table)
            End Sub)
    End Sub

    <Fact>
    Public Sub RamCompensationInterpolatesBoomAngleAndPressure()
        Dim comp As New RamCompensation
        ' Rows give boom angle, pressure and compensation at 0° and 60° for pressures 100 and 200;
        ' the blank line is skipped.
        Dim table = "0,100,0.8,1500,0,3000,1000,1000" & vbLf & "  " & vbLf & "0,200,1.0,1500,0,3000,1000,1000" & vbLf &
                    "60,100,1.2,1500,60,3000,1000,1000" & vbLf & "60,200,1.4,1500,60,3000,1000,1000" & vbLf
        WithFiles(New Dictionary(Of String, String) From {{"RamCompensation.csv", table}}, Sub() comp.FileRead())
        ' At 30° and 100 the value is midway between 0.8 and 1.2, so 1.0; at 150 the 0° rows give
        ' 0.9 and the 60° rows 1.3, midway 1.1.
        Assert.Equal(1.0, comp.Compensation(30, 100), 6)
        Assert.Equal(1.1, comp.Compensation(30, 150), 6)
        Assert.Equal(0.9, comp.Compensation(0, 150), 6)
        Assert.Throws(Of RamCompensation.BadRamCompensationData)(
            Sub() WithFiles(New Dictionary(Of String, String) From {{"RamCompensation.csv", "0,500,1,1500,0,3000,1,1" & vbLf}}, Sub() comp.FileRead()))
        WithFiles(New Dictionary(Of String, String) From {{"RamCompensation.csv", "x,100,1,1500,0,3000,1,1" & vbLf}},
            Sub()
                ' A non-numeric boom angle is rejected as well.
                Assert.Throws(Of RamCompensation.BadRamCompensationData)(Sub() comp.FileRead())
                File.WriteAllText(Path.Combine(strDir, "RamCompensation.csv"), table)
            End Sub)
    End Sub

    <Fact>
    Public Sub RamCylinderForceLimitsSkipBlankLinesRejectBadTablesAndSaveOnceCorrected()
        Dim limits As New RamCylinderForceLimit
        Dim table = "0,100" & vbLf & "   " & vbLf & "45,80" & vbLf
        ' A blank line before the table and one between its rows are skipped, leaving two entries.
        WithFiles(New Dictionary(Of String, String) From {{"RamCylinderForceLimits.csv", "  " & vbLf & table}},
            Sub()
                limits.ReadFile()
                Assert.Equal(2, limits.NumberOfEntries)
                File.WriteAllText(Path.Combine(strDir, "RamCylinderForceLimits.csv"), "0,x" & vbLf)
                Assert.Throws(Of RamCylinderForceLimit.BadData)(Sub() limits.ReadFile())
                ' The rejected file is closed again, so it can be corrected, and the corrected
                ' table reloads and saves.
                File.WriteAllText(Path.Combine(strDir, "RamCylinderForceLimits.csv"), table)
                limits.ReadFile()
                limits.WriteFile()
                Assert.Equal(2, limits.NumberOfEntries)
            End Sub)
    End Sub

    <Fact>
    Public Sub TipDataBalancesTheCraneAboutTheTippingLineOrRadius()
        Dim lo, hi As TippingCS
        lo.TypedLoad = 1 : lo.x = 0 : lo.z = 1000 : lo.Slew = 80 : lo.r = 2000
        hi.TypedLoad = 1 : hi.x = 1000 : hi.z = 1000 : hi.Slew = 90 : hi.r = 2000
        ' A crane mass of 10000 at the origin and the load 3000 out along z, with both tipping
        ' rows at z = 1000.
        dblMcrn = 10000 : dblXcrn = 0 : dblZcrn = 0
        dblXld = 0 : dblZld = 3000 : dblRadiusHook = 0 : dwStabDuty = 0
        dwRadMethod = 0
        ' Matches a balance of moments about z = 1000: 10000 × 1000 / (3000 − 1000) = 5000.
        Assert.Equal(5000.0, updates.DoTipData(lo, hi), 6)
        dblZld = 500
        ' With the load at 500, inside that line, the result is 0.
        Assert.Equal(0.0, updates.DoTipData(lo, hi))
        dwRadMethod = 1 : dblSlewAngle = 85
        dblXcrn = -1000 : dblXld = 3000 : dblZld = 0
        ' Method 1 takes slew 85, midway between rows 80 and 90, about radius 2000: 10000 × (2000
        ' + 1000) / (3000 − 2000) = 30000.
        Assert.Equal(30000.0, updates.DoTipData(lo, hi), 6)
        ' Rows 35 and 0 lie 10 degrees apart across 360, as rows 8 and 9 do.
        hi.r = 2200
        Dim rowsEightAndNine = updates.DoTipData(lo, hi)
        ' 355 lies midway between 350 and 0 as 85 does between 80 and 90, so the result must
        ' match.
        lo.Slew = 350 : hi.Slew = 0 : dblSlewAngle = 355
        Assert.Equal(rowsEightAndNine, updates.DoTipData(lo, hi), 6)
        dwRadMethod = 0
        lo.TypedLoad = 0
        Assert.Equal(0.0, updates.DoTipData(lo, hi))
    End Sub

    <Fact>
    Public Sub ShippedTippingTablesReadWithoutRewrite()
        TippingFileRead1W("TIPPING.CSV")
        Assert.Equal(0, dwTFileWrite)
        Assert.False(blnIncorrectTippingTracksData)
        Assert.Equal(350.0, TippingCRl1W(1, 3, 1, MAXSLEWIDX).Slew)
        Assert.True(TippingCRd(1, 0).TypedLoad > 0 AndAlso TippingSTAB(0).r > 0)
        TippingFileRead2W("TIPPING2.CSV")
        Assert.Equal(0, dwTFileWrite)
        Assert.True(TippingCRl2W(3, 1, MAXSLEWIDX).TypedLoad > 0)
        ' An empty field, such as a row's unset date, is read as empty and in its own column.
        Dim p = 1, row = "5,,7,"
        Assert.Equal({"5", "", "7", ""}, {ParseCSV(row, p), ParseCSV(row, p), ParseCSV(row, p), ParseCSV(row, p)})
        Assert.Equal(0, dwTFileWrite)
    End Sub

    <Fact>
    Public Sub SpecialFileReadsTheCraneSectionAfterAWelderSection()
        ' Version, make, model and serial come first, then the welder section's 13 values.
        Dim lines As New List(Of String) From {"1.1", "make", "model", "serial", "[Welder data]"}
        lines.AddRange(Enumerable.Repeat("1", 13))
        lines.Add("[Elteza data]")
        ' Four crane values per jib index, then four more, of which the second reaches dblMj.
        lines.AddRange(Enumerable.Repeat("7", 4 * (JIBMAXIDX + 1)))
        lines.AddRange({"900", "1234", "1000", "300"})
        dblMj = 0
        WithFiles(New Dictionary(Of String, String) From {{"special.dat", String.Join(vbLf, lines) & vbLf}}, Sub() SpecialFileRead())
        ' dblM150Left is read from the welder section's values.
        Assert.Equal(1.0, dblM150Left)
        Assert.Equal(7.0, dblCraneBend(JIBMAXIDX))
        Assert.Equal(1234.0, dblMj)
    End Sub

End Class
