' Writes the current configuration, held in module-level variables, to user.dat under strDir and
' replaces any earlier copy. It then runs the steps that depend on the new file. The writer is the
' module-level sw, which is opened here and closed at End Using before anything else runs. After a
' timestamp header and a fixed format-version line, each setting goes on its own line: the value
' first, then spaces, then an apostrophe and a label. Once the file is closed, UserFileRead, the
' copy of dwCSumUser into dwCSumUserFl and SumsFileSave run in that order.
Imports System.IO

Partial Public Module Module2


    ''' <summary>
    ''' Takes no arguments and returns nothing, so strDir and every setting must be set before the
    ''' call. No line below is conditional, so each save writes the same sequence of lines in the
    ''' same order, and only the values differ.
    ''' </summary>
    Public Sub UserFileSave()

        Dim FullPath As String

        Dim Ctr As Integer = 0


        FullPath = strDir & "\user.dat"
        ' The delete is needed because File.AppendText adds to the end of an existing file.
        ' Without it, each save would put a complete new copy of the settings after the old one.
        If (File.Exists(FullPath)) Then
            File.Delete(FullPath)
        End If
        ' File.AppendText creates the file when it is absent and returns a StreamWriter that
        ' encodes text as UTF-8. The writer goes into the module-level sw rather than a local, so
        ' it is shared with the rest of the module.
        sw = File.AppendText(FullPath)

        ' Disposing at End Using flushes the buffered text and closes the file. After the block,
        ' sw still holds the closed writer, so any later write through sw needs a new writer
        ' assigned first.
        Using sw
            With sw
                ' The header line starts with an apostrophe and records the save time as two-digit
                ' day, abbreviated month name, two-digit year, then 24-hour hours and minutes. The
                ' month abbreviation follows the current culture.
                .WriteLine("' Written at {0}", Format(DateTime.Parse(Date.Now), "ddMMMyy HH:mm"))
                ' The format version is the fixed text 2.1 joined to its label by string
                ' concatenation. It is not a formatted argument like the lines that follow.
                .WriteLine("2.1" & "   ' " & "strFormatVersion")
                ' The three identity strings are written as they are. A Nothing value formats as
                ' empty, which leaves only the spaces and label on the line.
                .WriteLine("{0}   ' strMake", strMake)
                .WriteLine("{0}   ' strModel", strModel)
                .WriteLine("{0}   ' strSerNo", strSerNo)
                ' WriteLine with no argument writes only a line terminator, which leaves an empty
                ' line between the identity block and the settings.
                .WriteLine()
                ' The {0} placeholder formats the argument with the writer's default
                ' culture-sensitive formatting. Integer flags therefore come out as plain digits,
                ' for example 1 for on and 0 for off.
                .WriteLine("{0}   ' dwheightlim off/on", dwheightlim)
                .WriteLine("{0}   ' dwslewlim off/on", dwslewlim)
                .WriteLine("{0}   ' dwmute_alarm off/on", dwmute_alarm)

                ' Percent values are written as whatever number the variable holds, and nothing
                ' here limits them to 0 through 100.
                .WriteLine("{0}   ' dwDutyPerCent, current duty value", dwDutyPerCent)

                .WriteLine("{0}   ' dwNoRailInd, road indicator in rail mode", dwNoRailInd)

                .WriteLine("{0}   ' dwPFilterCnt, full/ret side pressure filter counter", dwPFilterCnt)

                .WriteLine("{0}   ' dwSlewLimCW, cw slew limit in deg", dwSlewLimCW)

                .WriteLine("{0}   ' dwSlewLimCCW, ccw slew limit in deg", dwSlewLimCCW)

                .WriteLine("{0}   ' dwWallZLeft, left wall limit", dwWallZLeft)
                ' Units named in the labels, such as mm and deg, describe the stored value as it
                ' is; no conversion happens on the way out.
                .WriteLine("{0}   ' dwHeightMax, arm height restriction in mm", dwHeightMax)

                .WriteLine("{0}   ' dwAmberPerCent, amber alarm percent", dwAmberPerCent)
                .WriteLine("{0}   ' dwRedPerCent, red alarm percent", dwRedPerCent)

                ' AngleBackStabilities is indexed by unlocked and locked. The unlocked set starts
                ' here with eight lines, and its last three members, StubMargin, LoadLimit and
                ' StubLimit3, come after the scalar block below.
                .WriteLine("{0}   ' AngleBackStabilities(unlocked).StubLimit2, stub angle limit", AngleBackStabilities(unlocked).StubLimit2)
                .WriteLine("{0}   ' AngleBackStabilities(unlocked).DownCant, cant limit for stub", AngleBackStabilities(unlocked).DownCant)
                .WriteLine("{0}   ' AngleBackStabilities(unlocked).StubLimit4, stub angle limit otherwise", AngleBackStabilities(unlocked).StubLimit4)
                ' A constant 0 is written so this slot in the sequence still gets a line, even
                ' though no variable feeds it.
                .WriteLine("{0}   ' Not used, fore angle lower limit", 0)
                .WriteLine("{0}   ' AngleBackStabilities(unlocked).SlewMinus, slew bstab lower limit", AngleBackStabilities(unlocked).SlewMinus)
                .WriteLine("{0}   ' AngleBackStabilities(unlocked).SlewPlus, slew bstab upper limit", AngleBackStabilities(unlocked).SlewPlus)
                .WriteLine("{0}   ' AngleBackStabilities(unlocked).UpCant, cant angle limit for stub", AngleBackStabilities(unlocked).UpCant)
                .WriteLine("{0}   ' AngleBackStabilities(unlocked).StubLimit1, stub value for cant limit", AngleBackStabilities(unlocked).StubLimit1)
                ' Scalar settings pick up again here, between the two parts of the unlocked
                ' backstab set.
                .WriteLine("{0}   ' dwAFilterCnt, angle filter counter", dwAFilterCnt)
                .WriteLine("{0}   ' dwNoSlewCheck, no slew check at startup", dwNoSlewCheck)
                .WriteLine("{0}   ' dwWallonLeft off/on", dwWallonLeft)
                .WriteLine("{0}   ' dwinnerlim off/on", dwInnerLim)
                .WriteLine("{0}   ' dwInnerMin, inner wall restriction in mm ", dwInnerMin)
                ' Double values use the same culture-sensitive formatting, so the decimal
                ' separator follows the machine's regional settings. For example, 2.5 can appear
                ' as 2,5 under a culture that uses a comma.
                .WriteLine("{0}   ' dblRadMisLim, tandem/safety radius mismatch limit in mm", dblRadMisLim)
                .WriteLine("{0}   ' dblHgtMisLim, tandem/safety height mismatch limit in mm", dblHgtMisLim)
                .WriteLine("{0}   ' dblSlewMisLim, tandem/safety slew mismatch limit in degrees", dblSlewMisLim)
                .WriteLine("{0}   ' dwTrailer, trailer operation off/on", dwTrailer)

                ' These three lines finish the unlocked set, which gives it eleven lines in total,
                ' including the 0 placeholder.
                .WriteLine("{0}   ' AngleBackStabilities(unlocked).StubMargin, stub angle backwards release margin, unused", AngleBackStabilities(unlocked).StubMargin)
                .WriteLine("{0}   ' AngleBackStabilities(unlocked).LoadLimit, backwards stability load threshold", AngleBackStabilities(unlocked).LoadLimit)
                .WriteLine("{0}   ' AngleBackStabilities(unlocked).StubLimit3, stub angle limit", AngleBackStabilities(unlocked).StubLimit3)
                ' The locked set is eleven consecutive lines with the same member order as the
                ' unlocked set: StubLimit2, DownCant, StubLimit4, a 0 placeholder, SlewMinus,
                ' SlewPlus, UpCant, StubLimit1, StubMargin, LoadLimit and StubLimit3.
                .WriteLine("{0}   ' AngleBackStabilities(locked).StubLimit2, stub angle limit ALT", AngleBackStabilities(locked).StubLimit2)
                .WriteLine("{0}   ' AngleBackStabilities(locked).DownCant, stub angle limit for cant > 3 degrees ALT", AngleBackStabilities(locked).DownCant)
                .WriteLine("{0}   ' AngleBackStabilities(locked).StubLimit1) ' 9.17 TJW replaced by class, stub angle limit otherwise ALT", AngleBackStabilities(locked).StubLimit4)
                .WriteLine("{0}   ' Unused, fore angle lower limit ALT", 0)
                .WriteLine("{0}   ' AngleBackStabilities(locked).SlewMinus, slew bstab lower limit ALT", AngleBackStabilities(locked).SlewMinus)
                .WriteLine("{0}   ' AngleBackStabilities(locked).SlewPlus, slew bstab upper limit ALT", AngleBackStabilities(locked).SlewPlus)
                .WriteLine("{0}   ' AngleBackStabilities(locked).UpCant, stub angle limit for cant > 6 degrees ALT", AngleBackStabilities(locked).UpCant)
                .WriteLine("{0}   ' AngleBackStabilities(locked).StubLimit1, stub angle limit ALT", AngleBackStabilities(locked).StubLimit1)
                .WriteLine("{0}   ' AngleBackStabilities(locked).StubMargin, stub angle backwards release margin ALT unused", AngleBackStabilities(locked).StubMargin)
                .WriteLine("{0}   ' AngleBackStabilities(locked).LoadLimit, backwards stability load threshold ALT", AngleBackStabilities(locked).LoadLimit)
                .WriteLine("{0}   ' AngleBackStabilities(locked).StubLimit4, stub angle limit ALT", AngleBackStabilities(locked).StubLimit3)
                ' Both ExclusionZone values are written only after both sets are complete, with
                ' unlocked before locked.
                .WriteLine("{0}   ' AngleBackStabilities(unlocked).ExclusionZone, backstab exclusion zone", AngleBackStabilities(unlocked).ExclusionZone)
                .WriteLine("{0}   ' AngleBackStabilities(locked).ExclusionZone, backstab exclusion zone ALT", AngleBackStabilities(locked).ExclusionZone)

                ' Six duty percentages for the different operating modes follow one after another,
                ' each on its own line.
                .WriteLine("{0}   ' dwDutyPerCentRlUlkd, unlocked rail duty", dwDutyPerCentRlUlkd)
                .WriteLine("{0}   ' dwDutyPerCentRlLkd1W, locked rail duty 1 wheel tip", dwDutyPerCentRlLkd1W)
                .WriteLine("{0}   ' dwDutyPerCentRd, road duty", dwDutyPerCentRd)
                .WriteLine("{0}   ' dwDutyPerCentLUL, underground duty", dwDutyPerCentLUL)
                .WriteLine("{0}   ' dwDutyPerCentRlLkd2W, locked rail duty 2 wheel tip", dwDutyPerCentRlLkd2W)
                .WriteLine("{0}   ' dwDutyPerCentHyd, hydraulic limit duty", dwDutyPerCentHyd)
                .WriteLine("{0}   ' dwDigBand, dig band in mm", dwDigBand)

                .WriteLine("{0}   ' dblInputMaxLd, max allowable load with input on", dblInputMaxLd)

                .WriteLine("{0}   ' dwCantGradInter, 1=Cant/Grad tipping interpolation", dwCantGradInter)

                .WriteLine("{0}    ' dwLOHEnabled, 1 = LOH turned on", dwLOHEnabled)

                .WriteLine("{0}    ' dblGaugeWidth, in-gauge width side to side mm", dblGaugeWidth)

                .WriteLine("{0}    ' dblGaugeHeight, in-gauge height limit mm", dblGaugeHeight)

                .WriteLine("{0}   ' dwWallZRight, right wall limit", dwWallZRight)

                .WriteLine("{0}   ' dwWallonRight off/on", dwWallonRight)

                .WriteLine("{0}   ' dwPreStopHeightEn off/on", dwPreStopHeightEn)

                .WriteLine("{0}   ' dblHeightStopLead, boom pre-emptive stop lead time in secs", dblHeightStopLead)

                .WriteLine("{0}   ' dblSlewStopLead, slew pre-emptive stop lead time in secs", dblSlewStopLead)

                .WriteLine("{0}   ' dblPreHoldOff, pre-emptive stopping hold off time in secs", dblPreHoldOff)

                .WriteLine("{0}   ' dwHeightFilterCnt, Boom angles filter counter for pre-emptive stop", dwHeightFilterCnt)

                .WriteLine("{0}   ' dwSlewV1FilterCnt, 1st slew filter counter for pre-emptive stop", dwSlewV1FilterCnt)

                .WriteLine("{0}   ' dwSlewV2FilterCnt, 2nd slew filter counter for pre-emptive stop", dwSlewV2FilterCnt)

                .WriteLine("{0}   ' dwSafetyEn, 1 = safety system is enabled", dwSafetyEn)

                .WriteLine("{0}   ' dwRadMethod, 1 = radius rated capacity method", dwRadMethod)

                .WriteLine("{0}   ' dwPreStopSlewEn off/on", dwPreStopSlewEn)

                ' Tandem options are packed into the single integer dwTandLift, so all of its
                ' flags share one line.
                .WriteLine("{0}   ' dwTandLift tandem type flags", dwTandLift)

                .WriteLine("{0}   ' dwCFilterCnt, cant/grad filter counter", dwCGFilterCnt)

                .WriteLine("{0}   ' dwHeightSlow, Height Limit Slow Down Offset", dwHeightSlow)

                .WriteLine("{0}   ' dwWallSlow, Wall Limit Slow Down Offset", dwWallSlow)

                .WriteLine("{0}   ' dwSlewSlow, Slew Limit Slow Down Offset", dwSlewSlow)

                .WriteLine("{0}   ' dwHeightDefMax, default power up height limit for safety system", dwHeightDefMax)

                .WriteLine("{0}   ' dwCalcBStabEn, Calculated backstab enabled", dwCalcBStabEn)

                .WriteLine("{0}   ' dwBStabDutyPerCent, Calculated backstab minimum front loading %", dwBStabDutyPerCent)

                .WriteLine("{0}   ' dwHeightMar, Height Limit Stop margin mm", dwHeightMar)

                .WriteLine("{0}   ' dwWallMarNose, Nose Wall Limit Stop margin mm", dwWallMarNose)

                ' The degree sign in this label is not ASCII. Because File.AppendText encodes as
                ' UTF-8, the sign takes two bytes in the file.
                .WriteLine("{0}   ' dwSlewMar, Slew Limit stop margin°", dwSlewMar)

                .WriteLine("{0}   ' dwPreSlowEn  off/on", dwPreSlowEn)

                .WriteLine("{0}   ' dwWallAngleEn, 1 = Use slow angle margin for walls", dwWallAngleEn)

                .WriteLine("{0}   ' dwSafetyAngles, 1 = check boom angles only at speed", dwSafetyAngles)

                .WriteLine("{0}   ' dblAngleMisLim, angle mismatch limit at speed°", dblAngleMisLim)

                .WriteLine("{0}   ' dwAutoCWt,move any counterweight automatically off/on", dwAutoCWt)

                .WriteLine("{0}   ' dwCWtOutLt,moving CWt out stable RCI threshold %", dwCWtOutLt)

                .WriteLine("{0}   ' dwCWtInLt, moving CWt in stable RCI threshold %", dwCWtInLt)

                .WriteLine("{0}   ' dwCWtInUSLt, moving CWt in backstab RCI threshold %", dwCWtInUSLt)

                .WriteLine("{0}   ' dblCWtMisLim, counterweight mismatch limit mm", dblCWtMisLim)

                .WriteLine("{0}   ' dwHeightDefEn, default height limit enable", dwDefHgtEn)

                .WriteLine("{0}   ' dwSafetyLimits, enable safety only with limits set", dwSafetyLimits)

                .WriteLine("{0}   ' dwTraceEn, enable tracelogging", dwTraceEn)

                .WriteLine("{0}   ' dwDriverIdEn, enable driver id", dwDriverIdEn)

                .WriteLine("{0}   ' dblMaxSpd, maximum in gauge speed in mph", dblMaxSpd)

                .WriteLine("{0}   ' dblTravSpd, maximum out of gauge travel speed in mph", dblTravSpd)

                .WriteLine("{0}   ' dwSpeedKph 1=main display speed is in kph", dwSpeedKph)

                .WriteLine("{0}   ' dwDriveRdAxLkdEn 1=enable drive in road axle locked", dwDriveRdAxLkdEn)

                .WriteLine("{0}   ' dwStabEntry, ft rt stab entry angle°", dwStabEntry)

                .WriteLine("{0}   ' dwStabExit, ft rt stab exit angle°", dwStabExit)

                .WriteLine("{0}   ' dblStopSpd, stop speed threshold mph", dblStopSpd)

                .WriteLine("{0}   ' dwSuperDuty, super overload duty %", xdwSuperDuty)

                .WriteLine("{0}   ' dwNightMode, 1 = night brightness", dwNightMode)

                ' The 10 to 100 range appears only in the label; the brightness value is written
                ' without any check against it.
                .WriteLine("{0}   ' dwNightBright, night brightness 10 to 100", dwNightBright)

                .WriteLine("{0}   ' dwDayBright, day brightness 10 to 100", dwDayBright)

                .WriteLine("{0}   ' dwRatedMaxOn, 1 = max allowable BP rated capacity on", dwRatedMaxOn)

                .WriteLine("{0}   ' dblRatedMax, max allowable BP rated capacity", dblRatedMax)

                .WriteLine("{0}   ' dw500KgOn, 1=enable 500kg margin", dw500KgOn)

                .WriteLine("{0}   ' dwDutyLoRlUlkd, duty percent low rail unlocked", dwDutyLoRlUlkd)

                .WriteLine("{0}   ' dwDutyLoRlLkd1W, duty percent low rail locked 1 wheel tip", dwDutyLoRlLkd1W)

                .WriteLine("{0}   ' dwDutyLoRlLkd2W, duty percent low rail locked 2 wheel tip", dwDutyLoRlLkd2W)

                .WriteLine("{0}   ' dwDualHydLimOn, 1=enable dual hyd lim", dwDualHydLimOn)

                .WriteLine("{0}   ' dwDualReducerOn, 1=enable dual lock/unlock reducer", dwDualReducerOn)

                .WriteLine("{0}   ' dwSFilterCnt, speed filter count", dwSFilterCnt)

                .WriteLine("{0}   ' dwKSwitchAlarm, 1=sounder 1 at keyswitch override", dwKSwitchAlarm)

                ' The hook options are written as one integer. Going by its label, 5 means bits 0
                ' and 2 are set, because 5 = 1 + 4.
                .WriteLine("{0}   ' dwHookConfig, hook options 0 BP only, bit 0 ALP, bit 1 QH, bit 2 JIBLP", dwHookConfig)

                ' Unlike dwHookConfig, this value is a single selection index rather than a set of
                ' bits. Going by its label, 2 selects QH.
                .WriteLine("{0}   ' dwHookOn, hook selected 0 BP, 1 ALP, 2 QH, 3 JIBLP", dwHookOn)

                .WriteLine("{0}   ' dblExtendedMax, extended jib max allowable rated capacity", dblExtendedMax)

                .WriteLine("{0}   ' dwCabProtEn, 1=cab protection radius enabled", dwCabProtEn)

                .WriteLine("{0}   ' dwCabRadius, cab protection radius in mm", dwCabRadius)

                .WriteLine("{0}   ' dwDutyPerCentStab, stabiliser duty percent", dwDutyPerCentStab)

                .WriteLine("{0}   ' dwExactTails, exact tail calculations for motion cuts", dwExactTails)

                .WriteLine("{0}   ' dwAutoEntry, auto lock right front entry angle°", dwAutoLockSlew)

                .WriteLine("{0}   ' dblCGMisLim, cant grad mismatch limit°", dblCGMisLim)

                .WriteLine("{0}   ' dwBothSlow, 1=slow onto and off limits", dwBothSlow)

                .WriteLine("{0}   ' dwRepeatsFlt, no of repeats to mismatch/fast fault(0)", dwRepeatsFlt)

                .WriteLine("{0}   ' dblSlewRelHold, slew brake hold off time(secs)", dblSlewRelHold)

                .WriteLine("{0}   ' dwDigBtnDisOpt, 1=disable dig btn at f'mans kswitch lkd", dwDigBtnDisOpt)

                ' This section header starts with an apostrophe and carries no value, unlike the
                ' value lines around it.
                .WriteLine("' Hook point maximum capacities")
                .WriteLine("{0}   ' dblRetractedMax, retracted jib max allowable rated capacity", dblRetractedMax)

                .WriteLine("{0}   ' dwExtendedMaxOn, 1 = extended max applies", dwExtendedMaxOn)

                .WriteLine("{0}   ' dwRetractedMaxOn, 1 = retracted max applies", dwRetractedMaxOn)

                .WriteLine("{0}   ' dblALPRatedMax, ALP max allowable rated capacity", dblALPRatedMax)

                .WriteLine("{0}   ' dwALPRatedMaxOn, 1 = ALP rated max applies", dwALPRatedMaxOn)

                .WriteLine("{0}   ' dblQHRatedMax, QH max allowable rated capacity", dblQHRatedMax)

                .WriteLine("{0}   ' dwQHRatedMaxOn, 1 = QH max applies", dwQHRatedMaxOn)

                .WriteLine("{0}   ' dwLangOpt, 0=english >0 =foreign ", dwLangOpt)

                .WriteLine("{0}   ' dwLocOpt, 0=UK >0 =foreign", dwLocOpt)

                .WriteLine("{0}   ' dwWallMarSide, Wall Limit Side/Rear Stop margin mm", dwWallMarSide)

                .WriteLine("{0}   ' dwLohDutyChangeRatedMaxOn, option to disallow dig mode if LOH exceeds user value", dwLohDutyChangeRatedMaxOn)

                .WriteLine("{0}   ' dblLohDutyChangeRatedMax , If option is set, this is max LOH which allows switch to dig mode", dblLohDutyChangeRatedMax)

                .WriteLine("{0}   'Rail Gauge in mm", 0 + dwGauge)

                .WriteLine("{0}   ' dwCountDown, the seconds of countdown that the machine must be still before a mismatch check with space guard default(0)", dwCountDown)

                '          Store value of AutoBrightness checkbox
                .WriteLine("{0}   ' dwAutoBrightnessOn, Stores value of AutoBrightness checkbox,", dwAutoBrightnessOn)

                '          Store val system Errors checkbox
                .WriteLine("{0}   ' dwSystemErrorsOn, controls whether system errors are reported,", dwSystemErrorsOn)

                ' A second header line with no value. DipperMain is the only ExtensionToCanSensors
                ' entry written, and three other settings sit between its ExtendedCaptureLength
                ' and tolerance lines.
                .WriteLine("' Extension to CAN sensor")
                ' CInt makes Channel come out as an integer. Without it, if Channel is an enum
                ' type, composite formatting would write the member name instead of the number.
                .WriteLine("{0}   ' ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).Channel", CInt(ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).Channel))

                .WriteLine("{0}   ' ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).MaxLength", ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).MaxLength)

                .WriteLine("{0}   ' ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).MinLength", ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).MinLength)

                .WriteLine("{0}   ' ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).Gain", ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).Gain)

                .WriteLine("{0}   ' ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).OffsetNumberOfBits", ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).OffsetNumberOfBits)

                .WriteLine("{0}   ' ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).FilterCounter", ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).FilterCounter)

                .WriteLine("{0}   ' ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).RetractedCaptureLength", ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).RetractedCaptureLength)

                .WriteLine("{0}   ' ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).ExtendedCaptureLength", ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).ExtendedCaptureLength)

                ' CInt on a Boolean follows the Visual Basic rule, so True is written as -1 and
                ' False as 0.
                .WriteLine("{0}   ' blnSafetyRelayFeedbackEn, 0=False -1=True", CInt(blnSafetyRelayFeedbackEn))
                .WriteLine("{0}   ' dwOverideTimeSecs, soft override time - default for Welvetix", dwOverideTimeSecs)
                .WriteLine("{0}   ' dwOverrideIntervalSecs, soft override interval - default for Welvetix", dwOverrideIntervalSecs)

                ' The two DipperMain tolerance lengths continue here, after the relay-feedback and
                ' override-time lines.
                .WriteLine("{0}   ' ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).RetractedToleranceLength", ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).RetractedToleranceLength)

                .WriteLine("{0}   ' ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).ExtendedToleranceLength", ExtensionToCanSensors(eExtensionToCanSensors.DipperMain).ExtendedToleranceLength)
                ' ExtensionBackStabilities(unlocked) writes nineteen lines. The first seven are
                ' UpCant, DownCant, ExtensionTolerance, SlewMinus, SlewPlus, Extension1 and
                ' Extension2. They are followed by Limit1 to Limit4, each written as Retracted,
                ' then Extension1, then Extension2.
                .WriteLine("{0}   ' ExtensionBackStabilities(unlocked).UpCant", ExtensionBackStabilities(unlocked).UpCant)
                .WriteLine("{0}   ' ExtensionBackStabilities(unlocked).DownCant", ExtensionBackStabilities(unlocked).DownCant)
                .WriteLine("{0}   ' ExtensionBackStabilities(unlocked).ExtensionTolerance", ExtensionBackStabilities(unlocked).ExtensionTolerance)
                .WriteLine("{0}   ' ExtensionBackStabilities(unlocked).SlewMinus", ExtensionBackStabilities(unlocked).SlewMinus)
                .WriteLine("{0}   ' ExtensionBackStabilities(unlocked).SlewPlus", ExtensionBackStabilities(unlocked).SlewPlus)
                .WriteLine("{0}   ' ExtensionBackStabilities(unlocked).Extension1", ExtensionBackStabilities(unlocked).Extension1)
                .WriteLine("{0}   ' ExtensionBackStabilities(unlocked).Extension2", ExtensionBackStabilities(unlocked).Extension2)
                .WriteLine("{0}   ' ExtensionBackStabilities(unlocked).Limit1Retracted", ExtensionBackStabilities(unlocked).Limit1Retracted)
                .WriteLine("{0}   ' ExtensionBackStabilities(unlocked).Limit1Extension1", ExtensionBackStabilities(unlocked).Limit1Extension1)
                .WriteLine("{0}   ' ExtensionBackStabilities(unlocked).Limit1Extension2", ExtensionBackStabilities(unlocked).Limit1Extension2)
                .WriteLine("{0}   ' ExtensionBackStabilities(unlocked).Limit2Retracted", ExtensionBackStabilities(unlocked).Limit2Retracted)
                .WriteLine("{0}   ' ExtensionBackStabilities(unlocked).Limit2Extension1", ExtensionBackStabilities(unlocked).Limit2Extension1)
                .WriteLine("{0}   ' ExtensionBackStabilities(unlocked).Limit2Extension2", ExtensionBackStabilities(unlocked).Limit2Extension2)
                .WriteLine("{0}   ' ExtensionBackStabilities(unlocked).Limit3Retracted", ExtensionBackStabilities(unlocked).Limit3Retracted)
                .WriteLine("{0}   ' ExtensionBackStabilities(unlocked).Limit3Extension1", ExtensionBackStabilities(unlocked).Limit3Extension1)
                .WriteLine("{0}   ' ExtensionBackStabilities(unlocked).Limit3Extension2", ExtensionBackStabilities(unlocked).Limit3Extension2)
                .WriteLine("{0}   ' ExtensionBackStabilities(unlocked).Limit4Retracted", ExtensionBackStabilities(unlocked).Limit4Retracted)
                .WriteLine("{0}   ' ExtensionBackStabilities(unlocked).Limit4Extension1", ExtensionBackStabilities(unlocked).Limit4Extension1)
                .WriteLine("{0}   ' ExtensionBackStabilities(unlocked).Limit4Extension2", ExtensionBackStabilities(unlocked).Limit4Extension2)
                ' The locked set repeats the same nineteen members in the same order as the
                ' unlocked set above.
                .WriteLine("{0}   ' ExtensionBackStabilities(locked).UpCant", ExtensionBackStabilities(locked).UpCant)
                .WriteLine("{0}   ' ExtensionBackStabilities(locked).DownCant", ExtensionBackStabilities(locked).DownCant)
                .WriteLine("{0}   ' ExtensionBackStabilities(locked).ExtensionTolerance", ExtensionBackStabilities(locked).ExtensionTolerance)
                .WriteLine("{0}   ' ExtensionBackStabilities(locked).SlewMinus", ExtensionBackStabilities(locked).SlewMinus)
                .WriteLine("{0}   ' ExtensionBackStabilities(locked).SlewPlus", ExtensionBackStabilities(locked).SlewPlus)
                .WriteLine("{0}   ' ExtensionBackStabilities(locked).Extension1", ExtensionBackStabilities(locked).Extension1)
                .WriteLine("{0}   ' ExtensionBackStabilities(locked).Extension2", ExtensionBackStabilities(locked).Extension2)
                .WriteLine("{0}   ' ExtensionBackStabilities(locked).Limit1Retracted", ExtensionBackStabilities(locked).Limit1Retracted)
                .WriteLine("{0}   ' ExtensionBackStabilities(locked).Limit1Extension1", ExtensionBackStabilities(locked).Limit1Extension1)
                .WriteLine("{0}   ' ExtensionBackStabilities(locked).Limit1Extension2", ExtensionBackStabilities(locked).Limit1Extension2)
                .WriteLine("{0}   ' ExtensionBackStabilities(locked).Limit2Retracted", ExtensionBackStabilities(locked).Limit2Retracted)
                .WriteLine("{0}   ' ExtensionBackStabilities(locked).Limit2Extension1", ExtensionBackStabilities(locked).Limit2Extension1)
                .WriteLine("{0}   ' ExtensionBackStabilities(locked).Limit2Extension2", ExtensionBackStabilities(locked).Limit2Extension2)
                .WriteLine("{0}   ' ExtensionBackStabilities(locked).Limit3Retracted", ExtensionBackStabilities(locked).Limit3Retracted)
                .WriteLine("{0}   ' ExtensionBackStabilities(locked).Limit3Extension1", ExtensionBackStabilities(locked).Limit3Extension1)
                .WriteLine("{0}   ' ExtensionBackStabilities(locked).Limit3Extension2", ExtensionBackStabilities(locked).Limit3Extension2)
                .WriteLine("{0}   ' ExtensionBackStabilities(locked).Limit4Retracted", ExtensionBackStabilities(locked).Limit4Retracted)
                .WriteLine("{0}   ' ExtensionBackStabilities(locked).Limit4Extension1", ExtensionBackStabilities(locked).Limit4Extension1)
                .WriteLine("{0}   ' ExtensionBackStabilities(locked).Limit4Extension2", ExtensionBackStabilities(locked).Limit4Extension2)

                ' The last value line, followed by an empty line, both written before End Using
                ' closes the writer.
                .WriteLine("{0}    ' dblGaugeRadius, in-gauge radius mm", dblGaugeRadius)
                .WriteLine()
            End With
        End Using

        ' UserFileRead runs only after End Using has flushed and closed the writer, so user.dat is
        ' complete on disk by the time it runs.
        UserFileRead()
        ' This assignment comes after UserFileRead, so dwCSumUserFl receives whatever value
        ' dwCSumUser holds once that call returns.
        dwCSumUserFl = dwCSumUser
        ' SumsFileSave runs last, after dwCSumUserFl has been updated, so it sees the new value.
        SumsFileSave()

    End Sub

End Module
