''' <summary>
''' Loads a boom load-limit table from limitings.csv in strDir into a three-level sorted map
''' (inclination, then boom angle, then extension, giving load), writes it back, and answers limit
''' queries by interpolating in that map. LimitFileRead parses the file with a small state machine,
''' range-checks each value, feeds every accepted value to CRC16 for a checksum, and ends with
''' HavePairs, which demands at least two keys at every level. LimitFileSave refuses to run after a
''' failed read, writes the table out, then rereads it so the stored checksum matches the file
''' before SumsFileSave runs. BoomLimit brackets roll, boom angle and extension each between two
''' neighbouring keys and interpolates linearly, extension first, then boom angle, then roll.
''' </summary>
Public Class BoomLimits

#Region " Member Variables "

    ''' <summary>
    ''' Set from the line that follows the header marker and written back unchanged by
    ''' LimitFileSave; holds a placeholder until a file is read.
    ''' </summary>
    Private DataDescription As String
    ''' <summary>
    ''' Set by every read or validation failure and cleared only by Initialise; while it is set,
    ''' LimitFileSave throws instead of writing.
    ''' </summary>
    Private FileHasError As Boolean
    ''' <summary>
    ''' Keyed by inclination, then boom angle, then extension, with SortedList keeping every level
    ''' ascending, which GetHighLowKeys relies on.
    ''' </summary>
    Private Limitings As SortedList(Of Integer, BoomAngleStruct) = Nothing

#End Region

#Region " Initialisation "

    ''' <summary>
    ''' Resets state before every read. Limitings(iRoll) yields a copy of the structure, but the
    ''' copy holds the same SortedList references, so clearing through it empties the lists stored
    ''' in the table. The table is then replaced by a new empty list, so a later read never merges
    ''' into old entries.
    ''' </summary>
    Private Sub Initialise()

        FileHasError = False
        DataDescription = "File Not Loaded"
        If Limitings IsNot Nothing Then
            '
            ' Zap the tree
            '
            Dim iRoll As Integer
            Dim iBoom As Integer
            For Each iRoll In Limitings.Keys
                With Limitings(iRoll)
                    For Each iBoom In .Extensions.Keys
                        '
                        ' Zap the loads
                        '
                        With Limitings(iRoll).Extensions(iBoom)
                            .Loads.Clear()
                        End With
                    Next
                    '
                    ' Zap the extensions
                    '
                    .Extensions.Clear()
                End With
            Next
            '
            ' Zap the booms
            '
            Limitings.Clear()
        End If
        Limitings = Nothing
        GC.Collect()
        '
        ' Start from Scratch
        '
        Limitings = New SortedList(Of Integer, BoomAngleStruct)

    End Sub

#End Region

#Region " Structure "

    ''' <summary>
    ''' Maps extension to load for one inclination and boom angle.
    ''' </summary>
    Private Structure ExtensionStruct
        Dim Loads As SortedList(Of Integer, Double)
    End Structure

    ''' <summary>
    ''' Extensions is keyed by boom angle, each entry holding that angle's extension-to-load list.
    ''' </summary>
    Private Structure BoomAngleStruct
        Dim Extensions As SortedList(Of Integer, ExtensionStruct)
    End Structure

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Leaves an empty table, so BoomLimit throws through HavePairs until LimitFileRead succeeds.
    ''' </summary>
    Public Sub New()
        Initialise()
    End Sub

#End Region

#Region " Import/Export "

    Private Function Getline() As String

        Getline = getstr()

    End Function

    ''' <summary>
    ''' Bounds come maximum first, then minimum. A non-numeric string returns False; otherwise the
    ''' string is converted to a number for both comparisons, and both bounds are inclusive, so
    ''' ("10", 10, 0) is True and ("10.5", 10, 0) is False.
    ''' </summary>
    Private Function IsNumberInRange(ByVal _number As String, _
                                     ByVal _Max As Integer, _
                                     ByVal _Min As Integer) As Boolean

        IsNumberInRange = True
        If Not IsNumeric(_number) Then
            Return False
        End If
        If _number < _Min Then IsNumberInRange = False
        If _number > _Max Then IsNumberInRange = False

    End Function

    ''' <summary>
    ''' Lines up to the header marker are skipped and the next line is the description. After that,
    ''' a single-field line sets the current inclination and each three-field line adds boom angle,
    ''' extension and load under it; lines with any other field count are ignored. Any error throws
    ''' BadLimitingsData with FileHasError set, and entries added before the error stay in the
    ''' table.
    ''' </summary>
    Public Sub LimitFileRead()

        ' Discards the previous table before the file is even checked, so a failed read never
        ' leaves old data in place.
        Initialise()

        Dim Inclination As Integer
        Dim BoomAngle As Integer
        Dim Extension As Integer
        Dim AreaLoad As Integer
        Dim bEof As Boolean = False
        Dim tempstring As String
        Dim temparray() As String
        Dim lastLineRead As Integer
        Dim LineRead As String
        Dim eState As eParseState
        Dim bProcess As Boolean
        Dim bDuplicate As Boolean = False

        lastLineRead = 0
        eState = eParseState.GetHeader
        bProcess = False
        Dim sLimitFileName As String
        sLimitFileName = strDir & "\limitings.csv"
        ' A missing file throws before any stream is opened, so the Finally below is not involved.
        If Not (System.IO.File.Exists(sLimitFileName)) Then
            FileHasError = True
            Throw New BadLimitingsData("Limitings.csv" & vbCrLf & _
                                       "File not found")
        End If
        OurFileStreamRead = System.IO.File.OpenText(sLimitFileName)
        Inclination = 0
        BoomAngle = 0
        Extension = 3550         ' Default value in case of missing entry
        AreaLoad = 22180         ' Default value in case of missing entry
        lastLineRead = 0
        ' dwLineNo is read after each getstr call for error messages and the 1000-line cap; usCSum
        ' is the checksum copied to dwCSumLimiting after a successful read.
        dwLineNo = 0
        usCSum = 0
        Try
            Do
                LineRead = getstr()
                lastLineRead = dwLineNo
                ' Once the line counter passes 1000 the read fails with an exception that carries
                ' no message.
                If lastLineRead > 1000 Then
                    FileHasError = True
                    Throw New BadLimitingsData()
                End If
                ' An empty string from getstr ends the loop; the Trim check below separately skips
                ' whitespace-only lines.
                If LineRead = "" Then
                    bEof = True
                End If
                If Not bEof Then

                    Select Case eState

                        Case eParseState.GetHeader
                            ' Only an exact match of the whole line switches state; until then
                            ' every line is ignored.
                            If LineRead = "[Palfinger Data]" Then eState = eParseState.GetDescription
                            Exit Select

                        Case eParseState.GetDescription
                            ' Whatever line follows the marker becomes the description, even if it
                            ' looks like data.
                            DataDescription = LineRead
                            eState = eParseState.GetData
                            Exit Select

                        Case eParseState.GetData
                            bProcess = False
                            tempstring = LineRead.Trim
                            If Not String.IsNullOrEmpty(tempstring) Then
                                ' A one-field line sets the inclination for every later triple
                                ' until the next such line; triples that come before any such line
                                ' go under inclination 0, its starting value.
                                temparray = tempstring.Split(",")
                                '
                                ' Roll only 
                                '
                                If temparray.Length = 1 Then
                                    ' Inclination must lie between 0 and 10 inclusive.
                                    If IsNumberInRange(temparray(0), 10, 000) Then
                                        Inclination = CType(temparray(0), Integer)
                                    Else
                                        FileHasError = True
                                        Throw New BadLimitingsData("Limitings.csv" & vbCrLf & _
                                                  "Inclination at Line:" & lastLineRead)
                                    End If
                                End If
                                '
                                ' Expecting 3 parameters,
                                ' Boom Angle,Extension,Load
                                '
                                If temparray.Length = 3 Then


                                    ' Accepted ranges: boom angle -140 to 90, extension 1000 to 16000,
                                    ' load 1 to 30000. A field that is not a number is out of range.
                                    If IsNumberInRange(temparray(0), 090, -140) Then
                                        BoomAngle = CType(temparray(0), Integer)
                                    Else
                                        FileHasError = True
                                        Throw New BadLimitingsData("Limitings.csv" & vbCrLf & _
                                                   "Boom Angle at Line:" & lastLineRead)
                                    End If
                                    If IsNumberInRange(temparray(1), 16000, 1000) Then
                                        Extension = CType(temparray(1), Integer)
                                    Else
                                        FileHasError = True
                                        Throw New BadLimitingsData("Limitings.csv" & vbCrLf & _
                                                   "Extension at Line:" & lastLineRead)
                                    End If
                                    If IsNumberInRange(temparray(2), 30000, 1) Then
                                        AreaLoad = CType(temparray(2), Integer)
                                    Else
                                        FileHasError = True
                                        Throw New BadLimitingsData("Limitings.csv" & vbCrLf & _
                                                   "Load at Line:" & lastLineRead)
                                    End If
                                    ' Reached only after all three fields pass, since any failure
                                    ' throws first. The checksum takes the three values in file
                                    ' order, so reordering lines or fields changes it even when
                                    ' the table is the same.
                                    bProcess = True
                                    CRC16(BoomAngle)
                                    CRC16(Extension)
                                    CRC16(AreaLoad)


                                End If
                            End If
                            ' A new inclination gets a fresh boom-angle list and extension list; a
                            ' new boom angle under a known inclination gets a fresh extension
                            ' list; a known boom angle just gains the extension. Repeated
                            ' inclination or boom-angle lines therefore merge rather than fail.
                            If bProcess AndAlso temparray.Length = 3 Then
                                If Not (Limitings.ContainsKey(Inclination)) Then
                                    Dim BoomAngleX As BoomAngleStruct = Nothing
                                    Dim ExtensionX As ExtensionStruct = Nothing
                                    ExtensionX.Loads = New SortedList(Of Integer, Double)
                                    BoomAngleX.Extensions = New SortedList(Of Integer, ExtensionStruct)
                                    ExtensionX.Loads.Add(Extension, AreaLoad)
                                    BoomAngleX.Extensions.Add(BoomAngle, ExtensionX)
                                    Limitings.Add(Inclination, BoomAngleX)
                                Else
                                    ' With on a structure copy still reaches the stored lists,
                                    ' because the copy shares their references.
                                    With Limitings(Inclination)
                                        If Not (.Extensions.ContainsKey(BoomAngle)) Then
                                            Dim BoomAngleX As BoomAngleStruct = Nothing
                                            Dim ExtensionX As ExtensionStruct = Nothing
                                            ExtensionX.Loads = New SortedList(Of Integer, Double)
                                            BoomAngleX.Extensions = New SortedList(Of Integer, ExtensionStruct)
                                            ExtensionX.Loads.Add(Extension, AreaLoad)
                                            BoomAngleX.Extensions.Add(BoomAngle, ExtensionX)
                                            ' The new extension list is added straight into the
                                            ' stored boom-angle list for this inclination.
                                            Limitings(Inclination).Extensions.Add(BoomAngle, ExtensionX)
                                        Else
                                            With Limitings(Inclination)
                                                With .Extensions(BoomAngle)
                                                    If Not (.Loads.ContainsKey(Extension)) Then
                                                        Limitings(Inclination).Extensions(BoomAngle).Loads.Add(Extension, AreaLoad)
                                                    Else
                                                        ' A duplicate means the same inclination, boom angle
                                                        ' and extension; the load value is not compared.
                                                        FileHasError = True
                                                        Throw New BadLimitingsData("Limitings.csv" & vbCrLf & _
                                                                   "Duplicate at Line:" & lastLineRead)
                                                    End If
                                                End With
                                            End With
                                        End If
                                    End With

                                End If

                            End If
                            Exit Select

                    End Select

                End If
            Loop Until bEof
            ' HavePairs sits inside the Try, so its exception also passes through Finally and the
            ' checksum below is not stored.
            HavePairs()
        Finally
            OurFileStreamRead.Close()
        End Try
        ' Reached only when the whole read and HavePairs threw nothing.
        dwCSumLimiting = usCSum

    End Sub

    ''' <summary>
    ''' Interpolation needs two bracketing keys at every level, so this throws unless every boom
    ''' angle has at least two extensions, every inclination at least two boom angles, and there are
    ''' at least two inclinations. Checks run innermost first for each inclination in ascending
    ''' order, so the first shortfall found is reported; an empty table fails only on the final
    ''' count.
    ''' </summary>
    Private Sub HavePairs()

        For Each _Inclination As Integer In Limitings.Keys
            For Each _BoomAngle As Integer In Limitings(_Inclination).Extensions.Keys
                With Limitings(_Inclination).Extensions(_BoomAngle)
                    If .Loads.Count < 2 Then
                        FileHasError = True
                        Throw New BadLimitingsData("Limitings.csv" & vbCrLf & _
                                   "Insufficient Extensions at Roll, Boom:" & vbCrLf & _
                                    _Inclination.ToString & ", " & _BoomAngle.ToString)
                    End If
                End With
            Next
            If Limitings(_Inclination).Extensions.Count < 2 Then
                FileHasError = True
                Throw New BadLimitingsData("Limitings.csv" & vbCrLf & _
                   "Insufficient Boom Angles at Roll:" & vbCrLf & _
                    _Inclination.ToString)
            End If
        Next
        If Limitings.Count < 2 Then
            FileHasError = True
            Throw New BadLimitingsData("Limitings.csv" & vbCrLf & _
          "Insufficient Roll Angle entries")
        End If

    End Sub

    ''' <summary>
    ''' Writes the in-memory table to limitings.csv, replacing the file, then rereads it with
    ''' LimitFileRead so the table and dwCSumLimiting reflect what was written. That checksum is
    ''' copied to dwCSumLimitingFl and saved by SumsFileSave; if the reread throws, both steps are
    ''' skipped.
    ''' </summary>
    Public Sub LimitFileSave()


        If FileHasError Then
            Throw New BadLimitingsData("BadData: Limitings file not saved")
        End If
        Dim bDuplicate As Boolean = False
        Dim Load As Double
        Dim sLimitFileName As String
        Dim _Inclination As Integer
        Dim _BoomAngle As Integer
        Dim _Extension As Integer
        sLimitFileName = strDir & "\limitings.csv"
        ' Deleting first makes AppendText start a new file rather than extend the old one.
        If System.IO.File.Exists(sLimitFileName) Then
            System.IO.File.Delete(sLimitFileName)
        End If
        sw = System.IO.File.AppendText(sLimitFileName)
        Using sw
            ' Lines before the marker are skipped by LimitFileRead's GetHeader state, so this
            ' preamble is not part of the table or its checksum.
            sw.WriteLine("' Written at {0}", Format(DateTime.Parse(CStr(Now)), "ddMMMyy HH:mm"))
            sw.WriteLine("2.0   ' strFormatVersion")
            sw.WriteLine("{0}   ' strMake", strMake)
            sw.WriteLine("{0}   ' strModel", strModel)
            sw.WriteLine("{0}   ' strSerNo", strSerNo)
            sw.WriteLine()
            sw.WriteLine("[Palfinger Data]")
            sw.WriteLine(DataDescription)
            ' Entries are written in ascending key order at every level, so a reread feeds CRC16
            ' in that order.
            For Each _Inclination In Limitings.Keys
                sw.WriteLine(_Inclination & "' Vehicle inclination " & _Inclination & " deg")
                sw.WriteLine("' Boom Angle(deg),Extn(mm),Load(kg)")
                With Limitings(_Inclination)
                    For Each _BoomAngle In .Extensions.Keys
                        With Limitings(_Inclination).Extensions(_BoomAngle)
                            For Each _Extension In .Loads.Keys
                                Load = .Loads(_Extension)
                                sw.WriteLine(_BoomAngle & "," & _Extension & "," & Load)
                            Next
                        End With
                    Next
                    sw.WriteLine(" ")
                End With
            Next
        End Using
        sw.Close()
        '
        ' Reload it to check it is OK
        '
        LimitFileRead()
        dwCSumLimitingFl = dwCSumLimiting
        SumsFileSave()

    End Sub

#End Region

#Region " Interpolate "

    ''' <summary>
    ''' Returns two adjacent keys from an ascending list that bracket _Param. Below the first key it
    ''' returns the first two, and at or past the last it returns the last two, so Interpolate
    ''' extrapolates from the end pair. The list needs at least two keys, which HavePairs ensures.
    ''' </summary>
    Private Function GetHighLowKeys(ByVal _Param As Double, _
                                    ByVal _Keys As IList(Of Integer)) As Integer()

        Dim HighLowLimit(1) As Integer
        If _Param <= _Keys(0) Then
            '
            ' Zero Boom Angle
            '
            HighLowLimit(0) = _Keys(0)
            HighLowLimit(1) = _Keys(1)
        ElseIf _Param >= _Keys(_Keys.Count - 1) Then
            '
            ' Max Boom Angle
            '
            HighLowLimit(0) = _Keys(_Keys.Count - 2)
            HighLowLimit(1) = _Keys(_Keys.Count - 1)
        Else
            '
            ' Other Boom Angle
            '
            Dim _Low As Integer = _Keys(0)
            Dim _High As Integer
            For Each _High In _Keys
                If _Param >= _Low And _
                   _Param < _High Then
                    HighLowLimit(0) = _Low
                    HighLowLimit(1) = _High
                    Exit For
                Else
                    _Low = _High
                End If
            Next
        End If
        Return HighLowLimit

    End Function

    ''' <summary>
    ''' Linear interpolation between (HiLoKeys(0), y1) and (HiLoKeys(1), y2), extrapolating when
    ''' _Param lies outside them. For keys 1000 and 3000, loads 2000 and 1000, and _Param 2500, the
    ''' multiplier is 0.75 and the result is 1250.
    ''' </summary>
    Private Function Interpolate(ByVal _Param As Double, _
                                 ByVal HiLoKeys() As Integer, _
                                 ByVal y1 As Double, _
                                 ByVal y2 As Double) As Double


        '
        '   dy       dx
        '   --   =   --
        '   y2-y1    x2
        '
        '   dy = (y2 - y1) * x / x2  where x2 = hilo(1)-hilo(0)
        '   y = y1 + dy
        '
        If y1 = 0 Or _
           y2 = 0 Then
            Throw New BadLimitingsData("Limitings interpolator detected zero load limit")
        End If
        Dim _Multiplier As Double
        Dim x2 As Double = HiLoKeys(1) - HiLoKeys(0)
        ' GetHighLowKeys returns distinct sorted-list keys, so x2 is zero only if a caller passes
        ' two equal keys.
        If x2 <> 0 Then
            _Multiplier = ((_Param - HiLoKeys(0)) / x2)
        Else
            Throw New BadLimitingsData("Limitings interpolator detected duplicate entry")
        End If
        Interpolate = ((y2 - y1) * _Multiplier) + y1

    End Function

    ''' <summary>
    ''' Indexes the two-element bracket arrays: Low for the lower key, High for the upper.
    ''' </summary>
    Private Enum eHighLow
        Low = 0
        High = 1
    End Enum

    ''' <summary>
    ''' States of the LimitFileRead parser, in the order the file moves through them.
    ''' </summary>
    Public Enum eParseState
        GetHeader = 0
        GetDescription = 1
        GetData = 2
    End Enum

    ''' <summary>
    ''' Thrown for a missing file, a parse or range error, a duplicate, too few entries, and
    ''' interpolator failures.
    ''' </summary>
    Public Class BadLimitingsData
        Inherits Exception
        Sub New()
        End Sub
        Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    ''' <summary>
    ''' Gets its result by interpolating across the table. For each of the two bracketing
    ''' inclinations, it interpolates along extension at each of the two bracketing boom angles,
    ''' then across those boom angles; the two results are then interpolated across roll. That makes
    ''' four extension steps, two boom-angle steps and one roll step.
    ''' </summary>
    Public Function BoomLimit(ByVal AbsRoll As Double, _
                              ByVal BoomAngle As Double, _
                              ByVal Extension As Double, _
                              ByVal MinExtension As Double) As Double

        Dim _Extension As Double = Extension
        Dim HiLorollKeys(1) As Integer
        Dim HiLoBoomKeys0(1) As Integer
        Dim HiLoBoomKeys1(1) As Integer

        Dim BoomAngleLoad(1) As Double
        Dim RollLoad(1) As Double
        Dim _InterpolatedBoomLimit As Double

        ' Throws if no valid table is loaded, including the empty one left by the constructor.
        HavePairs()
        ' Extensions below MinExtension are raised to it; there is no upper clamp, so larger
        ' values extrapolate.
        If Extension < MinExtension Then
            _Extension = MinExtension
        End If
        '
        ' Get the high low inclinations where the vehicle is standing
        '
        HiLorollKeys = GetHighLowKeys(AbsRoll, Limitings.Keys)
        '
        '
        ' For 1st pass _RollIndex = 0 will represent the low roll entry
        '             _RollIndex = 1 will represent the high roll entry
        '
        Dim _RollIndex As eHighLow
        For _RollIndex = eHighLow.Low To eHighLow.High
            '
            '  Get the high low Boom Angles for a given Roll angle
            '
            HiLoBoomKeys0 = GetHighLowKeys(BoomAngle, Limitings(HiLorollKeys(_RollIndex)).Extensions.Keys)
            '
            ' For 1st pass _BoomIndex = 0 will represent the low Boom Angles
            '             _BoomIndex = 1 will represent the high Boom Angles
            '
            Dim _BoomIndex As eHighLow
            For _BoomIndex = eHighLow.Low To eHighLow.High
                '
                ' For a given Roll Angle and given Boom Angle, get the hi-low extensions
                '
                HiLoBoomKeys1 = GetHighLowKeys(_Extension, Limitings(HiLorollKeys(_RollIndex)).Extensions(HiLoBoomKeys0(_BoomIndex)).Loads.Keys)
                '
                ' For a given Roll Angle and given Boom Angle, interpolate the extension load.
                '
                BoomAngleLoad(_BoomIndex) = Interpolate(_Extension, _
                                                        HiLoBoomKeys1, _
                                                        Limitings(HiLorollKeys(_RollIndex)).Extensions(HiLoBoomKeys0(_BoomIndex)).Loads(HiLoBoomKeys1(0)), _
                                                        Limitings(HiLorollKeys(_RollIndex)).Extensions(HiLoBoomKeys0(_BoomIndex)).Loads(HiLoBoomKeys1(1)))
            Next
            '
            ' For a given Roll Angle, interpolate the boom angle load.
            '
            RollLoad(_RollIndex) = Interpolate(BoomAngle, HiLoBoomKeys0, BoomAngleLoad(0), BoomAngleLoad(1))
        Next
        '
        ' Interpolate the Roll Angle load
        '
        _InterpolatedBoomLimit = Interpolate(AbsRoll, HiLorollKeys, RollLoad(0), RollLoad(1))
        ' When dwEmulation is 1 the result is also printed to the console, rounded to two
        ' decimals.
        If dwEmulation = 1 Then
            Console.WriteLine("InterpolatedBoomLimit = " & Format(_InterpolatedBoomLimit, "F2"))
        End If
        Return _InterpolatedBoomLimit

    End Function

#End Region

End Class
