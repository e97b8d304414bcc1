Option Strict On

Imports System.IO
Imports Microsoft.Win32


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Form Functions"

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'variable assignments 7/11/08
        Dim ex As Exception

        ' The form is not disabled while it loads: under Mono a main form disabled once never takes
        ' mouse input again. The modal startup dialog that PowerUpTimer_Tick shows blocks it instead.
        frmForm1 = Me
        bmRail = New Bitmap(picRailCant.Image)
        bmOrient = New Bitmap(picOrient.Image)
        ' The top-left pixel colour is taken as the background and made transparent.
        bmOrient.MakeTransparent(bmOrient.GetPixel(0, 0))
        dotted.DashStyle = Drawing2D.DashStyle.Dash
        walldot.DashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Dim MyFloats(1) As Single
        MyFloats(0) = 8
        MyFloats(1) = 4
        ' Dash of 8 and gap of 4, in units of the pen width.
        walldot.DashPattern = MyFloats
        Call DataFileRead()
        For eExt As eExtensionToCanSensors = eExtensionToCanSensors.DipperMain To eExtensionToCanSensors.DipperMain
            ExtensionToCanSensors(CInt(eExt)) = New PLDExtensionToCanSensor
        Next
        ExtensionToCanSensors(0).Channel = ExtensionToCanSensor.PhysicalChannel.One
        ExtensionToCanSensors(0).IsAllocated = True
        craneboomlimits = New BoomLimits
        ramcompensations = New RamCompensation
        ramcylinderforcelimits = New RamCylinderForceLimit
        angleBackstabilities(0) = New AngleBackStability
        angleBackstabilities(1) = New AngleBackStability
        extensionBackstabilities(0) = New ExtensionBackStability
        extensionBackstabilities(1) = New ExtensionBackStability

        Call SettingsFileRead()

        Call UserFileRead()   '7/2/15

        ' Each limit file has its own Try, so one bad file does not stop the others from loading.
        Try
            CraneBoomLimits.LimitFileRead()
        Catch ex
            frmMsg.Show(ex.Message.ToString, MsgBoxStyle.OkOnly, 20000, "Ok", "Cancel")
        End Try

        Try
            RamCompensations.FileRead()
        Catch ex
            frmMsg.Show(ex.Message.ToString, MsgBoxStyle.OkOnly, 20000, "Ok", "Cancel")
        End Try

        Try
            RamCylinderForceLimits.ReadFile()
        Catch ex
            frmMsg.Show(ex.Message.ToString, MsgBoxStyle.OkOnly, 20000, "Ok", "Cancel")
        End Try

        FilePath = strDir & "\data.dat"
        If Not File.Exists(FilePath) Then       '1/9/15
            frmMsg.Show("No file data.dat to read in" & vbNewLine & FilePath, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
        End If

        PowerUpTimer.Enabled = True

    End Sub

    Private Sub PowerUpTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles PowerUpTimer.Tick

        Dim usefvar As Integer
        Dim lp As StartupForm = Nothing
        Dim ex As Exception

        'copied from PowerUpTimer 11/11/08
        PowerUpTimer.Enabled = False
        Me.Text = Me.Text & "9.29.14 BSP Ext Crane"
        ' A missing key or value reads as 0, which checks chkSlow.
        usefvar = CInt(Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\NORVINIX\PLANNER", "Faster", 0))
        chkSlow.Checked = usefvar = 0
        dwTurretSensor = 0  'the only possibility
        ' Bit 0 enables ALP, bit 1 QH, and bit 2 both telejib positions.
        btnALP.Enabled = (dwHookConfig And 1) <> 0
        btnQH.Enabled = (dwHookConfig And 2) <> 0
        btnTJLPRet.Enabled = (dwHookConfig And 4) <> 0
        btnTJLPExt.Enabled = (dwHookConfig And 4) <> 0
        btnShortDipp.Enabled = dwAltDipOpt = 1
        btnTeleDippOut.Enabled = dwDippReel = 1
        pnlTeleDippOut.Enabled = dwDippReel = 1
        chkCwtOut.Enabled = dwCwtOpt <> 0
        chkRadMethod.Checked = dwRadMethod = 1
        chkCantGradInter.Checked = dwCantGradInter = 1
        chkHydLim.Checked = dwDualHydLimOn = 1
        chkOldTandHyd.Checked = dwOldTandHydLim = 1

        StubStart = CStr(dblStubMax)
        Call GetEnd()
        LblMachine.Text = strMake
        LblModel.Text = strModel
        LblSerNo.Text = strSerNo
        'finished
        Timer1.Enabled = True

        If eStabilisers = eStabiliserOption.PLC Or eStabilisers = eStabiliserOption.UC Then
            chkStabiliser.Visible = True
            chkStabiliser.Text = "Stabs Retracted"
        ElseIf eStabilisers = eStabiliserOption.ExtendingTracks Then
            chkStabiliser.Visible = True
            chkStabiliser.Enabled = False
            chkStabiliser.Text = "Tracks Retracted"
        Else
            chkStabiliser.Visible = False
            chkStabiliser.Text = "Stabs / Extending Tracks"
        End If

        Try
            lp = New StartupForm
            lp.ShowDialog()
        Catch ex
            MsgBox("Could not display Machine Specific Information ")
        End Try

        Me.Enabled = True

    End Sub

    Private Sub GetEnd()

        If dwRoadDuty = 1 Then
            If dwStabDuty = 1 Then
                StubOff = dblYsStab
            Else
                StubOff = dblYs
            End If
        Else
            StubOff = dblYsRl
        End If
        ' Height of the stub end in metres. Example: 30° stub max, 4000 mm stub, 1000 mm offset
        ' gives (2000 + 1000) / 1000 = 3.00.
        txtStubStartM.Text = Format(((Math.Sin(dblStubMax * (Math.PI / 180)) * dblSb + StubOff) / 1000), "0.00")
    End Sub

    Private Sub SetEnd()

        Dim ltemp As Double

        If chkHgtRestrict.Checked Then
            If dwRoadDuty = 1 Then
                If dwStabDuty = 1 Then
                    StubOff = dblYsStab
                Else
                    StubOff = dblYs
                End If
            Else
                StubOff = dblYsRl
            End If
            ' This is the inverse of GetEnd. 3.00 m with the same figures gives asin(2000/4000) =
            ' 30.0°.
            StubM = Val(txtStubStartM.Text) * 1000 - StubOff
            StubA = Math.Round(Math.Asin(StubM / dblSb) * (180 / Math.PI), 1)
            ' A height beyond the stub's reach gives NaN. It falls back to the maximum and is then
            ' clamped to the stub limits.
            If Double.IsNaN(StubA) Then StubA = dblStubMax
            ltemp = Math.Min(StubA, dblStubMax)
            StubA = Math.Max(ltemp, dblStubMin)
            StubStart = Format(StubA, "0.0")

        Else

            StubStart = CStr(dblStubMax)

        End If
    End Sub

    Private Sub picRailCant_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
    Handles picRailCant.Paint

        e.Graphics.Clear(System.Drawing.Color.White)
        ' Rotates the picture by the negative cant so the rail image tilts with the entered cant.
        e.Graphics.RotateTransform(CSng(-dblFCantAngleR))

        Try
            e.Graphics.DrawImage(bmRail, 0, 0)
        Catch
        End Try

    End Sub

    Private Sub picResult_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
    Handles picResult.Paint

        'variables assignments 7/11/08
        Dim ivar As Integer
        Dim maxvar As Integer
        Dim stepvar As Integer

        'almost copied from picResult_Paint 11/11/08

        e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        e.Graphics.FillEllipse(ArcFillPink, picBox)   '3.00 11/03/2009 for 360 swing
        'first draw the pie segment if enabled
        maxvar = 0                        'for 360 turn crane
        stepvar = dwStepped
        ' Each sector is dwStepped degrees wide and Gn is indexed by whole degree. The −90 puts 0°
        ' at the top, because GDI+ angles start at three o'clock.
        For ivar = maxvar To 359 Step stepvar   '3.00 11/03/2009
            If Gn(ivar) Then e.Graphics.FillPie(ArcFillGreen, picBox, CSng(ivar - 90), CSng(dwStepped))
        Next ivar

        e.Graphics.DrawImage(bmOrient, 137, 132)

        'first draw a bar on the outer edge of the circle if axle not locked and cant needs back-stabilities access angle.
        '3.03 3/05/2011
        If dwRoadDuty = 0 Then

            With AngleBackStabilities(0)

                If .StubLimit1 < dblStubMax Then
                    If Math.Abs(dblFCantAngleR) >= 2 Then
                        If Not btnCantDn.Checked Then
                            ' The orange bar marks the back-stability slew range on the uphill
                            ' side only. It appears when the stub limit is below max and the cant
                            ' is at least 2°.
                            e.Graphics.FillPie(ArcFillOrange, picBoxStab, CSng(.SlewMinus - 90) _
                            , CSng(.SlewPlus - .SlewMinus))
                        End If
                        If Not btnCantUp.Checked Then
                            ' Mirror image about the vertical: the start is 270 − SlewMinus and
                            ' the sweep is negative.
                            e.Graphics.FillPie(ArcFillOrange, picBoxStab, CSng(270 - .SlewMinus) _
                           , CSng(.SlewMinus - .SlewPlus))
                        End If
                    End If
                End If
            End With
        End If
        'first draw the full pie, slewing range, in pink
        dotted.Width = 1.5
        e.Graphics.DrawEllipse(dotted, picBox)
        'then the slewing part in red, using range marks. First convert ±ve numbers into an angle
        'around a full circle
        dotted.Width = 2.5

        ' When max is below min the range wraps past 0°, so 360 is added to the sweep.
        If dwSlewMax < dwSlewMin Then       '3.8 2/2/13
            e.Graphics.DrawPie(dotted, 12, 32, 310, 310, dwSlewMin - 90, dwSlewMax - dwSlewMin + 360)
        Else
            e.Graphics.DrawPie(dotted, 12, 32, 310, 310, dwSlewMin - 90, dwSlewMax - dwSlewMin)
        End If

        walldot.Width = 4
        If chkWallRestrict.Checked Then
            Dim radx As Integer
            Try
                ' Maps the wall distance so the max lift radius is 150 px each side of centre x =
                ' 167. Example: 3 m wall, 10 m radius gives 45 px. A zero radius makes CInt throw,
                ' and the lines fall back to the centre.
                radx = CInt(Val(txtWallRestrict.Text) / Val(txtMaxLiftRadius.Text) * 150)
            Catch
                radx = 0
            End Try
            e.Graphics.DrawLine(walldot, 167 - radx, 32, 167 - radx, 342)
            e.Graphics.DrawLine(walldot, 167 + radx, 32, 167 + radx, 342)
        End If
        e.Graphics.DrawString("0", lblArcTop.Font, Brushes.Black, 160, 40)
        e.Graphics.DrawString("90", lblArcTop.Font, Brushes.Black, 290, 180)
        e.Graphics.DrawString("180", lblArcTop.Font, Brushes.Black, 150, 316)
        e.Graphics.DrawString("270", lblArcTop.Font, Brushes.Black, 20, 180)

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        'copied from Timer1_Tick 11/11/08
        Call getCircumstances()

        If dwRoadDuty = 1 Then
            pnlRoad.Visible = True
            pnlCant.Visible = False
            pnlRoad.BringToFront()
            pnlCantBack.SendToBack()
            pnlGradBack.Visible = False
        Else
            pnlRoad.Visible = False
            pnlCant.Visible = True
            pnlCant.BringToFront()
            pnlGradBack.Visible = True
        End If
        picRailCant.Refresh()

        If dwRoadDuty = 0 Then
            picAxleLocked.Visible = dwAxleLocked = 1
            picAxleUnLocked.Visible = dwAxleLocked = 0
        Else
            ' In road mode with the road lock on, neither axle icon is shown.
            If dwRoadLocked = 1 AndAlso dwRoadDuty = 1 Then
                picAxleLocked.Visible = False
                picAxleUnLocked.Visible = False
            Else
                picAxleLocked.Visible = dwAxleLocked = 1
                picAxleUnLocked.Visible = dwAxleLocked = 0
            End If
        End If
        'wrote strGradmm is befor form load
        If strGradmm = "LEVEL" Then
            picDoubleArrow.Visible = False
            lblUpGrad.Text = strGradmm
        Else
            picDoubleArrow.Visible = True
            pnlUpMask.Visible = btnGradDn.Checked
            pnlDownMask.Visible = btnGradUp.Checked
            lblUpGrad.Text = "UP" & vbNewLine & "GRAD"
        End If
        lblCant.Text = Format(dblCantmm, "0")
        If btnCantUD.Checked Then lblCant.Text = ChrW(&HB1) & lblCant.Text

        ' Runs on every tick, so StubStart follows the height box while the restriction is
        ' checked.
        Call SetEnd()

    End Sub

    Private Sub TrackBar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub getCircumstances()

        'read all the plot conditions
        dwRoadDuty = -CInt(btnRoadUse.Checked)

        If dwRoadDuty = 1 Then
            dblCantmm = 0
            dblFGradAngleR = 0
            dblFCantAngleR = 0
            dblGradVal = 0
        Else
            dblCantmm = Math.Abs(Val(txtCant.Text))
            dblGradVal = Math.Abs(Val(txtgrad.Text))

            ' Cant over the 1435 mm gauge as a slope. Example: 150 mm gives asin(0.1045) = 6.0°.
            ' Cant above 1435 gives NaN, which is reset to 0.
            dblFCantAngleR = Math.Asin(dblCantmm / enumGauges.StandardGauge) * (180 / Math.PI)
            If Double.IsNaN(dblFCantAngleR) Then dblFCantAngleR = 0
            If btnBrit.Checked Then
                ' British gradient 1:N gives atan(1/N). Example: 1:50 gives 1.15°. N = 0 is
                ' treated as level.
                If dblGradVal <> 0 Then dblFGradAngleR = Math.Atan(1 / dblGradVal) * (180 / Math.PI) Else dblFGradAngleR = 0
            Else
                ' A percent gradient gives atan(g/100), so 2% is also 1.15°.
                dblFGradAngleR = Math.Atan(dblGradVal / 100) * (180 / Math.PI)
            End If
            If Double.IsNaN(dblFGradAngleR) Then dblFGradAngleR = 0
            ' Magnitudes are taken first and the down direction then flips the sign, so a negative
            ' entry in the text box has no effect on direction.
            If btnCantDn.Checked Then
                dblFCantAngleR = -dblFCantAngleR
                dblCantmm = -dblCantmm
            End If
            If btnGradDn.Checked Then
                dblFGradAngleR = -dblFGradAngleR
                dblGradVal = -dblGradVal
            End If
        End If

        'slew angle, currently not linked to trigonometry
        dblSlewAngle = Val(txtSlewMax.Text)

        Try
            ' Val returns a Double. CInt only throws on overflow, which falls back to 0.
            dwSlewMax = CInt(dblSlewAngle)
        Catch

            dwSlewMax = 0

        End Try
        If dwSlewMax < 0 Then dwSlewMax = dwSlewMax + 360          '1.13n 01/04/2010

        Try
            dwSlewMin = CInt(Val(txtSlewMin.Text))
        Catch

            dwSlewMin = 0

        End Try
        If dwSlewMin < 0 Then dwSlewMin = dwSlewMin + 360          '1.13n 01/04/2010
        ' Keeps the span positive across 0°. Example: min 300, max 60 gives max 420.
        If dwSlewMin > dwSlewMax Then dwSlewMax = dwSlewMax + 360  '1.13n 01/04/2010

        dwTurretSensor = 0
        dwAxleLocked = -CInt(chkAxleLock.Checked)
        dwLUL = -CInt(btnLULUse.Checked)
        dwDutyPerCent = 0
        If chkCwtOut.Checked Then
            dwCWtBits = 2
            dwCwtIn = 0
            dblCWtPos = dblXcw - dblXcwExt
            dwAltData = 1
            ' Tipping tables are reread only when the counterweight state changes, which needs
            ' dwOldAltData to be updated afterwards.
            If dwOldAltData <> dwAltData Then   '6.4 19/12/2017
                Call TippingFileRead1W("TIPPALT.CSV")
                Call TippingFileRead2W("TIPPALT2.CSV")
            End If
        Else
            dwCWtBits = 1
            dwCwtIn = 1
            dblCWtPos = 0
            dwAltData = 0
            If dwOldAltData <> dwAltData Then   '6.4 19/12/2017
                Call TippingFileRead1W("TIPPING.CSV")
                Call TippingFileRead2W("TIPPING2.CSV")
            End If
        End If
        dwOldAltData = dwAltData    '6.4 19/12/2017
        dwRadMethod = -CInt(chkRadMethod.Checked)
        dwCantGradInter = -CInt(chkCantGradInter.Checked)
        dblHeightMin = Val(txtHeightMin.Text) * 1000
        dblHeightMax = Val(txtHeightMax.Text) * 1000
        dblRadius = Val(txtMaxLiftRadius.Text) * 1000
        dwDualHydLimOn = -CInt(chkHydLim.Checked)
        dwOldTandHydLim = -CInt(chkOldTandHyd.Checked)
        dwAltDipFit = 0
        ExtensionToCanSensors(0).FilteredAndCalibratedValue = 0
        dwExtnRaw = 0

        If btnBP.Checked Then
            dwLiftNo = 0
            dwHookOn = 0
        ElseIf btnALP.Checked Then
            dwLiftNo = 1
            dwHookOn = 1
        ElseIf btnQH.Checked Then
            dwLiftNo = 2
            dwHookOn = 2
        ElseIf btnTJLPRet.Checked Then
            dwLiftNo = 3
            dwHookOn = 3
        ElseIf btnTJLPExt.Checked Then
            dwLiftNo = 4
            dwHookOn = 3
            ' Extension is the telejib extended length less the alt dipper length. DoRadHgt2Ax
            ' later subtracts both from the radius.
            ExtensionToCanSensors(0).FilteredAndCalibratedValue = dblTelejibExtL - dblAltDb
            dwExtnRaw = 1000
        ElseIf btnShortDipp.Checked Then
            dwLiftNo = 5
            dwHookOn = 0
            dwAltDipFit = 1

        ElseIf btnTeleDippOut.Checked Then
            dwLiftNo = 6
            dwHookOn = 0
            ' Val gives 0 for non-numeric text, so a blank entry means no extension.
            ExtensionToCanSensors(0).FilteredAndCalibratedValue = Val(txtDipperExtL.Text) 'to put the extensiontext box value into the canbus assignment

        End If

    End Sub

    Private Sub First_Result()

        txtResult1 = " "
        txtResult1 = txtResult1 & strMake & " " & strModel & " Serial No. " & strSerNo & termstr
        txtResult1 = txtResult1 & termstr
        If dwRoadDuty = 1 Then
            txtResult1 = txtResult1 & " Road Mode"
        ElseIf dwLUL = 1 Then
            txtResult1 = txtResult1 & " LUL Mode"
        Else
            txtResult1 = txtResult1 & " Rail Mode"
        End If

        If dwAxleLocked = 1 Then
            txtResult1 = txtResult1 & "/Axle Locked"
        Else
            txtResult1 = txtResult1 & "/Axle Unlocked"
        End If

        If dwTandLift = 1 Then  '1.14 16/02/2010
            txtResult1 = txtResult1 & "/Tandem Lift"
        End If

        If dwStabDuty = 1 Then  '2.1 25/10/2010
            txtResult1 = txtResult1 & "/Stabiliser"
        End If

        txtResult1 = txtResult1 & termstr

        txtResult1 = txtResult1 & " Stub boom length    " & CStr(dblSb) & " mm" & termstr
        If dblFb <> 0 Then txtResult1 = txtResult1 & " Fore boom length    " & CStr(dblFb) & " mm" & termstr

        ' Refreshes the inputs before the boom lengths, extension and angles are written.
        Call getCircumstances()

        If btnShortDipp.Checked Then
            txtResult1 = txtResult1 & " Dipper boom length  " & CStr(dblAltDb) & " mm" & termstr
        Else
            txtResult1 = txtResult1 & " Dipper boom length  " & CStr(dblDb) & " mm" & termstr
        End If

        If dwCwtOpt <> 0 Then
            txtResult1 = txtResult1 & " Counter-weight pos  " & CStr(dblCWtPos) & " mm" & termstr
        End If

        If dwAltDipOpt >= 4 Then  'new software
            txtResult1 = txtResult1 & " Extension pos       " & CStr(ExtensionToCanSensors(0).FilteredAndCalibratedValue) & " mm" & termstr
        End If

        txtResult1 = txtResult1 & " Slew Angle   " & Format(dwSlewMin, "0° to ") & Format(dwSlewMax, "0°") & termstr

        If btnCantUD.Checked Then
            txtResult1 = txtResult1 & " Cant mm/Angle       ±" & Format(dblCantmm, "0") & " mm/±" _
                            & Format(dblFCantAngleR, "0.0°") & termstr
        Else
            txtResult1 = txtResult1 & " Cant mm/Angle       " & Format(dblCantmm, "0") & " mm/" _
                            & Format(dblFCantAngleR, "0.0°") & termstr
        End If
        txtResult1 = txtResult1 & " Grad/Angle          "
        ' A zero gradient is reported as LEVEL whatever the direction buttons show.
        If dblGradVal = 0 Then
            txtResult1 = txtResult1 & "LEVEL/"
        ElseIf btnGradUD.Checked Then
            txtResult1 = txtResult1 & ChrW(&HB1)
            If btnBrit.Checked Then
                txtResult1 = txtResult1 & "1:" & Format(dblGradVal, "0")
            Else
                txtResult1 = txtResult1 & Format(dblGradVal, "0") & "%"
            End If
            txtResult1 = txtResult1 & "/±"
        Else
            If btnBrit.Checked Then
                ' British downhill gradients are written as −1:N with a positive N.
                If dblGradVal >= 0 Then
                    txtResult1 = txtResult1 & "1:" & Format(dblGradVal, "0") & "/"
                Else
                    txtResult1 = txtResult1 & "-1:" & Format(-dblGradVal, "0") & "/"
                End If
            Else
                txtResult1 = txtResult1 & Format(dblGradVal, "0") & "%/"
            End If
        End If
        txtResult1 = txtResult1 & Format(dblFGradAngleR, "0.0°") & termstr

    End Sub

    ''' <summary>
    ''' Solves the two-link reach for a hook point with the law of cosines. Returns 1 and calls
    ''' UpdatesHere only when both angles lie inside their limits. On failure it returns 0 and
    ''' leaves zero angles, rated capacity and carry limit.
    ''' </summary>
    Private Function DoRadHgt2Ax(ByVal pradiusmm As Double, ByVal pheightmm As Double) As Integer

        'variable assignments 7/11/08
        Dim dSoD As Double
        Dim cosAngB As Double

        'almost copied from DoRadHgt2Ax 11/11/08
        'although in stub mode pcanextensionmm does not change, here it is dblExtensionMM extracted 
        'from the current loading data record.

        'For peak load we require standard height search from 2deg above the horizontal going up, all radii
        'may be calculated! First find where this height is reached on the radial coordinate system. Turn
        'radius and height into values from the datum point i.e. the turret intersect.

        Dim sbsqd As Double
        Dim dbsqd As Double
        Dim diagsqd As Double
        Dim dSoDsqd As Double
        Dim rada As Double
        Dim diag As Double
        Dim pangle As Double
        Dim daux As Double
        Dim pbangle As Double
        Dim paangle As Double
        Dim heightforev As Double
        Dim radsqd As Double

        sbsqd = dblSb * dblSb
        If dwAltDipFit = 1 Then
            dSoD = dblAltDb
        Else
            dSoD = dblDb
            If dwLiftNo = 6 Then
                dSoD = dSoD + ExtensionToCanSensors(0).FilteredAndCalibratedValue  'copied from DoEnvelope. 5/12/11
            End If
        End If
        dbsqd = dSoD * dSoD
        ' Radius and height are measured from the turret intersect, so the datum offsets are
        ' subtracted here.
        rada = pradiusmm - dblXs
        If dwRoadDuty = 1 Then
            If dwStabDuty = 1 Then '2.1 25/10/2010
                heightforev = pheightmm - dblYsStab
            Else
                heightforev = pheightmm - dblYs
            End If
        Else
            heightforev = pheightmm - dblYsRl
        End If
        ' A telejib hook moves the target inward by the alt dipper length plus extension and
        ' raises it by the step. The booms are then solved to the jib root.
        If (dwAltDipOpt >= 3) And (dwHookOn = 3) Then    '1.23s 05/01/2012
            'dwAltDipOpt includes the LUL duty, so condition for check is ge 3
            rada = rada - dblAltDb - ExtensionToCanSensors(0).FilteredAndCalibratedValue
            heightforev = heightforev + dblAltStep
        End If
        radsqd = rada * rada
        diagsqd = radsqd + heightforev * heightforev
        diag = Math.Sqrt(diagsqd)    'use version as below, or this line and assume that 
        'length will not change with increasing stub boom.
        pangle = Math.Atan2(heightforev, rada) * (180 / Math.PI)

        SpotFail = True
        ' The same variable is reused as the denominator 2·Sb·D. A zero boom length gives no
        ' triangle, so SpotFail stays True.
        dSoD = 2 * dblSb * dSoD
        If dSoD <> 0 Then
            ' Cosine of the stub-to-dipper angle. Example: Sb = D = diag = 3000 gives (9e6 + 9e6 −
            ' 9e6) / 18e6 = 0.5, so the angle is 60°.
            dSoD = (sbsqd + dbsqd - diagsqd) / dSoD
            ' A value outside −1..1 means the point is too far away or too close for these boom
            ' lengths, and Acos would return NaN.
            If dSoD >= -1 And dSoD <= 1 Then
                cosAngB = Math.Acos(dSoD) * (180 / Math.PI)  'using cartesian equations
                dSoD = 2 * dblSb * diag
                If dSoD <> 0 Then
                    dSoDsqd = (sbsqd + diagsqd - dbsqd) / dSoD
                    If dSoDsqd >= -1 And dSoDsqd <= 1 Then
                        pbangle = Math.Acos(dSoDsqd) * (180 / Math.PI)  'using cartesian equations
                        ' The boom angle is the triangle angle at the stub pivot plus the
                        ' elevation of the diagonal. With the example above and the point level
                        ' with the pivot, this is 60° + 0° = 60°.
                        paangle = pbangle + pangle 'add two segments of a triangle
                        ' Both bounds are exclusive, and CInt rounds the limits to whole degrees
                        ' first.
                        If paangle > CInt(dblStubMin) And paangle < CInt(dblStubBack) Then  '3.00 & 4.14 to remove the lockout region after the backstops
                            ' Dipper angle above horizontal. With 60° boom and 60° between the
                            ' booms, this gives 60 + 60 − 180 = −60°.
                            daux = paangle + cosAngB - 180  'dipper above horizontal = angle b -180 degrees
                            If cosAngB > CInt(dblDipperMin) And cosAngB < CInt(dblDipperMax) Then SpotFail = False
                        End If
                    End If  'sin in range -1 to 1
                End If 'denominator ok
            End If  'cos in range -1 to 1
        End If   'denominator ok
        If SpotFail Then
            dblRatedCap = 0
            dblCarryLim = 0
            paangle = 0
            daux = 0
        End If
        'Updates for use after the return
        dblPreBoomA = Math.Round(paangle, 1)
        dblFPreBoomA = dblPreBoomA
        dblPreBoomTarg = dblPreBoomA
        If dwAltDipFit = 1 Then
            dblAltDipperA = Math.Round(daux, 1)
            dblFAltDipperA = dblAltDipperA
            dblDipperTarg = dblAltDipperA
            dblEitherDipperA = dblAltDipperA
        Else
            dblDipperA = Math.Round(daux, 1)
            dblFDipperA = dblDipperA
            dblDipperTarg = dblDipperA
            dblEitherDipperA = dblDipperA
            If (dwAltDipOpt >= 3) And (dwHookOn = 3) Then
                'dwAltDipOpt includes the LUL duty, so condition for check is ge 3
                dblAltDipperA = 0
            End If
        End If

        If SpotFail Then
            Return 0
        Else
            Call UpdatesHere()
            Return 1
        End If

    End Function

#End Region

End Class
