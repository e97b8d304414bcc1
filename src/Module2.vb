' Declares the crane program's shared state as public constants and fields of one VB module, so
' every other file reads and writes the same values by bare name, with no qualifier and no
' instance. The constants define bit masks for the input and output words of several I/O modules,
' the CRIT masks, option and duty codes, and the bounds that size the tipping, backing and jib
' tables. The fields hold raw and converted sensor readings, geometry terms, limits, warnings and
' loaded configuration. Apart from HookText, frmMsg and the arrays given fixed bounds, every field
' starts at its type's default, so settings must be assigned and unsized arrays ReDim'd before
' anything reads them. Two CoreDll declarations give access to disk free space and to system
' power-state control.
Option Strict Off
Option Explicit On
Imports System.IO
Imports Microsoft.Win32
Imports System.Drawing.Imaging
Partial Public Module Module2
    ''' <summary>
    ''' Const values are fixed at compile time, so changing any of them needs a rebuild. The #...#
    ''' literal on ISSUEDATE is always read in month/day/year order, whatever the locale of the
    ''' device that runs it.
    ''' </summary>
    Public Const SWVERSION As String = "9.29.14 BSP Ext Crane"
    Public Const ISSUEDATE As Date = #3/15/2019#
    Public Const LANGVERSION As Double = 9.02
    ''' <summary>
    ''' Both are full key names that include the HKEY_CURRENT_USER root, which is the form
    ''' Microsoft.Win32.Registry.GetValue and SetValue accept. PLANKEY is GKDKEY with one more level
    ''' appended, so it names a subkey of the first key.
    ''' </summary>
    Public Const GKDKEY As String = "HKEY_CURRENT_USER\SOFTWARE\NORVINIX"
    Public Const PLANKEY As String = "HKEY_CURRENT_USER\SOFTWARE\NORVINIX\PLANNER"
    ''' <summary>
    ''' These are bare file names with no directory part, so a folder path must be joined to them
    ''' before a file is opened. The two names differ only by the 2 before the extension.
    ''' </summary>
    Public Const LOGFILENAME As String = "logfile.csv"
    Public Const LOGFILE2NAME As String = "logfile2.csv"
    Public Const AGRAVITY As Double = 9.82
    ''' <summary>
    ''' With no As clause, these constants take the type of their literal, which is Double here.
    ''' Option Strict Off also lets such Doubles be assigned to Integer fields silently, with
    ''' rounding. The two values are reciprocals: 90 × DEGTORAD ≈ 1.5708 rad, and 1.5708 × RADTODEG
    ''' ≈ 90.
    ''' </summary>
    Public Const DEGTORAD = 0.017453292519943295
    Public Const RADTODEG = 57.29577951308232

    ''' <summary>
    ''' Apart from TTNONE, which is zero, each tip type value is a separate single bit (4, 8, 16).
    ''' One Integer can therefore hold several of them combined with Or, and each is tested with
    ''' And. TTNONE can only be checked by comparing the whole value with 0.
    ''' </summary>
    Public Const TTNONE As Integer = 0
    Public Const TT1W As Integer = 4     '100
    Public Const TT2W As Integer = 8    '200'
    Public Const TTHYD As Integer = 16   '400

    ''' <summary>
    ''' These are single bits, so a value of 3 means both AMBLED and REDLED are set, and clearing
    ''' one with And Not leaves the other untouched.
    ''' </summary>
    Public Const AMBLED As Integer = 1
    Public Const REDLED As Integer = 2


    ''' <summary>
    ''' Each of these three is a single bit, so they can share one Integer flag word without
    ''' overlap. IMLS, IMLSVIRTOK and IMLSLIM are instead consecutive codes 0 to 2. They must be
    ''' compared with = rather than tested with And, because IMLS is zero and And with zero is
    ''' always zero.
    ''' </summary>
    Public Const ALTDIPE As Integer = 8
    Public Const CWTNORME As Integer = 4
    Public Const NOENCODER As Integer = 128
    Public Const IMLS As Integer = 0
    Public Const IMLSVIRTOK As Integer = 1
    Public Const IMLSLIM As Integer = 2

    Public Const MAX_LOH_ALLOW_DUTY_CHANGE As Integer = 1500
    Public Const OVERRIDE_TIME_SECS As Integer = 5
    Public Const WELVETIX_OVERRIDE_TIME_SECS As Integer = 3
    Public Const WELVETIX_OVERRIDE_INTERVAL_SECS As Integer = 25
    Public Const PASSCODE_SEED As Integer = 32769451
    Public Const PASSCODE_MULTIPLIER As Integer = 1907073
    Public Const MAX_PASSCODES As Integer = 31

    Public Const ADVANCED_PASSCODE As Integer = 170349
    Public Const ADVANCED_GOS_PASSCODE As Integer = 281450
    Public Const ADVANCED_WELVETIX_PASSCODE As Integer = 953124

    Public Const RAILBMPFILENAME = "CraneRail.bmp"
    Public Const ROADBMPFILENAME = "CraneRoad.bmp"

    ''' <summary>
    ''' Each Public field here is one slot shared by the whole process, so a value written by any
    ''' form, timer or routine is what every other reader sees next. Integer, Double, Boolean and
    ''' String fields start as 0, 0, False and Nothing respectively.
    ''' </summary>
    Public dwKeytype As Integer, strTime As String, strKeystr As String
    Public dblKeyval As Double, KeyisOK As Boolean
    Public strKtextbox As String, strKlabel As String
    Public dwPassword As Integer, dwTestword As Integer, dwAdvanword As Integer
    Public bShowGOSPanel As Boolean, bShowWelvetixPanel As Boolean
    ''' <summary>
    ''' dwAdvancedPasswordTimer is a Long while ADVANCED_TIMOUT is an Integer constant. Any sum or
    ''' difference of the two is therefore widened to Long and cannot overflow the Int32 range.
    ''' </summary>
    Public dwAdvancedPasswordTimer As Long
    Public Const ADVANCED_TIMOUT As Integer = 300000
    Public dwPassNo As Integer, dwCurson As Integer, dwCursorTxt As Integer
    Public timeout As Integer, Splashing As Integer, dwMsgCount As Integer
    Public dwOverride As Integer
    Public blnAxleUnlockIsAllowedForCalibration As Boolean
    ''' <summary>
    ''' Option Strict Off lets a plain Integer be assigned to this enum-typed field without CType.
    ''' Nothing checks that the value matches a member of eSoftOverride.
    ''' </summary>
    Public dwSoftKeyOverride As eSoftOverride
    Public blnOverridePermanentlyVisible As Boolean, blnOverrideTempVisible As Boolean
    Public Cutting As Boolean
    ''' <summary>
    ''' An enum field starts at the underlying value 0 until it is assigned, whether or not
    ''' eFaultCondition has a member with that value.
    ''' </summary>
    Public faultCondition As eFaultCondition
    Public systemFailure As Boolean
    Public dwOverrideVisible As Integer, dwOverrideVis As Integer
    Public dwInfoCount As Integer, dwLogCount As Integer
    ''' <summary>
    ''' Color is a structure, so both fields hold Color.Empty, with alpha and every channel at 0,
    ''' until they are assigned. Drawing with them before then uses a fully transparent colour.
    ''' </summary>
    Public PanelOrange As Color, PanelGreen As Color
    Public Enabling2Wheel As Boolean
    Public CantIdx As Integer, GradIdx As Integer, LkdIdx As Integer, SlewIdx As Integer
    Public CalibrateTipMenuEnteredFromAdvanceMenu As Boolean
    Public dblPreBoom1 As Double, dblPreBoom2 As Double, dblForeBoom1 As Double, dblForeBoom2 As Double
    Public dblDipper1 As Double, dblDipper2 As Double, dblAltDipper1 As Double, dblAltDipper2 As Double
    Public dwErrPreBoom As Integer, dwErrForeBoom As Integer, dwErrDipper As Integer, dwErrAltDipper As Integer
    Public dwErrPreBoomS As Integer, dwErrForeBoomS As Integer, dwErrDipperS As Integer, dwErrAltDipperS As Integer
    Public dblRawPreBoom As Double, dblRawForeBoom As Double, dblRawDipper As Double, dblRawAltDipper As Double
    Public dblRawCantAngle As Double, dblRawGradAngle As Double
    Public dblRawCantAngleS As Double, dblRawGradAngleS As Double
    Public dblPreBoomA As Double, dblForeBoomA As Double, dblDipperA As Double, dblAltDipperA As Double
    Public dblFEitherDipperA As Double, dblEitherDipperA As Double
    Public dblCantAngle As Double, dblGradAngle As Double
    Public dblCantAngleS As Double, dblGradAngleS As Double
    Public dblFCantAngleRS As Double, dblFGradAngleRS As Double
    Public dblCantmm As Double, strGradmm As String
    Public dblFPreBoomA As Double, dblFForeBoomA As Double, dblFDipperA As Double, dblFAltDipperA As Double
    Public dblFCantAngleR As Double, dblFGradAngleR As Double
    Public dblFCantAngle As Double, dblFGradAngle As Double
    ''' <summary>
    ''' Math.Sin and Math.Cos take radians, so any degree value held in these fields must pass
    ''' through DEGTORAD first. For example, 30 × DEGTORAD ≈ 0.5236, and Math.Sin of that is 0.5.
    ''' </summary>
    Public dblTurretA As Double, dblTurretRad As Double
    Public dblRollA As Double, dblAbsRollA As Double, dblRollRad As Double
    Public dwModIOError As Integer
    ''' <summary>
    ''' Each MODnnERR equals 2 to the power nn, so the digits in the name give the bit position:
    ''' MOD05ERR = 32 = 2^5 and MOD15ERR = 32768 = 2^15. As single bits, several can sit in one
    ''' Integer word at once. They are added with Or, tested with And and cleared with And Not.
    ''' </summary>
    Public Const MOD01ERR As Integer = 2
    Public Const MOD02ERR As Integer = 4
    Public Const MOD03ERR As Integer = 8
    Public Const MOD05ERR As Integer = 32
    Public Const MOD06ERR As Integer = 64
    Public Const MOD07ERR As Integer = 128
    Public Const MOD09ERR As Integer = 512
    Public Const MOD11ERR As Integer = 2048
    Public Const MOD13ERR As Integer = 8192
    Public Const MOD15ERR As Integer = 32768
    ''' <summary>
    ''' MODVALID is MOD01ERR, MOD02ERR, MOD03ERR, MOD05ERR, MOD06ERR, MOD07ERR, MOD09ERR, MOD11ERR
    ''' and MOD15ERR combined with Or (2+4+8+32+64+128+512+2048+32768 = 35566), so it does not
    ''' contain MOD13ERR. MODUNUSED shares no bit with it. Together the two cover every one of the
    ''' low 16 bits except 8192.
    ''' </summary>
    Public Const MODVALID As Integer = 35566
    Public Const MODUNUSED As Integer = 21777
    ''' <summary>
    ''' EXTVALID is bits 0 to 11 plus bit 15 (4095 + 32768 = 36863), and EXTUNUSED is bits 12 to 14
    ''' (4096 + 8192 + 16384 = 28672). The two are disjoint and add up to 65535, so each of the low
    ''' 16 bits falls in exactly one of them.
    ''' </summary>
    Public Const EXTVALID As Integer = 36863
    Public Const EXTUNUSED As Integer = 28672
    Public lost1 As Integer, lost2 As Integer, lost3 As Integer, lost5 As Integer
    Public lost6 As Integer, lost9 As Integer, lost11 As Integer, lost13 As Integer
    Public dwAnyLost As Integer
    Public dwRawIss6UndI As Integer, dwIss6UndI As Integer
    Public dwRawIss6UndO As Integer, dwIss6UndO As Integer
    ''' <summary>
    ''' These are consecutive codes 0 to 3 rather than bits, so a setting holds exactly one of them
    ''' and is compared with =. Because Put0Emul is 0, a field that was never assigned already reads
    ''' as Put0Emul.
    ''' </summary>
    Public Const Put0Emul As Integer = 0
    Public Const Put1Test As Integer = 1
    Public Const Put2Inv As Integer = 2
    Public Const Put3Used As Integer = 3
    Public dwMod1OpRd As Integer, dwMod1Op As Integer, dwRawMod1Op As Integer
    Public dwMod1OpConn As Integer, dwMod1Err As Integer
    ''' <summary>
    ''' Each OP1n constant is bit n-1 of its output word; for example, OP17DIPPOUT = 64 = 2^6. Test
    ''' a word w with (w And OP17DIPPOUT) &lt;&gt; 0 rather than = 1, because And keeps the bit at
    ''' its own weight, so a set bit yields 64, not 1.
    ''' </summary>
    Public Const OP11SLEWLFT As Integer = 1
    Public Const OP12SLEWRGT As Integer = 2
    Public Const OP13STUBUP As Integer = 4
    Public Const OP14STUBDN As Integer = 8
    Public Const OP15FOREUP As Integer = 16
    Public Const OP16FOREDN As Integer = 32
    Public Const OP17DIPPOUT As Integer = 64
    Public Const OP18DIPPIN As Integer = 128
    Public Const OP19WINCHDN As Integer = 256
    Public Const OP110WINCHUP As Integer = 512
    Public Const OP111DRIVE As Integer = 1024
    Public Const OP112STEERINGUNLOCK As Integer = 2048
    Public Const OP113 As Integer = 4096
    Public Const OP114 As Integer = 8192
    Public Const OP115 As Integer = 16384
    Public Const OP116 As Integer = 32768
    ''' <summary>
    ''' OP1CRIT is all sixteen OP1 bits combined (1 + 2 + … + 32768 = 65535). OP1SOL below is only
    ''' the first eight, OP11SLEWLFT through OP18DIPPIN (1 + … + 128 = 255). And-ing an output word
    ''' with either mask keeps just those bits.
    ''' </summary>
    Public Const OP1CRIT As Integer = 65535
    Public Const OP1SOL As Integer = 255
    Public dwSlewLeftOp As Integer, dwStubUpOp As Integer, dwForeUpOp As Integer, dwDippOutOp As Integer
    Public dwBucketInOp As Integer, dwDriveOp As Integer, dwFrVUpOp As Integer, dwFrVDnOp As Integer
    Public dwSlewRightOp As Integer, dwStubDnOp As Integer, dwForeDnOp As Integer, dwDippInOp As Integer
    Public dwBucketOutOp As Integer, dwSteeringUnlockedOp As Integer, dwRrVUpOp As Integer, dwRrVDnOp As Integer
    Public dwOffSwivLeftOp As Integer, dwOffSwivRightOp As Integer
    Public dwSafeToUnlockOp As Integer, dwRoadSafeToUnlockOp As Integer
    Public dwSafetyOffOp As Integer, dwSlewRelOp As Integer, dwWinchUpOp As Integer, dwWinchDnOp As Integer
    Public dwOldMod5Op As Integer, dwMod5Op As Integer, dwRawMod5Op As Integer
    Public Const OP51RAILLIGHT As Integer = 1
    Public Const OP52BLUEBEACON As Integer = 2
    Public Const OP53REDBEACON As Integer = 4
    Public Const OP54WHITEBEACON As Integer = 8
    Public Const OP55SAFETOUNLOCK As Integer = 16
    Public Const OP56ALARMOLOAD As Integer = 32
    Public Const OP57LIMITSET As Integer = 64
    Public Const OP58ALARMBWAY As Integer = 128
    ''' <summary>
    ''' OP5CRIT has the same value as OP55SAFETOUNLOCK alone. And-ing a word with it therefore keeps
    ''' that one output bit and drops the other seven OP5 bits.
    ''' </summary>
    Public Const OP5CRIT As Integer = 16
    Public dwRailOp As Integer, dwBlueBeaconOp As Integer, dwRedBeaconOp As Integer, dwWhiteBeaconOp As Integer
    Public dwAxleLockedOp As Integer, dwAlarmOLoadOp As Integer, dwLimitSetOp As Integer, dwAlarmBreakawayOp As Integer
    Public dwRawMod5Ip As Integer, dwMod5Ip As Integer
    ''' <summary>
    ''' IP51SAFETYRELAYFEEDBACK and IP51RAILMODE share the value 1, so a test with either reads the
    ''' same input bit. A set bit cannot by itself show which of the two names applies.
    ''' </summary>
    Public Const IP51SAFETYRELAYFEEDBACK As Integer = 1
    Public Const IP51RAILMODE As Integer = 1
    Public Const IP52UNLOCKRQST As Integer = 2
    Public Const IP53ENGINEON As Integer = 4
    Public Const IP54EXTENSIONRETRACTING2 As Integer = 8
    Public Const IP55EXTENSIONEXTENDING2 As Integer = 16
    Public Const IP56TRAVELREV As Integer = 32
    Public Const IP57EXTENSIONIN As Integer = 64
    Public Const IP58EXTENSIONOUT2 As Integer = 128
    Public Const IP59EXTENSIONOUT As Integer = 256
    Public Const IP510AXLEFB As Integer = 512
    Public Const IP511EXTENSIONRETRACTING As Integer = 1024
    Public Const IP512EXTENSIONEXTENDING As Integer = 2048
    ''' <summary>
    ''' IP24OVERRIDE = 8388608 = 2^23, which lies above the highest IOn constant (IO21 = 2^20), so
    ''' this input occupies bit 23 of its word. An Integer still holds it, since bits up to 30 stay
    ''' positive.
    ''' </summary>
    Public Const IP24OVERRIDE As Integer = 8388608
    Public dwRailIp As Integer, dwAxleLockIp As Integer, dwSafetyRelayFeedbackIp As Integer
    Public dwEngineOnIp As Integer, dwLULIp As Integer, dwTravelFwdIp As Integer, dwTravelRevIp As Integer
    Public dwLowRailIp As Integer, dwAxleUnlockFb As Integer, dwOverrideIp As Integer
    Public dwCwtInIp As Integer, dwCwtInIp2 As Integer, dwCwtOutIp As Integer, dwCwtErr As Integer
    Public dwRawMod9Ip As Integer, dwMod9Ip As Integer
    Public Const IP91SLEWP As Integer = 1
    Public Const IP92SLEWM As Integer = 2
    Public Const IP93RST As Integer = 4
    Public Const IP95 As Integer = 16
    Public Const IP96DRSLEWRGT As Integer = 32
    Public Const IP97DRSLEWLFT As Integer = 64
    Public Const IP98WINCHJAM As Integer = 128
    ''' <summary>
    ''' IP99WINCHJAM and IP99LOWCAP share the value 256, while IP98WINCHJAM is the separate bit 128.
    ''' A set 256 bit reads as true under both IP99 names, so a test alone cannot tell them apart.
    ''' </summary>
    Public Const IP99WINCHJAM As Integer = 256
    Public Const IP99LOWCAP As Integer = 256
    Public dwLowCapIp As Integer, dwLowCapIp2 As Integer
    Public dwDrSlewLeftIp As Integer, dwDrSlewRightIp As Integer
    Public dwWinchJamIp As Integer, dwWinchJamIp2 As Integer, dwWinchMismatch As Integer
    Public dwOldMod9Op As Integer, dwMod9Op As Integer, dwRawMod9Op As Integer
    Public Const OP91WHITEBEACON As Integer = 1
    Public Const OP92REDBEACON As Integer = 2
    Public Const OP93BLUEBEACON As Integer = 4
    Public Const OP94ALARMOLOAD As Integer = 8
    Public Const OP95ALARMBWAY As Integer = 16
    Public Const OP96LIMITSET As Integer = 32
    ''' <summary>
    ''' OP9CRIT is 0, so any word And-ed with it gives 0. Under this mask no OP9 bit is ever kept,
    ''' unlike OP91WHITEBEACON through OP96LIMITSET, which are the bits 1 to 32.
    ''' </summary>
    Public Const OP9CRIT As Integer = 0
    Public dwOldMod6Op As Integer, dwMod6OpRd As Integer, dwMod6Op As Integer, dwRawMod6Op As Integer
    Public Const OP61SAFETOUNSTAB As Integer = 1
    Public Const OP62SAFETOUNLOCK2 As Integer = 2
    ''' <summary>
    ''' OP6CRIT is OP61SAFETOUNSTAB Or OP62SAFETOUNLOCK2 (1 + 2 = 3), so it keeps both of the OP6
    ''' bits.
    ''' </summary>
    Public Const OP6CRIT As Integer = 3
    Public dwSafeToUnStabOp As Integer
    Public dwOldMod2Op As Integer, dwMod2OpRd As Integer, dwMod2Op As Integer, dwRawMod2Op As Integer
    Public dwMod2OpConn As Integer, dwMod2Err As Integer, dwMod2OpPwrUp As Integer
    ''' <summary>
    ''' Each OP2n value equals IOn; for example, OP211JIBUP = 1024 = IO11 and OP216SAFETOUNLOCK3 =
    ''' 32768 = IO16. There is no OP2 constant for 64 (IO7) or for 4096 through 16384 (IO13 to
    ''' IO15).
    ''' </summary>
    Public Const OP21SLEWFAST As Integer = 1
    Public Const OP22BOOMFAST As Integer = 2
    Public Const OP23FOREFAST As Integer = 4
    Public Const OP24DIPPFAST As Integer = 8
    Public Const OP25SLEWFASTEST As Integer = 16
    Public Const OP26SAFETY_OVERRIDE As Integer = 32
    Public Const OP28RAILLIGHT2 As Integer = 128
    Public Const OP29JIBDIPPRET As Integer = 256
    Public Const OP210JIBDIPPEXT As Integer = 512
    Public Const OP211JIBUP As Integer = 1024
    Public Const OP212JIBDN As Integer = 2048
    Public Const OP216SAFETOUNLOCK3 As Integer = 32768
    ''' <summary>
    ''' IOn equals 2^(n-1): IO1 = 1, IO9 = 256, IO21 = 1048576 = 2^20. These let a bit be chosen by
    ''' its position number where no named mask fits, and they run past 16 bits for wider input
    ''' words.
    ''' </summary>
    Public Const IO1 As Integer = 1
    Public Const IO2 As Integer = 2
    Public Const IO3 As Integer = 4
    Public Const IO4 As Integer = 8
    Public Const IO5 As Integer = 16
    Public Const IO6 As Integer = 32
    Public Const IO7 As Integer = 64
    Public Const IO8 As Integer = 128
    Public Const IO9 As Integer = 256
    Public Const IO10 As Integer = 512
    Public Const IO11 As Integer = 1024
    Public Const IO12 As Integer = 2048
    Public Const IO13 As Integer = 4096
    Public Const IO14 As Integer = 8192
    Public Const IO15 As Integer = 16384
    Public Const IO16 As Integer = 32768
    Public Const IO17 As Integer = 65536
    Public Const IO18 As Integer = 131072
    Public Const IO19 As Integer = 262144
    Public Const IO20 As Integer = 524288
    Public Const IO21 As Integer = 1048576
    ''' <summary>
    ''' OP2CRIT is IO1 through IO16 combined (65535), so it keeps every bit that the OP2 constants
    ''' above can name.
    ''' </summary>
    Public Const OP2CRIT As Integer = 65535
    Public dwSlewFastOp As Integer, dwBoomFastOp As Integer, dwForeFastOp As Integer, dwDippFastOp As Integer
    Public dwSlewFastestOp As Integer, dwSafetyOverrideOp As Integer, dwCwtAutoOp As Integer, dwCwtRetOp As Integer
    Public dwJibDippExtOp As Integer, dwJibDippRetOp As Integer, dwJibUpOp As Integer, dwJibDnOp As Integer
    Public dwCwtExtOp As Integer
    Public dwSlewFast As Integer, dwSlewFastCnt As Integer, dwOldSlewFast As Integer
    Public dwHgtFast As Integer, dwHgtFastCnt As Integer, dwOldHgtFast As Integer
    Public dwOldMod3Op As Integer, dwMod3OpRd As Integer, dwMod3Op As Integer, dwRawMod3Op As Integer
    Public dwMod3OpConn As Integer, dwMod3Err As Integer
    ''' <summary>
    ''' OP3CRIT is IO1 through IO8 combined (255), which is the low byte of the word.
    ''' </summary>
    Public Const OP3CRIT As Integer = 255
    Public dwOldPlcOp As Integer, dwPlcOpRd As Integer, dwPlcOp As Integer, dwRawPlcOp As Integer, dwPlcOpInv As Integer
    Public Const OPPLC1SAFETOUNSTAB As Integer = 1
    Public dwPlcSafeUnLkOp As Integer, dwPlcDigOp As Integer, dwPlcReduceSpeedOp As Integer
    Public dwPlcOverrideOp As Integer, dwPlcDenyLegsOp As Integer, dwPlcEngineOnOp As Integer
    Public dwPlcInGaugeOp As Integer, dwPlcLegsOnOp As Integer, dwPlcStatusOp As Integer
    ''' <summary>
    ''' OPPLCCRIT has the same value as OPPLC1SAFETOUNSTAB, so the PLC mask keeps exactly that one
    ''' bit.
    ''' </summary>
    Public Const OPPLCCRIT As Integer = 1
    Public dwOldPlcRcd As Integer, dwPlcRcd As Integer
    Public dwPlcIp As Integer, dwRawPlcIp As Integer, dwPlcIpInv As Integer
    ''' <summary>
    ''' Byte fields hold 0 to 255. Unless the project turns integer overflow checks off, assigning a
    ''' result above 255, such as 255 + 1, throws OverflowException instead of wrapping to 0. Any
    ''' counter kept in a Byte must be reset or masked with And &amp;HFF first.
    ''' </summary>
    Public bSetLed As Byte, bDataType As Byte
    Public bData1 As Byte, bData2 As Byte, bData3 As Byte
    Public bData4 As Byte, bData5 As Byte, bData6 As Byte, bPacketNo As Byte
    Public bBuzz As Byte, btest As Byte

    ''' <summary>
    ''' These masks are Private, so only Module2's own partial declarations can use them. The groups
    ''' reuse bit values (MaskI7 and MaskR7 are both 64, and MaskI11 and MaskS11 are both 1024), so
    ''' a mask only has meaning against the word it belongs to.
    ''' </summary>
    Private Const MaskI1 As Integer = 1
    Private Const MaskI7 As Integer = 64
    Private Const MaskI8 As Integer = 128
    Private Const MaskI11 As Integer = 1024
    Private Const MaskI12 As Integer = 2048

    Private Const MaskR3 As Integer = 4
    Private Const MaskR4 As Integer = 8
    Private Const MaskR5 As Integer = 16
    Private Const MaskR6 As Integer = 32
    Private Const MaskR7 As Integer = 64

    Private Const MaskS11 As Integer = 1024  '0x400 /* LoaD Calibrate PreBoom1 S */
    Private Const MaskS12 As Integer = 2048    '/* LoaD Calibrate PreBoom2 S */
    Private Const MaskS13 As Integer = 4096    '/* LoaD Calibrate ForeBoom1 S */
    Private Const MaskS14 As Integer = 8192     '/* LoaD Calibrate ForeBoom2 S */

    ''' <summary>
    ''' These untyped constants take Integer from their literals, and the digits in each name equal
    ''' its value. They are plain codes rather than bits, so they are compared with =; for example,
    ''' a value of 7 matches RailGearCut7 only.
    ''' </summary>
    Public Const Welvetix3 = 3
    Public Const RoadRail4 = 4
    Public Const RailGear5 = 5
    Public Const MxRailGear6 = 6
    Public Const RailGearCut7 = 7
    Public Const FastGearCut8 = 8
    Public Const HiLoGearCut9 = 9
    Public Const SwivelCut11 = 11
    Public Const ObvolorCut17 = 17

    Public test As Byte

    ''' <summary>
    ''' StreamWriter buffers its output, so text written through sw or swl reaches the file only on
    ''' Flush, Close or Dispose. Each file stays open until Close is called. OurFileStreamRead
    ''' likewise holds its file open until it is closed.
    ''' </summary>
    Public OurFileStreamRead As StreamReader
    Public sw As StreamWriter

    ''' <summary>
    ''' swl is a second shared writer, so two files can be written at once, and each must be closed
    ''' separately. FilePath, tipfilepath and filename are plain Strings that hold Nothing until
    ''' assigned.
    ''' </summary>
    Public swl As IO.StreamWriter   ' save 2
    Public FilePath As String
    Public tipfilepath As String
    Public filename As String

    Public dblTipFormat As Double
    Public dblBackFormat As Double
    Public Crash As Byte
    Public BeaconState As Integer, MargApplied As Byte
    Public WallLimitHit As Integer, WallLimit As Integer
    Public NoseLimit As Integer, SlewLimitHit As Integer
    Public SlewLimit As Integer, dwSlewBeyond As Integer
    Public HeightLimitHit As Integer, HeightLimit As Integer
    Public dwLimited As Integer, SpeedWarn As Integer
    Public BStabWarn As Integer, dwSafeMisWarn As Integer
    Public dwRoadRailDutyChangeWarn As Integer
    Public AutoCWtWarn As Integer, CWtIcon As Integer, SlewWarn As Integer
    Public strDriverId As String
    Public dwSafetyRelayFeedbackWarn As Integer
    ''' <summary>
    ''' dtExpiry defaults to Date.MinValue until it is assigned, so a comparison against Now made
    ''' before loading finds it earlier than the current time.
    ''' </summary>
    Public dwPermits As Integer, dtExpiry As Date
    Public dwCraneCode As Integer, dwAccessCode As Integer
    Public dwValidLogon As Integer
    Public strRead As String
    Public MaxSpdHit As Integer
    Public TravSpdHit As Integer

    Public dwLogIcon As Integer, dwLogIconSave As Integer
    Public DigFlag As Integer, DigRailFlag As Integer
    Public dwPlcSafeUnLk As Integer
    Public bcount As Byte, bslewteeth As Byte
    Public dbDispFirmVers As Byte
    Public dversion As Byte, cversion As Byte
    Public pversion As Byte, uversion As Byte, FWflags As Byte
    Public dversionsafety As Byte, cversionsafety As Byte
    Public FWflagssafety As Byte, dwMod2SafetyVers As Byte
    Public dwMod1Vers As Integer, dwMod3Vers As Integer
    Public dwMod7Vers As Integer
    Public dsMsgFormTxt As String
    Public dsMsgForm As String, bButtonExit As Byte
    Public Clocknow As Date
    Public up_lock As Byte, plccount As Integer, plclost As Integer
    Public AxleFbCount As Integer
    ''' <summary>
    ''' OFFON is declared without bounds, so it is Nothing until it is assigned or ReDim'd, and
    ''' indexing it before then throws NullReferenceException.
    ''' </summary>
    Public CAN_Baud As Byte, OFFON() As String
    Public dwSlewCntOld As Integer, dwSlewCnt As Integer, dwRawSlew As Double
    Public dblSlewVOld As Double, dblSlewOld As Double
    Public dblSlewAngle As Double, dblWorkSlew As Double
    Public dwHoldCnt As Integer, dwSlewRelHoldCnt As Integer, dwHoldMod1Op As Integer
    Public dblPreBoomAOld As Double, dblForeBoomAOld As Double
    Public dblDipperAOld As Double, dblAltDipperAOld As Double
    Public dblSlewAngleVel As Double, dblPreBoomAVel As Double
    Public dblForeBoomAVel As Double, dblDipperAVel As Double, dblAltDipperAVel As Double
    Public dblFV1SlewAngleVel As Double, dblFV2SlewAngleVel As Double
    Public dblFPreBoomAVel As Double, dblFForeBoomAVel As Double
    Public dblFDipperAVel As Double, dblFAltDipperAVel As Double
    Public dblSlewAhead As Double, dblPreBoomAhead As Double
    Public dblForeBoomAhead As Double, dblDipperAhead As Double, dblAltDipperAhead As Double
    Public dblSlewTarg As Double, dblCosSlewTarg As Double
    Public dblSinSlewTarg As Double, dblPreBoomTarg As Double
    Public dblForeBoomTarg As Double, dblDipperTarg As Double, dblAltDipperTarg As Double
    Public dblRadiusTarg As Double, dblHeightTarg As Double
    Public dwRawLfl As Integer, dwRawLfr As Integer, dwRawLrl As Integer, dwRawLrr As Integer
    Public dwFullRaw As Integer, dwRetRaw As Integer
    ''' <summary>
    ''' This is the reciprocal of standard gravity, 9.80665: 1000 N × KgsForcePerNewton ≈ 101.97
    ''' kgf. It is untyped, so it is a Double from its literal.
    ''' </summary>
    Public Const KgsForcePerNewton = 0.10197162129779283
    Public dblPressBar As Double, dblRawPressBar As Double, dblRamForceKgs As Double
    Public dblFullBar As Double, dblRetBar As Double
    Public dwAttRaw As Integer, dblAttBar As Double
    Public dblOffsetAngle As Double, dwOffsetRaw As Integer
    Public dblOffsetAngleS As Double, dwOffsetRawS As Integer
    Public dblForePt1L As Double, dblNoseX As Double
    Public dblNoseR As Double, dblNoseA As Double
    Public dblDippRadius As Double, dblShortRadius As Double, dblShortHeight As Double
    Public dblShortHead As Double
    Public dblNoseSide As Double, dblArmSide As Double, dblArmSideCurr As Double
    Public dwWelding As Integer, dwOffsetBent As Integer
    Public dwSlewBent As Integer, dwBadAxles As Integer
    Public dwLeft As Integer, dblOffsetLimit As Double, dwRear As Integer
    Public dwKeyCount As Integer, anytimerenabled As Boolean

    Public dwFrozen As Integer, dwFrozSol As Integer
    Public dblDram As Double, dblDramt As Double, dblLram As Double, dblLramt As Double
    Public dblFtoF3 As Double, dblRadius As Double, dblHeight As Double
    Public dblHeightMin As Double, dblHeightMax As Double
    Public dblArmRadius As Double, dblArmHeight As Double
    Public dblLoadZ As Double
    Public dblXHook As Double, dblYHook As Double, dblRadiusHook As Double
    Public dblHeightHook As Double
    ''' <summary>
    ''' HookText is initialised at declaration with four strings whose positions line up with BPON =
    ''' 0, ALPON = 1, QHON = 2 and TJLPON = 3 further down, so HookText(QHON) gives "QH". An index
    ''' of 4 or more throws IndexOutOfRangeException.
    ''' </summary>
    Public HookText() As String = {"BP", "ALP", "QH", "TJLP"}
    ''' <summary>
    ''' LangText has no initializer and no bounds, so it is Nothing until an array is assigned to
    ''' it.
    ''' </summary>
    Public LangText() As String
    Public dwAxleLocked As Integer, dwAxleLockIn As Integer, dwAutoLkVis As Integer
    Public dwInAutoLkSlew As Integer, dwRoadDuty As Integer
    Public dwTransitionRoadToRail As Integer, dwOnRailWithRoadAxleLocked As Integer
    Public dwStabDuty As Integer, dwLUL As Integer
    Public dwRoadDisp As Integer, dwPressLtd As Integer, dwNoCommsA As Integer
    Public dwBadCrnCog As Integer, dwBadLdCog As Integer, dwInGauge As Integer
    Public dwTravelling As Integer, dwFrSwUp As Integer, dwFrSwDn As Integer
    Public dwRrSwUp As Integer, dwRrSwDn As Integer, dwFront As Integer
    Public dwVDn As Integer, dwVUp As Integer
    Public dwSwGear As Integer, dwDeployStep As Integer
    Public dwRoadRailError As Integer, dwRoadRailErrorSave As Integer, dwUcPlcMis As Integer
    Public dwRailGearAllow As Integer, dwRailGearAllowSave As Integer
    Public dwSlfLvlLck As Integer, dwRdFr As Integer, dwWhFr As Integer, dwRdRr As Integer
    Public dwWhRr As Integer, dwMcRev As Integer, dwMcStop As Integer
    Public dwEStop As Integer, dwEStopHit As Integer
    Public dwBraked As Integer, dwLoRailIp As Integer
    Public dwLoRail As Integer, dwLoRailSave As Integer, dwStabNotStowed As Integer
    ''' <summary>
    ''' &amp;H8 is hexadecimal for 8, the same bit value as OP14STUBDN. OP11CRIT is a separate
    ''' constant from OP1CRIT, which covers all sixteen bits.
    ''' </summary>
    Public Const OP11CRIT As Integer = &H8
    Public dwCapTimeC As Integer, dblCapRawSpd As Double, dblCapSpd As Double
    Public dblMeasSpd As Double 'm/hr
    Public dwTimeC As Integer, dblRawSpd As Double, dblSpd As Double
    Public dwStabFrRtDn As Integer, dwStabRrRtDn As Integer, dwStabRrLtDn As Integer, dwStabFrLtDn As Integer
    Public dwStabPatt As Integer, dwStabStart As Integer, dwStabStop As Integer
    Public dwBreakaway As Integer
    Public dwMcStatus As Integer
    Public dwTracksInIp As Integer, dwTracksOutIp As Integer
    Public dwAlarms As Integer, dwOldAlarms As Integer
    Public dblRatedCap As Double, dblCarryLim As Double, dblIndPerCent As Double, dblPlr As Double
    Public BStabIcon As Integer, displayBStabIconAxUnlock As Boolean
    Public dwBackwards As Integer
    ''' <summary>
    ''' Both fields are typed by enums nested in AngleBackStability and ExtensionBackStability, so
    ''' their legal values are those enums' members. Each field starts at the underlying value 0.
    ''' </summary>
    Public eAngleBackStabilityState As AngleBackStability.eStablityState
    Public eExtensionBackStabilityState As ExtensionBackStability.eStablityState
    Public dblEitherLoadLim As Double
    Public stubPinX As Double, stubPinY As Double
    Public dblAf As Double, dblAg As Double, dblMa As Double
    Public dblArmom As Double, dblLoadmom As Double, dblRamom As Double, dblUncompensatedRamom As Double
    Public dblRamact As Double, dblHydLoadMax As Double, dblLimLoad As Double, dblDiff As Double
    ''' <summary>
    ''' Arrays declared with (4) have five slots, numbered 0 to 4. dblZ has no bound and is Nothing
    ''' until ReDim'd, so indexing it first throws NullReferenceException.
    ''' </summary>
    Public dblX(4) As Double, dblY(4) As Double, dblZ() As Double
    Public dblXBck(4) As Double, dblYBck(4) As Double
    Public dblXT(4) As Double, dblYT(4) As Double
    Public dblYbase As Double
    ''' <summary>
    ''' Like dblX above, dblCogX and dblCogY each hold five Doubles at indexes 0 to 4, all starting
    ''' at 0.
    ''' </summary>
    Public dblCogX(4) As Double, dblCogY(4) As Double
    Public dblRamAreaFull As Double, dblRodArea As Double, dblRamRatio As Double
    Public dblCentreRamMult As Double, dblCentreRamAreaFull As Double
    Public dblRld As Double, dblRr As Double, dblRall As Double, dblTipR As Double
    Public dippArmHeadHeight As Double, dippTailHeight As Double
    Public dblCantRad As Double, dblSinCant As Double, dblCosCant As Double
    Public dblGradRad As Double, dblSinGrad As Double, dblCosGrad As Double, dblTanGrad As Double
    Public dblSlewRad As Double, dblCosSlew As Double, dblSinSlew As Double
    Public dblCosRoll As Double, dblSinRoll As Double
    Public dblCosTurret As Double, dblSinTurret As Double
    Public dblCosStubA As Double, dblSinStubA As Double
    Public dblCosForeA As Double, dblSinForeA As Double
    Public dblCosDipA As Double, dblSinDipA As Double
    Public dblLfl As Double, dblLfr As Double, dblLrl As Double, dblLrr As Double
    Public dblMcrn As Double, dblXcrn As Double, dblYcrn As Double, dblZcrn As Double
    Public dwTipType As Integer
    Public dblMlt1w As Double, dblMlt2w As Double, dblMlt As Double
    Public dblMtip As Double, dblXtip As Double, dblZtip As Double
    Public dblXld As Double, dblYld As Double, dblZld As Double, dblAld As Double, dblBld As Double
    Public dblMall As Double, dblXall As Double, dblZall As Double
    Public dblMrot As Double, dblXrot As Double, dblYrot As Double, dblZrot As Double, dblArot As Double, dblBrot As Double
    Public dblXarm As Double, dblYarm As Double, dblZarm As Double
    Public dblXbas As Double, dblYbas As Double, dblZbas As Double, dblAbas As Double, dblBbas As Double
    Public dblMTyped As Double, dblXtyped As Double, dblZtyped As Double
    Public dblRated1W As Double, dblRated2W As Double
    Public dblXcrnp As Double, dblZcrnp As Double
    Public dblXfr As Double, dblZfr As Double, dblMfr As Double
    Public dblMrr As Double, dblRrr As Double, dblZrr As Double
    Public dblInter As Double
    Public dwCBStab As Integer
    Public dblTailAngle As Double, dblTailFurthest As Double
    Public dblTailAngleRet As Double, dblTailFurthestRet As Double, dblTailxRet As Double
    Public dblHeadAngle As Double, dblHeadFurthest As Double
    ''' <summary>
    ''' These are upper bounds, not counts, because VB arrays run from 0 to the bound. MAXCANTIDX =
    ''' 3 gives four cant slots, and MAXLKDIDX = 1 and MAXGRADIDX = 1 give two slots each.
    ''' </summary>
    Public Const MAXLKDIDX = 1
    Public Const MAXCANTIDX = 3
    Public Const MAXGRADIDX = 1
    ''' <summary>
    ''' TippingCRl1W therefore has 2 × 4 × 2 × (MAXSLEWIDX + 1) elements, and TippingCRd has 2 ×
    ''' (MAXSLEWIDX + 1). An index outside 0 to the bound on any dimension throws
    ''' IndexOutOfRangeException; it is not clamped.
    ''' </summary>
    Public TippingCRl1W(MAXLKDIDX, MAXCANTIDX, MAXGRADIDX, MAXSLEWIDX) As TippingCS, TippingCRd(MAXLKDIDX, MAXSLEWIDX) As TippingCS
    ''' <summary>
    ''' TippingCRl2W has no locked/unlocked dimension, so it holds 4 × 2 × (MAXSLEWIDX + 1) entries.
    ''' </summary>
    Public TippingCRl2W(MAXCANTIDX, MAXGRADIDX, MAXSLEWIDX) As TippingCS
    Public LoTippingC1W As TippingCS, HiTippingC1W As TippingCS
    Public LoTippingC2W As TippingCS, HiTippingC2W As TippingCS
    ''' <summary>
    ''' WkRw is a single TippingCS value. TippingSTAB has one element per slew index from 0 to
    ''' MAXSLEWIDX.
    ''' </summary>
    Public WkRw As TippingCS, TippingSTAB(MAXSLEWIDX) As TippingCS
    Public dwTFileWrite As Integer, dwTFileCalc As Integer
    Public dwLineNo As Integer, dwFoundNo As Integer
    Public dwTipEntryCount As Integer
    ''' <summary>
    ''' BackingCRl (rank 3), BackingCRd (rank 2) and similar declarations give only the number of
    ''' dimensions. They stay Nothing until a ReDim sets the sizes, and a ReDim without Preserve
    ''' discards earlier contents.
    ''' </summary>
    Public BackingCRl(,,) As BackingCS, BackingCRd(,) As BackingCS, BRw As BackingCS
    Public dwKswitch As Integer
    Public dwAerror As Integer, dwASerror As Integer, dwLerror As Integer
    Public dwExtError As Integer
    Public dstime As String, dsdate As String, dsError As String, dsErrorSet As String
    Public dwError As Integer, dwVisible As Integer, dwtog As Integer
    Public dwLostCuts As Integer
    Public dwErrorCuts As Integer, dwErrorCutsWarn As Integer, dwCutCount As Integer
    Public dwLostCutsWarn As Integer, dwAltData As Integer, dwOldAltData As Integer
    Public dwErrorPress As Integer
    ''' <summary>
    ''' A public module member named x is visible everywhere without qualification. Any routine that
    ''' uses x without declaring its own local x therefore reads and writes this single shared
    ''' Integer.
    ''' </summary>
    Public x As Integer, dwmin As Integer, dwhr As Integer, dwday As Integer
    Public dwmonth As Integer, dwyear As Integer

    Public Upcount As Integer
    Public dwEmulation As Integer, dwSimulation As Integer, dwBoard As Integer
    Public dwKaroBuild As Integer, dwGo As Integer, dwNoHardware As Integer, dwLormetraBuild As Integer
    Public dwXp As Integer, dwChartPlan As Integer, dwNoJoys As Integer
    Public strDir As String, strExeDir As String
    Public dblHighest As Double, dblHighestCurr As Double
    Public dblLeftest As Double, dblRightest As Double
    Public dblLefter As Double, dblRighter As Double
    Public dblLeftHit As Double, dblLeftHitCurr As Double
    Public dblRightHit As Double, dblRightHitCurr As Double
    Public dwLeftHitNose As Integer, dwRightHitNose As Integer
    Public dwBeyond As Integer, dwPopUp As Integer, dsPopUp As String
    Public dwBuzzOn As Integer, dwDutyPerCent As Integer
    Public dblFurthest As Double, dblRadiusEnd As Double, dblHgtEnd As Double
    Public LogStr As String
    Public dwLevel As Integer, dwLevel1 As Integer
    Public dblTemp As Double, strTemp As String, dwTemp As Integer
    Public Carry As Boolean
    Public dwAltDipFit As Integer, dwAltDipFitSave As Integer, dwCraneDipFit As Integer
    Public WiFiCount As Integer
    ''' <summary>
    ''' These are distinct codes, not bits: FIXJIB = 3 has two bits set and TELESTUBA1 = 7 has
    ''' three. They are compared with = against a single option value rather than tested with And.
    ''' </summary>
    Public Const ALTDIPNONE As Integer = 0
    Public Const ALTDIP As Integer = 1
    Public Const FIXJIB As Integer = 3
    Public Const TELEJIBREEL As Integer = 4
    Public Const TELEJIBSW As Integer = 5
    Public Const TELESTUBPLC As Integer = 6
    Public Const TELESTUBA1 As Integer = 7

    ''' <summary>
    ''' ALPAVAIL, QHFIT, TJLPAVAIL and LIMITSAVAIL are separate bits (1, 2, 4, 8) that can share one
    ''' word. BPON to TJLPON are instead consecutive indexes 0 to 3 and are not combined with Or;
    ''' for example, Or-ing in BPON, which is 0, changes nothing.
    ''' </summary>
    Public Const ALPAVAIL As Integer = 1
    Public Const QHFIT As Integer = 2
    Public Const TJLPAVAIL As Integer = 4
    Public Const BPON As Integer = 0
    Public Const ALPON As Integer = 1
    Public Const QHON As Integer = 2
    Public Const TJLPON As Integer = 3
    Public Const LIMITSAVAIL As Integer = 8

    Public dblRadiusRcd As Double, dblHeightRcd As Double, dblSlewRcd As Double
    Public dblRadiusMis As Double, dblHeightMis As Double, dblSlewMis As Double
    Public dwNoCommsT As Integer, dwTandMis As Integer, dwTandemBadCS As Integer
    Public dwSafeMis As Integer, dwSafetyWallsOn As Integer, dwRadMis As Integer
    Public dwHgtMis As Integer, dwSlwMis As Integer, dwPreMis As Integer
    Public dwForMis As Integer, dwDipMis As Integer, dwBrdMis As Integer
    Public dwBrdLst As Integer, dwOldTandHydLim As Integer
    Public dwOffsetMis As Integer, dblCantMis As Double, dblGradMis As Double
    Public dwCantMis As Integer, dwGradMis As Integer
    Public dwCountMis As Integer, dwCountFlt As Integer, dwCountRcd As Integer
    Public dblMlRcd As Double, dblRatedRcd As Double
    Public dwNoCommsZ As Integer, dwLostZ As Integer, dwBadZ As Integer
    Public dwStatusRcd As Integer, dwPanelCount As Integer, dwZNo As Integer
    Public blPaired As Boolean, dwTandemFlash As Integer
    Public dwSafeWarn As Integer, dwALOtick As Integer
    Public dsALOLE As String, dwNoCommsS As Integer, dbSafeFlags As Byte
    ''' <summary>
    ''' Four single-bit Byte constants declared on one line. Their combination 1 + 2 + 4 + 8 = 15
    ''' fits in a Byte, and each is tested with And.
    ''' </summary>
    Public Const CHGFLAG As Byte = 1, SLWRE As Byte = 2, CTLARE As Byte = 4, BRDTST As Byte = 8
    Public dbSafeCVers As Byte, dblSlewS As Double, dblRawSlewS As Double
    Public dwSlewCntS As Integer, dblPreBoom1S As Double, dblPreBoom2S As Double
    Public dblForeBoom1S As Double, dblForeBoom2S As Double, dblDipper1S As Double
    Public dblDipper2S As Double, dblAltDipper1S As Double, dblAltDipper2S As Double
    Public dblRawPreBoomS As Double, dblRawForeBoomS As Double
    Public dblRawDipperS As Double, dblRawAltDipperS As Double
    Public dblPreBoomAS As Double, dblForeBoomAS As Double
    Public dblDipperAS As Double, dblAltDipperAS As Double
    Public dblFPreBoomAS As Double, dblFForeBoomAS As Double
    Public dblFDipperAS As Double, dblFAltDipperAS As Double
    Public dwFullRawDual As Integer, dwRetRawDual As Integer
    Public dblPressBarDual As Double, dblFullBarDual As Double, dblRetBarDual As Double
    Public dblFullMis As Double, dblRetMis As Double
    Public dblPreMis As Double, dblForeMis As Double
    Public dblDipperMis As Double, dblOffsetMis As Double
    Public dwStopped As Integer
    ''' <summary>
    ''' All three arrays have no bounds and are Nothing until assigned, so reading an element first
    ''' throws NullReferenceException.
    ''' </summary>
    Public XTick() As String, BTick() As String, DayNight() As String
    Public dwLerrorS As Integer, dblMfrl As Double, dblCalcGradmm As Double
    Public dwCalcTurretSave As Integer
    Public dwCalcTandSave As Integer, strCalcSlew As String
    Public dblStubBack As Double, dblStubOff As Double, dblStubCogZ As Double
    Public dwCWtRaw As Integer, dblCWtPos As Double, dwOldCWtPos As Integer, dwCWtBits As Integer
    Public dwCwtIn As Integer, dwCwtWarn As Integer
    Public dwCWtRaw2 As Integer, dblCWtPos2 As Double, dwCWtMis As Integer, dblCWtMis As Double
    Public dwExtnErr As Integer, dwExtnRaw As Integer
    Public dwSwivelErr As Integer
    Public dblJibCog As Double, dblJibHook As Double, dblBoomLimit As Double, dwBoomLtd As Integer
    Public dblDefln As Double, dblDeflnOut As Double, dblDeflnUp As Double, dblDeflnK As Double
    Public dblSlewMRA As Double, dblSlewMRADiff As Double, dwComboCuts As Integer
    Public dblSlopeA2 As Double, CVals() As Double, RedMess As String
    ''' <summary>
    ''' UInt16 holds 0 to 65535. Unless integer overflow checks are turned off, an assignment into
    ''' usCSum above 65535 throws OverflowException, so a running sum has to be done in a wider type
    ''' and masked with And &amp;HFFFF before it is stored.
    ''' </summary>
    Public usCSum As UInt16, dwVal As Integer, dwForeign As Integer, dwTold As Integer, dwTnew As Integer
    Public dwTdiff As Integer, dwTCount As Integer
    Public emutest As Integer, emutest1 As Integer
    ''' <summary>
    ''' As New creates the Msg form once, when Module2's shared fields are initialised. frmForm1 and
    ''' frmEmulator stay Nothing until code assigns them.
    ''' </summary>
    Public frmMsg As New Msg
    Public frmForm1 As Form1
    Public frmEmulator As emulator
    Public dwheightlim As Integer, dwslewlim As Integer, dwInnerLim As Integer, dwmute_alarm As Integer
    Public dwDutyPerCentRlUlkd As Integer, dwNoRailInd As Integer, dwPFilterCnt As Integer
    Public dwSlewLimCW As Integer, dwSlewLimCCW As Integer, dwWallZLeft As Integer
    Public dwInnerMin As Integer, dwHeightMax As Integer
    Public dwAmberPerCent As Integer, dwRedPerCent As Integer, dwAFilterCnt As Integer
    Public dwNoSlewCheck As Integer, dwWallonLeft As Integer, dwDutyPerCentRd As Integer
    Public dblRadMisLim As Double, dblHgtMisLim As Double, dblSlewMisLim As Double
    Public dwTrailer As Integer, dwDutyPerCentLUL As Integer
    Public dwDutyPerCentRlLkd1W As Integer, dwDutyPerCentRlLkd2W As Integer
    Public dwDutyPerCentHyd As Integer, dblInputMaxLd As Double, dwDigBand As Integer
    Public dwCantGradInter As Integer, dwLOHEnabled As Integer
    Public dblGaugeWidth As Double, dblGaugeHeight As Double, dblGaugeRadius As Double
    Public dwWallZRight As Integer, dwWallonRight As Integer
    Public dwPreStopHeightEn As Integer
    Public dblHeightStopLead As Double, dblSlewStopLead As Double, dblPreHoldOff As Double
    Public dwHeightFilterCnt As Integer
    Public dwSlewV1FilterCnt As Integer, dwSlewV2FilterCnt As Integer, dwSafetyEn As Integer
    Public dwRadMethod As Integer, dwPreStopSlewEn As Integer, dwTandLift As Integer
    Public dwCGFilterCnt As Integer, dwHeightSlow As Integer, dwWallSlow As Integer
    Public dwSlewSlow As Integer, dwHeightDefMax As Integer, dwCalcBStabEn As Integer
    Public dwBStabDutyPerCent As Integer, dwHeightMar As Integer, dwWallMarNose As Integer
    Public dwSlewMar As Integer, dwPreSlowEn As Integer, dwWallAngleEn As Integer
    Public dwSafetyAngles As Integer, dblAngleMisLim As Double
    Public dwAutoCWt As Integer, dwCWtOutLt As Integer, dwCWtInLt As Integer, dwCWtInUSLt As Integer
    Public dblCWtMisLim As Double, dwDefHgtEn As Integer, dwSafetyLimits As Integer
    Public dwTraceEn As Integer, dwDriverIdEn As Integer

    Public dblMaxSpd As Double, dblTravSpd As Double, dwSpeedKph As Integer
    Public dwDriveRdAxLkdEn As Integer, dwStabEntry As Integer, dwStabExit As Integer
    Public dblStopSpd As Double, xdwSuperDuty As Integer
    Public Const superOverloadDuty As Integer = 105
    Public isSuperOverloaded As Boolean

    Public dwNightMode As Integer, dwNightBright As Integer, dwDayBright As Integer
    Public dwRatedMaxOn As Integer, dblRatedMax As Double, dw500KgOn As Integer
    Public dwDutyLoRlUlkd As Integer, dwDutyLoRlLkd1W As Integer, dwDutyLoRlLkd2W As Integer

    Public dwDualHydLimOn As Integer, dwDualReducerOn As Integer
    Public dwSFilterCnt As Integer, dwKSwitchAlarm As Integer, dwHookConfig As Integer
    Public dwHookOn As Integer, dblExtendedMax As Double, dwCabProtEn As Integer
    Public dwCabRadius As Integer, dwDutyPerCentStab As Integer, dwExactTails As Integer
    Public dwAutoLockSlew As Integer, dblCGMisLim As Double, dwBothSlow As Integer
    Public dwRepeatsFlt As Integer, dwCountDown As Integer, dblSlewRelHold As Double
    Public dwDigBtnDisOpt As Integer, dblRetractedMax As Double, dwExtendedMaxOn As Integer
    Public dwRetractedMaxOn As Integer, dblALPRatedMax As Double, dwALPRatedMaxOn As Integer
    Public dblQHRatedMax As Double, dwQHRatedMaxOn As Integer, dwLangOpt As Integer
    Public dwLocOpt As Integer, dwWallMarSide As Integer
    Public dwLohDutyChangeRatedMaxOn As Integer, dblLohDutyChangeRatedMax As Double
    Public dwAutoBrightnessOn As Integer, dwSystemErrorsOn As Integer
    Public blnSafetyRelayFeedbackEn As Boolean
    Public dwOverideTimeSecs As Integer
    Public dwOverrideIntervalSecs As Integer
    ''' <summary>
    ''' unlocked = 0 and locked = 1 serve as both an array bound and as indexes. Declaring with
    ''' (locked) gives two slots, so AngleBackStabilities(unlocked) and AngleBackStabilities(locked)
    ''' address the two cases.
    ''' </summary>
    Public Const unlocked As Integer = 0, locked As Integer = 1
    Public AngleBackStabilities(locked) As AngleBackStability
    Public ExtensionBackStabilities(locked) As ExtensionBackStability
    Public dblM150Left As Double, dblM150Right As Double
    Public dblM50Left As Double, dblM50Right As Double
    Public dbl0Left As Double, dbl0Right As Double
    Public dblP50Left As Double, dblP50Right As Double
    Public dblP150Left As Double, dblP150Right As Double
    Public dblSlewTol As Double, dblOffsetTol As Double
    Public dwWelderAxlesLocked As Integer
    Public dblErrCap As Double, dblMj As Double, dblJibXStep As Double
    Public dblJibYStep As Double, dblDeflnLoaded As Double, dblDeflnUnloaded As Double
    Public dblDeflnLoad As Double, dblDeflnWt As Double, dwDeflnPwr As Integer
    Public dblDeflnExtn As Double, dblTipRadius As Double, dblJibYCog As Double
    ''' <summary>
    ''' This field is a Double whatever its prefix, so fractional duty values are kept and no
    ''' rounding happens on assignment.
    ''' </summary>
    Public dwDutyPerCentBoom As Double
    Public dblShorterExtn As Double, dblShorterRatedMax As Double, dblErrLimit As Double
    Public dwStructCuts As Integer, dblCapMargin As Double
    Public dwEnableArmCOGProtection As Integer
    Public dwCutFastCOGX As Integer, dwCutBoomUpCOGX As Integer
    Public dwSingleDualWinchOption As Integer
    Public dblTeleBoomLeadSecs As Double
    ''' <summary>
    ''' These angle fields, and dblPerpSlewExclusion below, are Integer. With Option Strict Off, a
    ''' Double assigned to them is silently rounded to the nearest whole number, with ties going to
    ''' even: 12.5 becomes 12 and 13.5 becomes 14.
    ''' </summary>
    Public dwWelvetixLimitingRulesEnable As Integer, dblArmLoadCoGExclusionAngle As Integer
    Public dblOuterBoomExclusionAngle As Integer
    Public dblRamCylinderOverPressurePercentage As Double
    Public dblPerpSlewExclusion As Integer
    ''' <summary>
    ''' JIBMAXIDX = 15 is an upper bound, so each of the four jib arrays on the next line has
    ''' sixteen Doubles at indexes 0 to 15.
    ''' </summary>
    Public Const JIBMAXIDX = 15
    Public dblCraneCog(JIBMAXIDX) As Double, dblCraneHook(JIBMAXIDX) As Double, dblCraneLimit(JIBMAXIDX) As Double, dblCraneBend(JIBMAXIDX) As Double
    Public blnFullCircleForTracksOutEnabled As Boolean
    Public dwInvPre1 As Integer, dwInvPre2 As Integer, dwSwapPre As Integer
    Public dwInvFore1 As Integer, dwInvFore2 As Integer, dwSwapFore As Integer
    Public dwInvDipper1 As Integer, dwInvDipper2 As Integer
    Public dwInvAltDipper1 As Integer, dwInvAltDipper2 As Integer
    Public dwSwapDipper As Integer, dwSwapAltDipper As Integer
    Public dwInvCant As Integer, dwInvGrad As Integer, dwSwapCantGrad As Integer
    Public dwInvSlew As Integer, dwSlewPerRev As Integer, dblFullGain As Double, dblFullOff As Double
    Public dwOffLfl As Integer, dwOffLfr As Integer, dwOffLrl As Integer, dwOffLrr As Integer
    Public dblGainLfl As Double, dblGainLfr As Double, dblGainLrl As Double, dblGainLrr As Double
    Public dblCalPreBoom As Double, dblCalForeBoom As Double, dblCalDipper As Double
    Public dblCalAltDipper As Double, dblCalCantAngle As Double, dblCalGradAngle As Double, dblCalSlew As Double
    Public dblRetGain As Double, dblRetOff As Double
    Public dwInvRstSlew As Integer
    ''' <summary>
    ''' The input configuration and masks are Private, so only Module2's own partial declarations
    ''' can read them. The matching output configuration and masks on the following lines are
    ''' Public.
    ''' </summary>
    Private dwIpConfig As Integer, dwXORPInputs As Integer
    Private dwIP1Mask As Integer, dwIP2Mask As Integer, dwIP3Mask As Integer, dwIP4Mask As Integer, dwIP5Mask As Integer
    Public dwOpConfig As Integer, dwXORPOutputs As Integer
    Public dwOP1Mask As Integer, dwOP2Mask As Integer, dwOP3Mask As Integer, dwOP4Mask As Integer, dwOP5Mask As Integer, dwOP6Mask As Integer
    Public dwInvPre1S As Integer, dwInvPre2S As Integer, dwSwapPreS As Integer
    Public dwInvFore1S As Integer, dwInvFore2S As Integer, dwSwapForeS As Integer
    Public dwInvDipper1S As Integer, dwInvDipper2S As Integer
    Public dwInvAltDipper1S As Integer, dwInvAltDipper2S As Integer
    Public dwSwapDipperS As Integer, dwSwapAltDipperS As Integer
    Public dwInvSlewS As Integer, dwSlewPerRevS As Integer
    Public dblCalPreBoomS As Double, dblCalForeBoomS As Double, dblCalDipperS As Double
    Public dblCalAltDipperS As Double, dblCalSlewS As Double
    Public dwEncoderBoom As Integer, dwInvRstSlewS As Integer, dwCwtOpt As Integer
    Public dblCWtGain As Double, dblCWtOff As Double, dblExtnGain As Double, dblExtnOff As Double
    Public dwAltDipOpt As Integer, dblCWtGain2 As Double, dblCWtOff2 As Double
    Public dwAxleLockInv As Integer, dwIss6UndIInv As Integer, dwRelaysInv As Integer
    Public dwIss6UndOInv As Integer, dblCalSpd As Double, dwRdRlIpConfig As Integer
    Public dwRevIpConfig As Integer
    ''' <summary>
    ''' These fields are typed by enums. Each starts at the underlying value 0, and with Option
    ''' Strict Off an Integer can be stored in them without a cast.
    ''' </summary>
    Public eStabilisers As eStabiliserOption
    Public dwTracksInMismatch As Boolean
    Public dwGauge As enumGauges

    Public dwMod1OpInv As Integer, dwMod5IpInv As Integer, dwMod5OpInv As Integer
    Public dwMod2OpInv As Integer, dblFullGainDual As Double, dblFullOffDual As Double
    Public dblRetGainDual As Double, dblRetOffDual As Double, dw20mAPress As Integer
    Public dwMod2Fit As Integer, dwTravelIP58 As Integer
    Public dwTelejibSw As Integer
    Public dblOffsetGain As Double, dwOffsetZero As Integer, dblOffsetGainS As Double
    Public dwOffsetZeroS As Integer, dwMod6Fit As Integer, dwMod6OpInv As Integer
    Public dwRoadLocked As Integer, XXdwUnlockFbEn As Integer
    Public dwAutoLkOpt As Integer, dwDualCG As Integer
    Public dwInvCantS As Integer, dwInvGradS As Integer, dwSwapCantGradS As Integer
    Public dblCalCantAngleS As Double, dblCalGradAngleS As Double, dwMod9IpInv As Integer
    Public dwIP99Opt As Integer, dwMod13Fit As Integer
    Public dwMod1OpUsed As Integer
    Public dwAdvanced As Integer
    Public dwMod3Fit As Integer, dwMod3OpInv As Integer, dwMod3OpUsed As Integer
    Public dwWiFiFit As Integer, dwMod2OpUsed As Integer, dwModMCUFit As Integer
    Public dwMod9OpInv As Integer, dwDippReel As Integer, dwAttOpt As Integer
    Public dblAttGain As Double, dblAttOff As Double
    Public dwSlewLimExtnALO As Integer
    Public dwHeightSG As Integer, dblCalPos As Double, dblExtnMin As Double, dblExtnMax As Double
    'Safety Enables (booleans - True or False)
    Public blnEnableSelfLevelLock As Boolean
    ''' <summary>
    ''' Booleans start as False, so every one of these options reads as off until a loaded value
    ''' sets it.
    ''' </summary>
    Public blnEnableMinDipAngleLimitsMaxCap As Boolean
    Public blnIncorrectTippingTracksData As Boolean
    Public blnIgnoreRoadDutyBackStability As Boolean
    Public blnDisableGradientWarning As Boolean
    Public blnEnableProxSwitchDetectDipperMinAngle As Boolean
    Public blnEnableDipperMinAngleProxSwitchLimitsMaxCap As Boolean
    Public blnOBLAZAOptionsEnabled As Boolean
    Public blnCutTravel As Boolean
    Public dwCutTravel1 As Integer
    Public dwCutTravel2 As Integer
    Public dwCutTravel3 As Integer
    Public dwCutTravel4 As Integer

    ''' <summary>
    ''' These Strings are Nothing until assigned, so calling a method such as Trim or Length on one
    ''' first throws NullReferenceException; string concatenation with &amp; treats Nothing as
    ''' empty.
    ''' </summary>
    Public strFormatVersion As String
    Public strMake As String
    Public strModel As String
    Public strSerNo As String


    ''' <summary>
    ''' The geometry masses, lengths and offsets here are plain Doubles with no unit in their type,
    ''' so a value loaded into them must already be in the unit that the formulas reading them
    ''' expect.
    ''' </summary>
    Public dblSb As Double, dblFb As Double, dblDb As Double, dblAltDb As Double
    Public dblXs As Double, dblYs As Double, dblZs As Double
    Public dblPulleyX As Double, dblPulleyY As Double, dblPulleyRadius As Double
    Public dblSf As Double, dblSg As Double, dblFf As Double, dblFg As Double, dblDf As Double, dblDg As Double, dblAltDf As Double, dblAltDg As Double
    Public dblUSb As Double
    Public dblGrl As Double, dblWFb As Double, dblGrd As Double, dblAltWFb As Double, dblAltGrd As Double
    Public dblGpl As Double, dblQDb As Double, dblJDb As Double, dblVFb As Double, dblGfr As Double, dblKDb As Double
    Public dblGrb As Double, dblGil As Double
    Public dblXcw As Double, dblXe As Double, dblXb As Double, dblXfw As Double, dblXwb As Double, dblZwb As Double
    Public dblYcw As Double, dblYe As Double, dblYb As Double
    Public dblMcw As Double, dblMe As Double, dblMb As Double
    Public dblMs As Double, dblMf As Double, dblMd As Double, dblAltMd As Double, dblMl As Double
    Public dblMps As Double, dblMpd As Double, dblAltMpd As Double, dblMrl As Double, dblMrd As Double, dblAltMrd As Double
    Public dblMil As Double, dblMpl As Double, dblMbuc As Double, dblMpf As Double, dblMpb As Double, dblMrf As Double, dblMrb As Double
    '7000
    Public dblHrlt As Double, dblHSb As Double, dblXrlb As Double, dblYrlb As Double, dblr As Double, dblrt As Double
    '7000t
    Public dblHrltt As Double, dblHSbt As Double, dblXrlbt As Double, dblYrlbt As Double
    Public dblZwbRlLkd As Double
    Public dblMec As Double, dblXec As Double, dblYec As Double, dblMsc As Double
    Public dblSfc As Double, dblSgc As Double, dblMfc As Double, dblFfc As Double, dblFgc As Double
    Public dblMdc As Double, dblAltMdc As Double
    Public dblDfc As Double, dblDgc As Double, dblAltDfc As Double, dblAltDgc As Double
    Public dblMjc As Double, dblJfc As Double, dblJgc As Double, dblMpe As Double, dblAltMpe As Double, dblMip As Double
    Public dblMbc As Double
    Public dblMac As Double
    Public dblHook As Double, dblXfwRlLkd As Double, dblXrwRlLkd As Double, dblXrw As Double
    Public dwSmin4Lkd As Integer, dwSmin4LkdRl As Integer, dwSmin4Unlkd As Integer, dwSmin4UnlkdRl As Integer, dwScorn4Unlkd As Integer, dwScorn4UnlkdRl As Integer
    Public dblHydLim As Double
    Public dblLimEfficiency As Double
    Public dwRetPressEn As Integer
    Public dblStubMin As Double, dblStubMax As Double
    Public dblForeMin As Double, dblForeMax As Double
    Public dblDipperMin As Double, dblDipperMax As Double
    Public dblAltDipperMin As Double, dblAltDipperMax As Double
    Public dblYsStab As Double
    Public dblCabHeight As Double, dblXBend As Double, dblYBend As Double

    Public dwSlewHardware As Integer, dwSlewSG As Integer, dwSlewPress As Integer
    Public dwPLC As Integer
    Public ePLCRCIAxleLocks As eAxleLockOption
    Public dwBoxUnit As Integer
    Public dwTurretSensor As Integer, dwRamConfig As Integer

    Public dblScissX As Double, dblScissY As Double
    Public dblTopL As Double, dblTopM As Double, dblTopX As Double, dblTopY As Double
    Public dblBackL As Double, dblBackM As Double, dblBackX As Double, dblBackY As Double
    Public dblYsLoRl As Double, dblAlpX As Double, dblAlpY As Double
    Public dblQhDb As Double, dblQhMd As Double, dblQhDf As Double, dblQhDg As Double
    Public dblTelejibExtL As Double, dblHeadx As Double, dblHeadz As Double
    Public dblArmHead As Double, dblOffsetL As Double, dblTailMax As Double, dblAltStep As Double
    Public dblXcwExt As Double, dblZwbOut As Double, dblRailWhC As Double
    Public dblSpdGear As Double, dwSpdTeeth As Integer, dblTailMaxRet As Double
    Public dblAttHydLim As Double
    ''' <summary>
    ''' The array is sized by the value of eExtensionToCanSensors.DipperMain, giving one slot for
    ''' each index from 0 to that value. Enum members added after DipperMain do not grow the array.
    ''' </summary>
    Public ExtensionToCanSensors(eExtensionToCanSensors.DipperMain) As PLDExtensionToCanSensor
    ''' <summary>
    ''' These are declared without New, so each holds only its type's default until assigned.
    ''' </summary>
    Public CraneBoomLimits As BoomLimits
    Public RamCompensations As RamCompensation
    Public RamCylinderForceLimits As RamCylinderForceLimit
    Public dblRamCylinderForceLimit As Double 'this pressure is relative to the cylinder size in force units (kgs)
    Public dblMassArmLoad As Double 'the load (in kgs) to be carried placed at the crane cog (the far end of the main jib) to determine if the crane can lift the load
    Public dblArmLdCoGX As Double
    Public dblArmLdCoGY As Double
    Public dblArmLdCoGAngle As Double

    Public dblTeleBoomVelocity As Double 'millimeters/second
    Public dblPreemptiveTeleBoomAngle As Double

    Public dwLimitingCuts As Integer

    Public dblCapMaxCyl As Double

    ''' <summary>
    ''' These are four distinct single bits, so any mix of them can be held in one Integer and each
    ''' one is tested with And.
    ''' </summary>
    Public Const BOOMLIMIT As Integer = 1 '0000 0000 0000 0001
    Public Const WINCHOVERLOAD As Integer = 2 '0000 0000 0000 0010
    Public Const CYLINDEROVERPRESSURE As Integer = 4 '0000 0000 0000 0100
    Public Const CYLINDEROVER110PRESSURE As Integer = 8 '0000 0000 0000 1000
    ''' <summary>
    ''' In VB.NET a single As clause at the end of a declaration types every name before it. Every
    ''' name on these lines is therefore an Integer, each paired with an Fl or F1 partner.
    ''' </summary>
    Public dwCSumData, dwCSumDataFl, dwCSumSettings, dwCSumSettingsFl As Integer
    Public dwCSumUser, dwCSumUserFl, dwCSumSpecial, dwCSumSpecialFl As Integer
    Public dwCSumTipping, dwCSumTippingFl, dwCSumTipping2, dwCSumTipping2Fl As Integer
    Public dwCSumTippalt, dwCSumTippaltFl, dwCSumTippalt2, dwCSumTippalt2Fl As Integer
    Public dwCSumLimiting, dwCSumLimitingFl As Integer
    Public dwCSumRamCompensation, dwCSumRamCompensationF1 As Integer
    Public dwCSumRamCylinderLimits, dwCSumRamCylinderLimitsF1 As Integer
    Public CheckingSafetySystem As Boolean

    ''' <summary>
    ''' This is a Win32-style import from CoreDll, the core library of Windows CE. It returns
    ''' nonzero on success and zero on failure. The three ByRef UInt64 arguments receive the byte
    ''' counts for the directory named in the first argument.
    ''' </summary>
    Public Declare Function GetDiskFreeSpaceEx Lib "CoreDll.dll" (ByVal lpDirectoryName As String, 'Input; LPCWSTR
                ByRef lpFreeBytesAvailable As UInt64, 'Output; PULARGE_INTEGER
                ByRef lpTotalNumberOfBytes As UInt64, 'Output; PULARGE_INTEGER
                ByRef lpTotalNumberOfFreeBytes As UInt64 'Output; PULARGE_INTEGER
                ) As Integer

    ''' <summary>
    ''' These constants are Private, so only Module2's own partial declarations can name them. They
    ''' are the flag values that SetSystemPowerState takes in StateFlags and Options; POWER_FORCE
    ''' goes in Options.
    ''' </summary>
    Private Const POWER_STATE_ON As Integer = &H10000
    Private Const POWER_STATE_OFF As Integer = &H20000
    Private Const POWER_STATE_SUSPEND As Integer = &H200000 '  Request a suspend
    Private Const POWER_FORCE As Integer = &H1000
    Private Const POWER_STATE_RESET As Integer = &H800000
    ''' <summary>
    ''' Unlike GetDiskFreeSpaceEx, this call returns zero (ERROR_SUCCESS) on success and an error
    ''' code otherwise. Passing Nothing as psState lets StateFlags alone select the state, for
    ''' example POWER_STATE_RESET together with POWER_FORCE in Options.
    ''' </summary>
    Declare Function SetSystemPowerState Lib "Coredll" (ByVal psState As String, _
                                                        ByVal StateFlags As Integer, _
                                                        ByVal Options As Integer) As Integer

End Module
