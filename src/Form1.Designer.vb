Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtPickLoad As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtAttachLoad As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblTotalLoad As System.Windows.Forms.Label
    Friend WithEvents lblTargetLoad As System.Windows.Forms.Label
    Friend WithEvents chkStabiliser As System.Windows.Forms.CheckBox
    Friend WithEvents btnRoadUse As System.Windows.Forms.RadioButton
    Friend WithEvents btnRailUse As System.Windows.Forms.RadioButton
    Friend WithEvents btnLULUse As System.Windows.Forms.RadioButton
    Friend WithEvents chkAxleLock As System.Windows.Forms.CheckBox
    Friend WithEvents txtHeightMax As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlCantBack As System.Windows.Forms.Panel
    Friend WithEvents pnlCant As System.Windows.Forms.Panel
    Friend WithEvents btnCantUD As System.Windows.Forms.RadioButton
    Friend WithEvents pnlGradBack As System.Windows.Forms.Panel
    Friend WithEvents pnlGrad As System.Windows.Forms.Panel
    Friend WithEvents btnGradUD As System.Windows.Forms.RadioButton
    Friend WithEvents picUpDnCant As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnClipText As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtSlewMin As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lblBackRestrict As System.Windows.Forms.Label
    Friend WithEvents lblMaxHeight As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents pnlEdge As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents picOrient As System.Windows.Forms.PictureBox
    Friend WithEvents pnlGradType As System.Windows.Forms.Panel
    Friend WithEvents btnClipImage As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents btnCalc As System.Windows.Forms.Button
    Friend WithEvents lblInfoA As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents lblArc1 As System.Windows.Forms.Label
    Friend WithEvents lblArc2 As System.Windows.Forms.Label
    Friend WithEvents lblHigh As System.Windows.Forms.Label
    Friend WithEvents lblRat As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtMaxLiftRadius As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtHeightMin As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtGrad As System.Windows.Forms.TextBox
    Friend WithEvents lblLoad As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSlewMax As System.Windows.Forms.TextBox
    Friend WithEvents chkTandLift As System.Windows.Forms.CheckBox
    Friend WithEvents txtCant As System.Windows.Forms.TextBox
    Friend WithEvents pnlArcs As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnCantUp As System.Windows.Forms.RadioButton
    Friend WithEvents btnGradDn As System.Windows.Forms.RadioButton
    Friend WithEvents btnGradUp As System.Windows.Forms.RadioButton
    Friend WithEvents btnCantDn As System.Windows.Forms.RadioButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblInfo2 As System.Windows.Forms.Label
    Friend WithEvents btnPerCent As System.Windows.Forms.RadioButton
    Friend WithEvents btnBrit As System.Windows.Forms.RadioButton
    Friend WithEvents lblHeightRestrict As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents picResult As System.Windows.Forms.PictureBox
    Friend WithEvents lblArcBot As System.Windows.Forms.Label
    Friend WithEvents picRailCant As System.Windows.Forms.PictureBox
    Friend WithEvents picAxleLocked As System.Windows.Forms.PictureBox
    Friend WithEvents lblCant As System.Windows.Forms.Label
    Friend WithEvents picDoubleArrow As System.Windows.Forms.PictureBox
    Friend WithEvents lblArcTop As System.Windows.Forms.Label
    Friend WithEvents lblUpGrad As System.Windows.Forms.Label
    Friend WithEvents picAxleUnLocked As System.Windows.Forms.PictureBox
    Friend WithEvents pnlDownMask As System.Windows.Forms.Panel
    Friend WithEvents pnlUpMask As System.Windows.Forms.Panel
    Friend WithEvents pnlRoad As System.Windows.Forms.Panel
    Friend WithEvents picRoads As System.Windows.Forms.PictureBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents LblMachine As System.Windows.Forms.Label
    Friend WithEvents LblModel As System.Windows.Forms.Label
    Friend WithEvents LblSerNo As System.Windows.Forms.Label
    Friend WithEvents PowerUpTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblLiftOk As System.Windows.Forms.Label
    Friend WithEvents chkCwtOut As System.Windows.Forms.CheckBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnALP As System.Windows.Forms.RadioButton
    Friend WithEvents btnBP As System.Windows.Forms.RadioButton
    Friend WithEvents btnQH As System.Windows.Forms.RadioButton
    Friend WithEvents btnTJLPExt As System.Windows.Forms.RadioButton
    Friend WithEvents btnTJLPRet As System.Windows.Forms.RadioButton
    Friend WithEvents btnShortDipp As System.Windows.Forms.RadioButton
    Friend WithEvents btnTeleDippOut As System.Windows.Forms.RadioButton
    Friend WithEvents lblExtBy As System.Windows.Forms.Label
    Friend WithEvents txtDipperExtL As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents pnlTeleDippOut As System.Windows.Forms.Panel
    Friend WithEvents lblStubStartM As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents txtStubStartM As System.Windows.Forms.TextBox
    Friend WithEvents chkHgtRestrict As System.Windows.Forms.CheckBox
    Friend WithEvents chkWallRestrict As System.Windows.Forms.CheckBox
    Friend WithEvents txtWallRestrict As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents pnlExtra As System.Windows.Forms.Panel
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtExtn As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtCantF As System.Windows.Forms.TextBox
    Friend WithEvents txtGradF As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtCalcount As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtRad As System.Windows.Forms.TextBox
    Friend WithEvents txtHgt As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtSlew As System.Windows.Forms.TextBox
    Friend WithEvents pnlUser As System.Windows.Forms.Panel
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents chkRadMethod As System.Windows.Forms.CheckBox
    Friend WithEvents chkCantGradInter As System.Windows.Forms.CheckBox
    Friend WithEvents chkHydLim As System.Windows.Forms.CheckBox
    Friend WithEvents chkSlow As System.Windows.Forms.CheckBox
    Friend WithEvents lblStub As System.Windows.Forms.Label
    Friend WithEvents lblDipp As System.Windows.Forms.Label
    Friend WithEvents chkOldTandHyd As System.Windows.Forms.CheckBox
    Friend WithEvents lblFore As System.Windows.Forms.Label
    Friend WithEvents txtStub As System.Windows.Forms.TextBox
    Friend WithEvents txtDipp As System.Windows.Forms.TextBox
    Friend WithEvents txtFore As System.Windows.Forms.TextBox
    Friend WithEvents picYellStab As System.Windows.Forms.PictureBox
    Friend WithEvents DebugLabel As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label

    Private Info As String
    Private SpotFail As Boolean
    Public bmRail As System.Drawing.Bitmap
    Private bmOrient As System.Drawing.Bitmap
    Private ArcPink As System.Drawing.Color = System.Drawing.Color.Pink
    Private ArcGreen As System.Drawing.Color = System.Drawing.Color.LimeGreen
    Private ArcSalmon As System.Drawing.Color = System.Drawing.Color.Salmon
    Private ArcOrange As System.Drawing.Color = System.Drawing.Color.Orange
    Private ArcFillPink As New System.Drawing.SolidBrush(ArcPink)
    Private ArcFillSalmon As New System.Drawing.SolidBrush(ArcSalmon)
    Private ArcFillGreen As New System.Drawing.SolidBrush(ArcGreen)
    Private ArcFillOrange As New System.Drawing.SolidBrush(ArcOrange)
    Private dotted As New System.Drawing.Pen(System.Drawing.Color.Red)
    Private walldot As New System.Drawing.Pen(System.Drawing.Color.Blue)
    Private FtLt As Integer
    Private FtRt As Integer
    Private BkLt As Integer
    Private BkRt As Integer
    Private dwSlewMin As Integer
    Private dwSlewMax As Integer
    Private picBox As New System.Drawing.Rectangle(12, 32, 310, 310)
    Private picBoxStab As New System.Drawing.Rectangle(2, 22, 330, 330)
    Private RatMin(359) As Double
    Private Gn(1079) As Boolean
    Private GntoRd(359) As Integer
    Private RdtoGn(359) As Integer
    Private GnWid(359) As Integer
    Private Changed As Integer
    Private Starting As Integer
    Private StubStart As String
    Private HgtRestrict As Integer
    Private WallRestrict As Integer
    Private StubM As Double
    Private StubOff As Double
    Private StubA As Double
    Public strDipperm As String
    Private helpProcess As System.Diagnostics.Process
    Private Const HELP_FILE_BASE_NAME As String = "NORVINIX Capacity Planner guide"
    Private Const HELP_FILE_TYPE As String = "pdf"
    Private Const SW_RESTORE As Integer = 9

    Private Declare Auto Function ShowWindow Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    Private Declare Auto Function SetForegroundWindow Lib "user32.dll" (ByVal handle As IntPtr) As Boolean

End Class
