''' <summary>
''' Computes the arm geometry, hook position, load moment, combined centres of gravity and rated
''' tipping capacity of a slewing boom machine, then sets mismatch, error and stability flags,
''' passing everything through shared globals rather than parameters. Results feed forward: SlewTrig
''' (with DoTurret) fills angle sines and cosines, DoArm lays out sections and hook from them, DoRam
''' turns ram pressure into the hook load dblMl, DoMcCogs combines machine and load masses in plan,
''' and DoTipping reads tipping rows through DoTipData, which uses the DoMcCogs results.
''' CalculateTip reruns that chain for one table row. Debounce counters and Static locals persist
''' between calls.
''' </summary>
Module updates

    ''' <summary>
    ''' RamCx and RamCy hold the ram top point from the last DoRam pass, rotated by the boom angle;
    ''' RamCxt and RamCyt hold the second ram's point on the telescopic path (dwRamConfig = 3).
    ''' </summary>
    Public RamCx As Double
    Public RamCy As Double
    Public RamCxt As Double
    Public RamCyt As Double
    ''' <summary>
    ''' When True, the dwLerrorS bit test at the end of DoMismatch is skipped, so that test cannot
    ''' set dwSafeMis or dwBrdLst.
    ''' </summary>
    Public blnInServiceScreen As Boolean = False
    ''' <summary>
    ''' Time of the last whole-second step of the stillness countdown in DoMismatch; Nothing until
    ''' the first call seeds it with the current time.
    ''' </summary>
    Dim LastDateTime As DateTime?
    ''' <summary>
    ''' Seconds left before the arm counts as still for the radius, height and board mismatch tests;
    ''' Nothing until DoMismatch seeds it from dwCountDown, and 0 means still.
    ''' </summary>
    Public dwStoppedCounter As Int64? = Nothing


    ''' <summary>
    ''' Multiplies the complex numbers (x1 + i·y1) and (x2 + i·y2) into (xr, yr). With (x2, y2) =
    ''' (cos a, sin a) it rotates (x1, y1) by a, and with (cos a, -sin a) by -a; for example (1, 0)
    ''' times (0, 1) gives (0, 1), a quarter turn. All inputs are ByVal, so a caller may pass the
    ''' same variable as an input and as xr or yr: the inputs are copied before either output is
    ''' written.
    ''' </summary>
    Sub Imul(ByRef xr As Double, ByRef yr As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
        xr = x1 * x2 - y1 * y2
        yr = x1 * y2 + x2 * y1
    End Sub
    ''' <summary>
    ''' Combines two point masses into their total mass mc and mass-weighted centre (xc, yc). For
    ''' example m1 = 2 at (0, 0) and m2 = 2 at (4, 2) give mc = 4 at (2, 1). The ByVal inputs let
    ''' callers reuse an output variable as an input, as DoArm and DoMcCogs do.
    ''' </summary>
    Sub DoCog(ByRef mc As Double, ByRef xc As Double, ByRef yc As Double, ByVal m1 As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal m2 As Double, ByVal x2 As Double, ByVal y2 As Double)
        mc = m1 + m2
        xc = x1
        yc = y1
        ' A zero total mass, including equal and opposite masses, keeps the first point as the
        ' centre instead of dividing; any exception in the division does the same.
        If Not mc = 0.0 Then
            Try
                xc = (m1 * x1 + m2 * x2) / mc
                yc = (m1 * y1 + m2 * y2) / mc
            Catch
                xc = x1
                yc = y1
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Turns the slew, target slew, gradient and cant angles into the sines, cosines and tangent
    ''' that DoArm, DoRam and DoMcCogs read, and builds the gradient text strGradmm. It has to run
    ''' before DoArm, which reads the slew and target slew values set here.
    ''' </summary>
    Sub SlewTrig()
        ' Static, so intGradmm2 keeps the previous ratio when the tangent guard below skips the
        ' update. Both are Integer, so assigning the Double results rounds them to whole numbers.
        Static intGradmm As Integer, intGradmm2 As Integer
        '   ANGLES
        dblSlewRad = dblSlewAngle * DEGTORAD
        dblCosSlew = Math.Cos(dblSlewRad)
        dblSinSlew = Math.Sin(dblSlewRad)
        dblTemp = dblSlewTarg * DEGTORAD
        dblCosSlewTarg = Math.Cos(dblTemp)
        dblSinSlewTarg = Math.Sin(dblTemp)
        ' With dwTurretSensor = 1 the raw pair (dblFGradAngleR, dblFCantAngleR) is rotated by the
        ' slew angle as one two-part tilt vector; otherwise the raw values are used as they are.
        ' CalculateTip forces the second path while it evaluates table rows.
        If (dwTurretSensor = 1) Then
            Imul(dblFGradAngle, dblFCantAngle, dblCosSlew, dblSinSlew, dblFGradAngleR, dblFCantAngleR)
        Else
            dblFGradAngle = dblFGradAngleR
            dblFCantAngle = dblFCantAngleR
        End If
        ' DoTurret rotates the final gradient and cant back by the slew, so it needs the values
        ' set above. On the turret sensor path the two rotations cancel, leaving dblTurretA and
        ' dblRollA equal to the raw R readings.
        DoTurret()
        dblCantRad = dblFCantAngle * DEGTORAD
        dblSinCant = Math.Sin(dblCantRad)
        dblCosCant = Math.Cos(dblCantRad)
        ' Cant as a height across dwGauge: the cant sine times dwGauge, so 1 degree over a dwGauge
        ' of 1000 gives about 17.5.
        dblCantmm = dblSinCant * dwGauge
        dblGradRad = dblFGradAngle * DEGTORAD
        dblSinGrad = Math.Sin(dblGradRad)
        dblCosGrad = Math.Cos(dblGradRad)
        ' intGradmm is the gradient per 1000 and intGradmm2 the run per unit rise. For 2 degrees,
        ' 1000 × sin gives 34.9, stored as 35, and 1 / tan gives 28.6, stored as 29, so the text
        ' is "1:29".
        intGradmm = 1000.0 * dblSinGrad
        dblTanGrad = Math.Tan(dblGradRad)
        ' The guard avoids dividing by a near-zero tangent; such angles give intGradmm = 0, which
        ' falls in the LEVEL band, so the kept intGradmm2 is not shown.
        If dblTanGrad > 0.0001 Or dblTanGrad < -0.0001 Then intGradmm2 = 1.0 / dblTanGrad
        ' intGradmm values from -3 to 3 show LEVEL; -0.1 degrees gives -2 and so LEVEL. Negative
        ' gradients show "-1:" followed by the positive ratio.
        If intGradmm < -3 Then
            strGradmm = "-1:" & Format(-intGradmm2, "##0")
        ElseIf intGradmm < 4 Then
            strGradmm = "LEVEL"
        Else
            strGradmm = "1:" & Format(intGradmm2, "##0")
        End If
    End Sub
    ''' <summary>
    ''' Rotates the final gradient and cant back by the slew (Imul with cos and -sin) into
    ''' dblTurretA and dblRollA, then caches their radians, sines, cosines and the absolute roll.
    ''' DoRam reads dblCosRoll and dblTurretA, DoMcCogs the turret sine and cosine, and DoTipping
    ''' passes dblAbsRollA to the boom limit lookup.
    ''' </summary>
    Sub DoTurret()
        Imul(dblTurretA, dblRollA, dblCosSlew, -dblSinSlew, dblFGradAngle, dblFCantAngle)
        dblTurretRad = dblTurretA * DEGTORAD
        dblCosTurret = Math.Cos(dblTurretRad)
        dblSinTurret = Math.Sin(dblTurretRad)
        dblRollRad = dblRollA * DEGTORAD
        dblCosRoll = Math.Cos(dblRollRad)
        dblSinRoll = Math.Sin(dblRollRad)
        dblAbsRollA = Math.Abs(dblRollA)
    End Sub
    ''' <summary>
    ''' Lays out the arm as a chain of four sections from the slewing origin, on both the measured
    ''' and the target angles. Each section adds extent × (cos, sin) to the previous end point; the
    ''' loop also tracks the highest and furthest points including tails and sums each section's
    ''' centre of gravity weighted by its mass. Afterwards it adds boom deflection and pulley
    ''' offsets to reach the hook, shifts results by the base offsets, and passes the lateral
    ''' positions of nose, head, tail and track points to Mostest and MostestCurr.
    ''' </summary>
    Sub DoArm()
        Dim j As Integer, k As Integer, l As Integer, m As Integer
        ' Indexed 1 to 4 by section; index 0 is unused. Being Static they keep their contents
        ' between calls, but every entry from 1 to 4 is rewritten below before the loop reads it.
        Static ExtentArray(4) As Double, LocalArray(4) As Double, MassArray(4) As Double, AreaArray(4) As Double, cogXarray(4) As Double, cosarray(4) As Double, sinarray(4) As Double
        Static cosarrayT(4) As Double, sinarrayT(4) As Double
        Static dblAngRad As Double, dblJibShift As Double, dblTemp As Double, dblTemp2 As Double, dblTemp3 As Double, dblTemp4 As Double, dblTemp6 As Double
        Static dblDummy As Double, dblTemp5 As Double, dblTemp7 As Double, dblTemp9 As Double, dblTemp11 As Double, dblTemp13 As Double
        ' ARM
        If Not dblSb = 0.0 Then
            ' Section 1 exists only when dblSb is non-zero: length dblSb, mass dblMsc, centre of
            ' gravity dblSfc along and dblSgc across the section, at angle dblFPreBoomA.
            ExtentArray(1) = dblSb      '             Section 1 is prebom to dipper prior to bend at strongpoint
            LocalArray(1) = 0.0
            MassArray(1) = dblMsc
            AreaArray(1) = dblSfc
            cogXarray(1) = dblSgc
            dblAngRad = dblFPreBoomA * DEGTORAD
            dblCosStubA = Math.Cos(dblAngRad)
            cosarray(1) = dblCosStubA
            dblSinStubA = Math.Sin(dblAngRad)
            sinarray(1) = dblSinStubA
        Else
            ' With dblSb = 0 section 1 has zero length and mass at angle 0, so section 3 starts at
            ' the origin; DoRam, DoMcCogs and CheckUnstable use the same dblSb = 0 test to choose
            ' their paths.
            ExtentArray(1) = 0.0
            LocalArray(1) = 0.0
            MassArray(1) = 0.0
            AreaArray(1) = 0.0
            cogXarray(1) = 0.0
            dblCosStubA = 1.0
            cosarray(1) = dblCosStubA

            dblSinStubA = 0
            sinarray(1) = 0.0
        End If

        '   First section is sc for single boom, or zero for telescopic
        ExtentArray(2) = 0.0        ' sc
        ' Section 2 has zero length and mass at angle 0, so it passes section 1's end point
        ' unchanged to section 3.
        LocalArray(2) = 0.0
        MassArray(2) = 0.0
        AreaArray(2) = 0.0
        cogXarray(2) = 0.0
        dblCosForeA = 1.0
        cosarray(2) = dblCosForeA
        dblSinForeA = 0
        sinarray(2) = 0.0

        ' Seeds the current-angle highest point with the height of the bend point (dblXBend,
        ' dblYBend) rotated by section 1's angle; later steps only raise it.
        dblHighestCurr = cosarray(1) * dblYBend + sinarray(1) * dblXBend
        ' Section 3 length is dblJibXStep plus the first extension sensor's calibrated value, the
        ' same length used for the centre-of-gravity shift below.
        ExtentArray(3) = dblJibXStep + ExtensionToCanSensors(0).FilteredAndCalibratedValue      '     IMPORTANT FOR NOW TO ASSUME CENTER WINCH
        ' k picks the 1000-unit band of the extension for the dblCraneCog and dblCraneHook tables,
        ' clamped to 0..15, and l the next band, capped at 15. An extension of 3500 gives k = 3, l
        ' = 4 and a value halfway between entries 3 and 4; from 15000 up k = l = 15, so Interp
        ' returns entry 15. A negative reading gives a negative k that the clamp raises to 0.
        k = Int(ExtensionToCanSensors(0).FilteredAndCalibratedValue / 1000.0)
        If k < 0 Then k = 0
        If k > 15 Then k = 15
        l = k + 1
        If l > 15 Then l = 15
        ' Interp returns 0 and leaves its target unchanged when either table entry is zero; the
        ' fallbacks then use entry 3 for dblJibCog and zero for dblJibHook.
        If Interp(ExtensionToCanSensors(0).FilteredAndCalibratedValue, k * 1000.0, l * 1000.0, dblJibCog, dblCraneCog(k), dblCraneCog(l)) = 0 Then dblJibCog = dblCraneCog(3)
        If Interp(ExtensionToCanSensors(0).FilteredAndCalibratedValue, k * 1000.0, l * 1000.0, dblJibHook, dblCraneHook(k), dblCraneHook(l)) = 0 Then
            dblJibHook = 0.0
        End If

        ' Shifts the jib centre of gravity outward by the moment of the hook masses (dblHook +
        ' dblJibHook) at the section 3 length, divided by the jib mass dblMj: hook masses of 100
        ' over 5000 with dblMj = 1000 shift it by 500.
        dblJibShift = (dblHook + dblJibHook) * (dblJibXStep + ExtensionToCanSensors(0).FilteredAndCalibratedValue) / dblMj
        dblDfc = dblJibCog + dblJibShift
        dblMdc = dblMj
        ' Combines dblMj, placed dblJibXStep + dblDfc along and dblJibYCog across, with dblMd at
        ' (dblDf, dblDg) into section 3's mass dblMdc and centre (dblDfc, dblDgc). Reusing dblMdc
        ' and dblDfc as input and output works because the ByVal arguments are evaluated before
        ' DoCog writes.
        DoCog(dblMdc, dblDfc, dblDgc, dblMdc, dblJibXStep + dblDfc, dblJibYCog, dblMd, dblDf, dblDg)
        ' Now we are moving to a core calcualtion for use with radius to go. This section excludes things extending just 
        ' because we wind down, so centre column, hydraulic rams and dipper strut weights are accounted in the double outreach correctly,
        ' not just when we zero SWL
        LocalArray(3) = dblDbr
        ' LocalArray(3) is the tail length behind the section start; MassArray, AreaArray and
        ' cogXarray are the section mass and its centre of gravity along and across the section,
        ' measured from the section start.
        MassArray(3) = dblMdc
        AreaArray(3) = dblDfc
        cogXarray(3) = dblDgc

        ' dblCosDipA and dblSinDipA also drive the deflection and hook offsets below and DoRam's
        ' ram geometry when dblSb = 0.
        dblAngRad = dblFDipperA * DEGTORAD
        dblCosDipA = Math.Cos(dblAngRad)
        cosarray(3) = dblCosDipA
        dblSinDipA = Math.Sin(dblAngRad)
        sinarray(3) = dblSinDipA

        '   pin x to pin y 480 away and shackle to hook 250 away
        ExtentArray(4) = 0.0        '   Section 4 linkage.
        LocalArray(4) = 0.0
        MassArray(4) = 0.0
        AreaArray(4) = 0.0
        cogXarray(4) = 0.0

        cosarray(4) = 0.0
        sinarray(4) = 0.0
        ' The target chain dblXT/dblYT starts at the same origin and uses the target angles
        ' dblPreBoomTarg and dblDipperTarg, with the current extents and tails.
        dblXT(0) = 0.0
        dblYT(0) = 0.0
        dblAngRad = dblPreBoomTarg * DEGTORAD
        cosarrayT(1) = Math.Cos(dblAngRad)
        sinarrayT(1) = Math.Sin(dblAngRad)
        cosarrayT(2) = 1.0
        sinarrayT(2) = 0.0
        dblHighest = cosarrayT(1) * dblYBend + sinarrayT(1) * dblXBend
        dblAngRad = dblDipperTarg * DEGTORAD
        cosarrayT(3) = Math.Cos(dblAngRad)
        sinarrayT(3) = Math.Sin(dblAngRad)
        cosarrayT(4) = 1.0
        sinarrayT(4) = 0.0
        ' Base height added to the arm heights: dblYsStab on road duty with a stabiliser pattern
        ' and PLC or UC stabilisers, dblYs on other road duty, dblYsRl otherwise. The same
        ' three-way choice is repeated for dblHighest and dblHighestCurr after the loop and has to
        ' stay in step with this one.
        If dwRoadDuty = 1 Then
            If (dwStabPatt > 0 And (eStabilisers = eStabiliserOption.PLC Or eStabilisers = eStabiliserOption.UC)) Then
                dblYbase = dblYsStab
            Else
                dblYbase = dblYs
            End If
        Else
            dblYbase = dblYsRl
        End If
        ' The accumulators are reset so the chain starts at (0, 0) and the furthest and end points
        ' start at 0, letting only positive radii register.
        dblX(0) = 0.0
        dblY(0) = 0.0
        dblAf = 0.0
        dblAg = 0.0
        m = 0
        dblFurthest = 0.0       ' Reset to prebbom
        dblHgtEnd = 0.0
        dblRadiusEnd = 0.0
        dblMa = 0.0
        ' m trails j by one, so each section starts where the previous one ended. With dblSb = 0
        ' and a section 3 extent of 6000 at 30 degrees, X(3) = 6000 × 0.866 = 5196 and Y(3) =
        ' 3000.
        For j = 1 To 4
            dblX(j) = dblX(m) + ExtentArray(j) * cosarray(j)
            dblY(j) = dblY(m) + ExtentArray(j) * sinarray(j)
            ' With dwAltDipOpt of 6 or more, section 3's end moves dblJibYStep along the normal
            ' (-sin, cos), perpendicular to the section; the target chain applies the same shift
            ' on the target angle.
            If j = 3 And dwAltDipOpt >= 6 Then
                dblX(3) -= dblJibYStep * sinarray(3)
                dblY(3) += dblJibYStep * cosarray(3)
            End If
            dblTemp2 = dblY(m)
            dblTemp3 = dblX(m)
            ' dblRadiusEnd and dblHgtEnd follow the section start points X(0) to X(3), the last
            ' being the tip before deflection.
            If dblRadiusEnd < dblTemp3 Then
                dblRadiusEnd = dblTemp3
                dblHgtEnd = dblTemp2
            End If
            ' With dwExactTails = 1 the tail point lies LocalArray(j) back along the section from
            ' its start; otherwise LocalArray(j) is added straight to the start height whatever
            ' the angle. The target tails below follow the same rule.
            If dwExactTails = 1 Then
                dblTemp2 = dblY(m) - LocalArray(j) * sinarray(j)
            Else
                dblTemp2 = dblY(m) + LocalArray(j)
            End If
            If j = 3 Then dippTailHeight = dblTemp2

            ' Recomputed on every pass; for j = 1 and 2 Y(3) still holds what the previous call
            ' left, so only the value after the loop reflects this call's undeflected Y(3).
            dippArmHeadHeight = dblY(3) + dblArmHead
            If dblHighestCurr < dblTemp2 Then dblHighestCurr = dblTemp2
            dblXT(j) = dblXT(m) + ExtentArray(j) * cosarrayT(j)
            dblYT(j) = dblYT(m) + ExtentArray(j) * sinarrayT(j)

            If j = 3 And dwAltDipOpt >= 6 Then
                dblXT(3) -= dblJibYStep * sinarrayT(3)
                dblYT(3) += dblJibYStep * cosarrayT(3)
            End If

            ' Tail vectors on the target angles, kept in shared arrays and used here for the exact
            ' target tail point.
            dblXBck(j) = -LocalArray(j) * cosarrayT(j)
            dblYBck(j) = -LocalArray(j) * sinarrayT(j)

            If dwExactTails = 1 Then
                dblTemp3 = dblXT(m) + dblXBck(j)
                dblTemp2 = dblYT(m) + dblYBck(j)
            Else
                dblTemp3 = dblXT(m) + LocalArray(j)
                dblTemp2 = dblYT(m) + LocalArray(j)
            End If
            ' dblHighest and dblFurthest track target-angle extremes relative to the origin; base
            ' offsets are added after the loop.
            If dblHighest < dblTemp2 Then dblHighest = dblTemp2
            If dblFurthest < dblTemp3 Then dblFurthest = dblTemp3
            ' The section's centre of gravity is its local (along, across) offset rotated by the
            ' section angle and added to the start: at 90 degrees, 1000 along and 200 across give
            ' (-200, +1000) from the start.
            dblCogX(j) = dblX(m) + cosarray(j) * AreaArray(j) - sinarray(j) * cogXarray(j)
            dblCogY(j) = dblY(m) + cosarray(j) * cogXarray(j) + sinarray(j) * AreaArray(j)
            ' Mass-weighted sums, divided by dblMa after the loop to give the arm centre (dblAf,
            ' dblAg); only sections 1 and 3 can carry mass.
            dblAf = dblAf + dblCogX(j) * MassArray(j)
            dblAg = dblAg + dblCogY(j) * MassArray(j)
            dblMa = dblMa + MassArray(j)
            m = j
        Next j

        ' Tip position before deflection; DoMismatch compares these with recorded values.
        dblArmRadius = dblX(3)
        dblArmHeight = dblY(3)

        ' dblTemp becomes the extension raised to dwDeflnPwr by repeated multiplication; a power
        ' of 0 or less leaves it at 1.
        dblTemp = 1.0
        For x As Integer = 1 To dwDeflnPwr
            dblTemp = dblTemp * ExtensionToCanSensors(0).FilteredAndCalibratedValue
        Next
        ' Deflection grows with dblMl times the section cosine plus dblDeflnWt, times the
        ' extension power, times the cosine again, so it vanishes with the section vertical. DoRam
        ' derives dblMl from the dblXHook found here, so this uses the load held before that step.
        dblDefln = dblDeflnK * (dblMl * dblCosDipA + dblDeflnWt) * dblTemp * dblCosDipA
        ' Applied perpendicular to the section: outward by the sine, downward by the cosine, so a
        ' horizontal section deflects straight down.
        dblDeflnOut = dblDefln * dblSinDipA
        dblDeflnUp = -dblDefln * dblCosDipA
        ' X(4) and Y(4) were set in the loop, so only X(3), Y(3) and the hook take the deflection;
        ' dblRadius and dblHeight stay undeflected while the hook values include it.
        dblX(3) = dblX(3) + dblDeflnOut
        dblY(3) = dblY(3) + dblDeflnUp
        dblXHook = dblX(3)
        dblYHook = dblY(3)
        ' Offsets the hook from the deflected tip by (dblPulleyX, dblPulleyY) in the section
        ' frame: horizontal puts it dblPulleyX back and dblPulleyY below the tip; at 90 degrees it
        ' sits dblPulleyY out and dblPulleyX below.
        dblXHook += dblPulleyY * sinarray(3) - dblPulleyX * cosarray(3)
        dblYHook -= dblPulleyX * sinarray(3) + dblPulleyY * cosarray(3)
        ' The division is skipped when dblMa is zero, leaving the raw sums in dblAf and dblAg.
        If Not dblMa = 0.0 Then
            dblAf = dblAf / dblMa
            TrapOflo(dblAf)
            dblAg = dblAg / dblMa
            TrapOflo(dblAg)
        End If
        ' Tip, target tip and hook are shifted into machine coordinates; DoPercentPerM and
        ' DoMcCogs read dblRadiusHook and dblHeightHook.
        dblHeight = dblYbase + dblY(4)
        dblHeightTarg = dblYbase + dblYT(4)
        dblHeightHook = dblYbase + dblYHook

        dblRadius = dblXs + dblX(4)
        dblRadiusTarg = dblXs + dblXT(4)
        dblRadiusHook = dblXs + dblXHook

        dblTemp2 = dblYT(3) + dblArmHead
        If dblHighest < dblTemp2 Then dblHighest = dblTemp2
        dblTemp2 = dblY(3) + dblArmHead
        If dblHighestCurr < dblTemp2 Then dblHighestCurr = dblTemp2
        dblTemp2 = dblYT(3)
        If dblHighest < dblTemp2 Then dblHighest = dblTemp2
        dblTemp2 = dblY(3)
        If dblHighestCurr < dblTemp2 Then dblHighestCurr = dblTemp2
        If dblFurthest < dblXT(3) Then dblFurthest = dblXT(3)
        ' dblFurthest was relative to the origin until here; from now on it includes dblXs and
        ' serves as the nose radius.
        dblFurthest = dblXs + dblFurthest
        ' Adds the same base height as dblYbase, chosen by the same duty and stabiliser test.
        If (dwRoadDuty = 1) Then
            If (dwStabPatt > 0 And (eStabilisers = eStabiliserOption.PLC Or eStabilisers = eStabiliserOption.UC)) Then
                dblHighest = dblYsStab + dblHighest
                dblHighestCurr = dblYsStab + dblHighestCurr
            Else
                dblHighest = dblYs + dblHighest
                dblHighestCurr = dblYs + dblHighestCurr
            End If
        Else
            dblHighest = dblYsRl + dblHighest
            dblHighestCurr = dblYsRl + dblHighestCurr
        End If

        dblNoseA = 0.0
        dblNoseR = dblFurthest
        ' Lateral offset of the nose, radius × sin(slew) + dblZs × cos(slew): on the target slew
        ' for dblArmSide and dblTemp4, on the current slew for dblArmSideCurr and dblTemp6; each
        ' pair holds the same value.
        dblTemp4 = dblFurthest * dblSinSlewTarg
        dblArmSide = dblTemp4
        dblTemp6 = dblFurthest * dblSinSlew
        dblArmSideCurr = dblTemp6
        dblTemp4 = dblTemp4 + dblZs * dblCosSlewTarg
        dblArmSide = dblArmSide + dblZs * dblCosSlewTarg
        dblTemp6 = dblTemp6 + dblZs * dblCosSlew
        dblArmSideCurr = dblArmSideCurr + dblZs * dblCosSlew
        ' Only the imaginary part is kept, the lateral position x·sin + z·cos of a footprint point
        ' (x, z) after slewing: dblTemp5 and dblTemp7 are the head corners (dblHeadx, ±dblHeadz),
        ' dblTemp9 and dblTemp11 the tail corners, and dblTemp13 a point dblTailMax straight back.
        Imul(dblDummy, dblTemp5, dblHeadx, dblHeadz, dblCosSlewTarg, dblSinSlewTarg)
        Imul(dblDummy, dblTemp7, dblHeadx, -dblHeadz, dblCosSlewTarg, dblSinSlewTarg)
        ' With dwCwtIn = 1 the retracted tail sizes dblTailxRet and dblTailMaxRet replace the
        ' normal ones; dblTailz is used in both cases.
        If dwCwtIn = 1 Then
            Imul(dblDummy, dblTemp9, -dblTailxRet, dblTailz, dblCosSlewTarg, dblSinSlewTarg)
            Imul(dblDummy, dblTemp11, -dblTailxRet, -dblTailz, dblCosSlewTarg, dblSinSlewTarg)
            dblTemp13 = -dblTailMaxRet * dblSinSlewTarg
        Else
            Imul(dblDummy, dblTemp9, -dblTailx, dblTailz, dblCosSlewTarg, dblSinSlewTarg)
            Imul(dblDummy, dblTemp11, -dblTailx, -dblTailz, dblCosSlewTarg, dblSinSlewTarg)
            dblTemp13 = -dblTailMax * dblSinSlewTarg
        End If
        ' Extents start at 0, so a point registers on the right only if Dist plus margin is
        ' positive, and on the left only if Dist minus margin is negative.
        dblRightest = 0
        dblLeftest = 0
        dblRightHit = 0
        dblLeftHit = 0
        dblLefter = 0
        dblRighter = 0
        ' Nose points use dwWallMarNose and Nose = 1, the rest dwWallMarSide and Nose = 0, so
        ' dwRightHitNose and dwLeftHitNose tell which kind set each extent.
        Mostest(dblArmSide, dwWallMarNose, 1)
        Mostest(dblTemp4, dwWallMarNose, 1)
        Mostest(dblTemp7, dwWallMarSide, 0)
        Mostest(dblTemp5, dwWallMarSide, 0)
        Mostest(dblTemp9, dwWallMarSide, 0)
        Mostest(dblTemp11, dwWallMarSide, 0)
        Mostest(dblTemp13, dwWallMarSide, 0)
        ' With extending tracks out (dwTracksInIp = 0) the tracks add fixed points at ±dblZwbOut
        ' that do not turn with the slew.
        If eStabilisers = eStabiliserOption.ExtendingTracks Then
            If dwTracksInIp = 0 Then
                Mostest(dblZwbOut, dwWallMarSide, 0)
                Mostest(-dblZwbOut, dwWallMarSide, 0)
            End If
        End If
        If dblLeftest < 0.0 Then dblLeftest = -dblLeftest
        If dblLefter < 0.0 Then dblLefter = -dblLefter

        Imul(dblDummy, dblTemp5, dblHeadx, dblHeadz, dblCosSlew, dblSinSlew)
        Imul(dblDummy, dblTemp7, dblHeadx, -dblHeadz, dblCosSlew, dblSinSlew)
        If dwCwtIn = 1 Then
            Imul(dblDummy, dblTemp9, -dblTailxRet, dblTailz, dblCosSlew, dblSinSlew)
            Imul(dblDummy, dblTemp11, -dblTailxRet, -dblTailz, dblCosSlew, dblSinSlew)
            dblTemp13 = -dblTailMaxRet * dblSinSlew
        Else
            Imul(dblDummy, dblTemp9, -dblTailx, dblTailz, dblCosSlew, dblSinSlew)
            Imul(dblDummy, dblTemp11, -dblTailx, -dblTailz, dblCosSlew, dblSinSlew)
            dblTemp13 = -dblTailMax * dblSinSlew
        End If
        ' dblRighter and dblLefter are reset and reused for the current slew, so after this method
        ' they hold current-slew values and dblLefter stays negative.
        dblRightHitCurr = 0
        dblLeftHitCurr = 0
        dblLefter = 0
        dblRighter = 0
        MostestCurr(dblArmSideCurr, dwWallMarNose)
        MostestCurr(dblTemp6, dwWallMarNose)
        MostestCurr(dblTemp7, dwWallMarSide)
        MostestCurr(dblTemp5, dwWallMarSide)
        MostestCurr(dblTemp9, dwWallMarSide)
        MostestCurr(dblTemp11, dwWallMarSide)
        MostestCurr(dblTemp13, dwWallMarSide)
        If eStabilisers = eStabiliserOption.ExtendingTracks Then
            If dwTracksInIp = 0 Then
                MostestCurr(dblZwbOut, dwWallMarSide)
                MostestCurr(-dblZwbOut, dwWallMarSide)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Tracks extreme lateral positions: dblRightest and dblLeftest are the plain maximum and
    ''' minimum of Dist, while dblRighter and dblLefter include the margin and record which Dist and
    ''' Nose flag produced them. Dist = 1200 with Margin = 300 sets dblRighter to 1500 if that
    ''' exceeds its current value. Callers reset all six first.
    ''' </summary>
    Private Sub Mostest(Dist As Double, Margin As Integer, Nose As Integer)
        Static Temp As Double

        If dblRightest < Dist Then dblRightest = Dist
        Temp = Dist + Margin
        If dblRighter < Temp Then
            dblRighter = Temp
            dblRightHit = Dist
            dwRightHitNose = Nose
        End If
        If dblLeftest > Dist Then dblLeftest = Dist
        Temp = Dist - Margin
        If dblLefter > Temp Then
            dblLefter = Temp
            dblLeftHit = Dist
            dwLeftHitNose = Nose
        End If
    End Sub
    ''' <summary>
    ''' Current-slew counterpart of Mostest, tracking only the margin-widened extremes and their
    ''' Dist.
    ''' </summary>
    Private Sub MostestCurr(Dist As Double, Margin As Integer)
        Static Temp As Double

        Temp = Dist + Margin
        If dblRighter < Temp Then
            dblRighter = Temp
            dblRightHitCurr = Dist
        End If
        Temp = Dist - Margin
        If dblLefter > Temp Then
            dblLefter = Temp
            dblLeftHitCurr = Dist
        End If
    End Sub

    ''' <summary>
    ''' Finds the ram lever arm from the boom geometry, turns the measured pressure into the ram
    ''' moment, subtracts the arm's own moment and divides by dblXHook to get the load dblMl. It
    ''' then finds the combined arm-and-load centre of gravity and its angle and derives two hook
    ''' capacity limits, from the cylinder force limit and from the hydraulic limit. It needs
    ''' DoArm's dblMa, dblAf, dblAg, dblXHook and dipper sines, and DoTurret's dblTurretA and
    ''' dblCosRoll.
    ''' </summary>
    Sub DoRam()
        Dim ainrad As Double, cosdipa As Double, sindipa As Double
        Dim axx As Double, ayy As Double
        Dim ctyp As Double, ltyp As Double
        Dim temp1 As Double, temp2 As Double
        Static xrlb As Double, yrlb As Double, xrlbt As Double, yrlbt As Double, axxt As Double, ayyt As Double
        ' Boom angle relative to the turret, used to rotate the ram top point when a dblSb section
        ' exists.
        ainrad = (dblFPreBoomA - dblTurretA) * DEGTORAD
        cosdipa = Math.Cos(ainrad)
        sindipa = Math.Sin(ainrad)
        ' Now that we do hook radius to go, the extra mass of hook and hydraulics etc
        ' are carried. (The derations have all been calculated using  the full hydraulic mass 
        ' being carried so effectively this change increases the rated loads by an amount
        ' to compensate for the derations.

        If dwRamConfig < 4 Then
            '   RAM CENTRED
            If dwRamConfig = 1 Then
                ' dwRamConfig = 1 uses the "t" ram dimensions, 2 and 3 the plain ones. At 4 or
                ' more the geometry block is skipped and dblRamact, dblLram and dblDram keep their
                ' previous values.
                xrlb = dblXrlbt
                yrlb = dblYrlbt
                axx = dblHSbt
                ayy = dblHrltt

            Else
                xrlb = dblXrlb
                yrlb = dblYrlb
                axx = dblHSb
                ayy = dblHrlt

            End If
            ' The ram top point (axx, ayy) is rotated by the boom angle relative to the turret
            ' when dblSb is non-zero, otherwise by DoArm's dipper angle.
            If Not dblSb = 0.0 Then
                RamCx = cosdipa * axx - sindipa * ayy
                RamCy = cosdipa * ayy + sindipa * axx
            Else
                RamCx = dblCosDipA * axx - dblSinDipA * ayy
                RamCy = dblCosDipA * ayy + dblSinDipA * axx
            End If
            ' dblLram is the ram length from base (xrlb, yrlb) to top, and dblDram the
            ' perpendicular distance from the origin to the ram line, the cross product over the
            ' length. Base (0, -1) and top (1, 0) give 1.414 and 1 / 1.414 = 0.707. A zero length
            ' gives dblDram = 0 instead of dividing.
            temp1 = RamCx - xrlb
            temp2 = RamCy - yrlb
            dblLram = temp1 * temp1 + temp2 * temp2
            If dblLram > 0.0 Then
                dblLram = Math.Sqrt(dblLram)
                dblDram = (RamCy * xrlb - yrlb * RamCx) / dblLram
            Else
                dblDram = 0.0
            End If
            TrapOflo(dblLram)
            TrapOflo(dblDram)
            ' For dwRamConfig 1 or 2 the ram count is dwRamConfig itself; the factor is divided by
            ' dblCosRoll, and a roll cosine of zero or less gives 0.
            If dwRamConfig <= 2 Then
                '   CENTRE RAM
                If dblCosRoll > 0.0 Then
                    dblRamact = dblRamAreaFull * dwRamConfig * dblDram / 0.9807 / dblCosRoll ' Note assume 2 rams 
                Else
                    dblRamact = 0.0
                End If
            Else
                ' TELESCOPIC Deal in terms of boom rams if they exist, plus the centre ram which is a new feature
                ' Both if you select the first option, or if not selected but centre rams are always there
                xrlbt = dblXrlbt
                ' The telescopic configuration computes a second ram from the "t" dimensions the
                ' same way into RamCxt, RamCyt, dblLramt and dblDramt.
                yrlbt = dblYrlbt
                axxt = dblHSbt
                ayyt = dblHrltt
                If Not dblSb = 0.0 Then
                    RamCxt = cosdipa * axxt - sindipa * ayyt
                    RamCyt = cosdipa * ayyt + sindipa * axxt
                Else
                    RamCxt = dblCosDipA * axxt - dblSinDipA * ayyt
                    RamCyt = dblCosDipA * ayyt + dblSinDipA * axxt
                End If
                temp1 = RamCxt - xrlbt
                temp2 = RamCyt - yrlbt
                dblLramt = temp1 * temp1 + temp2 * temp2
                If dblLramt > 0.0 Then
                    dblLramt = Math.Sqrt(dblLramt)
                    dblDramt = (RamCyt * xrlbt - yrlbt * RamCxt) / dblLramt
                Else
                    dblLramt = 0.0
                    dblDramt = 0.0
                End If

                ' With dwAttOpt set the ram factors stay separate, ctyp from dblCentreRamAreaFull
                ' and ltyp from two rams of dblRamAreaFull, so different pressures apply later;
                ' otherwise one factor combines them, scaling the second ram by dblCentreRamMult.
                If dblCosRoll > 0.0 Then
                    If Not dwAttOpt = 0 Then
                        ctyp = dblCentreRamAreaFull * 1.0 * dblDramt / 0.9807 / dblCosRoll
                        ltyp = dblRamAreaFull * 2.0 * dblDram / 0.9807 / dblCosRoll
                        dblRamact = ctyp + ltyp
                    Else
                        dblRamact = dblRamAreaFull * (2.0 * dblDram + dblDramt * dblCentreRamMult) / 0.9807 / dblCosRoll
                    End If
                Else
                    dblRamact = 0.0
                End If
                TrapOflo(ctyp)
                TrapOflo(ltyp)
            End If
        End If
        TrapOflo(dblRamact)
        Dim checkAngle As Double, ltyp2 As Double
        ' The compensation tables are keyed on dblFPreBoomA when a dblSb section exists, else on
        ' dblFDipperA.
        If Not dblSb = 0.0 Then
            checkAngle = dblFPreBoomA
        Else
            checkAngle = dblFDipperA
        End If
        Try

            ' Compensation scales the shared readings in place, so each call multiplies whatever
            ' dblAttBar and dblPressBar hold. If the first call throws neither changes; if the
            ' second throws only dblAttBar has. The message is shown on frmMsg and the method
            ' carries on.
            dblAttBar *= RamCompensations.Compensation(checkAngle, dblAttBar)
            dblPressBar *= RamCompensations.Compensation(checkAngle, dblPressBar)
        Catch ex As Exception
            frmMsg.Show(ex.Message.ToString, vbOKOnly, 20000, "Ok", "Cancel")
        End Try
        '
        If Not dwAttOpt = 0 Then
            ' ltyp and ctyp hold values only on the telescopic path with dwAttOpt set, and are
            ' zero on any other path; boom rams take dblPressBar and the centre ram dblAttBar.
            ltyp2 = dblPressBar * ltyp * dblRamEfficiency
            ctyp = dblAttBar * ctyp * dblRamEfficiency
            dblRamom = ltyp2 + ctyp
        Else
            dblRamom = dblPressBar * dblRamact * dblRamEfficiency
        End If

        ' The same moment from the uncompensated dblRawPressBar, kept alongside the compensated
        ' one.
        dblUncompensatedRamom = dblRawPressBar * dblRamact * dblRamEfficiency
        ' The arm's own moment from DoArm's mass and centre; the load moment is what the ram
        ' carries beyond it.
        dblArmom = dblMa * dblAf
        '## The actual load carried
        dblLoadmom = dblRamom - dblArmom

        ' dblMl is recalculated only when dwSimulation = 0, so a simulated or table-set load
        ' stays. A ram moment of 60000 less an arm moment of 20000 at dblXHook = 5 gives 8000; a
        ' pressure error forces 99950.
        If dwSimulation = 0 Then
            If dwErrorPress = 0 Then
                dblMl = dblLoadmom / dblXHook
                TrapOflo(dblMl)
            Else
                dblMl = 99950.0  ' See rads.vb - need to define a norm - if no press and no stup on turning on then zappo
            End If
        End If

        If dblMl > 0.0 Then
            DoCog(dblMassArmLoad, dblArmLdCoGX, dblArmLdCoGY, dblMa, dblAf, dblAg, dblMl, dblXHook, dblYHook)
        Else
            dblMassArmLoad = dblMa
            dblArmLdCoGX = dblAf
            dblArmLdCoGY = dblAg
        End If

        ' Angle of the combined centre from horizontal in degrees, from Asin then corrected for
        ' negative x: (-1, 1) gives 45 then 135 and (-1, -1) gives -45 then -135, covering the
        ' full circle.
        dblArmLdCoGAngle = Math.Asin(dblArmLdCoGY / Math.Sqrt(dblArmLdCoGX * dblArmLdCoGX + dblArmLdCoGY * dblArmLdCoGY)) * (180.0 / Math.PI)
        If dblArmLdCoGX < 0.0 And dblArmLdCoGY < 0.0 Then
            dblArmLdCoGAngle = -180.0 - dblArmLdCoGAngle
        ElseIf dblArmLdCoGX < 0.0 Then
            dblArmLdCoGAngle = 180.0 - dblArmLdCoGAngle
        End If
        ' The cylinder force limit for this angle becomes a pressure, is compensated like the live
        ' pressure, then becomes a moment with dblRamact and dblLimEfficiency; less the arm moment
        ' and divided by dblXHook it is dblCapMaxCyl, which DoTipping uses as a ceiling.
        dblRamCylinderForceLimit = RamCylinderForceLimits.MaxCylinderForceKgF(dblArmLdCoGAngle)
        temp2 = dblRamCylinderForceLimit / (dblRamAreaFull * 10.0 * 0.10197162129779283) 'bar
        Try
            temp2 *= RamCompensations.Compensation(checkAngle, temp2)
        Catch ex As Exception
            frmMsg.Show(ex.Message.ToString, vbOKOnly, 20000, "Ok", "Cancel")
        End Try

        temp1 = temp2 * dblRamact * dblLimEfficiency
        temp2 = temp1 - dblArmom
        dblCapMaxCyl = temp2 / dblXHook
        TrapOflo(dblCapMaxCyl)

        ' Same steps from dblHydLim scaled by dwDutyPerCentHyd percent: at 90 percent the usable
        ' pressure is 0.9 × dblHydLim.
        temp2 = dblHydLim * dwDutyPerCentHyd / 100 * dblRamact * dblLimEfficiency
        temp1 = temp2 - dblArmom
        dblHydLoadMax = temp1 / dblXHook
        TrapOflo(dblHydLoadMax)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Builds the plan-view centre of gravity of the machine and of machine plus load. The arm
    ''' centre, dblMec and dblMcw are combined in the arm plane, rotated by the slew into plan (x,
    ''' z), shifted for gradient and cant, and joined by the base mass dblMb. The hook goes through
    ''' the same rotations, and combining it with dblMl gives dblMall, dblXall, dblZall and the
    ''' radial values that DoTipData and CalculateTip read.
    ''' </summary>
    Sub DoMcCogs()
        Static temp As Double, ymco As Double, yarm As Double
        Static mrot As Double, xrot As Double, yrot As Double, zrot As Double
        Static mcrn As Double, xcrn As Double, ycrn As Double
        Static ybas As Double, zbas As Double
        Static temp1 As Double, temp2 As Double, temp3 As Double
        mrot = 0.0       '   the  mass beyond the turntable
        xrot = 0
        yrot = 0
        zrot = 0.0
        ' yarm is the arm height offset from dblYs for the current duty and ymco the base height;
        ' on road duty yarm is non-zero only with a stabiliser pattern and PLC or UC stabilisers.
        If dwRoadDuty = 1 Then
            ymco = dblYb        '     Position coupling may lie in may be in a different position from DB
            If (dwStabPatt > 0 And (eStabilisers = eStabiliserOption.PLC Or eStabilisers = eStabiliserOption.UC)) Then
                yarm = dblYsStab - dblYs
            Else
                yarm = 0.0
            End If
        Else
            If dwLoRail = 0 Then
                yarm = dblYsRl - dblYs
                ymco = dblYbRl
            Else
                yarm = dblYsLoRl - dblYs
                ymco = dblYb + yarm
            End If
        End If

        dblXarm = dblXs + dblAf
        dblYarm = dblYs + yarm + dblAg
        dblZarm = 0.0       '  Takes care of rotation from slew for CRANE.V components
        ' The arm centre is rotated back by the turret angle only when dblSb = 0.
        If dblSb = 0.0 Then
            Imul(xrot, yrot, dblXarm, dblYarm, dblCosTurret, -dblSinTurret)
        Else
            xrot = dblXarm
            yrot = dblYarm
        End If
        ' The arm is combined with dblMec, then the pair with dblMcw, both raised by yarm.
        DoCog(mcrn, xcrn, ycrn, dblMa, xrot, yrot, dblMec, dblXec, dblYec + yarm)
        DoCog(mrot, xrot, yrot, mcrn, xcrn, ycrn, dblMcw, dblXcw, dblYcw + yarm)
        yrot = yrot + yarm
        ' With zrot fed as 0, xrot becomes x·cos(slew) and zrot x·sin(slew). Gradient and cant
        ' then shift each plan coordinate by the height times their sine: height 2000 at 1 degree
        ' of gradient moves x back by about 35.
        Imul(xrot, zrot, xrot, 0.0, dblCosSlew, dblSinSlew)
        xrot = xrot * dblCosGrad - yrot * dblSinGrad
        zrot = zrot * dblCosCant - yrot * dblSinCant
        dblMrot = mrot
        dblXrot = xrot
        dblZrot = zrot
        dblYrot = yrot
        dblArot = -yrot * dblSinGrad
        dblBrot = -yrot * dblSinCant

        ' The base mass sits at (dblXb, ymco) and takes only the gradient and cant shifts, not the
        ' slew rotation.
        temp = dblXb * dblCosGrad - ymco * dblSinGrad
        zbas = -ymco * dblSinCant
        ybas = ymco
        dblXbas = temp
        dblZbas = zbas
        dblYbas = ybas
        dblAbas = -ymco * dblSinGrad
        dblBbas = -ymco * dblSinCant
        ' The whole machine's mass and plan centre, dblMcrn at (dblXcrn, dblZcrn), is what
        ' DoTipData balances the load against.
        DoCog(mrot, xrot, zrot, mrot, xrot, zrot, dblMb, temp, zbas)
        ' Now all relative to turntable
        dblMcrn = mrot
        dblXcrn = xrot
        dblYcrn = 0.0
        dblZcrn = zrot

        ' The hook takes the turret rotation whatever dblSb is, then the same slew and tilt steps;
        ' temp2 keeps its height.
        Imul(temp1, temp2, dblRadiusHook, dblHeightHook, dblCosTurret, -dblSinTurret)
        Imul(temp1, temp3, temp1, 0.0, dblCosSlew, dblSinSlew)
        temp1 = temp1 * dblCosGrad - temp2 * dblSinGrad
        temp3 = temp3 * dblCosCant - temp2 * dblSinCant
        dblXld = temp1
        dblYld = temp2
        dblZld = temp3
        dblAld = -temp2 * dblSinGrad
        dblBld = -temp2 * dblSinCant
        DoCog(dblMall, dblXall, dblZall, mrot, xrot, zrot, dblMl, temp1, temp3)
        ' dblRld is the load's plan radius, dblRr the machine centre projected onto the load
        ' direction, and dblRall their mass-weighted mean: a load of 1000 at 5 and a machine of
        ' 9000 at -1 give -0.4. A load at the centre gives zero for both.
        dblRld = temp1 * temp1 + temp3 * temp3
        If dblRld > 0.0 Then
            dblRld = Math.Sqrt(dblRld)
            dblRr = (xrot * temp1 + zrot * temp3) / dblRld
            dblRall = (dblRld * dblMl + mrot * dblRr) / (mrot + dblMl)
            TrapOflo(dblRld)
            TrapOflo(dblRr)
            TrapOflo(dblRall)
        Else
            dblRr = 0.0
            dblRall = 0.0
        End If
    End Sub


    ''' <summary>
    ''' Finds the tipping load dblMlt from tipping rows bracketing the slew, applies the duty
    ''' percentage to get dblRatedCap, caps it by configured maxima, margin and hydraulic limits,
    ''' and sets dblCarryLim from the boom limit. dwTipType uses value 4 for the one-wheel model and
    ''' 8 for two-wheel. DoTipData reads DoMcCogs' plan values, so DoMcCogs has to run first.
    ''' </summary>
    Sub DoTipping()
        Static TipTabLo(1) As Double, TipTabHi(1) As Double, TipTabLoT(1) As Double, TipTabHiT(1) As Double, presudoTip(1) As Double
        Static dwSlewL As Integer, dwSlewH As Integer
        Static LoTip1W As TippingCS, HiTip1W As TippingCS, LoTip2W As TippingCS, HiTip2W As TippingCS, LoTipRow As TippingCS, HiTipRow As TippingCS
        Static factor As Double, factor2 As Double, j As Integer, m As Integer, frac1 As Double, recsetstart As Integer
        Static dblRBxHi As Double, dblReduction As Double, temp As Double, temp1 As Double, temp2 As Double
        Static ltyp As Integer, rectyp As Integer
        Dim LoadedFlag As Boolean

        ' The Static rows keep old contents, so their TypedLoad is zeroed here; zero means no data
        ' and makes the tests and DoTipData skip that model.
        LoadedFlag = False
        dblMlt = 0.0
        dblMlt1w = 0.0
        dblMlt2w = 0.0
        dwTipType = 0
        dblRatedCap = 0
        LoTip1W.TypedLoad = 0.0
        HiTip1W.TypedLoad = 0.0
        LoTip2W.TypedLoad = 0.0
        HiTip2W.TypedLoad = 0.0
        dblRBxHi = 0.0
        ' Note following code allows for updates of rating function
        ' It also allows ajustments within rows such as for telescopic and extensions beyond 100% for an extension stub boom and of course LUL/RL effect
        ' In the case of Russian, North American and Australian there can be further reductions for the same factors as we change the CUMAX and cwt
        ' In the case of EU they don't vary the loaded cerritficered figures for cwt in or out, but do have the lul adjustment 
        ' NOTE This Code also carries out the adjustment in capacity, when the cwt is taken in. 
        ' However, in the boom lowered condition, some countries (typically EU) believe the front of the machine to remain upright. 
        ' This results in a considerable reduction in slewing radius and we need to prevent adjustment for cwt in in this case

        ' We need to  start with a simple algorithm for now - so just determine one side of the device or nothing at all .

        dwSlewL = Int(dblSlewAngle / 10.0)
        ' Rows are 10 degrees apart and indexed 0 to 35: slew 123 reads rows 12 and 13, slew 355
        ' reads 35 and 0.
        If dwSlewL >= 36 Then dwSlewL = 0
        dwSlewH = dwSlewL + 1
        If dwSlewH >= 36 Then dwSlewH = 0

        ' Stabiliser duty reads row 0 for both ends unless full-circle tracks-out is enabled with
        ' extending tracks.
        If dwStabDuty = 1 Then
            If Not (blnFullCircleForTracksOutEnabled And eStabilisers = eStabiliserOption.ExtendingTracks) Then
                dwSlewL = 0
                dwSlewH = 0
            End If

            LoTip1W = TippingSTAB(dwSlewL)     ' Low 1 wheel tip
            HiTip1W = TippingSTAB(dwSlewH)     ' hi 1 wheel tip
            LoTippingC1W = LoTip1W
            HiTippingC1W = HiTip1W
            If Not LoTip1W.TypedLoad = 0.0 And Not HiTip1W.TypedLoad = 0.0 Then
                dblMlt1w = DoTipData(LoTip1W, HiTip1W)  ' Patched for main cwt out stuff at end of table 1 wheel
                dwTipType = dwTipType + 4 ' 2 wheel tip as wheels already lifted & clamped
            End If
        ElseIf dwRoadDuty = 1 Then
            LoTip1W = TippingCRd(dwAxleLocked, dwSlewL)     ' Low 1 wheel tip
            HiTip1W = TippingCRd(dwAxleLocked, dwSlewH)     ' hi 1 wheel tip
            LoTippingC1W = LoTip1W
            HiTippingC1W = HiTip1W
            If Not LoTip1W.TypedLoad = 0.0 And Not HiTip1W.TypedLoad = 0.0 Then
                dblMlt1w = DoTipData(LoTip1W, HiTip1W)  ' Patched for main cwt out stuff at end of table 1 wheel
                dwTipType = dwTipType + 4 ' 2 wheel tip as wheels already lifted & clamped
            End If
        Else
            ' Cant-gradient interpolation uses cant rows j and j + 1, each with both gradient
            ' rows, four row pairs in all; each pair gives a capacity from DoTipData plus the mean
            ' gradient and cant of its two slew rows.
            If dwCantGradInter = 1 Then
                If dblFCantAngle <= -2.0 Then                                                   '   Allow for rounding errors -  sure!
                    j = 0
                ElseIf dblFCantAngle < 2.0 Then
                    j = 1
                Else
                    j = 2
                End If
                LoadedFlag = True
                For recsetstart = 0 To 1
                    For m = 0 To 1
                        LoTipRow = TippingCRl1W(dwAxleLocked, j, m, dwSlewL)     ' Low 1 wheel tip
                        HiTipRow = TippingCRl1W(dwAxleLocked, j, m, dwSlewH)     ' hi 1 wheel tip
                        TipTabLo(m) = DoTipData(LoTipRow, HiTipRow)  ' Patched for main cwt out stuff at end of table 1 wheel
                        presudoTip(m) = (LoTipRow.Grad + HiTipRow.Grad) / 2.0
                        TipTabHi(m) = (LoTipRow.Cant + HiTipRow.Cant) / 2.0
                    Next m
                    ' Across gradient, frac1 = (gradient − g0) / (g1 − g0): rows at 0 and 2
                    ' degrees with 0.5 measured give 0.25 and capacity C0 + 0.25 × (C1 − C0).
                    ' frac1 is not clamped, so outside the rows it extrapolates; no gradient
                    ' spread zeroes the capacity and clears LoadedFlag.
                    factor = presudoTip(1) - presudoTip(0)                   '     between curves
                    If factor > 0.0 Then
                        frac1 = (dblFGradAngle - presudoTip(0)) / factor
                        TrapOflo(frac1)
                        TipTabLoT(recsetstart) = frac1 * (TipTabLo(1) - TipTabLo(0)) + TipTabLo(0)     ' Kill data for current row with grad
                        TipTabHiT(recsetstart) = frac1 * (TipTabHi(1) - TipTabHi(0)) + TipTabHi(0)     ' Kill data for current row with grad
                    Else
                        TipTabLoT(recsetstart) = 0.0
                        LoadedFlag = False
                    End If
                    j = j + 1
                Next recsetstart
                ' The two cant rows are then interpolated the same way on cant; no cant spread
                ' also zeroes the result.
                factor2 = TipTabHiT(1) - TipTabHiT(0)     ' g cant grad interpolation - not effected by cwt position
                If factor2 > 0.0 Then
                    frac1 = (dblFCantAngle - TipTabHiT(0)) / factor2 ' factoring for final extrapolation
                    TrapOflo(frac1)
                    dblRBxHi = frac1 * (TipTabLoT(1) - TipTabLoT(0)) + TipTabLoT(0)     ' Kill data for current row with grad
                Else
                    dblRBxHi = 0.0
                    LoadedFlag = False
                End If
            End If

            If dblRBxHi < 0.0 Then dblRBxHi = 0.0
            ' Direct selection: four cant bands split at -3, 0 and 3 degrees, two gradient rows
            ' split at 0; two-wheel rows are read only with dwAxleLocked = 1.
            If dblFCantAngle <= -3.0 Then
                j = 0
            ElseIf dblFCantAngle < 0.0 Then
                j = 1
            ElseIf dblFCantAngle < 3.0 Then
                j = 2
            Else
                j = 3
            End If
            If dblFGradAngle < 0.0 Then
                m = 0
            Else
                m = 1
            End If
            LoTip1W = TippingCRl1W(dwAxleLocked, j, m, dwSlewL)
            HiTip1W = TippingCRl1W(dwAxleLocked, j, m, dwSlewH)
            If dwAxleLocked = 1 Then
                LoTip2W = TippingCRl2W(j, m, dwSlewL)
                HiTip2W = TippingCRl2W(j, m, dwSlewH)
            End If
            LoTippingC2W = LoTip2W
            HiTippingC2W = HiTip2W
            LoTippingC1W = LoTip1W
            HiTippingC1W = HiTip1W
            ' With interpolation the one-wheel value comes from it only when it loaded and is
            ' positive, else 0.
            If dwCantGradInter = 1 Then
                dwTipType = dwTipType Or 4
                If (LoadedFlag And dblRBxHi > 0.0) Then
                    dblMlt1w = dblRBxHi
                Else
                    dblMlt1w = 0.0
                End If
            Else
                If Not LoTip1W.TypedLoad = 0.0 And Not HiTip1W.TypedLoad = 0.0 Then
                    dblMlt1w = DoTipData(LoTip1W, HiTip1W)  ' Patched for main cwt out stuff at end of table 1 wheel
                    dwTipType = dwTipType Or 4
                End If
            End If

            ' Two-wheel tipping needs both two-wheel rows to have data, so dwAxleLocked = 1; it
            ' repeats the interpolation on that table or uses the direct rows.
            If Not LoTip2W.TypedLoad = 0.0 And Not HiTip2W.TypedLoad = 0.0 Then
                If dwCantGradInter = 1 Then
                    If dblFCantAngle <= -2.0 Then                                                   '   Allow for rounding errors -  sure!
                        j = 0
                    ElseIf dblFCantAngle < 2.0 Then
                        j = 1
                    Else
                        j = 2
                    End If
                    LoadedFlag = True
                    For recsetstart = 0 To 1
                        For m = 0 To 1
                            LoTipRow = TippingCRl2W(j, m, dwSlewL)     ' Low 1 wheel tip
                            HiTipRow = TippingCRl2W(j, m, dwSlewH)     ' hi 1 wheel tip
                            TipTabLo(m) = DoTipData(LoTipRow, HiTipRow)  ' Patched for main cwt out stuff at end of table 1 wheel
                            presudoTip(m) = (LoTipRow.Grad + HiTipRow.Grad) / 2.0
                            TipTabHi(m) = (LoTipRow.Cant + HiTipRow.Cant) / 2.0
                        Next m
                        factor = presudoTip(1) - presudoTip(0)                   '     between curves
                        If factor > 0.0 Then
                            frac1 = (dblFGradAngle - presudoTip(0)) / factor
                            TrapOflo(frac1)
                            TipTabLoT(recsetstart) = frac1 * (TipTabLo(1) - TipTabLo(0)) + TipTabLo(0)     ' Kill data for current row with grad
                            TipTabHiT(recsetstart) = frac1 * (TipTabHi(1) - TipTabHi(0)) + TipTabHi(0)     ' Kill data for current row with grad
                        Else
                            TipTabLoT(recsetstart) = 0.0
                            LoadedFlag = False
                        End If
                        j = j + 1
                    Next recsetstart
                    factor2 = TipTabHiT(1) - TipTabHiT(0)     ' g cant grad interpolation - not effected by cwt position
                    If factor2 > 0.0 Then
                        frac1 = (dblFCantAngle - TipTabHiT(0)) / factor2 ' factoring for final extrapolation
                        TrapOflo(frac1)
                        dblMlt2w = frac1 * (TipTabLoT(1) - TipTabLoT(0)) + TipTabLoT(0)     ' Kill data for current row with grad
                    Else
                        LoadedFlag = False
                    End If

                    dwTipType = dwTipType Or 8


                    If Not LoadedFlag Then
                        dblMlt2w = 0.0
                        If dwEmulation = 1 And dwNoHardware = 0 Then
                            Console.WriteLine("Two wheel tip interpolation failed")
                        End If
                    End If
                    If dwEmulation = 1 And dwNoHardware = 0 Then
                        Console.WriteLine(String.Format("2 Wheel Max Cap {0} at slew {1}, cant {2}, grad {3}", Math.Round(dblMlt2w, 0), dblSlewAngle, dblFCantAngle, dblFGradAngle))
                    End If
                Else
                    dblMlt2w = DoTipData(LoTip2W, HiTip2W)
                    dwTipType = dwTipType Or 8
                End If
            End If
        End If

        ' Duty defaults to road, with its own value on stabilisers. On rail, LUL drops the
        ' two-wheel result, an unlocked axle uses the unlocked rail or low-rail value, and a
        ' locked axle picks by tip type.
        dwDutyPerCent = dwDutyPerCentRd
        If dwStabDuty = 1 Then
            dwDutyPerCent = dwDutyPerCentStab
        ElseIf (dwRoadDuty = 0) Then

            If dwLUL = 1 Then
                dwDutyPerCent = dwDutyPerCentLUL '     Not sure about models yet kg
                If dwTipType = 12 Then dwTipType = 4
            ElseIf dwAxleLocked = 0 Then
                If dwLoRail = 0 Then
                    dwDutyPerCent = dwDutyPerCentRlUlkd     '     Not sure about models yet kg
                Else
                    dwDutyPerCent = dwDutyLoRlUlkd     '     Not sure about models yet kg
                End If
            Else
                ' With both models the lower rated value wins: 10000 at 75 percent gives 7500 and
                ' 9000 at 85 percent gives 7650, so type 4 stays.
                If dwTipType = 12 Then  '     Both types so find least
                    temp1 = dblMlt1w - dblMlt1w * (100 - dwDutyPerCentRlLkd1W) / 100.0
                    temp2 = dblMlt2w - dblMlt2w * (100 - dwDutyPerCentRlLkd2W) / 100.0
                    If temp1 < temp2 Then
                        dwTipType = 4
                    Else
                        dwTipType = 8
                        If dwEmulation = 1 And dwNoHardware = 0 Then
                            Console.WriteLine("2 wheel tip is lower")
                        End If
                    End If
                End If
                ' dwTipType − 4 is 0 for one-wheel and 4 for two-wheel; other values keep the road
                ' default.
                Select Case dwTipType - 4
                    Case 0
                        If dwLoRail = 0 Then
                            dwDutyPerCent = dwDutyPerCentRlLkd1W
                        Else
                            dwDutyPerCent = dwDutyLoRlLkd1W
                        End If
                    Case 4
                        If dwLoRail = 0 Then
                            dwDutyPerCent = dwDutyPerCentRlLkd2W
                        Else
                            dwDutyPerCent = dwDutyLoRlUlkd    '    Not sure about models yet kg
                        End If
                End Select
            End If
        End If

        ' A row pair is pressure-limited when PLtd is 1 on both slew rows; a one-wheel pair
        ' switches to the hydraulic duty and type 4.
        ltyp = 0
        rectyp = 0
        If Not LoTip1W.TypedLoad = 0.0 And Not HiTip1W.TypedLoad = 0.0 And LoTip1W.PLtd = 1 And HiTip1W.PLtd = 1 Then ltyp = 1
        If Not LoTip2W.TypedLoad = 0.0 And Not HiTip2W.TypedLoad = 0.0 And LoTip2W.PLtd = 1 And HiTip2W.PLtd = 1 Then rectyp = 1

        If ltyp = 1 Then
            dwDutyPerCent = dwDutyPerCentHyd
            dwTipType = 4
        ElseIf rectyp = 1 Then
            If dwRoadDuty = 0 Then
                If dwLUL = 0 Then
                    dwDutyPerCent = dwDutyPerCentRlLkd1W
                    dwTipType = 4
                End If
            End If
        End If
        ' Type 0 or any unmatched value falls back to the one-wheel result, which stays 0 if no
        ' data was found.
        Select Case dwTipType - 4
            Case 0
                dblMlt = dblMlt1w
            Case 4
                dblMlt = dblMlt2w
            Case Else
                dwTipType = 4               '   Whaterv we end up with
                dblMlt = dblMlt1w
        End Select

        If Not (dwTandLift And 1) = 0 Then
            dwDutyPerCent = dwDutyPerCent * 0.66666
        End If

        dwPressLtd = 0
        ' Rated capacity is dblMlt times dwDutyPerCent percent: 8000 at 75 percent loses 2000 and
        ' rates 6000.
        dblReduction = dblMlt * (100 - dwDutyPerCent) / 100.0
        dblRatedCap = dblMlt - dblReduction
        ' A set dwError caps the rating at dblErrCap and skips every other limit below.
        If dwError = 1 Then
            If dblRatedCap > dblErrCap Then dblRatedCap = dblErrCap
        Else
            If dwLowCapIp = 1 Then
                If dblRatedCap > dblInputMaxLd Then dblRatedCap = dblInputMaxLd
            End If
            ' Maxima by dwHookOn: 3 chooses extended or retracted by dwExtnRaw, 2 and 1 their own,
            ' others the general one; each applies only when its enable flag is 1.
            If dwHookOn = 3 Then           '   Centre winch so no change for centre winch
                If dwExtnRaw >= 20 Then
                    If dwExtendedMaxOn = 1 Then
                        If dblRatedCap > dblExtendedMax Then dblRatedCap = dblExtendedMax
                    End If
                Else
                    If dwRetractedMaxOn = 1 Then
                        If dblRatedCap > dblRetractedMax Then dblRatedCap = dblRetractedMax
                    End If
                End If
            ElseIf dwHookOn = 2 Then
                If dwQHRatedMaxOn = 1 Then
                    If dblRatedCap > dblQHRatedMax Then dblRatedCap = dblQHRatedMax
                End If
            ElseIf dwHookOn = 1 Then
                If dwALPRatedMaxOn = 1 Then
                    If dblRatedCap > dblALPRatedMax Then dblRatedCap = dblALPRatedMax
                End If
            Else
                If dwRatedMaxOn = 1 Then
                    If dblRatedCap > dblRatedMax Then dblRatedCap = dblRatedMax
                End If
            End If
            If ExtensionToCanSensors(0).FilteredAndCalibratedValue < dblShorterExtn Then
                If dblRatedCap > dblShorterRatedMax Then dblRatedCap = dblShorterRatedMax
            End If
            ' At 100 percent duty the rating becomes dblMlt itself, replacing the caps above and
            ' skipping the margin and hydraulic steps.
            If dwDutyPerCent = 100 Then
                dblRatedCap = dblMlt
            Else
                ' A tipping value of 99999 or more, the starting value in DoTipData, rates 99950
                ' regardless of the caps above.
                If dblMlt >= 99999.0 Then dblRatedCap = 99950.0
                MargApplied = 0

                ' With dw500KgOn the reduction, counted after the caps, is raised to at least
                ' dblCapMargin on rail duty without pressure limiting, LUL or stabilisers: dblMlt
                ' 6000 rated 5700 with a margin of 500 gives 5500 and MargApplied = 1. The result
                ' is floored at zero.
                If (dw500KgOn = 1) Then
                    dblReduction = dblMlt - dblRatedCap
                    If (dwRoadDuty = 0 And ltyp = 0 And dwLUL = 0 And dwStabDuty = 0) Then
                        If dblReduction < dblCapMargin Then
                            dblReduction = dblCapMargin
                            MargApplied = 1
                        End If
                    End If
                    dblRatedCap = dblMlt - dblReduction
                    If dblRatedCap < 0 Then dblRatedCap = 0.0
                End If
                If Not ltyp = 0 Then dwPressLtd = 1 '     movedhere so tJD values are retained.
                ' The hydraulic ceiling dblHydLoadMax from DoRam, scaled for tandem lifts, caps
                ' the rating last; when it applies dwPressLtd is set and the margin flag cleared.
                If dwDualHydLimOn = 1 Then
                    If Not (dwTandLift And 1) = 0 Then
                        temp = dblHydLoadMax * 0.66666
                    Else
                        temp = dblHydLoadMax
                    End If
                    If dblRatedCap > temp Then
                        dblRatedCap = temp
                        dwPressLtd = 1
                        MargApplied = 0
                    End If
                End If
            End If
        End If
        dwBoomLtd = 0

        ' With dwAltDipOpt of 6 or more a boom limit is looked up from roll, boom angle (predicted
        ' ahead when the rules are enabled), extension and minimum length, scaled by
        ' dwDutyPerCentBoom percent. dblCarryLim takes the lowest of rating, boom limit (dwBoomLtd
        ' = 1) and, with the rules enabled, DoRam's dblCapMaxCyl (dwBoomLtd = 2).
        If dwAltDipOpt >= 6 Then
            If dwWelvetixLimitingRulesEnable = 1 Then
                dblPreemptiveTeleBoomAngle = PreemptiveTeleBoomAngle()
                If dwEmulation = 1 And dwNoHardware = 1 Then Console.WriteLine(String.Format("dblPreemptiveTeleBoomAngle = {0} ", dblPreemptiveTeleBoomAngle))
            Else
                dblPreemptiveTeleBoomAngle = dblFDipperA
            End If
            ' Static, so a failing lookup is logged once per run while dblErrLimit is used as the
            ' limit on each failure.
            Static eramErr As Boolean = False
            Try
                dblBoomLimit = CraneBoomLimits.BoomLimit(dblAbsRollA, dblPreemptiveTeleBoomAngle, ExtensionToCanSensors(0).FilteredAndCalibratedValue, ExtensionToCanSensors(0).MinLength)
                dblBoomLimit = dblBoomLimit * dwDutyPerCentBoom / 100.0
            Catch e As Exception
                dblBoomLimit = dblErrLimit
                If Not eramErr Then
                    eramErr = True
                    LogStr = e.Message & " @ " & Date.Now
                    planning.LogToFile("logfile.csv", 0)
                End If
            End Try
            If dwError = 1 Then dblBoomLimit = dblErrLimit
            dblCarryLim = dblRatedCap
            If dblCarryLim > dblBoomLimit Then
                dblCarryLim = dblBoomLimit
                dwBoomLtd = 1
            End If
            If dblCarryLim > dblCapMaxCyl And dwWelvetixLimitingRulesEnable = 1 Then
                dblCarryLim = dblCapMaxCyl
                dwBoomLtd = 2
            End If
        End If
        ' 4000 against a rating of 5000 gives 80; a rating of zero or less gives 0 instead of
        ' dividing.
        If dblRatedCap > 0.0 Then
            dblIndPerCent = dblMl / dblRatedCap * 100.0
            TrapOflo(dblIndPerCent)
        Else
            dblIndPerCent = 0.0
        End If
        isSuperOverloaded = False
        ' At superOverloadDuty 110 and a rating of 5000, any load above 5500 sets the flag.
        If dblMl > (dblRatedCap * superOverloadDuty / 100) Then isSuperOverloaded = True

    End Sub
    ''' <summary>
    ''' Reduces a capacity linearly beyond an end radius: each unit of hook radius (in thousands)
    ''' past dblEndPt removes dblReducer percent. dblEndPt 6, dblReducer 5 and radius 8000 give a
    ''' factor of 90. The alternate pair applies only with dwDualReducerOn set and the axle
    ''' unlocked; inside the end point the value is returned unchanged.
    ''' </summary>
    Function DoPercentPerM(ByVal mldt As Double) As Double
        Dim raddr As Double, factor As Double
        '   Note loads  < 1000 will be lost to 3 significant digits by format 3s

        raddr = dblRadiusHook / 1000.0
        If (dwDualReducerOn = 0 Or dwAxleLocked = 1) Then       '   Fixed alt points

            If raddr > dblEndPt Then
                factor = 100.0 - (raddr - dblEndPt) * dblReducer
                mldt = mldt * factor / 100.0
            End If
        Else
            If raddr > dblAltEndPt Then
                factor = 100.0 - (raddr - dblAltEndPt) * dblAltReducer
                mldt = mldt * factor / 100.0
            End If
        End If
        Return mldt
    End Function
    ''' <summary>
    ''' Converts a pair of tipping rows into the load that tips the machine, balancing dblMcrn at
    ''' (dblXcrn, dblZcrn) against the load at (dblXld, dblZld). Either row without data gives 0.
    ''' The radial method interpolates a tip radius by slew and balances along the load direction;
    ''' the other treats the rows' (x, z) points as a tipping line. The result passes through
    ''' DoPercentPerM.
    ''' </summary>
    Function DoTipData(ByRef L As TippingCS, ByRef H As TippingCS) As Double
        If L.TypedLoad = 0.0 Or H.TypedLoad = 0.0 Then
            Return 0.0
        Else
            Dim ms0 As Double, ms1 As Double, ms2 As Double      '    temp returns
            Dim mtip As Double
            Dim cwt As Double, xcwt As Double, zcwt As Double
            Dim xld As Double, zld As Double

            ' PATCH FOR MAIN CWT AND TIES
            cwt = dblMcrn '     Mass of counterweight if interpolated for main cwt and hyd ties
            xcwt = dblXcrn
            zcwt = dblZcrn
            xld = dblXld
            zld = dblZld
            ' 99999 remains when no balance is found: a load inside the tip radius or on the
            ' tipping line.
            mtip = 99999.0
            If dwRadMethod = 1 Or dwStabDuty = 1 Then

                ' Recomputes dblRld and dblRr into the shared variables from the same plan values.
                dblRld = Math.Sqrt(xld * xld + zld * zld)           '     Find Radius and slew correct (not yet sure of this fairly crude stuff.!
                If (dblRld <> 0.0) Then
                    dblRr = (xcwt * xld + zcwt * zld) / dblRld       '     Find radius to CW
                    TrapOflo(dblRr)
                    ' Tipping radius is interpolated linearly by slew between the two rows.
                    ' Rows 35 and 0 (350 and 0) are 10 degrees apart across 360.
                    ms1 = H.Slew - L.Slew
                    ' ms1 is the rows' slew spacing, wrapped so rows 350 and 0 give 10; ms2 is how
                    ' far the slew is past the low row, so slew 355 takes the radius halfway
                    ' between the rows.
                    If ms1 < 0.0 Then ms1 += 360.0
                    ms2 = dblSlewAngle - L.Slew
                    If Not ms1 = 0.0 Then
                        dblTipR = L.r + (H.r - L.r) * ms2 / ms1
                    Else
                        dblTipR = L.r
                    End If
                    TrapOflo(dblTipR)
                    ' Balance about the tip radius, load × (dblRld − tip) = machine × (tip −
                    ' dblRr): a machine of 10000 at 1, tip 2 and load at 6 give 10000 × 1 / 4 =
                    ' 2500. A machine centre beyond the tip gives a negative value, printed in
                    ' emulation.
                    If dblTipR < dblRld Then
                        ms0 = (dblRr - dblTipR) / (dblTipR - dblRld)
                        TrapOflo(ms0)
                        mtip = cwt * ms0        '  mass receded 
                        If mtip < 0.0 And dwEmulation = 1 And dwNoHardware = 0 Then
                            If mtip < 0 Then
                                Console.WriteLine(String.Format("Note: negative Max Cap {0} at slew {1}, cant {2}, grad {3}", Math.Round(mtip, 0), dblSlewAngle, dblFCantAngle, dblFGradAngle))
                            End If
                        End If
                    End If
                End If
            Else
                ' ms1 and ms2 are cross products proportional to the signed distances of load and
                ' machine centre from the line through L and H; their ratio times the machine mass
                ' is the tipping load. With the line at x = 2, load at 6 and machine at 1, ms0 =
                ' 1/4 and 10000 gives 2500, as in the radial case. A ratio of zero or less gives
                ' 0.
                ms1 = (H.z - L.z) * (xld - L.x) - (H.x - L.x) * (zld - L.z)
                If Not ms1 = 0.0 Then
                    ms2 = (H.x - L.x) * (zcwt - L.z) - (H.z - L.z) * (xcwt - L.x)
                    ms0 = ms2 / ms1
                    TrapOflo(ms0)
                    If ms0 > 0 Then
                        mtip = ms0 * cwt        '  mass receded
                    Else
                        mtip = 0.0
                    End If
                End If
            End If

            Return DoPercentPerM(mtip)
        End If
    End Function
    ''' <summary>
    ''' Clears dwBackwards and BStabIcon, then sets both to 1 when CheckUnstable reports
    ''' instability.
    ''' </summary>
    Sub DoBackwards()
        Static BackStability As Boolean
        Dim root1 As Boolean
        Dim root2 As Boolean
        root1 = False
        root2 = True
        dwBackwards = 0
        BStabIcon = 0

        ' Now the icon is used on the lhs which intimates possible 

        If dwCalcBStabEn = 1 Then
            If DoCalcBack() = 1 Then Exit Sub
        End If

        ' So update the plc type recordsets to include hyd rams and cwt - see ing national requirements
        BackStability = CheckUnstable(dwAxleLocked)

        If BackStability = True Then
            dwBackwards = 1
            BStabIcon = 1
        Else
            dwBackwards = 0
            BStabIcon = 0
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Reports backward instability from two states: extension (checked only when dblSb = 0) and
    ''' angle (only off road duty, stabiliser pattern not 15 and dblSb positive), each read at index
    ''' 0 when auth holds and 1 otherwise. A check that does not apply is set to Stable, so the
    ''' result is True only when an applying check is not Stable; both states stay in shared
    ''' variables.
    ''' </summary>
    Function CheckUnstable(axleLocked As Integer) As Boolean
        Dim unstable As Boolean = True
        Dim auth As Boolean

        ' With blnIgnoreRoadDutyBackStability set, road duty or pattern 15 returns False at once,
        ' leaving both states unchanged.
        If blnIgnoreRoadDutyBackStability AndAlso (dwRoadDuty = 1 OrElse dwStabPatt = 15) Then Return False
        ' auth comes from dwCWtBits = 1 when dwCwtOpt = 2, otherwise from an unlocked axle.
        If dwCwtOpt = 2 Then
            auth = (dwCWtBits = 1)
        Else
            auth = (axleLocked = 0)
        End If
        eExtensionBackStabilityState = ExtensionBackStability.eStablityState.Stable
        If dblSb = 0.0 Then                  '    Check stability if there is an extension stub
            If auth Then
                eExtensionBackStabilityState = ExtensionBackStabilities(0).StabilityState
            Else
                eExtensionBackStabilityState = ExtensionBackStabilities(1).StabilityState
            End If
        End If

        If (dwRoadDuty = 0 And Not dwStabPatt = 15 And dblSb > 0.0) Then                  '    Check stability in Angle case
            If auth Then
                eAngleBackStabilityState = AngleBackStabilities(0).StabilityState
            Else
                eAngleBackStabilityState = AngleBackStabilities(1).StabilityState
            End If
        Else
            eAngleBackStabilityState = AngleBackStability.eStablityState.Stable
        End If

        unstable = eAngleBackStabilityState <> AngleBackStability.eStablityState.Stable Or eExtensionBackStabilityState <> ExtensionBackStability.eStablityState.Stable

        Return unstable
    End Function
    ''' <summary>
    ''' Loads one tipping row's angles, load, extension and position into the live shared state,
    ''' reruns SlewTrig, DoArm and DoMcCogs, and writes the combined plan x, z and r back into the
    ''' row. The live values it sets, including the first extension reading, dblMl and dwPressLtd,
    ''' reflect the row until recalculated.
    ''' </summary>
    Sub CalculateTip(ByRef RowRead As TippingCS)
        Static dwt31 As Integer

        dblPreBoomA = RowRead.Stub                ' Not sure this has any effect
        dblFPreBoomA = dblPreBoomA
        dblForeBoomA = RowRead.Fore
        dblFForeBoomA = dblForeBoomA

        dblDipperA = RowRead.Dipper           '    Note will need altering to cope with cwt option that cal other number
        dblFDipperA = dblDipperA
        dblFAltDipperA = dblDipperA
        dblSlewAngle = RowRead.Slew
        dblCantAngle = RowRead.Cant
        dblFCantAngleR = dblCantAngle
        dblGradAngle = RowRead.Grad
        dblFGradAngleR = dblGradAngle
        dblMl = RowRead.TypedLoad
        dwPressLtd = RowRead.PLtd
        dblCWtPos = RowRead.CWt
        ExtensionToCanSensors(0).FilteredAndCalibratedValue = RowRead.Extn
        ' The turret sensor flag is held at 0 so SlewTrig uses the row's gradient and cant
        ' unrotated, then restored.
        dwt31 = dwTurretSensor  '     to prevent rad during tip
        dwTurretSensor = 0
        SlewTrig()
        dwTurretSensor = dwt31
        DoArm()
        DoMcCogs()
        ' RowRead is ByRef, so these writes update the caller's row; they are the x, z and r that
        ' DoTipData reads.
        RowRead.x = dblXall
        RowRead.z = dblZall
        RowRead.r = dblRall
        Exit Sub
    End Sub

    ''' <summary>
    ''' Compares paired sensor readings and the calculated arm position with recorded values, sets a
    ''' flag per mismatch, and after more than dwRepeatsFlt consecutive mismatching calls raises
    ''' dwSafeMis or dwTandMis. Radius, height and some board tests wait until the stillness
    ''' countdown reaches zero, so readings taken while the arm moves are not flagged.
    ''' </summary>
    Sub DoMismatch()
        Static prevSlewAngle As Double
        Static prevPreBoomAngle As Double
        Static prevForeBoomAngle As Double
        Static prevAltDipperAngle As Double
        Static prevDipperAngle As Double
        Static prevSpd As Double
        Static dwtilt As Integer
        ' Does safety mismatch stuff
        Dim laccel As Int64 = 0


        ' dwStopped is -1 when both boom velocities are under 0.1, or just the dipper without a
        ' dblSb section; otherwise 0.
        dwStopped = 0
        If (Math.Abs(dblFPreBoomAVel) < 0.1 Or dblSb = 0.0) And Math.Abs(dblFDipperAVel) < 0.1 Then
            dwStopped = -1
        End If

        If dwStoppedCounter Is Nothing Then
            dwStoppedCounter = dwCountDown
        End If

        If LastDateTime Is Nothing Then
            LastDateTime = Date.Now
        End If


        ' DateDiff on "s" counts second boundaries crossed, so laccel stays 0 until the clock
        ' passes the next second.
        laccel = DateDiff("s", LastDateTime, Date.Now)


        ' The countdown runs only while each angle moves under 0.5 since the last call, the slew
        ' under dblSlewMisLim, and speed within 0.5 (checked only with dwBoxUnit = 2); any larger
        ' change restarts it. With dwCountDown 10 it reaches 0 about ten seconds after the arm
        ' stops.
        If Math.Abs(prevPreBoomAngle - dblPreBoomA) < 0.5 And
               Math.Abs(prevForeBoomAngle - dblForeBoomA) < 0.5 And
               Math.Abs(prevAltDipperAngle - dblAltDipperA) < 0.5 And
               Math.Abs(prevDipperAngle - dblDipperA) < 0.5 And
               Math.Abs(GetSlewDiff(dblSlewAngle, prevSlewAngle)) < dblSlewMisLim And
               (Math.Abs(dblSpd - prevSpd) < 0.5 Or Not dwBoxUnit = 2) Then
            If laccel > 0 Then
                If dwStoppedCounter > 0 Then
                    If (dwStoppedCounter > laccel) Then
                        dwStoppedCounter -= laccel
                        If dwEmulation = 1 And dwNoHardware = 0 Then
                            Console.WriteLine(String.Format("dwStoppedCounter = {0} ", dwStoppedCounter))
                        End If
                    Else
                        dwStoppedCounter = 0
                    End If
                End If
            End If
        Else
            dwStoppedCounter = dwCountDown
        End If

        prevSlewAngle = dblSlewAngle
        prevSpd = dblSpd
        prevPreBoomAngle = dblPreBoomA
        prevForeBoomAngle = dblForeBoomA
        prevAltDipperAngle = dblAltDipperA
        prevDipperAngle = dblDipperA

        ' LastDateTime advances only after a whole second, so calls less than a second apart still
        ' add up to whole-second steps.
        If laccel >= 1 Then
            LastDateTime = Date.Now
        End If
        dwTandMis = 0
        dwSafeMis = 0
        dwCWtMis = 0
        dwRadMis = 0
        dwHgtMis = 0
        dwSlwMis = 0
        dwPreMis = 0
        dwForMis = 0
        dwDipMis = 0
        dwBrdMis = 0
        dwBrdLst = 0
        dwOffsetMis = 0

        dwCantMis = 0           '   don't trap these until we know safeties are there
        dwGradMis = 0
        ' In this version of code they are all exclusive - In next version of code more than one level of fault may be detectable
        dwSafetyOffOp = 1
        dwSlewFastestOp = 1
        ' In emulation the recorded radius and height come from the calculated arm, so those
        ' mismatches are zero.
        If dwEmulation = 1 Then
            dblHeightRcd = dblArmHeight
            dblRadiusRcd = dblArmRadius                 '     In emulation we can't take cant/grad sensor outputs and use them to correct arm level.
        End If
        ' With dwCwtOpt = 1 the two positions are compared, and either raw reading at 1023 or more
        ' also counts as a mismatch.
        If dwCwtOpt = 1 Then     '    Picked up directly, not from dangle
            If dblCWtMisLim > 0.0 Then
                If dwCWtRaw >= 1023 Or dwCWtRaw2 >= 1023 Then dwCWtMis = 1 '     Trap any maxout oprtation
                dblCWtMis = Math.Abs(dblCWtPos2 - dblCWtPos)
                If dblCWtMis > dblCWtMisLim Then
                    dwCWtMis = 1
                End If
            End If
        End If

        ' Differences are made positive and wrapped to at most 180: 359 against 1 gives 358, then
        ' 2.
        dblCantMis = dblFCantAngleR - dblFCantAngleRS
        If dblCantMis < 0.0 Then dblCantMis = -dblCantMis
        If dblCantMis > 180.0 Then dblCantMis = 360.0 - dblCantMis
        dblGradMis = dblFGradAngleR - dblFGradAngleRS
        If dblGradMis < 0.0 Then dblGradMis = -dblGradMis
        If dblGradMis > 180.0 Then dblGradMis = 360.0 - dblGradMis

        If dwDualCG = 1 Then
            If dblCantMis > dblCGMisLim Then dwCantMis = 1
            If dblGradMis > dblCGMisLim Then dwGradMis = 1
        End If

        dblSlewMis = dblSlewAngle - dblSlewRcd
        If dblSlewMis < 0.0 Then dblSlewMis = -dblSlewMis
        If dblSlewMis > 180.0 Then dblSlewMis = 360.0 - dblSlewMis

        ' With safety disabled the method stops after the angle differences, before any radius,
        ' height, angle or board flag can be set.
        If dwSafetyEn = 0 Then
            Exit Sub            '  OK for now but we must do something better for a function key to allow change
        End If

        dblRadiusMis = Math.Abs(dblArmRadius - dblRadiusRcd)

        If dwSlewHardware = 3 Then
            dblHeightMis = Math.Abs(dblArmHeight - dblHeightRcd)
        Else
            dblHeightMis = Math.Abs(dblHeight - dblHeightRcd)
        End If


        dblPreMis = dblPreBoomA - dblPreBoomAS
        If dblPreMis < 0.0 Then dblPreMis = -dblPreMis
        If dblPreMis > 180.0 Then dblPreMis = 360.0 - dblPreMis
        dblForeMis = dblForeBoomA - dblForeBoomAS
        If dblForeMis < 0.0 Then dblForeMis = -dblForeMis
        If dblForeMis > 180.0 Then dblForeMis = 360.0 - dblForeMis
        dblDipperMis = dblDipperA - dblDipperAS
        If dblDipperMis < 0.0 Then dblDipperMis = -dblDipperMis
        If dblDipperMis > 180.0 Then dblDipperMis = 360.0 - dblDipperMis

        If dwOpConfig = 10 Then
            dblOffsetMis = dblOffsetAngle - dblOffsetAngleS
            If dblOffsetMis < 0.0 Then dblOffsetMis = -dblOffsetMis     '  not sure about bounds here
            If dblOffsetMis > 180.0 Then dblOffsetMis = 360.0 - dblOffsetMis
            If dblOffsetMis > dblAngleMisLim Then

                dwOffsetMis = 1
            End If
        End If
        ' Without slew or height limiting, with dwSafetyLimits = 1 and no wall on, the method
        ' clears dwSafetyWallsOn and stops; a slew limit clears dwSlewFastestOp.
        If dwslewlim = 0 Then           '     slew not limited 

            If dwSafetyLimits = 1 Then

                If dwheightlim = 0 Then        '     height not ltd
                    If dwWallonLeft = 0 Then
                        If dwWallonRight = 0 Then
                            dwSafetyWallsOn = 0 '     off fastest, with walls some level of height off
                            Exit Sub
                        End If
                    End If
                End If
            End If
        Else
            dwSlewFastestOp = 0
        End If
        dwSafetyWallsOn = 1
        dwSafetyOffOp = 0

        If dblSlewMis > dblSlewMisLim Then dwSlwMis = 1 '     Slew mismatch greater than pre-set limit only

        ' Radius and height mismatches count only once the countdown has reached 0.
        If dblRadiusMis > dblRadMisLim And dwStoppedCounter = 0 Then
            dwRadMis = 1
        End If

        If dblHeightMis > dblHgtMisLim And dwStoppedCounter = 0 Then
            dwHgtMis = 1
        End If

        ' From safety version 68 the board test depends on the grouping: with dwHeightSG set a
        ' clear CHGFLAG bit while still, with dwSlewSG = 1 a set SLWRE bit, otherwise CTLARE bits
        ' not all set while still. Earlier versions test the flags only when dwSlewSG is non-zero.
        If dwMod2SafetyVers >= 68 Then

            If Not dwHeightSG = 0 Then
                If (dbSafeFlags And CHGFLAG) = 0 And dwStoppedCounter = 0 Then
                    dwBrdMis = 1 '     Safes, cwt or tie flags mismatch (two board safeties)
                    ReportSystemErrors.ReportSystemError("DoMismatch: height/rad mismatch")
                End If
            ElseIf dwSlewSG = 1 Then
                If (dbSafeFlags And SLWRE) = SLWRE Then
                    dwBrdMis = 1 '     Safes, cwt or tie flags mismatch (two board safeties)
                    ReportSystemErrors.ReportSystemError("DoMismatch: Slew mismatch")
                End If

            Else
                If (dbSafeFlags And CTLARE) <> CTLARE And dwStoppedCounter = 0 Then dwBrdMis = 1 '     Safes, cwt or tie flags mismatch (three board safeties)

            End If
        ElseIf Not dwSlewSG = 0 Then
            If (dbSafeFlags And (CHGFLAG Or SLWRE)) <> (CHGFLAG Or SLWRE) Or ((dbSafeFlags And SLWRE) = SLWRE) Or ((dbSafeFlags And BRDTST) = BRDTST) Then 'added brdtst flag - can be present a lot of time
                dwBrdMis = 1
                ReportSystemErrors.ReportSystemError("DoMismatch: Flags mismatch")
            End If
        End If

        ' Add max cwt in start-up stuff

        If dwSafetyAngles = 1 Then
            If Not dblSb = 0.0 And Math.Abs(dblPreMis) > dblAngleMisLim Then dwPreMis = 1
            If Math.Abs(dblDipperMis) > dblAngleMisLim Then dwDipMis = 1
        End If
        ' The slew group counts slew and board flags, the height group all but slew, and otherwise
        ' every flag.
        If dwSlewSG = 1 Then        '     Slew gives timeout version
            dwtilt = dwSlwMis Or dwBrdMis
        ElseIf Not dwHeightSG = 0 Then
            dwtilt = dwRadMis Or dwHgtMis Or dwPreMis Or dwForMis Or dwDipMis Or dwBrdMis Or dwOffsetMis
        Else
            dwtilt = dwRadMis Or dwHgtMis Or dwSlwMis Or dwPreMis Or dwForMis Or dwDipMis Or dwBrdMis Or dwOffsetMis

        End If

        ' dwCountMis counts consecutive mismatching calls and the cut is set only once it exceeds
        ' dwRepeatsFlt: with 2, the fourth such call in a row sets it, and any clean call resets
        ' the count. Hardware 3 sets dwSafeMis only below dbSafeCVers 128; other hardware sets
        ' dwTandMis.
        If dwtilt = 1 Then
            If dwCountMis <= dwRepeatsFlt Then
                dwCountMis += 1

            Else
                If dwSlewHardware = 3 Then
                    If dbSafeCVers < 128 Then
                        dwSafeMis = 1 '     Note on mixed safety we don't want to cut out on slew, so remove dw2 here if necessary
                    End If
                Else
                    dwTandMis = 1 '     Note on mixed safety we don't want to cut out on slew, so remove dw2 here if necessary
                End If

            End If
        Else
            dwCountMis = 0
        End If

        ' Bit &H80 of dwLerrorS sets dwSafeMis and dwBrdLst at once, without debounce, unless the
        ' service screen is open.
        If (dwLerrorS And &H80) = &H80 And blnInServiceScreen = False Then                '     boom up slew after shack
            dwSafeMis = 1 '     soldiers on after mismatch
            dwBrdLst = 1
        End If
    End Sub
    Function DoCalcBack() As Integer
        Return 0
    End Function
    ''' <summary>
    ''' Linear interpolation of y at x between (x1, y1) and (x2, y2), returning 1, or 0 with y
    ''' unchanged when either y is zero. The fraction is left in dblInter for Interpa: 3500 between
    ''' 3000 and 4000 gives 0.5, and equal x1 and x2 give 0 and y = y1. It is not clamped, so x
    ''' outside the interval extrapolates.
    ''' </summary>
    Function Interp(ByVal x As Double, ByVal x1 As Double, ByVal x2 As Double, ByRef y As Double, ByVal y1 As Double, ByVal y2 As Double) As Integer
        Static LastXDiff As Double
        If y1 = 0.0 Or y2 = 0.0 Then
            Return 0
        Else

            LastXDiff = x2 - x1         '   Minimum x interval is now %10  so a different, simpler program to interpolate 
            ' It is not for any deration - but for actual model rated capacities.
            ' it is hopefully faster in the case of stabilised 360 slew values.
            If (LastXDiff <> 0.0) Then
                dblInter = (x - x1) / LastXDiff

                TrapOflo(dblInter)
            Else
                dblInter = 0.0
            End If
            y = (y2 - y1) * dblInter + y1
            Return 1 ' returns 1 if valid else 0
        End If
    End Function
    ''' <summary>
    ''' Uses the fraction the last Interp call left in dblInter, so it has to follow an Interp on
    ''' the same x; zero y values return 0 and leave y unchanged.
    ''' </summary>
    Function Interpa(ByRef y As Double, ByVal y1 As Double, ByVal y2 As Double) As Integer
        If y1 = 0.0 Or y2 = 0.0 Then
            Return 0
        Else
            y = (y2 - y1) * dblInter + y1
            Return 1 ' returns 1 if valid else 0
        End If
    End Function

    ''' <summary>
    ''' Sets CWtIcon and requests dwCwtAutoOp = 1 from the indicated load percentage, never clearing
    ''' the request; with dwCBStab = 1 only dwCWtInUSLt applies and the icon is off. A request needs
    ''' a position above 5. Returns 0 on every path.
    ''' </summary>
    Function DoAutoCWt() As Integer

        If dwCBStab = 1 Then
            CWtIcon = 0
            If dblIndPerCent < dwCWtInUSLt Then
                If dblCWtPos > 5.0 Then
                    dwCwtAutoOp = 1
                End If
            End If
        Else

            If dblIndPerCent > dwCWtOutLt Then
                '(not pressure limited		       ' high load so cwt in
                If dblCWtPos < 990.0 Then
                    CWtIcon = 1
                Else
                    CWtIcon = 1
                End If
            Else
                CWtIcon = 0
            End If

            If dblIndPerCent < dwCWtInLt Then
                ' NOTE HERE WE MUST ALSO TEST IF LOAD CHARECTERISTIC WITH CWT IN IS SMALLER AND ONLY SET REQUIRED IF IT IS
                If dblCWtPos > 5.0 Then
                    dwCwtAutoOp = 1

                End If
            End If
        End If

        Return 0
    End Function
    ''' <summary>
    ''' Gathers sensor, winch and multishift errors into bt but acts on them only while height or
    ''' slew limiting is on. A persistent error sets dwErrorCuts after more than dwRepeatsFlt
    ''' consecutive calls; a clean call clears the counter and the cut.
    ''' </summary>
    Sub DoFastError()
        Static bt As Integer

        dwErrorCuts = 0
        bt = 0

        dwLimited = dwheightlim Or dwslewlim
        dwSwivelErr = 0
        ' With the multishift option the two low-capacity inputs must agree, and neither may be
        ' set while limiting is on.
        If dwIP99Opt = 2 Then        '   Multishift option
            If Not dwLowCapIp = dwLowCapIp2 Then dwSwivelErr = 1 '     Trap any difference between winch systems
            If Not dwLimited = 0 Then
                If dwLowCapIp = 1 Or dwLowCapIp2 = 1 Then dwSwivelErr = 1 '     Trap any reduced capacity condition when height/slew ltd
            End If
            If dwSwivelErr = 1 Then bt = 1
        End If

        If (dwBadZ = 1) Then bt = 1
        If dwOpConfig = 10 And Not dwErrAltDipperS = 0 Then bt = 1
        If Not dwErrDipperS = 0 Then bt = 1
        If Not dwErrForeBoomS = 0 Then bt = 1
        If Not dwErrPreBoomS = 0 Then bt = 1
        If dwOpConfig = 10 And Not dwErrAltDipper = 0 Then bt = 1
        If Not dwErrDipper = 0 Then bt = 1
        If Not dwErrForeBoom = 0 Then bt = 1
        If Not dwErrPreBoom = 0 Then bt = 1
        If (dwAerror And &H80) = &H80 And bslewteeth = 0 Then bt = 1
        If areBoomSensorsErrors() Or ExtensionToCanSensors(0).hasErrors Then bt = 1

        If (dwSingleDualWinchOption = 1) Then
            If dwWinchMismatch = 1 Then bt = 1
        End If

        If dwLimited = 0 Then bt = 0
        If Not bt = 0 Then
            If dwCountFlt <= dwRepeatsFlt Then
                dwCountFlt += 1

            Else
                dwErrorCuts = bt '    enough set "max seq"
            End If
        Else
            dwCountFlt = 0
            dwErrorCuts = 0
        End If
    End Sub
    ''' <summary>
    ''' True when bit &amp;H4 of dwAerror is set, bit &amp;H1 too when a dblSb section exists, and
    ''' the same bits of dwASerror with dwSlewHardware = 3.
    ''' </summary>
    Function areBoomSensorsErrors() As Boolean
        Dim result As Boolean = False
        If ((dwAerror And &H4) = &H4) Then result = True
        If Not dblSb = 0.0 Then
            If ((dwAerror And &H1) = &H1) Then result = True
        End If
        If dwSlewHardware = 3 Then
            If ((dwASerror And &H4) = &H4) Then result = True
            If Not dblSb = 0.0 Then
                If ((dwASerror And &H1) = &H1) Then result = True
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Predicts the boom angle dblTeleBoomLeadSecs ahead from the change since the previous call,
    ''' scaled by 7: 30 now and 29.9 before give 0.7, and a lead of 2 gives 31.4. The Static
    ''' previous angle starts at 0, so the first call treats the whole angle as change.
    ''' </summary>
    Function PreemptiveTeleBoomAngle() As Double
        Static prevDipperAngle As Double
        Dim result As Double

        dblTeleBoomVelocity = (dblDipperA - prevDipperAngle) * 7
        result = dblDipperA + (dblTeleBoomVelocity * dblTeleBoomLeadSecs)
        prevDipperAngle = dblDipperA
        Return result
    End Function

End Module
