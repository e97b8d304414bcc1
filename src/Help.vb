' Closes this form when its OK button is clicked.
Imports Microsoft.Win32
Public Class Help
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Close()
    End Sub
End Class
