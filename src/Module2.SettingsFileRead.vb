' Loads the machine configuration from settings.dat in strDir into module-level variables by
' reading the file entry by entry through getstr, getint and getdbl, which share
' OurFileStreamRead, dwLineNo and usCSum. Because each call takes the next entry, the order of
' reads is the file layout, and inserting or removing a read shifts every later value. Some values
' are preset before their read, or forced or derived afterwards. The accumulated usCSum is stored
' in dwCSumSettings once the file is closed.
Partial Public Module Module2
    ' ----- Variables ------------------------------------------------

    ' Inputs
    ' Outputs

    ' General section

    Public Sub SettingsFileRead()
        Dim blnRailGear4Way As Boolean
        Dim strFileName As String
        blnRailGear4Way = False
        ' A settingsRCI.dat file only triggers a notice; loading still goes on from settings.dat.
        If System.IO.File.Exists(strDir & "\settingsRCI.dat") Then
            frmMsg.Show("2RCI dataexe " & Messages.dsdetected, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
        End If
        strFileName = strDir & "\settings.dat"
        If Not System.IO.File.Exists(strFileName) Then
            ' With no settings.dat, the sub exits before touching any setting, so every variable
            ' keeps its current value.
            frmMsg.Show(Messages.dsNofile & " settings.dat " & Messages.dstoread, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
            Exit Sub
        End If
        ' The stream, line counter and checksum are set up here for the reader helpers, and they
        ' must be set before the first getstr call.
        OurFileStreamRead = IO.File.OpenText(strFileName)
        dwLineNo = 1
        usCSum = 0

        ' The first entry is formatted to one decimal, so "2" becomes "2.0". A mismatch only shows
        ' a warning, and only when dwChartPlan is 0; reading continues either way.
        strFormatVersion = Format(CDbl(getstr()), "0.0")
        If strFormatVersion <> "2.0" And dwChartPlan = 0 Then
            frmMsg.Show("Requires settings.dat format 2.0, found=" & strFormatVersion, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
        End If
        strMake = RTrim(getstr())
        strModel = RTrim(getstr())
        strSerNo = RTrim(getstr())
        getint(dwInvPre1)
        getint(dwInvPre2)
        getint(dwSwapPre)
        getint(dwInvFore1)
        getint(dwInvFore2)
        getint(dwSwapFore)
        getint(dwInvDipper1)
        getint(dwInvDipper2)
        getint(dwSwapDipper)
        getint(dwInvCant)
        getint(dwInvGrad)
        getint(dwSwapCantGrad)
        getint(dwInvSlew)
        getint(dwSlewPerRev)
        getdbl(dblFullGain)
        getdbl(dblFullOff)
        getint(dwOffLfl)
        getint(dwOffLfr)
        getint(dwOffLrl)
        getint(dwOffLrr)
        getdbl(dblGainLfl)
        getdbl(dblGainLfr)
        getdbl(dblGainLrl)
        getdbl(dblGainLrr)
        getdbl(dblCalPreBoom)
        getdbl(dblCalForeBoom)
        getdbl(dblCalDipper)
        getdbl(dblCalCantAngle)
        getdbl(dblCalGradAngle)

        getdbl(dblMbc)
        getdbl(dblMac)
        getdbl(dblHook)

        getdbl(dblCalSlew)
        getint(dwInvAltDipper1)
        getint(dwInvAltDipper2)
        getint(dwSwapAltDipper)
        getdbl(dblCalAltDipper)
        getdbl(dblRetGain)
        getdbl(dblRetOff)
        getint(dwInvRstSlew)
        getint(dwSlewHardware)
        ' Slew hardware type 4 is stored as type 3, with dwSlewSG and dwSafetyEn set to 1.
        ' dwSlewSG is read again further down.
        If dwSlewHardware = 4 Then
            dwSlewHardware = 3
            dwSlewSG = 1
            dwSafetyEn = 1
        End If
        getint(dwPLC)
        getint(dwBoxUnit)
        ' The stored value is still read, so later entries stay in place, but it is then
        ' overridden with 2.
        dwBoxUnit = 2
        getint(dwTurretSensor)
        getint(dwIpConfig)
        getint(dwXORPInputs)
        getint(dwIP1Mask)
        getint(dwIP2Mask)
        getint(dwIP3Mask)
        getint(dwIP4Mask)
        getint(dwIP5Mask)
        getint(dwOpConfig)
        getint(dwXORPOutputs)
        getint(dwOP1Mask)
        getint(dwOP2Mask)
        getint(dwOP3Mask)
        getint(dwOP4Mask)
        getint(dwOP5Mask)
        getint(dwOP6Mask)
        getint(dwInvPre1S)
        getint(dwInvPre2S)
        getint(dwSwapPreS)
        getint(dwInvFore1S)
        getint(dwInvFore2S)
        getint(dwSwapForeS)
        getint(dwInvDipper1S)
        getint(dwInvDipper2S)
        getint(dwSwapDipperS)
        getint(dwInvAltDipper1S)
        getint(dwInvAltDipper2S)
        getint(dwSwapAltDipperS)
        getint(dwInvSlewS)
        getdbl(dblCalPreBoomS)
        getdbl(dblCalForeBoomS)
        getdbl(dblCalDipperS)
        getdbl(dblCalAltDipperS)
        getint(dwSlewPerRevS)
        getdbl(dblCalSlewS)
        getint(dwEncoderBoom)
        getint(dwInvRstSlewS)
        getint(dwCwtOpt)
        getdbl(dblCWtGain)
        getdbl(dblCWtOff)
        getdbl(dblExtnGain)
        getdbl(dblExtnOff)
        getint(dwAltDipOpt)
        getdbl(dblCWtGain2)
        getdbl(dblCWtOff2)

        getint(dwAxleLockInv)
        getint(dwIss6UndIInv)
        getint(dwRelaysInv)
        getint(dwIss6UndOInv)

        getdbl(dblCalSpd)
        getint(dwRdRlIpConfig)
        ' Any value other than 1 or 3 becomes 3, for example 0 becomes 3, and the message at the
        ' end of the sub reports it.
        If Not (dwRdRlIpConfig = 1 Or dwRdRlIpConfig = 3) Then  ' 1=3way 3=4way
            dwRdRlIpConfig = 3
            blnRailGear4Way = True
        End If
        getint(dwRevIpConfig)
        eStabilisers = CType(getint(), eStabiliserOption)
        getint(dwMod1OpInv)
        ' Read to keep the position in the file, then forced to 0.
        dwMod1OpInv = 0
        getint(dwMod5IpInv)
        getint(dwMod5OpInv)
        getint(dwMod2OpInv)
        ' Only the upper 16 bits are kept, so &H12345678 becomes &H12340000.
        dwMod2OpInv = dwMod2OpInv And &HFFFF0000
        getdbl(dblFullGainDual)
        getdbl(dblFullOffDual)
        getdbl(dblRetGainDual)
        getdbl(dblRetOffDual)
        getint(dwSlewPress)
        getint(dw20mAPress)

        getint(dwMod2Fit)
        ' A stored 0 becomes 1 when the slew hardware is type 3.
        If dwMod2Fit = 0 Then
            If dwSlewHardware = 3 Then
                dwMod2Fit = 1
            End If
        End If
        getint(dwSlewSG)
        getint(dwTravelIP58)
        getdbl(dblOffsetGain)
        getint(dwOffsetZero)
        getdbl(dblOffsetGainS)
        getint(dwOffsetZeroS)
        getint(dwMod6Fit)
        getint(dwMod6OpInv)
        getint(dwRoadLocked)
        ' The preset is the inverse of dwPLC's low bit: a dwPLC of 0 gives 1, and 1 gives 0.
        XXdwUnlockFbEn = dwPLC Xor 1
        getint(XXdwUnlockFbEn)
        getint(dwAutoLkOpt)

        ' Preset to 1 for hardware type 3 before the read.
        If dwSlewHardware = 3 Then
            dwDualCG = 1
        End If
        getint(dwDualCG)
        getint(dwInvCantS)
        getint(dwInvGradS)
        getint(dwSwapCantGradS)
        getdbl(dblCalCantAngleS)
        getdbl(dblCalGradAngleS)
        getint(dwMod9IpInv)
        getint(dwIP99Opt)
        getint(dwMod13Fit)
        getint(dwMod1OpUsed)
        getint(dwAdvanced)
        ' A stored -1 is replaced by a derived value. With hardware type 3 and dwDualCG of 1, this
        ' gives 9. Otherwise dwAdvanced equals dwDualCG, and the wall, slew and height limit
        ' settings are cleared.
        If dwAdvanced = -1 Then
            If dwSlewHardware = 3 Then
                dwAdvanced = dwDualCG + 8
            Else
                dwAdvanced = dwDualCG
                dwWallonLeft = 0
                dwWallonRight = 0
                dwslewlim = 0
                dwDefHgtEn = 0
                dwheightlim = 0
            End If
        End If
        getint(dwMod3Fit)
        getint(dwMod3OpInv)
        ' Read, then forced to 0, in the same way as dwMod1OpInv.
        dwMod3OpInv = 0
        getint(dwMod3OpUsed)
        getint(dwWiFiFit)
        getint(dwMod2OpUsed)
        getint(dwModMCUFit)
        getint(dwMod9OpInv)
        getint(dwDippReel)
        getdbl(dblTemp)
        getint(dwAttOpt)
        getdbl(dblAttGain)
        getdbl(dblAttOff)
        getint(dwSlewLimExtnALO)
        getint(dwHeightSG)
        getint(dwTemp)
        getint(dwTemp)
        Dim iMain As Integer
        getint(iMain)
        getdbl(dblCalPos)
        getdbl(dblExtnMin)
        getdbl(dblExtnMax)
        ' VB converts the integer from getint to Boolean, so any nonzero value gives True.
        blnEnableSelfLevelLock = getint()
        ' Starts from the current enum value and is converted back to eAxleLockOption after the
        ' read.
        Dim iAxleLock As Integer = ePLCRCIAxleLocks
        getint(iAxleLock)
        ePLCRCIAxleLocks = CType(iAxleLock, eAxleLockOption)
        blnEnableMinDipAngleLimitsMaxCap = getint()
        blnIgnoreRoadDutyBackStability = getint()
        blnDisableGradientWarning = getint()
        ' These defaults are assigned before the getdbl calls and stay in place unless those calls
        ' change them.
        NoGradientWarningLimits(0).CCW = 340
        NoGradientWarningLimits(0).CW = 20
        NoGradientWarningLimits(1).CCW = 160
        NoGradientWarningLimits(1).CW = 200
        getdbl(NoGradientWarningLimits(0).CCW)
        getdbl(NoGradientWarningLimits(0).CW)
        getdbl(NoGradientWarningLimits(1).CCW)
        getdbl(NoGradientWarningLimits(1).CW)
        blnEnableProxSwitchDetectDipperMinAngle = getint()
        blnEnableDipperMinAngleProxSwitchLimitsMaxCap = getint()
        blnOBLAZAOptionsEnabled = getint()
        OurFileStreamRead.Close()
        ' usCSum has accumulated over the reads since it was reset to 0 above.
        dwCSumSettings = usCSum
        If blnRailGear4Way Then
            frmMsg.Show(Messages.dsRailGear4Way, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
        End If
    End Sub
End Module
