' Loads a startup RTF file from the working directory into a read-only text box, finding it by
' name prefix through GetFileNameFromBaseName. If the file is missing or can't be read, a message
' box reports it and the form disposes itself inside the constructor.
Imports System.IO
Public Class StartupForm

    Private Const STARTUP_FILE_BASE_NAME As String = "NORVINIX Capacity Planner Startup"
    Private Const STARTUP_FILE_TYPE As String = "rtf"

    Public Sub New()
        InitializeComponent()
        Dim startupFileName As String
        startupFileName = Nothing
        Try
            ' Any exception while listing the directory is treated the same as no matching file.
            startupFileName = GetFileNameFromBaseName(STARTUP_FILE_BASE_NAME, STARTUP_FILE_TYPE)
        Catch
            startupFileName = Nothing
        End Try

        If startupFileName IsNot Nothing Then
            rTxtStartup.ReadOnly = True
            Try
                rTxtStartup.LoadFile(startupFileName)
                ' Puts the caret at the start with no text selected.
                rTxtStartup.Select(0, 0)
            Catch ex As ArgumentException
                MsgBox("Startup file is not ASCII or RTF")
                Dispose()
            Catch ex As IOException
                MsgBox("Startup file could not be loaded")
                Dispose()
            End Try
        Else
            MsgBox("NORVINIX Capacity Planner Startup file not found")
            Dispose()
        End If

    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dispose()
    End Sub
End Class
