''' <summary>
''' Tracks an extension sensor's length and switch inputs over time and keeps a list of error
''' messages built from fixed rules. Each call to ProcessSwitches works in three steps: it adds the
''' latest change in FilteredAndCalibratedValue to a 7-slot ring buffer, fills CurrentConditions
''' from bits of dwMod5Ip, the length thresholds, the summed movement and the inherited error flags,
''' and then checks every rule against those conditions. A matching rule adds an entry keyed by its
''' rule index and stamped with the current tick, and a rule that stops matching has its entry
''' removed. hasErrors and For Each over the object only report entries whose continuous match has
''' lasted at least that rule's hold time, in milliseconds: 0 means at once, and
''' PERSISTANT_ERROR_TICKS means 1500 ms.
''' </summary>
Public Class PLDExtensionToCanSensor : Inherits ExtensionToCanSensor : Implements System.Collections.IEnumerable

    ''' <summary>
    ''' Width of the band above MinLength in which the length counts as fully retracted. It starts
    ''' at 10, and the extended side uses the same default.
    ''' </summary>
    Private RetractedCapture As Integer = SMALLEST_DETECTABLE_MOVEMENT
    Private ExtendedCapture As Integer = SMALLEST_DETECTABLE_MOVEMENT
    ''' <summary>
    ''' Width of a second band just past the capture band. With the default of 0, the band is empty:
    ''' InToleranceExtensionRetracted is then always 0, so NotInToleranceExtensionRetracted is
    ''' always True.
    ''' </summary>
    Private RetractedTolerance As Integer = 0
    Private ExtendedTolerance As Integer = 0

    Private Const BUFFER_LENGTH As Integer = 7	'the population to be used for obtaining an average
    ''' <summary>
    ''' Threshold, in the units of FilteredAndCalibratedValue, that the summed movement in Buffer
    ''' must pass before ExtendingEncoder or RetractingEncoder is set.
    ''' </summary>
    Private Const SMALLEST_DETECTABLE_MOVEMENT As Integer = 10
    ''' <summary>
    ''' Hold time for persistent rules, compared with elapsed Environment.TickCount milliseconds, so
    ''' these rules need 1.5 s of continuous match before they are reported.
    ''' </summary>
    Private Const PERSISTANT_ERROR_TICKS As Integer = 1500


    ''' <summary>
    ''' Holds the per-call length changes added by AddDeltaMovement; AverageMovement sums whatever
    ''' the buffer yields when enumerated.
    ''' </summary>
    Private Buffer As New GenericRingBuffer(Of Double)(BUFFER_LENGTH)
    Private LastSample As Double = 0

    ''' <summary>
    ''' One active error entry. TickCount is masked to a non-negative value when stamped, and the
    ''' readers apply the same mask before subtracting.
    ''' </summary>
    Private Structure ErrorStruct
        Dim ErrorStr As String		'as shown to user
        Dim TickCount As Integer		'tick count when error is first set
        ''' <summary>
        ''' Compared against elapsed milliseconds (now minus TickCount), so this is a delay before
        ''' the entry is reported, not an absolute tick.
        ''' </summary>
        Dim ExpiresTickCount As Integer 'how long the error would last
    End Structure

    ''' <summary>
    ''' A rule matches only when every condition listed in States has the stated value; conditions
    ''' left out of States are ignored.
    ''' </summary>
    Private Structure RuleStruct
        Dim ErrorStr As String
        Dim ElapsedTicks As String	'based on persistant errors, 'latching' for instance, can be an Integer, ms, for example
        ''' <summary>
        ''' Maps each relevant condition to its required value. True means the condition must be
        ''' set, and False means it must be clear.
        ''' </summary>
        Dim States As Dictionary(Of eConditions, Boolean)
    End Structure

    'these values will be filled with the current states of the enumerated conditions
    Dim CurrentConditions(eConditions.MAXIMUM_ENUM_VALUE) As Boolean

    'these are the defined error rules
    Dim ErrorRules() As RuleStruct

    'set as active
    Dim ErrorList As New SortedList(Of Integer, ErrorStruct)
    ''' <summary>
    ''' True as soon as any entry has been active for at least its hold time. Example: an entry
    ''' stamped at 10000 with a hold of 1500 is not counted at tick 11200 (elapsed 1200) but is
    ''' counted at 11500.
    ''' </summary>
    Public ReadOnly Property hasErrors() As Boolean
        Get
            Dim key As Integer
            Dim retVal As Boolean = False
            Dim tmpErrorStruct As New ErrorStruct
            For Each key In ErrorList.Keys
                tmpErrorStruct = ErrorList.Item(key)
                ' Masking with Integer.MaxValue matches the masking used when TickCount was
                ' stamped, so both sides of the subtraction are non-negative.
                If ((Environment.TickCount And Integer.MaxValue) - tmpErrorStruct.TickCount) >= tmpErrorStruct.ExpiresTickCount Then
                    retVal = True
                    Exit For
                End If
            Next

            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Walks the live ErrorList in key order, which is rule index order, and yields the ErrorStr of
    ''' each entry that is already due. Entries not yet due are skipped.
    ''' </summary>
    Private Class ErrorEnum : Implements System.Collections.IEnumerator

        Private _ErrorList As SortedList(Of Integer, ErrorStruct)
        ''' <summary>
        ''' -1 places the enumerator before the first entry, as IEnumerator requires before the
        ''' first MoveNext.
        ''' </summary>
        Private _Position As Integer = -1

        Public Sub New(ByRef Errors As SortedList(Of Integer, ErrorStruct))
            _ErrorList = Errors
        End Sub

        ''' <summary>
        ''' Advances by one, and recurses while the entry it lands on is still inside its hold time.
        ''' Example: with entries [not due, due], the first call lands on 0, recurses to 1 and
        ''' returns True.
        ''' </summary>
        Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext

            Dim tmpErrorStruct As New ErrorStruct
            'determine if error expired, filters out still active errors.
            _Position += 1
            If _Position < _ErrorList.Count Then
                tmpErrorStruct = _ErrorList.Values(_Position)
                ' An entry not yet due is skipped, and the next entry is checked in the same way.
                If ((System.Environment.TickCount And Int32.MaxValue) - tmpErrorStruct.TickCount) < tmpErrorStruct.ExpiresTickCount Then
                    Return MoveNext()
                End If
            End If

            ' Past the last entry, this returns False and _Position stays at Count, so Current is
            ' not valid there.
            Return _Position < _ErrorList.Count

        End Function

        Public Sub Reset() Implements System.Collections.IEnumerator.Reset
            _Position = -1
        End Sub

        ''' <summary>
        ''' Returns the message text of the entry at _Position, not the whole ErrorStruct.
        ''' </summary>
        Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
            Get
                Try
                    Return _ErrorList.Values(_Position).ErrorStr
                Catch ex As IndexOutOfRangeException
                    Throw New InvalidOperationException
                End Try
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Each call creates a fresh enumerator over the same live list, so For Each on this sensor
    ''' yields the message strings of the due errors.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return New ErrorEnum(ErrorList)
    End Function

    ''' <summary>
    ''' Values index CurrentConditions, whose upper bound is MAXIMUM_ENUM_VALUE, so index 0 is
    ''' unused. A new condition must take a value below MAXIMUM_ENUM_VALUE, or it falls outside both
    ''' the array's meaningful range and the rule loop in BuildErrorList.
    ''' </summary>
    Private Enum eConditions
        '=====================================
        'data from json file
        '=====================================
        RetractedProxSwitch = 1
        ExtendedTrueProxSwitch = 2
        ExtendedSecondaryProxSwitch = 3

        ExtendingTrueFlowSwitch = 4
        ExtendingSecondaryFlowSwitch = 5

        RetractingTrueFlowSwitch = 6
        RetractingSecondaryFlowSwitch = 7


        '=====================================
        'added by analysis of data
        '=====================================
        FullyRetractedEncoder = 8
        FullyExtendedEncoder = 9

        NotInToleranceExtensionRetracted = 10
        NotInToleranceExtensionExtended = 11

        ExtendingEncoder = 12
        RetractingEncoder = 13

        EncoderError = 14
        EncoderOffline = 15
        EncoderDisconnected = 16

        MAXIMUM_ENUM_VALUE = 17
    End Enum

    ''' <summary>
    ''' Strict comparison: with MinLength 0 and a capture of 10, a value of 9.9 is retracted and 10
    ''' is not.
    ''' </summary>
    Public ReadOnly Property isRetracted() As Boolean
        Get
            Return FilteredAndCalibratedValue < (MinLength + RetractedCapture)
        End Get
    End Property

    ''' <summary>
    ''' Strict comparison: with MaxLength 1000 and a capture of 10, a value of 990.1 is extended and
    ''' 990 is not.
    ''' </summary>
    Public ReadOnly Property isExtended() As Boolean
        Get
            Return FilteredAndCalibratedValue > (MaxLength - ExtendedCapture)
        End Get
    End Property

    ''' <summary>
    ''' Changing this moves the isRetracted threshold and also shifts the retracted tolerance band,
    ''' which starts where this band ends.
    ''' </summary>
    Public Property RetractedCaptureLength() As Integer
        Get
            Return RetractedCapture
        End Get
        Set(ByVal Value As Integer)
            RetractedCapture = Value
        End Set
    End Property

    Public Property ExtendedCaptureLength() As Integer
        Get
            Return ExtendedCapture
        End Get
        Set(ByVal Value As Integer)
            ExtendedCapture = Value
        End Set
    End Property
    ''' <summary>
    ''' Width of the band directly above the retracted capture band, used by
    ''' InToleranceExtensionRetracted.
    ''' </summary>
    Public Property RetractedToleranceLength() As Integer
        Get
            Return RetractedTolerance
        End Get
        Set(ByVal Value As Integer)
            RetractedTolerance = Value
        End Set
    End Property

    Public Property ExtendedToleranceLength() As Integer
        Get
            Return ExtendedTolerance
        End Get
        Set(ByVal Value As Integer)
            ExtendedTolerance = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns CInt of a Boolean, so the result is -1 when the value lies strictly between
    ''' MinLength+capture and MinLength+capture+tolerance, and 0 otherwise. Example: with Min 0,
    ''' capture 10 and tolerance 5, 12 gives -1, while 10 and 15 both give 0.
    ''' </summary>
    Public ReadOnly Property InToleranceExtensionRetracted() As Integer
        Get
            Return CInt(FilteredAndCalibratedValue < (MinLength + RetractedCapture + RetractedTolerance) And _
                          FilteredAndCalibratedValue > (MinLength + RetractedCapture))
        End Get
    End Property

    ''' <summary>
    ''' The band is (MaxLength-capture-tolerance, MaxLength-capture], closed at the top. Example:
    ''' with Max 1000, capture 10 and tolerance 5, 990 gives -1 and 985 gives 0.
    ''' </summary>
    Public ReadOnly Property InToleranceExtensionExtended() As Integer
        Get
            Return CInt(FilteredAndCalibratedValue > (MaxLength - ExtendedCapture - ExtendedTolerance) And _
                          FilteredAndCalibratedValue <= (MaxLength - ExtendedCapture))
        End Get
    End Property

    ''' <summary>
    ''' The order matters: movement must be recorded before the conditions are computed, and the
    ''' conditions must be current before the rules are matched against them.
    ''' </summary>
    Public Sub ProcessSwitches()
        AddDeltaMovement()
        CollateConditions()
        BuildErrorList()
    End Sub

    ''' <summary>
    ''' On the first call the buffer is empty, so 0 is stored instead of the jump from the initial
    ''' LastSample of 0 to the first reading. Example: a first reading of 500 adds 0, not 500.
    ''' </summary>
    Private Sub AddDeltaMovement()
        If Buffer.Count > 0 Then
            Buffer.Add(FilteredAndCalibratedValue - LastSample)
        Else
            Buffer.Add(0)
        End If
        LastSample = FilteredAndCalibratedValue
    End Sub

    ''' <summary>
    ''' Returns the plain sum of the buffered deltas, without dividing by the count. Example: six
    ''' deltas of 2 sum to 12, which passes the threshold of 10, so ExtendingEncoder is set.
    ''' </summary>
    Private Function AverageMovement() As Double
        Dim samp As Object
        Dim sum As Double = 0
        For Each samp In Buffer
            sum += CType(samp, Double)
        Next

        Return sum
    End Function

    ''' <summary>
    ''' Rebuilds every condition from scratch on each call, so no condition carries over from the
    ''' previous cycle.
    ''' </summary>
    Private Sub CollateConditions()

        'data from json file if shown that the assigned digital input is high then set the condition to true
        'this is data set 5
        CurrentConditions(eConditions.RetractedProxSwitch) = CBool(((dwMod5Ip \ (2 ^ 6)) And &H1))
        ' Integer-dividing by 2^n and masking with 1 reads bit n. The bits used are: retracted 6,
        ' extended true 8, extended secondary 7, extending flows 11 and 4, and retracting flows 10
        ' and 3. Example: dwMod5Ip = 320 sets bits 6 and 8, and 320 \ 256 = 1, so this condition
        ' is True.
        CurrentConditions(eConditions.ExtendedTrueProxSwitch) = CBool(((dwMod5Ip \ (2 ^ 8)) And &H1))
        CurrentConditions(eConditions.ExtendedSecondaryProxSwitch) = CBool(((dwMod5Ip \ (2 ^ 7)) And &H1))

        CurrentConditions(eConditions.ExtendingTrueFlowSwitch) = CBool(((dwMod5Ip \ (2 ^ 11)) And &H1))
        CurrentConditions(eConditions.ExtendingSecondaryFlowSwitch) = CBool(((dwMod5Ip \ (2 ^ 4)) And &H1))

        CurrentConditions(eConditions.RetractingTrueFlowSwitch) = CBool(((dwMod5Ip \ (2 ^ 10)) And &H1))
        CurrentConditions(eConditions.RetractingSecondaryFlowSwitch) = CBool(((dwMod5Ip \ (2 ^ 3)) And &H1))

        'data from json file determination based on filtered and calibrated length
        CurrentConditions(eConditions.FullyRetractedEncoder) = isRetracted
        CurrentConditions(eConditions.FullyExtendedEncoder) = isExtended

        ' Not acts on the Integer result bitwise: Not -1 is 0 (False) and Not 0 is -1 (True), so
        ' CBool gives the logical inverse.
        CurrentConditions(eConditions.NotInToleranceExtensionRetracted) = CBool(Not InToleranceExtensionRetracted)
        CurrentConditions(eConditions.NotInToleranceExtensionExtended) = CBool(Not InToleranceExtensionExtended)

        'send true or false depending on the average movement larger than the smallest detectable movement.
        CurrentConditions(eConditions.ExtendingEncoder) = CBool(AverageMovement() > SMALLEST_DETECTABLE_MOVEMENT)
        ' When the summed movement lies within ±10, both encoder-movement conditions are False,
        ' which is the no-movement case that the dsE220 and dsE221 rules look for.
        CurrentConditions(eConditions.RetractingEncoder) = CBool(AverageMovement() < -SMALLEST_DETECTABLE_MOVEMENT)
        'send true or false depending on the data from the json file and this file data of the error condition
        CurrentConditions(eConditions.EncoderError) = IsError
        CurrentConditions(eConditions.EncoderOffline) = IsOffline
        CurrentConditions(eConditions.EncoderDisconnected) = CBool(IsDisconnected)

        ' In emulation mode this prints the summed movement used above.
        If dwEmulation = 1 Then
            Console.WriteLine("Avg " & Format(AverageMovement(), "N2"))
        End If
    End Sub

    ''' <summary>
    ''' Keys ErrorList by rule index. An existing entry keeps its first stamp, so elapsed time
    ''' measures continuous matching; a single cycle without a match removes the entry, and the hold
    ''' time starts again on the next match.
    ''' </summary>
    Private Sub BuildErrorList()

        Dim newError As Boolean = False
        Dim currentError As New ErrorStruct
        Dim strIndex As Integer
        For strIndex = 0 To ErrorRules.Length - 1
            newError = True
            ' Checks every enum value, but only conditions present in the rule are compared. The
            ' loop exits at the first mismatch.
            For eIndex As eConditions = eConditions.RetractedProxSwitch To eConditions.MAXIMUM_ENUM_VALUE
                If ErrorRules(strIndex).States.ContainsKey(eIndex) Then
                    If ErrorRules(strIndex).States.Item(eIndex) <> CurrentConditions(eIndex) Then
                        newError = False
                        Exit For
                    End If
                End If
            Next

            If newError Then
                ' Adds and stamps the entry only when it is new; restamping on every cycle would
                ' keep a persistent rule from ever becoming due.
                If Not ErrorList.ContainsKey(strIndex) Then
                    currentError.ErrorStr = ErrorRules(strIndex).ErrorStr
                    currentError.TickCount = Environment.TickCount And Int32.MaxValue
                    ' ElapsedTicks is stored as a string, so it is converted back to a number here
                    ' when the entry is created.
                    currentError.ExpiresTickCount = CInt(ErrorRules(strIndex).ElapsedTicks)
                    ErrorList.Add(strIndex, currentError)
                End If
            Else
                If ErrorList.ContainsKey(strIndex) Then
                    ErrorList.Remove(strIndex)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds the rule table in a fixed order, where each rule's position becomes its ErrorList key
    ''' and its place in enumeration. Each new rule grows the array with ReDim Preserve and gets its
    ''' own States dictionary.
    ''' </summary>
    Public Sub New()
        Dim RuleIndex As Integer = 0

        'ensures that list is cleared when graph is reset
        ErrorList.Clear()

        'rules for errors -- to add more, resize each array to add rule. true is active, false is supressed.
        ReDim ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE200
        ErrorRules(RuleIndex).ElapsedTicks = CStr(PERSISTANT_ERROR_TICKS)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ' Matches when the encoder shows extending movement while the extending true flow switch
        ' is off, held for 1500 ms.
        ErrorRules(RuleIndex).States.Add(eConditions.ExtendingTrueFlowSwitch, False)
        ErrorRules(RuleIndex).States.Add(eConditions.ExtendingEncoder, True)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE201
        ErrorRules(RuleIndex).ElapsedTicks = CStr(PERSISTANT_ERROR_TICKS)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ' Matches when the retracting true flow switch is on while the encoder shows extending
        ' movement.
        ErrorRules(RuleIndex).States.Add(eConditions.RetractingTrueFlowSwitch, True)
        ErrorRules(RuleIndex).States.Add(eConditions.ExtendingEncoder, True)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE202
        ErrorRules(RuleIndex).ElapsedTicks = CStr(0)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ' Matches at once when the encoder reads fully extended but the extended true prox switch
        ' is off.
        ErrorRules(RuleIndex).States.Add(eConditions.FullyExtendedEncoder, True)
        ErrorRules(RuleIndex).States.Add(eConditions.ExtendedTrueProxSwitch, False)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE203
        ErrorRules(RuleIndex).ElapsedTicks = CStr(0)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ' Matches at once when the encoder reads fully extended while the retracted prox switch is
        ' on.
        ErrorRules(RuleIndex).States.Add(eConditions.FullyExtendedEncoder, True)
        ErrorRules(RuleIndex).States.Add(eConditions.RetractedProxSwitch, True)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE210
        ErrorRules(RuleIndex).ElapsedTicks = CStr(PERSISTANT_ERROR_TICKS)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ' Mirror of the first rule for retraction: retracting movement with the retracting true
        ' flow switch off.
        ErrorRules(RuleIndex).States.Add(eConditions.RetractingEncoder, True)
        ErrorRules(RuleIndex).States.Add(eConditions.RetractingTrueFlowSwitch, False)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE211
        ErrorRules(RuleIndex).ElapsedTicks = CStr(PERSISTANT_ERROR_TICKS)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ErrorRules(RuleIndex).States.Add(eConditions.RetractingEncoder, True)
        ErrorRules(RuleIndex).States.Add(eConditions.ExtendingTrueFlowSwitch, True)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE212
        ErrorRules(RuleIndex).ElapsedTicks = CStr(0)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ' Matches at once when the encoder reads fully retracted but the retracted prox switch is
        ' off.
        ErrorRules(RuleIndex).States.Add(eConditions.FullyRetractedEncoder, True)
        ErrorRules(RuleIndex).States.Add(eConditions.RetractedProxSwitch, False)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE213
        ErrorRules(RuleIndex).ElapsedTicks = CStr(0)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ErrorRules(RuleIndex).States.Add(eConditions.FullyRetractedEncoder, True)
        ErrorRules(RuleIndex).States.Add(eConditions.ExtendedTrueProxSwitch, True)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE220
        ErrorRules(RuleIndex).ElapsedTicks = CStr(PERSISTANT_ERROR_TICKS)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ' Matches when there is no movement either way while the extending true flow switch is on,
        ' held for 1500 ms.
        ErrorRules(RuleIndex).States.Add(eConditions.ExtendingEncoder, False)
        ErrorRules(RuleIndex).States.Add(eConditions.RetractingEncoder, False)
        ErrorRules(RuleIndex).States.Add(eConditions.ExtendingTrueFlowSwitch, True)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE221
        ErrorRules(RuleIndex).ElapsedTicks = CStr(PERSISTANT_ERROR_TICKS)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ErrorRules(RuleIndex).States.Add(eConditions.RetractingEncoder, False)
        ErrorRules(RuleIndex).States.Add(eConditions.ExtendingEncoder, False)
        ErrorRules(RuleIndex).States.Add(eConditions.RetractingTrueFlowSwitch, True)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE222
        ErrorRules(RuleIndex).ElapsedTicks = CStr(0)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ' With the default tolerance of 0, NotInToleranceExtensionExtended is always True, so this
        ' rule reduces to: the extended prox switch is on while the encoder does not read fully
        ' extended.
        ErrorRules(RuleIndex).States.Add(eConditions.FullyExtendedEncoder, False)
        ErrorRules(RuleIndex).States.Add(eConditions.ExtendedTrueProxSwitch, True)
        ErrorRules(RuleIndex).States.Add(eConditions.NotInToleranceExtensionExtended, True)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE223
        ErrorRules(RuleIndex).ElapsedTicks = CStr(0)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ErrorRules(RuleIndex).States.Add(eConditions.FullyRetractedEncoder, False)
        ErrorRules(RuleIndex).States.Add(eConditions.RetractedProxSwitch, True)
        ErrorRules(RuleIndex).States.Add(eConditions.NotInToleranceExtensionRetracted, True)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE233
        ErrorRules(RuleIndex).ElapsedTicks = CStr(0)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ' This rule and the next match at once when the true and secondary extended prox switches
        ' disagree, one for each direction.
        ErrorRules(RuleIndex).States.Add(eConditions.ExtendedTrueProxSwitch, True)
        ErrorRules(RuleIndex).States.Add(eConditions.ExtendedSecondaryProxSwitch, False)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE234
        ErrorRules(RuleIndex).ElapsedTicks = CStr(0)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ErrorRules(RuleIndex).States.Add(eConditions.ExtendedTrueProxSwitch, False)
        ErrorRules(RuleIndex).States.Add(eConditions.ExtendedSecondaryProxSwitch, True)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE235
        ErrorRules(RuleIndex).ElapsedTicks = CStr(0)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ' The flow-switch pairs below match when both switches are on together or both are off
        ' together.
        ErrorRules(RuleIndex).States.Add(eConditions.ExtendingTrueFlowSwitch, True)
        ErrorRules(RuleIndex).States.Add(eConditions.ExtendingSecondaryFlowSwitch, True)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE236
        ErrorRules(RuleIndex).ElapsedTicks = CStr(0)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ErrorRules(RuleIndex).States.Add(eConditions.ExtendingTrueFlowSwitch, False)
        ErrorRules(RuleIndex).States.Add(eConditions.ExtendingSecondaryFlowSwitch, False)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE237
        ErrorRules(RuleIndex).ElapsedTicks = CStr(0)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ErrorRules(RuleIndex).States.Add(eConditions.RetractingTrueFlowSwitch, True)
        ErrorRules(RuleIndex).States.Add(eConditions.RetractingSecondaryFlowSwitch, True)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE238
        ErrorRules(RuleIndex).ElapsedTicks = CStr(0)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ErrorRules(RuleIndex).States.Add(eConditions.RetractingTrueFlowSwitch, False)
        ErrorRules(RuleIndex).States.Add(eConditions.RetractingSecondaryFlowSwitch, False)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE230
        ErrorRules(RuleIndex).ElapsedTicks = CStr(PERSISTANT_ERROR_TICKS)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ' Each of the last three rules depends on a single inherited flag and needs 1500 ms of
        ' continuous match before it is reported.
        ErrorRules(RuleIndex).States.Add(eConditions.EncoderError, True)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE231
        ErrorRules(RuleIndex).ElapsedTicks = CStr(PERSISTANT_ERROR_TICKS)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ErrorRules(RuleIndex).States.Add(eConditions.EncoderOffline, True)

        RuleIndex += 1
        ReDim Preserve ErrorRules(RuleIndex)
        ErrorRules(RuleIndex).ErrorStr = dsE232
        ErrorRules(RuleIndex).ElapsedTicks = CStr(PERSISTANT_ERROR_TICKS)
        ErrorRules(RuleIndex).States = New Dictionary(Of eConditions, Boolean)
        ErrorRules(RuleIndex).States.Add(eConditions.EncoderDisconnected, True)
    End Sub

End Class
