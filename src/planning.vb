Imports System.IO
Module planning
    Public termstr As String = vbCrLf, dwStepped As Integer = 1, dblGradVal As Double, txtResult1 As String
    Public TargetLoad As Double, Calcount As Integer, Redfound As Boolean, dblStepped As Double, dwLiftNo As Integer

    ''' <summary>
    ''' Counts each recalculation.
    ''' </summary>
    Public Sub UpdatesHere()
        Calcount = Calcount + 1
        Planner.updates.DoArm()
        Planner.updates.DoRam()
        ' dblMl takes the target load after DoArm and DoRam and before DoMcCogs and DoTipping, so
        ' only the last two see TargetLoad.
        dblMl = TargetLoad
        Planner.updates.DoMcCogs()
        Planner.updates.DoTipping()
    End Sub

    ''' <summary>
    ''' Solves the pre-boom, foreboom and dipper angles for the target point. Returns 1 when a
    ''' solution has been written to the globals and 0 when none was found.
    ''' </summary>
    Function DoRadHgtStub105(pradiusmm As Double, pheightmm As Double) As Integer

        ' process:
        ' consider pre-boom angle steps
        ' determine foreboom angle needed to meet radius
        '  - from pre-boom angle we now can calc the dipper angle
        '  - from above we can calculate whether height is reached
        '  - if height is not reacheed step the pre-boom and try again until minimises
        Dim ysu, xsu, dsu As Double
        ' foreboom = XS, YS = sb
        Dim Sb As Double = dblSb
        ysu = Sb * Sb
        ' dipper = XF, YF = fb
        ' dblFb = sqrt((XF-XS)^2+(YF-YS)^2)
        Dim Fb As Double = dblFb
        xsu = Fb * Fb
        ' dipper = XD, YD = Db
        ' dblDb = sqrt((XF-XD)^2+(YF-YD)^2)
        Dim Db As Double = dblDb
        dsu = Db * Db

        Dim dblFTh, dblSTh, dbltemp, dblDTh, dblDTh1, dblHypot As Double
        Dim dwFTh, dwSTh As Integer
        Dim fFdblA, sodblA, kndblA, rFdblA, rodblA As Double
        Dim XFT, YFT, xfr, yfr As Double

        Static alldone As Boolean
        Dim fTgtHyp As Double

        ' The target is made relative to the pre-boom pivot, using the height origin chosen by
        ' dwRoadDuty and dwStabDuty.
        XFT = pradiusmm - dblXs
        If dwRoadDuty = 1 Then
            If dwStabDuty = 1 Then
                YFT = pheightmm - dblYsStab
            Else
                YFT = pheightmm - dblYs
            End If
        Else
            ' This is wrong - just copied from dblYs so all height measurements are suspect
            YFT = pheightmm - dblYsRl
        End If

        ' In this mode the target is moved back by dblAltDb plus the first extension sensor
        ' reading, and up by dblAltStep, before solving.
        If dwAltDipOpt >= 3 And dwHookOn = 3 Then
            XFT = XFT - dblAltDb - ExtensionToCanSensors(0).FilteredAndCalibratedValue
            YFT = YFT + dblAltStep
        End If

        alldone = False
        rFdblA = 0
        sodblA = 0
        rodblA = 0
        kndblA = 0
        ' setup as start params, we can seek better solutions later.
        ' so the processing occurs immediately when the a preboom angle is found
        dwFTh = CInt(dblStubBack)
        dwSTh = CInt(dblStubMin)
        ' The pre-boom steps in whole degrees from CInt(dblStubBack) down to CInt(dblStubMin). If
        ' the back limit is below the minimum the loop never runs and 0 is returned. CInt rounds
        ' halves to even, so 30.5 becomes 30.
        For n = dwFTh To dwSTh Step -1
            fFdblA = n
            ' so the angle is input to the triangle we create
            ' so at angle of preboom radius is xfr 
            dblFPreBoomA = fFdblA


            ' This is the pre-boom tip relative to its pivot, length Sb at angle n.
            dblFTh = fFdblA * (Math.PI / 180)
            xfr = Math.Cos(dblFTh) * Sb
            yfr = Math.Sin(dblFTh) * Sb
            Dim xdif, ydif As Double
            xdif = XFT - xfr
            ydif = YFT - yfr
            fTgtHyp = xdif * xdif + ydif * ydif
            If fTgtHyp < 0 Then
                Continue For
            Else
                ' hypotenuse length for x, y, radius 
                dblHypot = Math.Sqrt(fTgtHyp)
                ' angle above/below horiz of x, y vector (radius)
                dblDTh1 = Math.Atan2(ydif, xdif) * (180 / Math.PI)
                dbltemp = 2 * dblHypot * Fb
                ' This is zero when the target sits on the pre-boom tip or Fb is zero. Skipping
                ' the step avoids a division by zero.
                If dbltemp = 0 Then
                    Continue For
                End If
                ' Law of cosines for the angle at the foreboom pivot between the target line and
                ' the foreboom. Example: hypot 5000, Fb 3000, Db 4000 gives (25e6 + 9e6 - 16e6) /
                ' 30e6 = 0.6, about 53.1 degrees.
                dbltemp = (fTgtHyp + xsu - dsu) / dbltemp
                ' Outside -1..1 the triangle cannot close, because the target lies beyond Fb + Db
                ' or nearer than |Fb - Db|.
                If dbltemp < -1 Then
                    Continue For
                ElseIf dbltemp > 1 Then
                    Continue For
                Else
                    dblSTh = Math.Acos(dbltemp) * (180 / Math.PI)
                    ' dipper to dump link
                    dbltemp = 2 * Fb * Db
                    If (dbltemp = 0) Then
                        Continue For
                    End If

                End If ' acos(-1 => 1)
                ' Interior angle between foreboom and dipper. With the same numbers, (9e6 + 16e6 -
                ' 25e6) / 24e6 = 0, which is 90 degrees.
                dbltemp = (xsu + dsu - fTgtHyp) / dbltemp
                If dbltemp < -1 Then
                    Continue For
                ElseIf dbltemp > 1 Then
                    Continue For
                Else
                    dblDTh = Math.Acos(dbltemp) * (180 / Math.PI)
                    ' The limits are rounded to whole degrees and are exclusive, so an angle equal
                    ' to a limit is rejected.
                    If dblDTh <= CInt(dblDipperMin) Then
                        Continue For
                    End If

                    If dblDTh >= CInt(dblDipperMax) Then
                        Continue For
                    End If


                    dblSTh = dblDTh1 + dblSTh
                    ' Reassigning dwSTh does not move the loop end, which VB reads once on entry.
                    ' Example: dblSTh 73.1 at n = 30 gives 73 + 180 - 30 = 223.
                    dwSTh = CInt(dblSTh) + 180 - n
                    ' so forebooom pivot angle is given by interior angle of dwSTh
                    ' so this moves the foreboom pivot, not the foreboom angle wrt 90 deg!!!
                    If dwSTh <= CInt(dblForeMin) Then
                        Continue For
                    End If
                    If dwSTh >= CInt(dblForeMax) Then
                        Continue For
                    End If

                    ' a measurement of dipper angle wrt 0
                    ' previous calcs are based on triangle fB (foreboom sidose)
                    dblDTh1 = dblDTh + dblSTh - 180
                    ' This passes the unrounded dblSTh, not the integer dwSTh used in the limit
                    ' check.
                    Call SetAGlobs(fFdblA, dblSTh, dblDTh1)
                    UpdatesHere()

                    ' With dwDualHydLimOn at 0 the first feasible step, which is the highest
                    ' pre-boom angle, is accepted. Otherwise every feasible step runs a full
                    ' update and the one with the largest dblCarryLim is kept. Because kndblA
                    ' starts at 0, a carry limit of 0 or less is never kept.
                    If dwDualHydLimOn = 0 Then
                        Return 1
                    End If
                    If dblCarryLim > kndblA Then
                        ' save angle temps
                        alldone = True
                        kndblA = dblCarryLim
                        rFdblA = fFdblA
                        sodblA = dblSTh
                        rodblA = dblDTh1
                    End If

                End If
            End If ' HYP > 0
        Next
        ' The globals now hold the last step tried, so the best angles are written again and
        ' recalculated. On return 0 nothing is restored, and dblFPreBoomA holds the last angle
        ' tried.
        If alldone Then
            Call SetAGlobs(rFdblA, sodblA, rodblA)
            UpdatesHere()
            Return 1
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Angles are stored rounded to 0.1 degree. The foreboom is written only when dblMf is
    ''' non-zero. The dipper goes to the alt or the main set according to dwAltDipFit, and
    ''' dblEitherDipperA always receives it.
    ''' </summary>
    Sub SetAGlobs(a1 As Double, a2 As Double, a3 As Double)

        dblPreBoomA = Math.Round(a1, 1)
        dblFPreBoomA = dblPreBoomA
        dblPreBoomTarg = dblPreBoomA

        If dblMf <> 0 Then
            dblForeBoomA = Math.Round(a2, 1)
            dblFForeBoomA = dblForeBoomA
            dblForeBoomTarg = dblForeBoomA
        End If

        If dwAltDipFit = 1 Then
            dblAltDipperA = Math.Round(a3, 1)
            dblFAltDipperA = dblAltDipperA
            dblDipperTarg = dblAltDipperA
            dblEitherDipperA = dblAltDipperA ' in flump

        Else
            dblDipperA = Math.Round(a3, 1)
            dblFDipperA = dblDipperA
            dblDipperTarg = dblDipperA
            dblEitherDipperA = dblDipperA ' in flump
            If dwAltDipOpt >= 3 And dwHookOn = 3 Then
                dblAltDipperA = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' First-fit form of DoRadHgtStub105 without the alt dipper target shift. On failure it clears
    ''' dblCarryLim and zeroes the angles through SetAGlobs.
    ''' </summary>
    Private Function DoRadHgtStub105o(pradiusmm As Double, pheightmm As Double) As Integer

        ' process:
        ' consider pre-boom angle steps
        ' determine foreboom angle needed to meet radius
        '  - from pre-boom angle we now can calc the dipper angle
        '  - from above we can calculate whether height is reached
        '  - if height is not reacheed step the pre-boom and try again until minimises
        Dim ysu, xsu, dsu As Double
        ' foreboom = XS, YS
        Dim Sb As Double = dblSb
        ysu = Sb * Sb
        ' dipper = XF, YF 
        Dim Fb As Double = dblFb
        xsu = Fb * Fb
        ' dipper = XD, YD
        Dim Db As Double = dblDb
        dsu = Db * Db

        Dim dblFTh, dblSTh, dbltemp, dblDTh, dblDTh1, dblHypot As Double
        Dim dwFTh, dwSTh As Integer
        Dim fFdblA, glng As Double
        Dim XFT, YFT, xfr, yfr As Double

        XFT = pradiusmm - dblXs
        If dwRoadDuty = 1 Then
            If dwStabDuty = 1 Then
                YFT = pheightmm - dblYsStab
            Else
                YFT = pheightmm - dblYs
            End If
        Else
            ' This is wrong - just copied from dblYs so all height measurements are suspect
            YFT = pheightmm - dblYsRl
        End If

        ' setup as start params, we can seek better solutions later.
        ' so the processing occurs immediately when the a preboom angle is found
        dwFTh = CInt(dblStubBack)
        dwSTh = CInt(dblStubMin)
        For n = dwFTh To dwSTh Step -1
            fFdblA = n
            dblFPreBoomA = fFdblA


            dblFTh = fFdblA * (Math.PI / 180)
            xfr = Math.Cos(dblFTh) * Sb
            yfr = Math.Sin(dblFTh) * Sb
            Dim xdif, ydif As Double
            xdif = XFT - xfr
            ydif = YFT - yfr
            dbltemp = xdif * xdif + ydif * ydif
            If dbltemp >= 0 Then
                dblHypot = Math.Sqrt(dbltemp)
                dblDTh1 = Math.Atan2(ydif, xdif) * (180 / Math.PI)
                glng = 2 * dblHypot * Fb
                If glng <> 0 Then
                    glng = (dbltemp + xsu - dsu) / glng
                    If glng >= -1 And glng <= 1 Then
                        dblSTh = Math.Acos(glng) * (180 / Math.PI)

                        glng = 2 * Fb * Db
                        If glng <> 0 Then
                            glng = (xsu + dsu - dbltemp) / glng
                            If glng >= -1 And glng <= 1 Then
                                dblDTh = Math.Acos(glng) * (180 / Math.PI)
                                If dblDTh > CInt(dblDipperMin) And dblDTh < CInt(dblDipperMax) Then
                                    dblFTh = dblDTh1 + dblSTh
                                    ' Assigning dwFTh here does not move the loop start, which is
                                    ' read once.
                                    dwFTh = CInt(dblFTh) + 180 - n
                                    If dwFTh > CInt(dblForeMin) And dwFTh < CInt(dblForeMax) Then
                                        dblSTh = dblDTh + dblFTh - 180
                                        Call SetAGlobs(fFdblA, dblFTh, dblSTh)
                                        UpdatesHere()
                                        Return 1
                                    End If
                                End If
                            End If
                        End If ' acos(-1 => 1)
                    End If
                End If
            End If ' HYP > 0
        Next
        dblCarryLim = 0
        SetAGlobs(0, 0, 0)
        Return 0
    End Function


    Sub LogToFile(Optional FileName As String = "logfile.csv", Optional NoSplash As Integer = 0)

    End Sub

    ''' <summary>
    ''' Searches the current working directory, which need not be the program folder. Returns the
    ''' bare name of the first entry, file or directory, starting with fileBaseName, or Nothing.
    ''' </summary>
    Function GetFileNameFromBaseName(fileBaseName As String, fileType As String) As String
        Dim strName, searchPattern, filePath As String
        Dim fileList() As String
        strName = Nothing
        searchPattern = Nothing
        filePath = (System.IO.Directory.GetCurrentDirectory()).ToString
        ' A three-letter extension pattern also matches longer extensions that begin with it,
        ' hence the EndsWith check. Enumeration order is not guaranteed, so with several matches
        ' the one picked may vary.
        fileList = System.IO.Directory.GetFileSystemEntries(filePath, "*." + fileType)

        For Each FileName In fileList
            strName = System.IO.Path.GetFileName(FileName)
            '   store first file name
            If strName.StartsWith(fileBaseName) Then
                If strName.EndsWith(fileType) Then
                    searchPattern = strName
                    Exit For
                End If
            End If
        Next FileName
        Return searchPattern

    End Function


End Module

Module programstubs

    ''' <summary>
    ''' True when the value lies on the clockwise arc from CCWLimit to CWLimit, both included. The
    ''' arc may pass through 0: 355 lies within 315 to 0, and 300 does not.
    ''' </summary>
    Function checkWithinLimits(value As Double, CCWLimit As Double, CWLimit As Double) As Boolean

        Return (value - CCWLimit + 360) Mod 360 <= (CWLimit - CCWLimit + 360) Mod 360

    End Function

    ''' <summary>
    ''' Asks for a new value, starting from the current one. KeyisOK is set only when a number is
    ''' confirmed; then the value and its label text are handed back.
    ''' </summary>
    Sub DoButton(ByRef TheVariable, TheMessage, ByRef TheLabelText, TheUnits)

        Dim strEntry As String = InputBox("New value (" & TheUnits & ")", TheMessage, CStr(TheVariable))
        KeyisOK = IsNumeric(strEntry)
        If KeyisOK Then
            TheVariable = CDbl(strEntry)
            TheLabelText = Format(TheVariable, "0.0") & TheUnits
        End If

    End Sub

    Function Vers(value As Byte) As String

        frmMsg.Show("ERROR: Program stub Vers() has been called", MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
        Vers = ""

    End Function

    Function DoAny() As Integer

        frmMsg.Show("ERROR: Program stub DoAny() has been called", MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
        DoAny = 0

    End Function

    Function PreemptiveTeleBoomAngle() As Double
        ' Setup a simple but fairly effective way of calculating a rate for the
        '  teleboom angle, and then predict where we will be if teleboom angle
        '  were to change at that rate.
        ' Return that "extrapolated" value.  It will be much more reliable than
        '  intpolating using the payload, and be insensitive to sloshing.
        Static tmpTeleAngle As Double

        ' Velocity is the change since the previous call times 7, extrapolated over
        ' dblTeleBoomLeadSecs. Example: 40 to 41 degrees gives 7, and a lead of 0.5 returns 44.5.
        ' The first call compares against 0.
        dblTeleBoomVelocity = (dblDipperA - tmpTeleAngle) * 7
        Dim extrapolatedValue As Double = dblDipperA + (dblTeleBoomVelocity * dblTeleBoomLeadSecs)

        tmpTeleAngle = dblDipperA

        Return extrapolatedValue

    End Function


End Module
