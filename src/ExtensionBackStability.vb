''' <summary>
''' Chooses a dipper angle limit and a cut state from extension, slew angle and cant, using four
''' limit tables that are each indexed by an extension zone. MaxDipperAngle and StabilityState both
''' start by sorting the filtered reading of ExtensionToCanSensors(0) into Retracted, Extension1 or
''' Extension2, with a hysteresis band. They then test whether the slew lies in a window or in its
''' mirror (360 minus slew), and pick Limit1 to Limit4 by the sign and size of the cant. Only
''' StabilityState stores the zone in eLastExtensionZone, so the hysteresis that MaxDipperAngle sees
''' depends on StabilityState having been read earlier.
''' </summary>
Public Class ExtensionBackStability

    Private dwUpCant As Int32
    Private dwDownCant As Int32
    Private dwExtensionTolerance As Int32

    Private dwSlewMinus As Int32
    Private dwSlewPlus As Int32
    Private dwExtension1 As Int32
    Private dwExtension2 As Int32

    ''' <summary>
    ''' Each limit array has three slots, indexed by the zone enum value: 0 is Retracted, 1 is
    ''' Extension1 and 2 is Extension2. Limit1 and Limit2 serve up-cant, for a cant magnitude above
    ''' UpCant and at or below it. Limit3 and Limit4 serve down-cant, for a magnitude below DownCant
    ''' and at or above it.
    ''' </summary>
    Private dblLimit1(2) As Double
    Private dblLimit2(2) As Double
    Private dblLimit3(2) As Double
    Private dblLimit4(2) As Double

    ''' <summary>
    ''' Holds the zone found on the last StabilityState read; it lets a zone persist down to its
    ''' threshold minus ExtensionTolerance.
    ''' </summary>
    Private eLastExtensionZone As eExtensionZone

    Private Enum eExtensionZone
        Retracted
        Extension1
        Extension2
    End Enum

    ''' <summary>
    ''' With these defaults the slew window is 70 to 110 exclusive, the zone thresholds are 5000 and
    ''' 10000 with a 100 band, and every limit is 90. So until the limits are changed,
    ''' MaxDipperAngle returns 90 inside either slew window.
    ''' </summary>
    Private Sub Initialise()
        dwUpCant = 2
        dwDownCant = 2
        dwExtensionTolerance = 100

        dwSlewMinus = 70
        dwSlewPlus = 110

        dwExtension1 = 5000
        dwExtension2 = 10000

        dblLimit1(0) = 90#
        dblLimit1(1) = 90#
        dblLimit1(2) = 90#

        dblLimit2(0) = 90#
        dblLimit2(1) = 90#
        dblLimit2(2) = 90#

        dblLimit3(0) = 90#
        dblLimit3(1) = 90#
        dblLimit3(2) = 90#

        dblLimit4(0) = 90#
        dblLimit4(1) = 90#
        dblLimit4(2) = 90#

        eLastExtensionZone = eExtensionZone.Retracted
    End Sub

    Public Sub New()
        Initialise()
    End Sub

    ReadOnly Property MaxDipperAngle() As Int32
        Get
            Dim dipperAngle As Double
            ' Outside both slew windows the result stays at dblStubMax.
            dipperAngle = dblStubMax
            Dim eExtensionZone As eExtensionZone
            eExtensionZone = eExtensionZone.Retracted
            Dim extension As Double
            extension = ExtensionToCanSensors(0).FilteredAndCalibratedValue()

            ' If the sensor reports errors the zone stays Retracted, so the index-0 limits apply.
            If Not ExtensionToCanSensors(0).hasErrors Then
                ' Extension2 is tested first. With the defaults, 10050 gives Extension2, and if
                ' the last zone was Extension2, readings down to 9900 keep it. A reading of 9850
                ' then falls to Extension1 because it exceeds 5000. A drop straight from
                ' Extension2 to 4950 gives Retracted, because the Extension1 band only applies
                ' when the last zone was Extension1.
                If (extension > dwExtension2) Then
                    eExtensionZone = eExtensionZone.Extension2
                ElseIf (eLastExtensionZone = eExtensionZone.Extension2 And _
                        extension >= dwExtension2 - dwExtensionTolerance) Then
                    eExtensionZone = eExtensionZone.Extension2
                ElseIf (extension > dwExtension1) Then
                    eExtensionZone = eExtensionZone.Extension1
                    ' Here we add a potential problem with the non-linear extension laser.  
                    ' The transition zone is set as a few meters below extension 2.  If you 
                    ' bounce between extension 1 to 2, then extension 1 will not kick in until 
                    ' significantly below extension 1, hence this next elseif bit...
                ElseIf (eLastExtensionZone = eExtensionZone.Extension1 And _
                        extension >= dwExtension1 - dwExtensionTolerance) Then
                    eExtensionZone = eExtensionZone.Extension1
                End If
            End If

            ' CInt rounds half to even, so with the defaults this window admits whole slew values
            ' 71 to 109; a slew of 70.5 rounds to 70 and is outside.
            If (CInt(dblSlewAngle) > dwSlewMinus And (CInt(dblSlewAngle) < dwSlewPlus)) Then
                ' A cant of exactly zero falls to the down-cant branch. Up-cant uses a strict >
                ' dwUpCant and down-cant uses >= dwDownCant, so with both at 2 a cant of +2 picks
                ' Limit2 and -2 picks Limit4, as StabilityState does.
                If (dblFCantAngle > 0) Then
                    If (System.Math.Abs(dblFCantAngle) > dwUpCant) Then
                        dipperAngle = dblLimit1(eExtensionZone)
                    Else
                        dipperAngle = dblLimit2(eExtensionZone)
                    End If
                Else
                    If (System.Math.Abs(dblFCantAngle) >= dwDownCant) Then
                        dipperAngle = dblLimit4(eExtensionZone)
                    Else
                        dipperAngle = dblLimit3(eExtensionZone)
                    End If
                End If
            End If

            Dim slewAngle As Int32
            ' The mirror window covers slew 251 to 289 and never overlaps the first one, so at
            ' most one branch changes the result. Here the cant sign is read the other way round:
            ' a positive cant selects the down-cant limits and a non-positive cant selects the
            ' up-cant ones.
            slewAngle = 360 - CInt(dblSlewAngle)

            If (slewAngle > dwSlewMinus And slewAngle < dwSlewPlus) Then
                If (dblFCantAngle > 0) Then
                    If (System.Math.Abs(dblFCantAngle) >= dwDownCant) Then
                        dipperAngle = dblLimit4(eExtensionZone)
                    Else
                        dipperAngle = dblLimit3(eExtensionZone)
                    End If
                Else
                    If (System.Math.Abs(dblFCantAngle) > dwUpCant) Then
                        dipperAngle = dblLimit1(eExtensionZone)
                    Else
                        dipperAngle = dblLimit2(eExtensionZone)
                    End If
                End If
            End If
            ' The Double limit is narrowed to Int32 on return with half-to-even rounding, so a
            ' limit of 90.5 would give 90.
            Return dipperAngle
        End Get
    End Property

    ''' <summary>
    ''' Stable is returned whenever neither window applies or the selected check returns False.
    ''' </summary>
    Enum eStablityState
        Stable
        CutRightSlew
        CutLeftSlew
    End Enum

    ''' <summary>
    ''' Unlike MaxDipperAngle, this getter has a side effect: it stores the zone it finds in
    ''' eLastExtensionZone, which feeds the hysteresis used by both properties.
    ''' </summary>
    ReadOnly Property StabilityState() As eStablityState
        Get
            Dim eZone As eExtensionZone

            eZone = eExtensionZone.Retracted
            Dim dblExtension As Double
            dblExtension = ExtensionToCanSensors(0).FilteredAndCalibratedValue()

            Dim upCantStable As Boolean
            Dim downCantStable As Boolean
            upCantStable = False
            downCantStable = False

            Dim dwStabalityState As eStablityState
            dwStabalityState = eStablityState.Stable

            If Not ExtensionToCanSensors(0).hasErrors Then
                If (dblExtension > dwExtension2) Then
                    eZone = eExtensionZone.Extension2
                ElseIf (eLastExtensionZone = eExtensionZone.Extension2 And _
                        dblExtension >= dwExtension2 - dwExtensionTolerance) Then
                    eZone = eExtensionZone.Extension2
                ElseIf (dblExtension > dwExtension1) Then
                    eZone = eExtensionZone.Extension1
                ElseIf (eLastExtensionZone = eExtensionZone.Extension1 And _
                        dblExtension >= dwExtension1 - dwExtensionTolerance) Then
                    eZone = eExtensionZone.Extension1
                End If
            End If

            ' The zone trace is written only when dwEmulation and dwNoHardware are both 1.
            If dwEmulation = 1 And dwNoHardware = 1 Then
                Console.WriteLine(String.Format("eExtensionZone = {0} ", eZone.ToString()))
            End If

            eLastExtensionZone = eZone

            If (CInt(dblSlewAngle) > dwSlewMinus And CInt(dblSlewAngle) < dwSlewPlus) Then
                If dblFCantAngle > 0 Then
                    ' upCantStable holds whichever check the cant sign selects; each check returns
                    ' True when dblFDipperA is strictly above the chosen limit.
                    upCantStable = IsUpCantStable(dblFDipperA, dwUpCant, dblLimit1(eZone), dblLimit2(eZone))
                Else
                    upCantStable = IsDownCantStable(dblFDipperA, dwDownCant, dblLimit3(eZone), dblLimit4(eZone))
                End If

                If upCantStable = True Then
                    ' With the defaults the midpoint is (110 - 70) / 2 + 70 = 90, so slew 71 to 89
                    ' gives CutRightSlew and 90 to 109 gives CutLeftSlew.
                    If CInt(dblSlewAngle) < ((dwSlewPlus - dwSlewMinus) / 2) + dwSlewMinus Then
                        dwStabalityState = eStablityState.CutRightSlew
                    Else
                        dwStabalityState = eStablityState.CutLeftSlew
                    End If
                End If
            End If

            Dim slewAngle As Int32
            slewAngle = 360 - CInt(dblSlewAngle)

            ' In the mirror window the cant roles swap, as in MaxDipperAngle, and the cut
            ' directions reverse: slewAngle below 90, which is slew above 270, gives CutLeftSlew.
            If slewAngle > dwSlewMinus And slewAngle < dwSlewPlus Then
                If (dblFCantAngle > 0) Then
                    downCantStable = IsDownCantStable(dblFDipperA, dwDownCant, dblLimit3(eZone), dblLimit4(eZone))
                Else
                    downCantStable = IsUpCantStable(dblFDipperA, dwUpCant, dblLimit1(eZone), dblLimit2(eZone))
                End If

                If downCantStable = True Then
                    If slewAngle < ((dwSlewPlus - dwSlewMinus) / 2) + dwSlewMinus Then
                        dwStabalityState = eStablityState.CutLeftSlew
                    Else
                        dwStabalityState = eStablityState.CutRightSlew
                    End If
                End If

            End If

            Return dwStabalityState
        End Get
    End Property

    '    ----------------------------------------------------------------------------------------------------------
    Private Function IsUpCantStable(ByVal StubChk As Double, ByVal cantAboveLim As Int32, ByVal stubUpCantAbove As Double, ByVal stubUpCantBelow As Double) As Boolean
        ' The cant is read straight from dblFCantAngle rather than passed in. For example, with
        ' cant 3, cantAboveLim 2 and stubUpCantAbove 90, a StubChk of exactly 90 returns False.
        Dim sDipperAngle As Boolean
        sDipperAngle = False
        If Math.Abs(dblFCantAngle) > cantAboveLim Then
            If StubChk > stubUpCantAbove Then sDipperAngle = True
        Else
            If StubChk > stubUpCantBelow Then sDipperAngle = True
        End If
        Return sDipperAngle
    End Function

    '    ----------------------------------------------------------------------------------------------------------
    Private Function IsDownCantStable(ByVal StubChk As Double, ByVal cantBelowLim As Int32, ByVal stubDnCantAbove As Double, ByVal stubDnCantBelow As Double) As Boolean
        ' A cant magnitude at or above cantBelowLim is compared with stubDnCantBelow, which
        ' callers pass as Limit4; a smaller cant is compared with stubDnCantAbove, which is
        ' Limit3. So a cant of -2 with the default 2 uses Limit4.
        Dim sDipperAngle As Boolean
        sDipperAngle = False
        If Math.Abs(dblFCantAngle) >= cantBelowLim Then '(2 degree tolerance) 
            If StubChk > stubDnCantBelow Then sDipperAngle = True
        Else
            If StubChk > stubDnCantAbove Then sDipperAngle = True
        End If
        Return sDipperAngle
    End Function

    ''' <summary>
    ''' These thresholds are stored as given with no checks, and they take effect on the next read
    ''' of MaxDipperAngle or StabilityState.
    ''' </summary>
    Public Property UpCant() As Int32
        Get
            UpCant = dwUpCant
        End Get
        Set(ByVal value As Int32)
            dwUpCant = value
        End Set
    End Property

    Public Property DownCant() As Int32
        Get
            DownCant = dwDownCant
        End Get
        Set(ByVal value As Int32)
            dwDownCant = value
        End Set
    End Property

    Public Property ExtensionTolerance() As Int32
        Get
            ExtensionTolerance = dwExtensionTolerance
        End Get
        Set(ByVal value As Int32)
            dwExtensionTolerance = value
        End Set
    End Property

    ''' <summary>
    ''' SlewMinus and SlewPlus also set the cut midpoint in StabilityState. Since / gives a Double
    ''' there, values 70 and 111 put the midpoint at 90.5.
    ''' </summary>
    Public Property SlewMinus() As Int32
        Get
            SlewMinus = dwSlewMinus
        End Get
        Set(ByVal value As Int32)
            dwSlewMinus = value
        End Set
    End Property

    Public Property SlewPlus() As Int32
        Get
            SlewPlus = dwSlewPlus
        End Get
        Set(ByVal value As Int32)
            dwSlewPlus = value
        End Set
    End Property

    ''' <summary>
    ''' Extension2 is tested before Extension1, so the Extension1 zone is reached only by readings
    ''' not already classed as Extension2.
    ''' </summary>
    Public Property Extension1() As Int32
        Get
            Extension1 = dwExtension1
        End Get
        Set(ByVal value As Int32)
            dwExtension1 = value
        End Set
    End Property

    Public Property Extension2() As Int32
        Get
            Extension2 = dwExtension2
        End Get
        Set(ByVal value As Int32)
            dwExtension2 = value
        End Set
    End Property

    Public Property Limit1Retracted() As Double
        Get
            Limit1Retracted = dblLimit1(0)
        End Get
        Set(ByVal value As Double)
            dblLimit1(0) = value
        End Set
    End Property

    Public Property Limit1Extension1() As Double
        Get
            Limit1Extension1 = dblLimit1(1)
        End Get
        Set(ByVal value As Double)
            dblLimit1(1) = value
        End Set
    End Property

    Public Property Limit1Extension2() As Double
        Get
            Limit1Extension2 = dblLimit1(2)
        End Get
        Set(ByVal value As Double)
            dblLimit1(2) = value
        End Set
    End Property

    Public Property Limit2Retracted() As Double
        Get
            Limit2Retracted = dblLimit2(0)
        End Get
        Set(ByVal value As Double)
            dblLimit2(0) = value
        End Set
    End Property

    Public Property Limit2Extension1() As Double
        Get
            Limit2Extension1 = dblLimit2(1)
        End Get
        Set(ByVal value As Double)
            dblLimit2(1) = value
        End Set
    End Property

    Public Property Limit2Extension2() As Double
        Get
            Limit2Extension2 = dblLimit2(2)
        End Get
        Set(ByVal value As Double)
            dblLimit2(2) = value
        End Set
    End Property

    Public Property Limit3Retracted() As Double
        Get
            Limit3Retracted = dblLimit3(0)
        End Get
        Set(ByVal value As Double)
            dblLimit3(0) = value
        End Set
    End Property

    Public Property Limit3Extension1() As Double
        Get
            Limit3Extension1 = dblLimit3(1)
        End Get
        Set(ByVal value As Double)
            dblLimit3(1) = value
        End Set
    End Property

    Public Property Limit3Extension2() As Double
        Get
            Limit3Extension2 = dblLimit3(2)
        End Get
        Set(ByVal value As Double)
            dblLimit3(2) = value
        End Set
    End Property

    Public Property Limit4Retracted() As Double
        Get
            Limit4Retracted = dblLimit4(0)
        End Get
        Set(ByVal value As Double)
            dblLimit4(0) = value
        End Set
    End Property

    Public Property Limit4Extension1() As Double
        Get
            Limit4Extension1 = dblLimit4(1)
        End Get
        Set(ByVal value As Double)
            dblLimit4(1) = value
        End Set
    End Property

    Public Property Limit4Extension2() As Double
        Get
            Limit4Extension2 = dblLimit4(2)
        End Get
        Set(ByVal value As Double)
            dblLimit4(2) = value
        End Set
    End Property

End Class
