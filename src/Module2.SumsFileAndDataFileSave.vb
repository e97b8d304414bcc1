' Keeps a checksum file (checksums.dat) that records the expected checksum of each machine data
' and settings file, and writes the machine geometry and mass file (data.dat). SumsFileSave writes
' the module-level dwCSum*Fl values as hex lines, and SumsFileRead loads them back in the same
' order through the shared reader OurFileStreamRead. PowerUpCheckSums then compares each loaded
' value with its calculated counterpart and reports every mismatch through SumError. DataFileSave
' writes data.dat and calls DataFileRead. It then copies dwCSumData into dwCSumDataFl and rewrites
' checksums.dat, so the recorded checksum for data.dat follows the file just written. Both writers
' share the module-level writer sw, and both files live under strDir.
Option Strict Off

Imports VB = Microsoft.VisualBasic
Partial Public Module Module2

    ' for checksum files

    Public dblYcwRl As Double      ' rail Counter wt CoG Y +/-
    Public dblYeRl As Double       ' rail Excavator CoG Y +/-
    Public dblYbRl As Double       ' rail Base CoG Y +/-
    Public dblYsRl As Double       ' rail stub pin Y to origin
    ''' <summary>
    ''' Written as the ram rod radius line in the Lift Ram Data section, directly after the full
    ''' side ram radius dblr.
    ''' </summary>
    Public dblrrod As Double

    ''' <summary>
    ''' With this VB declaration form, both names are Double, and both are written as the unlocked
    ''' rail wheel positions near the end of the Rail Data section.
    ''' </summary>
    Public dblXfwRlUlkd, dblXrwRlUlkd As Double
    Public dblZwbRlULkd As Double
    ''' <summary>
    ''' Held as a fraction but written as a percentage with one decimal, so a value of 0.925 appears
    ''' in data.dat as 92.5.
    ''' </summary>
    Public dblRamEfficiency As Double
    Public dblTailx As Double
    Public dblTailz As Double
    Public dblDbr As Double
    ''' <summary>
    ''' Back radius of the jib/telejib/alt dipper, written in the jib section alongside dblDbr's
    ''' role for the main dipper.
    ''' </summary>
    Public dblAltDbr As Double
    Public dblFbr As Double
    ''' <summary>
    ''' These four capacity-reduction values are written in the Cap Reduction Data section, main
    ''' dipper first and then alt dipper, each pair as end point followed by rate.
    ''' </summary>
    Public dblEndPt As Double      ' End point to reduce %
    Public dblReducer As Double    ' capacity reduction % per m
    Public dblAltEndPt As Double   ' End point to reduce alt dipper %
    Public dblAltReducer As Double ' alt dipper capacity reduction % per m

    ''' <summary>
    ''' Rebuilds checksums.dat from scratch. The line order written here is the order SumsFileRead
    ''' consumes, so adding, removing or moving a line means changing both methods together.
    ''' </summary>
    Public Sub SumsFileSave()
        Dim strFile As String
        strFile = strDir + "\checksums.dat"
        ' The old file is removed first, so the append below starts on an empty file instead of
        ' adding a second copy of every line.
        If System.IO.File.Exists(strFile) Then
            System.IO.File.Delete(strFile)
        End If
        ' sw is module-level and shared with DataFileSave, and the Using block disposes it,
        ' closing the file, even if a write fails.
        sw = System.IO.File.AppendText(strFile)

        Using sw
            ' The timestamp is a quote-led header line using a two-digit day, abbreviated month,
            ' two-digit year and 24-hour time with seconds.
            sw.WriteLine("' Written at {0}", Format(Date.Now, "ddMMMyy HH:mm:ss"))
            ' SumsFileRead rejects anything whose version does not format to exactly "1.0", so
            ' this literal and that check must change together.
            sw.WriteLine("1.0   ' strFormatVersion")
            sw.WriteLine("{0}   ' strMake", strMake)       ' make
            sw.WriteLine("{0}   ' strModel", strModel)     ' model & size
            sw.WriteLine("{0}   ' strSerNo", strSerNo)     ' machine serial no
            sw.WriteLine()
            sw.WriteLine("' Checksums of files in hex")
            ' Each checksum goes out through Hex4, and the text after the quote names the variable
            ' and the file it covers. The eleven lines must stay in the order of the gethex calls
            ' in SumsFileRead.
            sw.WriteLine("{0}   ' dwCSumDataFl,data.dat", Hex4(dwCSumDataFl))
            sw.WriteLine("{0}   ' dwCSumSettingsFl,settings.dat", Hex4(dwCSumSettingsFl))
            sw.WriteLine("{0}   ' dwCSumUserFl,user.dat", Hex4(dwCSumUserFl))
            sw.WriteLine("{0}   ' dwCSumSpecialFl,special.dat", Hex4(dwCSumSpecialFl))
            sw.WriteLine("{0}   ' dwCSumTippingFl,tipping.dat", Hex4(dwCSumTippingFl))
            sw.WriteLine("{0}   ' dwCSumTipping2Fl,tipping2.dat", Hex4(dwCSumTipping2Fl))
            sw.WriteLine("{0}   ' dwCSumTippaltFl,tippalt.dat", Hex4(dwCSumTippaltFl))
            sw.WriteLine("{0}   ' dwCSumTippalt2Fl,tippalt2.dat", Hex4(dwCSumTippalt2Fl))
            sw.WriteLine("{0}   ' dwCSumLimitingFl,limitings.csv", Hex4(dwCSumLimitingFl))
            sw.WriteLine("{0}   ' dwCSumRamCompensationF1,ramcompensation.csv", Hex4(dwCSumRamCompensationF1))
            sw.WriteLine("{0}   ' dwCSumRamCylinderLimitsF1,ramcylinderforcelimits.csv", Hex4(dwCSumRamCylinderLimitsF1))
        End Using
    End Sub

    ''' <summary>
    ''' Loads the recorded checksums into the dwCSum*Fl variables so PowerUpCheckSums can compare
    ''' them with the calculated ones.
    ''' </summary>
    Public Sub SumsFileRead()
        Dim strFile As String
        strFile = strDir + "\checksums.dat"
        ' When the file is absent nothing is read, and each dwCSum*Fl keeps whatever value it
        ' already held.
        If Not (System.IO.File.Exists(strFile)) Then
            ' backward fix for checksums only
        Else
            ' getstr and gethex read from this shared reader, so it must be opened and dwLineNo
            ' reset before the first of them runs.
            OurFileStreamRead = System.IO.File.OpenText(strFile)
            dwLineNo = 1
            ' The version text passes through CDbl and a "0.0" format, so "1" and "1.00" both
            ' compare as "1.0", while non-numeric text makes CDbl throw.
            strFormatVersion = Format(CDbl(getstr()), "0.0")
            ' A wrong version only raises a message, and reading still continues with the same
            ' line layout.
            If strFormatVersion <> "1.0" Then
                frmMsg.Show("Requires checksums.dat format 1.0, found=" + strFormatVersion, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
            End If

            ' Make, model and serial number are read only to step past them; their values are
            ' discarded.
            getstr()         ' make
            getstr()         ' model
            getstr()         ' serial no

            ' These calls follow the exact order of the hex lines written by SumsFileSave, one
            ' value per call.
            gethex(dwCSumDataFl)
            gethex(dwCSumSettingsFl)
            gethex(dwCSumUserFl)
            gethex(dwCSumSpecialFl)
            gethex(dwCSumTippingFl)
            gethex(dwCSumTipping2Fl)
            gethex(dwCSumTippaltFl)
            gethex(dwCSumTippalt2Fl)
            gethex(dwCSumLimitingFl)
            gethex(dwCSumRamCompensationF1)
            gethex(dwCSumRamCylinderLimitsF1)

            OurFileStreamRead.Close()
        End If
    End Sub

    ''' <summary>
    ''' Compares a recorded checksum RdVal with a calculated one CalcVal. Equal values do nothing. A
    ''' difference shows a message naming Filename with both values in hex, then logs the same text
    ''' on one line.
    ''' </summary>
    Public Sub SumError(ByVal RdVal As Integer, ByVal CalcVal As Integer, ByVal Filename As String)
        ' globals passed to avoid conflict with moving divider 
        If RdVal <> CalcVal Then
            ' LogStr and strTemp are shared module variables, so any earlier content in them is
            ' overwritten here.
            LogStr = Filename + " " + Messages.dsCSumFail + " "
            strTemp = Hex4(RdVal) + " to " + Hex4(CalcVal)
            frmMsg.Show(LogStr + vbCrLf + strTemp, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
            ' The logged form joins the failure text and the "read to calculated" pair with " - ",
            ' because the message box put them on separate lines.
            LogStr = LogStr + " - " + strTemp
            ' LogStr must already hold the full text at this point, because this call is passed
            ' only the log file name and 0.
            planning.LogToFile(LOGFILENAME, 0)
        End If

    End Sub

    ''' <summary>
    ''' Each call pairs the value loaded from checksums.dat (the Fl name) with the matching
    ''' calculated checksum, so SumsFileRead has to run first for the comparison to mean anything.
    ''' </summary>
    Public Sub PowerUpCheckSums()
        SumError(dwCSumDataFl, dwCSumData, "data.dat")
        SumError(dwCSumSettingsFl, dwCSumSettings, "settings.dat")
        SumError(dwCSumUserFl, dwCSumUser, "user.dat")
        SumError(dwCSumSpecialFl, dwCSumSpecial, "special.dat")
        SumError(dwCSumTippingFl, dwCSumTipping, "tipping.csv")
        SumError(dwCSumTipping2Fl, dwCSumTipping2, "tipping2.csv")
        ' With Option Strict Off, the numeric dwCwtOpt is treated as a condition, so any nonzero
        ' value also checks the two alternate tipping files and zero skips them.
        If (dwCwtOpt) Then        ' CHG260323
            SumError(dwCSumTippaltFl, dwCSumTippalt, "tippalt.csv")
            SumError(dwCSumTippalt2Fl, dwCSumTippalt2, "tippalt2.csv")
        End If                    ' END CHG260323
        SumError(dwCSumLimitingFl, dwCSumLimiting, "limitings.csv")          ' CHG190213
        SumError(dwCSumRamCompensationF1, dwCSumRamCompensation, "ramcompensation.csv")          ' CHG190213
        SumError(dwCSumRamCylinderLimitsF1, dwCSumRamCylinderLimits, "ramcylinderforcelimits.csv")         ' CHG190213
    End Sub

    ''' <summary>
    ''' Writes every machine dimension, mass and limit to data.dat as "value   ' name, description"
    ''' lines grouped under quote-led headings. It then rereads the file and refreshes the checksum
    ''' record to match.
    ''' </summary>
    Public Sub DataFileSave()
        ' file structure is a list of names and single numeric values
        Dim strFile As String
        strFile = strDir + "\data.dat"
        ' As in SumsFileSave, deleting first makes the append write a fresh file.
        If System.IO.File.Exists(strFile) Then
            System.IO.File.Delete(strFile)
        End If
        sw = System.IO.File.AppendText(strFile)

        Using sw
            ' Date.Now is turned into text and parsed back through the current culture before
            ' formatting, and the pattern drops seconds, unlike the checksum file header.
            sw.WriteLine("' Written at {0}", Format(Date.Parse(CStr(Date.Now)), "ddMMMyy HH:mm"))
            sw.WriteLine("' To transfer access \\devpc.example\share (c) from My Computer in CE/emulator")
            sw.WriteLine("' or web access Aurora http:\\192.168.1.201 =Storage Card\WWW from devpc.example")
            ' Version of the data.dat layout, written independently of the "1.0" used for
            ' checksums.dat.
            sw.WriteLine("2.2   ' strFormatVersion")
            sw.WriteLine("{0}   ' strMake", strMake)       ' make
            sw.WriteLine("{0}   ' strModel", strModel)     ' model & size
            sw.WriteLine("{0}   ' strSerNo", strSerNo)     ' machine serial no
            sw.WriteLine()
            sw.WriteLine("' Lift Ram Data")
            sw.WriteLine("{0}   ' dblMrl, mass of 1 lift ram", dblMrl)
            sw.WriteLine("{0}   ' dblUSb, Any lift ram CoG along ram line +/-", dblUSb)
            sw.WriteLine("{0}   ' dblXrlb, side lift ram base to stub pin X", dblXrlb)
            sw.WriteLine("{0}   ' dblYrlb, side lift ram base to stub pin Y", dblYrlb)
            ' The label marks 0 as meaning no side lift ram; dblHSbt on the centre ram line below
            ' follows the same convention.
            sw.WriteLine("{0}   ' dblHSb, side lift ram end along stub (0 no side ram)", dblHSb)
            sw.WriteLine("{0}   ' dblHrlt, side lift ram end perp to stub", dblHrlt)
            sw.WriteLine("{0}   ' dblXrlbt, centre ram base to stub pin X", dblXrlbt)
            sw.WriteLine("{0}   ' dblYrlbt, centre ram base to stub pin Y", dblYrlbt)
            sw.WriteLine("{0}   ' dblHSbt,  centre lift ram end along stub (0 no centre ram)", dblHSbt)
            sw.WriteLine("{0}   ' dblHrltt, centre lift ram end perp to stub", dblHrltt)
            sw.WriteLine("{0}   ' dblr, full side lift ram radius", dblr)        ' dblr
            sw.WriteLine("{0}   ' dblrrod, Ram rod radius", dblrrod)      ' dblrrod
            sw.WriteLine("{0}   ' dblHydLim, hydraulic limit pressure in bar M315C", dblHydLim)
            ' The stored fraction is scaled to a percentage here, so 0.9 is written as 90.0, and a
            ' reader of this line has to divide by 100 again.
            sw.WriteLine("{0}   ' dblRamEfficiency, lift ram efficiency %", Format(dblRamEfficiency * 100, "0.0"))
            sw.WriteLine()
            sw.WriteLine("' Stub Boom Data")
            sw.WriteLine("{0}   ' dblSb, Stub boom length +", dblSb)
            sw.WriteLine("{0}   ' dblXs stub pin X to origin", dblXs)
            sw.WriteLine("{0}   ' dblYs road stub pin Y to origin", dblYs)
            sw.WriteLine("{0}   ' dblMps, Mass of stub boom pin", dblMps)
            sw.WriteLine("{0}   ' dblMs, Mass of stub base", dblMs)
            sw.WriteLine("{0}   ' dblSf, Stub base CoGx along link +/-", dblSf)
            sw.WriteLine("{0}   ' dblSg, Stub base CoGy perp link +/-", dblSg)
            sw.WriteLine("{0}   ' dblMsc, consolidated mass of stub boom base", dblMsc)
            sw.WriteLine("{0}   ' dblSfc, consolidated stub base CoGx along link", dblSfc)
            sw.WriteLine("{0}   ' dblSgc, consolidated stub base CoGy perp link", dblSgc)

            sw.WriteLine()
            sw.WriteLine("' Fore Boom Data")
            sw.WriteLine("{0}   ' dblFb, Fore boom length +", dblFb)
            sw.WriteLine("{0}   ' dblMpf, Mass of fore boom pin", dblMpf)
            sw.WriteLine("{0}   ' dblMf, Mass of foreboom (0 for monoboom)", dblMf)
            sw.WriteLine("{0}   ' dblFf, Fore CoGx along link +/-", dblFf)
            sw.WriteLine("{0}   ' dblFg, Fore CoGy perp link +/-", dblFg)
            sw.WriteLine("{0}   ' dblMrf, Mass of fore boom ram", dblMrf)
            sw.WriteLine("{0}   ' dblVFb, Fore ram CoGx along link +/-", dblVFb)
            sw.WriteLine("{0}   ' dblGfr, Fore ram CoG perp link +/-", dblGfr)
            sw.WriteLine("{0}   ' dblMfc, consolidated mass of foreboom (0 for monoboom)", dblMfc)
            sw.WriteLine("{0}   ' dblFfc, consolidated fore CoGx along link +/-", dblFfc)
            sw.WriteLine("{0}   ' dblFgc, consolidated fore CoGy perp link +/-", dblFgc)
            sw.WriteLine("{0}   ' dblFbr, fore boom back radius", dblFbr)
            sw.WriteLine()
            sw.WriteLine("' Dipper Data")
            sw.WriteLine("{0}   ' dblDb, Dipper boom length +", dblDb)
            sw.WriteLine("{0}   ' dblMpd, Mass of dipper boom pin", dblMpd)
            sw.WriteLine("{0}   ' dblMd, Mass of dipper boom", dblMd)
            sw.WriteLine("{0}   ' dblDf, Dipper CoGx along link +/-", dblDf)
            sw.WriteLine("{0}   ' dblDg, Dipper CoGy perp link +/-", dblDg)
            sw.WriteLine("{0}   ' dblMrd, Mass of dipper ram", dblMrd)
            sw.WriteLine("{0}   ' dblMpe, Mass of dipper ram end pin", dblMpe)
            sw.WriteLine("{0}   ' dblWFb, Dipper ram CoGx along fore +/-", dblWFb)
            sw.WriteLine("{0}   ' dblGrd, Dipper ram CoGy perp fore +/-", dblGrd)
            sw.WriteLine("{0}   ' dblMdc, consolidated mass of dipper boom", dblMdc)
            sw.WriteLine("{0}   ' dblDfc, consolidated dipper CoGx along link", dblDfc)
            sw.WriteLine("{0}   ' dblDgc, consolidated dipper CoGy perp link", dblDgc)
            sw.WriteLine("{0}   ' dblDbr, dipper boom back radius +", dblDbr)
            sw.WriteLine()
            sw.WriteLine("' Jib/Telejib/Alt(short) Dipper Data")
            sw.WriteLine("{0}   ' dblAltDb, basic jib X length +", dblAltDb)
            sw.WriteLine("{0}   ' dblAltMpd, mass of jib boom pin", dblAltMpd)
            sw.WriteLine("{0}   ' dblAltMd, mass of jib boom", dblAltMd)
            sw.WriteLine("{0}   ' dblAltDf, jib base CoGx along link +/-", dblAltDf)
            sw.WriteLine("{0}   ' dblAltDg, jib base CoGy perp link +/-", dblAltDg)
            sw.WriteLine("{0}   ' dblAltMrd, mass of jib end", dblAltMrd)
            sw.WriteLine("{0}   ' dblAltMpe, mass of jib end pin", dblAltMpe)
            sw.WriteLine("{0}   ' dblAltWFb, jib CoGx back from end -", dblAltWFb)
            sw.WriteLine("{0}   ' dblAltGrd, jib end CoGy perp link +/-", dblAltGrd)
            sw.WriteLine("{0}   ' dblAltMdc, consolidated mass of jib boom", dblAltMdc)      ' CHG250323
            sw.WriteLine("{0}   ' dblAltDfc, consolidated jib CoGx along link +/-", dblAltDfc)
            sw.WriteLine("{0}   ' dblAltDgc, consolidated jib CoGy perp link +/-", dblAltDgc)
            sw.WriteLine("{0}   ' dblAltDbr, jib boom back radius +", dblAltDbr)
            sw.WriteLine()
            sw.WriteLine("' Bucket/Tool Data")
            sw.WriteLine("{0}   ' dblMpb, Mass of bucket pin", dblMpb)
            sw.WriteLine("{0}   ' dblMbuc, Mass of bucket", dblMbuc)
            sw.WriteLine("{0}   ' dblMrb, Mass of bucket ram", dblMrb)
            sw.WriteLine("{0}   ' dblKDb, Bucket ram CoGx along link +/-", dblKDb)
            sw.WriteLine("{0}   ' dblGrb, Bucket ram CoGy perp link +/-", dblGrb)
            sw.WriteLine("{0}   ' dblMil, Mass of bucket link idler", dblMil)
            sw.WriteLine("{0}   ' dblMip, Mass of idler pins", dblMip)
            sw.WriteLine("{0}   ' dblJDb, Idler link CoGx along link +/-", dblJDb)
            sw.WriteLine("{0}   ' dblGil, Idler link CoGy perp link +/-", dblGil)
            sw.WriteLine("{0}   ' dblMpl, Mass of bucket link power (removed)", dblMpl)
            sw.WriteLine("{0}   ' dblQDb, Power link CoGx along link +/-", dblQDb)
            sw.WriteLine("{0}   ' dblGpl, Power link CoGy perp link +/-", dblGpl)
            sw.WriteLine()
            sw.WriteLine("' Turret Data")
            sw.WriteLine("{0}   ' dblMcw, Mass of counterweight", dblMcw)
            sw.WriteLine("{0}   ' dblXcw, Counter wt CoG in X direction +/-", dblXcw)
            sw.WriteLine("{0}   ' dblMe, Mass of excavator/cab/turret body", dblMe)
            sw.WriteLine("{0}   ' dblXe, Excavator/cab/turret CoG in X direction +/-", dblXe)
            sw.WriteLine("{0}   ' dblTailx, X distance to tail of turret/cab +", dblTailx)
            sw.WriteLine("{0}   ' dblTailz, Z distance across to tail of turret/cab +", dblTailz)
            sw.WriteLine("{0}   ' dblMec, consolidated mass of excavator body", dblMec)
            sw.WriteLine("{0}   ' dblXec, consolidated excavator CoG in X direction +/-", dblXec)
            sw.WriteLine("{0}   ' dblYec, consolidated excavator CoG in Y direction +/-", dblYec)
            sw.WriteLine()
            sw.WriteLine("' Base Data")
            sw.WriteLine("{0}   ' dblMb, Mass of base of excavator", dblMb)
            sw.WriteLine("{0}   ' dblXb, Base CoG in X direction +/-", dblXb)
            sw.WriteLine()
            sw.WriteLine("' Road Data")
            ' Fields labelled unused are still written, so each section keeps the same number of
            ' lines in the same order.
            sw.WriteLine("{0}   ' dblXfw, Road front wheel centre in X direction unused", dblXfw)
            sw.WriteLine("{0}   ' dblXwb, Wheel base in X direction unused", dblXwb)
            sw.WriteLine("{0}   ' dblZwb road 1/2 wheel base Z unused", dblZwb)      ' dblZwb
            sw.WriteLine("{0}   ' dblYcw, Road counter wt CoG Y +/-", dblYcw)
            sw.WriteLine("{0}   ' dblYe road excavator CoG Y +/-", dblYe)
            sw.WriteLine("{0}   ' dblYb road base CoG Y +/-", dblYb)
            sw.WriteLine("{0}   ' dblXrw, Road rear wheel centre in X direction unused", dblXrw)

            ' The slew values have dw names and are written without any format, unlike the two
            ' efficiency lines that pass through Format.
            sw.WriteLine("{0}   ' dwSmin4Lkd, road ellipse/locked slew at min capacity M315C", dwSmin4Lkd)
            sw.WriteLine("{0}   ' dwSmin4Unlkd, road triangle/unlocked slew at min capacity M315C", dwSmin4Unlkd)
            sw.WriteLine("{0}   ' dwScorn4Unlkd, road triangle/unlocked slew at rear corner M315C", dwScorn4Unlkd)

            sw.WriteLine()
            sw.WriteLine("' Rail Data")
            sw.WriteLine("{0}   ' dblZwbRlLkd, rail 1/2 wheel base Z locked unused", dblZwbRlLkd)      ' dblZwbRlLkd
            sw.WriteLine("{0}   ' dblYcwRl, rail counter wt CoG Y +/-", dblYcwRl)
            sw.WriteLine("{0}   ' dblYeRl, rail excavator CoG Y +/-", dblYeRl)
            sw.WriteLine("{0}   ' dblYbRl, rail base CoG Y +/-", dblYbRl)
            sw.WriteLine("{0}   ' dblYsRl, rail stub pin Y +/-", dblYsRl)           ' CHG210624
            ' The locked rail wheel positions are written here, while the unlocked ones follow
            ' after the rail slew values.
            sw.WriteLine("{0}   ' dblXfwRlLkd, Rail front wheel centre in X direction locked, unused", dblXfwRlLkd)
            sw.WriteLine("{0}   ' dblXrwRlLkd, Rail rear wheel centre in X direction locked unused", dblXrwRlLkd)
            sw.WriteLine("{0}   ' dwSmin4LkdRl, rail ellipse/locked slew at min capacity M315C", dwSmin4LkdRl)
            sw.WriteLine("{0}   ' dwSmin4UnlkdRl, rail triangle/unlocked slew at min capacity M315C", dwSmin4UnlkdRl)
            sw.WriteLine("{0}   ' dwScorn4UnlkdRl, rail triangle/unlocked slew at rear corner M315C", dwScorn4UnlkdRl)

            sw.WriteLine("{0}   ' dblXfwRlUlkd, Rail front wheel centre in X direction unlocked, unused", dblXfwRlUlkd)
            sw.WriteLine("{0}   ' dblXrwRlUlkd, Rail rear wheel centre in X direction unlocked unused", dblXrwRlUlkd)
            sw.WriteLine("{0}   ' dblZwbRlUlkd, rail 1/2 wheel base Z unlocked unused", dblZwbRlULkd)      ' dblZwbRlULkd

            sw.WriteLine()
            sw.WriteLine("' Cap Reduction Data")
            ' Cap reduction end point and rate for the main dipper come first, then the alt dipper
            ' pair, followed by the return pressure correction flag.
            sw.WriteLine("{0}   ' dblEndPt, cap red end point", dblEndPt)       ' CHG210618
            sw.WriteLine("{0}   ' dblReducer, cap red % / m", dblReducer)      ' CHG210618
            sw.WriteLine("{0}   ' dblAltEndPt, alt dipper cap red end point", dblAltEndPt)       ' CHG210618
            sw.WriteLine("{0}   ' dblAltReducer, alt dipper cap red % / m", dblAltReducer)      ' CHG210618
            sw.WriteLine("{0}   ' dwRetPressEn, return pressure correction", dwRetPressEn)

            sw.WriteLine()
            sw.WriteLine("' Angle Limits Data")
            sw.WriteLine("{0}   ' dblStubMin, min angle relative to base line", dblStubMin)
            sw.WriteLine("{0}   ' dblStubMax, max angle relative to base line", dblStubMax)
            sw.WriteLine("{0}   ' dblForeMin, min included angle stub to fore", dblForeMin)
            sw.WriteLine("{0}   ' dblForeMax, max included angle stub to fore", dblForeMax)
            sw.WriteLine("{0}   ' dblDipperMin, min included angle stub/fore to dipper", dblDipperMin)
            sw.WriteLine("{0}   ' dblDipperMax, max included angle stub/fore to dipper", dblDipperMax)
            sw.WriteLine("{0}   ' dblAltDipperMin, min included angle stub/fore to alt dipper", dblAltDipperMin)
            sw.WriteLine("{0}   ' dblAltDipperMax, max included angle stub/fore to alt dipper", dblAltDipperMax)

            sw.WriteLine()
            sw.WriteLine("' Data for issue 4+")
            sw.WriteLine("{0}   ' dblYsStab, stabiliser/tracks out road stub pin y to origin", dblYsStab)
            sw.WriteLine("{0}   ' dblCabHeight, road height of cab", dblCabHeight)
            sw.WriteLine("{0}   ' dblXBend, monoboom bend along link", dblXBend)
            sw.WriteLine("{0}   ' dblYBend, monoboom bend perp link", dblYBend)

            sw.WriteLine()
            sw.WriteLine("' Scissor ram data")
            ' The written number selects the lift ram layout, with 1 single, 2 pair, 3 triple and
            ' 4 scissor, and the scissor link lines that follow belong to that layout.
            sw.WriteLine("{0}   ' dwRamConfig, 1=single,2=pair,3=triple,4=scissor", dwRamConfig)
            sw.WriteLine("{0}   ' dblScissX, X scissor lift ram from stub pin(-)", dblScissX)
            sw.WriteLine("{0}   ' dblScissY, Y scissor lift ram from stub pin +/-", dblScissY)
            sw.WriteLine("{0}   ' dblTopL, length of top link", dblTopL)
            sw.WriteLine("{0}   ' dblTopM, mass of top link", dblTopM)
            sw.WriteLine("{0}   ' dblTopX, dist top link end along stub", dblTopX)
            sw.WriteLine("{0}   ' dblTopY, dist top link end perp stub +/-", dblTopY)
            sw.WriteLine("{0}   ' dblBackL, length of back link", dblBackL)
            sw.WriteLine("{0}   ' dblBackM, mass of back link", dblBackM)
            sw.WriteLine("{0}   ' dblBackX, x back link from stub(-)", dblBackX)
            sw.WriteLine("{0}   ' dblBackY, y back link from stub +/-", dblBackY)
            sw.WriteLine("{0}   ' dblYsLoRl, low rail stub pin Y to origin +/-", dblYsLoRl)
            sw.WriteLine()
            sw.WriteLine("' Hook system data")
            sw.WriteLine("{0}   '  dblAlpX, X ALP along dipper", dblAlpX)
            sw.WriteLine("{0}   '  dblAlpY, Y ALP perp dipper", dblAlpY)
            sw.WriteLine("{0}   '  dblQhDb, Length of quick hitch", dblQhDb)
            sw.WriteLine("{0}   '  dblQhMd, Mass of quick hitch", dblQhMd)
            sw.WriteLine("{0}   '  dblQhDf, cog QH along link", dblQhDf)
            sw.WriteLine("{0}   '  dblQhDg, cog QH perp link", dblQhDg)
            sw.WriteLine("{0}   '  dblTelejibExtL, extended X length of telejib", dblTelejibExtL)

            sw.WriteLine()
            sw.WriteLine("' Head data")
            sw.WriteLine("{0}   ' dblHeadx, X distance to front of turret/cab +", dblHeadx)
            sw.WriteLine("{0}   ' dblHeadz, Z distance across to front of turret/cab +", dblHeadz)
            sw.WriteLine("{0}   ' dblArmHead, nose height clearance radius +", dblArmHead)

            ' The lines after this blank line have no section heading; their positions in the
            ' file, not a heading, place them.
            sw.WriteLine()
            sw.WriteLine("{0}   ' dblOffsetL, offset boom length +", dblOffsetL)
            sw.WriteLine("{0}   ' dblTailMax, x distance back to tail centre of turret/cab +", dblTailMax)
            ' Like dblRamEfficiency, the limit efficiency is kept as a fraction and written as a
            ' percentage with one decimal.
            sw.WriteLine("{0}   ' dblLimEfficiency, ram limit efficiency %", Format(dblLimEfficiency * 100, "0.0"))
            sw.WriteLine("{0}   ' dblAltStep, telejib offset step y distance +", dblAltStep)
            sw.WriteLine("{0}   ' dblXcwExt, Cwt extended CoG in X direction +/-", dblXcwExt)
            sw.WriteLine("{0}   ' dblZwbOut, tracks out 1/2 wheelbase in Z direction +", dblZwbOut)
            sw.WriteLine("{0}   ' dblRailWhC, rail wheel circumference +", dblRailWhC)
            sw.WriteLine("{0}   ' dblSpdGear, gearing, toothed turns per rail turn +", dblSpdGear)
            sw.WriteLine("{0}   ' dwSpdTeeth, speed wheel tooth count +", dwSpdTeeth)
            sw.WriteLine("{0}   ' dblTailMaxRet, x distance back to centre of cwt retracted +", dblTailMaxRet)
            ' From here to the end, lines are appended at the tail of the layout, so older lines
            ' keep their positions.
            sw.WriteLine("{0}   ' dblAttHydLim, Attachment pressure limit bar", dblAttHydLim)        ' CHG210713

            sw.WriteLine("{0}   ' dblrt, centre lift ram full radius", dblrt)
            sw.WriteLine("{0}   ' dblZs, stub pin Z to origin", dblZs)

            ' The three pulley lines describe the pulley mechanism and close the file.
            sw.WriteLine("{0}   ' dblPulleyX, axis of centre of pulley from the end of the boom", dblPulleyX)  ' CHG210504 pulley mechanism settings
            sw.WriteLine("{0}   ' dblPulleyY, distance from the boom X axis datum to centre of pulley (+ve means down)", dblPulleyY)  ' CHG210504 pulley mechanism settings
            sw.WriteLine("{0}   ' dblPulleyRadius, radius of the pulley", dblPulleyRadius)  ' CHG210504 pulley mechanism settings
        End Using
        ' Rereads the file just written, after the Using block has closed it.
        DataFileRead()
        ' dwCSumData is copied into the recorded slot for data.dat only after DataFileRead has
        ' run.
        dwCSumDataFl = dwCSumData
        ' This must come after the assignment above, or checksums.dat would still hold the
        ' previous data.dat checksum. The other recorded checksums are rewritten unchanged from
        ' memory.
        SumsFileSave()                          ' new files persist meanwhile                
    End Sub


End Module
