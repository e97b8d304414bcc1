' Shows a modal message dialog whose buttons depend on a MsgBoxStyle and which closes itself after
' a timeout. Show arms TimerMsg, pads short text with leading line breaks, picks and labels the
' buttons, stores the style in ShownStyle and then blocks in ShowDialog. Each button handler, and
' the timer tick, stops the timer and sets DialogResult, which ends ShowDialog; ShownStyle decides
' whether that result is Yes/No or OK/Cancel.
Imports System.ComponentModel

Public Class Msg
    Dim ShownStyle As MsgBoxStyle

    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub Msg_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        ' On closing, stop the timeout timer
        TimerMsg.Enabled = False

    End Sub
    
    Public Overloads Function Show(ByVal lblMsgText As String, _
        Optional ByVal Shown As MsgBoxStyle = MsgBoxStyle.OkOnly, _
        Optional ByVal Timeout As Integer = 10000, _
                          Optional ByVal OKCText As String = "Ok", _
                          Optional ByVal CancelText As String = "Cancel") As DialogResult

        ' Timeout is in milliseconds and must be positive for the timer; it is armed before
        ' ShowDialog so the countdown starts as the dialog opens.
        TimerMsg.Interval = Timeout
        TimerMsg.Enabled = True

        ' The second check sees the already padded text, so 20 characters become 22 and then 24
        ' with two breaks, while 26 become 28 and get only one.
        If Len(lblMsgText) < 84 Then lblMsgText = vbCrLf + lblMsgText
        If Len(lblMsgText) < 28 Then lblMsgText = vbCrLf + lblMsgText

        lblMsg.Text = lblMsgText
        If Shown = MsgBoxStyle.OkOnly Then
            btnOkC.Visible = False
            btnCancel.Visible = False
            btnOk.Visible = True
        ElseIf Shown = MsgBoxStyle.Information Then
            btnOkC.Visible = False
            btnCancel.Visible = False
            btnOk.Visible = False
        ElseIf Shown = MsgBoxStyle.YesNo Then
            btnOkC.Visible = True
            btnCancel.Visible = True
            btnOk.Visible = False
            btnOkC.Text = "YES"
            btnCancel.Text = "NO"
        Else
            btnOkC.Visible = True
            btnCancel.Visible = True
            btnOk.Visible = False
            btnOkC.Text = OKCText
            btnCancel.Text = CancelText
        End If
        ' Kept for the button and timer handlers, which run after Show has handed control to
        ' ShowDialog.
        ShownStyle = Shown
        Return ShowDialog()

    End Function

    ''' <summary>
    ''' The timer tick shares this handler, so a timeout returns No for YesNo and Cancel for every
    ''' other style, including OkOnly and Information.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click, TimerMsg.Tick
        TimerMsg.Enabled = False
        If ShownStyle = MsgBoxStyle.YesNo Then
            DialogResult = DialogResult.No
        Else
            DialogResult = DialogResult.Cancel
        End If

    End Sub

    Private Sub btnOkC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkC.Click
        TimerMsg.Enabled = False
        If ShownStyle = MsgBoxStyle.YesNo Then
            DialogResult = DialogResult.Yes
        Else
            DialogResult = DialogResult.OK
        End If

    End Sub
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        TimerMsg.Enabled = False
        DialogResult = DialogResult.OK
    End Sub
End Class
