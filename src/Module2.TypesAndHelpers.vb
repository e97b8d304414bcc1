Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Module Module2
    ''' <summary>
    ''' One row of a backing file. BackingFileWrite prints the fields in the order Load, Stub, Fore,
    ''' Dipper, Slew, Cant, Grad, r, Dated, and adds CWt and Extn only when the extra columns are
    ''' enabled.
    ''' </summary>
    Public Structure BackingCS
        Dim Load As Double 'Load
        Dim Stub As Double 'Boom
        Dim Fore As Double 'Fore
        Dim Dipper As Double 'Dipper
        Dim Slew As Double 'Slew angle in degrees
        Dim Cant As Double 'Track cant in degrees
        Dim Grad As Double 'Slope in degrees
        Dim r As Double 'Working radius
        Dim Dated As String 'Last date/time of update
        Dim CWt As Double 'Counterweight radius
        Dim Extn As Double 'Dipper extension
    End Structure

    ''' <summary>
    ''' Holds the same angles, radius and date as BackingCS, plus TypedLoad, PLtd and the x and z
    ''' values. Its columns are written by the tipping file routines rather than by
    ''' BackingFileWrite.
    ''' </summary>
    Public Structure TippingCS
        Dim TypedLoad As Double
        Dim Stub As Double
        Dim Fore As Double 'Fore
        Dim Dipper As Double 'Dipper angle in degrees
        Dim Slew As Double 'Slew angle in degrees
        Dim Cant As Double 'Track cant in degrees
        Dim Grad As Double 'Slope in degrees
        Dim PLtd As Integer
        Dim x As Double 'tipping load
        Dim z As Double 'tipping load
        Dim r As Double 'Radius
        Dim Dated As String 'Last date/time of update
        Dim CWt As Double 'CW radius
        Dim Extn As Double 'Dipper (micro)extension
    End Structure

    ''' <summary>
    ''' Every member is a single bit, so values can be ORed together into one byte of flags.
    ''' SafetyFirmware uses the top bit.
    ''' </summary>
    Public Enum HardwareType As Byte
        Issue1 = &H1
        Issue2 = &H2
        Family1 = &H4
        Family2 = &H8
        SafetyFirmware = &H80
    End Enum

    ''' <summary>
    ''' BackingFileWrite uses this as the slew step, so slew row k is written with a slew of 10k.
    ''' </summary>
    Public Const WelderCut10 As Integer = 10


    'Globals used directly by clsTFile class

    Public Enum eFaultCondition
        None
        SystemError
        Mismatch
    End Enum
    Public Enum eSoftOverride
        None
        ServiceSoftOverride
        TemporaryOverride
    End Enum
    Public Enum eAxleLockOption
        Mod5
        PLC
    End Enum
    Public Enum eStabiliserOption
        none
        PLC
        UC
        ExtendingTracks
    End Enum
    Public Enum eExtensionToCanSensors
        DipperMain
    End Enum

    ''' <summary>
    ''' The values are the track gauge widths in millimetres.
    ''' </summary>
    Public Enum enumGauges
        MetreGauge = 1000
        ThreeFoot6InchGauge = 1067
        StandardGauge = 1435
        RussianGauge = 1520
        FinishGauge = 1524
        IrishGauge = 1600
        IberianGauge = 1668
        IndianGauge = 1676
    End Enum

    ''' <summary>
    ''' Writes the rail section as four blocks (unlocked and locked, each at two cants), then the
    ''' road section as two blocks (unlocked and locked). Each block has a header line, a comment
    ''' line and MAXSLEWIDX+1 rows. When OldFile is set, the rows come from BackingCRl and
    ''' BackingCRd. Otherwise every row is the zeroed record with only Slew changed.
    ''' </summary>
    Public Sub BackingFileWrite(ByVal tipfile As String, ByVal OldFile As Boolean)
        Static sComment As String

        ' Nothing is written, and dwRoadDuty is left unchanged, when OpenTipW returns 0.
        If OpenTipW(tipfile, "1.0") <> 0 Then
            BRw.Load = 0
            BRw.Stub = 0
            BRw.Fore = 0
            BRw.Dipper = 0
            BRw.Cant = 0
            BRw.Grad = 0
            BRw.r = 0
            ' In new-file mode every row carries this same timestamp, because only Slew is
            ' reassigned in the loops.
            BRw.Dated = Format(DateTime.Parse(Now), "ddMMMyy HH:mm")

            'Rail duty
            dwRoadDuty = 0
            ' dwRoadDuty is a shared global. It stays at 1 after this routine returns.
            For LkdIdx = 0 To 1
                For CantIdx = 0 To 1
                    sw.Write("'Load,Stub,Fore,Dipper,Slew,Cant,Grad,LineR,Date")
                    ' The header and the rows test the same condition, so the column count always
                    ' matches the header.
                    If dwCwtOpt = 1 Or dwAltDipOpt >= 6 Then
                        sw.WriteLine(",CWt,Extn")
                    Else
                        sw.WriteLine()
                    End If
                    sComment = "' rail "
                    If LkdIdx = 0 Then sComment &= "un"
                    sComment &= "locked "
                    ' CantIdx 0 gives -150mm and CantIdx 1 gives 150mm in the block comment.
                    sComment = sComment & "cant " & CantIdx * 300 - 150 & "mm "
                    sw.WriteLine(sComment)
                    For SlewIdx = 0 To MAXSLEWIDX
                        If OldFile Then
                            ' Copies the whole stored record, including its Dated text, so the old
                            ' values are written back unchanged.
                            BRw = BackingCRl(LkdIdx, CantIdx, SlewIdx)
                        Else
                            BRw.Slew = SlewIdx * WelderCut10
                        End If
                        sw.Write("{0:0.0},{1:0.0},{2:0.0},{3:0.0},{4:0.0},{5:0.0},{6:0.0},", BRw.Load, BRw.Stub, BRw.Fore, BRw.Dipper, BRw.Slew, BRw.Cant, BRw.Grad)
                        If dwCwtOpt = 1 Or dwAltDipOpt >= 6 Then
                            sw.WriteLine("{0:0.0},{1},{2:0.0},{3:0.0}", BRw.r, BRw.Dated, BRw.CWt, BRw.Extn)
                        Else
                            sw.WriteLine("{0:0.0},{1}", BRw.r, BRw.Dated)
                        End If
                    Next
                    ' Flushing after each block limits what is lost if the writer is not closed.
                    sw.Flush()
                Next
            Next

            'Road duty
            dwRoadDuty = 1
            For LkdIdx = 0 To 1
                sw.Write("'Load,Stub,Fore,Dipper,Slew,Cant,Grad,LineR,Date")
                If dwCwtOpt = 1 Or dwAltDipOpt >= 6 Then
                    sw.WriteLine(",CWt,Extn")
                Else
                    sw.WriteLine()
                End If
                sComment = "' road "
                If LkdIdx = 0 Then sComment &= "un"
                sComment &= "locked cant 0mm"
                sw.WriteLine(sComment)
                For SlewIdx = 0 To MAXSLEWIDX
                    If OldFile Then
                        BRw = BackingCRd(LkdIdx, SlewIdx)
                    Else
                        BRw.Slew = SlewIdx * WelderCut10
                    End If
                    sw.Write("{0:0.0},{1:0.0},{2:0.0},{3:0.0},{4:0.0},{5:0.0},{6:0.0},", BRw.Load, BRw.Stub, BRw.Fore, BRw.Dipper, BRw.Slew, BRw.Cant, BRw.Grad)
                    If dwCwtOpt = 1 Or dwAltDipOpt >= 6 Then
                        sw.WriteLine("{0:0.0},{1},{2:0.0},{3:0.0}", BRw.r, BRw.Dated, BRw.CWt, BRw.Extn)
                    Else
                        sw.WriteLine("{0:0.0},{1}", BRw.r, BRw.Dated)
                    End If
                Next
                sw.Flush()
            Next
            sw.Close()
        End If
    End Sub

    ''' <summary>
    ''' Each file is read and then immediately written back under the same name while dwTFileCalc is
    ''' 1. The TIPPALT pair is handled only when dwCwtOpt is nonzero, and always before the TIPPING
    ''' pair.
    ''' </summary>
    Public Sub UpdateAllTipping()
        dwTFileCalc = 1
        If dwCwtOpt <> 0 Then
            TippingFileRead1W("TIPPALT.CSV")
            TippingFileWrite1W("TIPPALT.CSV")
            TippingFileRead2W("TIPPALT2.CSV")
            TippingFileWrite2W("TIPPALT2.CSV")
        End If
        TippingFileRead1W("TIPPING.CSV")
        TippingFileWrite1W("TIPPING.CSV")
        TippingFileRead2W("TIPPING2.CSV")
        TippingFileWrite2W("TIPPING2.CSV")
        ' Both flags are cleared only after every rewrite has finished.
        dwOldAltData = 0
        dwTFileCalc = 0
    End Sub
    Public Sub SetupRams()
        'Setup ram constants
        dblRamAreaFull = Math.PI * dblr * dblr / 100
        dblRodArea = Math.PI * dblrrod * dblrrod / 100
        dblRamRatio = (dblRamAreaFull - dblRodArea) / dblRamAreaFull
        ' A zero dblr makes the ratio 0/0, which becomes NaN, so TrapOflo turns it into 0.
        TrapOflo(dblRamRatio)
        dblCentreRamAreaFull = Math.PI * dblrt * dblrt / 100

        dblTemp = dblrt / dblr
        ' (dblrt / dblr) squared equals dblCentreRamAreaFull divided by dblRamAreaFull, because
        ' the pi/100 factors cancel.
        dblCentreRamMult = dblTemp * dblTemp
    End Sub

    Public Sub SetupCorners()
        'Geometrical constants
        If dblTailx < 0 Then dblTailx = -dblTailx
        ' Angles are rounded to one decimal place and distances to whole units. With dblTailz 300
        ' and dblTailx 400, dblTailFurthest is 500.
        dblTailAngle = Math.Round((Math.Atan2(dblTailz, dblTailx) * RADTODEG), 1)
        dblTailFurthest = Math.Round(Math.Sqrt((dblTailz * dblTailz + dblTailx * dblTailx)))
        dblHeadAngle = Math.Round((Math.Atan2(dblHeadz, dblHeadx) * RADTODEG), 1)
        dblHeadFurthest = Math.Round(Math.Sqrt((dblHeadz * dblHeadz + dblHeadx * dblHeadx)))

        'FIDO II Retraction
        dblTailxRet = dblTailx - (dblTailMax - dblTailMaxRet)
        dblTailAngleRet = Math.Round((Math.Atan2(dblTailz, dblTailxRet) * RADTODEG), 1)
        dblTailFurthestRet = Math.Round(Math.Sqrt((dblTailz * dblTailz + dblTailxRet * dblTailxRet)))

    End Sub
    Public Sub SetupBend()
        Dim i As Integer
        Dim p As Double

        ' p becomes dblDeflnExtn raised to dwDeflnPwr by repeated multiplication. A power of 0 or
        ' less leaves p at 1.
        p = 1
        For i = 1 To dwDeflnPwr
            p = p * dblDeflnExtn
        Next
        dblDeflnK = (dblDeflnLoaded - dblDeflnUnloaded) / p / dblDeflnLoad
        TrapOflo(dblDeflnK)
        ' dblDeflnWt works out to unloaded*load/(loaded-unloaded), so p cancels. With loaded 10,
        ' unloaded 8 and load 1, dblDeflnK is 0.5 when p is 4, and dblDeflnWt is 4. Equal loaded
        ' and unloaded values make dblDeflnK 0 and the division infinite, which TrapOflo then sets
        ' to 0.
        dblDeflnWt = Math.Round(dblDeflnUnloaded / p / dblDeflnK)
        TrapOflo(dblDeflnWt)
        ' Keep dblDeflnUnloaded in case user wishes to change it
    End Sub

    ''' <summary>
    ''' SetupRams runs first and SetupBend last. ModOpTo(0) clears the output flags before the
    ''' alarms and road duty are reset.
    ''' </summary>
    Public Sub SetupGlobals()
        SetupRams()
        ModOpTo(0)
        dwAlarms = 0
        dblMl = 0
        dwRoadDuty = 0
        SetupCorners()
        SetupBend()
    End Sub

    ''' <summary>
    ''' Sets every listed output flag to state. The trailing numbers are the existing per-output
    ''' annotations.
    ''' </summary>
    Public Sub ModOpTo(ByVal state As Integer)
        dwSlewLeftOp = state               '4 3
        dwSlewRightOp = state              '4 1
        dwStubUpOp = state                 '4 14
        dwStubDnOp = state                 '4 5
        dwForeUpOp = state                 '4 7
        dwForeDnOp = state                 '4 13
        dwDippInOp = state                 '4 12
        dwDippOutOp = state                '4 15
        dwJibDippExtOp = state             '6 1
        dwJibDippRetOp = state             '6 8
        dwWinchUpOp = state                '4 11
        dwDriveOp = state                         'n/a
        dwJibDippExtOp = state              '6 1
        dwJibDippRetOp = state              '6 8
        dwJibUpOp = state                   '6 9
        dwJibDnOp = state                   '6 10
        dwCwtExtOp = state                  '5 11
        dwCwtRetOp = state                  '5 10
    End Sub

    Public Sub MoreModOpTo(ByVal state As Integer)
        dwSafetyOffOp = state              '4 8
        dwRrVDnOp = state                  '4 9
        dwOffSwivLeftOp = state            '5 14
        dwOffSwivRightOp = state           '5 15
        dwBucketInOp = state               '4 4
        dwBucketOutOp = state              '4 2
        ' dwCwtAutoOp is set to 0 whatever state is passed in.
        dwCwtAutoOp = 0                    '0 0
        dwSlewFastOp = state               '7 7
        dwBoomFastOp = state               '7 8 ' used for FlHd also
        dwForeFastOp = state               '7 9
        dwDippFastOp = state               '7 10
        dwSlewFastestOp = state            '7 13
        dwSafeToUnStabOp = state           '7 1
        dwRailGearAllow = state
    End Sub

    ''' <summary>
    ''' Treats the byte as two's complement: 0 to 127 are returned unchanged, and 128 to 255 map to
    ''' -128 to -1, so 200 gives -56.
    ''' </summary>
    Public Function Signed(ByVal UnsignedByte As Byte) As Integer
        If UnsignedByte > &H7FS Then
            Return UnsignedByte - 256
        End If
        Return UnsignedByte
    End Function

    ''' <summary>
    ''' Clamps Input to the range lower to upper. The lower bound is tested first, so when lower is
    ''' greater than upper, inputs below lower return lower.
    ''' </summary>
    Public Function Limited(ByVal Input As Double, ByVal lower As Double, ByVal upper As Double) As Double
        If Input < lower Then
            Return lower
        ElseIf Input > upper Then
            Return upper
        Else
            Return Input
        End If
    End Function

    ''' <summary>
    ''' Returns the next meaningful line. Blank lines and lines starting with an apostrophe are
    ''' skipped, and anything from the first apostrophe onward is dropped. An empty string signals
    ''' end of stream. dwLineNo counts every physical line read, including skipped ones.
    ''' </summary>
    Public Function getstr() As String
        Dim sBuild As String
        Dim iBuild As Integer

        Again:
        If OurFileStreamRead.Peek = -1 Then
            getstr = ""
            Exit Function
        End If
        sBuild = String.Copy(OurFileStreamRead.ReadLine)
        dwLineNo += 1
        If sBuild = vbNullString Then GoTo Again
        iBuild = sBuild.IndexOf("'")
        If iBuild = 0 Then GoTo Again
        ' Mid is 1-based, so taking iBuild characters keeps exactly the text before the
        ' apostrophe.
        If iBuild > 0 Then sBuild = Mid(sBuild, 1, iBuild)

        getstr = sBuild
    End Function

    ''' <summary>
    ''' The text is parsed as hexadecimal, so "1A" gives 26. On an empty string Valset keeps its
    ''' value and the checksum is not updated.
    ''' </summary>
    Public Sub gethex(ByRef Valset As Integer)
        Dim tString As String
        tString = getstr()
        If tString <> "" Then
            Valset = Convert.ToInt32(Trim(tString), 16)
            CRC16(Valset)
        End If
    End Sub

    ''' <summary>
    ''' With Option Strict Off, the string is converted implicitly. Each value read is folded into
    ''' usCSum, so the running checksum depends on every value and the order of the reads.
    ''' </summary>
    Public Sub getint(ByRef Valset As Integer)
        Dim tString As String
        tString = getstr()
        If tString <> "" Then
            Valset = tString
            CRC16(Valset)
        End If
    End Sub

    ''' <summary>
    ''' At end of input the function returns 0, the default for Integer, and the checksum is
    ''' unchanged.
    ''' </summary>
    Public Function getint() As Integer
        Dim tString As String
        Dim i As Integer
        tString = getstr()
        If tString <> "" Then
            i = tString
            CRC16(i)
            getint = i
        End If
    End Function

    ''' <summary>
    ''' Valset is only the fallback result. It is never assigned, even though it is passed ByRef.
    ''' </summary>
    Public Function getIntDefault(ByRef Valset As Integer) As Integer
        Dim tString As String
        Dim i As Integer
        tString = getstr()
        If tString <> "" Then
            i = tString
            CRC16(i)
            getIntDefault = i
        Else
            getIntDefault = Valset
        End If
    End Function

    Public Sub getdbl(ByRef Valset As Double)
        Dim tString As String
        tString = getstr()
        If tString <> "" Then
            Valset = tString
            CRC16(Valset)
        End If
    End Sub

    ''' <summary>
    ''' At end of input this returns 0.0.
    ''' </summary>
    Public Function getdbl() As Double
        Dim tString As String
        Dim d As Double
        tString = getstr()
        If tString <> "" Then
            d = tString
            CRC16(d)
            getdbl = d
        End If
    End Function

    ''' <summary>
    ''' Compares the file value with Valset and shows a message when they differ. It never assigns
    ''' Valset and never touches the checksum.
    ''' </summary>
    Public Sub getdbl1(ByRef Valset As Double)
        Dim tString As String
        tString = getstr()
        If tString <> "" Then
            If Valset <> tString Then
                frmMsg.Show("Returning=" + tString, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stringset changes only when the line begins with "[".
    ''' </summary>
    Public Sub getsect(ByRef Stringset As String)
        Dim tString As String
        tString = getstr()
        If tString(0) = "[" Then
            Stringset = tString
        End If
    End Sub
    ''' <summary>
    ''' Trailing spaces are trimmed. Strings are not added to the checksum.
    ''' </summary>
    Public Sub getds(ByRef Valset As String)
        Dim tString As String
        tString = RTrim(getstr())
        If tString <> "" Then
            Valset = tString
        End If
    End Sub

    ''' <summary>
    ''' Wraps by at most one turn and sets the shared Carry flag when it does. Inputs from -360 to
    ''' 719 land in 0 to 359: -30 gives 330, but 725 gives 365. TheVal itself is not changed.
    ''' </summary>
    Public Function Mod360(ByRef TheVal As Integer) As Integer
        If TheVal < 0 Then
            Mod360 = TheVal + 360
            Carry = True
        ElseIf TheVal >= 360 Then
            Mod360 = TheVal - 360
            Carry = True
        Else
            Mod360 = TheVal
            Carry = False
        End If
    End Function

    Public Function FMod360(ByRef TheVal As Double) As Double
        If TheVal < 0 Then
            FMod360 = TheVal + 360
            Carry = True
        ElseIf TheVal >= 360 Then
            FMod360 = TheVal - 360
            Carry = True
        Else
            FMod360 = TheVal
            Carry = False
        End If
    End Function

    ''' <summary>
    ''' The target range is -180 up to but not including 180. 190 gives -170, and 180 gives -180,
    ''' with Carry set in both cases.
    ''' </summary>
    Public Function Mod180(ByRef TheVal As Integer) As Integer
        If TheVal < -180 Then
            Mod180 = TheVal + 360
            Carry = True
        ElseIf TheVal >= 180 Then
            Mod180 = TheVal - 360
            Carry = True
        Else
            Mod180 = TheVal
            Carry = False
        End If
    End Function

    Public Function FMod180(ByRef TheVal As Double) As Double
        If TheVal < -180 Then
            FMod180 = TheVal + 360
            Carry = True
        ElseIf TheVal >= 180 Then
            FMod180 = TheVal - 360
            Carry = True
        Else
            FMod180 = TheVal
            Carry = False
        End If
    End Function

    Public Sub TrapOflo(ByRef parm As Double)
        ' $Function General math function to trap overflow conditions
        ' %
        ' % DESCRIPTION
        ' %
        ' % Use before assigning any calculation result that could
        ' % possibly overflow to 'safe'. NOTE that this generally only
        ' % works with a Double variable as argument.
        ' %
        If Double.IsNaN(parm) Then parm = 0
        If Double.IsInfinity(parm) Then parm = 0

    End Sub

    ''' <summary>
    ''' A zero denominator produces infinity or NaN, which is returned as 0. So 5/0 and 0/0 both
    ''' give 0.
    ''' </summary>
    Public Function Divide(ByVal Num As Double, ByVal Den As Double) As Double
        ' DESCRIPTION
        '
        ' This function uses the TrapOflo routine to avoid COM error DIV/0
        '
        Dim division As Double

        division = Num / Den
        TrapOflo(division)
        Return division
    End Function

    Public Sub SoftReset()
        ' The return value of SetSystemPowerState is ignored.
        SetSystemPowerState(vbNullString, &H800000, &H1000)
    End Sub

    ''' <summary>
    ''' Pads to at least four digits and keeps only the last four, so 255 gives "00FF" and -1 gives
    ''' "FFFF".
    ''' </summary>
    Public Function Hex4(ByVal value As Integer) As String
        Return Right("0000" & Hex(value), 4)
    End Function
    ''' <summary>
    ''' Updates the shared running checksum usCSum in place. It folds in the three low-order bytes
    ''' of ival, lowest first. The high byte is not included.
    ''' </summary>
    Public Sub CRC16(ByVal ival As Integer)
        Static i As Integer
        Static i8 As Byte

        ' This is the fastest way of doing this.  Stick first byte in, shift all the rest down
        ' Decoupled to avoid the function call
        For i = 1 To 3
            i8 = ival And &HFF
            ' The swap, xor and shift steps follow the well-known byte-wise CRC-16-CCITT update.
            ' In VB, And binds tighter than Xor, so the fourth step masks only the shifted value.
            usCSum = usCSum >> 8 Or usCSum << 8
            usCSum = usCSum Xor i8
            usCSum = usCSum Xor (usCSum >> 4) And &HFUS
            usCSum = usCSum Xor usCSum << 12
            usCSum = usCSum Xor ((usCSum And &HFFUS) << 5)

            ival = ival >> 8
        Next
    End Sub
    ''' <summary>
    ''' Keeps one decimal place by scaling by 10 before the implicit rounding to Integer, so 12.34
    ''' contributes 123. A value too large for Integer is caught, and 0 is folded in instead.
    ''' </summary>
    Public Sub CRC16(ByVal dval As Double)
        Static i32 As Integer
        ' Assume that it is more likely that we want 3 or 4 sig figs, so do 1 dec in
        Try
            i32 = dval * 10
        Catch
            i32 = 0
        End Try
        CRC16(i32)
    End Sub

    ''' <summary>
    ''' Maps angles above 180 into the negative range before subtracting, so slew 350 with a
    ''' previous value of 10 gives -20 rather than 340.
    ''' </summary>
    Public Function GetSlewDiff(ByVal slew As Double, ByVal slewPrev As Double) As Double
        ' $Function General function to get smallest angle difference between two slew values
        ' %
        ' % DESCRIPTION
        ' %
        ' % Mainly used for discretising a slew angle to allow determining if
        ' % different raw slew angles belong to the same discrete version.

        If slew > 180 Then slew -= 360
        If slewPrev > 180 Then slewPrev -= 360
        Return slew - slewPrev
    End Function

End Module
