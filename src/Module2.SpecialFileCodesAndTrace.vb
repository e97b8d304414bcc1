Imports System.Diagnostics.FileVersionInfo
Imports System.IO.File
Imports System.Math
Imports System.IO

Partial Public Module Module2

    ''' <summary>
    ''' Saves and reloads the special.dat settings, checks logon keys against fixed values,
    ''' arithmetic rules and the ptscodes.dat and tempcodes.dat lists, packs machine flags into one
    ''' status word, and appends rows to a daily trace file. The methods share module globals: the
    ''' reader OurFileStreamRead with dwLineNo and usCSum, the writer sw, strKeystr and strRead, and
    ''' dwValidLogon, dwPermits and strDriverId as results. SpecialFileSave ends by calling
    ''' SpecialFileRead, so the stored checksum comes from reading back what was just written.
    ''' CheckPTSFile leaves the matching line in strRead, which ValidPTSCode then parses for permits
    ''' and expiry, so those calls must stay in that order.
    ''' </summary>
    Public Sub SpecialFileSave()
        '
        'File Version 1.0: Initial File Version
        'File Version 1.1: LOH Addition
        Dim i As Integer
        Dim tmpS As String
        tmpS = strDir & "\special.dat"
        ' The old file is deleted first so that AppendText below starts an empty file instead of
        ' adding to the previous contents.
        If File.Exists(tmpS) Then
            File.Delete(tmpS)
        End If
        sw = File.AppendText(tmpS)
        ' Using disposes sw at End Using, which closes the file before SpecialFileRead reopens it.
        Using sw
            sw.WriteLine("' Written at {0}", Format$(DateTime.Parse(DateTime.Now), _
                         "ddMMMyy HH:mm"))
            sw.WriteLine("1.1   ' strFormatVersion")
            sw.WriteLine("{0}   ' strMake", strMake)
            sw.WriteLine("{0}   ' strModel", strModel)
            sw.WriteLine("{0}   ' strSerNo", strSerNo)
            sw.WriteLine()
            ' The welder block is written only for this config; SpecialFileRead detects it by its
            ' section label, so files without it still line up.
            If dwOpConfig = WelderCut10 Then
                sw.WriteLine("[Welder data]")
                sw.WriteLine("{0}   ' dblM150Left, offset max angle left at cant -150(+°)", dblM150Left)
                sw.WriteLine("{0}   ' dblM150Right, offset max angle right at cant -150(+°)", dblM150Right)
                sw.WriteLine("{0}   ' dblM50Left, offset max angle left at cant -50(+°)", dblM50Left)
                sw.WriteLine("{0}   ' dblM50Right, Offset max angle right at cant -50(+°)", dblM50Right)
                sw.WriteLine("{0}   ' dbl0Left, offset max angle left at cant level(+°)", dbl0Left)
                sw.WriteLine("{0}   ' dbl0Right, offset max angle right at cant level(+°)", dbl0Right)
                sw.WriteLine("{0}   ' dblP50Left, offset max angle left at cant +50(+°)", dblP50Left)
                sw.WriteLine("{0}   ' dblP50Right, Offset max angle right at cant +50(+°)", dblP50Right)
                sw.WriteLine("{0}   ' dblP150Left, offset max angle left at cant +150(+°)", dblP150Left)
                sw.WriteLine("{0}   ' dblP150Right, offset max angle right at cant +150(+°)", dblP150Right)
                sw.WriteLine("{0}   ' dblSlewTol, slew straight tolerance(+/-°)", dblSlewTol)
                sw.WriteLine("{0}   ' dblOffsetTol, offset straight tolerance(+/-°)", dblOffsetTol)
                sw.WriteLine("{0}   ' dwWelderAxlesLocked, 1=must be locked", dwWelderAxlesLocked)
                sw.WriteLine()
            End If
            ' Every value from here must stay in the same order as the reads in SpecialFileRead,
            ' which takes them one after another rather than matching the names in the trailing
            ' comments.
            sw.WriteLine("[Elteza data]")

            sw.WriteLine("' boom tables")
            sw.WriteLine("' crane jib cog positions(mm) at 1m intervals of x distance to stub pin")
            ' Each table has JIBMAXIDX + 1 entries, one per metre starting at 0 m.
            For i = 0 To JIBMAXIDX
                sw.WriteLine("{0}   '{1}m", dblCraneCog(i), i)
            Next
            sw.WriteLine("' crane hook adjustments at 1m intervals of x distance to stub pin")
            For i = 0 To JIBMAXIDX
                sw.WriteLine("{0}   '{1}m", dblCraneHook(i), i)
            Next
            sw.WriteLine("' unused crane jib load limits(kg) at 1m intervals of x distance to stub pin")
            For i = 0 To JIBMAXIDX
                sw.WriteLine("{0}   '{1}m", dblCraneLimit(i), i)
            Next
            sw.WriteLine("' crane jib deflections(mm) at 1m intervals of x distance to stub pin")
            For i = 0 To JIBMAXIDX
                sw.WriteLine("{0}   '{1}m", dblCraneBend(i), i)
            Next
            sw.WriteLine()
            sw.WriteLine("' other special data")
            sw.WriteLine("{0}   ' dblErrCap, capacity on error", dblErrCap)
            sw.WriteLine("{0}   ' dblMj, mass of extending jib(kg)", dblMj)
            sw.WriteLine("{0}   ' dblJibXStep, jib offset step X(+,mm)", dblJibXStep)
            sw.WriteLine("{0}   ' dblJibYStep, jib offset step Y(+,mm)", dblJibYStep)
            sw.WriteLine("{0}   ' dblDeflnLoaded, boom deflection with load(+,mm)", dblDeflnLoaded)
            sw.WriteLine("{0}   ' dblDeflnUnloaded, boom deflection under own weight(+,mm)", dblDeflnUnloaded)
            sw.WriteLine("{0}   ' dblDeflnLoad, deflecting load(+,kg)", dblDeflnLoad)
            sw.WriteLine("{0}   ' dblDeflnWt, apparent load for own weight deflection(+,kg)", dblDeflnWt)
            sw.WriteLine("{0}   ' dwDeflnPwr, deflection power law, 3 or 4", dwDeflnPwr)
            sw.WriteLine("{0}   ' dblDeflnExtn, extension for deflection(+,mm)", dblDeflnExtn)
            sw.WriteLine("{0}   ' dblTipRadius, radius for tipping test(+,m)", dblTipRadius)
            sw.WriteLine("{0}   ' dblJibYCog, height of cog of whole boom(+,mm)", dblJibYCog)
            sw.WriteLine("{0}   ' dwDutyPerCentBoom, further derating of boom(+,%)", dwDutyPerCentBoom)
            sw.WriteLine("{0}   ' dblShorterExtn, shorter distance threshold(+,mm)", dblShorterExtn)
            sw.WriteLine("{0}   ' dblShorterRatedMax, shorter max allowable rated capacity(+,kg)", dblShorterRatedMax)
            sw.WriteLine("{0}   ' dblErrLimit, boom limit on error(+,kg)", dblErrLimit)
            sw.WriteLine("{0}   ' dwStructCuts 0 none,1 lowest,2 combined", dwStructCuts)
            sw.WriteLine("{0}   ' dblCapMargin, capacity(500kg) margin(+, kg)", dblCapMargin)
            sw.WriteLine("{0}   ' dwEnableArmCOGProtection, ' default off", dwEnableArmCOGProtection)
            sw.WriteLine("{0}   ' dwCutFastCOGX, slows boom when Cog X is less than this distance in mm", dwCutFastCOGX)
            sw.WriteLine("{0}   ' dwCutBoomUpCOGX, cuts boom when Cog X is less than this distance in mm", dwCutBoomUpCOGX)
            sw.WriteLine("{0}   ' dwSingleDualWinchOption, option to specify if dual input winch, 0=single 1=dual", dwSingleDualWinchOption)
            sw.WriteLine("{0}   ' dblTeleBoomLeadSecs, set by Advanced, how many seconds ahead it should compute", dblTeleBoomLeadSecs)
            sw.WriteLine("{0}   ' dwWelvetixLimitingRulesEnable, the Welvetix limiting rules are turned on", dwWelvetixLimitingRulesEnable)
            sw.WriteLine("{0}   ' dblArmLoadCoGExclusionAngle, the absolute angle of the combined CoG when the inner boom should not be cut", dblArmLoadCoGExclusionAngle)
            sw.WriteLine("{0}   ' dblOuterBoomExclusionAngle, the absolute angle when the outer boom should not be cut", dblOuterBoomExclusionAngle)
            sw.WriteLine("{0}   ' dblRamCylinderOverPressurePercentage, percentage Ram overload to cut", dblRamCylinderOverPressurePercentage)
            sw.WriteLine("{0}   ' dblPerpSlewExclusion, the slew exclusion where no slew cuts when tele boom overloaded perpendicular to track", dblPerpSlewExclusion)
            ' CInt of a Boolean gives -1 for True and 0 for False; the reader converts it back
            ' with CBool, where any nonzero value is True.
            sw.WriteLine("{0}   ' blnFullCircleForTracksOutEnable, indicates that a full circle of 10 deg. steps tipping is required for Tracks out, 0=False -1=True", CInt(blnFullCircleForTracksOutEnabled))

        End Using
        ' Reading the file back sets dwCSumSpecial from the text just written, and that becomes
        ' the recorded file checksum before SumsFileSave.
        SpecialFileRead()
        dwCSumSpecialFl = dwCSumSpecial
        SumsFileSave()
    End Sub

    ''' <summary>
    ''' Leaves every global unchanged when special.dat is missing. Values are taken one read at a
    ''' time, so a missing or extra line shifts every later value.
    ''' </summary>
    Public Sub SpecialFileRead()
        '
        'the file is checksummed and no padding is applied
        'specials are read by name
        'possibly the whole file cannot be read but it is probably not worth it to try
        '
        Dim tmpI As Integer
        Dim tmpS1 As String
        Dim lbl As String

        tmpS1 = strDir & "\special.dat"
        If Not Exists(tmpS1) Then
            Return
        End If
        OurFileStreamRead = File.OpenText(tmpS1)
        dwLineNo = 1
        ' The checksum total starts at zero here and is copied to dwCSumSpecial once the last
        ' value has been read.
        usCSum = 0
        ' CDbl throws when the first data line is not numeric, unlike the Val used by
        ' CheckPTSFile. Any other version number only shows a message, and reading goes on.
        strFormatVersion = Format$(CDbl(getstr()), "0.0")
        If strFormatVersion <> "1.0" And strFormatVersion <> "1.1" Then
            frmMsg.Show("Requires special.dat format 1.0 or 1.1, found=" & strFormatVersion, _
                        MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
        End If
        'skipping this line as we have no authority to change strmake etc.
        lbl = getstr()    'strMake
        lbl = getstr()    'strModel
        lbl = getstr()    ' strSerNo
        ' The fourth read after the version is expected to be a section label; if it matches
        ' neither label below, no values are read at all.
        lbl = getstr()
        'dwStructCuts disappeared from the listing but we keep it for compatibility
        'in order for everything to line up we had to check all the locations
        'pity that some fixed stuff was in add.dat but that was a later decision
        If lbl = "[Welder data]" Then
            getdbl(dblM150Left)   ' dblM150Left
            getdbl(dblM150Right)   'dblM150Right
            getdbl(dblM50Left)   ' dblM50Left
            getdbl(dblM50Right)   ' dblM50Right
            getdbl(dbl0Left)   ' dbl0Left
            getdbl(dbl0Right)   ' dbl0Right
            getdbl(dblP50Left)   ' dblP50Left
            getdbl(dblP50Right)   ' dblP50Right
            getdbl(dblP150Left)   ' dblP150Left
            getdbl(dblP150Right)     'dblP150Right
            getdbl(dblSlewTol)   ' dblSlewTol
            getdbl(dblOffsetTol)   ' dblOffsetTol
            getint(dwWelderAxlesLocked)   ' dwWelderAxlesLocked
            ' The next label is read here so that the crane section can still follow the welder
            ' block.
            lbl = getstr()
        End If
        If lbl = "[Elteza data]" Then
            For tmpI = 0 To JIBMAXIDX
                getdbl(dblCraneCog(tmpI))   ' dblCraneCog
            Next
            ' A 1.0 file has no hook table, so dblCraneHook keeps its earlier values.
            ' SpecialFileSave always writes 1.1, including that table.
            If strFormatVersion = "1.1" Then
                For tmpI = 0 To JIBMAXIDX
                    getdbl(dblCraneHook(tmpI))   ' dblCraneHook
                Next
            Else
                frmMsg.Show("Warning: Upgrading special.dat for LOH" & " - you cannot go back to 8.494j unless you reload special.dat", _
                        MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
            End If
            For tmpI = 0 To JIBMAXIDX
                getdbl(dblCraneLimit(tmpI))   ' dblCraneLimit
            Next
            For tmpI = 0 To JIBMAXIDX
                getdbl(dblCraneBend(tmpI))   ' dblCraneBend
            Next
            getdbl(dblErrCap)   'dblErrCap
            getdbl(dblMj)   ' dblMj
            getdbl(dblJibXStep)   ' dblJibXStep
            getdbl(dblJibYStep)   ' dblJibYStep
            getdbl(dblDeflnLoaded)   ' dblDeflnLoaded
            getdbl(dblDeflnUnloaded)   ' dblDeflnUnloaded
            getdbl(dblDeflnLoad)   ' dblDeflnLoad
            getdbl(dblDeflnWt)   ' dblDeflnWt
            getint(dwDeflnPwr)   ' dwDeflnPwr
            getdbl(dblDeflnExtn)   ' dblDeflnExtn
            getdbl(dblTipRadius)   ' dblTipRadius
            getdbl(dblJibYCog)   ' dblJibYCog
            getdbl(dwDutyPerCentBoom)   ' dwDutyPerCentBoom
            getdbl(dblShorterExtn)   ' dblShorterExtn
            getdbl(dblShorterRatedMax)   ' dblShorterRatedMax
            getdbl(dblErrLimit)   ' dblErrLimit
            getint(dwStructCuts)   ' dwStructCuts
            getdbl(dblCapMargin)   ' dblCapMargin
            getint(dwEnableArmCOGProtection)   ' dwEnableArmCOGProtection
            getint(dwCutFastCOGX)   ' dwCutFastCOGX
            getint(dwCutBoomUpCOGX)   ' dwCutBoomUpCOGX
            getint(dwSingleDualWinchOption)
            getdbl(dblTeleBoomLeadSecs)
            getint(dwWelvetixLimitingRulesEnable)
            getdbl(dblArmLoadCoGExclusionAngle)
            getdbl(dblOuterBoomExclusionAngle)
            getdbl(dblRamCylinderOverPressurePercentage)
            getdbl(dblPerpSlewExclusion)
            ' The value is read as an integer: 0 gives False and any other value gives True, which
            ' matches the -1 written by SpecialFileSave.
            blnFullCircleForTracksOutEnabled = CBool(getint())
        End If

        OurFileStreamRead.Close()
        'any good reason why tmpstr should not be compared with CheckStr
        dwCSumSpecial = usCSum
    End Sub

    ''' <summary>
    ''' Sets dwValidLogon to 1 when a listed code's first eight characters equal strKeystr, and
    ''' leaves strRead holding that line. The file name is appended directly to strDir, so it must
    ''' begin with a backslash.
    ''' </summary>
    Public Sub CheckPTSFile(ByVal filename As String)
        'The file may be checksummed and no padding is applied
        'this file may or may not exist
        'plus we will only check to a depth of five lines
        '
        'File Version 1:
        '
        Dim tmpS1 As String
        Dim tmpI As Integer
        Dim flAcode As Boolean
        Dim tmpTabI As Integer
        Dim ia As Integer
        Dim tmpStr As String
        Dim strAcode As String

        If dwValidLogon = 1 Then    ' already passed a valid code
            Return
        End If
        tmpS1 = strDir & filename
        If Not Exists(tmpS1) Then
            Return
        End If
        OurFileStreamRead = File.OpenText(tmpS1)
        dwLineNo = 1
        ' Val yields 0 for non-numeric text, so a bad first line shows up here as format 0.0
        ' instead of throwing.
        strFormatVersion = Format$(Val(getstr()), "0.0")
        If strFormatVersion <> "1.0" Then
            frmMsg.Show("Requires " & filename & " format 1.0, found=" & strFormatVersion, _
                        MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
        Else
            'skipping this line as we have no authority to change strmake etc.
            strRead = getstr()
            strRead = getstr()
            strRead = getstr()
            strRead = getstr()
            ' The fourth line after the version must be a section label beginning with [;
            ' otherwise no codes are checked.
            If Not strRead.StartsWith("[") Then
                frmMsg.Show(filename & " error, '" & strRead & "' at line " & dwLineNo, _
MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
            Else
                ' At most 1000 code lines are examined, and an empty read ends the list early.
                For tmpI = 1 To 1000
                    strRead = getstr()
                    If strRead = "" Then
                        Exit For
                    End If
                    ' ParseTab takes a 1-based start; with 1 it returns the text before the first
                    ' comma or tab.
                    tmpTabI = 1
                    tmpStr = ParseTab(strRead, tmpTabI)
                    flAcode = False
                    ' A code is accepted only when its first field has exactly eight leading
                    ' digits and no digit after them. For example, 12345678 passes, 1234567 is too
                    ' short, and 123456789 fails on its ninth character.
                    If tmpStr.Length < 8 Then
                        flAcode = True
                    Else
                        For ia = 0 To tmpStr.Length - 1
                            If ia <= 7 Then
                                If Not Char.IsDigit(tmpStr(ia)) Then
                                    flAcode = True
                                End If
                            Else
                                If Char.IsDigit(tmpStr(ia)) Then
                                    flAcode = True
                                End If
                            End If
                        Next
                    End If
                    ' A malformed line shows a message, but the scan continues with the next line.
                    If flAcode Then
                        frmMsg.Show(filename & " error, code '" & strRead & "' at line " & dwLineNo, _
MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
                    Else
                        ' After Exit For, strRead is left holding this matching line, and
                        ' ValidPTSCode parses its later fields.
                        strAcode = strRead.Substring(0, 8)
                        If strAcode = strKeystr Then
                            dwValidLogon = 1
                            Exit For
                        End If
                    End If
                Next
            End If
        End If
        OurFileStreamRead.Close()
    End Sub

    ''' <summary>
    ''' Sets dwValidLogon, strDriverId and dwPermits from strKeystr. Two fixed keys are handled
    ''' first; any other key is looked up in ptscodes.dat and then in tempcodes.dat.
    ''' </summary>
    Public Sub ValidPTSCode()
        '
        'first of all we need to check if it is from the old system
        'next need to check if ptscodes.dat exists (done here)
        'Next need to check if the specific code is in the file
        'Also need to check if it has an expiry date which can restrict it
        '
        Dim tmpI As Integer

        ' This key is refused, and the attempt is recorded through planning.LogToFile using
        ' LogStr.
        If strKeystr = "44463749" Then
            frmMsg.Show(Messages.dsNewPass & " PTS " & Messages.dsPassword.ToLower, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
            dwValidLogon = 0
            LogStr = "Old password entered for PTS @ " & DateTime.Now
            planning.LogToFile(LOGFILENAME, 0)
        ElseIf strKeystr = "44469817" Then
            strDriverId = "00000000"
            dwValidLogon = 1
            dwPermits = 0
            Return
        Else
            ' allow access code to be presented first
            If File.Exists(strDir & "\ptscodes.dat") = False Then
                If strKeystr.Length = 8 Then
                    strDriverId = strKeystr
                    dwPermits = 0
                    dwValidLogon = 1
                End If
            Else
                CheckPTSFile("\ptscodes.dat")
                If dwValidLogon = 1 Then
                    strDriverId = strKeystr
                    ' A ptscodes.dat line holds the code and then the permits. The first ParseTab
                    ' skips the code and the second returns the permits field, which Val turns
                    ' into 0 if it is not numeric.
                    tmpI = 1
                    ParseTab(strRead, tmpI)
                    dwPermits = CInt(Val(ParseTab(strRead, tmpI)))
                Else
                    ' This is reached only when ptscodes.dat gave no match, because CheckPTSFile
                    ' returns at once if dwValidLogon is already 1.
                    CheckPTSFile("\tempcodes.dat")
                    If dwValidLogon = 1 Then
                        strDriverId = strKeystr
                        tmpI = 1
                        ' tempcodes.dat lines follow SaveTempCode: code, permits, access code,
                        ' then expiry date. The third ParseTab skips the access code.
                        ParseTab(strRead, tmpI)
                        dwPermits = CInt(Val(ParseTab(strRead, tmpI)))
                        ParseTab(strRead, tmpI)
                        Try
                            dtExpiry = CDate(ParseTab(strRead, tmpI))
                        Catch 'invalid date came as input
                            ' MaxValue means an unreadable date never passes the expiry test
                            ' below.
                            dtExpiry = DateTime.MaxValue
                        End Try
                        ' The expiry is compared with today's date at midnight, so a code whose
                        ' expiry is today still logs on and fails only from the next day.
                        If dtExpiry < DateTime.Now.Date Then
                            dwValidLogon = 0
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Decodes strKeystr as an access code. When it fits this crane, dwValidLogon is set to 3
    ''' unless the key already appears as an access code in tempcodes.dat. Every failed check
    ''' returns with dwValidLogon unchanged.
    ''' </summary>
    Public Sub CheckAccessCode()
        '
        'this file may or may not exist
        '
        'File Version 1: Initial File Version
        '
        Dim tmpS1, tmpStrs As String
        Dim tmpL, tmpI1 As Integer
        Dim tmpstr1 As String

        tmpS1 = strDir & "\ptscodes.dat"
        If File.Exists(tmpS1) = False Then
            Return
        End If
        dwAccessCode = CInt(Val(strKeystr))    ' the acces code
        ' The key must be an exact multiple of 21.
        If dwAccessCode Mod 21 <> 0 Then
            Return
        End If
        ' After dividing by 21, the part below WelderCut10 holds the permits, and the two decimal
        ' digits above it hold the crane code.
        tmpL = dwAccessCode \ 21  ' this has the permits plus the cranecode
        ' dwPermits is set here, before the crane code check, so it keeps this value even when the
        ' crane code does not match.
        dwPermits = tmpL Mod WelderCut10 '10 bits max since strerial No 2 digits
        tmpL = tmpL \ WelderCut10
        tmpI1 = tmpL Mod 100  ' this has the crane code
        If tmpI1 <> dwCraneCode Then
            Return
        End If
        'if we reach here then access code is valid
        'check permit file tempcodes.dat
        tmpS1 = strDir & "\tempcodes.dat"
        If File.Exists(tmpS1) = False Then
            ' With no tempcodes.dat there is nothing to compare against, so the decoded key is
            ' accepted with value 3.
            dwValidLogon = 3
            Return
        End If
        OurFileStreamRead = File.OpenText(tmpS1)
        dwLineNo = 1
        strFormatVersion = Format$(CDbl(getstr()), "0.0")
        If strFormatVersion <> "1.0" Then
            frmMsg.Show("Requires tempcodes.dat format 1.0, found=" & strFormatVersion, _
                        MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
        End If
        'skipping this line as we have no authority to change strmake etc.
        tmpstr1 = getstr()
        tmpstr1 = getstr()
        tmpstr1 = getstr()
        tmpstr1 = getstr()
        ' Only a section labelled [temp codes], in any letter case, is searched; otherwise the key
        ' counts as not yet recorded.
        If tmpstr1.ToLower = "[temp codes]" Then
            For tmpL = 1 To 1000
                tmpstr1 = getstr()
                If tmpstr1 = "" Then
                    Exit For
                End If
                tmpI1 = 1
                ' The first two fields, code and permits, are skipped; the third is the access
                ' code that SaveTempCode records.
                ParseTab(tmpstr1, tmpI1)
                ParseTab(tmpstr1, tmpI1)
                tmpStrs = ParseTab(tmpstr1, tmpI1)
                If tmpStrs = strKeystr Then
                    ' A key that is already recorded returns without setting dwValidLogon to 3.
                    OurFileStreamRead.Close()
                    Return
                End If
            Next
        End If
        OurFileStreamRead.Close()
        dwValidLogon = 3
        Return
    End Sub

    ''' <summary>
    ''' Appends one line to tempcodes.dat in the field order that CheckAccessCode and ValidPTSCode
    ''' read back: key, permits, access code, and an expiry 28 days from now. It always returns 1.
    ''' </summary>
    Public Function SaveTempCode() As Integer
        ' strKeystr would have been verified to be a temp code code by now
        Dim tmpS1 As String
        tmpS1 = strDir & "\tempcodes.dat"
        ' A new file first gets the header those readers expect: format, make, model, serial, a
        ' blank line and the [temp codes] label.
        If Exists(tmpS1) = False Then
            sw = File.AppendText(tmpS1)
            sw.WriteLine("' Written at {0}", Format$(DateTime.Parse(DateTime.Now), _
                "ddMMMyy HH:mm"))
            sw.WriteLine("1.0   ' strFormatVersion")
            sw.WriteLine("{0}   ' strMake", strMake)
            sw.WriteLine("{0}   ' strModel", strModel)
            sw.WriteLine("{0}   ' strSerNo", strSerNo)
            sw.WriteLine()
            sw.WriteLine("[temp codes]")
        Else
            sw = File.AppendText(tmpS1)
        End If
        ' The expiry is written as ddMMMyy, and ValidPTSCode reads it back with CDate.
        sw.WriteLine("{0},{1},{2},{3}   ' added automatically", strKeystr, dwPermits, dwAccessCode, Format$(DateTime.Now.AddDays(28), "ddMMMyy"))
        strDriverId = strKeystr
        sw.Close()
        Return 1
    End Function

    ''' <summary>
    ''' Returns True only when dblKeyval minus the fixed offset divides by 113 with no remainder and
    ''' the quotient lies between 0 and 12.
    ''' </summary>
    Public Function OldPasscodeCheck() As Boolean
        Dim tmpL2 As Double
        Dim tmpI As Integer

        tmpL2 = dblKeyval - 44468249.0
        tmpL2 /= 113.0
        ' CInt rounds to the nearest whole number, so comparing the result back to the Double
        ' rejects any fractional quotient. CInt throws OverflowException if the quotient is
        ' outside the Integer range.
        tmpI = CInt(tmpL2)
        If tmpL2 <> tmpI Then
            Return False
        End If
        If tmpI < 0 Or tmpI > 12 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Sets dwPassNo to the exact quotient of dblKeyval less the offset, divided by the step, when
    ''' it lies between 0 and MAX_PASSCODES - 1; otherwise dwPassNo is -1.
    ''' </summary>
    Public Sub DoPassCheck()
        Dim tmpL2 As Double

        tmpL2 = dblKeyval - 32769451.0    '251 + 32769200
        tmpL2 /= 1907073.0
        dwPassNo = CInt(tmpL2)
        If tmpL2 <> dwPassNo Then
            dwPassNo = -1
            Return
        End If
        If dwPassNo < 0 Or dwPassNo >= MAX_PASSCODES Then
            dwPassNo = -1
            Return
        End If
    End Sub

    ''' <summary>
    ''' Packs flags into dwMcStatus with one bit each. Bits 0 to 7 hold dwOverride, dwEStop,
    ''' dwBreakaway, dwRoadDuty, dwAxleLocked, the dig flags, the error test and dwStabDuty. Bit 8
    ''' comes from dwPlcIp, and bits 9 to 11 from dwTracksOutIp, dwCwtInIp and dwCwtOutIp. Bit 12 is
    ''' the extension test. Bits 13 to 26 hold dwLowCapIp, dwLoRail, dwEngineOnIp, dwTandLift,
    ''' dwSafeToUnlockOp, dwAxleLockIp, dwPressLtd, dwWelding, the dwAlarms bit, the dwKswitch bit,
    ''' blPaired, dwLowCapIp again, dwInGauge and dwHookOn.
    ''' </summary>
    Public Sub BuildMcStatus()
        ' Addition acts as a bitwise OR only while each shifted flag is 0 or 1; a larger value
        ' would carry into the neighbouring bits.
        dwMcStatus = dwOverride + (dwEStop << 1) + (dwBreakaway << 2) + (dwRoadDuty << 3)
        dwMcStatus += (dwAxleLocked << 4)
        dwMcStatus += (DigFlag Or DigRailFlag) << 5
        ' in-rail jumper is such that it will only be closed for out of rail
        dwMcStatus += (((dwError > 0) And 1) << 6)
        dwMcStatus += (dwStabDuty << 7)
        ' dwPlcIp is masked, not shifted, so only its own bit 8 (value 256) is copied.
        dwMcStatus += dwPlcIp And 256
        dwMcStatus += (dwTracksOutIp << 9) + (dwCwtInIp << 10) + (dwCwtOutIp << 11)
        ' Here the -1 from True is masked directly with 4096, which sets bit 12 when the extension
        ' reads over 10.
        dwMcStatus += ((ExtensionToCanSensors(0).FilteredAndCalibratedValue > 10.0) And 4096)
        dwMcStatus += (dwLowCapIp << 13) + (dwLoRail << 14) + (dwEngineOnIp << 15)
        dwMcStatus += ((dwTandLift And 1) << 16) + (dwSafeToUnlockOp << 17) + (dwAxleLockIp << 18)
        dwMcStatus += (dwPressLtd << 19) + (dwWelding << 20)
        dwMcStatus += ((((dwAlarms And 2) > 0) And 1) << 21) ' this is the crane
        ' Bit 22 (4194304) is set when bit 6 of dwKswitch is on.
        dwMcStatus += (((dwKswitch And 64) = 64) And 4194304) ' Alarm 3, dwAlarms 4
        dwMcStatus += (blPaired And 8388608) ' crane code paired on platform
        dwMcStatus += (dwLowCapIp << 24) + (dwInGauge << 25) + (dwHookOn << 26)
    End Sub

    ''' <summary>
    ''' Appends one line to the day's trace file, named T followed by the date as yyMMdd and .CSV.
    ''' An empty TraceStr writes a status row in the header's column order; any other text is
    ''' written as given.
    ''' </summary>
    Public Sub LogToTrace(ByRef TraceStr As String)
        Dim TraceFile As System.IO.FileInfo
        Dim DirStr As String
        Dim TStr As String
        Dim S1 As String

        If 0 = dwTraceEn Then
            Return
        End If
        ' Icon values above 4 stop tracing; CheckLogSpace sets 5 when the storage card is missing
        ' or unreadable.
        If dwLogIcon > 4 Then
            Return
        End If
        ' In emulation the trace goes to strDir instead of the storage card.
        If dwEmulation = 1 Then
            DirStr = strDir
        ElseIf dwBoard = 2 Then
            DirStr = "SDMemory"
        Else
            DirStr = "\Storage Card"
        End If
        'first check if Today Log file is there
        S1 = Format$(DateTime.Now(), "yyMMdd")
        TStr = DirStr & "\T" & S1 & ".CSV"
        TraceFile = New System.IO.FileInfo(TStr)
        ' AppendText creates the file when it is missing, and the header lines are written only
        ' for a new file, so each day's file gets a single header.
        If TraceFile.Exists = True Then
            swl = TraceFile.AppendText
        Else
            swl = TraceFile.AppendText
            swl.WriteLine("'Started at {0} ", DateTime.Now())
            swl.WriteLine("'Make: {0}", strMake)
            swl.WriteLine("'Model: {0}", strModel)
            swl.WriteLine("'SerialNo: {0}", strSerNo)
            swl.Write("'Date,LOH(kg),Radius(mm),Height(mm),Slew(deg),Cant(deg),Grad(deg),")
            swl.WriteLine("Speed(mph),DriverId,Capacity(kg),Status,Stub(deg),Dip(deg),Full(bar),Ret(bar),Extn(mm),Offset(deg),Cuts, Cuts2")
        End If
        If TraceStr = "" Then
            ' The status column needs dwMcStatus rebuilt from the current flags first.
            BuildMcStatus()
            swl.Write("'{0},", DateTime.Now())
            swl.Write("{0:0},", dblMl)
            swl.Write("{0:0},", dblRadius)
            swl.Write("{0:0},", dblHeight)
            ' Int floors, so the slew keeps one decimal without rounding: 123.47 becomes 123.4,
            ' and -0.05 becomes -0.1.
            swl.Write("{0:0.0},", Int(dblSlewAngle * 10) / 10)
            swl.Write("{0:0.0},", dblCantAngle)
            swl.Write("{0:0.0},", dblGradAngle)
            swl.Write("{0:0.0},", dblSpd)
            swl.Write("'{0},", strDriverId)
            swl.Write("{0:0},", dblRatedCap)
            ' The Hex$ text is left-padded to eight digits, so a status of 26 is written as
            ' 0x0000001A.
            swl.Write("{0},", "0x" & Right$("00000000" & Hex$(dwMcStatus), 8))
            swl.Write("{0:0.0},", dblFPreBoomA)
            swl.Write("{0:0.0},", dblFDipperA)
            swl.Write("{0:0.0},", dblFullBar)
            swl.Write("{0:0.0},", dblRetBar)
            swl.Write("{0:0},", ExtensionToCanSensors(0).FilteredAndCalibratedValue)
            swl.Write("{0:0.0},", dblOffsetAngle)
            ' Right$ keeps only the last four hex digits, so each output word is shown as 16 bits.
            swl.Write("{0},", "0x" & Right$("0000" & Hex$(dwMod1Op), 4))
            swl.Write("{0},", "0x" & Right$("0000" & Hex$(dwMod2Op), 4))
            swl.WriteLine()
        Else
            swl.WriteLine(TraceStr)
        End If
        ' The file is closed after every line, so no handle stays open between calls.
        swl.Close()
    End Sub

    ''' <summary>
    ''' Passes LogStr to LogToTrace unless it is empty or contains the text Errors; InStr returns 0
    ''' when that text is absent.
    ''' </summary>
    Public Sub AddLogToTrace()
        If 0 = dwTraceEn Then
            Return
        End If
        If LogStr <> "" Then
            If InStr(LogStr, "Errors") = 0 Then
                LogToTrace(LogStr)
            Else
                Return
            End If
        End If
    End Sub

    ''' <summary>
    ''' StatusFileSave runs only when the value changes, so repeated calls with the same icon, such
    ''' as those CheckLogSpace can make, write nothing.
    ''' </summary>
    Public Sub SetLogIcon(ByVal IValue As Integer)
        'if smaller then make it smaller, if higher, make it higher
        If dwLogIcon <> IValue Then
            dwLogIcon = IValue
            StatusFileSave()
        End If
    End Sub

End Module
