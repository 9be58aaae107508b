Partial Class MTForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MTForm))
        Me.Button1 = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.IP1 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.A1 = New System.Windows.Forms.NumericUpDown
        Me.Label10 = New System.Windows.Forms.Label
        Me.T1 = New System.Windows.Forms.NumericUpDown
        Me.Label13 = New System.Windows.Forms.Label
        Me.S1 = New System.Windows.Forms.NumericUpDown
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.SR1 = New System.Windows.Forms.NumericUpDown
        Me.SR2 = New System.Windows.Forms.NumericUpDown
        Me.SR3 = New System.Windows.Forms.NumericUpDown
        Me.Label19 = New System.Windows.Forms.Label
        Me.N1 = New System.Windows.Forms.NumericUpDown
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.N2 = New System.Windows.Forms.NumericUpDown
        Me.N3 = New System.Windows.Forms.NumericUpDown
        Me.TP1 = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.TP2 = New System.Windows.Forms.ComboBox
        Me.TP3 = New System.Windows.Forms.ComboBox
        Me.AutoRead = New System.Windows.Forms.CheckBox
        Me.RefTime = New System.Windows.Forms.NumericUpDown
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.WE1 = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.WR1 = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.V1 = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.WT1 = New System.Windows.Forms.ComboBox
        Me.WT2 = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.V2 = New System.Windows.Forms.NumericUpDown
        Me.Label14 = New System.Windows.Forms.Label
        Me.WR2 = New System.Windows.Forms.NumericUpDown
        Me.Label15 = New System.Windows.Forms.Label
        Me.WE2 = New System.Windows.Forms.CheckBox
        Me.Bit1 = New System.Windows.Forms.NumericUpDown
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Bit2 = New System.Windows.Forms.NumericUpDown
        Me.Button4 = New System.Windows.Forms.Button
        Me.ResultConv = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.DeviceTypeID = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.IPPort = New System.Windows.Forms.NumericUpDown
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ModbusDataType = New System.Windows.Forms.ComboBox
        Me.ScaleDataType = New System.Windows.Forms.ComboBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Multiplier = New System.Windows.Forms.NumericUpDown
        Me.Offset = New System.Windows.Forms.NumericUpDown
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.SelectMask = New System.Windows.Forms.ComboBox
        Me.CustomMask = New System.Windows.Forms.NumericUpDown
        Me.MeasureErrorEnabled = New System.Windows.Forms.CheckBox
        Me.MeasureErrorValue = New System.Windows.Forms.NumericUpDown
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.MeasureErrorChangeValue = New System.Windows.Forms.NumericUpDown
        Me.MeasureErrorChangeEnabled = New System.Windows.Forms.CheckBox
        Me.ThresholdEnabled = New System.Windows.Forms.CheckBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.ThresholdMin = New System.Windows.Forms.NumericUpDown
        Me.Label35 = New System.Windows.Forms.Label
        Me.ThresholdMax = New System.Windows.Forms.NumericUpDown
        Me.Label36 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.ConvLabel = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Pointer = New System.Windows.Forms.NumericUpDown
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Button5 = New System.Windows.Forms.Button
        Me.ConvVal = New System.Windows.Forms.NumericUpDown
        Me.ConvType = New System.Windows.Forms.ComboBox
        Me.GetR1 = New System.Windows.Forms.TextBox
        Me.GetR2 = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SavToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ValueOfRegistersCopyToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LogRegistersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LogEventsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DisplayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResetStatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.QuantityCalculationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OnlineHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ComStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabelFrameSents = New System.Windows.Forms.ToolStripStatusLabel
        Me.FramesSent = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Errors = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.LastExe = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.MaxEXE = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Thread_Start = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Thread_Stop = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel
        Me.LastExeNow = New System.Windows.Forms.ToolStripStatusLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        CType(Me.A1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.T1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.S1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SR1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SR2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SR3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.N1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.N2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.N3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RefTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WR1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.V1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.V2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WR2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bit2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.IPPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.Multiplier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Offset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomMask, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MeasureErrorValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MeasureErrorChangeValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThresholdMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThresholdMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.Pointer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConvVal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(542, 68)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(118, 23)
        Me.Button1.TabIndex = 23
        Me.Button1.Text = "Read"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(8, 22)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox1.TabIndex = 11
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(8, 46)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox2.TabIndex = 15
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(8, 70)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox3.TabIndex = 19
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'IP1
        '
        Me.IP1.Location = New System.Drawing.Point(79, 19)
        Me.IP1.Name = "IP1"
        Me.IP1.Size = New System.Drawing.Size(77, 20)
        Me.IP1.TabIndex = 1
        Me.IP1.Text = "127.0.0.1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "IP Address:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(614, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Attempt:"
        '
        'A1
        '
        Me.A1.Location = New System.Drawing.Point(379, 19)
        Me.A1.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.A1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.A1.Name = "A1"
        Me.A1.Size = New System.Drawing.Size(50, 20)
        Me.A1.TabIndex = 3
        Me.A1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(442, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 13)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "TimeOut (ms):"
        '
        'T1
        '
        Me.T1.Location = New System.Drawing.Point(525, 19)
        Me.T1.Maximum = New Decimal(New Integer() {1000000000, 0, 0, 0})
        Me.T1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.T1.Name = "T1"
        Me.T1.Size = New System.Drawing.Size(70, 20)
        Me.T1.TabIndex = 4
        Me.T1.Value = New Decimal(New Integer() {3000, 0, 0, 0})
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(290, 22)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(78, 13)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "Slave Address:"
        '
        'S1
        '
        Me.S1.Location = New System.Drawing.Point(673, 19)
        Me.S1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.S1.Name = "S1"
        Me.S1.Size = New System.Drawing.Size(50, 20)
        Me.S1.TabIndex = 6
        Me.S1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(31, 21)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(52, 13)
        Me.Label16.TabIndex = 34
        Me.Label16.Text = "StartReg:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(31, 46)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(52, 13)
        Me.Label17.TabIndex = 35
        Me.Label17.Text = "StartReg:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(31, 70)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(52, 13)
        Me.Label18.TabIndex = 36
        Me.Label18.Text = "StartReg:"
        '
        'SR1
        '
        Me.SR1.Location = New System.Drawing.Point(89, 19)
        Me.SR1.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.SR1.Name = "SR1"
        Me.SR1.Size = New System.Drawing.Size(62, 20)
        Me.SR1.TabIndex = 12
        '
        'SR2
        '
        Me.SR2.Location = New System.Drawing.Point(89, 44)
        Me.SR2.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.SR2.Name = "SR2"
        Me.SR2.Size = New System.Drawing.Size(62, 20)
        Me.SR2.TabIndex = 16
        '
        'SR3
        '
        Me.SR3.Location = New System.Drawing.Point(89, 68)
        Me.SR3.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.SR3.Name = "SR3"
        Me.SR3.Size = New System.Drawing.Size(62, 20)
        Me.SR3.TabIndex = 20
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(157, 21)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(63, 13)
        Me.Label19.TabIndex = 40
        Me.Label19.Text = "NumOfReg:"
        '
        'N1
        '
        Me.N1.Location = New System.Drawing.Point(229, 19)
        Me.N1.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.N1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.N1.Name = "N1"
        Me.N1.Size = New System.Drawing.Size(62, 20)
        Me.N1.TabIndex = 13
        Me.N1.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(157, 47)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(63, 13)
        Me.Label20.TabIndex = 42
        Me.Label20.Text = "NumOfReg:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(157, 70)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(63, 13)
        Me.Label21.TabIndex = 43
        Me.Label21.Text = "NumOfReg:"
        '
        'N2
        '
        Me.N2.Location = New System.Drawing.Point(229, 44)
        Me.N2.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.N2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.N2.Name = "N2"
        Me.N2.Size = New System.Drawing.Size(62, 20)
        Me.N2.TabIndex = 17
        Me.N2.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'N3
        '
        Me.N3.Location = New System.Drawing.Point(229, 68)
        Me.N3.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.N3.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.N3.Name = "N3"
        Me.N3.Size = New System.Drawing.Size(62, 20)
        Me.N3.TabIndex = 21
        Me.N3.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'TP1
        '
        Me.TP1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TP1.FormattingEnabled = True
        Me.TP1.Items.AddRange(New Object() {"01 Coil Status", "02 Input Status", "03 Holding Register", "04 Input Register"})
        Me.TP1.Location = New System.Drawing.Point(342, 19)
        Me.TP1.Name = "TP1"
        Me.TP1.Size = New System.Drawing.Size(194, 21)
        Me.TP1.TabIndex = 14
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(297, 21)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(34, 13)
        Me.Label22.TabIndex = 47
        Me.Label22.Text = "Type:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(297, 47)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(34, 13)
        Me.Label23.TabIndex = 48
        Me.Label23.Text = "Type:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(297, 72)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(34, 13)
        Me.Label24.TabIndex = 49
        Me.Label24.Text = "Type:"
        '
        'TP2
        '
        Me.TP2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TP2.FormattingEnabled = True
        Me.TP2.Items.AddRange(New Object() {"01 Coil Status", "02 Input Status", "03 Holding Register", "04 Input Register"})
        Me.TP2.Location = New System.Drawing.Point(342, 44)
        Me.TP2.Name = "TP2"
        Me.TP2.Size = New System.Drawing.Size(194, 21)
        Me.TP2.TabIndex = 18
        '
        'TP3
        '
        Me.TP3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TP3.FormattingEnabled = True
        Me.TP3.Items.AddRange(New Object() {"01 Coil Status", "02 Input Status", "03 Holding Register", "04 Input Register"})
        Me.TP3.Location = New System.Drawing.Point(342, 69)
        Me.TP3.Name = "TP3"
        Me.TP3.Size = New System.Drawing.Size(194, 21)
        Me.TP3.TabIndex = 22
        '
        'AutoRead
        '
        Me.AutoRead.AutoSize = True
        Me.AutoRead.Location = New System.Drawing.Point(15, 46)
        Me.AutoRead.Name = "AutoRead"
        Me.AutoRead.Size = New System.Drawing.Size(108, 17)
        Me.AutoRead.TabIndex = 8
        Me.AutoRead.Text = "Auto refresh (ms):"
        Me.AutoRead.UseVisualStyleBackColor = True
        '
        'RefTime
        '
        Me.RefTime.Location = New System.Drawing.Point(124, 45)
        Me.RefTime.Maximum = New Decimal(New Integer() {60000, 0, 0, 0})
        Me.RefTime.Minimum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.RefTime.Name = "RefTime"
        Me.RefTime.Size = New System.Drawing.Size(85, 20)
        Me.RefTime.TabIndex = 9
        Me.RefTime.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'ListBox1
        '
        Me.ListBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.IntegralHeight = False
        Me.ListBox1.Location = New System.Drawing.Point(8, 387)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(352, 277)
        Me.ListBox1.TabIndex = 60
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 20
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'ListBox2
        '
        Me.ListBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.HorizontalScrollbar = True
        Me.ListBox2.IntegralHeight = False
        Me.ListBox2.Location = New System.Drawing.Point(369, 387)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(308, 277)
        Me.ListBox2.TabIndex = 61
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(542, 47)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(118, 23)
        Me.Button3.TabIndex = 41
        Me.Button3.Text = "Write"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'WE1
        '
        Me.WE1.AutoSize = True
        Me.WE1.Checked = True
        Me.WE1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.WE1.Location = New System.Drawing.Point(12, 22)
        Me.WE1.Name = "WE1"
        Me.WE1.Size = New System.Drawing.Size(15, 14)
        Me.WE1.TabIndex = 31
        Me.WE1.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(33, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 69
        Me.Label8.Text = "Register:"
        '
        'WR1
        '
        Me.WR1.Location = New System.Drawing.Point(89, 20)
        Me.WR1.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.WR1.Name = "WR1"
        Me.WR1.Size = New System.Drawing.Size(62, 20)
        Me.WR1.TabIndex = 32
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(236, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(37, 13)
        Me.Label9.TabIndex = 71
        Me.Label9.Text = "Value:"
        '
        'V1
        '
        Me.V1.Location = New System.Drawing.Point(277, 20)
        Me.V1.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.V1.Name = "V1"
        Me.V1.Size = New System.Drawing.Size(75, 20)
        Me.V1.TabIndex = 34
        Me.V1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(358, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(34, 13)
        Me.Label11.TabIndex = 73
        Me.Label11.Text = "Type:"
        '
        'WT1
        '
        Me.WT1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WT1.FormattingEnabled = True
        Me.WT1.Items.AddRange(New Object() {"05 Force Single Coil", "06 Preset Register", "06 Preset Register Bit"})
        Me.WT1.Location = New System.Drawing.Point(404, 20)
        Me.WT1.Name = "WT1"
        Me.WT1.Size = New System.Drawing.Size(132, 21)
        Me.WT1.TabIndex = 35
        '
        'WT2
        '
        Me.WT2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WT2.FormattingEnabled = True
        Me.WT2.Items.AddRange(New Object() {"05 Force Single Coil", "06 Preset Register", "06 Preset Register Bit"})
        Me.WT2.Location = New System.Drawing.Point(404, 48)
        Me.WT2.Name = "WT2"
        Me.WT2.Size = New System.Drawing.Size(132, 21)
        Me.WT2.TabIndex = 40
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(358, 53)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 13)
        Me.Label12.TabIndex = 80
        Me.Label12.Text = "Type:"
        '
        'V2
        '
        Me.V2.Location = New System.Drawing.Point(277, 48)
        Me.V2.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.V2.Name = "V2"
        Me.V2.Size = New System.Drawing.Size(75, 20)
        Me.V2.TabIndex = 39
        Me.V2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(236, 50)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 78
        Me.Label14.Text = "Value:"
        '
        'WR2
        '
        Me.WR2.Location = New System.Drawing.Point(89, 47)
        Me.WR2.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.WR2.Name = "WR2"
        Me.WR2.Size = New System.Drawing.Size(62, 20)
        Me.WR2.TabIndex = 37
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(33, 49)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(49, 13)
        Me.Label15.TabIndex = 76
        Me.Label15.Text = "Register:"
        '
        'WE2
        '
        Me.WE2.AutoSize = True
        Me.WE2.Location = New System.Drawing.Point(12, 49)
        Me.WE2.Name = "WE2"
        Me.WE2.Size = New System.Drawing.Size(15, 14)
        Me.WE2.TabIndex = 36
        Me.WE2.UseVisualStyleBackColor = True
        '
        'Bit1
        '
        Me.Bit1.Location = New System.Drawing.Point(188, 20)
        Me.Bit1.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.Bit1.Name = "Bit1"
        Me.Bit1.Size = New System.Drawing.Size(40, 20)
        Me.Bit1.TabIndex = 33
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(161, 23)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(22, 13)
        Me.Label25.TabIndex = 83
        Me.Label25.Text = "Bit:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(161, 50)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(22, 13)
        Me.Label26.TabIndex = 84
        Me.Label26.Text = "Bit:"
        '
        'Bit2
        '
        Me.Bit2.Location = New System.Drawing.Point(188, 48)
        Me.Bit2.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.Bit2.Name = "Bit2"
        Me.Bit2.Size = New System.Drawing.Size(40, 20)
        Me.Bit2.TabIndex = 38
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(20, 445)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(332, 25)
        Me.Button4.TabIndex = 85
        Me.Button4.Text = "Calculate"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'ResultConv
        '
        Me.ResultConv.Location = New System.Drawing.Point(20, 498)
        Me.ResultConv.Name = "ResultConv"
        Me.ResultConv.ReadOnly = True
        Me.ResultConv.Size = New System.Drawing.Size(332, 20)
        Me.ResultConv.TabIndex = 86
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.TP1)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Controls.Add(Me.CheckBox2)
        Me.GroupBox1.Controls.Add(Me.CheckBox3)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.SR1)
        Me.GroupBox1.Controls.Add(Me.SR2)
        Me.GroupBox1.Controls.Add(Me.SR3)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.N1)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.N2)
        Me.GroupBox1.Controls.Add(Me.N3)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.TP2)
        Me.GroupBox1.Controls.Add(Me.TP3)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 104)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(669, 100)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Read Registers"
        '
        'DeviceTypeID
        '
        Me.DeviceTypeID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DeviceTypeID.FormattingEnabled = True
        Me.DeviceTypeID.Items.AddRange(New Object() {"01 ModBus TCP Device", "02 Modbus RTU Device", "03 ModBus TCP Device (Use Multiple Register Write)", "04 ModBus RTU Device (Use Multiple Register Write)"})
        Me.DeviceTypeID.Location = New System.Drawing.Point(816, 19)
        Me.DeviceTypeID.Name = "DeviceTypeID"
        Me.DeviceTypeID.Size = New System.Drawing.Size(217, 21)
        Me.DeviceTypeID.TabIndex = 7
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Label48)
        Me.GroupBox2.Controls.Add(Me.DeviceTypeID)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.IPPort)
        Me.GroupBox2.Controls.Add(Me.S1)
        Me.GroupBox2.Controls.Add(Me.IP1)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.A1)
        Me.GroupBox2.Controls.Add(Me.RefTime)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.AutoRead)
        Me.GroupBox2.Controls.Add(Me.T1)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 24)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1044, 74)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Connection Parameters"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(742, 22)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(68, 13)
        Me.Label48.TabIndex = 53
        Me.Label48.Text = "DeviceType:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(169, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Port:"
        '
        'IPPort
        '
        Me.IPPort.Location = New System.Drawing.Point(205, 19)
        Me.IPPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.IPPort.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.IPPort.Name = "IPPort"
        Me.IPPort.Size = New System.Drawing.Size(70, 20)
        Me.IPPort.TabIndex = 2
        Me.IPPort.Value = New Decimal(New Integer() {502, 0, 0, 0})
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.V1)
        Me.GroupBox3.Controls.Add(Me.WE1)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.WR1)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.Bit2)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label26)
        Me.GroupBox3.Controls.Add(Me.WT1)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.WE2)
        Me.GroupBox3.Controls.Add(Me.Bit1)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.WT2)
        Me.GroupBox3.Controls.Add(Me.WR2)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.V2)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 210)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(669, 84)
        Me.GroupBox3.TabIndex = 30
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Write Registers"
        '
        'ModbusDataType
        '
        Me.ModbusDataType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ModbusDataType.FormattingEnabled = True
        Me.ModbusDataType.Items.AddRange(New Object() {"0 UINT16 [R1]", "1 SINT16 [R1]", "2 UINT32 [R1R2]", "3 UINT32 [R2R1]", "4 SINT32 [R1R2]", "5 SINT32 [R2R1]", "6 Float32 [R1R2]", "7 Float32 [R2R1]", "8 HighByte [R1]", "9 LowByte [R1]", "10 Scale Factor [R1]", "11 Digital Function [R1]", "12 Digital Function NOT [R1]", "13 Masked Digital Function [R1]", "14 Masked Digital Function NOT [R1]", "15 U32-M10k [R1*10000+R2]", "16 U32-M10k [R2*10000+R1]", "17 S32-M10k [R1*10000+R2]", "18 S32-M10k [R2*10000+R1]", "19 U48-M10k [R1*10000^2+R2*10000+R3]", _
        "20 U48-M10k [R3*10000^2+R2*10000+R1]", "21 S48-M10k [R1*10000^2+R2*10000+R3]", "22 S48-M10k [R3*10000^2+R2*10000+R1]", "23 U64-M10k [R1*10000^3+R2*10000^2+R3*10000+R4]", "24 U64-M10k [R4*10000^3+R3*10000^2+R2*10000+R1]", "25 S64-M10k [R1*10000^3+R2*10000^2+R3*10000+R4]", "26 S64-M10k [R4*10000^3+R3*10000^2+R2*10000+R1]", "27 PF-Nexus [R1]", "28 U32 [R1+R2]", "29 S32 [R1+R2]", "30 U64 [R1+R2+R3+R4]", "31 S64 [R1+R2+R3+R4]", "32 U48 [Avg(R1+R2+R3)]", "33 S48 [Avg(R1+R2+R3)]", "34 U64 [Avg(R1+R2+R3+R4)]", _
        "35 S64 [Avg(R1+R2+R3+R4)]", "36 U32 [R1*R2]", "37 S32 [R1*R2]", "38 U48 [R1*R2*R3]", "39 S48 [R1*R2*R3]", "40 U64 [R1*R2*R3*R4]", "41 S64 [R1*R2*R3*R4]", "42 U32 [R1*10^R2]", "43 S32 [R1*10^R2]", "44 U32 [R2*10^R1]", "45 S32 [R2*10^R1]", "46 U48 [R1*R2*10^R3]", "47 S48 [R1*R2*10^R3]", "48 U48 [R3*R2*10^R1]", "49 S48 [R3*R2*10^R1]", "50 U32 [R1/(0.001*10^R2)]", "51 S32 [R1/(0.001*10^R2)]", "52 U32 [R2/(0.001*10^R1)]", _
        "53 S32 [R2/(0.001*10^R1)]", "54 U48 [R1/R2*R3]", "55 S48 [R1/R2*R3]", "56 U48 [R3/R2*R1]", "57 S48 [R3/R2*R1]", "58 U32 [R1*Multiplier+R2]", "59 S32 [R1*Multiplier+R2]", "60 U32 [R2*Multiplier+R1]", "61 S32 [R2*Multiplier+R1]", "62 SINT32_R1R2*10^SINT16_R3", "63 SINT32_R3R2*10^SINT16_R1", "64 Float32_R1R2*SINT16_R3*10^SINT16_R4", "65 Float32_R4R3*SINT16_R2*10^SINT16_R1", "66 S64 [(R1*10000+R2)*R3*10^R4]", "67 S64 [(R4*10000+R3)*R2*10^R1]", _
        "68 UINT64 [R1,R2,R3,R4]", "69 UINT64 [R4,R3,R2,R1]", "70 SINT64 [R1,R2,R3,R4]", "71 SINT64 [R4,R3,R2,R1]", "72 BCD [R1]", "73 BCD [R1R2]", "74 BCD [R2R1]", "75 PackedBCD [R1]", "76 PackedBCD [R1R2]", "77 PackedBCD [R2R1]", "78 U32 R1/R2", "79 U32 R2/R1", "80 S32 R1/R2", "81 S32 R2/R1", "82 Float64 [R1R2R3R4]", "83 Float64 [R4R3R2R1]", "84 PF Quad [R1R2]", "85 PF Quad [R2R1]"})
        Me.ModbusDataType.Location = New System.Drawing.Point(20, 41)
        Me.ModbusDataType.Name = "ModbusDataType"
        Me.ModbusDataType.Size = New System.Drawing.Size(334, 21)
        Me.ModbusDataType.TabIndex = 71
        '
        'ScaleDataType
        '
        Me.ScaleDataType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ScaleDataType.FormattingEnabled = True
        Me.ScaleDataType.Items.AddRange(New Object() {"0 None", "1 UINT16 [R1]", "2 SINT16 [R1]", "3 UINT32 [R1R2]", "4 UINT32 [R2R1]", "5 SINT32 [R1R2]", "6 SINT32 [R2R1]", "7 Float32 [R1R2]", "8 Float32 [R2R1]", "9 HighByte [R1]", "10 LowByte [R1]", "11 Scale Factor [R1]"})
        Me.ScaleDataType.Location = New System.Drawing.Point(20, 91)
        Me.ScaleDataType.Name = "ScaleDataType"
        Me.ScaleDataType.Size = New System.Drawing.Size(216, 21)
        Me.ScaleDataType.TabIndex = 72
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(17, 22)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(227, 13)
        Me.Label27.TabIndex = 94
        Me.Label27.Text = "DataType (Calculation from Value of Registers)"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(17, 72)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(81, 13)
        Me.Label28.TabIndex = 95
        Me.Label28.Text = "ScaleDataType"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(17, 124)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(51, 13)
        Me.Label29.TabIndex = 96
        Me.Label29.Text = "Multiplier:"
        '
        'Multiplier
        '
        Me.Multiplier.DecimalPlaces = 10
        Me.Multiplier.Location = New System.Drawing.Point(73, 121)
        Me.Multiplier.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.Multiplier.Minimum = New Decimal(New Integer() {100000000, 0, 0, -2147483648})
        Me.Multiplier.Name = "Multiplier"
        Me.Multiplier.Size = New System.Drawing.Size(103, 20)
        Me.Multiplier.TabIndex = 74
        Me.Multiplier.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Offset
        '
        Me.Offset.DecimalPlaces = 10
        Me.Offset.Location = New System.Drawing.Point(251, 121)
        Me.Offset.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.Offset.Minimum = New Decimal(New Integer() {100000000, 0, 0, -2147483648})
        Me.Offset.Name = "Offset"
        Me.Offset.Size = New System.Drawing.Size(103, 20)
        Me.Offset.TabIndex = 75
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(201, 124)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(38, 13)
        Me.Label30.TabIndex = 98
        Me.Label30.Text = "Offset:"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(17, 150)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(36, 13)
        Me.Label31.TabIndex = 100
        Me.Label31.Text = "Mask:"
        '
        'SelectMask
        '
        Me.SelectMask.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SelectMask.FormattingEnabled = True
        Me.SelectMask.Items.AddRange(New Object() {"None", "2^0", "2^1", "2^2", "2^3", "2^4", "2^5", "2^6", "2^7", "2^8", "2^9", "2^10", "2^11", "2^12", "2^13", "2^14", "2^15", "Custom"})
        Me.SelectMask.Location = New System.Drawing.Point(73, 147)
        Me.SelectMask.Name = "SelectMask"
        Me.SelectMask.Size = New System.Drawing.Size(163, 21)
        Me.SelectMask.TabIndex = 76
        '
        'CustomMask
        '
        Me.CustomMask.Location = New System.Drawing.Point(251, 148)
        Me.CustomMask.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.CustomMask.Minimum = New Decimal(New Integer() {100000000, 0, 0, -2147483648})
        Me.CustomMask.Name = "CustomMask"
        Me.CustomMask.Size = New System.Drawing.Size(103, 20)
        Me.CustomMask.TabIndex = 77
        Me.CustomMask.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'MeasureErrorEnabled
        '
        Me.MeasureErrorEnabled.AutoSize = True
        Me.MeasureErrorEnabled.Location = New System.Drawing.Point(22, 184)
        Me.MeasureErrorEnabled.Name = "MeasureErrorEnabled"
        Me.MeasureErrorEnabled.Size = New System.Drawing.Size(134, 17)
        Me.MeasureErrorEnabled.TabIndex = 78
        Me.MeasureErrorEnabled.Text = "Measure Error Enabled"
        Me.MeasureErrorEnabled.UseVisualStyleBackColor = True
        '
        'MeasureErrorValue
        '
        Me.MeasureErrorValue.DecimalPlaces = 10
        Me.MeasureErrorValue.Location = New System.Drawing.Point(159, 209)
        Me.MeasureErrorValue.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.MeasureErrorValue.Minimum = New Decimal(New Integer() {100000000, 0, 0, -2147483648})
        Me.MeasureErrorValue.Name = "MeasureErrorValue"
        Me.MeasureErrorValue.Size = New System.Drawing.Size(125, 20)
        Me.MeasureErrorValue.TabIndex = 79
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(19, 211)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(106, 13)
        Me.Label32.TabIndex = 106
        Me.Label32.Text = "Measure Error Value:"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(19, 262)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(77, 13)
        Me.Label33.TabIndex = 108
        Me.Label33.Text = "Change Value:"
        '
        'MeasureErrorChangeValue
        '
        Me.MeasureErrorChangeValue.DecimalPlaces = 10
        Me.MeasureErrorChangeValue.Location = New System.Drawing.Point(159, 260)
        Me.MeasureErrorChangeValue.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.MeasureErrorChangeValue.Minimum = New Decimal(New Integer() {100000000, 0, 0, -2147483648})
        Me.MeasureErrorChangeValue.Name = "MeasureErrorChangeValue"
        Me.MeasureErrorChangeValue.Size = New System.Drawing.Size(125, 20)
        Me.MeasureErrorChangeValue.TabIndex = 81
        '
        'MeasureErrorChangeEnabled
        '
        Me.MeasureErrorChangeEnabled.AutoSize = True
        Me.MeasureErrorChangeEnabled.Location = New System.Drawing.Point(22, 237)
        Me.MeasureErrorChangeEnabled.Name = "MeasureErrorChangeEnabled"
        Me.MeasureErrorChangeEnabled.Size = New System.Drawing.Size(174, 17)
        Me.MeasureErrorChangeEnabled.TabIndex = 80
        Me.MeasureErrorChangeEnabled.Text = "Measure Error Change Enabled"
        Me.MeasureErrorChangeEnabled.UseVisualStyleBackColor = True
        '
        'ThresholdEnabled
        '
        Me.ThresholdEnabled.AutoSize = True
        Me.ThresholdEnabled.Location = New System.Drawing.Point(22, 292)
        Me.ThresholdEnabled.Name = "ThresholdEnabled"
        Me.ThresholdEnabled.Size = New System.Drawing.Size(118, 17)
        Me.ThresholdEnabled.TabIndex = 82
        Me.ThresholdEnabled.Text = "Threshold Enabled "
        Me.ThresholdEnabled.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(18, 319)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(80, 13)
        Me.Label34.TabIndex = 112
        Me.Label34.Text = "Threshold Min.:"
        '
        'ThresholdMin
        '
        Me.ThresholdMin.DecimalPlaces = 10
        Me.ThresholdMin.Location = New System.Drawing.Point(159, 317)
        Me.ThresholdMin.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.ThresholdMin.Minimum = New Decimal(New Integer() {100000000, 0, 0, -2147483648})
        Me.ThresholdMin.Name = "ThresholdMin"
        Me.ThresholdMin.Size = New System.Drawing.Size(125, 20)
        Me.ThresholdMin.TabIndex = 83
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(19, 345)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(83, 13)
        Me.Label35.TabIndex = 114
        Me.Label35.Text = "Threshold Max.:"
        '
        'ThresholdMax
        '
        Me.ThresholdMax.DecimalPlaces = 10
        Me.ThresholdMax.Location = New System.Drawing.Point(159, 343)
        Me.ThresholdMax.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.ThresholdMax.Minimum = New Decimal(New Integer() {100000000, 0, 0, -2147483648})
        Me.ThresholdMax.Name = "ThresholdMax"
        Me.ThresholdMax.Size = New System.Drawing.Size(125, 20)
        Me.ThresholdMax.TabIndex = 84
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(19, 479)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(90, 13)
        Me.Label36.TabIndex = 115
        Me.Label36.Text = "Calculated Value:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.ConvLabel)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Pointer)
        Me.GroupBox4.Controls.Add(Me.TextBox1)
        Me.GroupBox4.Controls.Add(Me.ModbusDataType)
        Me.GroupBox4.Controls.Add(Me.ScaleDataType)
        Me.GroupBox4.Controls.Add(Me.Label27)
        Me.GroupBox4.Controls.Add(Me.Label28)
        Me.GroupBox4.Controls.Add(Me.Multiplier)
        Me.GroupBox4.Controls.Add(Me.ResultConv)
        Me.GroupBox4.Controls.Add(Me.Label36)
        Me.GroupBox4.Controls.Add(Me.Label29)
        Me.GroupBox4.Controls.Add(Me.Label35)
        Me.GroupBox4.Controls.Add(Me.Label30)
        Me.GroupBox4.Controls.Add(Me.ThresholdMax)
        Me.GroupBox4.Controls.Add(Me.Offset)
        Me.GroupBox4.Controls.Add(Me.Label34)
        Me.GroupBox4.Controls.Add(Me.Label31)
        Me.GroupBox4.Controls.Add(Me.ThresholdMin)
        Me.GroupBox4.Controls.Add(Me.SelectMask)
        Me.GroupBox4.Controls.Add(Me.ThresholdEnabled)
        Me.GroupBox4.Controls.Add(Me.CustomMask)
        Me.GroupBox4.Controls.Add(Me.MeasureErrorChangeEnabled)
        Me.GroupBox4.Controls.Add(Me.MeasureErrorEnabled)
        Me.GroupBox4.Controls.Add(Me.Button4)
        Me.GroupBox4.Controls.Add(Me.MeasureErrorValue)
        Me.GroupBox4.Controls.Add(Me.Label33)
        Me.GroupBox4.Controls.Add(Me.Label32)
        Me.GroupBox4.Controls.Add(Me.MeasureErrorChangeValue)
        Me.GroupBox4.Location = New System.Drawing.Point(683, 104)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(369, 560)
        Me.GroupBox4.TabIndex = 70
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Quantity calculation"
        '
        'ConvLabel
        '
        Me.ConvLabel.AutoSize = True
        Me.ConvLabel.ForeColor = System.Drawing.Color.Red
        Me.ConvLabel.Location = New System.Drawing.Point(19, 531)
        Me.ConvLabel.Name = "ConvLabel"
        Me.ConvLabel.Size = New System.Drawing.Size(10, 13)
        Me.ConvLabel.TabIndex = 135
        Me.ConvLabel.Text = " "
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(248, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 13)
        Me.Label5.TabIndex = 134
        Me.Label5.Text = "Scale Register Pointer"
        '
        'Pointer
        '
        Me.Pointer.Location = New System.Drawing.Point(251, 92)
        Me.Pointer.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.Pointer.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Pointer.Name = "Pointer"
        Me.Pointer.Size = New System.Drawing.Size(103, 20)
        Me.Pointer.TabIndex = 73
        Me.Pointer.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(12, 372)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(352, 70)
        Me.TextBox1.TabIndex = 132
        Me.TextBox1.TabStop = False
        Me.TextBox1.Text = resources.GetString("TextBox1.Text")
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(319, 15)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(128, 23)
        Me.Button5.TabIndex = 53
        Me.Button5.Text = "Convert"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'ConvVal
        '
        Me.ConvVal.DecimalPlaces = 2
        Me.ConvVal.Location = New System.Drawing.Point(10, 16)
        Me.ConvVal.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.ConvVal.Minimum = New Decimal(New Integer() {100000000, 0, 0, -2147483648})
        Me.ConvVal.Name = "ConvVal"
        Me.ConvVal.Size = New System.Drawing.Size(134, 20)
        Me.ConvVal.TabIndex = 51
        Me.ConvVal.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ConvType
        '
        Me.ConvType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ConvType.FormattingEnabled = True
        Me.ConvType.Items.AddRange(New Object() {"1 UINT16 [R1]", "2 SINT16 [R1]", "3 UINT32 [R1R2]", "4 UINT32 [R2R1]", "5 SINT32 [R1R2]", "6 SINT32 [R2R1]", "7 Float32 [R1R2]", "8 Float32 [R2R1]", "11 Digital Function [R1]", "12 Digital Function NOT [R1]"})
        Me.ConvType.Location = New System.Drawing.Point(152, 16)
        Me.ConvType.Name = "ConvType"
        Me.ConvType.Size = New System.Drawing.Size(161, 21)
        Me.ConvType.TabIndex = 52
        '
        'GetR1
        '
        Me.GetR1.Location = New System.Drawing.Point(481, 16)
        Me.GetR1.Name = "GetR1"
        Me.GetR1.ReadOnly = True
        Me.GetR1.Size = New System.Drawing.Size(72, 20)
        Me.GetR1.TabIndex = 54
        '
        'GetR2
        '
        Me.GetR2.Location = New System.Drawing.Point(588, 16)
        Me.GetR2.Name = "GetR2"
        Me.GetR2.ReadOnly = True
        Me.GetR2.Size = New System.Drawing.Size(72, 20)
        Me.GetR2.TabIndex = 55
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(453, 20)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(24, 13)
        Me.Label42.TabIndex = 124
        Me.Label42.Text = "R1:"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(558, 20)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(24, 13)
        Me.Label43.TabIndex = 125
        Me.Label43.Text = "R2:"
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.Label47)
        Me.GroupBox5.Controls.Add(Me.GetR2)
        Me.GroupBox5.Controls.Add(Me.GetR1)
        Me.GroupBox5.Controls.Add(Me.Button5)
        Me.GroupBox5.Controls.Add(Me.ConvType)
        Me.GroupBox5.Controls.Add(Me.Label43)
        Me.GroupBox5.Controls.Add(Me.Label42)
        Me.GroupBox5.Controls.Add(Me.ConvVal)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 300)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(669, 60)
        Me.GroupBox5.TabIndex = 50
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Convert Quantity to Holding Registers"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(11, 41)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(320, 13)
        Me.Label47.TabIndex = 124
        Me.Label47.Text = "CalculatedValue = ((FunctionResult and Mask) * Multiplier) - Offset "
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.DisplayToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1064, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.SavToolStripMenuItem, Me.ValueOfRegistersCopyToClipboardToolStripMenuItem, Me.LogRegistersToolStripMenuItem, Me.LogEventsToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = My.Resources.Resources.open_16x16
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(338, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'SavToolStripMenuItem
        '
        Me.SavToolStripMenuItem.Image = My.Resources.Resources.save_16x16
        Me.SavToolStripMenuItem.Name = "SavToolStripMenuItem"
        Me.SavToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SavToolStripMenuItem.Size = New System.Drawing.Size(338, 22)
        Me.SavToolStripMenuItem.Text = "Save"
        '
        'ValueOfRegistersCopyToClipboardToolStripMenuItem
        '
        Me.ValueOfRegistersCopyToClipboardToolStripMenuItem.Name = "ValueOfRegistersCopyToClipboardToolStripMenuItem"
        Me.ValueOfRegistersCopyToClipboardToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.ValueOfRegistersCopyToClipboardToolStripMenuItem.Size = New System.Drawing.Size(338, 22)
        Me.ValueOfRegistersCopyToClipboardToolStripMenuItem.Text = "Value of Registers copy to Clipboard"
        '
        'LogRegistersToolStripMenuItem
        '
        Me.LogRegistersToolStripMenuItem.Name = "LogRegistersToolStripMenuItem"
        Me.LogRegistersToolStripMenuItem.Size = New System.Drawing.Size(338, 22)
        Me.LogRegistersToolStripMenuItem.Text = "Log Value of Registers to CSV file"
        '
        'LogEventsToolStripMenuItem
        '
        Me.LogEventsToolStripMenuItem.Name = "LogEventsToolStripMenuItem"
        Me.LogEventsToolStripMenuItem.Size = New System.Drawing.Size(338, 22)
        Me.LogEventsToolStripMenuItem.Text = "Log Events to CSV file"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(338, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'DisplayToolStripMenuItem
        '
        Me.DisplayToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ResetStatusToolStripMenuItem, Me.QuantityCalculationToolStripMenuItem})
        Me.DisplayToolStripMenuItem.Name = "DisplayToolStripMenuItem"
        Me.DisplayToolStripMenuItem.Size = New System.Drawing.Size(57, 20)
        Me.DisplayToolStripMenuItem.Text = "&Display"
        '
        'ResetStatusToolStripMenuItem
        '
        Me.ResetStatusToolStripMenuItem.Name = "ResetStatusToolStripMenuItem"
        Me.ResetStatusToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.ResetStatusToolStripMenuItem.Text = "Reset Status"
        '
        'QuantityCalculationToolStripMenuItem
        '
        Me.QuantityCalculationToolStripMenuItem.Name = "QuantityCalculationToolStripMenuItem"
        Me.QuantityCalculationToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.QuantityCalculationToolStripMenuItem.Text = "Quantity Calculation"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnlineHelpToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'OnlineHelpToolStripMenuItem
        '
        Me.OnlineHelpToolStripMenuItem.Image = My.Resources.Resources.help_16x16
        Me.OnlineHelpToolStripMenuItem.Name = "OnlineHelpToolStripMenuItem"
        Me.OnlineHelpToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        Me.OnlineHelpToolStripMenuItem.Text = "Online Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel6, Me.ComStatus, Me.ToolStripStatusLabelFrameSents, Me.FramesSent, Me.ToolStripStatusLabel1, Me.Errors, Me.ToolStripStatusLabel2, Me.LastExe, Me.ToolStripStatusLabel3, Me.MaxEXE, Me.ToolStripStatusLabel4, Me.Thread_Start, Me.ToolStripStatusLabel5, Me.Thread_Stop, Me.ToolStripStatusLabel7, Me.LastExeNow})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 680)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1064, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 129
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel6
        '
        Me.ToolStripStatusLabel6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        Me.ToolStripStatusLabel6.Size = New System.Drawing.Size(133, 17)
        Me.ToolStripStatusLabel6.Text = "Communication status:"
        '
        'ComStatus
        '
        Me.ComStatus.Name = "ComStatus"
        Me.ComStatus.Size = New System.Drawing.Size(31, 17)
        Me.ComStatus.Text = "Stop"
        '
        'ToolStripStatusLabelFrameSents
        '
        Me.ToolStripStatusLabelFrameSents.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabelFrameSents.Name = "ToolStripStatusLabelFrameSents"
        Me.ToolStripStatusLabelFrameSents.Size = New System.Drawing.Size(79, 17)
        Me.ToolStripStatusLabelFrameSents.Text = "Frames Sent:"
        '
        'FramesSent
        '
        Me.FramesSent.Name = "FramesSent"
        Me.FramesSent.Size = New System.Drawing.Size(12, 17)
        Me.FramesSent.Text = "-"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(43, 17)
        Me.ToolStripStatusLabel1.Text = "Errors:"
        '
        'Errors
        '
        Me.Errors.Name = "Errors"
        Me.Errors.Size = New System.Drawing.Size(12, 17)
        Me.Errors.Text = "-"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(146, 17)
        Me.ToolStripStatusLabel2.Text = "Execution time Last (ms):"
        '
        'LastExe
        '
        Me.LastExe.Name = "LastExe"
        Me.LastExe.Size = New System.Drawing.Size(12, 17)
        Me.LastExe.Text = "-"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(61, 17)
        Me.ToolStripStatusLabel3.Text = "Max (ms):"
        '
        'MaxEXE
        '
        Me.MaxEXE.Name = "MaxEXE"
        Me.MaxEXE.Size = New System.Drawing.Size(12, 17)
        Me.MaxEXE.Text = "-"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(80, 17)
        Me.ToolStripStatusLabel4.Text = "Thread Start:"
        '
        'Thread_Start
        '
        Me.Thread_Start.Name = "Thread_Start"
        Me.Thread_Start.Size = New System.Drawing.Size(12, 17)
        Me.Thread_Start.Text = "-"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(78, 17)
        Me.ToolStripStatusLabel5.Text = "Thread Stop:"
        '
        'Thread_Stop
        '
        Me.Thread_Stop.Name = "Thread_Stop"
        Me.Thread_Stop.Size = New System.Drawing.Size(12, 17)
        Me.Thread_Stop.Text = "-"
        '
        'ToolStripStatusLabel7
        '
        Me.ToolStripStatusLabel7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabel7.Name = "ToolStripStatusLabel7"
        Me.ToolStripStatusLabel7.Size = New System.Drawing.Size(91, 17)
        Me.ToolStripStatusLabel7.Text = "Last execution:"
        '
        'LastExeNow
        '
        Me.LastExeNow.Name = "LastExeNow"
        Me.LastExeNow.Size = New System.Drawing.Size(12, 17)
        Me.LastExeNow.Text = "-"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 369)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 130
        Me.Label2.Text = "Value of Registers:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(366, 369)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 131
        Me.Label3.Text = "Events:"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'MTForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1064, 702)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "MTForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TorvaLin Modbus Communication Tester"
        CType(Me.A1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.S1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SR1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SR2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SR3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.N1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.N2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.N3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RefTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WR1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.V1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.V2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WR2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bit2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.IPPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.Multiplier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Offset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomMask, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MeasureErrorValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MeasureErrorChangeValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThresholdMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThresholdMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.Pointer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConvVal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
