' Runs the lift-capacity calculation for this form and reports the result. DoCalc reads the
' configuration files, then sweeps slew angle and stub position through DoRadHgt. When the up/down
' toggles are set, it repeats the sweep for both signs of cant and gradient. It records the lowest
' and highest capacity limits, restores the machine state to the lowest-capacity pose, and writes
' that pose to the text boxes, labels and the txtResult1 report. A second pass around a full slew
' circle marks each angle as able or unable to carry the target load and turns that ring into safe
' arcs. The other handlers start the calculation, set the stabiliser state and tidy height
' entries. They also copy the report to the clipboard.
Imports Planner.Module2
Imports System.Math
Imports System.IO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    Private Sub DoCalc()
        ' Static locals keep their values between calls. The running extremes used by the search
        ' are re-seeded further down before each sweep.
        Static Locked As Boolean = True
        Static CarryBest As Double
        Static CarryWorst As Double
        Static HeightToCantAt As Double
        Static MinHt As Double
        Static MinHtAngle As Double
        Static MinHtBack As Integer
        Static MinHtRestrict As Double
        Static MinHtOK As Boolean
        Static PressLtdAtCarryBest As Integer
        Static CalcRun As Boolean
        Static SlewLoop As Double
        Static StubLoop As Double
        Static LiftHeight As Double
        Static cantAtCarryBest As Double
        Static gradAtCarryBest As Double
        Static StubAtCarryBest As Double
        Static dipperAtCarryBest As Double
        Static ExtnAtCarryBest As Double
        Static heightAtCarryWorst As Double
        Static slewAtCarryWorst As Double
        Static cantAtCarryWorst As Double
        Static gradAtCarryWorst As Double
        Static pressureLimAtCarryWorst As Integer
        Static preboomAtCarryWorst As Double
        Static foreboomAtCarryWorst As Double
        Static dipperAtCarryWorst As Double
        Static extentionAtCarryWorst As Double
        Static height_to_cant_at As Double
        Static FtLtText As String
        Static FtRtText As String
        Static BkLtText As String
        Static BkRtText As String
        Static SlewIndex As Integer
        Static RedStart As Integer
        Static ArcCount As Integer
        Static ArcWidth As Integer
        ' Each run starts from blank results, so a failed search leaves placeholders rather than
        ' the previous figures.
        Calcount = 0
        lblRat.Text = "--.--"
        lblHigh.Text = " Machine Overall Max Height --.--"
        FtLtText = "−−−"
        FtRtText = "−−−"
        BkLtText = "−−−"
        BkRtText = "−−−"
        lblInfoA.Text = ""
        Info = ""
        txtResult1 = ""
        lblArc1.Text = ""
        lblArc2.Text = ""
        lblLiftOk.BackColor = Color.Red
        lblLiftOk.Text = "−−%"
        TargetLoad = Val(txtPickLoad.Text)
        TargetLoad += Val(txtAttachLoad.Text)
        lblTotalLoad.Text = Format(TargetLoad, "0.00")
        ' In a tandem lift each machine is given 75% of the total load, for example 4.00 t total
        ' becomes 3.00 t per machine.
        If chkTandLift.Checked Then TargetLoad = TargetLoad * 1.5 / 2
        lblTargetLoad.Text = Format(TargetLoad, "0.00")
        ' Converted to the units of dblCarryLim, which the displays divide by 1000 to show tonnes.
        TargetLoad = TargetLoad * 1000
        UserFileRead()
        SpecialFileRead()
        ' A failure reading the limit or ram compensation files is only reported, and the
        ' calculation carries on with whatever those modules already hold.
        Try
            CraneBoomLimits.LimitFileRead()
        Catch ex As Exception
            frmMsg.Show(ex.Message.ToString, MsgBoxStyle.OkOnly, 20000, "Ok", "Cancel")
        End Try
        Try
            RamCompensations.FileRead()
        Catch ex As Exception
            frmMsg.Show(ex.Message.ToString, MsgBoxStyle.OkOnly, 20000, "Ok", "Cancel")
        End Try
        SetupGlobals()
        ' The counterweight-out checkbox selects which pair of tipping tables is loaded for this
        ' run.
        TippingFileRead1W(If(chkCwtOut.Checked, "TIPPALT.CSV", "TIPPING.CSV"))
        TippingFileRead2W(If(chkCwtOut.Checked, "TIPPALT2.CSV", "TIPPING2.CSV"))
        getCircumstances()
        Application.DoEvents()
        ' CarryBest starts high and only falls, so it ends as the lowest capacity seen. A value
        ' still at 99000 afterwards means no position produced a result. CarryWorst starts low and
        ' rises to the highest capacity.
        CarryBest = 99000
        CarryWorst = -99999
        HeightToCantAt = -10000

        MinHt = dblHeightMin
        MinHtAngle = dwSlewMin
        MinHtBack = 0
        MinHtRestrict = -10000
        MinHtOK = False
        PressLtdAtCarryBest = 0

        dblSlewAngle = dwSlewMin
        ' Slow mode steps slew one degree at a time instead of five, which gives finer arcs at
        ' roughly five times the number of evaluations.
        If chkSlow.Checked = True Then
            dblStepped = 100
            dwStepped = 1
        Else
            dblStepped = 500
            dwStepped = 5
        End If
        CalcRun = True
        ' The loop repeats the whole slew and stub sweep for each sign combination of the cant and
        ' gradient toggles.
        While True
            For SlewLoop = dwSlewMin To dwSlewMax Step dwStepped
                dblSlewAngle = SlewLoop
                ' Slew ranges may run past a full turn. A single wrap keeps the angle in 0 to 359,
                ' for example 370 becomes 10.
                If dblSlewAngle >= 360 Then dblSlewAngle -= 360
                dblSlewTarg = dblSlewAngle
                LiftHeight = dblHeightMax
                SlewTrig()
                For StubLoop = dblStubMin To dblStubMax + dblTurretA
                    ' A zero return from DoRadHgt means this stub value gave no usable result, so
                    ' it takes no part in the extremes.
                    If DoRadHgt(StubLoop, LiftHeight) = 0 Then Continue For
                    ' The lowest limit is the rating, so the full pose at that point is captured
                    ' here for display and for restoring afterwards.
                    If dblCarryLim < CarryBest Then
                        MinHtOK = True
                        CarryBest = dblCarryLim
                        MinHt = LiftHeight
                        MinHtAngle = dblSlewAngle
                        cantAtCarryBest = dblFCantAngleR
                        gradAtCarryBest = dblFGradAngleR
                        PressLtdAtCarryBest = dwPressLtd
                        StubAtCarryBest = dblPreBoomA
                        dipperAtCarryBest = dblDipperA
                        ExtnAtCarryBest = ExtensionToCanSensors(0).FilteredAndCalibratedValue
                    End If
                    If dblCarryLim > CarryWorst Then
                        CarryWorst = dblCarryLim
                        heightAtCarryWorst = LiftHeight
                        slewAtCarryWorst = dblSlewAngle
                        cantAtCarryWorst = dblFCantAngleR
                        gradAtCarryWorst = dblFGradAngleR
                        pressureLimAtCarryWorst = dwPressLtd
                        preboomAtCarryWorst = dblPreBoomA
                        foreboomAtCarryWorst = dblForeBoomA
                        dipperAtCarryWorst = dblDipperA
                        extentionAtCarryWorst = ExtensionToCanSensors(0).FilteredAndCalibratedValue
                    End If
                    If HeightToCantAt < dblHighest Then HeightToCantAt = dblHighest
                    If MinHtRestrict < LiftHeight Then MinHtRestrict = LiftHeight
                    ' The flag is OR-ed so that any backwards-flagged position in the sweep marks
                    ' the whole result.
                    MinHtBack = MinHtBack Or dwBackwards
                    Console.WriteLine("Cap:{0} Slew:{1} Stub:{2} Dipp:{3} Extn:{4}", dblCarryLim, dblSlewAngle, dblPreBoomA, dblDipperA, ExtensionToCanSensors(0).FilteredAndCalibratedValue)
                Next
            Next
            ' When the starting angle is positive, negating it gives a negative value and the
            ' sweep runs again with the mirrored angle. The next negation returns it to positive
            ' and falls through. With both toggles set this gives four sweeps, and both angles end
            ' at their original sign. A zero angle never triggers a repeat.
            If btnCantUD.Checked Then
                dblFCantAngleR = -dblFCantAngleR
                If dblFCantAngleR < 0 Then Continue While
            End If
            If btnGradUD.Checked Then
                dblFGradAngleR = -dblFGradAngleR
                If dblFGradAngleR < 0 Then Continue While
            End If
            Exit While
        End While
        ' The global angles are left at the worst-case pose so that later code and displays work
        ' from the limiting condition.
        If MinHtOK Then
            dblFCantAngleR = cantAtCarryBest
            dblFGradAngleR = gradAtCarryBest
            dblSlewAngle = MinHtAngle
            dblSlewTarg = dblSlewAngle
        Else
            frmMsg.Show("No result, apparently out of reach or hydraulically limited", MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
        End If

        If MinHtBack = 1 AndAlso AngleBackStabilities(0).StubLimit1 < dblStubMax Then
            lblBackRestrict.BackColor = Color.Orange
            lblBackRestrict.Text = "YES"
            Info = " Backwards unstable" & vbCrLf
        Else
            lblBackRestrict.BackColor = Color.LimeGreen
            lblBackRestrict.Text = "NO"
        End If
        ' -10000 is the seed, meaning no position was accepted. Any other value below the
        ' requested maximum height means the lift height was restricted.
        If MinHtRestrict <> dblHeightMax And MinHtRestrict <> -10000 Then
            lblHeightRestrict.BackColor = Color.Red
            lblHeightRestrict.Text = Format(MinHtRestrict / 1000, "0.00")
            Info += " Height restricted " & lblHeightRestrict.Text & " m" & vbCrLf
        Else
            lblHeightRestrict.BackColor = Color.LimeGreen
            lblHeightRestrict.Text = "NO"
        End If
        txtSlew.Text = Format(MinHtAngle, "0")
        txtRad.Text = txtMaxLiftRadius.Text
        txtHgt.Text = Format(MinHt / 1000, "0.0")
        txtStub.Text = Format(StubAtCarryBest, "0.0")
        txtDipp.Text = Format(dipperAtCarryBest, "0.0")
        txtCantF.Text = Format(cantAtCarryBest, "0.0")
        txtGradF.Text = Format(gradAtCarryBest, "0.0")
        txtExtn.Text = Format(ExtnAtCarryBest, "0")
        ' The debug label shows the pose of the highest capacity, the opposite extreme to the
        ' rated figure.
        DebugLabel.Text = "(MAX) Stub:"
        DebugLabel.Text &= Format(preboomAtCarryWorst, "0.0")
        DebugLabel.Text &= " Dip:"
        DebugLabel.Text &= Format(dipperAtCarryWorst, "0.0")
        DebugLabel.Text &= " Extn:"
        DebugLabel.Text &= Format(extentionAtCarryWorst, "0.0")
        DebugLabel.Text &= " Cap:"
        DebugLabel.Text &= Format(CarryWorst, "0.0")
        First_Result()
        txtResult1 &= " Radius              " & Format(dblRadius, "0") & " mm " & termstr
        txtResult1 &= " Height   " & Format(dblHeightMin, "0") & " mm to " & Format(dblHeightMax, "0") & " mm" & termstr
        txtResult1 &= " Hook Point " & HookText(dwHookOn) & termstr
        txtResult1 &= termstr
        If MinHtOK Then
            If CarryBest < 99000 Then
                lblRat.Text = Format(CarryBest / 1000, "0.00")
                ' An asterisk marks a rating that was limited by hydraulic pressure. Val stops
                ' reading at the asterisk, so the comparison below still sees the number.
                If PressLtdAtCarryBest = 1 Then lblRat.Text &= "*"
                If Val(lblRat.Text) > Val(lblTargetLoad.Text) Then
                    lblLiftOk.BackColor = Color.LimeGreen
                    Try
                        ' Utilisation is the target divided by capacity, for example a 3000 target
                        ' against a 4000 limit gives 75%.
                        lblLiftOk.Text = Format(TargetLoad / CarryBest * 100, "00") & "%"
                    Catch
                    End Try
                End If
            End If
            ' The cab height is adjusted by the difference between the duty's ground datum and
            ' dblYs, then raised to the tallest point seen in the sweep if that is higher.
            height_to_cant_at = dblCabHeight 'no compensation for ibr yet
            If dwRoadDuty <> 1 Then
                height_to_cant_at += (dblYsRl - dblYs)  'compensation for level ground
            ElseIf dwStabDuty = 1 Then
                height_to_cant_at += (dblYsStab - dblYs)
            End If
            If HeightToCantAt > height_to_cant_at Then height_to_cant_at = HeightToCantAt
            lblMaxHeight.Text = Format(height_to_cant_at / 1000, "0.00")
            lblHigh.Text = " Machine Overall Max Height " & lblMaxHeight.Text & " m"
        End If
        txtResult1 &= " Rated Min. Capacity " & lblRat.Text & " t" & termstr
        txtResult1 &= "  (at slew " & txtSlew.Text
        txtResult1 &= "°, height " & txtHgt.Text
        txtResult1 &= "m, stub " & txtStub.Text & "°)" & termstr
        txtResult1 &= lblHigh.Text & termstr
        txtResult1 &= termstr
        txtResult1 &= " Load, wt panel s/c  " & txtPickLoad.Text & " t" & termstr
        txtResult1 &= " Wt of attachments   " & txtAttachLoad.Text & " t" & termstr
        txtResult1 &= " Total Load          " & lblTotalLoad.Text & " t" & termstr
        txtResult1 &= " Target load per m/c " & lblTargetLoad.Text & " t" & termstr

        If Not MinHtOK Then
            txtResult1 &= termstr & Info & termstr
        Else
            ' StubStart comes from maximum stub when dblFb is zero, otherwise from the rated stub
            ' angle shown in txtStub.
            If dblFb = 0 Then
                StubStart = dblStubMax
            Else
                StubStart = txtStub.Text
            End If
            Application.DoEvents()
            ' Second pass: every slew angle at maximum height and stub 0, again over the cant and
            ' gradient sign variants, keeps the lowest limit per angle.
            For SlewIndex = 0 To 359 Step dwStepped
                dblSlewAngle = SlewIndex ' does nothing if turret at zero
                dblSlewTarg = SlewIndex
                CarryBest = 99000
                While True
                    If Not DoRadHgt(0, dblHeightMax) = 0 Then
                        If dblCarryLim < CarryBest Then CarryBest = dblCarryLim
                    End If
                    If btnCantUD.Checked Then
                        dblFCantAngleR = -dblFCantAngleR
                        If dblFCantAngleR < 0 Then Continue While
                    End If
                    If btnGradUD.Checked Then
                        dblFGradAngleR = -dblFGradAngleR
                        If dblFGradAngleR < 0 Then Continue While
                    End If
                    Exit While
                End While
                ' -1 marks an angle with no result, and such an angle can never count as able to
                ' take the load.
                If CarryBest >= 99000 Then CarryBest = -1
                RatMin(SlewIndex) = CarryBest
                Gn(SlewIndex) = (TargetLoad <= CarryBest)
                ' The ring is copied into two more turns so that the arc scans below can read up
                ' to two full turns past index 270 without wrapping indices.
                Gn(SlewIndex + 360) = Gn(SlewIndex)
                Gn(SlewIndex + 720) = Gn(SlewIndex)
            Next
            For SlewIndex = 0 To 359
                GntoRd(SlewIndex) = -1
                RdtoGn(SlewIndex) = -1
                GnWid(SlewIndex) = -1
            Next
            FtLt = -1
            FtRt = -1
            BkLt = -1
            BkRt = -1
            ArcCount = 0
            Redfound = False
            ' The search starts at 270 and covers one full turn to find a slew angle that cannot
            ' take the load. Starting the arc scan on a red angle means every green run it meets
            ' has both ends inside the scan.
            For RedStart = 270 To 629 Step dwStepped
                If Gn(RedStart) = False Then
                    Redfound = True
                    Exit For
                End If

            Next
            If Redfound Then
                For SlewIndex = RedStart To RedStart + 359 Step dwStepped
                    ' GntoRd records the last green angle before red and RdtoGn the last red angle
                    ' before green. For example, with step 5, red to 295, green 300 to 335 and red
                    ' from 340, the scan gives RdtoGn 295 and GntoRd 335, width 40.
                    If Gn(SlewIndex) And (Not Gn(SlewIndex + dwStepped)) Then GntoRd(ArcCount) = SlewIndex 'skipped sections if dwstepped gt 1
                    If (Not Gn(SlewIndex)) And Gn(SlewIndex + dwStepped) Then RdtoGn(ArcCount) = SlewIndex
                    If (Not GntoRd(ArcCount) = -1) And (Not RdtoGn(ArcCount) = -1) Then
                        ArcWidth = GntoRd(ArcCount) - RdtoGn(ArcCount) 'should stop stupid 359-0 arc showing
                        GnWid(ArcCount) = ArcWidth
                        ' Once both ends of an arc are found they are folded back to 0 to 359 and
                        ' the next arc slot is used.
                        GntoRd(ArcCount) = GntoRd(ArcCount) Mod 360
                        RdtoGn(ArcCount) = RdtoGn(ArcCount) Mod 360
                        ArcCount += 1
                    End If
                Next
                ' A red start with no completed green arc means the whole circle is red. The 359,
                ' 0, 180, 180 pattern is tested below as "no safe arcs".
                If ArcCount = 0 Then
                    FtLt = 359
                    FtRt = 0
                    BkLt = 180
                    BkRt = 180
                End If
            Else
                'found no red section at all
            End If
            If ArcCount > 2 Then
                SlewIndex = 0
            End If
            ' The first arc found fills the front pair and the second fills the back pair. If no
            ' red was found at all, all four stay at -1, which sums to -4 and reads as a full safe
            ' circle.
            If ArcCount > 0 Then
                FtRt = GntoRd(0)
                FtLt = RdtoGn(0)
            End If
            If ArcCount > 1 Then
                BkLt = GntoRd(1)
                BkRt = RdtoGn(1)
            End If

            If Not FtLt = -1 Then FtLtText = FtLt
            If Not FtRt = -1 Then FtRtText = FtRt
            If Not BkRt = -1 Then BkRtText = BkRt
            If Not BkLt = -1 Then BkLtText = BkLt
            lblArc1.Text = ""
            lblArc2.Text = ""
            lblInfoA.Text = ""
            lblArcTop.Text = ""
            lblArcBot.Text = ""
            If FtLt = 359 And FtRt = 0 And BkLt = 180 And BkRt = 180 Then
                lblInfoA.Text = " No safe arcs found"
                lblArcTop.Text = lblInfoA.Text
            ElseIf FtLt + FtRt + BkLt + BkRt = -4 Then
                lblInfoA.Text = " Full circle is safe"
                lblArcTop.Text = lblInfoA.Text
            Else
                If FtLt <> FtRt Then
                    lblInfoA.Text = " Safe arc "
                    lblArc1.Text = "   from " & FtLtText & "° clockwise to " & FtRtText & "° slew" & termstr
                    ' An arc whose far end lies between 90 and 270 degrees is shown in the bottom
                    ' label, otherwise in the top one. The second arc takes whichever label is
                    ' still free, checking the bottom first.
                    If FtRt > 90 And FtRt < 270 Then
                        lblArcBot.Text = lblInfoA.Text & FtLtText & " - " & FtRtText
                    Else
                        lblArcTop.Text = lblInfoA.Text & FtLtText & " - " & FtRtText
                    End If
                End If
                If BkLt <> BkRt Then
                    lblInfoA.Text = " Safe arc "
                    lblArc2.Text = "   from " & BkRtText & "° clockwise to " & BkLtText & "° slew" & termstr
                    If lblArcBot.Text = "" Then
                        lblArcBot.Text = lblInfoA.Text & BkRtText & " - " & BkLtText
                    Else
                        lblArcTop.Text = lblInfoA.Text & BkRtText & " - " & BkLtText
                    End If
                    If FtLt <> FtRt Then lblInfoA.Text = " Two safe arcs"
                End If
            End If
            With lblInfoA
                .Text = .Text & " at " & Format(MinHt / 1000, "0.0") & " m" & termstr
            End With
            txtResult1 &= termstr & lblInfoA.Text & lblArc1.Text & lblArc2.Text
            ' Only two arcs fit the labels, so any further arcs are listed only in the result
            ' text.
            If ArcCount > 2 Then
                lblArcTop.Text = "Refer to list of safe arcs"
                lblArcBot.Text = "Use text capture to view"
                txtResult1 &= " also" & termstr
                For r As Integer = 2 To ArcCount - 1
                    txtResult1 &= "   from " & RdtoGn(r) & "° clockwise to " & GntoRd(r) & "° slew" & termstr
                Next
            End If
            txtResult1 &= termstr & Info
            txtCalcount.Text = Calcount
            picResult.Refresh()
            Info = "at slew " & txtSlew.Text
            Info &= "°, radius " & txtRad.Text
            Info &= "m, height " & txtHgt.Text
            Info &= "m, stub " & txtStub.Text & "°"
            ToolTip1.SetToolTip(lblRat, Info)
            ' The same pose summary feeds the rating tooltip and a timed message box.
            Info = "Min available capacity in lift range " & lblRat.Text & " t, " & Info
            frmMsg.Show(Info, MsgBoxStyle.OkOnly, 20000, "Ok", "Cancel")
        End If
    End Sub
    Private Sub btnCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalc.Click
        ' The button stays disabled while DoCalc runs. Its DoEvents calls would otherwise let a
        ' second click start a nested calculation.
        btnCalc.Enabled = False
        Application.DoEvents()
        DoCalc()
        btnCalc.Enabled = True
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Matching a fixed entry reveals the extra panel and enlarges the form to fit it.
        If TextBox1.Text = "891109" Then
            pnlExtra.Show()
            Me.Height = pnlEdge.Top + 172
        End If
    End Sub

    Private Sub Form1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click
        TextBox1.Visible = True
    End Sub

    ''' <summary>
    ''' Opens a web page with the default handler, and shows a message if it cannot be launched.
    ''' </summary>
    Private Sub lnkNORVINIX_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://www.manufacturer.example")
        Catch ex As Exception
            MessageBox.Show("Sorry, unable to open web page.")
        End Try
    End Sub

    Private Sub chkStabiliser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStabiliser.CheckedChanged

        ' CInt(True) is -1 in VB, so negating it gives 1 when checked and 0 when not, the form the
        ' duty flags are compared against elsewhere.
        dwStabDuty = -CInt(chkStabiliser.Checked)
        dwStabPatt = dwStabDuty
        If chkStabiliser.Checked Then
            picYellStab.Visible = True
            ' The caption depends on the stabiliser type, and other stabiliser options keep the
            ' existing text.
            If eStabilisers = eStabiliserOption.PLC Or eStabilisers = eStabiliserOption.UC Then
                chkStabiliser.Text = "Stabs Deployed"
            ElseIf eStabilisers = eStabiliserOption.ExtendingTracks Then
                chkStabiliser.Text = "Tracks Extended"
            End If
        Else
            picYellStab.Visible = False
            If eStabilisers = eStabiliserOption.PLC Or eStabilisers = eStabiliserOption.UC Then
                chkStabiliser.Text = "Stabs Retracted"
            ElseIf eStabilisers = eStabiliserOption.ExtendingTracks Then
                chkStabiliser.Text = "Tracks Retracted"
            End If
        End If

    End Sub

    Private Sub txtHeightMin_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHeightMin.Leave
        ' Entries are normalised on leaving the box, and non-numeric text becomes 0.0 because Val
        ' returns zero for it.
        txtHeightMin.Text = Format(Val(txtHeightMin.Text), "0.0")
    End Sub

    Private Sub txtHeightMax_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHeightMax.Leave
        txtHeightMax.Text = Format(Val(txtHeightMax.Text), "0.00")
    End Sub

    Private Sub btnClipBoard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClipText.Click  'copy result to clipboard and open notepad
        ' The full report text is copied, then Notepad is started so the user can paste it in. A
        ' failure to start Notepad is only reported.
        Clipboard.SetDataObject(txtResult1)
        frmMsg.Show("Result text saved to clipboard, paste it to notepad for edit or file save", MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
        Try
            System.Diagnostics.Process.Start("notepad.exe")
        Catch
            frmMsg.Show("Can't seem to open notepad, try something else", MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
        End Try
    End Sub
End Class
