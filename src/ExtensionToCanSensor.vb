''' <summary>
''' Turns an encoder reading received through the DoAny byte exchange into an extension in mm,
''' calibrated and optionally filtered, and also supplies a fixed-capacity ring buffer. Raw values,
''' offsets, gains, rollover counts and new-value flags live in shared arrays indexed by
''' PhysicalChannel, so instances on the same channel share one calibration, while the filter state
''' and length limits belong to each instance. A reading passes from GetExtensionToCan or the
''' RawValue setter through ConvertToLinearScale, which unrolls rollover, to
''' UnfilteredCalibratedValue and the running average. Calibration needs IsAllocated, a completed
''' read, MinLength and MaxLength set, then Zeroise before CalibrateFullyExtended.
''' </summary>
Public Class ExtensionToCanSensor

    Public Class ChannelNotAllocated
        Inherits Exception

        Public Sub New()

        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    Public Class InputsNotRead
        Inherits Exception

        Public Sub New()

        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    Public Enum PhysicalChannel
        One
    End Enum

    ''' <summary>
    ''' Encoder values run from 0 to MAX_BITS, so one turn is 8192 counts. A value of 65535 marks a
    ''' disconnected encoder, and any other value above MAX_BITS counts as an error.
    ''' </summary>
    Private Const MAX_BITS As Integer = 8191
    Private Const MARGIN_mm As Integer = 40
    Private Const DISCONNECTED_VALUE As Integer = 65535

    Private Shared dwOffset(0) As Integer           ' Encoder value which corresponds to minimum extension
    Private Shared dblGain(0) As Double             ' Absolute value of conversion factor to convert from encoder bits to mm
    Private Shared dblRawValues(0) As Double        ' Encoder value from CAN
    Private Shared dblLastRawValues(0) As Double    ' encoder value from CAN in previous cycle
    Private Shared dblUncalibratedValues(0) As Double
    Private Shared blnIsRead As Boolean = False
    Private Shared arrNewValueAvailable(0) As Boolean
    ''' <summary>
    ''' Net rollovers since Zeroise: it goes up by 1 when the raw value drops by more than half a
    ''' turn and down by 1 when it rises by that much. Only CalibrateFullyExtended reads it.
    ''' </summary>
    Private Shared dwWrapCount(0) As Integer
    Private blnIsAllocated As Boolean
    Private ePhysicalChannel As PhysicalChannel
    Private dblFilteredValue As Double
    Private dblMaxLength As Double
    Private dblMinLength As Double
    Private dwFilterCnt As Integer

    Private Shared Function GetExtensionToCan() As Integer
        ' Without hardware nothing is exchanged, and the raw value keeps whatever the RawValue
        ' setter last stored.
        If dwNoHardware = 1 Then Return 1
        Dim dwSuccess As Integer
        dwBytesToWrite = 4
        outputBuffer(1) = 122
        outputBuffer(2) = 0
        outputBuffer(3) = 4
        dwBytesToRead = 12
        dwSuccess = DoAny()
        ' A failed exchange returns 0 and leaves the previous raw value and the new-value flag
        ' untouched.
        If dwSuccess = 0 Then Return 0
        ' Bytes 3 and 4 form a big-endian value, so 18 and 52 give 18 * 256 + 52 = 4660, and two
        ' bytes of 255 give 65535.
        dblRawValues(0) = (dbBytesRead(3) * 256) + dbBytesRead(4)
        ConvertToLinearScale(PhysicalChannel.One)
        Return 1
    End Function

    Public Sub New()
        ' Filtering stays off, with a count of 0, until Channel is set, which switches it to 3.
        blnIsAllocated = False
        dblFilteredValue = 0.0
        dblMaxLength = 0.0
        dblMinLength = 0.0
        dwFilterCnt = 0
    End Sub

    Public Property Channel() As PhysicalChannel
        Get
            Return ePhysicalChannel
        End Get
        Set(ByVal value As PhysicalChannel)
            ' Selecting a channel clears that channel's shared raw value, offset and gain, so the
            ' calibration must be redone or restored through OffsetNumberOfBits and Gain. The
            ' filtered value and the rollover count are not reset.
            ePhysicalChannel = value
            dblRawValues(ePhysicalChannel) = 0.0
            dblUncalibratedValues(ePhysicalChannel) = 0.0
            dwOffset(ePhysicalChannel) = 0
            dblGain(ePhysicalChannel) = 0.0
            arrNewValueAvailable(ePhysicalChannel) = False
            dblMaxLength = 0.0
            dblMinLength = 0.0
            dwFilterCnt = 3
        End Set
    End Property
    ''' <summary>
    ''' The setter ignores its value, so MaxBits always reports 8191.
    ''' </summary>
    Public Property MaxBits() As Integer
        Get
            MaxBits = MAX_BITS
        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    Public Sub Zeroise()
        If Not IsAllocated Then Throw New ChannelNotAllocated
        If Not blnIsRead Then Throw New InputsNotRead
        ' The current raw value becomes the zero point of UnfilteredCalibratedValue, and rollover
        ' counting restarts, so calibration measures travel from here.
        dwOffset(ePhysicalChannel) = dblRawValues(ePhysicalChannel)
        dwWrapCount(ePhysicalChannel) = 0
    End Sub

    Public Sub CalibrateFullyExtended()
        If Not IsAllocated Then Throw New ChannelNotAllocated
        If Not blnIsRead Then Throw New InputsNotRead
        ' When raw equals the offset, the gain is left unchanged. With MinLength 0, MaxLength
        ' 8000, offset 100, raw 4100 and no rollover, the gain is 8000 / 4000 = 2 mm per count.
        ' After a forward rollover, offset 8000 and raw 1000 give a span of 1000 + 8192 - 8000 =
        ' 1192 counts.
        If (Math.Abs(dblRawValues(ePhysicalChannel) - dwOffset(ePhysicalChannel))) > 0 Then
            ' Wrap back on itself. 
            If dwWrapCount(ePhysicalChannel) > 0 Then
                dblGain(ePhysicalChannel) = (dblMaxLength - dblMinLength) / (dblRawValues(ePhysicalChannel) + MAX_BITS + 1 - dwOffset(ePhysicalChannel))
            ElseIf dwWrapCount(ePhysicalChannel) < 0 Then
                dblGain(ePhysicalChannel) = (dblMaxLength - dblMinLength) / (dblRawValues(ePhysicalChannel) - MAX_BITS - 1 - dwOffset(ePhysicalChannel))
            Else
                dblGain(ePhysicalChannel) = (dblMaxLength - dblMinLength) / (dblRawValues(ePhysicalChannel) - dwOffset(ePhysicalChannel))
            End If
        End If
    End Sub

    Public Property MaxLength() As Double
        Get
            MaxLength = dblMaxLength
        End Get
        Set(ByVal value As Double)
            dblMaxLength = value
        End Set
    End Property

    Public Property MinLength() As Double
        Get
            MinLength = dblMinLength
        End Get
        Set(ByVal value As Double)
            dblMinLength = value
        End Set
    End Property

    Public Property OffsetNumberOfBits() As Integer
        Get
            OffsetNumberOfBits = dwOffset(ePhysicalChannel)
        End Get
        Set(ByVal value As Integer)
            dwOffset(ePhysicalChannel) = value
        End Set
    End Property

    Public Property Gain() As Double
        Get
            Gain = dblGain(ePhysicalChannel)
        End Get
        Set(ByVal value As Double)
            dblGain(ePhysicalChannel) = value
        End Set
    End Property

    Public Property IsAllocated() As Boolean
        Get
            IsAllocated = blnIsAllocated
        End Get
        Set(ByVal value As Boolean)
            blnIsAllocated = value
        End Set
    End Property

    ReadOnly Property UnfilteredCalibratedValue() As Double
        Get
            If Not IsAllocated Then Throw New ChannelNotAllocated
            If Not blnIsRead Then Throw New InputsNotRead
            ' For example, an uncalibrated value of 4100 with offset 100, gain 2 and MinLength 0
            ' gives (4100 - 100) * 2 + 0 = 8000.
            Return (dblUncalibratedValues(ePhysicalChannel) - dwOffset(ePhysicalChannel)) * dblGain(ePhysicalChannel) + dblMinLength
        End Get
    End Property

    ' An integer which holds the number of time this input has already been sampled
    Public Property FilterCounter() As Integer
        Get
            FilterCounter = dwFilterCnt
        End Get
        Set(ByVal value As Integer)
            dwFilterCnt = value
        End Set
    End Property
    '   Filtered RAM value
    Public Property FilteredAndCalibratedValue() As Double
        Get
            If dwFilterCnt > 0 Then ' First check whether filtering is required
                If arrNewValueAvailable(ePhysicalChannel) Then ' then check whether there is a new value to filter
                    ' A running average that weights the old value by (n-1)/n: with n = 3 and an
                    ' old value of 0, a sample of 300 gives 100, and a second 300 gives (200 +
                    ' 300) / 3 = 166.7. The shared flag is cleared on every read, so repeated
                    ' reads between samples return the same value, and other instances on the
                    ' channel miss the sample.
                    dblFilteredValue = (dblFilteredValue * (dwFilterCnt - 1) + UnfilteredCalibratedValue) / dwFilterCnt
                End If
                arrNewValueAvailable(ePhysicalChannel) = False
                Return dblFilteredValue
            Else
                Return UnfilteredCalibratedValue
            End If
        End Get
        Set(ByVal value As Double)
            ' Inverts the calibration, so a value of 8000 with MinLength 0, gain 2 and offset 100
            ' stores 4100. A zero or negative gain stores 0 instead. Because the flag is cleared,
            ' a filtering instance keeps its old average.
            If dblGain(ePhysicalChannel) > 0 Then
                dblUncalibratedValues(ePhysicalChannel) = (value - dblMinLength) / dblGain(ePhysicalChannel) + dwOffset(ePhysicalChannel)
            Else
                dblUncalibratedValues(ePhysicalChannel) = 0.0
            End If
            arrNewValueAvailable(ePhysicalChannel) = False
            blnIsRead = True
        End Set
    End Property
    '   The extension in encoder bits - the same value as sent by CAN
    Public Property RawValue() As Double
        Get
            If Not IsAllocated Then Throw New ChannelNotAllocated
            If Not blnIsRead Then Throw New InputsNotRead
            Return dblRawValues(ePhysicalChannel)
        End Get
        Set(ByVal value As Double)
            ' Writes to an unallocated channel are dropped without an exception.
            If blnIsAllocated Then
                dblRawValues(ePhysicalChannel) = value
                ConvertToLinearScale(ePhysicalChannel)
                blnIsRead = True
            End If
        End Set
    End Property

    Public Shared Sub ReadAllChannels()
        ' The exchange result is not checked, so inputs are marked read even when the exchange
        ' fails.
        GetExtensionToCan()
        blnIsRead = True
    End Sub

    ReadOnly Property IsOffline() As Boolean
        Get
            ' Offline is bit 0x100 of dwExtError, which this class never writes.
            IsOffline = (dwExtError And &H100) = &H100
        End Get
    End Property

    ReadOnly Property IsError() As Boolean
        Get
            IsError = (dblRawValues(ePhysicalChannel) > MAX_BITS) And (Not (dblRawValues(ePhysicalChannel) = DISCONNECTED_VALUE))
        End Get
    End Property

    ReadOnly Property IsDisconnected() As Boolean
        Get
            IsDisconnected = (dblRawValues(ePhysicalChannel) = DISCONNECTED_VALUE)
        End Get
    End Property

    ReadOnly Property IssueNumber() As String
        Get
            ' The result of the exchange is discarded, so after a failure, or with no hardware,
            ' the issue number comes from whatever bytes were last read.
            GetIssuesD2(2)
            Return Vers(dbBytesRead(3))
        End Get
    End Property

    Private Function GetIssuesD2(ByVal D1 As Integer) As Integer
        If dwNoHardware = 1 Then Return 1
        Dim dwSuccess As Integer
        dwBytesToWrite = 4
        outputBuffer(1) = 98
        outputBuffer(2) = 0
        outputBuffer(3) = D1
        dwBytesToRead = 12
        dwSuccess = DoAny()
        If dwSuccess = 0 Then Return 0
        Return 1
    End Function

    Private Shared Sub ConvertToLinearScale(ByVal Channel As PhysicalChannel)
        Dim dblRawValueDelta As Double
        Dim dwDeadBand As Double
        Dim dwZone As Integer
        dwZone = 0
        ' The dead band is 40 mm in bits, 40 / |gain| with the gain in mm per bit, so gain 0.5
        ' gives 80 bits on each side of the offset where no unrolling is done.
        dwDeadBand = MARGIN_mm / Math.Abs(dblGain(Channel))
        ' Rollover counting needs a previous sample, so it is skipped until inputs have been read
        ' once. A jump of more than 4095.5 counts, such as 8000 to 100, is taken as passing the
        ' rollover; slot 0 is the slot of channel One.
        If blnIsRead Then
            dblRawValueDelta = dblLastRawValues(0) - dblRawValues(0)
            If Math.Abs(dblRawValueDelta) > (MAX_BITS \ 2) + 0.5 Then
                dwWrapCount(0) = dwWrapCount(0) + Math.Sign(dblRawValueDelta)
            End If
        End If

        'if gain is positive, then increase in extension mm (bits) gives smaller raw value
        If dblGain(Channel) > 0 Then
            ' Unrolling depends on the offset, not on the rollover count. With offset 8000 and
            ' gain 0.5 the dead band is 80, so a raw value of 100 becomes 100 + 8191 + 1 = 8292,
            ' which is 146 mm above MinLength. A zero gain never unrolls.
            If dblRawValues(Channel) < (dwOffset(Channel) - dwDeadBand) _
                        And dblRawValues(Channel) >= 0 Then dwZone = 1
        ElseIf dblGain(Channel) < 0 Then
            ' Negative gain is the mirror case: with offset 100 and gain -0.5, a raw value of 8100
            ' is above 180 and becomes -92, and (-92 - 100) * -0.5 = 96 mm.
            If dblRawValues(Channel) > (dwOffset(Channel) + dwDeadBand) _
                        And dblRawValues(Channel) <= MAX_BITS Then dwZone = -1
        End If
        If dwZone > 0 Then
            dblUncalibratedValues(Channel) = dblRawValues(Channel) + (MAX_BITS * dwZone) + 1
        ElseIf dwZone < 0 Then
            dblUncalibratedValues(Channel) = (dblRawValues(Channel) + (MAX_BITS * dwZone)) - 1
        Else
            dblUncalibratedValues(Channel) = dblRawValues(Channel)
        End If
        dblLastRawValues(Channel) = dblRawValues(Channel)
        ' Marks the sample for the next FilteredAndCalibratedValue read.
        arrNewValueAvailable(Channel) = True
    End Sub

End Class

''' <summary>
''' Once full, each Add overwrites the oldest item; Head is the newest item and Tail the oldest.
''' With capacity 3 after adding a, b, c, d, the array holds d, b, c with NextFree at 1, so Tail is
''' b, Head is d, and enumeration yields b, c, d.
''' </summary>
Public Class GenericRingBuffer(Of T)
    Implements IEnumerable

    ' Simple Implementation of ring buffer

    Public Class IsEmpty
        Inherits Exception

        Public Sub New()

        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    ' Helper class for enumerating over the buffer
    Private Class BufferEnum
        Implements IEnumerator

        Public _buffer() As T
        Dim _position As Integer = -1
        Dim _nextFree As Integer
        Dim _number As Integer
        Dim _counter As Integer

        ''' <summary>
        ''' Shares the array but copies NextFree and the count, so later Adds can change the items
        ''' seen while the number of steps stays fixed.
        ''' </summary>
        Public Sub New(ByRef buffer() As T, ByVal nextFree As Integer, ByVal number As Integer)
            _buffer = buffer
            _nextFree = nextFree
            _number = number
            _counter = 0
        End Sub

        ' Need to store the original positions
        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            ' Not started 
            If _position < 0 Then
                ' Before the buffer is full the oldest item is at index 0; once it is full, the
                ' oldest is at NextFree, the next slot to be overwritten.
                If _number < _buffer.Length Then
                    _position = 0
                Else
                    _position = _nextFree
                End If
            Else
                _position = (_position + 1) Mod _buffer.Length
            End If
            _counter += 1
            ' Stops after exactly the captured count, so an empty buffer yields nothing.
            Return _counter <= _number
        End Function

        Public Sub Reset() Implements IEnumerator.Reset
            _position = -1
            _counter = 0
        End Sub

        Public ReadOnly Property Current() As Object Implements IEnumerator.Current
            Get
                Try
                    Return _buffer(_position)
                Catch e As System.IndexOutOfRangeException
                    ' The position will be out of range if the buffer is changed or is not initialised.
                    ' This also happens if the buffer is initialised with a default size
                    ' If this happens, we throw an InvalidOperationException, since MoveNext
                    ' must be called before Current
                    Throw New System.InvalidOperationException
                End Try
            End Get
        End Property

    End Class

    Private Buffer() As T
    Private NextFree As Integer
    Private Counter As Integer

    Public Sub New(ByVal length As Integer)
        ReDim Buffer(length - 1)
        NextFree = 0
        Counter = 0
    End Sub

    Public Sub Add(ByVal o As T)
        Buffer(NextFree) = o
        NextFree = (NextFree + 1) Mod Buffer.Length
        If Counter < Buffer.Length Then
            Counter += 1
        End If
    End Sub

    Public ReadOnly Property Head() As T
        Get
            If Counter <= 0 Then
                Throw New IsEmpty
            Else
                Dim dwHead As Integer
                ' The newest item sits just before NextFree, wrapping to the last slot when
                ' NextFree is 0.
                dwHead = NextFree - 1
                If dwHead < 0 Then
                    dwHead = Buffer.Length - 1
                End If
                Return Buffer(dwHead)
            End If
        End Get
    End Property

    Public ReadOnly Property Tail() As T
        Get
            If Counter <= 0 Then
                Throw New IsEmpty
            Else
                If Counter < Buffer.Length Then
                    Return Buffer(0)
                Else
                    Return Buffer(NextFree)
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return Counter
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
        Return New BufferEnum(Buffer, NextFree, Counter)
    End Function

End Class
