' Works out a maximum stub angle and a stability state from a slew angle, a cant angle, a load and
' a height. The fields dblSlewAngle, dblFCantAngle, dblMl, dblHeight, dblStubMax and dblFPreBoomA
' are read but never set here. MaxStubAngle picks one of four stub limits when the slew falls
' inside one of two mirrored windows, 70–110 or 250–290 by default. StabilityState applies the
' same cant rules through IsUpCantStable and IsDownCantStable to decide whether dblFPreBoomA
' exceeds that limit, and if so, which slew side to cut. The public properties let callers change
' every threshold after construction.
Option Strict On
Option Explicit On
Imports System.Math

Public Class AngleBackStability

#Region "Local Declarations"
    'Define each limit
    Private dwUpCant, dwDownCant As Integer
    ''' <summary>
    ''' Number of units added to the stub limit, or taken from the check value, when dblMl is above
    ''' dblLoadLim.
    ''' </summary>
    Private dwStubMargin As Integer
    ''' <summary>
    ''' Exclusive bounds of the slew window, compared after CInt rounding; the mirrored window is
    ''' 360 minus these.
    ''' </summary>
    Private dwSlewMinus, dwSlewPlus As Integer
    ''' <summary>
    ''' dblExclusion is compared with dblHeight / 1000; dblLoadLim is the dblMl threshold for the
    ''' stub margin.
    ''' </summary>
    Private dblExclusion, dblLoadLim As Double
    ''' <summary>
    ''' Four stub limits: index 0 and 1 are for positive cant above and at or under dwUpCant; index
    ''' 2 and 3 are for non-positive cant under and at or above dwDownCant.
    ''' </summary>
    Private dblLimits As Double()
#End Region

#Region "Constructor and Initialise"
    Private Sub Initialise()
        'Assign values
        dwUpCant = 2
        dwDownCant = 2
        dwStubMargin = 10
        dwSlewMinus = 70
        dwSlewPlus = 110
        dblExclusion = 1
        dblLoadLim = 3000
        dblLimits(0) = 38
        dblLimits(1) = 60
        dblLimits(2) = 65
        dblLimits(3) = 90

    End Sub

    ''' <summary>
    ''' The array must be sized before Initialise runs, because Initialise writes its elements
    ''' directly and would fail on a Nothing array.
    ''' </summary>
    Public Sub New()
        ReDim dblLimits(4)
        Initialise()
    End Sub

#End Region

#Region "Function: MaxStubAngle"
    ''' <summary>
    ''' Outside both slew windows, or when dblHeight / 1000 is not above dblExclusion, this returns
    ''' dblStubMax rounded by CInt, with no load margin added.
    ''' </summary>
    Public ReadOnly Property MaxStubAngle As Integer
        Get
            Dim SubResult As Double
            Dim AddSlew As Integer

            'Uncut reach
            SubResult = dblStubMax

            'Check exclusion zone
            If dblHeight / 1000 > dblExclusion Then
                'Determine conditions for cuts (or non cuts)
                If CInt(dblSlewAngle) > dwSlewMinus And CInt(dblSlewAngle) < dwSlewPlus Then
                    ' A cant of exactly 0 takes the Else branch, so it uses the down-cant limits:
                    ' abs 0 < 2 gives dblLimits(2), which is 65.
                    If dblFCantAngle > 0 Then
                        'Left Reach
                        If System.Math.Abs(dblFCantAngle) > dwUpCant Then
                            ' Example: slew 80 and cant 3 give 3 > 2, so the result is 38; cant 2
                            ' is not above 2, so it gives 60.
                            SubResult = dblLimits(0)
                        Else
                            SubResult = dblLimits(1)
                        End If
                    Else
                        'Right Reach
                        If System.Math.Abs(dblFCantAngle) >= dwDownCant Then
                            SubResult = dblLimits(3)
                        Else
                            SubResult = dblLimits(2)
                        End If
                    End If
                End If

                ' Mirrored window: slew 280 gives 80, which is inside 70–110. If the two windows
                ' were set to overlap, this later block would overwrite the first result.
                AddSlew = 360 - CInt(dblSlewAngle)

                If AddSlew > dwSlewMinus And AddSlew < dwSlewPlus Then
                    'Opposite hand cant
                    If dblFCantAngle > 0 Then
                        'Right Reach
                        If System.Math.Abs(dblFCantAngle) >= dwDownCant Then
                            SubResult = dblLimits(3)
                        Else
                            SubResult = dblLimits(2)
                        End If
                    Else
                        If System.Math.Abs(dblFCantAngle) > dwUpCant Then
                            SubResult = dblLimits(0)
                        Else
                            SubResult = dblLimits(1)
                        End If
                    End If
                End If

                'Additional loading
                If dblMl > dblLoadLim Then
                    ' Example: limit 38 with dblMl 3500 gives 48, which is then rounded by CInt on
                    ' return.
                    SubResult += dwStubMargin
                End If
            End If

            'Return the stub reach
            Return CInt(SubResult)
        End Get
    End Property
#End Region

#Region "Function: StabilityState"
    Enum eStablityState
        Stable = 0
        CutLeftSlew = 1
        CutRightSlew = 2
    End Enum

    ''' <summary>
    ''' Comparing dblFPreBoomA - dwStubMargin with a limit is the same as comparing dblFPreBoomA
    ''' with limit + margin. So a cut is reported when dblFPreBoomA exceeds the value MaxStubAngle
    ''' would give in that window.
    ''' </summary>
    Public ReadOnly Property StabilityState As eStablityState
        Get
            Dim tmpStubChk As Double
            Dim tmpStability As eStablityState
            Dim blnStub As Boolean
            Dim tmpSlewAngle As Integer

            'Initialise
            blnStub = False
            tmpStability = eStablityState.Stable
            tmpStubChk = dblFPreBoomA

            'Additional loading
            If dblMl > dblLoadLim Then
                tmpStubChk -= dwStubMargin
            End If

            'Determine conditions for stability
            If CInt(dblSlewAngle) > dwSlewMinus And CInt(dblSlewAngle) < dwSlewPlus Then
                If dblFCantAngle > 0 Then
                    blnStub = IsUpCantStable(tmpStubChk, dwUpCant, dblLimits(0), dblLimits(1))
                Else
                    blnStub = IsDownCantStable(tmpStubChk, dwDownCant, dblLimits(2), dblLimits(3))
                End If

                If blnStub = True Then
                    ' The window midpoint is (110 - 70) / 2 + 70 = 90 by default. Slew 80 gives
                    ' CutRightSlew, and slew 95 gives CutLeftSlew.
                    If CInt(dblSlewAngle) < (dwSlewPlus - dwSlewMinus) / 2 + dwSlewMinus Then
                        tmpStability = eStablityState.CutRightSlew
                    Else
                        tmpStability = eStablityState.CutLeftSlew
                    End If
                End If
            End If

            ' The mirrored window swaps both the cant direction and the cut side. Slew 280 gives
            ' 80, which is below 90, so the result is CutLeftSlew.
            tmpSlewAngle = 360 - CInt(dblSlewAngle)

            If tmpSlewAngle > dwSlewMinus And tmpSlewAngle < dwSlewPlus Then
                'Opposite hand cant
                If dblFCantAngle > 0 Then
                    blnStub = IsDownCantStable(tmpStubChk, dwDownCant, dblLimits(2), dblLimits(3))
                Else
                    blnStub = IsUpCantStable(tmpStubChk, dwUpCant, dblLimits(0), dblLimits(1))
                End If

                If blnStub = True Then
                    If tmpSlewAngle < (dwSlewPlus - dwSlewMinus) / 2 + dwSlewMinus Then
                        tmpStability = eStablityState.CutLeftSlew
                    Else
                        tmpStability = eStablityState.CutRightSlew
                    End If
                End If

            End If

            'Check exclusion zone
            If dblHeight / 1000 < dblExclusion Then
                ' The height check runs last, so it overrides any cut. When dblHeight / 1000
                ' equals dblExclusion exactly, it does not force Stable.
                tmpStability = eStablityState.Stable
            End If

            Return tmpStability
        End Get
    End Property

    ''' <summary>
    ''' Strict comparisons: a cant equal to cantAboveLim uses stubUpCantBelow, and a check value
    ''' equal to the limit counts as not exceeding it.
    ''' </summary>
    Private Function IsUpCantStable(ByVal StubChk As Double, ByVal cantAboveLim As Integer, ByVal stubUpCantAbove As Double, ByVal stubUpCantBelow As Double) As Boolean
        Dim tmpres As Boolean = False

        If System.Math.Abs(dblFCantAngle) > cantAboveLim Then
            'Left Reach
            If StubChk > stubUpCantAbove Then
                tmpres = True
            End If
        Else
            If StubChk > stubUpCantBelow Then
                tmpres = True
            End If
        End If

        Return tmpres

    End Function

    ''' <summary>
    ''' A cant equal to cantBelowLim takes the first branch, unlike the strict test in
    ''' IsUpCantStable. Note the crossed parameter names: that branch compares against
    ''' stubDnCantBelow, which callers pass as dblLimits(3).
    ''' </summary>
    Private Function IsDownCantStable(ByVal StubChk As Double, ByVal cantBelowLim As Integer, ByVal stubDnCantAbove As Double, ByVal stubDnCantBelow As Double) As Boolean
        Dim tmpres As Boolean = False

        If System.Math.Abs(dblFCantAngle) >= cantBelowLim Then
            'Right Reach
            If StubChk > stubDnCantBelow Then
                tmpres = True
            End If
        Else
            If StubChk > stubDnCantAbove Then
                tmpres = True
            End If
        End If

        Return tmpres

    End Function

#End Region

#Region "Properties"

    Public Property UpCant As Integer
        Get
            Return dwUpCant
        End Get
        Set(value As Integer)
            dwUpCant = value
        End Set
    End Property

    Public Property DownCant As Integer
        Get
            Return dwDownCant
        End Get
        Set(value As Integer)
            dwDownCant = value
        End Set
    End Property

    Public Property StubMargin As Integer
        Get
            Return dwStubMargin
        End Get
        Set(value As Integer)
            dwStubMargin = value
        End Set
    End Property

    Public Property SlewMinus As Integer
        Get
            Return dwSlewMinus
        End Get
        Set(value As Integer)
            dwSlewMinus = value
        End Set
    End Property

    Public Property SlewPlus As Integer
        Get
            Return dwSlewPlus
        End Get
        Set(value As Integer)
            dwSlewPlus = value
        End Set
    End Property

    Public Property ExclusionZone As Double
        Get
            Return dblExclusion
        End Get
        Set(value As Double)
            dblExclusion = value
        End Set
    End Property

    Public Property LoadLimit As Double
        Get
            Return dblLoadLim
        End Get
        Set(value As Double)
            dblLoadLim = value
        End Set
    End Property

    ''' <summary>
    ''' StubLimit1 to StubLimit4 map directly to dblLimits(0) to dblLimits(3). Changes apply to both
    ''' MaxStubAngle and StabilityState on their next read.
    ''' </summary>
    Public Property StubLimit1 As Double
        Get
            Return dblLimits(0)
        End Get
        Set(value As Double)
            dblLimits(0) = value
        End Set
    End Property

    Public Property StubLimit2 As Double
        Get
            Return dblLimits(1)
        End Get
        Set(value As Double)
            dblLimits(1) = value
        End Set
    End Property

    Public Property StubLimit3 As Double
        Get
            Return dblLimits(2)
        End Get
        Set(value As Double)
            dblLimits(2) = value
        End Set
    End Property

    Public Property StubLimit4 As Double
        Get
            Return dblLimits(3)
        End Get
        Set(value As Double)
            dblLimits(3) = value
        End Set
    End Property

#End Region

End Class
