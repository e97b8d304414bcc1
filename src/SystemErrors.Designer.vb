<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SystemErrors
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btExit1 As System.Windows.Forms.Button
    Friend WithEvents Reload As System.Windows.Forms.Button
    Friend WithEvents Clear As System.Windows.Forms.Button
    Friend WithEvents ShowSystemErrors As System.Windows.Forms.Button
    Friend WithEvents SystemErrorsListBox As System.Windows.Forms.ListBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SystemErrorsListBox = New System.Windows.Forms.ListBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btExit1 = New System.Windows.Forms.Button()
        Me.Reload = New System.Windows.Forms.Button()
        Me.Clear = New System.Windows.Forms.Button()
        Me.ShowSystemErrors = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SystemErrorsListBox
        '
        Me.SystemErrorsListBox.BackColor = System.Drawing.Color.DarkGray
        Me.SystemErrorsListBox.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.SystemErrorsListBox.ForeColor = System.Drawing.Color.Black
        Me.SystemErrorsListBox.Location = New System.Drawing.Point(6, 18)
        Me.SystemErrorsListBox.Name = "SystemErrorsListBox"
        Me.SystemErrorsListBox.Size = New System.Drawing.Size(620, 300)
        Me.SystemErrorsListBox.TabIndex = 1
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(640, 480)
        Me.TabControl1.TabIndex = 18
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.DarkGray
        Me.TabPage1.Controls.Add(Me.SystemErrorsListBox)
        Me.TabPage1.Controls.Add(Me.btExit1)
        Me.TabPage1.Controls.Add(Me.Reload)
        Me.TabPage1.Controls.Add(Me.Clear)
        Me.TabPage1.Controls.Add(Me.ShowSystemErrors)
        Me.TabPage1.Location = New System.Drawing.Point(4, 42)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(632, 434)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "MAIN"
        '
        'btExit1
        '
        Me.btExit1.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Regular)
        Me.btExit1.Location = New System.Drawing.Point(484, 320)
        Me.btExit1.Name = "btExit1"
        Me.btExit1.Size = New System.Drawing.Size(112, 72)
        Me.btExit1.TabIndex = 4
        Me.btExit1.Text = "EXIT"
        '
        'Reload
        '
        Me.Reload.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Regular)
        Me.Reload.Location = New System.Drawing.Point(334, 320)
        Me.Reload.Name = "Reload"
        Me.Reload.Size = New System.Drawing.Size(112, 72)
        Me.Reload.TabIndex = 4
        Me.Reload.Text = "LOAD"
        '
        'Clear
        '
        Me.Clear.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Regular)
        Me.Clear.Location = New System.Drawing.Point(184, 320)
        Me.Clear.Name = "Clear"
        Me.Clear.Size = New System.Drawing.Size(112, 72)
        Me.Clear.TabIndex = 4
        Me.Clear.Text = "CLEAR"
        '
        'ShowSystemErrors
        '
        Me.ShowSystemErrors.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Regular)
        Me.ShowSystemErrors.Location = New System.Drawing.Point(34, 320)
        Me.ShowSystemErrors.Name = "ShowSystemErrors"
        Me.ShowSystemErrors.Size = New System.Drawing.Size(112, 72)
        Me.ShowSystemErrors.TabIndex = 4
        Me.ShowSystemErrors.Text = "SHOW"
        '
        'SystemErrors
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Regular)
        Me.Name = "SystemErrors"
        Me.Text = "System Errors"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
