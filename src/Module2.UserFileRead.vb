' Loads the operator settings in user.dat from the program directory into the module's global
' variables, reading them in one fixed sequence. If the file is missing, a message is shown and
' nothing is read. Otherwise it checks the format version, then pulls each value in turn from the
' shared OurFileStreamRead through getstr, getint, getdbl and getIntDefault. The order of these
' calls is the file layout, so adding, removing or swapping a read shifts every later value. Some
' later fields treat -1 or 0 as "not set" and copy a value read earlier, so those reads must stay
' behind their sources.
Option Explicit On

Imports System.IO

Partial Public Module Module2

    'data file info

    'units

    ''new for version 2.0

    'version 2.21 following
    'extension to can sensor

    Public Sub UserFileRead()
        Dim strInput As String
        Dim dwGaugeRead As Integer
        ' The path is built from the global strDir, so strDir must be set before this runs.
        Dim strFile As String = strDir & "\user.dat"
        Dim dwCheckSum As Integer
        Dim ex As Exception

        ' When the file is absent, the routine returns before opening anything, and every setting
        ' keeps whatever value it already had.
        If Not File.Exists(strFile) Then
            frmMsg.Show(Messages.dsNofile & " user.dat " & Messages.dstoread, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
            Return
        End If

        ' The reader is stored at module level rather than locally. It is closed only at the very
        ' end, after the last read.
        OurFileStreamRead = File.OpenText(strFile)
        dwLineNo = 1
        ' The checksum total is zeroed before the first read, so the value copied into dwCSumUser
        ' at the end covers only this pass.
        usCSum = 0
        ' Formatting to one decimal place normalises the version text, so "2.10" becomes "2.1" and
        ' "2" becomes "2.0". A mismatch only shows a warning, and reading carries on with the same
        ' layout.
        strFormatVersion = Format(CDbl(getstr()), "0.0")
        If strFormatVersion <> "2.1" Then
            frmMsg.Show("Requires user.dat format 2.1, found=" & strFormatVersion, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
        End If
        ' These header lines are consumed only to move past them. Each new read overwrites
        ' strInput, and none of the three values is used.
        strInput = getstr() '#
        strInput = getstr() 'MEAS
        strInput = getstr() ' Metric Pounds
        getint(dwheightlim) 'dwGenHeightmax
        getint(dwslewlim)
        getint(dwmute_alarm)
        getstr() 'SET
        getint(dwNoRailInd)
        getint(dwPFilterCnt)
        getint(dwSlewLimCW)
        getint(dwSlewLimCCW)
        getint(dwWallZLeft)
        getint(dwHeightMax)
        getint(dwAmberPerCent)
        getint(dwRedPerCent)
        ' The fields of the first AngleBackStabilities entry are not contiguous in the file. A
        ' value held in dwCheckSum sits between StubLimit4 and SlewMinus, so these reads must keep
        ' exactly this interleaving.
        AngleBackStabilities(0).StubLimit2 = getdbl()
        AngleBackStabilities(0).DownCant = getint()
        AngleBackStabilities(0).StubLimit4 = getdbl()
        getint(dwCheckSum)
        AngleBackStabilities(0).SlewMinus = getint()
        AngleBackStabilities(0).SlewPlus = getint()
        AngleBackStabilities(0).UpCant = getint()
        AngleBackStabilities(0).StubLimit1 = getdbl()
        getint(dwAFilterCnt)
        getint(dwNoSlewCheck)
        getint(dwWallonLeft)
        getint(dwInnerLim)
        ' The value read from the file is replaced with 0 straight away, but the read stays so
        ' that every later field keeps its position.
        dwInnerLim = 0
        getint(dwInnerMin)
        getdbl(dblRadMisLim)
        getdbl(dblHgtMisLim)
        getdbl(dblSlewMisLim)
        getint(dwTrailer)
        AngleBackStabilities(0).StubMargin = getint()
        AngleBackStabilities(0).LoadLimit = getdbl()
        AngleBackStabilities(0).StubLimit3 = getdbl()

        ' version 2.41 following
        AngleBackStabilities(1).StubLimit2 = getdbl()
        ' The second entry repeats the first entry's layout, including the dwCheckSum slot. That
        ' slot overwrites the value read for the first entry.
        AngleBackStabilities(1).DownCant = getint()
        AngleBackStabilities(1).StubLimit4 = getdbl()
        dwCheckSum = getint()
        AngleBackStabilities(1).SlewMinus = getint()
        AngleBackStabilities(1).SlewPlus = getint()
        AngleBackStabilities(1).UpCant = getint()
        AngleBackStabilities(1).StubLimit1 = getdbl()
        AngleBackStabilities(1).StubMargin = getint()
        AngleBackStabilities(1).LoadLimit = getdbl()
        AngleBackStabilities(1).StubLimit3 = getdbl()

        ' version 2.71 following
        AngleBackStabilities(0).ExclusionZone = getdbl()
        ' The exclusion zones for both entries come together after the second block, not inside
        ' their own blocks.
        AngleBackStabilities(1).ExclusionZone = getdbl()

        getint(dwDutyPerCentRlUlkd)
        getint(dwDutyPerCentRlLkd1W)
        getint(dwDutyPerCentRd) 'remote display
        getint(dwDutyPerCentLUL) 'lower-upper rock
        getint(dwDutyPerCentRlLkd2W)
        getint(dwDutyPerCentHyd)
        getint(dwDigBand)
        getdbl(dblInputMaxLd) 'Max input load for US functional tables
        getint(dwCantGradInter) 'interpolation method for canting, 0=linear, 1=graduated
        getint(dwLOHEnabled)
        getdbl(dblGaugeWidth)
        getdbl(dblGaugeHeight)

        ' 02-06-18
        getint(dwWallZRight) ' right height
        getint(dwWallonRight)
        getint(dwPreStopHeightEn)
        getdbl(dblHeightStopLead)
        getdbl(dblSlewStopLead)
        getdbl(dblPreHoldOff)
        getint(dwHeightFilterCnt)
        getint(dwSlewV1FilterCnt)
        getint(dwSlewV2FilterCnt)
        getint(dwSafetyEn)
        getint(dwRadMethod)
        getint(dwPreStopSlewEn)
        getint(dwTandLift)
        getint(dwCGFilterCnt)
        getint(dwHeightSlow)
        getint(dwWallSlow)
        getint(dwSlewSlow)
        getint(dwHeightDefMax)
        getint(dwCalcBStabEn)
        getint(dwBStabDutyPerCent) ' back b stab duty cycle percent
        getint(dwHeightMar)
        getint(dwWallMarNose)
        getint(dwSlewMar)
        getint(dwPreSlowEn)
        getint(dwWallAngleEn)
        getint(dwSafetyAngles)
        getdbl(dblAngleMisLim) ' missing limit to bs
        getint(dwAutoCWt)
        getint(dwCWtOutLt)
        getint(dwCWtInLt)
        getint(dwCWtInUSLt)
        getdbl(dblCWtMisLim)
        getint(dwDefHgtEn)
        getint(dwSafetyLimits)
        getint(dwTraceEn)
        getint(dwDriverIdEn)
        getdbl(dblMaxSpd) ' max veh spd
        getdbl(dblTravSpd) ' travelling speed
        getint(dwSpeedKph) ' mph=0 or kph=1
        getint(dwDriveRdAxLkdEn)
        getint(dwStabEntry)
        getint(dwStabExit)
        getdbl(dblStopSpd) ' speed to stop vehicle, mph or kph
        getint(xdwSuperDuty) 'xdwSuperDuty  '12-05-03, not used
        getint(dwNightMode)
        getint(dwNightBright)
        getint(dwDayBright)
        getint(dwRatedMaxOn) '07-07-07
        getdbl(dblRatedMax) '07-07-07
        getint(dw500KgOn) '06-08-18
        getint(dwDutyLoRlUlkd) '08-02-11
        getint(dwDutyLoRlLkd1W) '08-02-11
        getint(dwDutyLoRlLkd2W) '08-02-11
        getint(dwDualHydLimOn) '08-02-11
        getint(dwDualReducerOn) '08-02-11
        getint(dwSFilterCnt) '08-02-14
        getint(dwKSwitchAlarm) '08-02-20
        getint(dwHookConfig) '09-07-29
        getint(dwHookOn) '09-07-29
        getdbl(dblExtendedMax) '09-08-05, max for extended boom output
        getint(dwCabProtEn) '10-03-07
        getint(dwCabRadius) '10-03-07
        getint(dwDutyPerCentStab) '10-07-07

        '10-07-27 may not be in some user files
        If dwDutyPerCentStab = 0 Then
            dwDutyPerCentStab = dwDutyPerCentRd
        End If

        getint(dwExactTails)
        getint(dwAutoLockSlew)
        getdbl(dblCGMisLim) 'cg missing limit, usually 10 steps before ...
        getint(dwBothSlow)
        getint(dwRepeatsFlt)
        getdbl(dblSlewRelHold)
        ' -1 marks an unset slew release hold, which then takes the pre-hold-off value read
        ' earlier in the file.
        If dblSlewRelHold = -1 Then
            dblSlewRelHold = dblPreHoldOff
        End If
        getint(dwDigBtnDisOpt)

        'default for missing string in user file
        getdbl(dblRetractedMax)
        ' This fallback, and the ALP and QH fallbacks below, copy dblRatedMax. They therefore
        ' depend on dblRatedMax having been read first. For example, -1 with dblRatedMax = 12.5
        ' gives 12.5.
        If dblRetractedMax = -1 Then
            dblRetractedMax = dblRatedMax
        End If


        getint(dwExtendedMaxOn) 'don't know how to default together with next variable.
        getint(dwRetractedMaxOn)

        ' for "Turn on ALP possible capacity alarm.mdb" table modification
        getdbl(dblALPRatedMax)
        If dblALPRatedMax = -1 Then
            dblALPRatedMax = dblRatedMax
        End If
        getint(dwALPRatedMaxOn)

        ' for "Turn on ALP possible capacity alarm.mdb" table modification
        getdbl(dblQHRatedMax)
        If dblQHRatedMax = -1 Then
            dblQHRatedMax = dblRatedMax
        End If
        getint(dwQHRatedMaxOn)

        getint(dwLangOpt)
        ' The language choice is copied to dwForeign, so code that uses that global follows the
        ' file setting.
        dwForeign = dwLangOpt 'set global variable for language
        getint(dwLocOpt) 'hook location

        getint(dwWallMarSide)
        ' -1 makes the side wall margin equal to the nose margin read earlier, for example -1 with
        ' a nose margin of 300 gives 300.
        If dwWallMarSide = -1 Then
            dwWallMarSide = dwWallMarNose 'backward compatible change
        End If

        ' Unlike the other rated maximums, this pair has no -1 fallback. Whatever is read is kept
        ' as is.
        getint(dwLohDutyChangeRatedMaxOn)
        getdbl(dblLohDutyChangeRatedMax)

        getint(dwGaugeRead)
        Try
            ' A stored 0 selects the standard gauge, and any other number is stored as the gauge
            ' value unchanged. If the assignment throws, the standard gauge is used instead.
            If dwGaugeRead = 0 Then
                dwGauge = enumGauges.StandardGauge
            Else
                dwGauge = dwGaugeRead
            End If
        Catch ex
            dwGauge = enumGauges.StandardGauge
        End Try

        getint(dwCountDown) 'timer for automatic dimming of screen if untouched
        getint(dwAutoBrightnessOn)
        getint(dwSystemErrorsOn)

        'extension to can sensor for left side boom, starting in build 2.72.2
        ExtensionToCanSensors(0).Channel = getint
        ExtensionToCanSensors(0).MaxLength = getdbl()
        ExtensionToCanSensors(0).MinLength = getdbl()
        ExtensionToCanSensors(0).Gain = getdbl()
        ExtensionToCanSensors(0).OffsetNumberOfBits = getint
        ExtensionToCanSensors(0).FilterCounter = getint
        ExtensionToCanSensors(0).RetractedCaptureLength = getint
        ExtensionToCanSensors(0).ExtendedCaptureLength = getint

        'safety relay feedback in load regulator?
        blnSafetyRelayFeedbackEn = getint()

        getint(dwOverideTimeSecs)
        getint(dwOverrideIntervalSecs)

        ' These two reads complete the first sensor entry. Their position after the override
        ' timers is part of the file layout.
        ExtensionToCanSensors(0).RetractedToleranceLength = getint()
        ExtensionToCanSensors(0).ExtendedToleranceLength = getint()

        ' the following for extension back stability
        ' for extension but 0 based array
        ExtensionBackStabilities(0).UpCant = getIntDefault(ExtensionBackStabilities(0).UpCant)
        ' Each getIntDefault call is given the field's current value, and the result replaces that
        ' field. The same 19 fields follow for index 0 and then for index 1, in this order.
        ExtensionBackStabilities(0).DownCant = getIntDefault(ExtensionBackStabilities(0).DownCant)
        ExtensionBackStabilities(0).ExtensionTolerance = getIntDefault(ExtensionBackStabilities(0).ExtensionTolerance)
        ExtensionBackStabilities(0).SlewMinus = getIntDefault(ExtensionBackStabilities(0).SlewMinus)
        ExtensionBackStabilities(0).SlewPlus = getIntDefault(ExtensionBackStabilities(0).SlewPlus)
        ExtensionBackStabilities(0).Extension1 = getIntDefault(ExtensionBackStabilities(0).Extension1)
        ExtensionBackStabilities(0).Extension2 = getIntDefault(ExtensionBackStabilities(0).Extension2)
        ExtensionBackStabilities(0).Limit1Retracted = getIntDefault(ExtensionBackStabilities(0).Limit1Retracted)
        ExtensionBackStabilities(0).Limit1Extension1 = getIntDefault(ExtensionBackStabilities(0).Limit1Extension1)
        ExtensionBackStabilities(0).Limit1Extension2 = getIntDefault(ExtensionBackStabilities(0).Limit1Extension2)
        ExtensionBackStabilities(0).Limit2Retracted = getIntDefault(ExtensionBackStabilities(0).Limit2Retracted)
        ExtensionBackStabilities(0).Limit2Extension1 = getIntDefault(ExtensionBackStabilities(0).Limit2Extension1)
        ExtensionBackStabilities(0).Limit2Extension2 = getIntDefault(ExtensionBackStabilities(0).Limit2Extension2)
        ExtensionBackStabilities(0).Limit3Retracted = getIntDefault(ExtensionBackStabilities(0).Limit3Retracted)
        ExtensionBackStabilities(0).Limit3Extension1 = getIntDefault(ExtensionBackStabilities(0).Limit3Extension1)
        ExtensionBackStabilities(0).Limit3Extension2 = getIntDefault(ExtensionBackStabilities(0).Limit3Extension2)
        ExtensionBackStabilities(0).Limit4Retracted = getIntDefault(ExtensionBackStabilities(0).Limit4Retracted)
        ExtensionBackStabilities(0).Limit4Extension1 = getIntDefault(ExtensionBackStabilities(0).Limit4Extension1)
        ExtensionBackStabilities(0).Limit4Extension2 = getIntDefault(ExtensionBackStabilities(0).Limit4Extension2)

        ' The second extension entry uses the first entry's field order exactly.
        ExtensionBackStabilities(1).UpCant = getIntDefault(ExtensionBackStabilities(1).UpCant)
        ExtensionBackStabilities(1).DownCant = getIntDefault(ExtensionBackStabilities(1).DownCant)
        ExtensionBackStabilities(1).ExtensionTolerance = getIntDefault(ExtensionBackStabilities(1).ExtensionTolerance)
        ExtensionBackStabilities(1).SlewMinus = getIntDefault(ExtensionBackStabilities(1).SlewMinus)
        ExtensionBackStabilities(1).SlewPlus = getIntDefault(ExtensionBackStabilities(1).SlewPlus)
        ExtensionBackStabilities(1).Extension1 = getIntDefault(ExtensionBackStabilities(1).Extension1)
        ExtensionBackStabilities(1).Extension2 = getIntDefault(ExtensionBackStabilities(1).Extension2)

        ExtensionBackStabilities(1).Limit1Retracted = getIntDefault(ExtensionBackStabilities(1).Limit1Retracted)
        ExtensionBackStabilities(1).Limit1Extension1 = getIntDefault(ExtensionBackStabilities(1).Limit1Extension1)
        ExtensionBackStabilities(1).Limit1Extension2 = getIntDefault(ExtensionBackStabilities(1).Limit1Extension2)

        ExtensionBackStabilities(1).Limit2Retracted = getIntDefault(ExtensionBackStabilities(1).Limit2Retracted)
        ExtensionBackStabilities(1).Limit2Extension1 = getIntDefault(ExtensionBackStabilities(1).Limit2Extension1)
        ExtensionBackStabilities(1).Limit2Extension2 = getIntDefault(ExtensionBackStabilities(1).Limit2Extension2)

        ExtensionBackStabilities(1).Limit3Retracted = getIntDefault(ExtensionBackStabilities(1).Limit3Retracted)
        ExtensionBackStabilities(1).Limit3Extension1 = getIntDefault(ExtensionBackStabilities(1).Limit3Extension1)
        ExtensionBackStabilities(1).Limit3Extension2 = getIntDefault(ExtensionBackStabilities(1).Limit3Extension2)

        ExtensionBackStabilities(1).Limit4Retracted = getIntDefault(ExtensionBackStabilities(1).Limit4Retracted)
        ExtensionBackStabilities(1).Limit4Extension1 = getIntDefault(ExtensionBackStabilities(1).Limit4Extension1)
        ExtensionBackStabilities(1).Limit4Extension2 = getIntDefault(ExtensionBackStabilities(1).Limit4Extension2)

        ' and the following for version 2.87.2 and beyond
        getdbl(dblGaugeRadius)

        ' The reader is closed only after the last field, the gauge radius, has been read. Any
        ' read added after this point would need the stream open.
        OurFileStreamRead.Close()
        ' The checksum built up over the reads is published as the user-file checksum only once
        ' reading has finished.
        dwCSumUser = usCSum 'set new checksum
    End Sub

End Module
