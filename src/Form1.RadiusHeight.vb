' Converts a lift point, given as a radius and height in millimetres, into boom geometry. The
' geometry is a stub angle, a dipper angle and an extension length, written into shared fields and
' the first extension sensor before UpdatesHere recomputes the limits. DoRadHgt primes the state
' with SlewTrig, the target load and DoBackwards, then removes the stub's own reach from the point
' before passing the rest to DoRadHgtJib. The two solvers return 1 for a reachable point and 0
' otherwise, zeroing the rated capacity, boom limit and carry limit on failure. GetLoad skips the
' solving and sets the angles and extension directly.
Imports System.Math
Imports System.IO.Ports
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Solves a right triangle around the pulley: the dipper angle is the elevation of the
    ''' pulley-shifted point less an Asin correction for the jib step offset, and the extension is
    ''' the remaining adjacent side.
    ''' </summary>
    Private Function DoRadHgtJib(ByVal pradiusmm As Double, ByVal pheightmm As Double) As Integer
        Dim Dh As Double
        Dim Dd As Double
        Dim Xx As Double
        Dim Yy As Double
        Dim DipA As Double
        Dim LinkXX As Double
        Dim LinkYY As Double
        Dim LinkX1 As Double
        Dim LinkY1 As Double

        Dim DipperA As Double
        Dim DipperB As Double
        Dim DipperES As Double
        Dim PreDipperA As Double

        Dim ExtL As Double
        Dim ExtMinL As Double
        Dim ExtMaxL As Double
        Dim ExtMin As Double
        Dim ExtMax As Double

        Dim Radius As Double
        Dim Height As Double
        Dim SpotFail As Boolean


        ExtMinL = ExtensionToCanSensors(0).MinLength
        ExtMaxL = ExtensionToCanSensors(0).MaxLength
        ExtMin = dblExtnMin
        ExtMax = dblExtnMax

        Radius = pradiusmm - dblXs
        ' Road duty with stabilisers uses dblYsStab, road duty without them uses dblYs, and any
        ' other road duty value uses dblYsRl.
        If dwRoadDuty = 1 Then
            If dwStabDuty = 1 Then
                Height = pheightmm - dblYsStab
            Else
                Height = pheightmm - dblYs
            End If
        Else
            Height = pheightmm - dblYsRl
        End If
        Dh = Radius * Radius + Height * Height
        Dd = Sqrt(Dh)
        DipA = Atan2(Height, Radius) * 180 / PI
        ' Moving the radius back by the pulley radius measures LinkX1 and its elevation DipperA
        ' from the pulley rather than from the pivot.
        LinkXX = Radius - dblPulleyRadius
        LinkYY = LinkXX * LinkXX + Height * Height
        LinkX1 = Sqrt(LinkYY)
        LinkY1 = Atan2(Height, LinkXX)
        DipperA = LinkY1 * 180 / PI
        SpotFail = False
        Yy = dblJibYStep - dblPulleyY
        ' Asin needs Yy within ±LinkX1. For example, Yy 500 and LinkX1 1000 give 30°, DipperES
        ' 866, and ExtL 866 + dblPulleyX less the fixed jib step, as DoArm builds the boom. A
        ' point nearer the pulley than Yy gives NaN and cannot be reached.
        PreDipperA = Asin((Yy / LinkX1))
        If Double.IsNaN(PreDipperA) Then
            SpotFail = True
        End If
        DipperB = PreDipperA * 180 / PI
        DipperES = Cos(PreDipperA) * LinkX1
        ExtL = DipperES + dblPulleyX - dblJibXStep
        ' The configured limits pass through CInt, so fractional limits are rounded to a whole
        ' degree before comparison.
        If DipperA - DipperB < CInt(dblDipperMin) Then
            SpotFail = True
        End If
        If DipperA - DipperB > CInt(dblDipperMax) Then
            SpotFail = True
        End If
        If ExtL < ExtMinL Then
            SpotFail = True
        End If
        If ExtL > ExtMaxL Then
            SpotFail = True
        End If
        If SpotFail = True Then
            dblCarryLim = 0
            dblBoomLimit = 0
            dblRatedCap = 0
            DipA = 0
            Xx = dblExtnMin
            Return 0
        End If

        ' If you change any of this code you have to change the 849 ver too.
        strDipperm = Format(DipperA - DipperB, "0.0")
        ' Formatting to one decimal and parsing back keeps the filtered and target dipper angles
        ' equal to the displayed value.
        dblDipperA = CDbl(strDipperm)
        dblFDipperA = dblDipperA
        dblDipperTarg = dblFDipperA
        ' The stub angle is not solved here; it keeps whatever dblPreBoomA the caller set.
        dblFPreBoomA = dblPreBoomA
        dblPreBoomTarg = dblPreBoomA
        ExtensionToCanSensors(0).FilteredAndCalibratedValue = ExtL

        UpdatesHere()
        ' The result follows the carry limit recomputed by UpdatesHere, so a reachable point with
        ' no carrying capacity still returns 0.
        If dblCarryLim = 0 Then
            Return 0
        Else
            Return 1
        End If

    End Function
    ''' <summary>
    ''' Treats the boom as a single extending member: the stub angle is the point's elevation and
    ''' the extension is its straight distance, each checked against its own range.
    ''' </summary>
    Private Function DoRadHgtJib_849Ver(ByVal pradiusmm As Double, ByVal pheightmm As Double) As Integer
        Dim Dh As Double
        Dim Dd As Double
        Dim DipAngle As Double
        Dim Radius As Double
        Dim Height As Double


        Radius = pradiusmm - dblXs
        If dwRoadDuty = 1 Then
            If dwStabDuty = 1 Then
                Height = pheightmm - dblYsStab
            Else
                Height = pheightmm - dblYs
            End If
        Else
            Height = pheightmm - dblYsRl
        End If
        Dh = Radius * Radius + Height * Height
        Dd = Sqrt(Dh)
        DipAngle = Atan2(Height, Radius) * 180 / PI
        SpotFail = False
        If DipAngle < CInt(dblStubMin) Then
            SpotFail = True
        End If
        If DipAngle > CInt(dblStubBack) Then
            SpotFail = True
        End If
        If Dd < dblExtnMin Then
            SpotFail = True
        End If
        If Dd > dblExtnMax Then
            SpotFail = True
        End If

        ' On failure, angle 0 and extension dblExtnMin are still written into the state, but
        ' UpdatesHere is skipped.
        If SpotFail = True Then
            dblRatedCap = 0
            dblBoomLimit = 0
            dblCarryLim = 0
            DipAngle = 0
            Dd = dblExtnMin
        End If
        ' If you change any of this code you have to change the 2600 ver too.
        dblPreBoomA = Round(DipAngle, 1)
        dblFPreBoomA = dblPreBoomA
        dblPreBoomTarg = dblPreBoomA
        ExtensionToCanSensors(0).FilteredAndCalibratedValue = Dd

        If SpotFail = True Then
            Return 0
        Else
            UpdatesHere()
            Return 1
        End If

    End Function
    ''' <summary>
    ''' Primes the slew and load state, applies the given stub angle, dipper angle and extension,
    ''' and returns the carry limit that UpdatesHere computes for that pose.
    ''' </summary>
    Private Function GetLoad(ByVal StubAngle As Double, ByVal DipperAngle As Double, ByVal DipperExtension As Double) As Double

        SlewTrig()  ' first time
        dblMl = TargetLoad
        DoBackwards()
        dblPreBoomA = StubAngle
        dblFPreBoomA = dblPreBoomA
        dblPreBoomTarg = dblPreBoomA

        dblDipperA = DipperAngle
        dblFDipperA = dblDipperA
        dblDipperTarg = dblFDipperA
        ExtensionToCanSensors(0).FilteredAndCalibratedValue = DipperExtension
        UpdatesHere()
        Return dblCarryLim
    End Function

    Private Function DoRadHgt(ByVal SpotStubAngle As Double, ByVal SpotHeight As Double) As Integer
        Dim StubOffset As Double
        Dim StubHeight As Double
        SlewTrig()  ' first time
        dblMl = TargetLoad
        DoBackwards()
        ' Val yields 0 for non-numeric text, which would make the upper stub bound zero.
        dblStubBack = Val(StubStart)
        dblStubOff = 0

        If dblSb = 0 Then
            dblPreBoomA = 0
            ' The radius comes from the max lift radius box, converted from metres to millimetres,
            ' not from a parameter.
            Return DoRadHgtJib(Val(txtMaxLiftRadius.Text) * 1000, SpotHeight)

        Else
            ' For example, a 1000 mm stub at 30° gives an offset of 866 and a height of 500, so
            ' the jib solves for the radius less 866 and the height less 500.
            StubOffset = Cos(SpotStubAngle * (PI / 180)) * dblSb
            StubHeight = Sin(SpotStubAngle * (PI / 180)) * dblSb
            dblPreBoomA = SpotStubAngle
            Return DoRadHgtJib(Val(txtMaxLiftRadius.Text) * 1000 - StubOffset, SpotHeight - StubHeight)

        End If

    End Function
End Class
