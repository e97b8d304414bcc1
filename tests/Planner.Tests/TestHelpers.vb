Imports System.Linq

''' <summary>
''' Answers the modal dialogs that the program opens while a test drives it, as a user would: it
''' clicks the dialog's OK button and keeps the text that the dialog showed.
''' </summary>
Friend Class DialogAnswerer
    Implements IDisposable

    Public ReadOnly Seen As New List(Of String)
    ''' <summary>What the user types into a dialog that asks for a value, before OK.</summary>
    Public Entry As String
    Private WithEvents TickTimer As New Timer With {.Interval = 100}

    Public Sub New()
        TickTimer.Start()
    End Sub

    Private Sub TickTimer_Tick(sender As Object, e As EventArgs) Handles TickTimer.Tick
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
            Seen.Add(TextOf(dialog))
            Dim box = AllControls(dialog).OfType(Of TextBox)().FirstOrDefault()
            If Entry IsNot Nothing AndAlso box IsNot Nothing Then box.Text = Entry
            Dim ok = AllControls(dialog).OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso b.Text.ToUpper() = "OK")
            If ok IsNot Nothing Then ok.PerformClick() Else dialog.DialogResult = DialogResult.Cancel
        Next
    End Sub

    Public Shared Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Private Shared Function TextOf(dialog As Form) As String
        ' A MessageBox draws its text itself and keeps it in a field of its own.
        Dim drawn = dialog.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.DeclaredOnly).
            Where(Function(f) f.FieldType Is GetType(String)).Select(Function(f) CStr(f.GetValue(dialog)))
        Return dialog.Text & ": " & String.Join(" ", AllControls(dialog).Where(Function(c) Not TypeOf c Is Button).Select(Function(c) c.Text).Concat(drawn))
    End Function

    ''' <summary>Lets the form's timers and dialogs run until the condition holds.</summary>
    Public Shared Sub PumpUntil(condition As Func(Of Boolean), Optional seconds As Integer = 30)
        Dim until = Date.Now.AddSeconds(seconds)
        While Not condition() AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TickTimer.Dispose()
    End Sub
End Class

''' <summary>Starts Form1 as My.MyApplication does and waits until it is ready for input.</summary>
Friend Module PlannerStart
    Public Function StartPlanner(answerer As DialogAnswerer) As Form1
        ' A new process starts with the stabilisers stowed; only the check box's handler sets them.
        Module2.dwStabDuty = 0 : Module2.dwStabPatt = 0
        Dim frm As New Form1
        frm.Show()
        DialogAnswerer.PumpUntil(Function() frm.Enabled AndAlso frm.Timer1.Enabled)
        Return frm
    End Function
End Module
