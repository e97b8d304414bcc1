' Holds front and rear angular limits, each a counter-clockwise and a clockwise value in degrees,
' along with the range allowed for each, and shows them on four labels. Arrays indexed 0 for front
' and 1 for rear back both the public properties and the four button handlers. Defaults are
' written when the control's window handle is created, so values set through the properties before
' then are replaced. Each button asks for a new value through DoButton and accepts it only when
' KeyisOK is true and checkWithinLimits passes. It then refreshes its label and raises
' DateChangedEvent.
Option Explicit On

Imports Planner.Msg
Imports Planner.Module2

Public Class ctlNorvinixLimitsSetup

    Public Structure DirectionLimits
        Dim CCW As Double
        Dim CW As Double
    End Structure
    ''' <summary>
    ''' Front and Rear take the default values 0 and 1, matching the indices used for Limits and
    ''' ValidationRanges.
    ''' </summary>
    Public Enum Sector
        Front
        Rear
    End Enum
    ''' <summary>
    ''' Element 0 is the front sector and element 1 the rear; an upper bound of 1 gives two
    ''' elements.
    ''' </summary>
    Private Limits(1) As DirectionLimits
    Public Structure ValidationPairs
        Public Lower As Double
        Public Upper As Double
    End Structure
    Public Structure ValidationSectors
        Dim CCW As ValidationPairs
        Dim CW As ValidationPairs
    End Structure
    ''' <summary>
    ''' Uses the same indexing as Limits; each entry holds the accepted Lower and Upper for one
    ''' sector's CCW and CW limits.
    ''' </summary>
    Private ValidationRanges(1) As ValidationSectors
    Public Event DateChangedEvent As EventHandler

    ''' <summary>
    ''' Runs on HandleCreated and leaves the labels untouched, so they keep their designer text
    ''' until a setter or button writes them.
    ''' </summary>
    Private Sub ctlNorvinixLimitsSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.HandleCreated
        ValidationRanges(0).CCW.Lower = 315
        ValidationRanges(0).CCW.Upper = 0
        ValidationRanges(0).CW.Lower = 0
        ValidationRanges(0).CW.Upper = 45

        ValidationRanges(1).CCW.Lower = 135
        ValidationRanges(1).CCW.Upper = 180
        ValidationRanges(1).CW.Lower = 180
        ValidationRanges(1).CW.Upper = 225

        Limits(0).CCW = 355
        Limits(0).CW = 5
        Limits(1).CCW = 175
        Limits(1).CW = 185
    End Sub

    ' Property to set the Kind of limits 
    Public Property FrontValidationRanges() As ValidationSectors
        Get
            ' ValidationSectors is a structure, so this returns a copy; changing a field of it
            ' leaves the control unaltered, and callers must assign a whole value back.
            Return ValidationRanges(0)
        End Get
        Set(ByVal value As ValidationSectors)
            ValidationRanges(0) = value
        End Set
    End Property

    ' Property to set the Kind of limits 
    Public Property RearValidationRanges() As ValidationSectors
        Get
            Return ValidationRanges(1)
        End Get
        Set(ByVal value As ValidationSectors)
            ValidationRanges(1) = value
        End Set
    End Property

    ''' <summary>
    ''' The setter rewrites both front labels with one decimal place, so a CW of 5 shows as "5.0°",
    ''' but it raises no DateChangedEvent; only the buttons do.
    ''' </summary>
    Public Property FrontLimits() As DirectionLimits
        Get
            Return Limits(0)
        End Get
        Set(ByVal value As DirectionLimits)
            Limits(0) = value
            lblFrontCCW.Text = Format(Limits(0).CCW, "0.0") & "°"
            lblFrontCW.Text = Format(Limits(0).CW, "0.0") & "°"

        End Set
    End Property

    Public Property RearLimits() As DirectionLimits
        Get
            Return Limits(1)
        End Get
        Set(ByVal value As DirectionLimits)
            Limits(1) = value
            lblRearCCW.Text = Format(Limits(1).CCW, "0.0") & "°"
            lblRearCW.Text = Format(Limits(1).CW, "0.0") & "°"
        End Set
    End Property

    Private Sub btFrontCCW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFrontCCW.Click
        ' The current value and label text seed the prompt that DoButton shows.
        Dim newVal As Double = Limits(0).CCW
        Dim newValText As String = lblFrontCCW.Text
        DoButton(newVal, "Front Counter-Clockwise Limit", newValText, "°")
        ' When KeyisOK is false, the stored limit and label stay as they were.
        If KeyisOK Then
            If checkWithinLimits(newVal, ValidationRanges(0).CCW.Lower, ValidationRanges(0).CCW.Upper) Then
                Limits(0).CCW = newVal
                lblFrontCCW.Text = Format(Limits(0).CCW, "0.0") & "°"
                RaiseEvent DateChangedEvent(Me, New EventArgs)
            Else
                ' A rejected value keeps the old limit and reports the allowed range; with the
                ' front CCW defaults this reads "Limit Ranges are: 315.0° To 0.0°".
                frmMsg.Show("Limit Ranges are: " & Format(ValidationRanges(0).CCW.Lower, "0.0") & "° To " & Format(ValidationRanges(0).CCW.Upper, "0.0") & "°" & vbCrLf & "Please Try again", MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
            End If
        End If
    End Sub

    Private Sub btFrontCW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFrontCW.Click
        Dim newVal As Double = Limits(0).CW
        Dim newValText As String = lblFrontCW.Text
        DoButton(newVal, "Front Clockwise Limit", newValText, "°")
        If KeyisOK Then
            If checkWithinLimits(newVal, ValidationRanges(0).CW.Lower, ValidationRanges(0).CW.Upper) Then
                Limits(0).CW = newVal
                lblFrontCW.Text = Format(Limits(0).CW, "0.0") & "°"
                RaiseEvent DateChangedEvent(Me, New EventArgs)
            Else
                frmMsg.Show("Limit Ranges are: " & Format(ValidationRanges(0).CW.Lower, "0.0") & "° To " & Format(ValidationRanges(0).CW.Upper, "0.0") & "°" & vbCrLf & "Please Try again", MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same flow as the front handlers, but reads and writes index 1 against the rear
    ''' ranges.
    ''' </summary>
    Private Sub btRearCCW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRearCCW.Click
        Dim newVal As Double = Limits(1).CCW
        Dim newValText As String = lblRearCCW.Text
        DoButton(newVal, "Rear Counter-Clockwise Limit", newValText, "°")
        If KeyisOK Then
            If checkWithinLimits(newVal, ValidationRanges(1).CCW.Lower, ValidationRanges(1).CCW.Upper) Then
                Limits(1).CCW = newVal
                lblRearCCW.Text = Format(Limits(1).CCW, "0.0") & "°"
                RaiseEvent DateChangedEvent(Me, New EventArgs)
            Else
                frmMsg.Show("Limit Ranges are: " & Format(ValidationRanges(1).CCW.Lower, "0.0") & "° To " & Format(ValidationRanges(1).CCW.Upper, "0.0") & "°" & vbCrLf & "Please Try again", MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
            End If
        End If
    End Sub

    Private Sub btRearCW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRearCW.Click
        Dim newVal As Double = Limits(1).CW
        Dim newValText As String = lblRearCW.Text
        DoButton(newVal, "Rear Clockwise Limit", newValText, "°")
        If KeyisOK Then
            If checkWithinLimits(newVal, ValidationRanges(1).CW.Lower, ValidationRanges(1).CW.Upper) Then
                Limits(1).CW = newVal
                lblRearCW.Text = Format(Limits(1).CW, "0.0") & "°"
                RaiseEvent DateChangedEvent(Me, New EventArgs)
            Else
                frmMsg.Show("Limit Ranges are: " & Format(ValidationRanges(1).CW.Lower, "0.0") & "° To " & Format(ValidationRanges(1).CW.Upper, "0.0") & "°" & vbCrLf & "Please Try again", MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
            End If
        End If
    End Sub
End Class
