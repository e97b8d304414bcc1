' Serial I/O helpers for three ports (arms, turntable, sensors) that pass bytes through
' module-level buffers and counters shared by all ports. Before calling WriteToCommPort, callers
' fill outputBuffer and set dwBytesToWrite. Before calling ReadCommPort they set dwBytesToRead,
' and afterwards they take the result from dbBytesRead and dwBytesTransferred. ClearCommPort
' drains pending input into the same dbBytesRead and dwBytesTransferred, so it overwrites any
' earlier read result.
Option Explicit On

Imports System.Math
Imports System

Module RS232Funcs

    Public strPortNameA As String
    Public strPortNameT As String
    Public strPortNameS As String
    Public WithEvents hPortA As System.IO.Ports.SerialPort  'Arms' com port
    Public WithEvents hPortT As System.IO.Ports.SerialPort  'turntable
    Public WithEvents hPortS As System.IO.Ports.SerialPort  'sensors

    Public dwBytesTransferred As Integer
    Public dwBytesToRead As Integer
    Public dwBytesWritten As Integer
    Public dwBytesToWrite As Integer
    Const MAX_READ_RETRIES As Integer = 5

    ''' <summary>
    ''' An upper bound of 32 gives 33 bytes, so dwBytesToRead and dwBytesToWrite must stay at or
    ''' below 33.
    ''' </summary>
    Public dbBytesRead(32) As Byte
    Public outputBuffer(32) As Byte


    Public Function ClearCommPort(ByRef hSerialPort As System.IO.Ports.SerialPort) As Int32
        ' A 1 ms timeout makes the drain return almost at once when nothing is waiting, and both
        ' exits restore the timeout to 10 ms.
        hSerialPort.ReadTimeout = 1
        Try
            ' Takes up to 32 waiting bytes. It returns 1 if any arrived and 0 if the read timed
            ' out.
            dwBytesTransferred = hSerialPort.Read(dbBytesRead, 0, 32)
        Catch
            'Timeout Error
            hSerialPort.ReadTimeout = 10
            Return (0)
        End Try
        hSerialPort.ReadTimeout = 10
        Return (1)
    End Function
    Private Sub ReportComm(ByVal lpszMessage As String)
    End Sub
    Public Sub WriteToCommPort(ByRef hSerialPort As System.IO.Ports.SerialPort)
        Try
            ' Any exception is caught and passed to ReportComm, so a failed send never reaches the
            ' caller.
            hSerialPort.Write(outputBuffer, 0, dwBytesToWrite)
        Catch
            ReportComm("Error sending serial")
        End Try
    End Sub


    '=============================================================================================
    Public Function ReadCommPort(ByRef hSerialPort As System.IO.Ports.SerialPort) As Integer
        ' Reads dwBytesToRead bytes one at a time into dbBytesRead, always at least one. Each byte
        ' gets five attempts. Returns 0 on the fifth failure, with dwBytesTransferred holding the
        ' partial count, and 1 otherwise.
        Dim read_byte As Int32  'Actually byte
        Dim retryCount As Integer


        ' A 2 ms pause before the first attempt happens only for this board and build combination.
        If dwBoard = 2 And dwLormetraBuild = 0 Then
            Threading.Thread.Sleep(2)
        End If

        retryCount = 0
        dwBytesTransferred = 0
Read_Label:
        Try
            read_byte = hSerialPort.ReadByte
        Catch
            retryCount = retryCount + 1
            If retryCount < MAX_READ_RETRIES Then
                GoTo Read_Label
            Else
                Return (0)
            End If
        End Try

        ' ReadByte gives an Int32, and the mask keeps its low eight bits so that CByte cannot
        ' overflow.
        dbBytesRead(dwBytesTransferred) = CByte(read_byte And 255)
        dwBytesTransferred = dwBytesTransferred + 1
        retryCount = 0
        If dwBytesTransferred < dwBytesToRead Then
            GoTo Read_Label
        Else
            Return (1)
        End If
    End Function

End Module
