Partial Class crop_data
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.deplete_cb = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.cycle_dgv = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cycle_dgv_cb = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ListBox3 = New System.Windows.Forms.ListBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.Crop_info = New System.Windows.Forms.DataGridView()
        Me.Crop_in_rot = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.start_doy_ci = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.phase_a_ci = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.phase_b_ci = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.phase_c_ci = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.phase_d_ci = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.kc_mid_ci = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.kc_end_ci = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.InfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.inc_rain_nad = New System.Windows.Forms.NumericUpDown()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.inc_temp_nad = New System.Windows.Forms.NumericUpDown()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.NumericUpDown8 = New System.Windows.Forms.NumericUpDown()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.ListBox6 = New System.Windows.Forms.ListBox()
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip()
        Me.InfoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.soil_type_clb = New System.Windows.Forms.CheckedListBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.output = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.alti_nad = New System.Windows.Forms.NumericUpDown()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.lati_nad = New System.Windows.Forms.NumericUpDown()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.ListBox7 = New System.Windows.Forms.ListBox()
        Me.MenuStrip3 = New System.Windows.Forms.MenuStrip()
        Me.InfoToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.irrig_type_num_cb = New System.Windows.Forms.ComboBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cost_water_nad = New System.Windows.Forms.NumericUpDown()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Eff_pump_nad = New System.Windows.Forms.NumericUpDown()
        Me.motor_clb = New System.Windows.Forms.CheckedListBox()
        Me.desal_clb = New System.Windows.Forms.CheckedListBox()
        Me.pump_depth_label = New System.Windows.Forms.Label()
        Me.pump_depth_nad = New System.Windows.Forms.NumericUpDown()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.result_dgv = New System.Windows.Forms.DataGridView()
        Me.Cropx = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.irrig_applied_res = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.yield_res = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.profit_res = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ec_soil_res = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ec_i_nad = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ecw_nad = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ad_nad = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.app_loss_nad = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.UC_nad = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cost_energy_nad = New System.Windows.Forms.NumericUpDown()
        Me.MenuStrip4 = New System.Windows.Forms.MenuStrip()
        Me.InfoToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.date_format_us_cb = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.cycle_dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Crop_info, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.inc_rain_nad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.inc_temp_nad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.output, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.alti_nad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lati_nad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip3.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cost_water_nad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Eff_pump_nad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pump_depth_nad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.result_dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ec_i_nad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ecw_nad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ad_nad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.app_loss_nad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UC_nad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cost_energy_nad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip4.SuspendLayout()
        Me.SuspendLayout()
        '
        'deplete_cb
        '
        Me.deplete_cb.AutoSize = True
        Me.deplete_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.deplete_cb.Location = New System.Drawing.Point(239, 228)
        Me.deplete_cb.Name = "deplete_cb"
        Me.deplete_cb.Size = New System.Drawing.Size(152, 20)
        Me.deplete_cb.TabIndex = 71
        Me.deplete_cb.Text = "Deplete soil water (?)"
        Me.ToolTip1.SetToolTip(Me.deplete_cb, "Use this if soil water is refilled before sowing")
        Me.deplete_cb.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TabControl1)
        Me.Panel1.Location = New System.Drawing.Point(-2, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(960, 658)
        Me.Panel1.TabIndex = 1
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage9)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(14, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(943, 643)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.date_format_us_cb)
        Me.TabPage1.Controls.Add(Me.ComboBox1)
        Me.TabPage1.Controls.Add(Me.CheckBox1)
        Me.TabPage1.Controls.Add(Me.Button16)
        Me.TabPage1.Controls.Add(Me.cycle_dgv)
        Me.TabPage1.Controls.Add(Me.ListBox3)
        Me.TabPage1.Controls.Add(Me.Button4)
        Me.TabPage1.Controls.Add(Me.PictureBox2)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Controls.Add(Me.ListBox2)
        Me.TabPage1.Controls.Add(Me.Crop_info)
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Controls.Add(Me.MenuStrip1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(935, 617)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Crop data"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboBox1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(18, 155)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox1.TabIndex = 50
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(18, 132)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(81, 17)
        Me.CheckBox1.TabIndex = 47
        Me.CheckBox1.Text = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button16.Location = New System.Drawing.Point(714, 339)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(197, 25)
        Me.Button16.TabIndex = 46
        Me.Button16.Text = "Correct according to GC"
        Me.Button16.UseVisualStyleBackColor = False
        '
        'cycle_dgv
        '
        Me.cycle_dgv.AllowUserToAddRows = False
        Me.cycle_dgv.AllowUserToDeleteRows = False
        Me.cycle_dgv.AllowUserToResizeColumns = False
        Me.cycle_dgv.AllowUserToResizeRows = False
        Me.cycle_dgv.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.cycle_dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.cycle_dgv.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.Column2, Me.Column3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.cycle_dgv_cb})
        Me.cycle_dgv.Location = New System.Drawing.Point(6, 182)
        Me.cycle_dgv.MultiSelect = False
        Me.cycle_dgv.Name = "cycle_dgv"
        Me.cycle_dgv.RowHeadersVisible = False
        Me.cycle_dgv.RowHeadersWidth = 51
        Me.cycle_dgv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.cycle_dgv.Size = New System.Drawing.Size(727, 150)
        Me.cycle_dgv.TabIndex = 44
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "listbox2.items"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewTextBoxColumn1.HeaderText = "Crop"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 170
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn2.HeaderText = "Climate"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ToolTipText = "C: Continental, M:mediterranean, T: Tropical,  A:Arid, SA: Semi-arid"
        Me.DataGridViewTextBoxColumn2.Width = 60
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Obs"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 85
        '
        'Column2
        '
        Me.Column2.HeaderText = "Start month early"
        Me.Column2.MinimumWidth = 6
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 50
        '
        'Column3
        '
        Me.Column3.HeaderText = "Start month late"
        Me.Column3.MinimumWidth = 6
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 50
        '
        'DataGridViewTextBoxColumn4
        '
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewTextBoxColumn4.HeaderText = "Phase A days"
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 50
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Phase B days"
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ToolTipText = "Typical values are shown"
        Me.DataGridViewTextBoxColumn5.Width = 50
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Phase C days"
        Me.DataGridViewTextBoxColumn6.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ToolTipText = "Typical values are shown"
        Me.DataGridViewTextBoxColumn6.Width = 50
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Phase D days"
        Me.DataGridViewTextBoxColumn7.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ToolTipText = "Typical values are shown"
        Me.DataGridViewTextBoxColumn7.Width = 50
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Total days"
        Me.DataGridViewTextBoxColumn8.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.Width = 50
        '
        'cycle_dgv_cb
        '
        Me.cycle_dgv_cb.HeaderText = "Select"
        Me.cycle_dgv_cb.MinimumWidth = 6
        Me.cycle_dgv_cb.Name = "cycle_dgv_cb"
        Me.cycle_dgv_cb.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cycle_dgv_cb.Width = 50
        '
        'ListBox3
        '
        Me.ListBox3.FormattingEnabled = True
        Me.ListBox3.Location = New System.Drawing.Point(160, 155)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Size = New System.Drawing.Size(147, 17)
        Me.ListBox3.TabIndex = 43
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.Red
        Me.Button4.Location = New System.Drawing.Point(655, 573)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(42, 32)
        Me.Button4.TabIndex = 39
        Me.Button4.Text = "↺"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PictureBox2.Image = My.Resources.Resources.combi_logo
        Me.PictureBox2.Location = New System.Drawing.Point(686, 30)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(225, 81)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 38
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.crop_ET1
        Me.PictureBox1.Location = New System.Drawing.Point(18, 30)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(60, 81)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 37
        Me.PictureBox1.TabStop = False
        '
        'ListBox2
        '
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Location = New System.Drawing.Point(805, 168)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(36, 17)
        Me.ListBox2.TabIndex = 35
        Me.ListBox2.Visible = False
        '
        'Crop_info
        '
        Me.Crop_info.AllowUserToAddRows = False
        Me.Crop_info.AllowUserToDeleteRows = False
        Me.Crop_info.AllowUserToResizeColumns = False
        Me.Crop_info.AllowUserToResizeRows = False
        Me.Crop_info.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.Crop_info.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Crop_info.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Crop_in_rot, Me.start_doy_ci, Me.phase_a_ci, Me.phase_b_ci, Me.phase_c_ci, Me.phase_d_ci, Me.Column1, Me.kc_mid_ci, Me.kc_end_ci, Me.Column14, Me.Column4})
        Me.Crop_info.Location = New System.Drawing.Point(238, 370)
        Me.Crop_info.Name = "Crop_info"
        Me.Crop_info.RowHeadersVisible = False
        Me.Crop_info.RowHeadersWidth = 51
        Me.Crop_info.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Crop_info.Size = New System.Drawing.Size(674, 150)
        Me.Crop_info.TabIndex = 33
        '
        'Crop_in_rot
        '
        Me.Crop_in_rot.DataPropertyName = "listbox2.items"
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Crop_in_rot.DefaultCellStyle = DataGridViewCellStyle11
        Me.Crop_in_rot.HeaderText = "Crop"
        Me.Crop_in_rot.MinimumWidth = 6
        Me.Crop_in_rot.Name = "Crop_in_rot"
        Me.Crop_in_rot.Width = 170
        '
        'start_doy_ci
        '
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.start_doy_ci.DefaultCellStyle = DataGridViewCellStyle12
        Me.start_doy_ci.HeaderText = "Start (DOY)"
        Me.start_doy_ci.MinimumWidth = 6
        Me.start_doy_ci.Name = "start_doy_ci"
        Me.start_doy_ci.ToolTipText = "Input your values"
        Me.start_doy_ci.Width = 50
        '
        'phase_a_ci
        '
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.phase_a_ci.DefaultCellStyle = DataGridViewCellStyle13
        Me.phase_a_ci.HeaderText = "Phase A days"
        Me.phase_a_ci.MinimumWidth = 6
        Me.phase_a_ci.Name = "phase_a_ci"
        Me.phase_a_ci.ToolTipText = "Typical values are shown"
        Me.phase_a_ci.Width = 50
        '
        'phase_b_ci
        '
        Me.phase_b_ci.HeaderText = "Phase B days"
        Me.phase_b_ci.MinimumWidth = 6
        Me.phase_b_ci.Name = "phase_b_ci"
        Me.phase_b_ci.ToolTipText = "Typical values are shown"
        Me.phase_b_ci.Width = 50
        '
        'phase_c_ci
        '
        Me.phase_c_ci.HeaderText = "Phase C days"
        Me.phase_c_ci.MinimumWidth = 6
        Me.phase_c_ci.Name = "phase_c_ci"
        Me.phase_c_ci.ToolTipText = "Typical values are shown"
        Me.phase_c_ci.Width = 50
        '
        'phase_d_ci
        '
        Me.phase_d_ci.HeaderText = "Phase D days"
        Me.phase_d_ci.MinimumWidth = 6
        Me.phase_d_ci.Name = "phase_d_ci"
        Me.phase_d_ci.ToolTipText = "Typical values are shown"
        Me.phase_d_ci.Width = 50
        '
        'Column1
        '
        Me.Column1.HeaderText = "Total days"
        Me.Column1.MinimumWidth = 6
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 50
        '
        'kc_mid_ci
        '
        DataGridViewCellStyle14.Format = "N2"
        DataGridViewCellStyle14.NullValue = Nothing
        Me.kc_mid_ci.DefaultCellStyle = DataGridViewCellStyle14
        Me.kc_mid_ci.HeaderText = "Kc mid"
        Me.kc_mid_ci.MinimumWidth = 6
        Me.kc_mid_ci.Name = "kc_mid_ci"
        Me.kc_mid_ci.Width = 50
        '
        'kc_end_ci
        '
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle15.Format = "N2"
        DataGridViewCellStyle15.NullValue = Nothing
        Me.kc_end_ci.DefaultCellStyle = DataGridViewCellStyle15
        Me.kc_end_ci.HeaderText = "Kc end"
        Me.kc_end_ci.MinimumWidth = 6
        Me.kc_end_ci.Name = "kc_end_ci"
        Me.kc_end_ci.Width = 50
        '
        'Column14
        '
        Me.Column14.HeaderText = "GC max %"
        Me.Column14.MinimumWidth = 6
        Me.Column14.Name = "Column14"
        Me.Column14.Width = 50
        '
        'Column4
        '
        Me.Column4.HeaderText = "Price harvest ($/t)"
        Me.Column4.MinimumWidth = 6
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 50
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Black
        Me.Button2.Location = New System.Drawing.Point(786, 573)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(74, 32)
        Me.Button2.TabIndex = 31
        Me.Button2.Text = "Proceed"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InfoToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(3, 3)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(929, 24)
        Me.MenuStrip1.TabIndex = 49
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'InfoToolStripMenuItem
        '
        Me.InfoToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.InfoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5})
        Me.InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
        Me.InfoToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.InfoToolStripMenuItem.Text = "Info"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuItem2.Text = "1"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuItem3.Text = "2"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuItem4.Text = "3"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuItem5.Text = "4"
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.ComboBox2)
        Me.TabPage9.Controls.Add(Me.PictureBox3)
        Me.TabPage9.Controls.Add(Me.Button14)
        Me.TabPage9.Controls.Add(Me.PictureBox6)
        Me.TabPage9.Controls.Add(Me.Label51)
        Me.TabPage9.Controls.Add(Me.inc_rain_nad)
        Me.TabPage9.Controls.Add(Me.Label50)
        Me.TabPage9.Controls.Add(Me.inc_temp_nad)
        Me.TabPage9.Controls.Add(Me.Label47)
        Me.TabPage9.Controls.Add(Me.NumericUpDown8)
        Me.TabPage9.Controls.Add(Me.Label46)
        Me.TabPage9.Controls.Add(Me.Button18)
        Me.TabPage9.Controls.Add(Me.ListBox6)
        Me.TabPage9.Controls.Add(Me.MenuStrip2)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(935, 617)
        Me.TabPage9.TabIndex = 11
        Me.TabPage9.Text = "Generate weather "
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'ComboBox2
        '
        Me.ComboBox2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboBox2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(120, 148)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox2.TabIndex = 75
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.crop_ET1
        Me.PictureBox3.Location = New System.Drawing.Point(18, 30)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(60, 78)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 74
        Me.PictureBox3.TabStop = False
        '
        'Button14
        '
        Me.Button14.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button14.ForeColor = System.Drawing.Color.Red
        Me.Button14.Location = New System.Drawing.Point(609, 533)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(41, 34)
        Me.Button14.TabIndex = 73
        Me.Button14.Text = "↺"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'PictureBox6
        '
        Me.PictureBox6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PictureBox6.Image = My.Resources.Resources.combi_logo
        Me.PictureBox6.Location = New System.Drawing.Point(686, 30)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(225, 78)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.TabIndex = 39
        Me.PictureBox6.TabStop = False
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(543, 304)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(133, 16)
        Me.Label51.TabIndex = 11
        Me.Label51.Text = "Change in rainfall (%)"
        '
        'inc_rain_nad
        '
        Me.inc_rain_nad.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.inc_rain_nad.Location = New System.Drawing.Point(864, 300)
        Me.inc_rain_nad.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.inc_rain_nad.Minimum = New Decimal(New Integer() {90, 0, 0, -2147483648})
        Me.inc_rain_nad.Name = "inc_rain_nad"
        Me.inc_rain_nad.Size = New System.Drawing.Size(47, 24)
        Me.inc_rain_nad.TabIndex = 10
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(543, 263)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(168, 16)
        Me.Label50.TabIndex = 9
        Me.Label50.Text = "Change in temperature (ºC)"
        '
        'inc_temp_nad
        '
        Me.inc_temp_nad.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.inc_temp_nad.Location = New System.Drawing.Point(864, 259)
        Me.inc_temp_nad.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.inc_temp_nad.Minimum = New Decimal(New Integer() {10, 0, 0, -2147483648})
        Me.inc_temp_nad.Name = "inc_temp_nad"
        Me.inc_temp_nad.Size = New System.Drawing.Size(47, 24)
        Me.inc_temp_nad.TabIndex = 8
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(543, 223)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(107, 16)
        Me.Label47.TabIndex = 7
        Me.Label47.Text = "Number of years"
        '
        'NumericUpDown8
        '
        Me.NumericUpDown8.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown8.Location = New System.Drawing.Point(861, 219)
        Me.NumericUpDown8.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown8.Name = "NumericUpDown8"
        Me.NumericUpDown8.Size = New System.Drawing.Size(50, 24)
        Me.NumericUpDown8.TabIndex = 6
        Me.NumericUpDown8.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(279, 129)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(108, 16)
        Me.Label46.TabIndex = 5
        Me.Label46.Text = "Weather stations"
        '
        'Button18
        '
        Me.Button18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button18.Location = New System.Drawing.Point(670, 533)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(241, 34)
        Me.Button18.TabIndex = 4
        Me.Button18.Text = "Generate daily weather data"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'ListBox6
        '
        Me.ListBox6.FormattingEnabled = True
        Me.ListBox6.Location = New System.Drawing.Point(272, 148)
        Me.ListBox6.Name = "ListBox6"
        Me.ListBox6.Size = New System.Drawing.Size(150, 329)
        Me.ListBox6.TabIndex = 1
        '
        'MenuStrip2
        '
        Me.MenuStrip2.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InfoToolStripMenuItem1})
        Me.MenuStrip2.Location = New System.Drawing.Point(3, 3)
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.MenuStrip2.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip2.Size = New System.Drawing.Size(929, 24)
        Me.MenuStrip2.TabIndex = 76
        Me.MenuStrip2.Text = "MenuStrip2"
        '
        'InfoToolStripMenuItem1
        '
        Me.InfoToolStripMenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.InfoToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9})
        Me.InfoToolStripMenuItem1.Name = "InfoToolStripMenuItem1"
        Me.InfoToolStripMenuItem1.Size = New System.Drawing.Size(40, 20)
        Me.InfoToolStripMenuItem1.Text = "Info"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuItem6.Text = "1"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuItem7.Text = "2"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuItem8.Text = "3"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuItem9.Text = "4"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.PictureBox4)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Button15)
        Me.TabPage2.Controls.Add(Me.Button12)
        Me.TabPage2.Controls.Add(Me.deplete_cb)
        Me.TabPage2.Controls.Add(Me.soil_type_clb)
        Me.TabPage2.Controls.Add(Me.PictureBox7)
        Me.TabPage2.Controls.Add(Me.output)
        Me.TabPage2.Controls.Add(Me.Label52)
        Me.TabPage2.Controls.Add(Me.Button23)
        Me.TabPage2.Controls.Add(Me.Label49)
        Me.TabPage2.Controls.Add(Me.alti_nad)
        Me.TabPage2.Controls.Add(Me.Label48)
        Me.TabPage2.Controls.Add(Me.lati_nad)
        Me.TabPage2.Controls.Add(Me.Button20)
        Me.TabPage2.Controls.Add(Me.ListBox7)
        Me.TabPage2.Controls.Add(Me.MenuStrip3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(935, 617)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Calculate ET"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = My.Resources.Resources.crop_ET1
        Me.PictureBox4.Location = New System.Drawing.Point(18, 30)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(60, 78)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 76
        Me.PictureBox4.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Location = New System.Drawing.Point(13, 523)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(208, 16)
        Me.Label12.TabIndex = 75
        Me.Label12.Text = "Weather files in folder WEATHER"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(13, 498)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(208, 16)
        Me.Label11.TabIndex = 74
        Me.Label11.Text = "Weather files in folder WEATHER"
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(654, 562)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(100, 31)
        Me.Button15.TabIndex = 73
        Me.Button15.Text = "Go to Irrigation"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.ForeColor = System.Drawing.Color.Red
        Me.Button12.Location = New System.Drawing.Point(558, 562)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(33, 29)
        Me.Button12.TabIndex = 72
        Me.Button12.Text = "↺"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'soil_type_clb
        '
        Me.soil_type_clb.CheckOnClick = True
        Me.soil_type_clb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.soil_type_clb.FormattingEnabled = True
        Me.soil_type_clb.Items.AddRange(New Object() {"Sandy", "Sandy loam", "Loam", "Silty loam", "Clay loam", "Clay"})
        Me.soil_type_clb.Location = New System.Drawing.Point(762, 136)
        Me.soil_type_clb.Name = "soil_type_clb"
        Me.soil_type_clb.Size = New System.Drawing.Size(149, 106)
        Me.soil_type_clb.TabIndex = 61
        '
        'PictureBox7
        '
        Me.PictureBox7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PictureBox7.Image = My.Resources.Resources.combi_logo
        Me.PictureBox7.Location = New System.Drawing.Point(686, 30)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(225, 78)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox7.TabIndex = 60
        Me.PictureBox7.TabStop = False
        '
        'output
        '
        Me.output.AllowUserToAddRows = False
        Me.output.AllowUserToDeleteRows = False
        Me.output.AllowUserToResizeColumns = False
        Me.output.AllowUserToResizeRows = False
        Me.output.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.output.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.output.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.Column5, Me.Column6, Me.Column13})
        Me.output.Location = New System.Drawing.Point(446, 311)
        Me.output.Name = "output"
        Me.output.RowHeadersVisible = False
        Me.output.RowHeadersWidth = 51
        Me.output.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.output.Size = New System.Drawing.Size(464, 150)
        Me.output.TabIndex = 58
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "listbox2.items"
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn9.DefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridViewTextBoxColumn9.HeaderText = "Crop"
        Me.DataGridViewTextBoxColumn9.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.Width = 125
        '
        'DataGridViewTextBoxColumn10
        '
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.Format = "N0"
        DataGridViewCellStyle17.NullValue = Nothing
        Me.DataGridViewTextBoxColumn10.DefaultCellStyle = DataGridViewCellStyle17
        Me.DataGridViewTextBoxColumn10.HeaderText = "Potential yield kg/ha"
        Me.DataGridViewTextBoxColumn10.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.Width = 60
        '
        'DataGridViewTextBoxColumn11
        '
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.Format = "N0"
        DataGridViewCellStyle18.NullValue = Nothing
        Me.DataGridViewTextBoxColumn11.DefaultCellStyle = DataGridViewCellStyle18
        Me.DataGridViewTextBoxColumn11.HeaderText = "ET (mm)"
        Me.DataGridViewTextBoxColumn11.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.Width = 50
        '
        'DataGridViewTextBoxColumn12
        '
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.Format = "N0"
        DataGridViewCellStyle19.NullValue = Nothing
        Me.DataGridViewTextBoxColumn12.DefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridViewTextBoxColumn12.HeaderText = "ETo (mm)"
        Me.DataGridViewTextBoxColumn12.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.Width = 50
        '
        'Column5
        '
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.Format = "N0"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column5.HeaderText = "Pe (mm)"
        Me.Column5.MinimumWidth = 6
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 50
        '
        'Column6
        '
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.Format = "N0"
        DataGridViewCellStyle20.NullValue = Nothing
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle20
        Me.Column6.HeaderText = "CWR (mm)"
        Me.Column6.MinimumWidth = 6
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 50
        '
        'Column13
        '
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.Color.Black
        Me.Column13.DefaultCellStyle = DataGridViewCellStyle21
        Me.Column13.HeaderText = "actual yield"
        Me.Column13.MinimumWidth = 6
        Me.Column13.Name = "Column13"
        Me.Column13.Width = 50
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(35, 136)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(167, 13)
        Me.Label52.TabIndex = 56
        Me.Label52.Text = "Weather files in folder WEATHER"
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(796, 562)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(100, 31)
        Me.Button23.TabIndex = 55
        Me.Button23.Text = "Exit program"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(473, 157)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(72, 13)
        Me.Label49.TabIndex = 53
        Me.Label49.Text = "Altitude (masl)"
        '
        'alti_nad
        '
        Me.alti_nad.Location = New System.Drawing.Point(606, 155)
        Me.alti_nad.Maximum = New Decimal(New Integer() {4000, 0, 0, 0})
        Me.alti_nad.Minimum = New Decimal(New Integer() {300, 0, 0, -2147483648})
        Me.alti_nad.Name = "alti_nad"
        Me.alti_nad.Size = New System.Drawing.Size(65, 20)
        Me.alti_nad.TabIndex = 52
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(236, 157)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(72, 13)
        Me.Label48.TabIndex = 51
        Me.Label48.Text = "Latitude (deg)"
        '
        'lati_nad
        '
        Me.lati_nad.Location = New System.Drawing.Point(383, 155)
        Me.lati_nad.Maximum = New Decimal(New Integer() {75, 0, 0, 0})
        Me.lati_nad.Minimum = New Decimal(New Integer() {75, 0, 0, -2147483648})
        Me.lati_nad.Name = "lati_nad"
        Me.lati_nad.Size = New System.Drawing.Size(65, 20)
        Me.lati_nad.TabIndex = 50
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(446, 275)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(155, 30)
        Me.Button20.TabIndex = 49
        Me.Button20.Text = "Calculate"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'ListBox7
        '
        Me.ListBox7.FormattingEnabled = True
        Me.ListBox7.Location = New System.Drawing.Point(16, 152)
        Me.ListBox7.Name = "ListBox7"
        Me.ListBox7.Size = New System.Drawing.Size(196, 212)
        Me.ListBox7.TabIndex = 48
        '
        'MenuStrip3
        '
        Me.MenuStrip3.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InfoToolStripMenuItem2})
        Me.MenuStrip3.Location = New System.Drawing.Point(3, 3)
        Me.MenuStrip3.Name = "MenuStrip3"
        Me.MenuStrip3.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip3.Size = New System.Drawing.Size(929, 24)
        Me.MenuStrip3.TabIndex = 77
        Me.MenuStrip3.Text = "MenuStrip3"
        '
        'InfoToolStripMenuItem2
        '
        Me.InfoToolStripMenuItem2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.InfoToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem10, Me.ToolStripMenuItem11, Me.ToolStripMenuItem12, Me.ToolStripMenuItem13})
        Me.InfoToolStripMenuItem2.Name = "InfoToolStripMenuItem2"
        Me.InfoToolStripMenuItem2.Size = New System.Drawing.Size(40, 20)
        Me.InfoToolStripMenuItem2.Text = "Info"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuItem10.Text = "1"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuItem11.Text = "2"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuItem12.Text = "3"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuItem13.Text = "4"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.irrig_type_num_cb)
        Me.TabPage3.Controls.Add(Me.PictureBox5)
        Me.TabPage3.Controls.Add(Me.Button19)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.cost_water_nad)
        Me.TabPage3.Controls.Add(Me.Button13)
        Me.TabPage3.Controls.Add(Me.PictureBox8)
        Me.TabPage3.Controls.Add(Me.Button9)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Controls.Add(Me.Label8)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.Eff_pump_nad)
        Me.TabPage3.Controls.Add(Me.motor_clb)
        Me.TabPage3.Controls.Add(Me.desal_clb)
        Me.TabPage3.Controls.Add(Me.pump_depth_label)
        Me.TabPage3.Controls.Add(Me.pump_depth_nad)
        Me.TabPage3.Controls.Add(Me.Button8)
        Me.TabPage3.Controls.Add(Me.result_dgv)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.ec_i_nad)
        Me.TabPage3.Controls.Add(Me.Label1)
        Me.TabPage3.Controls.Add(Me.ecw_nad)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Controls.Add(Me.ad_nad)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.app_loss_nad)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.UC_nad)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.cost_energy_nad)
        Me.TabPage3.Controls.Add(Me.MenuStrip4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(935, 617)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Irrigation"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'irrig_type_num_cb
        '
        Me.irrig_type_num_cb.FormattingEnabled = True
        Me.irrig_type_num_cb.Location = New System.Drawing.Point(18, 167)
        Me.irrig_type_num_cb.Name = "irrig_type_num_cb"
        Me.irrig_type_num_cb.Size = New System.Drawing.Size(121, 21)
        Me.irrig_type_num_cb.TabIndex = 79
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = My.Resources.Resources.crop_ET1
        Me.PictureBox5.Location = New System.Drawing.Point(18, 30)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(60, 78)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox5.TabIndex = 78
        Me.PictureBox5.TabStop = False
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(10, 565)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(175, 23)
        Me.Button19.TabIndex = 77
        Me.Button19.Text = "Button19"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(633, 205)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(199, 16)
        Me.Label10.TabIndex = 76
        Me.Label10.Text = "Cost of water  ($/m3) exc. energy"
        '
        'cost_water_nad
        '
        Me.cost_water_nad.DecimalPlaces = 2
        Me.cost_water_nad.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cost_water_nad.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.cost_water_nad.Location = New System.Drawing.Point(858, 201)
        Me.cost_water_nad.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.cost_water_nad.Name = "cost_water_nad"
        Me.cost_water_nad.Size = New System.Drawing.Size(53, 24)
        Me.cost_water_nad.TabIndex = 75
        Me.cost_water_nad.Value = New Decimal(New Integer() {5, 0, 0, 131072})
        '
        'Button13
        '
        Me.Button13.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button13.ForeColor = System.Drawing.Color.Red
        Me.Button13.Location = New System.Drawing.Point(753, 565)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(32, 30)
        Me.Button13.TabIndex = 74
        Me.Button13.Text = "↺"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'PictureBox8
        '
        Me.PictureBox8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PictureBox8.Image = My.Resources.Resources.combi_logo
        Me.PictureBox8.Location = New System.Drawing.Point(686, 30)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(225, 78)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox8.TabIndex = 73
        Me.PictureBox8.TabStop = False
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(816, 565)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(75, 30)
        Me.Button9.TabIndex = 69
        Me.Button9.Text = "Exit program"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(15, 205)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 18)
        Me.Label6.TabIndex = 68
        Me.Label6.Text = "Water"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(10, 294)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 16)
        Me.Label8.TabIndex = 67
        Me.Label8.Text = "Motor"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(633, 269)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(128, 16)
        Me.Label9.TabIndex = 66
        Me.Label9.Text = "Pump efficiency  (%)"
        '
        'Eff_pump_nad
        '
        Me.Eff_pump_nad.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Eff_pump_nad.Location = New System.Drawing.Point(858, 265)
        Me.Eff_pump_nad.Name = "Eff_pump_nad"
        Me.Eff_pump_nad.Size = New System.Drawing.Size(53, 24)
        Me.Eff_pump_nad.TabIndex = 65
        Me.Eff_pump_nad.Value = New Decimal(New Integer() {70, 0, 0, 0})
        '
        'motor_clb
        '
        Me.motor_clb.CheckOnClick = True
        Me.motor_clb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.motor_clb.FormattingEnabled = True
        Me.motor_clb.Items.AddRange(New Object() {"Electric", "Diesel"})
        Me.motor_clb.Location = New System.Drawing.Point(58, 290)
        Me.motor_clb.Name = "motor_clb"
        Me.motor_clb.Size = New System.Drawing.Size(132, 38)
        Me.motor_clb.TabIndex = 64
        '
        'desal_clb
        '
        Me.desal_clb.CheckOnClick = True
        Me.desal_clb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.desal_clb.FormattingEnabled = True
        Me.desal_clb.Items.AddRange(New Object() {"Not desalinized", "Desalinized (brackish)", "Desalinized (sea)"})
        Me.desal_clb.Location = New System.Drawing.Point(18, 226)
        Me.desal_clb.Name = "desal_clb"
        Me.desal_clb.Size = New System.Drawing.Size(172, 55)
        Me.desal_clb.TabIndex = 63
        '
        'pump_depth_label
        '
        Me.pump_depth_label.AutoSize = True
        Me.pump_depth_label.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pump_depth_label.Location = New System.Drawing.Point(633, 238)
        Me.pump_depth_label.Name = "pump_depth_label"
        Me.pump_depth_label.Size = New System.Drawing.Size(120, 16)
        Me.pump_depth_label.TabIndex = 62
        Me.pump_depth_label.Text = "Pumping depth (m)"
        '
        'pump_depth_nad
        '
        Me.pump_depth_nad.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pump_depth_nad.Location = New System.Drawing.Point(858, 234)
        Me.pump_depth_nad.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.pump_depth_nad.Name = "pump_depth_nad"
        Me.pump_depth_nad.Size = New System.Drawing.Size(53, 24)
        Me.pump_depth_nad.TabIndex = 61
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(10, 342)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(75, 23)
        Me.Button8.TabIndex = 60
        Me.Button8.Text = "Calculate"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'result_dgv
        '
        Me.result_dgv.AllowUserToDeleteRows = False
        Me.result_dgv.AllowUserToResizeColumns = False
        Me.result_dgv.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.result_dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.result_dgv.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Cropx, Me.Column8, Me.irrig_applied_res, Me.Column11, Me.Column10, Me.yield_res, Me.Column12, Me.profit_res, Me.ec_soil_res, Me.DataGridViewTextBoxColumn13, Me.Column7, Me.Column9})
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.result_dgv.DefaultCellStyle = DataGridViewCellStyle23
        Me.result_dgv.Location = New System.Drawing.Point(10, 371)
        Me.result_dgv.Name = "result_dgv"
        Me.result_dgv.RowHeadersVisible = False
        Me.result_dgv.RowHeadersWidth = 51
        Me.result_dgv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.result_dgv.Size = New System.Drawing.Size(881, 188)
        Me.result_dgv.TabIndex = 59
        '
        'Cropx
        '
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cropx.DefaultCellStyle = DataGridViewCellStyle24
        Me.Cropx.DividerWidth = 1
        Me.Cropx.HeaderText = "Crop"
        Me.Cropx.MinimumWidth = 6
        Me.Cropx.Name = "Cropx"
        Me.Cropx.Width = 150
        '
        'Column8
        '
        DataGridViewCellStyle25.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.Format = "N0"
        DataGridViewCellStyle25.NullValue = Nothing
        Me.Column8.DefaultCellStyle = DataGridViewCellStyle25
        Me.Column8.HeaderText = "Net irrigation required (m3/ha)"
        Me.Column8.MinimumWidth = 6
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 70
        '
        'irrig_applied_res
        '
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.irrig_applied_res.DefaultCellStyle = DataGridViewCellStyle26
        Me.irrig_applied_res.HeaderText = "Irrigation applied (m3/ha)"
        Me.irrig_applied_res.MinimumWidth = 6
        Me.irrig_applied_res.Name = "irrig_applied_res"
        Me.irrig_applied_res.Width = 70
        '
        'Column11
        '
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column11.DefaultCellStyle = DataGridViewCellStyle27
        Me.Column11.HeaderText = "Net/gross irrig (%)"
        Me.Column11.MinimumWidth = 6
        Me.Column11.Name = "Column11"
        Me.Column11.Width = 50
        '
        'Column10
        '
        DataGridViewCellStyle28.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column10.DefaultCellStyle = DataGridViewCellStyle28
        Me.Column10.HeaderText = "Max yield (kg/ha)"
        Me.Column10.MinimumWidth = 6
        Me.Column10.Name = "Column10"
        Me.Column10.Width = 70
        '
        'yield_res
        '
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.yield_res.DefaultCellStyle = DataGridViewCellStyle3
        Me.yield_res.HeaderText = "Yield (kg/ha)"
        Me.yield_res.MinimumWidth = 6
        Me.yield_res.Name = "yield_res"
        Me.yield_res.Width = 70
        '
        'Column12
        '
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column12.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column12.HeaderText = "Yield price ($/t)"
        Me.Column12.MinimumWidth = 6
        Me.Column12.Name = "Column12"
        Me.Column12.Width = 50
        '
        'profit_res
        '
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.profit_res.DefaultCellStyle = DataGridViewCellStyle6
        Me.profit_res.HeaderText = "Marginal profit ($/ha)"
        Me.profit_res.MinimumWidth = 6
        Me.profit_res.Name = "profit_res"
        Me.profit_res.Width = 70
        '
        'ec_soil_res
        '
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.ec_soil_res.DefaultCellStyle = DataGridViewCellStyle7
        Me.ec_soil_res.HeaderText = "EC sat. extract (dS/m)"
        Me.ec_soil_res.MinimumWidth = 6
        Me.ec_soil_res.Name = "ec_soil_res"
        Me.ec_soil_res.Width = 60
        '
        'DataGridViewTextBoxColumn13
        '
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn13.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewTextBoxColumn13.HeaderText = "Leaching Fraction (%)"
        Me.DataGridViewTextBoxColumn13.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.Width = 60
        '
        'Column7
        '
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.Format = "N0"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle9
        Me.Column7.HeaderText = "Energy use (MJ/ha)"
        Me.Column7.MinimumWidth = 6
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 70
        '
        'Column9
        '
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column9.DefaultCellStyle = DataGridViewCellStyle22
        Me.Column9.HeaderText = "Yield/Irrig. (kg/m3)"
        Me.Column9.MinimumWidth = 6
        Me.Column9.Name = "Column9"
        Me.Column9.Width = 80
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(307, 299)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(113, 16)
        Me.Label4.TabIndex = 58
        Me.Label4.Text = "ECe initial  (dS/m)"
        '
        'ec_i_nad
        '
        Me.ec_i_nad.DecimalPlaces = 2
        Me.ec_i_nad.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ec_i_nad.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.ec_i_nad.Location = New System.Drawing.Point(483, 295)
        Me.ec_i_nad.Maximum = New Decimal(New Integer() {70, 0, 0, 0})
        Me.ec_i_nad.Name = "ec_i_nad"
        Me.ec_i_nad.Size = New System.Drawing.Size(53, 24)
        Me.ec_i_nad.TabIndex = 57
        Me.ec_i_nad.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(307, 269)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 16)
        Me.Label1.TabIndex = 56
        Me.Label1.Text = "EC water  (dS/m)"
        '
        'ecw_nad
        '
        Me.ecw_nad.DecimalPlaces = 2
        Me.ecw_nad.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ecw_nad.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.ecw_nad.Location = New System.Drawing.Point(483, 265)
        Me.ecw_nad.Maximum = New Decimal(New Integer() {70, 0, 0, 0})
        Me.ecw_nad.Name = "ecw_nad"
        Me.ecw_nad.Size = New System.Drawing.Size(53, 24)
        Me.ecw_nad.TabIndex = 55
        Me.ecw_nad.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(307, 238)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(117, 16)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Allow. depletion %"
        '
        'ad_nad
        '
        Me.ad_nad.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ad_nad.Location = New System.Drawing.Point(483, 234)
        Me.ad_nad.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.ad_nad.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.ad_nad.Name = "ad_nad"
        Me.ad_nad.Size = New System.Drawing.Size(53, 24)
        Me.ad_nad.TabIndex = 53
        Me.ad_nad.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(307, 175)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 16)
        Me.Label3.TabIndex = 52
        Me.Label3.Text = "Application loss % (?)"
        '
        'app_loss_nad
        '
        Me.app_loss_nad.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.app_loss_nad.Location = New System.Drawing.Point(483, 171)
        Me.app_loss_nad.Maximum = New Decimal(New Integer() {80, 0, 0, 0})
        Me.app_loss_nad.Name = "app_loss_nad"
        Me.app_loss_nad.Size = New System.Drawing.Size(53, 24)
        Me.app_loss_nad.TabIndex = 51
        Me.app_loss_nad.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(307, 207)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 16)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "Unif. coefficient %"
        '
        'UC_nad
        '
        Me.UC_nad.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UC_nad.Location = New System.Drawing.Point(483, 201)
        Me.UC_nad.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.UC_nad.Name = "UC_nad"
        Me.UC_nad.Size = New System.Drawing.Size(53, 24)
        Me.UC_nad.TabIndex = 49
        Me.UC_nad.Value = New Decimal(New Integer() {80, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(633, 175)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(146, 16)
        Me.Label5.TabIndex = 48
        Me.Label5.Text = "Cost of energy  ($/kWh)"
        '
        'cost_energy_nad
        '
        Me.cost_energy_nad.DecimalPlaces = 2
        Me.cost_energy_nad.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cost_energy_nad.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.cost_energy_nad.Location = New System.Drawing.Point(858, 171)
        Me.cost_energy_nad.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.cost_energy_nad.Name = "cost_energy_nad"
        Me.cost_energy_nad.Size = New System.Drawing.Size(53, 24)
        Me.cost_energy_nad.TabIndex = 47
        Me.cost_energy_nad.Value = New Decimal(New Integer() {10, 0, 0, 131072})
        '
        'MenuStrip4
        '
        Me.MenuStrip4.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InfoToolStripMenuItem3})
        Me.MenuStrip4.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip4.Name = "MenuStrip4"
        Me.MenuStrip4.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip4.Size = New System.Drawing.Size(935, 24)
        Me.MenuStrip4.TabIndex = 80
        Me.MenuStrip4.Text = "MenuStrip4"
        '
        'InfoToolStripMenuItem3
        '
        Me.InfoToolStripMenuItem3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.InfoToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem14, Me.ToolStripMenuItem15, Me.ToolStripMenuItem16, Me.ToolStripMenuItem17})
        Me.InfoToolStripMenuItem3.Name = "InfoToolStripMenuItem3"
        Me.InfoToolStripMenuItem3.Size = New System.Drawing.Size(40, 20)
        Me.InfoToolStripMenuItem3.Text = "Info"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuItem14.Text = "1"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuItem15.Text = "2"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuItem16.Text = "3"
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuItem17.Text = "4"
        '
        'date_format_us_cb
        '
        Me.date_format_us_cb.AutoSize = True
        Me.date_format_us_cb.Location = New System.Drawing.Point(515, 155)
        Me.date_format_us_cb.Name = "date_format_us_cb"
        Me.date_format_us_cb.Size = New System.Drawing.Size(73, 17)
        Me.date_format_us_cb.TabIndex = 51
        Me.date_format_us_cb.Text = "US format"
        Me.date_format_us_cb.UseVisualStyleBackColor = True
        '
        'crop_data
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(970, 670)
        Me.Controls.Add(Me.Panel1)
        Me.MainMenuStrip = Me.MenuStrip2
        Me.Name = "crop_data"
        Me.Text = "Crop_ET"
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.cycle_dgv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Crop_info, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage9.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.inc_rain_nad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.inc_temp_nad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip2.ResumeLayout(False)
        Me.MenuStrip2.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.output, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.alti_nad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lati_nad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip3.ResumeLayout(False)
        Me.MenuStrip3.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cost_water_nad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Eff_pump_nad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pump_depth_nad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.result_dgv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ec_i_nad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ecw_nad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ad_nad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.app_loss_nad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UC_nad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cost_energy_nad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip4.ResumeLayout(False)
        Me.MenuStrip4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
