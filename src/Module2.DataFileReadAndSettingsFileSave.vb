Imports System.IO
Imports System.Reflection

Partial Public Module Module2

    ''' <summary>
    ''' Reads data.dat strictly in sequence, and each getstr/getint/getdbl call takes the next
    ''' value. The order of calls therefore is the file layout: adding, removing or moving one call
    ''' shifts every later value into the wrong variable.
    ''' </summary>
    Public Sub DataFileRead()
        Dim FileIn As String
        Dim strSkip As String

        ' 0 marks the CF card path; the fallbacks below overwrite it. The emulation fallback sets
        ' it back to 0.
        dwBoard = 0
        ' Look for the version of the data file 
        ' If the data file isn't on the CF card or the CF card is absent then try the following in order
        ' the flash disk (2 possible card types/drivers) and finally the install point.
        ' That should exhaust all possibilities
        strDir = "\Intel\dataexe"
        FileIn = strDir & "\data.dat"
        If File.Exists(FileIn) = False Then
            dwBoard = 1 'Board is red card = old QDS, none volatile
            strDir = "\RedFlash\dataexe"
            FileIn = strDir & "\data.dat"
            If File.Exists(FileIn) = False Then
                dwBoard = 2 'Board is NAND card = new QDS 64MB
                strDir = "\NANDFlash\dataexe"
                FileIn = strDir & "\data.dat"
                If File.Exists(FileIn) = False Then
                    ' Last fallback is the directory of the running assembly. strDir is left
                    ' pointing there even if no file is found, and SettingsFileSave later writes
                    ' into strDir.
                    strDir = IO.Path.GetDirectoryName( _
                    New Uri([Assembly].GetExecutingAssembly.GetName.CodeBase).LocalPath)
                    FileIn = strDir & "\data.dat"
                    ' The emulation flags are set before the existence check. If the file is
                    ' missing and the sub exits, the machine stays in emulation with no hardware.
                    dwEmulation = 1
                    dwNoHardware = 1
                    dwBoard = 0
                    If File.Exists(FileIn) = False Then
                        frmMsg.Show("No file data.dat to read (emulation mode)", _
                        MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
                        ' Nothing is read on this path, so every geometry, mass and limit global
                        ' keeps the value it had before the call.
                        Exit Sub
                    End If
                End If
            End If
        End If

        OurFileStreamRead = File.OpenText(FileIn)
        dwLineNo = 1
        ' usCSum is zeroed before the first read and copied to dwCSumData only after the last one.
        ' An early exit leaves dwCSumData holding its previous value.
        usCSum = 0

        ' CDbl followed by Format "0.0" normalises the version text, so "2.20" compares as "2.2".
        ' A mismatch only shows a message. Reading still goes on with the same layout, and both
        ' 2.1 and 2.2 pass silently.
        strFormatVersion = Format(CDbl(getstr()), "0.0")
        If strFormatVersion <> "2.2" And strFormatVersion <> "2.1" Then
            frmMsg.Show("Requires data.dat format 2.2, found=" & strFormatVersion, _
            MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
        End If

        ' The value is thrown away, but the read must stay so later values keep their positions.
        strSkip = getstr() '  Manufacturer's name
        strSkip = getstr() '  Machine model name
        strSkip = getstr() '  Machine serial number

        Call getdbl(dblMrl) ' Main load, kN
        Call getdbl(dblUSb) ' Up stop, bars
        Call getdbl(dblXrlb) '  x load point above telescopic boom pivot, mm (+ve up)
        Call getdbl(dblYrlb) '  y load point from telescopic boom pivot, mm
        Call getdbl(dblHSb) '  hydraulic pressure at start angle, bars
        Call getdbl(dblHrlt)  ' hydraulic pressure at max load, bars
        Call getdbl(dblXrlbt)  ' x load point above telescopic boom pivot at max load
        Call getdbl(dblYrlbt)  ' y load point from telescopic boom pivot at max load
        Call getdbl(dblHSbt)  ' hydraulic pressure at start angle at max load, bars
        Call getdbl(dblHrltt)  ' Limit hydraulic pressure at max load, bars
        Call getdbl(dblr)  ' Boom ram 1 piston Radius, mm
        Call getdbl(dblrrod)  ' Extend ram rod radius, mm
        Call getdbl(dblHydLim)  ' Pressure limit, bars
        Call getdbl(dblRamEfficiency)  ' % of pressure to perform the work
        ' Stored as a factor from here on, so 85 in the file becomes 0.85.
        dblRamEfficiency = dblRamEfficiency / 100#  ' convert from % to factor
        'calculated values
        Call getdbl(dblSb)
        Call getdbl(dblXs)
        Call getdbl(dblYs)
        Call getdbl(dblMps)
        Call getdbl(dblMs)
        Call getdbl(dblSf)
        Call getdbl(dblSg)
        Call getdbl(dblMsc)
        Call getdbl(dblSfc)
        Call getdbl(dblSgc)
        Call getdbl(dblFb)
        Call getdbl(dblMpf)
        Call getdbl(dblMf)
        Call getdbl(dblFf)
        Call getdbl(dblFg)
        Call getdbl(dblMrf)
        Call getdbl(dblVFb)
        Call getdbl(dblGfr)
        Call getdbl(dblMfc)
        Call getdbl(dblFfc)
        Call getdbl(dblFgc)
        Call getdbl(dblFbr)

        'Dipper
        Call getdbl(dblDb)
        Call getdbl(dblMpd)
        Call getdbl(dblMd)
        Call getdbl(dblDf)
        Call getdbl(dblDg)
        Call getdbl(dblMrd)
        Call getdbl(dblMpe)
        Call getdbl(dblWFb)
        Call getdbl(dblGrd)
        Call getdbl(dblMdc)
        Call getdbl(dblDfc)
        Call getdbl(dblDgc)
        Call getdbl(dblDbr)

        Call getdbl(dblAltDb)
        Call getdbl(dblAltMpd)
        Call getdbl(dblAltMd)
        Call getdbl(dblAltDf)
        Call getdbl(dblAltDg)
        Call getdbl(dblAltMrd)
        Call getdbl(dblAltMpe)
        Call getdbl(dblAltWFb)
        Call getdbl(dblAltGrd)
        Call getdbl(dblAltMdc)
        Call getdbl(dblAltDfc)
        Call getdbl(dblAltDgc)
        Call getdbl(dblAltDbr)

        Call getdbl(dblMpb) '  Pre boom + foreboom mass less compensating mass, kg
        Call getdbl(dblMbuc) '  Body and undercarriage compensating mass, kg
        Call getdbl(dblMrb) '  Mass of pre boom + rest of jib, kg, (no load tipping calculation)
        Call getdbl(dblKDb) '  Pre boom excess mass x, mm
        Call getdbl(dblGrb) '  Pre-boom gradient, degrees
        Call getdbl(dblMil) '  Loaded jib section + load, kg
        Call getdbl(dblMip) '  loaded jib section (to tip), kg
        Call getdbl(dblJDb) '  loaded jib section excess mass x, mm
        Call getdbl(dblGil) '  loaded jib section gradient, degrees
        Call getdbl(dblMpl) '  pre-loaded jib section mass, kg
        Call getdbl(dblQDb) '  loaded jib extension mass excess x, mm
        Call getdbl(dblGpl) '  pre-loaded jib section gradient (normally zero), degrees
        Call getdbl(dblMcw) '  Stabilizer mass front up to the pivot, kg
        Call getdbl(dblXcw) '  x dimension from pivot to mass centre front, mm
        Call getdbl(dblMe) '  Telescope extension segment (front) mass, kg
        Call getdbl(dblXe) '  x dimension to extension (front) mass centre, mm
        Call getdbl(dblTailx)  ' Position of tail in x direction, mm
        Call getdbl(dblTailz)  ' Position of tail in z direction, mm
        Call getdbl(dblMec) '  Mass of fixed structure comprising extension excess swing, kg
        Call getdbl(dblXec) '  excess swing x dimension, mm
        Call getdbl(dblYec) '  excess swing y dimension, mm
        Call getdbl(dblMb) '  Mass of rear stability (cwt) structure, kg
        Call getdbl(dblXb) '  rear stabiliser (cwt) mass centre x dimension, mm
        Call getdbl(dblXfw) '  width across the front wheels or legs, mm, centres if used
        Call getdbl(dblXwb) '  Machine undercarriage main structure width, mm
        Call getdbl(dblZwb) '  Machine undercarriage main structure depth, mm
        Call getdbl(dblYcw) '  Stabilizer (front) mass centre even (negative below) y dimension, mm
        Call getdbl(dblYe) '  extension (front) mass centre even (negative below) y dimension, mm
        Call getdbl(dblYb) '  rear stabiliser mass centre even (negative below) y dimension, mm
        Call getdbl(dblXrw) '  width across the rear wheels (or legs, if there are any,) centres if used

        Call getint(dwSmin4Lkd) '  Safety double min bar on pressure for Locked gradient, 0=No safety on front
        Call getint(dwSmin4Unlkd) '  Safety double min bar on pressure for Unlocked gradient, 0=No safety on front
        Call getint(dwScorn4Unlkd) '  Safety double max bar on pressure for Unlocked cornering, 0=No safety on back

        Call getdbl(dblZwbRlLkd) ' Rail locked stability depth
        Call getdbl(dblYcwRl) ' Rail locked stability Height of front CoG
        Call getdbl(dblYeRl) ' Rail locked stability Height
        Call getdbl(dblYbRl) ' Rail locked stability Height of back CoG (-ve down)
        Call getdbl(dblYsRl)
        Call getdbl(dblXfwRlLkd) ' Rail locked stability front width
        Call getdbl(dblXrwRlLkd) ' Rail locked stability back width
        ' Rail unlocked stability
        Call getint(dwSmin4LkdRl) '  Safety double min bar on pressure for Locked gradient, 0=No safety on front
        Call getint(dwSmin4UnlkdRl) '  Safety double min bar on pressure for Unlocked gradient, 0=No safety on front
        Call getint(dwScorn4UnlkdRl) '  Safety double max bar on pressure for Unlocked cornering, 0=No safety on back
        Call getdbl(dblXfwRlUlkd) ' Rail unlocked stability front width
        Call getdbl(dblXrwRlUlkd) ' Rail unlocked stability back width
        Call getdbl(dblZwbRlULkd) ' Rail unlocked stability depth

        'Car end unloader Issue 4 tree shear and future grab mods
        Call getdbl(dblEndPt) '  x dim telejib endpoint, mm
        Call getdbl(dblReducer) '  x dim telejib working reduced boom length, mm
        Call getdbl(dblAltEndPt) '  x dim alternative attachment, mm
        Call getdbl(dblAltReducer) '  x dim alt attachment working reduced boom length, mm

        'Issue 4 retract pressure calibration
        Call getint(dwRetPressEn) '  retract pressure range use 0-no 1-yes

        'Unused
        Call getdbl(dblStubMin)
        Call getdbl(dblStubMax)
        Call getdbl(dblForeMin)
        Call getdbl(dblForeMax)
        Call getdbl(dblDipperMin)
        Call getdbl(dblDipperMax)
        Call getdbl(dblAltDipperMin)
        Call getdbl(dblAltDipperMax)

        Call getdbl(dblYsStab) '  Machine longitudinal GRP centre, mm - Parallel Ys for Stabilizers
        Call getdbl(dblCabHeight) '  Height of the main drive seat reference above the slew centre, mm
        Call getdbl(dblXBend)
        Call getdbl(dblYBend)
        Call getint(dwRamConfig) ' 1 = single ram, 2 = luffing ram with separate extend ram,
        ' 3 = luffing ram with separate extend ram and compensating tipping ram
        If dwRamConfig = 0 Then
            If dblHSb > 0 Then
                If dblHSbt > 0 Then
                    dwRamConfig = 3
                Else
                    dwRamConfig = 2
                End If
            Else
                dwRamConfig = 1
            End If
        End If

        Call getdbl(dblScissX) ' x dimension of the scissors structure, mm
        Call getdbl(dblScissY) ' y dimension of scissors, mm

        ' Stabiliser and body end stability box dimensions
        Call getdbl(dblTopL)  ' Upper length
        Call getdbl(dblTopM)
        Call getdbl(dblTopX)  ' x this mm
        Call getdbl(dblTopY)  ' y this mm

        Call getdbl(dblBackL)
        Call getdbl(dblBackM)
        Call getdbl(dblBackX)  'x mm
        Call getdbl(dblBackY)  'y mm

        '  Rail unlocked gradient limit of stability 
        Call getdbl(dblYsLoRl)

        ' Limit of tracked stability pivot points about which to rotate on each gradient plane
        Call getdbl(dblAlpX)
        Call getdbl(dblAlpY)

        ' Planer QH Cylinder dimensions for torque calcs
        Call getdbl(dblQhDb)
        Call getdbl(dblQhMd)
        Call getdbl(dblQhDf)
        Call getdbl(dblQhDg)

        ' Telejib and Jib/dipper extention and head attachment data
        Call getdbl(dblTelejibExtL)
        Call getdbl(dblHeadx)
        Call getdbl(dblHeadz)

        ' Arm length from boom to centreline of arm. mm (-ve down)
        Call getdbl(dblArmHead)
        ' Fixed horizontal movement of working arm in L shape configuration, mm 
        Call getdbl(dblOffsetL)

        ' Maximum tail radius when in travel mode
        Call getdbl(dblTailMax)

        ' Zero means "not set", so the limit efficiency falls back to dblRamEfficiency. That value
        ' was already turned into a factor above, so the fallback must not be divided by 100
        ' again. A stated 90 becomes 0.9. This relies on dblRamEfficiency being read and converted
        ' first.
        Call getdbl(dblLimEfficiency)  'limit efficiency as a percentange
        If dblLimEfficiency = 0 Then dblLimEfficiency = dblRamEfficiency _
       Else dblLimEfficiency = dblLimEfficiency / 100#   ' convert from % to factor

        Call getdbl(dblAltStep)  ' Step between height of lowest point of boom head
        ' pin and lowest point of boom body mm

        ' Outward projection of fixed undercarriage structure out the front, mm
        Call getdbl(dblXcwExt)
        Call getdbl(dblZwbOut)
        Call getdbl(dblRailWhC)

        ' Issue 3
        Call getdbl(dblSpdGear)  ' Speed gear pitch diameter, mm
        Call getint(dwSpdTeeth)
        Call getdbl(dblTailMaxRet) ' Maximum tail radius when in travel mode Retraction
        ' Zero falls back to dblTailMax. This works only because dblTailMax is read earlier in the
        ' file.
        If dblTailMaxRet = 0 Then dblTailMaxRet = dblTailMax
        Call getdbl(dblAttHydLim)

        Call getdbl(dblrt)
        ' Zero falls back to the boom ram piston radius dblr, which must already have been read.
        If dblrt = 0 Then dblrt = dblr
        Call getdbl(dblZs) ' z dimension of height of machine

        ' Pulley dimensions
        Call getdbl(dblPulleyX)
        Call getdbl(dblPulleyY)
        Call getdbl(dblPulleyRadius)

        ' The reader is closed only after the last value. dwCSumData is taken after closing, so it
        ' covers every value read above.
        OurFileStreamRead.Close()
        dwCSumData = usCSum
        Exit Sub
    End Sub

    '*************************************************************************************************
    '* SettingsFileSave
    '* 
    '* Creates/overwrites the file settings.dat
    '*  
    '* Input  - all parameter global settings
    '* Output  - settings.dat file
    '*************************************************************************************************

    Public Sub SettingsFileSave()
        Dim frmMsg1 As New Msg
        ' dwTemp stays 0 and fills the retired slots below, so the line positions after them stay
        ' unchanged.
        Dim dwTemp As Integer = 0

        ' strDir comes from DataFileRead, so settings.dat is written beside the data.dat that was
        ' found, or in the assembly directory in emulation. DataFileRead must have run first.
        Dim FileOut As String = strDir & "\settings.dat"

        ' The old file is deleted before AppendText. Without this, AppendText would add a second
        ' copy after the existing content instead of replacing it.
        If File.Exists(FileOut) Then
            File.Delete(FileOut)
        End If
        sw = File.AppendText(FileOut)
        ' The Using block closes and flushes the writer. That must happen before SettingsFileRead
        ' reads the same file back below.
        Using (sw)
            ' The first line is a timestamp comment, so the version line is the second line of the
            ' file.
            sw.WriteLine("' Written at {0}", Format(DateTime.Parse(DateTime.Now), "ddMMMyy HH:mm"))
            ' The settings format version is a fixed literal and does not follow strFormatVersion
            ' from data.dat.
            sw.WriteLine("2.0   ' strFormatVersion")

            sw.WriteLine("{0}   ' strMake", strMake)
            sw.WriteLine("{0}   ' strModel", strModel)
            sw.WriteLine("{0}   ' strSerNo", strSerNo)
            sw.WriteLine()

            sw.WriteLine("{0}   ' dwInvPre1", dwInvPre1)
            sw.WriteLine("{0}   ' dwInvPre2", dwInvPre2)
            sw.WriteLine("{0}   ' dwSwappre", dwSwapPre)
            ' subsequent parameters are referenced for updates
            sw.WriteLine("{0}   ' dwInvFore1", dwInvFore1)
            sw.WriteLine("{0}   ' dwInvFore2", dwInvFore2)
            sw.WriteLine("{0}   ' dwSwapFore", dwSwapFore)
            sw.WriteLine("{0}   ' dwInvDipper1", dwInvDipper1)
            sw.WriteLine("{0}   ' dwInvDipper2", dwInvDipper2)
            sw.WriteLine("{0}   ' dwSwapDipper", dwSwapDipper)
            sw.WriteLine("{0}   ' dwInvCant", dwInvCant)
            sw.WriteLine("{0}   ' dwInvGrad", dwInvGrad)
            sw.WriteLine("{0}   ' dwSwapCantGrad", dwSwapCantGrad)
            sw.WriteLine("{0}   ' dwInvSlew", dwInvSlew)
            sw.WriteLine("{0}   ' dwSlewPerRev, no of teeth in slew ring, encoder/rev", dwSlewPerRev)
            sw.WriteLine("{0}   ' dblFullGain, bits to bar", dblFullGain)
            sw.WriteLine("{0}   ' dblFullOff, full side offset at zero pressure in bits", dblFullOff)
            sw.WriteLine("{0}    ' dwOffLfl, offset cell front left", dwOffLfl)
            sw.WriteLine("{0}    ' dwOffLfr, offset cell front right", dwOffLfr)
            sw.WriteLine("{0}    ' dwOffLrl, offset cell rear left", dwOffLrl)
            sw.WriteLine("{0}    ' dwOffLrr, offset cell rear right", dwOffLrr)
            sw.WriteLine("{0}    ' dblGainLfl, gain cell front left", dblGainLfl)
            sw.WriteLine("{0}    ' dblGainLfr, gain cell front right", dblGainLfr)
            sw.WriteLine("{0}    ' dblGainLrl, gain cell rear left", dblGainLrl)
            sw.WriteLine("{0}    ' dblGainLrr, gain cell rear right", dblGainLrr)
            ' Format "0.0" keeps one decimal place, so a calibration of 12.34 degrees is saved as
            ' 12.3 and read back that way.
            sw.WriteLine("{0}     'dblCalPreBoom, pre boom angle in degrees", Format(dblCalPreBoom, "0.0"))
            sw.WriteLine("{0}     'dblCalForeBoom, fore boom angle in degrees", Format(dblCalForeBoom, "0.0"))
            sw.WriteLine("{0}     'dblCalDipper, dipper angle in degrees", Format(dblCalDipper, "0.0"))
            sw.WriteLine("{0}     'dblCalCantAngle, body cant degrees", Format(dblCalCantAngle, "0.0"))
            sw.WriteLine("{0}     'dblCalGradAngle, body slope/gradient degrees", Format(dblCalGradAngle, "0.0"))
            sw.WriteLine("{0}   '  dblMbc, Body compensating mass at CoG", dblMbc)
            sw.WriteLine("{0}   '  dblMac, Arm compensating mass at end", dblMac)
            sw.WriteLine("{0}   '  dblHook, Mass of hook + gear", dblHook)
            sw.WriteLine("{0}   '  dblCalSlew, slew angle in degrees", dblCalSlew)
            sw.WriteLine("{0}   ' dwInvAltDipper1", dwInvAltDipper1)
            sw.WriteLine("{0}   ' dwInvAltDipper2", dwInvAltDipper2)
            sw.WriteLine("{0}   ' dwSwapAltDipper", dwSwapAltDipper)
            sw.WriteLine("{0}   ' dblCalAltDipper, alt dipper angle in degrees", Format(dblCalAltDipper, "0.0"))
            sw.WriteLine("{0}   ' dblRetGain", dblRetGain)
            sw.WriteLine("{0}   ' dblRetOff", dblRetOff)
            sw.WriteLine("{0}   ' dwInvRstSlew", dwInvRstSlew)
            sw.WriteLine()

            sw.WriteLine("' Hardware Configuration Data")
            sw.WriteLine("{0}   ' dwSlewHardware, type of slew/safety measurement", dwSlewHardware)
            ' The label after the value is text only. Here it reads dwPlcIO while the value
            ' written is dwPLC.
            sw.WriteLine("{0}   ' dwPlcIO, 1=PLC present to be monitored to PL-D", dwPLC)
            sw.WriteLine("{0}   ' dwBoxUnit, 0 = none, 1 = old, 2 = new undercarriage box", dwBoxUnit)
            sw.WriteLine("{0}   ' dwTurretSensor, Angle sensor on turret", dwTurretSensor)
            sw.WriteLine()

            sw.WriteLine("' Input Configuration Data")
            sw.WriteLine("{0}   '  dwIpConfig", dwIpConfig)
            sw.WriteLine("{0}   '  dwXORPInputs", dwXORPInputs)
            sw.WriteLine("{0}   '  dwIP1Mask", dwIP1Mask)
            sw.WriteLine("{0}   '  dwIP2Mask", dwIP2Mask)
            sw.WriteLine("{0}   '  dwIP3Mask", dwIP3Mask)
            sw.WriteLine("{0}   '  dwIP4Mask", dwIP4Mask)
            sw.WriteLine("{0}   '  dwIP5Mask", dwIP5Mask)
            sw.WriteLine()

            sw.WriteLine("' Output Configuration Data")
            sw.WriteLine("{0}   '  dwOpConfig", dwOpConfig)
            sw.WriteLine("{0}   '  dwXORPOutputs", dwXORPOutputs)
            sw.WriteLine("{0}   '  dwOP1Mask", dwOP1Mask)
            sw.WriteLine("{0}   '  dwOP2Mask", dwOP2Mask)
            sw.WriteLine("{0}   '  dwOP3Mask", dwOP3Mask)
            sw.WriteLine("{0}   '  dwOP4Mask", dwOP4Mask)
            sw.WriteLine("{0}   '  dwOP5Mask", dwOP5Mask)
            sw.WriteLine("{0}   '  dwOP6Mask", dwOP6Mask)
            sw.WriteLine()

            sw.WriteLine("' Safety System Calibration")
            sw.WriteLine("{0}   ' dwInvPre1S", dwInvPre1S)
            sw.WriteLine("{0}   ' dwInvPre2S", dwInvPre2S)
            sw.WriteLine("{0}   ' dwSwapPreS", dwSwapPreS)
            sw.WriteLine("{0}   ' dwInvFore1S", dwInvFore1S)
            sw.WriteLine("{0}   ' dwInvFore2S", dwInvFore2S)
            sw.WriteLine("{0}   ' dwSwapForeS", dwSwapForeS)
            sw.WriteLine("{0}   ' dwInvDipper1S", dwInvDipper1S)
            sw.WriteLine("{0}   ' dwInvDipper2S", dwInvDipper2S)
            sw.WriteLine("{0}   ' dwSwapDipperS", dwSwapDipperS)
            sw.WriteLine("{0}   ' dwInvAltDipper1S", dwInvAltDipper1S)
            sw.WriteLine("{0}   ' dwInvAltDipper2S", dwInvAltDipper2S)
            sw.WriteLine("{0}   ' dwSwapAltDipperS", dwSwapAltDipperS)
            sw.WriteLine("{0}   ' dwInvSlewS", dwInvSlewS)
            sw.WriteLine("{0}   'dblCalPreBoomS, safe pre boom angle in degrees", Format(dblCalPreBoomS, "0.0"))
            sw.WriteLine("{0}   'dblCalForeBoomS, safe fore boom angle in degrees", Format(dblCalForeBoomS, "0.0"))
            sw.WriteLine("{0}   'dblCalDipperS, safe dipper angle in degrees", Format(dblCalDipperS, "0.0"))
            sw.WriteLine("{0}   'dblCalAltDipperS, safe alt dipper angle in degrees", Format(dblCalAltDipperS, "0.0"))
            sw.WriteLine("{0}   'dwSlewPerRevS, safe no of encoder counts/rev", dwSlewPerRevS)
            sw.WriteLine("{0}   'dblCalSlewS, safe slew encoder calibration in degrees", dblCalSlewS)
            sw.WriteLine("{0}   'dwEncoderBoom, angle sensor 0 = tilt, 1 = pot drive 2 = direct2", dwEncoderBoom)
            sw.WriteLine("{0}   'dwInvRstSlewS, 1 = invert slew reset for safety", dwInvRstSlewS)
            sw.WriteLine()

            sw.WriteLine("' Extension Calibration")
            sw.WriteLine("{0}   'dwCwtOpt, 0=cwt not moving 1=reeler 2=switched", dwCwtOpt)
            sw.WriteLine("{0}   'dblCWtGain, counterweight bits read to mm", dblCWtGain)
            sw.WriteLine("{0}   'dblCWtOff, counterweight reading offset in bits", dblCWtOff)
            sw.WriteLine("{0}   'dblExtnGain, extension bits read to mm", dblExtnGain)
            sw.WriteLine("{0}   'dblExtnOff, extension reading offset in bits", dblExtnOff)
            sw.WriteLine("{0}   'dwAltDipOpt, #4 sensor 0=none 1=alt dipp >=3 jib/telejib", dwAltDipOpt)
            sw.WriteLine("{0}   'dblCWtGain2, 2nd counterweight bits read to mm", dblCWtGain2)
            sw.WriteLine("{0}   'dblCWtOff2, 2nd counterweight reading offset in bits", dblCWtOff2)
            sw.WriteLine("{0}   'dwAxleLockInv, 1=counterweight axle lock is inverted", dwAxleLockInv)
            sw.WriteLine()
            sw.WriteLine("' Issue 6 Calibration")
            ' The label reads dwUndIPInv, but the value written is dwIss6UndIInv.
            sw.WriteLine("{0}   'dwUndIPInv, undercarriage input inverts", dwIss6UndIInv)
            sw.WriteLine("{0}   'dwRelaysInv, relay output inverts", dwRelaysInv)
            sw.WriteLine("{0}   'dwIss6UndOInv, undercarriage output inverts", dwIss6UndOInv)
            sw.WriteLine("{0}   'dblCalSpd, speed calibration factor", dblCalSpd)
            sw.WriteLine("{0}   'dwRdRlIpConfig, 0=IP51 1=UC IP6", dwRdRlIpConfig)
            sw.WriteLine("{0}   'dwRevIpConfig, 0=IP4 1=UC IP2", dwRevIpConfig)
            ' CInt writes the enum's underlying number, so the legend must match the enum's
            ' numbering.
            sw.WriteLine("{0}   'dwStabilisers, none=0, PLC=1, UC=2, ExtendingTracks=3", CInt(eStabilisers))

            sw.WriteLine()
            sw.WriteLine("' Issue 7+ I/O Inverts")
            sw.WriteLine("{0}   'dwMod1OpInv, Mod1 outputs invert", dwMod1OpInv)
            sw.WriteLine("{0}   'dwMod5IpInv, Mod5 inputs invert", dwMod5IpInv)
            sw.WriteLine("{0}   'dwMod5OpInv, Mod5 outputs invert", dwMod5OpInv)
            sw.WriteLine("{0}   'dwMod2OpInv, Mod2 outputs invert", dwMod2OpInv)
            sw.WriteLine()

            'Issue 7 specials and dual ram
            sw.WriteLine("{0}   'dblFullGainDual, dual bits to bar", dblFullGainDual)
            sw.WriteLine("{0}   'dblFullOffDual, dual full side offset at zero pressure in bits", dblFullOffDual)
            sw.WriteLine("{0}   'dblRetGainDual, return dual bits to bar", dblRetGainDual)
            sw.WriteLine("{0}   'dblRetOffDual, return dual bits to bar", dblRetOffDual)
            sw.WriteLine("{0}   'dwSlewPress, 0= angle pressure 1 = slew pressure 2 = dual slew", dwSlewPress)
            sw.WriteLine("{0}   'dw20mAPress, 1 = 4-20mA pressure transducers", dw20mAPress)
            sw.WriteLine("{0}   'dwMod2Fit, 1=module 2 is fitted", dwMod2Fit)
            sw.WriteLine("{0}   'dwSlewsg, set slew SG only", dwSlewSG)
            sw.WriteLine("{0}   'dwTravelIp58,Travel mode from 1=IP58 0=PLC", dwTravelIP58)
            sw.WriteLine("{0}   'dblOffsetGain, offset bits to degrees", dblOffsetGain)
            sw.WriteLine("{0}   'dwOffsetZero, offset reading at zero angle in bits", dwOffsetZero)
            sw.WriteLine("{0}   'dblOffsetGainS, safety offset bits to degrees", dblOffsetGainS)
            sw.WriteLine("{0}   'dwOffsetZeroS, safety offset reading at zero angle in bits", dwOffsetZeroS)
            sw.WriteLine("{0}   'dwMod6Fit, 1=module 6 is fitted", dwMod6Fit)
            sw.WriteLine("{0}   'dwMod6OpInv, Mod6 outputs invert", dwMod6OpInv)
            sw.WriteLine("{0}   'dwRoadLocked, 1=always locked on road(tracked)", dwRoadLocked)
            sw.WriteLine("{0}   'XXdwUnlockFbEn, 1=axle unlock feedback", XXdwUnlockFbEn)
            sw.WriteLine("{0}   'dwAutoLock, 1=auto axle lock/unlock with slew", dwAutoLkOpt)
            sw.WriteLine("{0}   'dwDualCG, 1=dual safety cant grad sensor", dwDualCG)
            sw.WriteLine("{0}   'dwInvCantS, 1=invert safety cant", dwInvCantS)
            sw.WriteLine("{0}   'dwInvGradS, 1=invert safety grad", dwInvGradS)
            sw.WriteLine("{0}   'dwSwapCantGradS, 1=swap round cant grad safety", dwSwapCantGradS)
            ' {0:0.0} rounds to one decimal place, just like Format "0.0" in the lines above.
            sw.WriteLine("{0:0.0}   'dblCalCantAngleS, calibrate safety cant degrees", dblCalCantAngleS)
            sw.WriteLine("{0:0.0}   'dblCalGradAngleS, calibrate safety grad degrees", dblCalGradAngleS)
            sw.WriteLine("{0}   'dwMod9IpInv, module 9 inverts", dwMod9IpInv)
            sw.WriteLine("{0}   'dwIP99Opt,IP99 low cap,0=swivel,1=travel in-gauge,2=dual swivel", dwIP99Opt)
            sw.WriteLine("{0}   'dwMod13Fit,1=module 13 zigbee tandem is fitted", dwMod13Fit)
            sw.WriteLine("{0}   'dwMod1OpUsed, Mod1 outputs connected", dwMod1OpUsed)
            sw.WriteLine("{0}   'dwAdvanced, advanced options", dwAdvanced)
            sw.WriteLine("{0}   'dwMod3Fit, 1=module 3 is fitted", dwMod3Fit)
            sw.WriteLine("{0}   'dwMod3OpInv, Mod3 outputs invert", dwMod3OpInv)
            sw.WriteLine("{0}   'dwMod3OpUsed, Mod3 outputs connected", dwMod3OpUsed)
            sw.WriteLine("{0}   'dwWiFiFit, 1=WiFi is fitted", dwWiFiFit)
            sw.WriteLine("{0}   'dwMod2OpUsed, Mod2 outputs in use", dwMod2OpUsed)
            sw.WriteLine("{0}   'dwModMCUFit, 1=Modular MCU fitted", dwModMCUFit)
            sw.WriteLine("{0}   'dwMod9OpInv, Mod9 outputs invert", dwMod9OpInv)
            sw.WriteLine("{0}   'dwDippReel, 1=dipper reeler is fitted", dwDippReel)
            sw.WriteLine("{0}   'dblExtnInSwWidth, extn in switch width mm UNUSED", dblTemp)
            sw.WriteLine("{0}   'dwAttOpt, attachment pressure sensor option", dwAttOpt)
            sw.WriteLine("{0}   'dblAttGain, att bits read to bar", dblAttGain)
            sw.WriteLine("{0}   'dblAttOff, att offset in bits", dblAttOff)
            sw.WriteLine("{0}   'dwSlewLimExtnALO, 1=slew limit on its own with boom extension allows ALO", dwSlewLimExtnALO)
            sw.WriteLine("{0}   'dwHeightSG, 1,2=height spaceguard only", dwHeightSG)

            ' These three slots always write 0 from dwTemp, whatever the current configuration.
            sw.WriteLine("{0}   'dwFore, 1=foreboom - unused", dwTemp)
            sw.WriteLine("{0}   'dwDipp, 1=dipper- unused", dwTemp)
            sw.WriteLine("{0}   'dwMod7Fit, 1=dummy module 7 PLC is fitted", dwTemp)
            sw.WriteLine("{0}   'dblZeroOff extension zero offset in mm", dblCalPos)
            sw.WriteLine("{0}   'dblExtnMin, Minimum extension position(mm) unused", dblExtnMin)
            sw.WriteLine("{0}   'dblExtnMax, Maximum extension position(mm) unused", dblExtnMax)
            ' CInt of a Boolean gives -1 for True and 0 for False, which is why the legends below
            ' give -1 as True.
            sw.WriteLine("{0}   'blnEnableSelfLevelLock, 0=False -1=True", CInt(blnEnableSelfLevelLock))

            sw.WriteLine()
            sw.WriteLine("' Separate configuration to control deliniation between RCI and PLC axle lock control")
            sw.WriteLine("{0}   'dwPlcRCIAxleLocks, ' 1 = PLC controls axle unlocks, 0 = RCI controls axle unlocks", CInt(ePLCRCIAxleLocks))
            sw.WriteLine("{0}   'blnEnableMinDipAngleLimitsMaxCap, 0=False -1=True", CInt(blnEnableMinDipAngleLimitsMaxCap))
            sw.WriteLine("{0}   'blnIgnoreRoadDutyBackStability, 0=False -1=True", CInt(blnIgnoreRoadDutyBackStability))
            sw.WriteLine("{0}   'blnDisableGradientWarning, 0=False -1=True", CInt(blnDisableGradientWarning))
            ' The four limits are written without any format, so their full precision is kept,
            ' unlike the angle calibrations.
            sw.WriteLine("{0}   ' NoGradientWarningLimits(Sector.Front).CCW", NoGradientWarningLimits(ctlNorvinixLimitsSetup.Sector.Front).CCW)
            sw.WriteLine("{0}   ' NoGradientWarningLimits(Sector.Front).CW", NoGradientWarningLimits(ctlNorvinixLimitsSetup.Sector.Front).CW)
            sw.WriteLine("{0}   ' NoGradientWarningLimits(Sector.Rear).CCW", NoGradientWarningLimits(ctlNorvinixLimitsSetup.Sector.Rear).CCW)
            sw.WriteLine("{0}   ' NoGradientWarningLimits(Sector.Rear).CW", NoGradientWarningLimits(ctlNorvinixLimitsSetup.Sector.Rear).CW)
            sw.WriteLine("{0}   'blnEnableProxSwitchDetectDipperMinAngle, 0=False -1=True", CInt(blnEnableProxSwitchDetectDipperMinAngle))
            sw.WriteLine("{0}   'blnEnableDipperMinAngleProxSwitchLimitsMaxCap, 0=False -1=True", CInt(blnEnableDipperMinAngleProxSwitchLimitsMaxCap))
            sw.WriteLine("{0}   'blnOBLAZAOptionsEnabled, 0=False -1=True", CInt(blnOBLAZAOptionsEnabled))

        End Using

        ' The settings are read back only after the file is closed. The checksum that read leaves
        ' in dwCSumSettings is copied before SumsFileSave runs, so this order must be kept.
        SettingsFileRead()
        dwCSumSettingsFl = dwCSumSettings
        SumsFileSave()
    End Sub


End Module
