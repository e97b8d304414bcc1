' Persists five status values to status.dat in strExeDir and restores them on start-up.
' StatusFileSave compares each live value with its Save copy and updates the copy. It rewrites the
' file only when at least one value differs. StatusFileRead sets strExeDir from strDir, then reads
' the values back in the same order they are written and seeds the Save copies. StatusFileSave
' relies on strExeDir, which StatusFileRead assigns.
Imports System.IO
Imports System.Math
Imports System.Security.Cryptography

Partial Public Module Module2

    ''' <summary>
    ''' The bounds (1) give a two-element array, indexes 0 and 1.
    ''' </summary>
    Public NoGradientWarningLimits() As ctlNorvinixLimitsSetup.DirectionLimits = New ctlNorvinixLimitsSetup.DirectionLimits(1) {}

    Public blnInDataModeScreen As Boolean = False
    Public blnexceptionsExceeded As Boolean = False

    Public Sub StatusFileSave()
        Dim iChange As Integer
        Dim filename As String
        Dim FirmwareFile As System.IO.StreamWriter

        ' Any single mismatch sets the flag, and every Save copy is refreshed either way. For
        ' example, if only dwLoRail goes from 0 to 1, the file is rewritten once and the next call
        ' writes nothing.
        iChange = 0
        If Not (dwLogIconSave = dwLogIcon) Then
            iChange = 1
        End If

        dwLogIconSave = dwLogIcon
        If Not (dwRoadRailErrorSave = dwRoadRailError) Then
            iChange = 1
        End If
        dwRoadRailErrorSave = dwRoadRailError
        If Not (dwLoRailSave = dwLoRail) Then
            iChange = 1
        End If
        dwLoRailSave = dwLoRail
        If Not (dwRailGearAllowSave = dwRailGearAllow) Then
            iChange = 1
        End If
        dwRailGearAllowSave = dwRailGearAllow
        If Not (dwAltDipFitSave = dwAltDipFit) Then
            iChange = 1
        End If

        dwAltDipFitSave = dwAltDipFit

        If iChange = 0 Then Exit Sub
        filename = strExeDir & "\status.dat"
        ' Deleting first makes AppendText start an empty file instead of adding to the old
        ' contents.
        If File.Exists(filename) Then File.Delete(filename)

        ' Create or open the specified file.
        FirmwareFile = File.AppendText(filename)
        Using FirmwareFile
            FirmwareFile.WriteLine("' Written at {0}", Format(Date.Now, "ddMMMyy HH:mm:ss"))
            FirmwareFile.WriteLine("{0}   ' current dataexe", "dataexe")

            FirmwareFile.WriteLine("{0}   ' dwLogIcon, logging status", dwLogIcon)
            FirmwareFile.WriteLine("{0}   ' dwRoadRailError, Road - rail gear error", dwRoadRailError)
            FirmwareFile.WriteLine("{0}   ' dwLoRail, 1 = low rail operation/output", dwLoRail)
            FirmwareFile.WriteLine("{0}   ' dwRailGearAllow, allow rail gear direction", dwRailGearAllow)
            FirmwareFile.WriteLine("{0}   ' dwAltDipFit, 1=jib is fitted", dwAltDipFit)

        End Using
    End Sub

    Public Sub StatusFileRead()
        Dim filename As String
        Dim Inputstr As String


        strExeDir = strDir
        filename = strExeDir & "\status.dat"
        If Not File.Exists(filename) Then Exit Sub
        OurFileStreamRead = File.OpenText(filename)

        dwLineNo = 1
        ' The getint calls follow the order of StatusFileSave's value lines. Seeding each Save
        ' copy from the file means the next save writes only after a real change.
        Inputstr = RTrim(getstr())
        getint(dwLogIcon)
        dwLogIconSave = dwLogIcon
        getint(dwRoadRailError)
        dwRoadRailErrorSave = dwRoadRailError
        getint(dwLoRail)
        dwLoRailSave = dwLoRail
        getint(dwRailGearAllow)
        dwRailGearAllowSave = dwRailGearAllow
        getint(dwAltDipFit)
        dwAltDipFitSave = dwAltDipFit
        OurFileStreamRead.Close()
        Exit Sub

    End Sub

    Public dsErrorBoxOld As String = ""
    Public dsErrorBox As String = ""

End Module
