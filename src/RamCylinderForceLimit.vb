' Holds a table that maps combined CoG angle in degrees to maximum ram cylinder force in kN, kept
' in a Shared SortedList keyed by angle. ReadFile loads and checks a CSV under strDir and feeds
' each row into the CRC16 checksum. WriteFile saves the table with a header, then re-reads it so
' the stored checksum matches the saved file. MaxCylinderForceKgF clamps to the end rows or
' interpolates linearly between the two bracketing angles, then converts to kgf. Because the list
' is Shared, constructing any instance or calling ReadFile clears it for every instance and for
' the enumerator.
Option Explicit On

Imports System.Math
Imports System.Drawing
Imports System.Windows.Forms
Imports System

Public Class RamCylinderForceLimit
    Implements System.Collections.IEnumerable

    Const FileName As String = "RamCylinderForceLimits.csv"
    ' make the Xmax & Xmin values public so unwanted values can be caught
    Public Const MINCOGANGLE As Double = -90.0
    Public Const MAXCOGANGLE As Double = 90.0
    ''' <summary>
    ''' Forces are in kN, and both pairs of limits are checked inclusively on each data line in
    ''' ReadFile.
    ''' </summary>
    Public Const MINFORCEKN As Double = 0.0
    Public Const MAXFORCEKN As Double = 5000.0

    ''' <summary>
    ''' Each entry also stores its own angle key, so the enumerator and WriteFile can use the value
    ''' alone.
    ''' </summary>
    Structure ForceLimitData
        Dim AlphaAngle As Double
        Dim FcylMax As Double
    End Structure
    ''' <summary>
    ''' Indexes into the two-element array returned by GetHighLowKeys.
    ''' </summary>
    Public Enum eHighLow
        Low = 0
        High = 1
    End Enum

    ' The Slist contains the cylinder forces, set by the cog angle
    ' The cog angle is converted to the link lengths
    ' the link lengths for each cylinder are set
    Friend Shared ForceLimits As SortedList(Of Double, ForceLimitData)
    ''' <summary>
    ''' Belongs to the instance: ReadFile sets it just before each BadData it throws, and it stays
    ''' set until the next Initialise, so WriteFile refuses to save.
    ''' </summary>
    Dim FileHasError As Boolean

    Private Sub Initialise()
        FileHasError = False
        ForceLimits = New SortedList(Of Double, ForceLimitData)()
    End Sub

    Public Sub New()
        Initialise()
    End Sub

    ''' <summary>
    ''' Bounds are inclusive, and the arguments run Max before Min. Callers pass the split text
    ''' fields, and text that is not a number is out of range.
    ''' </summary>
    Private Function IsNumberInRange(ByVal _number As String, ByVal _Max As Double, ByVal _Min As Double) As Boolean
        IsNumberInRange = IsNumeric(_number)
        If IsNumberInRange Then
            ' The String is converted to Double for these comparisons, so with limits -90 and 90
            ' the text "-90" passes and "-90.5" fails.
            If _number < _Min Then
                IsNumberInRange = False
            End If
            If _number > _Max Then
                IsNumberInRange = False
            End If
        End If
    End Function

    Public Sub ReadFile()
        Dim TestString As String
        Dim DataElements() As String
        Dim strFileName As String
        ' Clearing first means a missing file returns with an empty table and no checksum update.
        Initialise()
        Dim res As Boolean
        Dim Val As Boolean = False
        Dim LineNumber As Integer = 0
        Dim datafound As Boolean = False

        Dim items As ForceLimitData
        strFileName = strDir & "\" & FileName
        If Not System.IO.File.Exists(strFileName) Then
            Exit Sub
        End If
        OurFileStreamRead = System.IO.File.OpenText(strFileName)

        items = New ForceLimitData
        LineNumber = 0
        ' Both counters are reset here. After each getstr call, dwLineNo is taken as the current
        ' line, and usCSum builds up through CRC16.
        dwLineNo = 0
        usCSum = 0
        Try
            Do
                TestString = getstr()
                LineNumber = dwLineNo
                ' More than 500 lines is rejected as bad data.
                If LineNumber > 500 Then
                    FileHasError = True
                    Throw New BadData(FileName & ControlChars.NewLine & "File too long:" & LineNumber)
                End If
                ' Only an empty string from getstr ends the loop, which otherwise never exits.
                If TestString = "" Then
                    Exit Do
                End If
                Dim strCleaned As String
                strCleaned = TestString.Trim()
                If Not String.IsNullOrEmpty(strCleaned) Then
                    DataElements = strCleaned.Split(New [Char]() {","c})
                    ' Lines that do not split into exactly two fields are skipped without error.
                    If DataElements.Length = 2 Then
                        res = IsNumberInRange(DataElements(0), MAXCOGANGLE, MINCOGANGLE)
                        If res Then
                            items.AlphaAngle = CDbl(DataElements(0))
                        Else
                            ' Catch the derror
                            FileHasError = True
                            Throw New BadData(FileName & ControlChars.NewLine & "Combined Cog Angle at Line:" & LineNumber)
                        End If
                        res = IsNumberInRange(DataElements(1), MAXFORCEKN, MINFORCEKN)
                        If res Then
                            items.FcylMax = CDbl(DataElements(1))
                        Else
                            FileHasError = True
                            Throw New BadData(FileName & ControlChars.NewLine & "Max Cylinder Force at Line:" & LineNumber)
                        End If
                        datafound = True
                        ' Both values of every accepted row go into usCSum in file order, so
                        ' changing a value or the row order changes the checksum.
                        CRC16(items.AlphaAngle)
                        CRC16(items.FcylMax)
                    End If
                End If
                ' AndAlso stops at datafound while it is still False, so DataElements is not read
                ' before the first data row has assigned it.
                If datafound AndAlso Not String.IsNullOrEmpty(strCleaned) AndAlso DataElements.Length = 2 Then
                    ' A repeated angle, for example two rows at 10, throws on the second row
                    ' instead of overwriting the first.
                    If Not ForceLimits.ContainsKey(items.AlphaAngle) Then
                        ForceLimits.Add(items.AlphaAngle, items)
                    Else
                        FileHasError = True
                        Throw New BadData(FileName & ControlChars.NewLine & "Duplicate at Line:" & LineNumber)
                    End If
                End If
            Loop Until False
        Finally
            OurFileStreamRead.Close()
        End Try
        dwCSumRamCylinderLimits = usCSum
    End Sub

    Public Sub WriteFile()
        Dim strFileName As String

        Dim ForceLimitData As ForceLimitData
        strFileName = strDir & "\" & FileName
        If FileHasError Then
            Throw New BadData("BadData: Ram Cylinder Force Limits file not saved")
        End If
        Dim Val As Boolean = False

        ' Deleting before AppendText makes the file start empty.
        If System.IO.File.Exists(strFileName) Then
            System.IO.File.Delete(strFileName)
        End If
        sw = System.IO.File.AppendText(strFileName)
        Using sw

            ' The timestamp is written as day, abbreviated month, two-digit year and 24-hour time.
            sw.WriteLine("' Written at {0}", Format(DateTime.Parse(Now), "ddMMMyy HH:mm"))
            sw.WriteLine(strFormatVersion & "   ' strFormatVersion")
            sw.WriteLine("{0}   ' strMake", strMake)
            sw.WriteLine("{0}   ' strModel", strModel)
            sw.WriteLine("{0}   ' strSerNo", strSerNo)
            sw.WriteLine()
            sw.WriteLine()

            sw.WriteLine("'Combined CoG Angle(deg), Max Cylinder Force(kN)")

            Dim angKey As Double
            ' SortedList keys come in ascending order, so rows are written by increasing angle.
            For Each angKey In ForceLimits.Keys
                ForceLimitData = ForceLimits(angKey)
                sw.Write(ForceLimitData.AlphaAngle & ",")
                sw.WriteLine(ForceLimitData.FcylMax)
            Next

        End Using
        sw.Close()
        ' Re-reading the saved file rebuilds the table and its checksum from disk. That checksum
        ' is then copied to the F1 copy, and SumsFileSave persists it.
        ReadFile()
        dwCSumRamCylinderLimitsF1 = dwCSumRamCylinderLimits
        SumsFileSave()
    End Sub

    Public ReadOnly Property NumberOfEntries() As Integer
        Get
            NumberOfEntries = ForceLimits.Count
        End Get
    End Property

    ''' <summary>
    ''' Unlike ReadFile, this does no range check, and an existing angle is replaced rather than
    ''' rejected.
    ''' </summary>
    Public Sub Add(ByVal CogAngle As Double, ByVal ForceCylinder As Double)
        Dim ForceLimit As ForceLimitData
        ForceLimit.AlphaAngle = CogAngle
        ForceLimit.FcylMax = ForceCylinder
        If ForceLimits.ContainsKey(CogAngle) Then
            ForceLimits.Remove(CogAngle)
        End If
        ForceLimits.Add(CogAngle, ForceLimit)
    End Sub

    Public Sub Remove(ByVal CogAngle As Double)
        If ForceLimits.ContainsKey(CogAngle) Then
            ForceLimits.Remove(CogAngle)
        End If
    End Sub

    ''' <summary>
    ''' Needs at least two keys. For keys 0, 10, 20 and a parameter of 12, the loop skips (0,0) and
    ''' (0,10) and returns {10, 20}. A parameter at or past either end returns the two end keys.
    ''' </summary>
    Private Function GetHighLowKeys(ByVal _Param As Double, ByVal _Keys As IList(Of Double)) As Double()
        ' Calculate the high and low kys that bracket the parameter value
        'Note Low/High are specific items of class Enum eHighLow
        GetHighLowKeys = New Double(1) {}
        Dim HighLowKeys As Double() = GetHighLowKeys

        If _Param <= _Keys(0) Then
            HighLowKeys(0) = _Keys(0)
            HighLowKeys(1) = _Keys(1)
        ElseIf _Param >= _Keys(_Keys.Count - 1) Then
            HighLowKeys(0) = _Keys(_Keys.Count - 2)
            HighLowKeys(1) = _Keys(_Keys.Count - 1)
        Else
            ' the test is _param < _Keys(index) so we only need to initialise the start value p
            Dim p As Double = _Keys(0)
            Dim q As Double
            For Each q In _Keys
                If _Param >= p And _Param < q Then
                    HighLowKeys(0) = p
                    HighLowKeys(1) = q
                    Exit For
                End If
                p = q
            Next
        End If
    End Function

    ''' <summary>
    ''' m is the fraction of the way from the low key to the high key. For keys {10, 20}, y1 = 800
    ''' and y2 = 600, a parameter of 12 gives m = 0.2 and a result of 760. A zero force at either
    ''' bracket throws, even though 0 kN is accepted on load.
    ''' </summary>
    Private Function Interpolate(ByVal _Param As Double, ByVal HiLoKeys() As Double, ByVal y1 As Double, ByVal y2 As Double) As Double
        ' y = mx + c => y = m(x-x0) + y0 where low/high parad is the point at which x1,y1 are known
        Dim m, xHiLow As Double
        If (y1 = 0 Or y2 = 0) Then
            Throw New BadData("Ram Cylinder Force interpolator detected zero scaling limit")
        End If
        xHiLow = (HiLoKeys(eHighLow.High) - HiLoKeys(eHighLow.Low))
        If xHiLow <> 0 Then
            m = (_Param - HiLoKeys(eHighLow.Low)) / xHiLow
        Else
            Throw New BadData("Ram Cylinder Force interpolator detected duplicate entry")
        End If

        Return (y2 - y1) * m + y1
    End Function

    Public Function MaxCylinderForceKgF(ByVal CogAngle As Double) As Double
        Dim keys(1) As Double
        Dim ymmLimit As Double = 0.0
        Dim yLimit As ForceLimitData

        ' With two or more rows, angles at or beyond either end take that end row's force. For
        ' keys -30 to 40, an angle of 60 uses the 40 degree force, and only angles strictly inside
        ' the range are interpolated.
        If ForceLimits.Count >= 2 Then
            ' if the alpha input is less than the first key or greater than the last
            ' set the max value to the value of the first or last force limit
            If CogAngle <= ForceLimits.Keys(0) Or CogAngle >= ForceLimits.Keys(ForceLimits.Keys.Count - 1) Then
                If CogAngle <= ForceLimits.Keys(0) Then
                    yLimit = ForceLimits(ForceLimits.Keys(0))
                    ymmLimit = yLimit.FcylMax
                ElseIf CogAngle >= ForceLimits.Keys(ForceLimits.Keys.Count - 1) Then
                    yLimit = ForceLimits(ForceLimits.Keys(ForceLimits.Keys.Count - 1))
                    ymmLimit = yLimit.FcylMax
                End If

            Else
                ' get the alpha high/low values
                keys = GetHighLowKeys(CogAngle, ForceLimits.Keys)
                ' interpolate from the straight line equation for the low value above (0.0) and this (AlphaAngle)
                ymmLimit = Interpolate(CogAngle, keys, ForceLimits(keys(0)).FcylMax, ForceLimits(keys(1)).FcylMax)
            End If

        ElseIf ForceLimits.Count = 1 Then
            ' set the lowest & highest angles to equal the given force limit
            ' ( univ joint may not have sufficient specified values to hold a validity for interpolation)
            yLimit = ForceLimits(ForceLimits.Keys(0))
            ymmLimit = yLimit.FcylMax
        End If

        ' The emulation printout shows kN before conversion.
        If dwEmulation = 1 Then
            Console.WriteLine("Interpolated Max Cylinder Force (KN) = " & Format(ymmLimit, "F2"))
        End If
        ' Example: 800 kN gives 800 × 1000 × 0.10197 ≈ 81577 kgf.
        MaxCylinderForceKgF = ymmLimit * KgsForcePerNewton * 1000.0    ' convert to N and kgF
    End Function


    ''' <summary>
    ''' Each call builds a new iterator holding its own snapshot of the table.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return New Iterator()
    End Function

    ''' <summary>
    ''' The constructor copies every entry in ascending angle order, so Add or Remove after creation
    ''' does not change an enumeration already in progress.
    ''' </summary>
    Private Class Iterator
        Implements IEnumerator

        Private _ForceLimits As New List(Of ForceLimitData)
        Private _Position As Integer = -1

        Public Sub New()
            For Each key As Double In ForceLimits.Keys
                Dim ForceLimit As ForceLimitData = ForceLimits(key)
                _ForceLimits.Add(ForceLimit)
            Next key
        End Sub

        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            _Position += 1
            ' Returns False once the position passes the last copied entry, so an empty table ends
            ' on the first call.
            Return (_Position < _ForceLimits.Count)
        End Function

        Public Sub Reset() Implements IEnumerator.Reset
            _Position = -1
        End Sub

        Public ReadOnly Property Current() As Object Implements IEnumerator.Current
            Get
                Try
                    ' ForceLimitData is a structure, so Current returns a boxed copy and changing
                    ' it does not touch the table.
                    Return _ForceLimits(_Position)
                Catch ex As IndexOutOfRangeException
                    ' Translate to the InvalidOperationException that IEnumerator.Current is documented to throw.
                    Throw New InvalidOperationException()
                End Try
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Thrown by ReadFile, WriteFile and Interpolate. Messages from ReadFile carry the file name
    ''' and the offending line number.
    ''' </summary>
    Public Class BadData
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

End Class
