''' <summary>
''' Keeps a Shared rolling log of at most 30 error strings and drops the oldest entry when a new one
''' arrives at the limit. Each entry is prefixed with Str of a counter that runs 0 to 30 and then
''' wraps to 0, so numbers repeat across the log. While reporting is switched off, calls return
''' without logging. reportArray hands out the live list, so readers see later changes.
''' </summary>
Public Class ReportSystemErrors

    Public Const MAX_SYSTEM_ERRORS As Integer = 30
    Public Shared rci3ReadCommPort As Boolean = False
    Private Shared systemErrorsOn As Boolean = True
    Private Shared ListSystemErrors As New ArrayList
    Private Shared errorNumber As Integer = 0
    Public Shared Sub ReportSystemError(ByVal errorString As String)
        If Not systemErrorsOn Then Exit Sub
        If ListSystemErrors.Count >= MAX_SYSTEM_ERRORS Then
            ListSystemErrors.RemoveAt(0)
        End If
        ListSystemErrors.Add(Str(errorNumber) & " " & errorString)
        errorNumber = If(errorNumber < MAX_SYSTEM_ERRORS, errorNumber + 1, 0)
    End Sub

    Public Shared Sub ClearList()
        ListSystemErrors.Clear()
    End Sub

    Public Shared ReadOnly Property reportArray() As ArrayList
        Get
            reportArray = ListSystemErrors
        End Get
    End Property
    Public Shared ReadOnly Property reportSystemErrorsOn() As Boolean
        Get
            reportSystemErrorsOn = systemErrorsOn
        End Get
    End Property
    Public Shared WriteOnly Property setSystemErrorsOn() As Boolean
        Set(ByVal value As Boolean)
            systemErrorsOn = value
        End Set
    End Property
End Class
