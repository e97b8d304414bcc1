' A form that shows the shared error log in a list box and lets the user reload it, clear it, or
' turn reporting on and off. The list box is refilled from ReportSystemErrors.reportArray on load
' and on Reload, so entries added while the form is open appear only after a reload. The toggle
' button's caption is HIDE while reporting is on and SHOW while it is off. On exit the state is
' copied to dwSystemErrorsOn as 1 or 0.
Option Explicit On

Imports System.Drawing.Printing
Public Class SystemErrors

    Private Sub SystemErrors_LoadListBox()
        Dim reportString As String
        ' Clearing first stops a reload from appending the same entries twice.
        SystemErrorsListBox.Items.Clear()
        For Each reportString In ReportSystemErrors.reportArray
            SystemErrorsListBox.Items.Add(reportString)
        Next
        SystemErrorsListBox.Refresh()
    End Sub
    Private Sub SystemErrors_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If ReportSystemErrors.reportSystemErrorsOn Then
            ShowSystemErrors.Text = "HIDE"
        Else
            ShowSystemErrors.Text = "SHOW"
        End If
        TabControl1.TabIndex = 1
        SystemErrors_LoadListBox()
    End Sub
    Private Sub SystemErrors_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Every repaint moves the form back to frmForm1's top-left corner.
        Me.Left = frmForm1.Left
        Me.Top = frmForm1.Top
    End Sub
    Private Sub Reload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reload.Click
        SystemErrors_LoadListBox()
    End Sub
    Private Sub Clear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Clear.Click
        ' This empties the shared log itself, not only the display.
        ReportSystemErrors.ClearList()
        SystemErrorsListBox.Items.Clear()
    End Sub

    Private Sub ShowSystemErrors_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShowSystemErrors.Click
        ' The new state is read back through reportSystemErrorsOn to choose the caption.
        ReportSystemErrors.setSystemErrorsOn = Not ReportSystemErrors.reportSystemErrorsOn
        If ReportSystemErrors.reportSystemErrorsOn Then
            ShowSystemErrors.Text = "HIDE"
        Else
            ShowSystemErrors.Text = "SHOW"
        End If
    End Sub

    Private Sub ReportSystemErrorExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btExit1.Click
        ' Only the Exit button copies the state to dwSystemErrorsOn; closing the form any other
        ' way leaves it unchanged.
        dwSystemErrorsOn = If(ReportSystemErrors.reportSystemErrorsOn, 1, 0)
        Me.Close()
    End Sub

End Class
