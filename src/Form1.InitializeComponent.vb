Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.btnCalc = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.lblInfoA = New System.Windows.Forms.Label
        Me.btnHelp = New System.Windows.Forms.Button
        Me.lblArc1 = New System.Windows.Forms.Label
        Me.lblArc2 = New System.Windows.Forms.Label
        Me.lblHigh = New System.Windows.Forms.Label
        Me.lblRat = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtMaxLiftRadius = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtHeightMin = New System.Windows.Forms.TextBox
        Me.lblLoad = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtSlewMax = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtGrad = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnCantDn = New System.Windows.Forms.RadioButton
        Me.btnCantUp = New System.Windows.Forms.RadioButton
        Me.btnGradDn = New System.Windows.Forms.RadioButton
        Me.btnGradUp = New System.Windows.Forms.RadioButton
        Me.btnBrit = New System.Windows.Forms.RadioButton
        Me.txtCant = New System.Windows.Forms.TextBox
        Me.btnPerCent = New System.Windows.Forms.RadioButton
        Me.btnRoadUse = New System.Windows.Forms.RadioButton
        Me.btnRailUse = New System.Windows.Forms.RadioButton
        Me.btnLULUse = New System.Windows.Forms.RadioButton
        Me.chkAxleLock = New System.Windows.Forms.CheckBox
        Me.chkStabiliser = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtHeightMax = New System.Windows.Forms.TextBox
        Me.chkTandLift = New System.Windows.Forms.CheckBox
        Me.pnlArcs = New System.Windows.Forms.Panel
        Me.lblInfo2 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblTargetLoad = New System.Windows.Forms.Label
        Me.lblTotalLoad = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPickLoad = New System.Windows.Forms.TextBox
        Me.txtAttachLoad = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.pnlCantBack = New System.Windows.Forms.Panel
        Me.pnlCant = New System.Windows.Forms.Panel
        Me.picUpDnCant = New System.Windows.Forms.PictureBox
        Me.btnCantUD = New System.Windows.Forms.RadioButton
        Me.pnlRoad = New System.Windows.Forms.Panel
        Me.picRoads = New System.Windows.Forms.PictureBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.pnlGradBack = New System.Windows.Forms.Panel
        Me.pnlGradType = New System.Windows.Forms.Panel
        Me.pnlGrad = New System.Windows.Forms.Panel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.btnGradUD = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnClipText = New System.Windows.Forms.Button
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Label10 = New System.Windows.Forms.Label
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtSlewMin = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.lblBackRestrict = New System.Windows.Forms.Label
        Me.lblMaxHeight = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlEdge = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.picOrient = New System.Windows.Forms.PictureBox
        Me.btnClipImage = New System.Windows.Forms.Button
        Me.lblHeightRestrict = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.picResult = New System.Windows.Forms.PictureBox
        Me.lblArcBot = New System.Windows.Forms.Label
        Me.picRailCant = New System.Windows.Forms.PictureBox
        Me.picAxleLocked = New System.Windows.Forms.PictureBox
        Me.lblCant = New System.Windows.Forms.Label
        Me.picDoubleArrow = New System.Windows.Forms.PictureBox
        Me.lblArcTop = New System.Windows.Forms.Label
        Me.lblUpGrad = New System.Windows.Forms.Label
        Me.picAxleUnLocked = New System.Windows.Forms.PictureBox
        Me.pnlDownMask = New System.Windows.Forms.Panel
        Me.pnlUpMask = New System.Windows.Forms.Panel
        Me.LblMachine = New System.Windows.Forms.Label
        Me.LblModel = New System.Windows.Forms.Label
        Me.LblSerNo = New System.Windows.Forms.Label
        Me.PowerUpTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblLiftOk = New System.Windows.Forms.Label
        Me.chkCwtOut = New System.Windows.Forms.CheckBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label39 = New System.Windows.Forms.Label
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.pnlTeleDippOut = New System.Windows.Forms.Panel
        Me.Label53 = New System.Windows.Forms.Label
        Me.txtDipperExtL = New System.Windows.Forms.TextBox
        Me.lblExtBy = New System.Windows.Forms.Label
        Me.btnTeleDippOut = New System.Windows.Forms.RadioButton
        Me.btnShortDipp = New System.Windows.Forms.RadioButton
        Me.btnTJLPExt = New System.Windows.Forms.RadioButton
        Me.btnTJLPRet = New System.Windows.Forms.RadioButton
        Me.btnQH = New System.Windows.Forms.RadioButton
        Me.btnALP = New System.Windows.Forms.RadioButton
        Me.btnBP = New System.Windows.Forms.RadioButton
        Me.lblStubStartM = New System.Windows.Forms.Label
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.txtStubStartM = New System.Windows.Forms.TextBox
        Me.chkHgtRestrict = New System.Windows.Forms.CheckBox
        Me.chkWallRestrict = New System.Windows.Forms.CheckBox
        Me.txtWallRestrict = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.pnlExtra = New System.Windows.Forms.Panel
        Me.Label34 = New System.Windows.Forms.Label
        Me.txtExtn = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.txtCantF = New System.Windows.Forms.TextBox
        Me.txtGradF = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.txtCalcount = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.txtRad = New System.Windows.Forms.TextBox
        Me.txtHgt = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtSlew = New System.Windows.Forms.TextBox
        Me.pnlUser = New System.Windows.Forms.Panel
        Me.btnSave = New System.Windows.Forms.Button
        Me.chkRadMethod = New System.Windows.Forms.CheckBox
        Me.chkCantGradInter = New System.Windows.Forms.CheckBox
        Me.chkHydLim = New System.Windows.Forms.CheckBox
        Me.chkSlow = New System.Windows.Forms.CheckBox
        Me.lblStub = New System.Windows.Forms.Label
        Me.lblDipp = New System.Windows.Forms.Label
        Me.chkOldTandHyd = New System.Windows.Forms.CheckBox
        Me.lblFore = New System.Windows.Forms.Label
        Me.txtStub = New System.Windows.Forms.TextBox
        Me.txtDipp = New System.Windows.Forms.TextBox
        Me.txtFore = New System.Windows.Forms.TextBox
        Me.picYellStab = New System.Windows.Forms.PictureBox
        Me.DebugLabel = New System.Windows.Forms.Label
        Me.pnlArcs.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pnlCantBack.SuspendLayout()
        Me.pnlCant.SuspendLayout()
        CType(Me.picUpDnCant, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRoad.SuspendLayout()
        CType(Me.picRoads, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGradBack.SuspendLayout()
        Me.pnlGradType.SuspendLayout()
        Me.pnlGrad.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOrient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRailCant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAxleLocked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDoubleArrow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAxleUnLocked, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        Me.pnlTeleDippOut.SuspendLayout()
        Me.pnlExtra.SuspendLayout()
        Me.pnlUser.SuspendLayout()
        CType(Me.picYellStab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCalc
        '
        Me.btnCalc.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.btnCalc.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCalc.Location = New System.Drawing.Point(640, 660)
        Me.btnCalc.Name = "btnCalc"
        Me.btnCalc.Size = New System.Drawing.Size(116, 56)
        Me.btnCalc.TabIndex = 121
        Me.btnCalc.Text = "CALCULATE"
        Me.btnCalc.UseVisualStyleBackColor = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(530, 6)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(48, 22)
        Me.TextBox1.TabIndex = 141
        Me.TextBox1.Visible = False
        '
        'lblInfoA
        '
        Me.lblInfoA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoA.Location = New System.Drawing.Point(4, 4)
        Me.lblInfoA.Name = "lblInfoA"
        Me.lblInfoA.Size = New System.Drawing.Size(232, 16)
        Me.lblInfoA.TabIndex = 145
        Me.lblInfoA.Text = "Two safe arcs"
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
        Me.btnHelp.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.Location = New System.Drawing.Point(572, 660)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(64, 56)
        Me.btnHelp.TabIndex = 148
        Me.btnHelp.Text = "HELP"
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'lblArc1
        '
        Me.lblArc1.Location = New System.Drawing.Point(4, 24)
        Me.lblArc1.Name = "lblArc1"
        Me.lblArc1.Size = New System.Drawing.Size(236, 16)
        Me.lblArc1.TabIndex = 151
        Me.lblArc1.Text = "from 335° clockwise to 19°  slew"
        '
        'lblArc2
        '
        Me.lblArc2.Location = New System.Drawing.Point(4, 44)
        Me.lblArc2.Name = "lblArc2"
        Me.lblArc2.Size = New System.Drawing.Size(236, 16)
        Me.lblArc2.TabIndex = 152
        Me.lblArc2.Text = "from 335° clockwise to 19°  slew"
        '
        'lblHigh
        '
        Me.lblHigh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHigh.Location = New System.Drawing.Point(4, 64)
        Me.lblHigh.Name = "lblHigh"
        Me.lblHigh.Size = New System.Drawing.Size(244, 16)
        Me.lblHigh.TabIndex = 153
        Me.lblHigh.Text = "Machine Overall Max Height 5.64 m"
        '
        'lblRat
        '
        Me.lblRat.BackColor = System.Drawing.Color.White
        Me.lblRat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRat.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRat.Location = New System.Drawing.Point(452, 620)
        Me.lblRat.Name = "lblRat"
        Me.lblRat.Size = New System.Drawing.Size(68, 32)
        Me.lblRat.TabIndex = 154
        Me.lblRat.Text = "4.47"
        Me.lblRat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblRat, "Hello World")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(332, 348)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 32)
        Me.Label7.TabIndex = 150
        Me.Label7.Text = "MAX LIFT" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "RADIUS"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMaxLiftRadius
        '
        Me.txtMaxLiftRadius.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaxLiftRadius.Location = New System.Drawing.Point(452, 348)
        Me.txtMaxLiftRadius.Name = "txtMaxLiftRadius"
        Me.txtMaxLiftRadius.Size = New System.Drawing.Size(68, 32)
        Me.txtMaxLiftRadius.TabIndex = 144
        Me.txtMaxLiftRadius.Text = "4.01"
        Me.txtMaxLiftRadius.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(392, 400)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 149
        Me.Label2.Text = "HEIGHT"
        '
        'txtHeightMin
        '
        Me.txtHeightMin.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeightMin.Location = New System.Drawing.Point(328, 424)
        Me.txtHeightMin.Name = "txtHeightMin"
        Me.txtHeightMin.Size = New System.Drawing.Size(68, 32)
        Me.txtHeightMin.TabIndex = 145
        Me.txtHeightMin.Text = "3.0"
        Me.txtHeightMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtHeightMin.Visible = False
        '
        'lblLoad
        '
        Me.lblLoad.AutoSize = True
        Me.lblLoad.Location = New System.Drawing.Point(332, 184)
        Me.lblLoad.Name = "lblLoad"
        Me.lblLoad.Size = New System.Drawing.Size(96, 32)
        Me.lblLoad.TabIndex = 156
        Me.lblLoad.Text = "Target Load" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(per machine)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(372, 536)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 16)
        Me.Label1.TabIndex = 146
        Me.Label1.Text = "SLEW RANGE"
        '
        'txtSlewMax
        '
        Me.txtSlewMax.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSlewMax.Location = New System.Drawing.Point(452, 564)
        Me.txtSlewMax.Name = "txtSlewMax"
        Me.txtSlewMax.Size = New System.Drawing.Size(68, 32)
        Me.txtSlewMax.TabIndex = 141
        Me.txtSlewMax.Text = "225"
        Me.txtSlewMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(10, 12)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(93, 19)
        Me.Label23.TabIndex = 148
        Me.Label23.Text = "GRADIENT"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtGrad
        '
        Me.txtGrad.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGrad.Location = New System.Drawing.Point(16, 104)
        Me.txtGrad.Name = "txtGrad"
        Me.txtGrad.Size = New System.Drawing.Size(68, 32)
        Me.txtGrad.TabIndex = 143
        Me.txtGrad.Text = "25"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(14, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 19)
        Me.Label6.TabIndex = 147
        Me.Label6.Text = "CANT"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnCantDn
        '
        Me.btnCantDn.AutoSize = True
        Me.btnCantDn.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnCantDn.Checked = True
        Me.btnCantDn.Location = New System.Drawing.Point(8, 60)
        Me.btnCantDn.Name = "btnCantDn"
        Me.btnCantDn.Size = New System.Drawing.Size(75, 20)
        Me.btnCantDn.TabIndex = 14
        Me.btnCantDn.TabStop = True
        Me.btnCantDn.Text = "  DOWN"
        Me.btnCantDn.UseVisualStyleBackColor = False
        '
        'btnCantUp
        '
        Me.btnCantUp.AutoSize = True
        Me.btnCantUp.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnCantUp.Location = New System.Drawing.Point(12, 180)
        Me.btnCantUp.Name = "btnCantUp"
        Me.btnCantUp.Size = New System.Drawing.Size(52, 20)
        Me.btnCantUp.TabIndex = 13
        Me.btnCantUp.Text = "  UP"
        Me.btnCantUp.UseVisualStyleBackColor = False
        '
        'btnGradDn
        '
        Me.btnGradDn.AutoSize = True
        Me.btnGradDn.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnGradDn.Checked = True
        Me.btnGradDn.Location = New System.Drawing.Point(16, 48)
        Me.btnGradDn.Name = "btnGradDn"
        Me.btnGradDn.Size = New System.Drawing.Size(75, 20)
        Me.btnGradDn.TabIndex = 14
        Me.btnGradDn.TabStop = True
        Me.btnGradDn.Text = "  DOWN"
        Me.btnGradDn.UseVisualStyleBackColor = False
        '
        'btnGradUp
        '
        Me.btnGradUp.AutoSize = True
        Me.btnGradUp.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnGradUp.Location = New System.Drawing.Point(16, 188)
        Me.btnGradUp.Name = "btnGradUp"
        Me.btnGradUp.Size = New System.Drawing.Size(52, 20)
        Me.btnGradUp.TabIndex = 13
        Me.btnGradUp.Text = "  UP"
        Me.btnGradUp.UseVisualStyleBackColor = False
        '
        'btnBrit
        '
        Me.btnBrit.AutoSize = True
        Me.btnBrit.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnBrit.Checked = True
        Me.btnBrit.Location = New System.Drawing.Point(4, 4)
        Me.btnBrit.Name = "btnBrit"
        Me.btnBrit.Size = New System.Drawing.Size(61, 20)
        Me.btnBrit.TabIndex = 16
        Me.btnBrit.TabStop = True
        Me.btnBrit.Text = "1:xxx"
        Me.btnBrit.UseVisualStyleBackColor = False
        '
        'txtCant
        '
        Me.txtCant.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCant.Location = New System.Drawing.Point(12, 114)
        Me.txtCant.Name = "txtCant"
        Me.txtCant.Size = New System.Drawing.Size(68, 32)
        Me.txtCant.TabIndex = 143
        Me.txtCant.Text = "150"
        '
        'btnPerCent
        '
        Me.btnPerCent.AutoSize = True
        Me.btnPerCent.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnPerCent.Location = New System.Drawing.Point(68, 4)
        Me.btnPerCent.Name = "btnPerCent"
        Me.btnPerCent.Size = New System.Drawing.Size(36, 20)
        Me.btnPerCent.TabIndex = 15
        Me.btnPerCent.Text = "%"
        Me.btnPerCent.UseVisualStyleBackColor = False
        '
        'btnRoadUse
        '
        Me.btnRoadUse.AutoSize = True
        Me.btnRoadUse.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnRoadUse.Location = New System.Drawing.Point(20, 64)
        Me.btnRoadUse.Name = "btnRoadUse"
        Me.btnRoadUse.Size = New System.Drawing.Size(63, 20)
        Me.btnRoadUse.TabIndex = 13
        Me.btnRoadUse.Text = "ROAD"
        Me.btnRoadUse.UseVisualStyleBackColor = False
        '
        'btnRailUse
        '
        Me.btnRailUse.AutoSize = True
        Me.btnRailUse.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnRailUse.Checked = True
        Me.btnRailUse.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRailUse.Location = New System.Drawing.Point(20, 36)
        Me.btnRailUse.Name = "btnRailUse"
        Me.btnRailUse.Size = New System.Drawing.Size(56, 20)
        Me.btnRailUse.TabIndex = 11
        Me.btnRailUse.TabStop = True
        Me.btnRailUse.Text = "RAIL"
        Me.btnRailUse.UseVisualStyleBackColor = False
        '
        'btnLULUse
        '
        Me.btnLULUse.AutoSize = True
        Me.btnLULUse.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnLULUse.Location = New System.Drawing.Point(84, 36)
        Me.btnLULUse.Name = "btnLULUse"
        Me.btnLULUse.Size = New System.Drawing.Size(51, 20)
        Me.btnLULUse.TabIndex = 12
        Me.btnLULUse.Text = "LUL"
        Me.btnLULUse.UseVisualStyleBackColor = False
        Me.btnLULUse.Visible = False
        '
        'chkAxleLock
        '
        Me.chkAxleLock.AutoSize = True
        Me.chkAxleLock.BackColor = System.Drawing.SystemColors.ControlDark
        Me.chkAxleLock.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAxleLock.Location = New System.Drawing.Point(148, 36)
        Me.chkAxleLock.Name = "chkAxleLock"
        Me.chkAxleLock.Size = New System.Drawing.Size(164, 20)
        Me.chkAxleLock.TabIndex = 14
        Me.chkAxleLock.Text = "Axle Unlocked ( Rail )"
        Me.chkAxleLock.UseVisualStyleBackColor = False
        '
        'chkStabiliser
        '
        Me.chkStabiliser.AutoSize = True
        Me.chkStabiliser.BackColor = System.Drawing.SystemColors.ControlDark
        Me.chkStabiliser.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStabiliser.Location = New System.Drawing.Point(148, 64)
        Me.chkStabiliser.Name = "chkStabiliser"
        Me.chkStabiliser.Size = New System.Drawing.Size(87, 20)
        Me.chkStabiliser.TabIndex = 166
        Me.chkStabiliser.Text = "Stabiliser"
        Me.chkStabiliser.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(468, 408)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(35, 16)
        Me.Label13.TabIndex = 153
        Me.Label13.Text = "Max"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(344, 408)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 16)
        Me.Label4.TabIndex = 152
        Me.Label4.Text = "Min"
        Me.Label4.Visible = False
        '
        'txtHeightMax
        '
        Me.txtHeightMax.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeightMax.Location = New System.Drawing.Point(452, 424)
        Me.txtHeightMax.Name = "txtHeightMax"
        Me.txtHeightMax.Size = New System.Drawing.Size(68, 32)
        Me.txtHeightMax.TabIndex = 151
        Me.txtHeightMax.Text = "1.71"
        Me.txtHeightMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkTandLift
        '
        Me.chkTandLift.AutoSize = True
        Me.chkTandLift.BackColor = System.Drawing.SystemColors.ControlDark
        Me.chkTandLift.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTandLift.Location = New System.Drawing.Point(328, 160)
        Me.chkTandLift.Name = "chkTandLift"
        Me.chkTandLift.Size = New System.Drawing.Size(116, 20)
        Me.chkTandLift.TabIndex = 12
        Me.chkTandLift.Text = " TANDEM LIFT"
        Me.chkTandLift.UseVisualStyleBackColor = False
        '
        'pnlArcs
        '
        Me.pnlArcs.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlArcs.Controls.Add(Me.lblInfo2)
        Me.pnlArcs.Controls.Add(Me.Label11)
        Me.pnlArcs.Controls.Add(Me.Panel4)
        Me.pnlArcs.Location = New System.Drawing.Point(988, 76)
        Me.pnlArcs.Name = "pnlArcs"
        Me.pnlArcs.Size = New System.Drawing.Size(276, 152)
        Me.pnlArcs.TabIndex = 158
        '
        'lblInfo2
        '
        Me.lblInfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo2.Location = New System.Drawing.Point(60, 8)
        Me.lblInfo2.Name = "lblInfo2"
        Me.lblInfo2.Size = New System.Drawing.Size(152, 16)
        Me.lblInfo2.TabIndex = 153
        Me.lblInfo2.Text = "ARCS OF OPERATION"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 28)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(256, 32)
        Me.Label11.TabIndex = 146
        Me.Label11.Text = "The machine can lift the target load for the given radius, height and target load" & _
            " in the following arcs"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.Window
        Me.Panel4.Controls.Add(Me.lblArc1)
        Me.Panel4.Controls.Add(Me.lblArc2)
        Me.Panel4.Controls.Add(Me.lblInfoA)
        Me.Panel4.Controls.Add(Me.lblHigh)
        Me.Panel4.Location = New System.Drawing.Point(28, 64)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(240, 84)
        Me.Panel4.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(320, 612)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(132, 48)
        Me.Label12.TabIndex = 146
        Me.Label12.Text = "MIN available capacity in lift range"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTargetLoad
        '
        Me.lblTargetLoad.BackColor = System.Drawing.SystemColors.Window
        Me.lblTargetLoad.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTargetLoad.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTargetLoad.Location = New System.Drawing.Point(452, 184)
        Me.lblTargetLoad.Name = "lblTargetLoad"
        Me.lblTargetLoad.Size = New System.Drawing.Size(68, 32)
        Me.lblTargetLoad.TabIndex = 172
        Me.lblTargetLoad.Text = "4.50"
        Me.lblTargetLoad.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTotalLoad
        '
        Me.lblTotalLoad.BackColor = System.Drawing.SystemColors.Window
        Me.lblTotalLoad.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotalLoad.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalLoad.Location = New System.Drawing.Point(452, 124)
        Me.lblTotalLoad.Name = "lblTotalLoad"
        Me.lblTotalLoad.Size = New System.Drawing.Size(68, 32)
        Me.lblTotalLoad.TabIndex = 171
        Me.lblTotalLoad.Text = "4.50"
        Me.lblTotalLoad.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(340, 132)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 16)
        Me.Label3.TabIndex = 158
        Me.Label3.Text = "TOTAL LOAD"
        '
        'txtPickLoad
        '
        Me.txtPickLoad.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPickLoad.Location = New System.Drawing.Point(452, 36)
        Me.txtPickLoad.Name = "txtPickLoad"
        Me.txtPickLoad.Size = New System.Drawing.Size(68, 32)
        Me.txtPickLoad.TabIndex = 143
        Me.txtPickLoad.Text = "4.0"
        Me.txtPickLoad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAttachLoad
        '
        Me.txtAttachLoad.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAttachLoad.Location = New System.Drawing.Point(452, 84)
        Me.txtAttachLoad.Name = "txtAttachLoad"
        Me.txtAttachLoad.Size = New System.Drawing.Size(68, 32)
        Me.txtAttachLoad.TabIndex = 143
        Me.txtAttachLoad.Text = "0.5"
        Me.txtAttachLoad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(452, 70)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(64, 15)
        Me.Label18.TabIndex = 148
        Me.Label18.Text = "Attachments"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Location = New System.Drawing.Point(320, 464)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(236, 2)
        Me.Panel1.TabIndex = 171
        '
        'pnlCantBack
        '
        Me.pnlCantBack.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlCantBack.Controls.Add(Me.pnlCant)
        Me.pnlCantBack.Controls.Add(Me.pnlRoad)
        Me.pnlCantBack.Location = New System.Drawing.Point(8, 160)
        Me.pnlCantBack.Name = "pnlCantBack"
        Me.pnlCantBack.Size = New System.Drawing.Size(300, 264)
        Me.pnlCantBack.TabIndex = 172
        '
        'pnlCant
        '
        Me.pnlCant.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlCant.Controls.Add(Me.btnCantDn)
        Me.pnlCant.Controls.Add(Me.picUpDnCant)
        Me.pnlCant.Controls.Add(Me.btnCantUD)
        Me.pnlCant.Controls.Add(Me.Label6)
        Me.pnlCant.Controls.Add(Me.txtCant)
        Me.pnlCant.Controls.Add(Me.btnCantUp)
        Me.pnlCant.Location = New System.Drawing.Point(2, 2)
        Me.pnlCant.Name = "pnlCant"
        Me.pnlCant.Size = New System.Drawing.Size(296, 260)
        Me.pnlCant.TabIndex = 0
        '
        'picUpDnCant
        '
        Me.picUpDnCant.Image = CType(resources.GetObject("picUpDnCant.Image"), System.Drawing.Image)
        Me.picUpDnCant.Location = New System.Drawing.Point(84, 4)
        Me.picUpDnCant.Name = "picUpDnCant"
        Me.picUpDnCant.Size = New System.Drawing.Size(208, 222)
        Me.picUpDnCant.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picUpDnCant.TabIndex = 174
        Me.picUpDnCant.TabStop = False
        '
        'btnCantUD
        '
        Me.btnCantUD.AutoSize = True
        Me.btnCantUD.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnCantUD.Location = New System.Drawing.Point(12, 232)
        Me.btnCantUD.Name = "btnCantUD"
        Me.btnCantUD.Size = New System.Drawing.Size(194, 20)
        Me.btnCantUD.TabIndex = 148
        Me.btnCantUD.Text = "  UNSPECIFIED DIRECTION"
        Me.btnCantUD.UseVisualStyleBackColor = False
        '
        'pnlRoad
        '
        Me.pnlRoad.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlRoad.Controls.Add(Me.picRoads)
        Me.pnlRoad.Controls.Add(Me.Label33)
        Me.pnlRoad.Controls.Add(Me.Label21)
        Me.pnlRoad.Location = New System.Drawing.Point(2, 2)
        Me.pnlRoad.Name = "pnlRoad"
        Me.pnlRoad.Size = New System.Drawing.Size(296, 260)
        Me.pnlRoad.TabIndex = 225
        '
        'picRoads
        '
        Me.picRoads.BackColor = System.Drawing.SystemColors.ControlDark
        Me.picRoads.Image = CType(resources.GetObject("picRoads.Image"), System.Drawing.Image)
        Me.picRoads.Location = New System.Drawing.Point(32, 76)
        Me.picRoads.Name = "picRoads"
        Me.picRoads.Size = New System.Drawing.Size(234, 100)
        Me.picRoads.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picRoads.TabIndex = 224
        Me.picRoads.TabStop = False
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(124, 224)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(49, 16)
        Me.Label33.TabIndex = 149
        Me.Label33.Text = "LEVEL"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(14, 18)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(56, 19)
        Me.Label21.TabIndex = 147
        Me.Label21.Text = "ROAD"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlGradBack
        '
        Me.pnlGradBack.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlGradBack.Controls.Add(Me.pnlGradType)
        Me.pnlGradBack.Controls.Add(Me.pnlGrad)
        Me.pnlGradBack.Location = New System.Drawing.Point(8, 428)
        Me.pnlGradBack.Name = "pnlGradBack"
        Me.pnlGradBack.Size = New System.Drawing.Size(300, 268)
        Me.pnlGradBack.TabIndex = 173
        '
        'pnlGradType
        '
        Me.pnlGradType.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlGradType.Controls.Add(Me.btnBrit)
        Me.pnlGradType.Controls.Add(Me.btnPerCent)
        Me.pnlGradType.Location = New System.Drawing.Point(2, 138)
        Me.pnlGradType.Name = "pnlGradType"
        Me.pnlGradType.Size = New System.Drawing.Size(106, 26)
        Me.pnlGradType.TabIndex = 224
        '
        'pnlGrad
        '
        Me.pnlGrad.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlGrad.Controls.Add(Me.txtGrad)
        Me.pnlGrad.Controls.Add(Me.btnGradDn)
        Me.pnlGrad.Controls.Add(Me.Label23)
        Me.pnlGrad.Controls.Add(Me.PictureBox2)
        Me.pnlGrad.Controls.Add(Me.btnGradUD)
        Me.pnlGrad.Controls.Add(Me.btnGradUp)
        Me.pnlGrad.Location = New System.Drawing.Point(2, 2)
        Me.pnlGrad.Name = "pnlGrad"
        Me.pnlGrad.Size = New System.Drawing.Size(296, 264)
        Me.pnlGrad.TabIndex = 0
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(68, 4)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(224, 227)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 175
        Me.PictureBox2.TabStop = False
        '
        'btnGradUD
        '
        Me.btnGradUD.AutoSize = True
        Me.btnGradUD.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnGradUD.Location = New System.Drawing.Point(16, 236)
        Me.btnGradUD.Name = "btnGradUD"
        Me.btnGradUD.Size = New System.Drawing.Size(194, 20)
        Me.btnGradUD.TabIndex = 149
        Me.btnGradUD.Text = "  UNSPECIFIED DIRECTION"
        Me.btnGradUD.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(80, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(143, 19)
        Me.Label5.TabIndex = 174
        Me.Label5.Text = "CONFIGURATION"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnClipText
        '
        Me.btnClipText.BackColor = System.Drawing.SystemColors.Control
        Me.btnClipText.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClipText.Location = New System.Drawing.Point(760, 660)
        Me.btnClipText.Name = "btnClipText"
        Me.btnClipText.Size = New System.Drawing.Size(100, 56)
        Me.btnClipText.TabIndex = 175
        Me.btnClipText.Text = "Copy text to clipboard"
        Me.btnClipText.UseVisualStyleBackColor = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(324, 32)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(37, 95)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox4.TabIndex = 177
        Me.PictureBox4.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Black
        Me.Panel2.Location = New System.Drawing.Point(320, 604)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(236, 2)
        Me.Panel2.TabIndex = 178
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Black
        Me.Panel7.Location = New System.Drawing.Point(324, 392)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(236, 2)
        Me.Panel7.TabIndex = 179
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.Black
        Me.Panel9.Location = New System.Drawing.Point(324, 224)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(236, 2)
        Me.Panel9.TabIndex = 180
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(360, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 19)
        Me.Label10.TabIndex = 181
        Me.Label10.Text = "LIFT DETAIL"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(572, 516)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(372, 56)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox5.TabIndex = 182
        Me.PictureBox5.TabStop = False
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Black
        Me.Panel5.Location = New System.Drawing.Point(320, 664)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(236, 2)
        Me.Panel5.TabIndex = 183
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(728, 588)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(143, 14)
        Me.Label14.TabIndex = 184
        Me.Label14.Text = "BACKWARDS RESTRICTED"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(332, 672)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(108, 48)
        Me.Label15.TabIndex = 185
        Me.Label15.Text = "Max overall machine height in range"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtSlewMin
        '
        Me.txtSlewMin.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSlewMin.Location = New System.Drawing.Point(328, 564)
        Me.txtSlewMin.Name = "txtSlewMin"
        Me.txtSlewMin.Size = New System.Drawing.Size(68, 32)
        Me.txtSlewMin.TabIndex = 187
        Me.txtSlewMin.Text = "135"
        Me.txtSlewMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(348, 548)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(31, 16)
        Me.Label16.TabIndex = 188
        Me.Label16.Text = "Min"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(468, 548)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(35, 16)
        Me.Label17.TabIndex = 189
        Me.Label17.Text = "Max"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(664, 8)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(208, 19)
        Me.Label19.TabIndex = 190
        Me.Label19.Text = "RESULT for Machine Type"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(580, 612)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(71, 19)
        Me.Label20.TabIndex = 191
        Me.Label20.Text = "LIFT OK"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblBackRestrict
        '
        Me.lblBackRestrict.BackColor = System.Drawing.Color.LimeGreen
        Me.lblBackRestrict.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBackRestrict.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBackRestrict.Location = New System.Drawing.Point(884, 580)
        Me.lblBackRestrict.Name = "lblBackRestrict"
        Me.lblBackRestrict.Size = New System.Drawing.Size(44, 28)
        Me.lblBackRestrict.TabIndex = 193
        Me.lblBackRestrict.Text = "NO"
        Me.lblBackRestrict.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMaxHeight
        '
        Me.lblMaxHeight.BackColor = System.Drawing.SystemColors.Window
        Me.lblMaxHeight.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMaxHeight.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxHeight.Location = New System.Drawing.Point(448, 680)
        Me.lblMaxHeight.Name = "lblMaxHeight"
        Me.lblMaxHeight.Size = New System.Drawing.Size(68, 32)
        Me.lblMaxHeight.TabIndex = 194
        Me.lblMaxHeight.Text = "4.47"
        Me.lblMaxHeight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlEdge
        '
        Me.pnlEdge.BackColor = System.Drawing.Color.LimeGreen
        Me.pnlEdge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlEdge.Location = New System.Drawing.Point(968, 732)
        Me.pnlEdge.Name = "pnlEdge"
        Me.pnlEdge.Size = New System.Drawing.Size(12, 12)
        Me.pnlEdge.TabIndex = 201
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(524, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(16, 24)
        Me.Label9.TabIndex = 202
        Me.Label9.Text = "t"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(524, 88)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(16, 24)
        Me.Label22.TabIndex = 203
        Me.Label22.Text = "t"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(524, 128)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(16, 24)
        Me.Label24.TabIndex = 204
        Me.Label24.Text = "t"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(524, 188)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(16, 24)
        Me.Label25.TabIndex = 205
        Me.Label25.Text = "t"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(524, 624)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(16, 24)
        Me.Label26.TabIndex = 206
        Me.Label26.Text = "t"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(524, 352)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(26, 24)
        Me.Label27.TabIndex = 207
        Me.Label27.Text = "m"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(524, 428)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(26, 24)
        Me.Label28.TabIndex = 208
        Me.Label28.Text = "m"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(396, 428)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(26, 24)
        Me.Label29.TabIndex = 209
        Me.Label29.Text = "m"
        Me.Label29.Visible = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(524, 568)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(18, 24)
        Me.Label30.TabIndex = 210
        Me.Label30.Text = "°"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(396, 568)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(18, 24)
        Me.Label31.TabIndex = 211
        Me.Label31.Text = "°"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(520, 684)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(26, 24)
        Me.Label32.TabIndex = 212
        Me.Label32.Text = "m"
        '
        'picOrient
        '
        Me.picOrient.BackColor = System.Drawing.Color.White
        Me.picOrient.Image = CType(resources.GetObject("picOrient.Image"), System.Drawing.Image)
        Me.picOrient.Location = New System.Drawing.Point(1136, 264)
        Me.picOrient.Name = "picOrient"
        Me.picOrient.Size = New System.Drawing.Size(61, 111)
        Me.picOrient.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picOrient.TabIndex = 222
        Me.picOrient.TabStop = False
        Me.picOrient.Visible = False
        '
        'btnClipImage
        '
        Me.btnClipImage.BackColor = System.Drawing.SystemColors.Control
        Me.btnClipImage.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClipImage.Location = New System.Drawing.Point(864, 660)
        Me.btnClipImage.Name = "btnClipImage"
        Me.btnClipImage.Size = New System.Drawing.Size(80, 56)
        Me.btnClipImage.TabIndex = 224
        Me.btnClipImage.Text = "Capture Image"
        Me.btnClipImage.UseVisualStyleBackColor = False
        '
        'lblHeightRestrict
        '
        Me.lblHeightRestrict.BackColor = System.Drawing.Color.LimeGreen
        Me.lblHeightRestrict.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHeightRestrict.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeightRestrict.Location = New System.Drawing.Point(884, 624)
        Me.lblHeightRestrict.Name = "lblHeightRestrict"
        Me.lblHeightRestrict.Size = New System.Drawing.Size(44, 28)
        Me.lblHeightRestrict.TabIndex = 227
        Me.lblHeightRestrict.Text = "NO"
        Me.lblHeightRestrict.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(752, 632)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(113, 14)
        Me.Label35.TabIndex = 226
        Me.Label35.Text = "HEIGHT RESTRICTED"
        '
        'picResult
        '
        Me.picResult.BackColor = System.Drawing.Color.White
        Me.picResult.Image = CType(resources.GetObject("picResult.Image"), System.Drawing.Image)
        Me.picResult.Location = New System.Drawing.Point(572, 84)
        Me.picResult.Name = "picResult"
        Me.picResult.Size = New System.Drawing.Size(381, 422)
        Me.picResult.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picResult.TabIndex = 228
        Me.picResult.TabStop = False
        '
        'lblArcBot
        '
        Me.lblArcBot.AutoSize = True
        Me.lblArcBot.BackColor = System.Drawing.Color.White
        Me.lblArcBot.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArcBot.Location = New System.Drawing.Point(680, 432)
        Me.lblArcBot.Name = "lblArcBot"
        Me.lblArcBot.Size = New System.Drawing.Size(169, 19)
        Me.lblArcBot.TabIndex = 233
        Me.lblArcBot.Text = "SAFE ARC   130 - 232"
        Me.lblArcBot.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picRailCant
        '
        Me.picRailCant.BackColor = System.Drawing.Color.White
        Me.picRailCant.Image = CType(resources.GetObject("picRailCant.Image"), System.Drawing.Image)
        Me.picRailCant.Location = New System.Drawing.Point(716, 448)
        Me.picRailCant.Name = "picRailCant"
        Me.picRailCant.Size = New System.Drawing.Size(100, 50)
        Me.picRailCant.TabIndex = 231
        Me.picRailCant.TabStop = False
        '
        'picAxleLocked
        '
        Me.picAxleLocked.Image = CType(resources.GetObject("picAxleLocked.Image"), System.Drawing.Image)
        Me.picAxleLocked.Location = New System.Drawing.Point(600, 104)
        Me.picAxleLocked.Name = "picAxleLocked"
        Me.picAxleLocked.Size = New System.Drawing.Size(30, 43)
        Me.picAxleLocked.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picAxleLocked.TabIndex = 230
        Me.picAxleLocked.TabStop = False
        '
        'lblCant
        '
        Me.lblCant.AutoSize = True
        Me.lblCant.BackColor = System.Drawing.Color.White
        Me.lblCant.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCant.Location = New System.Drawing.Point(820, 464)
        Me.lblCant.Name = "lblCant"
        Me.lblCant.Size = New System.Drawing.Size(36, 19)
        Me.lblCant.TabIndex = 229
        Me.lblCant.Text = "150"
        Me.lblCant.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picDoubleArrow
        '
        Me.picDoubleArrow.BackColor = System.Drawing.Color.Transparent
        Me.picDoubleArrow.Image = CType(resources.GetObject("picDoubleArrow.Image"), System.Drawing.Image)
        Me.picDoubleArrow.Location = New System.Drawing.Point(896, 148)
        Me.picDoubleArrow.Name = "picDoubleArrow"
        Me.picDoubleArrow.Size = New System.Drawing.Size(48, 267)
        Me.picDoubleArrow.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picDoubleArrow.TabIndex = 232
        Me.picDoubleArrow.TabStop = False
        '
        'lblArcTop
        '
        Me.lblArcTop.AutoSize = True
        Me.lblArcTop.BackColor = System.Drawing.Color.White
        Me.lblArcTop.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArcTop.Location = New System.Drawing.Point(676, 92)
        Me.lblArcTop.Name = "lblArcTop"
        Me.lblArcTop.Size = New System.Drawing.Size(160, 19)
        Me.lblArcTop.TabIndex = 234
        Me.lblArcTop.Text = "SAFE ARC   310 - 47"
        Me.lblArcTop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUpGrad
        '
        Me.lblUpGrad.AutoSize = True
        Me.lblUpGrad.BackColor = System.Drawing.Color.White
        Me.lblUpGrad.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpGrad.Location = New System.Drawing.Point(900, 264)
        Me.lblUpGrad.Name = "lblUpGrad"
        Me.lblUpGrad.Size = New System.Drawing.Size(37, 28)
        Me.lblUpGrad.TabIndex = 235
        Me.lblUpGrad.Text = "UP" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "GRAD"
        Me.lblUpGrad.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picAxleUnLocked
        '
        Me.picAxleUnLocked.Image = CType(resources.GetObject("picAxleUnLocked.Image"), System.Drawing.Image)
        Me.picAxleUnLocked.Location = New System.Drawing.Point(600, 104)
        Me.picAxleUnLocked.Name = "picAxleUnLocked"
        Me.picAxleUnLocked.Size = New System.Drawing.Size(30, 43)
        Me.picAxleUnLocked.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picAxleUnLocked.TabIndex = 236
        Me.picAxleUnLocked.TabStop = False
        '
        'pnlDownMask
        '
        Me.pnlDownMask.BackColor = System.Drawing.Color.White
        Me.pnlDownMask.Location = New System.Drawing.Point(896, 348)
        Me.pnlDownMask.Name = "pnlDownMask"
        Me.pnlDownMask.Size = New System.Drawing.Size(48, 64)
        Me.pnlDownMask.TabIndex = 237
        '
        'pnlUpMask
        '
        Me.pnlUpMask.BackColor = System.Drawing.Color.White
        Me.pnlUpMask.Location = New System.Drawing.Point(896, 148)
        Me.pnlUpMask.Name = "pnlUpMask"
        Me.pnlUpMask.Size = New System.Drawing.Size(48, 64)
        Me.pnlUpMask.TabIndex = 238
        '
        'LblMachine
        '
        Me.LblMachine.AutoSize = True
        Me.LblMachine.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMachine.Location = New System.Drawing.Point(576, 36)
        Me.LblMachine.Name = "LblMachine"
        Me.LblMachine.Size = New System.Drawing.Size(50, 19)
        Me.LblMachine.TabIndex = 239
        Me.LblMachine.Text = "None" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.LblMachine.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LblModel
        '
        Me.LblModel.AutoSize = True
        Me.LblModel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblModel.Location = New System.Drawing.Point(576, 60)
        Me.LblModel.Name = "LblModel"
        Me.LblModel.Size = New System.Drawing.Size(50, 19)
        Me.LblModel.TabIndex = 240
        Me.LblModel.Text = "None" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.LblModel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LblSerNo
        '
        Me.LblSerNo.AutoSize = True
        Me.LblSerNo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSerNo.Location = New System.Drawing.Point(756, 60)
        Me.LblSerNo.Name = "LblSerNo"
        Me.LblSerNo.Size = New System.Drawing.Size(50, 19)
        Me.LblSerNo.TabIndex = 241
        Me.LblSerNo.Text = "None" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.LblSerNo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PowerUpTimer
        '
        Me.PowerUpTimer.Interval = 10
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 32000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'lblLiftOk
        '
        Me.lblLiftOk.BackColor = System.Drawing.Color.LimeGreen
        Me.lblLiftOk.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLiftOk.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLiftOk.Location = New System.Drawing.Point(652, 604)
        Me.lblLiftOk.Name = "lblLiftOk"
        Me.lblLiftOk.Size = New System.Drawing.Size(68, 32)
        Me.lblLiftOk.TabIndex = 246
        Me.lblLiftOk.Text = "−−%"
        Me.lblLiftOk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkCwtOut
        '
        Me.chkCwtOut.AutoSize = True
        Me.chkCwtOut.BackColor = System.Drawing.SystemColors.ControlDark
        Me.chkCwtOut.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCwtOut.Location = New System.Drawing.Point(20, 92)
        Me.chkCwtOut.Name = "chkCwtOut"
        Me.chkCwtOut.Size = New System.Drawing.Size(88, 20)
        Me.chkCwtOut.TabIndex = 247
        Me.chkCwtOut.Text = "CWT OUT"
        Me.chkCwtOut.UseVisualStyleBackColor = False
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Black
        Me.Panel6.Location = New System.Drawing.Point(328, 340)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(232, 2)
        Me.Panel6.TabIndex = 251
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(4, 12)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(48, 32)
        Me.Label39.TabIndex = 252
        Me.Label39.Text = "LIFT" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "POINT"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.pnlTeleDippOut)
        Me.Panel8.Controls.Add(Me.btnTeleDippOut)
        Me.Panel8.Controls.Add(Me.btnShortDipp)
        Me.Panel8.Controls.Add(Me.btnTJLPExt)
        Me.Panel8.Controls.Add(Me.btnTJLPRet)
        Me.Panel8.Controls.Add(Me.btnQH)
        Me.Panel8.Controls.Add(Me.btnALP)
        Me.Panel8.Controls.Add(Me.btnBP)
        Me.Panel8.Controls.Add(Me.Label39)
        Me.Panel8.Location = New System.Drawing.Point(320, 228)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(248, 108)
        Me.Panel8.TabIndex = 253
        '
        'pnlTeleDippOut
        '
        Me.pnlTeleDippOut.Controls.Add(Me.Label53)
        Me.pnlTeleDippOut.Controls.Add(Me.txtDipperExtL)
        Me.pnlTeleDippOut.Controls.Add(Me.lblExtBy)
        Me.pnlTeleDippOut.Location = New System.Drawing.Point(40, 80)
        Me.pnlTeleDippOut.Name = "pnlTeleDippOut"
        Me.pnlTeleDippOut.Size = New System.Drawing.Size(200, 24)
        Me.pnlTeleDippOut.TabIndex = 263
        Me.pnlTeleDippOut.Visible = False
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(156, 4)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(32, 16)
        Me.Label53.TabIndex = 261
        Me.Label53.Text = "mm"
        '
        'txtDipperExtL
        '
        Me.txtDipperExtL.Location = New System.Drawing.Point(112, 0)
        Me.txtDipperExtL.Name = "txtDipperExtL"
        Me.txtDipperExtL.Size = New System.Drawing.Size(40, 22)
        Me.txtDipperExtL.TabIndex = 260
        Me.txtDipperExtL.Text = "1000"
        '
        'lblExtBy
        '
        Me.lblExtBy.AutoSize = True
        Me.lblExtBy.Location = New System.Drawing.Point(24, 4)
        Me.lblExtBy.Name = "lblExtBy"
        Me.lblExtBy.Size = New System.Drawing.Size(87, 16)
        Me.lblExtBy.TabIndex = 262
        Me.lblExtBy.Text = "extended by"
        '
        'btnTeleDippOut
        '
        Me.btnTeleDippOut.AutoSize = True
        Me.btnTeleDippOut.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnTeleDippOut.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTeleDippOut.Location = New System.Drawing.Point(120, 56)
        Me.btnTeleDippOut.Name = "btnTeleDippOut"
        Me.btnTeleDippOut.Size = New System.Drawing.Size(120, 20)
        Me.btnTeleDippOut.TabIndex = 259
        Me.btnTeleDippOut.Text = "TELEDIPP OUT"
        Me.btnTeleDippOut.UseVisualStyleBackColor = False
        Me.btnTeleDippOut.Visible = False
        '
        'btnShortDipp
        '
        Me.btnShortDipp.AutoSize = True
        Me.btnShortDipp.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnShortDipp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShortDipp.Location = New System.Drawing.Point(12, 56)
        Me.btnShortDipp.Name = "btnShortDipp"
        Me.btnShortDipp.Size = New System.Drawing.Size(106, 20)
        Me.btnShortDipp.TabIndex = 258
        Me.btnShortDipp.Text = "SHORT DIPP"
        Me.btnShortDipp.UseVisualStyleBackColor = False
        Me.btnShortDipp.Visible = False
        '
        'btnTJLPExt
        '
        Me.btnTJLPExt.AutoSize = True
        Me.btnTJLPExt.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnTJLPExt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTJLPExt.Location = New System.Drawing.Point(148, 32)
        Me.btnTJLPExt.Name = "btnTJLPExt"
        Me.btnTJLPExt.Size = New System.Drawing.Size(91, 20)
        Me.btnTJLPExt.TabIndex = 257
        Me.btnTJLPExt.Text = "JIBLP(ext)"
        Me.btnTJLPExt.UseVisualStyleBackColor = False
        Me.btnTJLPExt.Visible = False
        '
        'btnTJLPRet
        '
        Me.btnTJLPRet.AutoSize = True
        Me.btnTJLPRet.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnTJLPRet.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTJLPRet.Location = New System.Drawing.Point(60, 32)
        Me.btnTJLPRet.Name = "btnTJLPRet"
        Me.btnTJLPRet.Size = New System.Drawing.Size(88, 20)
        Me.btnTJLPRet.TabIndex = 256
        Me.btnTJLPRet.Text = "JIBLP(ret)"
        Me.btnTJLPRet.UseVisualStyleBackColor = False
        Me.btnTJLPRet.Visible = False
        '
        'btnQH
        '
        Me.btnQH.AutoSize = True
        Me.btnQH.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnQH.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQH.Location = New System.Drawing.Point(184, 4)
        Me.btnQH.Name = "btnQH"
        Me.btnQH.Size = New System.Drawing.Size(45, 20)
        Me.btnQH.TabIndex = 255
        Me.btnQH.Text = "QH"
        Me.btnQH.UseVisualStyleBackColor = False
        Me.btnQH.Visible = False
        '
        'btnALP
        '
        Me.btnALP.AutoSize = True
        Me.btnALP.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnALP.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnALP.Location = New System.Drawing.Point(120, 4)
        Me.btnALP.Name = "btnALP"
        Me.btnALP.Size = New System.Drawing.Size(52, 20)
        Me.btnALP.TabIndex = 254
        Me.btnALP.Text = "ALP"
        Me.btnALP.UseVisualStyleBackColor = False
        Me.btnALP.Visible = False
        '
        'btnBP
        '
        Me.btnBP.AutoSize = True
        Me.btnBP.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnBP.Checked = True
        Me.btnBP.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBP.Location = New System.Drawing.Point(60, 4)
        Me.btnBP.Name = "btnBP"
        Me.btnBP.Size = New System.Drawing.Size(44, 20)
        Me.btnBP.TabIndex = 253
        Me.btnBP.TabStop = True
        Me.btnBP.Text = "BP"
        Me.btnBP.UseVisualStyleBackColor = False
        '
        'lblStubStartM
        '
        Me.lblStubStartM.AutoSize = True
        Me.lblStubStartM.Enabled = False
        Me.lblStubStartM.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStubStartM.Location = New System.Drawing.Point(524, 484)
        Me.lblStubStartM.Name = "lblStubStartM"
        Me.lblStubStartM.Size = New System.Drawing.Size(26, 24)
        Me.lblStubStartM.TabIndex = 256
        Me.lblStubStartM.Text = "m"
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.Black
        Me.Panel10.Location = New System.Drawing.Point(320, 528)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(236, 2)
        Me.Panel10.TabIndex = 257
        '
        'txtStubStartM
        '
        Me.txtStubStartM.Enabled = False
        Me.txtStubStartM.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStubStartM.Location = New System.Drawing.Point(452, 480)
        Me.txtStubStartM.Name = "txtStubStartM"
        Me.txtStubStartM.Size = New System.Drawing.Size(68, 32)
        Me.txtStubStartM.TabIndex = 258
        Me.txtStubStartM.Text = "99.0"
        Me.txtStubStartM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkHgtRestrict
        '
        Me.chkHgtRestrict.AutoSize = True
        Me.chkHgtRestrict.BackColor = System.Drawing.SystemColors.ControlDark
        Me.chkHgtRestrict.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHgtRestrict.Location = New System.Drawing.Point(326, 470)
        Me.chkHgtRestrict.Name = "chkHgtRestrict"
        Me.chkHgtRestrict.Size = New System.Drawing.Size(117, 52)
        Me.chkHgtRestrict.TabIndex = 259
        Me.chkHgtRestrict.Text = "Height" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Restriction" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Stub End Pin)"
        Me.chkHgtRestrict.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkHgtRestrict.UseVisualStyleBackColor = False
        '
        'chkWallRestrict
        '
        Me.chkWallRestrict.AutoSize = True
        Me.chkWallRestrict.BackColor = System.Drawing.SystemColors.ControlDark
        Me.chkWallRestrict.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWallRestrict.Location = New System.Drawing.Point(20, 116)
        Me.chkWallRestrict.Name = "chkWallRestrict"
        Me.chkWallRestrict.Size = New System.Drawing.Size(94, 36)
        Me.chkWallRestrict.TabIndex = 262
        Me.chkWallRestrict.Text = "Wall" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Restriction"
        Me.chkWallRestrict.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkWallRestrict.UseVisualStyleBackColor = False
        '
        'txtWallRestrict
        '
        Me.txtWallRestrict.Enabled = False
        Me.txtWallRestrict.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWallRestrict.Location = New System.Drawing.Point(126, 118)
        Me.txtWallRestrict.Name = "txtWallRestrict"
        Me.txtWallRestrict.Size = New System.Drawing.Size(68, 32)
        Me.txtWallRestrict.TabIndex = 261
        Me.txtWallRestrict.Text = "2.0"
        Me.txtWallRestrict.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Enabled = False
        Me.Label42.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(198, 122)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(26, 24)
        Me.Label42.TabIndex = 260
        Me.Label42.Text = "m"
        '
        'pnlExtra
        '
        Me.pnlExtra.Controls.Add(Me.Label34)
        Me.pnlExtra.Controls.Add(Me.txtExtn)
        Me.pnlExtra.Controls.Add(Me.Label40)
        Me.pnlExtra.Controls.Add(Me.Label41)
        Me.pnlExtra.Controls.Add(Me.txtCantF)
        Me.pnlExtra.Controls.Add(Me.txtGradF)
        Me.pnlExtra.Controls.Add(Me.Label38)
        Me.pnlExtra.Controls.Add(Me.txtCalcount)
        Me.pnlExtra.Controls.Add(Me.Label36)
        Me.pnlExtra.Controls.Add(Me.Label37)
        Me.pnlExtra.Controls.Add(Me.txtRad)
        Me.pnlExtra.Controls.Add(Me.txtHgt)
        Me.pnlExtra.Controls.Add(Me.Label8)
        Me.pnlExtra.Controls.Add(Me.txtSlew)
        Me.pnlExtra.Controls.Add(Me.pnlUser)
        Me.pnlExtra.Controls.Add(Me.lblStub)
        Me.pnlExtra.Controls.Add(Me.lblDipp)
        Me.pnlExtra.Controls.Add(Me.chkOldTandHyd)
        Me.pnlExtra.Controls.Add(Me.lblFore)
        Me.pnlExtra.Controls.Add(Me.txtStub)
        Me.pnlExtra.Controls.Add(Me.txtDipp)
        Me.pnlExtra.Controls.Add(Me.txtFore)
        Me.pnlExtra.Location = New System.Drawing.Point(988, 428)
        Me.pnlExtra.Name = "pnlExtra"
        Me.pnlExtra.Size = New System.Drawing.Size(560, 144)
        Me.pnlExtra.TabIndex = 263
        Me.pnlExtra.Visible = False
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(108, 4)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(40, 16)
        Me.Label34.TabIndex = 265
        Me.Label34.Text = "Extn"
        '
        'txtExtn
        '
        Me.txtExtn.Location = New System.Drawing.Point(108, 20)
        Me.txtExtn.Name = "txtExtn"
        Me.txtExtn.Size = New System.Drawing.Size(48, 22)
        Me.txtExtn.TabIndex = 266
        Me.txtExtn.Text = "0"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(4, 44)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(40, 16)
        Me.Label40.TabIndex = 261
        Me.Label40.Text = "Cant"
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(60, 44)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(40, 16)
        Me.Label41.TabIndex = 263
        Me.Label41.Text = "Grad"
        '
        'txtCantF
        '
        Me.txtCantF.Location = New System.Drawing.Point(4, 60)
        Me.txtCantF.Name = "txtCantF"
        Me.txtCantF.Size = New System.Drawing.Size(48, 22)
        Me.txtCantF.TabIndex = 262
        Me.txtCantF.Text = "0"
        '
        'txtGradF
        '
        Me.txtGradF.Location = New System.Drawing.Point(56, 60)
        Me.txtGradF.Name = "txtGradF"
        Me.txtGradF.Size = New System.Drawing.Size(48, 22)
        Me.txtGradF.TabIndex = 264
        Me.txtGradF.Text = "0"
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(112, 84)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(52, 16)
        Me.Label38.TabIndex = 259
        Me.Label38.Text = "Calcs"
        '
        'txtCalcount
        '
        Me.txtCalcount.Location = New System.Drawing.Point(108, 100)
        Me.txtCalcount.Name = "txtCalcount"
        Me.txtCalcount.Size = New System.Drawing.Size(64, 22)
        Me.txtCalcount.TabIndex = 260
        Me.txtCalcount.Text = "0"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(4, 84)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(40, 16)
        Me.Label36.TabIndex = 255
        Me.Label36.Text = "Rad"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(56, 84)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(40, 16)
        Me.Label37.TabIndex = 257
        Me.Label37.Text = "Hgt"
        '
        'txtRad
        '
        Me.txtRad.Location = New System.Drawing.Point(4, 100)
        Me.txtRad.Name = "txtRad"
        Me.txtRad.Size = New System.Drawing.Size(48, 22)
        Me.txtRad.TabIndex = 256
        Me.txtRad.Text = "0"
        '
        'txtHgt
        '
        Me.txtHgt.Location = New System.Drawing.Point(56, 100)
        Me.txtHgt.Name = "txtHgt"
        Me.txtHgt.Size = New System.Drawing.Size(48, 22)
        Me.txtHgt.TabIndex = 258
        Me.txtHgt.Text = "0"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(160, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 16)
        Me.Label8.TabIndex = 247
        Me.Label8.Text = "Slew"
        '
        'txtSlew
        '
        Me.txtSlew.Location = New System.Drawing.Point(160, 20)
        Me.txtSlew.Name = "txtSlew"
        Me.txtSlew.Size = New System.Drawing.Size(48, 22)
        Me.txtSlew.TabIndex = 248
        Me.txtSlew.Text = "0"
        '
        'pnlUser
        '
        Me.pnlUser.BackColor = System.Drawing.SystemColors.Control
        Me.pnlUser.Controls.Add(Me.btnSave)
        Me.pnlUser.Controls.Add(Me.chkRadMethod)
        Me.pnlUser.Controls.Add(Me.chkCantGradInter)
        Me.pnlUser.Controls.Add(Me.chkHydLim)
        Me.pnlUser.Controls.Add(Me.chkSlow)
        Me.pnlUser.Location = New System.Drawing.Point(320, 8)
        Me.pnlUser.Name = "pnlUser"
        Me.pnlUser.Size = New System.Drawing.Size(236, 124)
        Me.pnlUser.TabIndex = 246
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnSave.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(56, 60)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(120, 32)
        Me.btnSave.TabIndex = 244
        Me.btnSave.Text = "Save user.dat"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'chkRadMethod
        '
        Me.chkRadMethod.BackColor = System.Drawing.SystemColors.Control
        Me.chkRadMethod.Checked = True
        Me.chkRadMethod.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRadMethod.Location = New System.Drawing.Point(112, 8)
        Me.chkRadMethod.Name = "chkRadMethod"
        Me.chkRadMethod.Size = New System.Drawing.Size(120, 20)
        Me.chkRadMethod.TabIndex = 167
        Me.chkRadMethod.Text = "radius method"
        Me.chkRadMethod.UseVisualStyleBackColor = False
        '
        'chkCantGradInter
        '
        Me.chkCantGradInter.BackColor = System.Drawing.SystemColors.Control
        Me.chkCantGradInter.Checked = True
        Me.chkCantGradInter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCantGradInter.Location = New System.Drawing.Point(4, 8)
        Me.chkCantGradInter.Name = "chkCantGradInter"
        Me.chkCantGradInter.Size = New System.Drawing.Size(88, 20)
        Me.chkCantGradInter.TabIndex = 166
        Me.chkCantGradInter.Text = "c/g interp"
        Me.chkCantGradInter.UseVisualStyleBackColor = False
        '
        'chkHydLim
        '
        Me.chkHydLim.BackColor = System.Drawing.SystemColors.Control
        Me.chkHydLim.Checked = True
        Me.chkHydLim.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHydLim.Location = New System.Drawing.Point(4, 36)
        Me.chkHydLim.Name = "chkHydLim"
        Me.chkHydLim.Size = New System.Drawing.Size(228, 20)
        Me.chkHydLim.TabIndex = 242
        Me.chkHydLim.Text = "dual tipping-hydraulic capacity"
        Me.chkHydLim.UseVisualStyleBackColor = False
        '
        'chkSlow
        '
        Me.chkSlow.BackColor = System.Drawing.SystemColors.Control
        Me.chkSlow.Checked = True
        Me.chkSlow.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSlow.Location = New System.Drawing.Point(4, 96)
        Me.chkSlow.Name = "chkSlow"
        Me.chkSlow.Size = New System.Drawing.Size(220, 20)
        Me.chkSlow.TabIndex = 251
        Me.chkSlow.Text = "slow compatible (in registry)"
        Me.chkSlow.UseVisualStyleBackColor = False
        '
        'lblStub
        '
        Me.lblStub.Location = New System.Drawing.Point(4, 4)
        Me.lblStub.Name = "lblStub"
        Me.lblStub.Size = New System.Drawing.Size(40, 16)
        Me.lblStub.TabIndex = 134
        Me.lblStub.Text = "Stub"
        '
        'lblDipp
        '
        Me.lblDipp.Location = New System.Drawing.Point(57, 5)
        Me.lblDipp.Name = "lblDipp"
        Me.lblDipp.Size = New System.Drawing.Size(40, 16)
        Me.lblDipp.TabIndex = 136
        Me.lblDipp.Text = "Dipper"
        '
        'chkOldTandHyd
        '
        Me.chkOldTandHyd.BackColor = System.Drawing.SystemColors.ControlDark
        Me.chkOldTandHyd.Checked = True
        Me.chkOldTandHyd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOldTandHyd.Location = New System.Drawing.Point(116, 56)
        Me.chkOldTandHyd.Name = "chkOldTandHyd"
        Me.chkOldTandHyd.Size = New System.Drawing.Size(200, 20)
        Me.chkOldTandHyd.TabIndex = 243
        Me.chkOldTandHyd.Text = "old tandem hydraulic limit"
        Me.chkOldTandHyd.UseVisualStyleBackColor = False
        '
        'lblFore
        '
        Me.lblFore.Location = New System.Drawing.Point(188, 84)
        Me.lblFore.Name = "lblFore"
        Me.lblFore.Size = New System.Drawing.Size(40, 16)
        Me.lblFore.TabIndex = 142
        Me.lblFore.Text = "Fore"
        Me.lblFore.Visible = False
        '
        'txtStub
        '
        Me.txtStub.Location = New System.Drawing.Point(4, 20)
        Me.txtStub.Name = "txtStub"
        Me.txtStub.Size = New System.Drawing.Size(48, 22)
        Me.txtStub.TabIndex = 135
        Me.txtStub.Text = "0"
        '
        'txtDipp
        '
        Me.txtDipp.Location = New System.Drawing.Point(57, 21)
        Me.txtDipp.Name = "txtDipp"
        Me.txtDipp.Size = New System.Drawing.Size(48, 22)
        Me.txtDipp.TabIndex = 137
        Me.txtDipp.Text = "0"
        '
        'txtFore
        '
        Me.txtFore.Location = New System.Drawing.Point(188, 100)
        Me.txtFore.Name = "txtFore"
        Me.txtFore.Size = New System.Drawing.Size(48, 22)
        Me.txtFore.TabIndex = 143
        Me.txtFore.Text = "0"
        Me.txtFore.Visible = False
        '
        'picYellStab
        '
        Me.picYellStab.Image = CType(resources.GetObject("picYellStab.Image"), System.Drawing.Image)
        Me.picYellStab.Location = New System.Drawing.Point(873, 98)
        Me.picYellStab.Name = "picYellStab"
        Me.picYellStab.Size = New System.Drawing.Size(56, 56)
        Me.picYellStab.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picYellStab.TabIndex = 264
        Me.picYellStab.TabStop = False
        Me.picYellStab.Visible = False
        '
        'DebugLabel
        '
        Me.DebugLabel.AutoSize = True
        Me.DebugLabel.Location = New System.Drawing.Point(990, 583)
        Me.DebugLabel.Name = "DebugLabel"
        Me.DebugLabel.Size = New System.Drawing.Size(58, 16)
        Me.DebugLabel.TabIndex = 265
        Me.DebugLabel.Text = "Label43"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ClientSize = New System.Drawing.Size(1366, 745)
        Me.Controls.Add(Me.DebugLabel)
        Me.Controls.Add(Me.picYellStab)
        Me.Controls.Add(Me.pnlExtra)
        Me.Controls.Add(Me.chkWallRestrict)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.chkHgtRestrict)
        Me.Controls.Add(Me.txtWallRestrict)
        Me.Controls.Add(Me.txtStubStartM)
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.lblStubStartM)
        Me.Controls.Add(Me.txtSlewMax)
        Me.Controls.Add(Me.txtHeightMax)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtHeightMin)
        Me.Controls.Add(Me.txtSlewMin)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.chkCwtOut)
        Me.Controls.Add(Me.lblLiftOk)
        Me.Controls.Add(Me.pnlEdge)
        Me.Controls.Add(Me.LblSerNo)
        Me.Controls.Add(Me.LblModel)
        Me.Controls.Add(Me.LblMachine)
        Me.Controls.Add(Me.pnlUpMask)
        Me.Controls.Add(Me.pnlDownMask)
        Me.Controls.Add(Me.picAxleUnLocked)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.lblUpGrad)
        Me.Controls.Add(Me.lblArcTop)
        Me.Controls.Add(Me.lblArcBot)
        Me.Controls.Add(Me.picRailCant)
        Me.Controls.Add(Me.picAxleLocked)
        Me.Controls.Add(Me.lblCant)
        Me.Controls.Add(Me.lblHeightRestrict)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.btnClipImage)
        Me.Controls.Add(Me.picOrient)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblMaxHeight)
        Me.Controls.Add(Me.lblBackRestrict)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtAttachLoad)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.lblRat)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblTargetLoad)
        Me.Controls.Add(Me.txtPickLoad)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.lblTotalLoad)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtMaxLiftRadius)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblLoad)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.chkTandLift)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.btnClipText)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkAxleLock)
        Me.Controls.Add(Me.chkStabiliser)
        Me.Controls.Add(Me.btnLULUse)
        Me.Controls.Add(Me.btnRoadUse)
        Me.Controls.Add(Me.pnlGradBack)
        Me.Controls.Add(Me.btnRailUse)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlArcs)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCalc)
        Me.Controls.Add(Me.picDoubleArrow)
        Me.Controls.Add(Me.picResult)
        Me.Controls.Add(Me.pnlCantBack)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(100, 20)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NORVINIX Crane RCI Capacity  Planner "
        Me.pnlArcs.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.pnlCantBack.ResumeLayout(False)
        Me.pnlCant.ResumeLayout(False)
        Me.pnlCant.PerformLayout()
        CType(Me.picUpDnCant, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRoad.ResumeLayout(False)
        Me.pnlRoad.PerformLayout()
        CType(Me.picRoads, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGradBack.ResumeLayout(False)
        Me.pnlGradType.ResumeLayout(False)
        Me.pnlGradType.PerformLayout()
        Me.pnlGrad.ResumeLayout(False)
        Me.pnlGrad.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOrient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRailCant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAxleLocked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDoubleArrow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAxleUnLocked, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.pnlTeleDippOut.ResumeLayout(False)
        Me.pnlTeleDippOut.PerformLayout()
        Me.pnlExtra.ResumeLayout(False)
        Me.pnlExtra.PerformLayout()
        Me.pnlUser.ResumeLayout(False)
        CType(Me.picYellStab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
