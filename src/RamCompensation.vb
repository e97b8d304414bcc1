' Holds a shared two-level table of ram scaling rows, keyed first by nominal dipper angle and then
' by effective pressure, loads and saves it as a comma-separated file, and interpolates a scaling
' factor from it. FileRead range-checks each eight-field line, passes the values to CRC16 and
' fills the table; FileSave writes the table back, rereads it and records the resulting checksum.
' Compensation brackets the requested angle and pressure with GetHighLowKeys, interpolates with
' Interpolate, and keeps the rows and intermediate results it used for GetInUseScalingData,
' GetScaling and GetFinalScaling. Because the table is Shared, every instance reads and edits the
' same data, and constructing any instance empties it.
Imports System.IO

Public Class RamCompensation
  Implements System.Collections.IEnumerable

#Region "INIT"

  ''' <summary>
  ''' The file lives in strDir; FileRead and FileSave join the two with a backslash.
  ''' </summary>
  Private Const FileName As String = "RamCompensation.csv"

  ''' <summary>
  ''' Inclusive bounds applied through IsNumberInRange by FileRead and IsValid; LOH is checked
  ''' against the load bounds.
  ''' </summary>
  Private Const MAXPRESSURE As Integer = 400
  Private Const MINPRESSURE As Integer = 0
  Private Const MAXRAMLENGTH As Integer = 3000
  Private Const MINRAMLENGTH As Integer = 500
  Private Const MINSCALING As Double = -0.5
  Private Const MAXSCALING As Double = 1.5
  Private Const MINDIPPERANGLE As Double = -90
  Private Const MAXDIPPERANGLE As Double = 90
  Private Const MINEXTENSION As Integer = 3000
  Private Const MAXEXTENSION As Integer = 16000
  Private Const MINLOAD As Double = 0.0
  Private Const MAXLOAD As Double = 15000.0

  'static to stop wipeout at new()
  Friend Shared RamCompensations As System.Collections.Generic.SortedList(Of Double, BoomAngleStruct) = Nothing

  ''' <summary>
  ''' Empties every inner pressure list, then the outer list, then installs a new empty table. The
  ''' inner lists are cleared through a copied BoomAngleStruct, but the copy holds the same
  ''' SortedList reference, so the stored list is what gets cleared. Called by New and FileRead, so
  ''' either one discards all loaded data for every instance. Also resets FileHasError, which allows
  ''' FileSave again.
  ''' </summary>
  Private Sub Initialise()
    FileHasError = False

    If Not RamCompensations Is Nothing Then
      For Each BoomAngleKey As Double In RamCompensations.Keys
        Dim OneRamLock As BoomAngleStruct = RamCompensations(BoomAngleKey)
        OneRamLock.EffectivePressures.Clear()
      Next
      RamCompensations.Clear()
    End If
    RamCompensations = Nothing
    GC.Collect()
    RamCompensations = New SortedList(Of Double, BoomAngleStruct)
  End Sub

  ''' <summary>
  ''' Reading this structure from the table gives a copy, but EffectivePressures is a reference, so
  ''' adding to or clearing the copy's list changes the table itself; FileRead, Add and Initialise
  ''' rely on this.
  ''' </summary>
  Protected Friend Structure BoomAngleStruct
    Public EffectivePressures As SortedList(Of Double, ScalingData)
  End Structure

  ''' <summary>
  ''' One file row. NominalDipperAngle and Pressure are also the outer and inner keys it is stored
  ''' under. BoomExtension, Load and LOH are Integer, so FileRead rounds those columns with CInt,
  ''' e.g. "12.5" becomes 12 and "13.5" becomes 14.
  ''' </summary>
  Public Structure ScalingData
    Public NominalDipperAngle As Double
    Public Pressure As Double
    Public Scaling As Double
    Public RamLength As Double
    Public ActualDipperAngle As Double
    Public BoomExtension As Integer
    Public Load As Integer
    Public LOH As Integer
  End Structure

  ''' <summary>
  ''' CInt of Low is 0 and of High is 1, matching the array indexes used by Compensation and the
  ''' getters.
  ''' </summary>
  Public Enum eHighLow
    Low
    High
  End Enum

  Public Enum eParseState
    GetHeader
    GetDescription
    GetData
  End Enum

  ''' <summary>
  ''' Copies every ScalingData into a flat list when constructed, in angle order then pressure
  ''' order, so table changes made afterwards do not appear in an enumeration already started.
  ''' </summary>
  Private Class Iterator
    Implements System.Collections.IEnumerator

    Private Compensations As New List(Of ScalingData)
    Private _Position As Integer = -1

    Public Sub New()
      For Each RamAngle As Double In RamCompensation.RamCompensations.Keys
        For Each RamPressure As Double In RamCompensation.RamCompensations(RamAngle).EffectivePressures.Keys
          Dim Compensation As ScalingData = _
               RamCompensation.RamCompensations(RamAngle).EffectivePressures(RamPressure)
          Compensations.Add(Compensation)
        Next
      Next
    End Sub

    ''' <summary>
    ''' Position starts at -1, so the first call moves to item 0; returns False once past the last
    ''' item.
    ''' </summary>
    Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
      _Position += 1
      Return _Position < Compensations.Count
    End Function

    Public Sub Reset() Implements IEnumerator.Reset
      _Position = -1
    End Sub

    Public ReadOnly Property Current() As Object Implements IEnumerator.Current
      Get
        Try
          Return Compensations(_Position)
        Catch e As IndexOutOfRangeException
          Throw New InvalidOperationException()
        End Try
      End Get
    End Property

  End Class

  Public Class BadRamCompensationData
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

  Public Sub New()
    Me.Initialise()
  End Sub

#End Region

  ''' <summary>
  ''' Filled by Compensation: the first index is the angle bracket (Low/High), the second the
  ''' pressure bracket; Nothing where that angle had fewer than two pressures.
  ''' </summary>
  Private InUseScalingData(1, 1) As ScalingData?
  ''' <summary>
  ''' Scaling interpolated over pressure at the low (0) and high (1) bracketing angles;
  ''' InterpScaling is the result interpolated between these two.
  ''' </summary>
  Private InterpPressures(1) As Double
  Private InterpScaling As Double
  ''' <summary>
  ''' Set when FileRead rejects a line; FileSave refuses to write while it is True, and only
  ''' Initialise clears it.
  ''' </summary>
  Private FileHasError As Boolean

  ''' <summary>
  ''' Returns the next line from getstr unchanged.
  ''' </summary>
  Private Function Getline() As String
    Dim StepLine As String
    StepLine = getstr()
    Return (StepLine)
  End Function

  ''' <summary>
  ''' Bounds are inclusive, and the argument order is Max then Min. Text that is not a number is
  ''' out of range.
  ''' </summary>
  Private Function IsNumberInRange(ByVal _number As Object, ByVal _Max As Double, ByVal _Min As Double) As Boolean
    ' Because _number is Object, the comparisons below are late-bound, so a numeric string is
    ' compared by value.
    IsNumberInRange = IsNumeric(_number)
    If IsNumberInRange Then
      If _number < _Min Then
        IsNumberInRange = False
      End If
      If _number > _Max Then
        IsNumberInRange = False
      End If
    End If
  End Function

  ''' <summary>
  ''' Replaces the table with the file's contents; a missing file leaves the table empty with no
  ''' error. A bad field, a duplicate angle and pressure pair, or more than 500 lines throws
  ''' BadRamCompensationData and sets FileHasError; rows read before that stay in the table and the
  ''' checksum is not stored.
  ''' </summary>
  Public Sub FileRead()
    Initialise()

    Dim flgHasData As Boolean
    Dim strLine As String
    Dim strParams() As String
    Dim LineNo As Integer

    Dim PRESre As Double
    Dim NDAre As Double

    LineNo = 0
    flgHasData = False

    Dim FullPath As String = strDir & "\" & FileName
    If Not (IO.File.Exists(FullPath)) Then
      Exit Sub
    End If

    OurFileStreamRead = File.OpenText(FullPath)

    PRESre = 0.0
    NDAre = 0.0

    Dim ramcon As New ScalingData
    LineNo = 0
    ' dwLineNo and usCSum are zeroed before reading; LineNo copies dwLineNo after each getstr for
    ' the length limit and error messages, and usCSum becomes dwCSumRamCompensation after the
    ' loop.
    dwLineNo = 0
    usCSum = 0
    Try
      While True

        strLine = getstr()

        LineNo = dwLineNo

        'limit the number of 
        If LineNo > 500 Then
          FileHasError = True
          Throw New BadRamCompensationData(FileName & Microsoft.VisualBasic.vbCrLf & "File too long:" & LineNo)
        End If

        ' An empty string from getstr ends the read; a whitespace-only line passes this test and
        ' is skipped after Trim.
        If strLine = "" Then
          Exit While 'no more to read
        End If

        Dim TidiedLine As String = strLine.Trim

        If Not String.IsNullOrEmpty(TidiedLine) Then
          strParams = TidiedLine.Split(","c)

          ' Only lines with exactly eight comma-separated fields are parsed; other field counts
          ' are passed over. Each field is range-checked before conversion, and the first one that
          ' fails throws, naming the field and LineNo.
          If strParams.Length = 8 Then 'first line of data

            If IsNumberInRange(strParams(0), MAXDIPPERANGLE, MINDIPPERANGLE) Then
              NDAre = CDbl(strParams(0))
              ramcon.NominalDipperAngle = NDAre
            Else
              FileHasError = True
              Throw New BadRamCompensationData(FileName & Microsoft.VisualBasic.vbCrLf & "Nominal Dipper Angle at Line:" & LineNo)
            End If

            If IsNumberInRange(strParams(1), MAXPRESSURE, MINPRESSURE) Then
              PRESre = CDbl(strParams(1))
              ramcon.Pressure = PRESre
            Else
              FileHasError = True
              Throw New BadRamCompensationData(FileName & Microsoft.VisualBasic.vbCrLf & "Pressure at Line:" & LineNo)
            End If

            If IsNumberInRange(strParams(2), MAXSCALING, MINSCALING) Then
              ramcon.Scaling = CDbl(strParams(2))
            Else
              FileHasError = True
              Throw New BadRamCompensationData(FileName & Microsoft.VisualBasic.vbCrLf & "Scaling at Line:" & LineNo)
            End If

            If IsNumberInRange(strParams(3), MAXRAMLENGTH, MINRAMLENGTH) Then
              ramcon.RamLength = CDbl(strParams(3))
            Else
              FileHasError = True
              Throw New BadRamCompensationData(FileName & Microsoft.VisualBasic.vbCrLf & "Ram Length at Line:" & LineNo)
            End If
            If IsNumberInRange(strParams(4), MAXDIPPERANGLE, MINDIPPERANGLE) Then
              ramcon.ActualDipperAngle = CDbl(strParams(4))
            Else
              FileHasError = True
              Throw New BadRamCompensationData(FileName & Microsoft.VisualBasic.vbCrLf & "Actual Dipper Angle at Line:" & LineNo)
            End If
            If IsNumberInRange(strParams(5), MAXEXTENSION, MINEXTENSION) Then
              ramcon.BoomExtension = CInt(strParams(5))
            Else
              FileHasError = True
              Throw New BadRamCompensationData(FileName & Microsoft.VisualBasic.vbCrLf & "Boom Extension at Line:" & LineNo)
            End If

            If IsNumberInRange(strParams(6), MAXLOAD, MINLOAD) Then
              ramcon.Load = CInt(strParams(6))
            Else
              FileHasError = True
              Throw New BadRamCompensationData(FileName & Microsoft.VisualBasic.vbCrLf & "Load at Line:" & LineNo)
            End If

            If IsNumberInRange(strParams(7), MAXLOAD, MINLOAD) Then
              ramcon.LOH = CInt(strParams(7))
            Else
              FileHasError = True
              Throw New BadRamCompensationData(FileName & Microsoft.VisualBasic.vbCrLf & "LOH at Line:" & LineNo)
            End If

            ' flgHasData is never reset, so from here on it only records that a data row has been
            ' seen.
            flgHasData = True

            ' Values go to CRC16 in column order only after all eight fields passed their checks,
            ' so a rejected line contributes nothing.
            CRC16(NDAre)
            CRC16(PRESre)
            CRC16(ramcon.Scaling)
            CRC16(ramcon.RamLength)
            CRC16(ramcon.ActualDipperAngle)
            CRC16(ramcon.BoomExtension)
            CRC16(ramcon.Load)
            CRC16(ramcon.LOH)
          End If

        End If

        ' Every eight-field line reaching here passed all checks, since failures threw above.
        ' ramcon is a structure, so storing it copies the value, and reusing ramcon for the next
        ' line leaves earlier entries unchanged.
        If flgHasData AndAlso Not String.IsNullOrEmpty(TidiedLine) AndAlso strParams.Length = 8 Then
          If Not RamCompensations.ContainsKey(NDAre) Then
            Dim OneBoomAngle As New BoomAngleStruct
            OneBoomAngle.EffectivePressures = New SortedList(Of Double, ScalingData)
            OneBoomAngle.EffectivePressures.Add(PRESre, ramcon)
            RamCompensations.Add(NDAre, OneBoomAngle)
          Else
            ' Copies of the structure share the stored pressure list, so adding through
            ' OurOneBoomAngle updates the table without writing the structure back.
            Dim OneBoomAngle As BoomAngleStruct = RamCompensations(NDAre)
            If Not OneBoomAngle.EffectivePressures.ContainsKey(PRESre) Then
              Dim OurOneBoomAngle As BoomAngleStruct = RamCompensations(NDAre)
              OurOneBoomAngle.EffectivePressures.Add(PRESre, ramcon)
            Else
              FileHasError = True
              Throw New BadRamCompensationData(FileName & Microsoft.VisualBasic.vbCrLf & "Duplicate at Line:" & LineNo)
            End If
          End If
        End If

      End While
    Finally
      ' Closes the file on success and on a thrown error alike; only a normal finish reaches the
      ' checksum assignment.
      OurFileStreamRead.Close()
    End Try
    dwCSumRamCompensation = usCSum
  End Sub

  ''' <summary>
  ''' Writes a header, then one row per entry ordered by angle then pressure, built from the two
  ''' keys and the stored fields. It then calls FileRead to reload the file, copies the checksum
  ''' computed from the written rows into dwCSumRamCompensationF1 and calls SumsFileSave.
  ''' </summary>
  Public Sub FileSave()

    If FileHasError Then
      Throw New BadRamCompensationData("BadData: Ram Compensation file not saved")
    End If

    Dim flgHasData As Boolean = False
    Dim FullPath As String = strDir & "\" & FileName
    If (IO.File.Exists(FullPath)) Then
      ' Deleted first so AppendText starts a new file instead of extending the old one.
      File.Delete(FullPath)
    End If
    sw = File.AppendText(FullPath)
    Using sw
      sw.WriteLine("' Written at {0}", Format(DateTime.Parse(Now), "ddMMMyy HH:mm"))
      sw.WriteLine("2.0   ' strFormatVersion")
      sw.WriteLine("{0}   ' strMake", strMake)
      sw.WriteLine("{0}   ' strModel", strModel)
      sw.WriteLine("{0}   ' strSerNo", strSerNo)
      sw.WriteLine()
      sw.WriteLine()
      sw.WriteLine("'Dipper Nominal(deg), Effective Pressure (bar), Scaling, Ram Length(mm), Dipper Actual(deg), Extension(mm), Load(Kgs), LOH(Kgs)")
      For Each BoomAngleKey As Double In RamCompensations.Keys
        Dim OneRamADC As BoomAngleStruct = RamCompensations(BoomAngleKey)
        For Each RamPressureKey As Double In OneRamADC.EffectivePressures.Keys
          Dim ramLock As BoomAngleStruct = _
              RamCompensations(BoomAngleKey)
          Dim ram As ScalingData = ramLock.EffectivePressures(RamPressureKey)
          sw.Write(BoomAngleKey & ",")
          sw.Write(RamPressureKey & ",")
          sw.Write(ram.Scaling & ",")
          sw.Write(ram.RamLength & ",")
          sw.Write(ram.ActualDipperAngle & ",")
          sw.Write(ram.BoomExtension & ",")
          sw.Write(ram.Load & ",")
          sw.WriteLine(ram.LOH)
        Next
      Next
    End Using
    sw.Close()
    ' Reloading refreshes the table from what was written and recomputes dwCSumRamCompensation
    ' over those rows; a read error here throws before the checksum is copied.
    FileRead()
    dwCSumRamCompensationF1 = dwCSumRamCompensation
    SumsFileSave()
  End Sub

  ''' <summary>
  ''' Returns two adjacent keys bracketing _Param from an ascending list, which must hold at least
  ''' two keys. Values at or beyond either end get the end pair, so Interpolate extrapolates. With
  ''' keys 0, 10, 20: 12 gives (10, 20), 10 gives (10, 20), -5 gives (0, 10) and 25 gives (10, 20).
  ''' </summary>
  Private Function GetHighLowKeys(ByVal _Param As Double, ByVal _Keys As IList(Of Double)) As Double()
    Dim HiLoValues(1) As Double

    If _Param <= _Keys(0) Then
      HiLoValues(0) = _Keys(0)
      HiLoValues(1) = _Keys(1)
    ElseIf _Param >= _Keys(_Keys.Count - 1) Then
      HiLoValues(0) = _Keys(_Keys.Count - 2)
      HiLoValues(1) = _Keys(_Keys.Count - 1)
    Else
      Dim LowerKey As Double = _Keys(0)
      ' The first pass compares Keys(0) with itself and never matches; each later pass tests the
      ' half-open interval from LowerKey up to but not including HigherKey.
      For Each HigherKey As Double In _Keys
        If _Param >= LowerKey And _Param < HigherKey Then
          HiLoValues(0) = LowerKey
          HiLoValues(1) = HigherKey
          Exit For 'found the correct values
        End If
        LowerKey = HigherKey
      Next
    End If

    Return HiLoValues
  End Function
  ''' <summary>
  ''' Straight-line interpolation through (HiLoKeys(0), y1) and (HiLoKeys(1), y2). With keys (10,
  ''' 20), y1 0.8 and y2 1.2, _Param 12 gives pcr 0.2 and 0.88, while _Param 25 gives pcr 1.5 and
  ''' 1.4. Throws if either y is exactly zero or the two keys are equal.
  ''' </summary>
  Private Function Interpolate(ByVal _Param As Double, ByVal HiLoKeys() As Double, _
                               ByVal y1 As Double, ByVal y2 As Double) As Double

    If (y1 = 0 Or y2 = 0) Then Throw New BadRamCompensationData( _
    "Ram Compensation interpolator detected zero scaling limit")

    Dim x1 As Double = HiLoKeys(1) - HiLoKeys(0)
    Dim pcr As Double

    If x1 <> 0 Then
      pcr = (_Param - HiLoKeys(0)) / x1
    Else
      Throw New BadRamCompensationData( _
      "Ram Compensation interpolator detected duplicate entry")
    End If
    Interpolate = (y2 - y1) * pcr + y1
  End Function

  ''' <summary>
  ''' Returns a row used by the last Compensation call; Nothing before any call or where that angle
  ''' had fewer than two pressures.
  ''' </summary>
  Public Function GetInUseScalingData(ByVal BoomAngleHighLow As eHighLow, _
                                      ByVal PressureHighLow As eHighLow) As ScalingData?
    Return InUseScalingData(CInt(BoomAngleHighLow), CInt(PressureHighLow))
  End Function

  ''' <summary>
  ''' Scaling interpolated over pressure at the chosen bracketing angle in the last Compensation
  ''' call; 1.0 where that angle had a single pressure.
  ''' </summary>
  Public Function GetScaling(ByVal HighLow As eHighLow) As Double
    Return InterpPressures(CInt(HighLow))
  End Function

  Public Function GetFinalScaling() As Double
    Return InterpScaling
  End Function

  ''' <summary>
  ''' Example: angles 0 and 30; at 0, pressures 100 and 200 scale 0.9 and 1.1; at 30, they scale 1.0
  ''' and 1.2. BoomAngle 10 with pressure 150 gives 1.0 at angle 0 and 1.1 at angle 30, then 1.0 +
  ''' 0.1 × 10/30 ≈ 1.033. With fewer than two angles the result is 1.0.
  ''' </summary>
  Public Function Compensation(ByVal BoomAngle As Double, _
                               ByVal EffectivePressure As Double) As Double
    'returns ram scaling for current pressure
    'no checks for bad data, that's done in the step file processing
    Dim HiLoBoomKeys(1) As Double
    Dim HiLoPressureKeys(1) As Double
    ' Cleared first so rows from a previous call cannot be read back after this one.
    InUseScalingData(0, 0) = Nothing
    InUseScalingData(0, 1) = Nothing
    InUseScalingData(1, 0) = Nothing
    InUseScalingData(1, 1) = Nothing

    '1) interpolate on boom angle
    '   Boom angle to the nearest data set except when boom angle is
    '   greater than the highest known angle
    '2) interpolate for pressure within each boom angle
    '3) interpolate scaling for current pressure between known
    '   pressures using values from (2)
    If RamCompensations.Count >= 2 Then 'need at least two boom angles to interpolate
      'interpolate on boom angle first
      HiLoBoomKeys = GetHighLowKeys(BoomAngle, RamCompensations.Keys)

      ' An angle with a single pressure contributes 1.0 rather than its stored scaling.
      For BoomAngleHighLow As eHighLow = eHighLow.Low To eHighLow.High
        'interpolate for pressure now
        If RamCompensations(HiLoBoomKeys(CInt(BoomAngleHighLow))).EffectivePressures.Keys.Count >= 2 Then
          HiLoPressureKeys = GetHighLowKeys(EffectivePressure, _
                                            RamCompensations(HiLoBoomKeys(CInt(BoomAngleHighLow))).EffectivePressures.Keys)

          InterpPressures(CInt(BoomAngleHighLow)) = Interpolate(EffectivePressure, HiLoPressureKeys, _
                                                     RamCompensations(HiLoBoomKeys(CInt(BoomAngleHighLow))).EffectivePressures(HiLoPressureKeys(0)).Scaling, _
                                                     RamCompensations(HiLoBoomKeys(CInt(BoomAngleHighLow))).EffectivePressures(HiLoPressureKeys(1)).Scaling)

          InUseScalingData(CInt(BoomAngleHighLow), 0) = _
                RamCompensations(HiLoBoomKeys(CInt(BoomAngleHighLow))).EffectivePressures(HiLoPressureKeys(0))
          InUseScalingData(CInt(BoomAngleHighLow), 1) = _
                RamCompensations(HiLoBoomKeys(CInt(BoomAngleHighLow))).EffectivePressures(HiLoPressureKeys(1))
        Else
          'lone boom angle data
          InterpPressures(CInt(BoomAngleHighLow)) = 1.0
          InUseScalingData(CInt(BoomAngleHighLow), 0) = Nothing
          InUseScalingData(CInt(BoomAngleHighLow), 1) = Nothing
        End If
      Next

      ' Interpolate throws if either value is exactly zero, which a stored scaling of 0 or an
      ' interpolated result can produce.
      InterpScaling = Interpolate(BoomAngle, HiLoBoomKeys, _
                                  InterpPressures(0), InterpPressures(1))

      If dwEmulation = 1 Then
        Console.WriteLine("Interpolated Ram Scaling = " & Format(InterpScaling, "F2"))
      End If
    Else
      ' InUseScalingData stays Nothing here, while InterpPressures keeps the values from any
      ' earlier call.
      InterpScaling = 1.0
    End If
    Return (InterpScaling)
  End Function

  ''' <summary>
  ''' Inserts one row under its angle and pressure, creating the angle's inner list when needed, and
  ''' throws if that pair is already present. It does not range-check the row or touch FileHasError
  ''' or the checksum.
  ''' </summary>
  Public Sub Add(ByVal ScalingData As ScalingData)
    If Not RamCompensations.ContainsKey(ScalingData.NominalDipperAngle) Then
      Dim OneBoomAngle As New BoomAngleStruct
      OneBoomAngle.EffectivePressures = New SortedList(Of Double, ScalingData)
      OneBoomAngle.EffectivePressures.Add(ScalingData.Pressure, ScalingData)
      RamCompensations.Add(ScalingData.NominalDipperAngle, OneBoomAngle)
    Else
      Dim OurOneBoomAngle As BoomAngleStruct = RamCompensations(ScalingData.NominalDipperAngle)
      If Not OurOneBoomAngle.EffectivePressures.ContainsKey(ScalingData.Pressure) Then
        Dim AnotherBoomAngle As BoomAngleStruct = RamCompensations(ScalingData.NominalDipperAngle)
        AnotherBoomAngle.EffectivePressures.Add(ScalingData.Pressure, ScalingData)
      Else
        Throw New BadRamCompensationData(FileName & Microsoft.VisualBasic.vbCrLf & "Exists")
      End If
    End If
  End Sub

  ''' <summary>
  ''' Returns the first stored row, in angle then pressure order, whose nominal angle is within 1.0
  ''' and pressure within 0.5 of the argument, else Nothing; an argument of 10.8 and 150.4 matches a
  ''' row at 10 and 150. Any exception during the scan is swallowed and yields Nothing.
  ''' </summary>
  Public Function Nearest(ByVal ScalingData As ScalingData) As ScalingData?
    Dim BoomAngleIndex As Integer = -1
    Dim EffectivePressureIndex As Integer = -1
    Nearest = Nothing
    Try
      For index As Integer = 0 To RamCompensations.Keys.Count - 1
        For PressureIndex As Integer = 0 To _
            RamCompensations(RamCompensations.Keys(index)).EffectivePressures.Keys.Count - 1
          If Math.Abs(ScalingData.NominalDipperAngle - _
             RamCompensations(RamCompensations.Keys(index)).EffectivePressures( _
             RamCompensations(RamCompensations.Keys(index)).EffectivePressures.Keys(PressureIndex)). _
             NominalDipperAngle) <= 1.0 And Math.Abs(ScalingData.Pressure - _
             RamCompensations(RamCompensations.Keys(index)).EffectivePressures( _
             RamCompensations(RamCompensations.Keys(index)).EffectivePressures.Keys(PressureIndex)). _
             Pressure) <= 0.5 Then 'particular I/C angle, find ram compensation at locked pressure

            BoomAngleIndex = index
            EffectivePressureIndex = PressureIndex
            Nearest = _
            RamCompensations(RamCompensations.Keys(index)).EffectivePressures( _
            RamCompensations(RamCompensations.Keys(index)).EffectivePressures.Keys(PressureIndex))
            ' Leaves both loops at the first match.
            GoTo Exit_Routine 'are we there yet???  Not Standard Programming but saves lots of time
          End If
        Next
      Next
    Catch ex As Exception
    End Try
Exit_Routine:
  End Function

  ''' <summary>
  ''' Returns an empty string when every field is in range. Each failing check overwrites sMessage,
  ''' so only the last failing field is reported: an angle of 95 together with a LOH of 20000
  ''' returns only the LOH message.
  ''' </summary>
  Public Function IsValid(ByVal ScalingData As ScalingData) As String
    Dim sMessage As String = ""

    If Not IsNumberInRange(ScalingData.NominalDipperAngle, MAXDIPPERANGLE, MINDIPPERANGLE) Then
      sMessage = "Nominal dipper angle is out of range (" & Format(MINDIPPERANGLE, "N1") & " - " & _
      Format(MAXDIPPERANGLE, "N1") & ")"
    End If
    If Not IsNumberInRange(ScalingData.Pressure, MAXPRESSURE, MINPRESSURE) Then
      sMessage = "Pressure is out of range (" & Format(MINPRESSURE, "N1") & " - " & _
      Format(MAXPRESSURE, "N1") & ")"
    End If
    If Not IsNumberInRange(ScalingData.Scaling, MAXSCALING, MINSCALING) Then
      sMessage = "Scaling is out of range (" & Format(MINSCALING, "N1") & " - " & _
      Format(MAXSCALING, "N1") & ")"
    End If
    If Not IsNumberInRange(ScalingData.RamLength, MAXRAMLENGTH, MINRAMLENGTH) Then
      sMessage = "Ram Length is out of range (" & Format(MINRAMLENGTH, "N0") & " - " & _
      Format(MAXRAMLENGTH, "N0") & ")"
    End If
    If Not IsNumberInRange(ScalingData.ActualDipperAngle, MAXDIPPERANGLE, MINDIPPERANGLE) Then
      sMessage = "Actual dipper angle is out of range (" & Format(MINDIPPERANGLE, "N1") & " - " & _
      Format(MAXDIPPERANGLE, "N1") & ")"
    End If
    If Not IsNumberInRange(ScalingData.BoomExtension, MAXEXTENSION, MINEXTENSION) Then
      sMessage = "Boom extension is out of range (" & Format(MINEXTENSION, "N0") & " - " & _
      Format(MAXEXTENSION, "N0") & ")"
    End If
    If Not IsNumberInRange(ScalingData.Load, MAXLOAD, MINLOAD) Then
      sMessage = "Entered load is out of range (" & Format(MINLOAD, "N0") & " - " & _
      Format(MAXLOAD, "N0") & ")"
    End If
    If Not IsNumberInRange(ScalingData.LOH, MAXLOAD, MINLOAD) Then
      sMessage = "Calculated LOH is out of range (" & Format(MINLOAD, "N0") & " - " & _
      Format(MAXLOAD, "N0") & ")"
    End If
    Return sMessage
  End Function

  ''' <summary>
  ''' False only when this exact angle key exists with fewer than two pressures; an absent angle
  ''' counts as good. Compensation uses 1.0 for such a single-pressure angle.
  ''' </summary>
  Public Function IsGood(ByVal BoomAngle As Double) As Boolean
    IsGood = True
    If RamCompensations.ContainsKey(BoomAngle) AndAlso _
        RamCompensations(BoomAngle).EffectivePressures.Keys.Count < 2 Then
      IsGood = False
    End If
  End Function

  ''' <summary>
  ''' Finds the row whose stored nominal angle and pressure equal the argument's exactly, removes it
  ''' by index, and drops the angle once its last pressure is gone. No match leaves the table
  ''' unchanged, and exceptions during the search are swallowed.
  ''' </summary>
  Public Function Remove(ByVal ScalingData As ScalingData)
    Dim BoomAngleIndex As Integer = -1
    Dim EffectivePressureIndex As Integer = -1
    Try
      For index As Integer = 0 To RamCompensations.Keys.Count - 1
        For PressureIndex As Integer = 0 To _
            RamCompensations(RamCompensations.Keys(index)).EffectivePressures.Keys.Count - 1
          If ScalingData.NominalDipperAngle = _
             RamCompensations(RamCompensations.Keys(index)).EffectivePressures( _
             RamCompensations(RamCompensations.Keys(index)).EffectivePressures.Keys(PressureIndex)). _
             NominalDipperAngle And ScalingData.Pressure = _
             RamCompensations(RamCompensations.Keys(index)).EffectivePressures( _
             RamCompensations(RamCompensations.Keys(index)).EffectivePressures.Keys(PressureIndex)). _
             Pressure Then 'particular i/c angle, find pressure adc to remove
            BoomAngleIndex = index
            EffectivePressureIndex = PressureIndex
            GoTo Exit_Routine 'are we there yet???
          End If
        Next
      Next
    Catch ex As Exception
    End Try
Exit_Routine:
    ' Removal happens after the scan, so the lists are not altered while they are being indexed.
    If (BoomAngleIndex >= 0 And EffectivePressureIndex >= 0) Then
      RamCompensations(RamCompensations.Keys(BoomAngleIndex)).EffectivePressures.RemoveAt(EffectivePressureIndex)
      If RamCompensations(RamCompensations.Keys(BoomAngleIndex)).EffectivePressures.Keys.Count = 0 Then
        RamCompensations.RemoveAt(BoomAngleIndex)
      End If
    End If
  End Function

  ''' <summary>
  ''' Each call takes a fresh snapshot of the table as it stands now.
  ''' </summary>
  Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
    Return New Iterator()
  End Function

End Class
