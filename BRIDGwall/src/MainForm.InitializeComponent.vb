Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    'Note: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        ToolTip1 = New System.Windows.Forms.ToolTip(components)
        SSTab1 = New System.Windows.Forms.TabControl()
        FileTab = New System.Windows.Forms.TabPage()
        obImperial = New System.Windows.Forms.RadioButton()
        obMetric = New System.Windows.Forms.RadioButton()
        Label114 = New System.Windows.Forms.Label()
        cmdListLabels = New System.Windows.Forms.Button()
        lbProject6 = New System.Windows.Forms.Label()
        cbCode = New System.Windows.Forms.ComboBox()
        Label73 = New System.Windows.Forms.Label()
        Label49 = New System.Windows.Forms.Label()
        cmdUnzip = New System.Windows.Forms.Button()
        lbProgress = New System.Windows.Forms.Label()
        ProgressBar1 = New System.Windows.Forms.ProgressBar()
        cmdGetLicense = New System.Windows.Forms.Button()
        cmdTutorial = New System.Windows.Forms.Button()
        Label22 = New System.Windows.Forms.Label()
        cmdImport = New System.Windows.Forms.Button()
        lbFilename = New System.Windows.Forms.Label()
        lbPath = New System.Windows.Forms.Label()
        Label48 = New System.Windows.Forms.Label()
        lb1_0 = New System.Windows.Forms.Label()
        lb1_1 = New System.Windows.Forms.Label()
        lb1_8 = New System.Windows.Forms.Label()
        lb1_7 = New System.Windows.Forms.Label()
        lb1_6 = New System.Windows.Forms.Label()
        lb1_5 = New System.Windows.Forms.Label()
        lb1_3 = New System.Windows.Forms.Label()
        lbStatus = New System.Windows.Forms.Label()
        lb1_4 = New System.Windows.Forms.Label()
        lb1_166 = New System.Windows.Forms.Label()
        Label7 = New System.Windows.Forms.Label()
        tbProject5 = New System.Windows.Forms.TextBox()
        tbProject4 = New System.Windows.Forms.TextBox()
        tbProject3 = New System.Windows.Forms.TextBox()
        tbProject2 = New System.Windows.Forms.TextBox()
        tbProject0 = New System.Windows.Forms.TextBox()
        cmdLoad = New System.Windows.Forms.Button()
        tbProject1 = New System.Windows.Forms.TextBox()
        cmdPath = New System.Windows.Forms.Button()
        PropertiesTab = New System.Windows.Forms.TabPage()
        cmdSyncP = New System.Windows.Forms.Button()
        lbpStatus = New System.Windows.Forms.Label()
        GroupBox2 = New System.Windows.Forms.GroupBox()
        Label134 = New System.Windows.Forms.Label()
        tbB81 = New System.Windows.Forms.TextBox()
        tbB132 = New System.Windows.Forms.TextBox()
        Label113 = New System.Windows.Forms.Label()
        tbB152 = New System.Windows.Forms.TextBox()
        Label96 = New System.Windows.Forms.Label()
        cbB142 = New System.Windows.Forms.ComboBox()
        Label94 = New System.Windows.Forms.Label()
        tbB112 = New System.Windows.Forms.TextBox()
        Label32 = New System.Windows.Forms.Label()
        tbB122 = New System.Windows.Forms.TextBox()
        Label87 = New System.Windows.Forms.Label()
        Label16 = New System.Windows.Forms.Label()
        cbB72 = New System.Windows.Forms.ComboBox()
        Label11 = New System.Windows.Forms.Label()
        tbB61 = New System.Windows.Forms.TextBox()
        tbB21 = New System.Windows.Forms.TextBox()
        Label50 = New System.Windows.Forms.Label()
        tbB71 = New System.Windows.Forms.TextBox()
        Label52 = New System.Windows.Forms.Label()
        Label53 = New System.Windows.Forms.Label()
        tbB82 = New System.Windows.Forms.TextBox()
        Label17 = New System.Windows.Forms.Label()
        tbB92 = New System.Windows.Forms.TextBox()
        Label44 = New System.Windows.Forms.Label()
        Label31 = New System.Windows.Forms.Label()
        tbB102 = New System.Windows.Forms.TextBox()
        tbB101 = New System.Windows.Forms.TextBox()
        tbB62 = New System.Windows.Forms.TextBox()
        Label18 = New System.Windows.Forms.Label()
        Label19 = New System.Windows.Forms.Label()
        Label20 = New System.Windows.Forms.Label()
        tbB41 = New System.Windows.Forms.TextBox()
        tbB31 = New System.Windows.Forms.TextBox()
        tbB11 = New System.Windows.Forms.TextBox()
        Label21 = New System.Windows.Forms.Label()
        Label23 = New System.Windows.Forms.Label()
        Label24 = New System.Windows.Forms.Label()
        tbB12 = New System.Windows.Forms.TextBox()
        tbB51 = New System.Windows.Forms.TextBox()
        tbB32 = New System.Windows.Forms.TextBox()
        tbB22 = New System.Windows.Forms.TextBox()
        Label25 = New System.Windows.Forms.Label()
        Label26 = New System.Windows.Forms.Label()
        Label27 = New System.Windows.Forms.Label()
        Label28 = New System.Windows.Forms.Label()
        Label29 = New System.Windows.Forms.Label()
        Label30 = New System.Windows.Forms.Label()
        Loads1Tab = New System.Windows.Forms.TabPage()
        gbLoadsAdd = New System.Windows.Forms.GroupBox()
        Label46 = New System.Windows.Forms.Label()
        Label117 = New System.Windows.Forms.Label()
        Label118 = New System.Windows.Forms.Label()
        tbVD1 = New System.Windows.Forms.TextBox()
        Label121 = New System.Windows.Forms.Label()
        Label115 = New System.Windows.Forms.Label()
        Label116 = New System.Windows.Forms.Label()
        tbMaxFh1 = New System.Windows.Forms.TextBox()
        tbMaxFh2 = New System.Windows.Forms.TextBox()
        tbMinFh2 = New System.Windows.Forms.TextBox()
        Label119 = New System.Windows.Forms.Label()
        tbMinFh1 = New System.Windows.Forms.TextBox()
        Label120 = New System.Windows.Forms.Label()
        gbLoads1r = New System.Windows.Forms.GroupBox()
        Label130 = New System.Windows.Forms.Label()
        Label128 = New System.Windows.Forms.Label()
        Label129 = New System.Windows.Forms.Label()
        tbCMv3 = New System.Windows.Forms.TextBox()
        tbMinFv1 = New System.Windows.Forms.TextBox()
        tbMinFv2 = New System.Windows.Forms.TextBox()
        tbCMv4 = New System.Windows.Forms.TextBox()
        Label132 = New System.Windows.Forms.Label()
        Label133 = New System.Windows.Forms.Label()
        Label54 = New System.Windows.Forms.Label()
        Label55 = New System.Windows.Forms.Label()
        Label103 = New System.Windows.Forms.Label()
        Label108 = New System.Windows.Forms.Label()
        Label109 = New System.Windows.Forms.Label()
        tbCMv1 = New System.Windows.Forms.TextBox()
        tbMaxFv1 = New System.Windows.Forms.TextBox()
        tbMaxFv2 = New System.Windows.Forms.TextBox()
        tbCMv2 = New System.Windows.Forms.TextBox()
        Label126 = New System.Windows.Forms.Label()
        Label127 = New System.Windows.Forms.Label()
        gbLoads2 = New System.Windows.Forms.GroupBox()
        Label135 = New System.Windows.Forms.Label()
        Label131 = New System.Windows.Forms.Label()
        tbG01 = New System.Windows.Forms.TextBox()
        Label72 = New System.Windows.Forms.Label()
        tbGL2 = New System.Windows.Forms.TextBox()
        Label71 = New System.Windows.Forms.Label()
        Label15 = New System.Windows.Forms.Label()
        tbDensity = New System.Windows.Forms.TextBox()
        Label42 = New System.Windows.Forms.Label()
        tbG12 = New System.Windows.Forms.TextBox()
        tbG11 = New System.Windows.Forms.TextBox()
        Label13 = New System.Windows.Forms.Label()
        comboL61 = New System.Windows.Forms.ComboBox()
        cmdSyncL1 = New System.Windows.Forms.Button()
        lbL1Status = New System.Windows.Forms.Label()
        Loads2Tab = New System.Windows.Forms.TabPage()
        lbL2Status = New System.Windows.Forms.Label()
        cmdSyncL2 = New System.Windows.Forms.Button()
        gbLoads1 = New System.Windows.Forms.GroupBox()
        Label10 = New System.Windows.Forms.Label()
        tbL112 = New System.Windows.Forms.TextBox()
        tbL122 = New System.Windows.Forms.TextBox()
        tbL102 = New System.Windows.Forms.TextBox()
        tbL92 = New System.Windows.Forms.TextBox()
        Label124 = New System.Windows.Forms.Label()
        Label125 = New System.Windows.Forms.Label()
        Label123 = New System.Windows.Forms.Label()
        Label122 = New System.Windows.Forms.Label()
        tbL111 = New System.Windows.Forms.TextBox()
        tbL121 = New System.Windows.Forms.TextBox()
        tbL101 = New System.Windows.Forms.TextBox()
        tbL91 = New System.Windows.Forms.TextBox()
        Label112 = New System.Windows.Forms.Label()
        tbL31 = New System.Windows.Forms.TextBox()
        Label110 = New System.Windows.Forms.Label()
        tbL41 = New System.Windows.Forms.TextBox()
        Label111 = New System.Windows.Forms.Label()
        tbL32 = New System.Windows.Forms.TextBox()
        Label1 = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        Label106 = New System.Windows.Forms.Label()
        Label107 = New System.Windows.Forms.Label()
        Label105 = New System.Windows.Forms.Label()
        tbL71 = New System.Windows.Forms.TextBox()
        tbL72 = New System.Windows.Forms.TextBox()
        Label104 = New System.Windows.Forms.Label()
        tbL61 = New System.Windows.Forms.TextBox()
        tbL62 = New System.Windows.Forms.TextBox()
        tbL42 = New System.Windows.Forms.TextBox()
        Label47 = New System.Windows.Forms.Label()
        tbL51 = New System.Windows.Forms.TextBox()
        tbL21 = New System.Windows.Forms.TextBox()
        tbL11 = New System.Windows.Forms.TextBox()
        tbL12 = New System.Windows.Forms.TextBox()
        tbL52 = New System.Windows.Forms.TextBox()
        tbL22 = New System.Windows.Forms.TextBox()
        Label6 = New System.Windows.Forms.Label()
        Label4 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        Loads3Tab = New System.Windows.Forms.TabPage()
        cmdSyncL3 = New System.Windows.Forms.Button()
        lbL3Status = New System.Windows.Forms.Label()
        GroupBox4 = New System.Windows.Forms.GroupBox()
        tbI37c = New System.Windows.Forms.TextBox()
        tbI38c = New System.Windows.Forms.TextBox()
        Label93 = New System.Windows.Forms.Label()
        cmdDefaults = New System.Windows.Forms.Button()
        tbI39a = New System.Windows.Forms.TextBox()
        Label97 = New System.Windows.Forms.Label()
        tbI39b = New System.Windows.Forms.TextBox()
        Label80 = New System.Windows.Forms.Label()
        Label81 = New System.Windows.Forms.Label()
        Label86 = New System.Windows.Forms.Label()
        Label78 = New System.Windows.Forms.Label()
        tbI38a = New System.Windows.Forms.TextBox()
        Label79 = New System.Windows.Forms.Label()
        tbI37a = New System.Windows.Forms.TextBox()
        tbI37b = New System.Windows.Forms.TextBox()
        tbI38b = New System.Windows.Forms.TextBox()
        Label82 = New System.Windows.Forms.Label()
        Label83 = New System.Windows.Forms.Label()
        Label85 = New System.Windows.Forms.Label()
        Label75 = New System.Windows.Forms.Label()
        tbI31 = New System.Windows.Forms.TextBox()
        Label77 = New System.Windows.Forms.Label()
        Label74 = New System.Windows.Forms.Label()
        tbI36b = New System.Windows.Forms.TextBox()
        tbI33a = New System.Windows.Forms.TextBox()
        Label76 = New System.Windows.Forms.Label()
        tbI35a = New System.Windows.Forms.TextBox()
        tbI34a = New System.Windows.Forms.TextBox()
        tbI32a = New System.Windows.Forms.TextBox()
        Label84 = New System.Windows.Forms.Label()
        tbI32b = New System.Windows.Forms.TextBox()
        tbI36a = New System.Windows.Forms.TextBox()
        tbI33b = New System.Windows.Forms.TextBox()
        Label88 = New System.Windows.Forms.Label()
        Label89 = New System.Windows.Forms.Label()
        Label90 = New System.Windows.Forms.Label()
        Label91 = New System.Windows.Forms.Label()
        Label92 = New System.Windows.Forms.Label()
        GeometryTab = New System.Windows.Forms.TabPage()
        cbGeo4 = New System.Windows.Forms.CheckBox()
        cbGeo3 = New System.Windows.Forms.CheckBox()
        cbGeo2 = New System.Windows.Forms.CheckBox()
        cbGeo1 = New System.Windows.Forms.CheckBox()
        Label12 = New System.Windows.Forms.Label()
        cbOptimize = New System.Windows.Forms.CheckBox()
        Label99 = New System.Windows.Forms.Label()
        Label98 = New System.Windows.Forms.Label()
        rbFixNone = New System.Windows.Forms.RadioButton()
        rbFixHeel = New System.Windows.Forms.RadioButton()
        rbFixToe = New System.Windows.Forms.RadioButton()
        tbp = New System.Windows.Forms.TextBox()
        Label41 = New System.Windows.Forms.Label()
        lbType = New System.Windows.Forms.Label()
        tbG3 = New System.Windows.Forms.TextBox()
        lbG3 = New System.Windows.Forms.Label()
        tbG2 = New System.Windows.Forms.TextBox()
        lbG2 = New System.Windows.Forms.Label()
        tbG1 = New System.Windows.Forms.TextBox()
        lbG1 = New System.Windows.Forms.Label()
        lbSyncStatus = New System.Windows.Forms.Label()
        Label51 = New System.Windows.Forms.Label()
        lbError = New System.Windows.Forms.Label()
        tbW6 = New System.Windows.Forms.TextBox()
        Label40 = New System.Windows.Forms.Label()
        tbW5 = New System.Windows.Forms.TextBox()
        Label43 = New System.Windows.Forms.Label()
        tbY2 = New System.Windows.Forms.TextBox()
        Label39 = New System.Windows.Forms.Label()
        tbY3 = New System.Windows.Forms.TextBox()
        Label38 = New System.Windows.Forms.Label()
        tbW1 = New System.Windows.Forms.TextBox()
        Label37 = New System.Windows.Forms.Label()
        tbW2 = New System.Windows.Forms.TextBox()
        Label36 = New System.Windows.Forms.Label()
        tbW3 = New System.Windows.Forms.TextBox()
        Label35 = New System.Windows.Forms.Label()
        tbW4 = New System.Windows.Forms.TextBox()
        Label34 = New System.Windows.Forms.Label()
        tbY1 = New System.Windows.Forms.TextBox()
        Label33 = New System.Windows.Forms.Label()
        cmdSyncG = New System.Windows.Forms.Button()
        lbGStatus = New System.Windows.Forms.Label()
        DesignTab = New System.Windows.Forms.TabPage()
        cmdSyncD = New System.Windows.Forms.Button()
        lbDStatus = New System.Windows.Forms.Label()
        GroupBox3 = New System.Windows.Forms.GroupBox()
        tbPD72 = New System.Windows.Forms.TextBox()
        Label9 = New System.Windows.Forms.Label()
        Label8 = New System.Windows.Forms.Label()
        Label101 = New System.Windows.Forms.Label()
        tbPD61 = New System.Windows.Forms.TextBox()
        tbPD62 = New System.Windows.Forms.TextBox()
        Label95 = New System.Windows.Forms.Label()
        tbPD51 = New System.Windows.Forms.TextBox()
        tbPD52 = New System.Windows.Forms.TextBox()
        Label100 = New System.Windows.Forms.Label()
        Label102 = New System.Windows.Forms.Label()
        Label45 = New System.Windows.Forms.Label()
        tbPD1 = New System.Windows.Forms.TextBox()
        Label70 = New System.Windows.Forms.Label()
        tbPD21 = New System.Windows.Forms.TextBox()
        tbPD22 = New System.Windows.Forms.TextBox()
        Label67 = New System.Windows.Forms.Label()
        Label68 = New System.Windows.Forms.Label()
        Label69 = New System.Windows.Forms.Label()
        tbPD41 = New System.Windows.Forms.TextBox()
        tbPD42 = New System.Windows.Forms.TextBox()
        Label63 = New System.Windows.Forms.Label()
        tbPD31 = New System.Windows.Forms.TextBox()
        tbPD32 = New System.Windows.Forms.TextBox()
        Label64 = New System.Windows.Forms.Label()
        Label65 = New System.Windows.Forms.Label()
        Label66 = New System.Windows.Forms.Label()
        GroupBox1 = New System.Windows.Forms.GroupBox()
        tbD23 = New System.Windows.Forms.TextBox()
        Label62 = New System.Windows.Forms.Label()
        tbD12 = New System.Windows.Forms.TextBox()
        tbD22 = New System.Windows.Forms.TextBox()
        Label60 = New System.Windows.Forms.Label()
        Label61 = New System.Windows.Forms.Label()
        tbD11 = New System.Windows.Forms.TextBox()
        tbD21 = New System.Windows.Forms.TextBox()
        Label56 = New System.Windows.Forms.Label()
        Label57 = New System.Windows.Forms.Label()
        Label58 = New System.Windows.Forms.Label()
        Label59 = New System.Windows.Forms.Label()
        PrintTab = New System.Windows.Forms.TabPage()
        GroupBox10 = New System.Windows.Forms.GroupBox()
        Label184 = New System.Windows.Forms.Label()
        cbS4 = New System.Windows.Forms.CheckBox()
        cbDesign2 = New System.Windows.Forms.CheckBox()
        cbDesign1 = New System.Windows.Forms.CheckBox()
        cbS3 = New System.Windows.Forms.CheckBox()
        cbS2 = New System.Windows.Forms.CheckBox()
        cbS1 = New System.Windows.Forms.CheckBox()
        cbG5 = New System.Windows.Forms.CheckBox()
        cbG4 = New System.Windows.Forms.CheckBox()
        cbG3 = New System.Windows.Forms.CheckBox()
        cbG2 = New System.Windows.Forms.CheckBox()
        cbG1 = New System.Windows.Forms.CheckBox()
        Label5 = New System.Windows.Forms.Label()
        cmdSelectAll = New System.Windows.Forms.Button()
        cbPrintPreview = New System.Windows.Forms.CheckBox()
        cmdPrint = New System.Windows.Forms.Button()
        cbInput = New System.Windows.Forms.CheckBox()
        CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        SSTab1.SuspendLayout()
        FileTab.SuspendLayout()
        PropertiesTab.SuspendLayout()
        GroupBox2.SuspendLayout()
        Loads1Tab.SuspendLayout()
        gbLoadsAdd.SuspendLayout()
        gbLoads1r.SuspendLayout()
        gbLoads2.SuspendLayout()
        Loads2Tab.SuspendLayout()
        gbLoads1.SuspendLayout()
        Loads3Tab.SuspendLayout()
        GroupBox4.SuspendLayout()
        GeometryTab.SuspendLayout()
        DesignTab.SuspendLayout()
        GroupBox3.SuspendLayout()
        GroupBox1.SuspendLayout()
        PrintTab.SuspendLayout()
        GroupBox10.SuspendLayout()
        SuspendLayout()
        '
        'SSTab1
        '
        SSTab1.Controls.Add(FileTab)
        SSTab1.Controls.Add(PropertiesTab)
        SSTab1.Controls.Add(Loads1Tab)
        SSTab1.Controls.Add(Loads2Tab)
        SSTab1.Controls.Add(Loads3Tab)
        SSTab1.Controls.Add(GeometryTab)
        SSTab1.Controls.Add(DesignTab)
        SSTab1.Controls.Add(PrintTab)
        SSTab1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        SSTab1.HotTrack = True
        SSTab1.ItemSize = New System.Drawing.Size(120, 21)
        SSTab1.Location = New System.Drawing.Point(6, 3)
        SSTab1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        SSTab1.Multiline = True
        SSTab1.Name = "SSTab1"
        SSTab1.Padding = New System.Drawing.Point(15, 2)
        SSTab1.SelectedIndex = 4
        SSTab1.Size = New System.Drawing.Size(730, 608)
        SSTab1.TabIndex = 0
        '
        'FileTab
        '
        FileTab.BackColor = System.Drawing.SystemColors.Control
        FileTab.Controls.Add(obImperial)
        FileTab.Controls.Add(obMetric)
        FileTab.Controls.Add(Label114)
        FileTab.Controls.Add(cmdListLabels)
        FileTab.Controls.Add(lbProject6)
        FileTab.Controls.Add(cbCode)
        FileTab.Controls.Add(Label73)
        FileTab.Controls.Add(Label49)
        FileTab.Controls.Add(cmdUnzip)
        FileTab.Controls.Add(lbProgress)
        FileTab.Controls.Add(ProgressBar1)
        FileTab.Controls.Add(cmdGetLicense)
        FileTab.Controls.Add(cmdTutorial)
        FileTab.Controls.Add(Label22)
        FileTab.Controls.Add(cmdImport)
        FileTab.Controls.Add(lbFilename)
        FileTab.Controls.Add(lbPath)
        FileTab.Controls.Add(Label48)
        FileTab.Controls.Add(lb1_0)
        FileTab.Controls.Add(lb1_1)
        FileTab.Controls.Add(lb1_8)
        FileTab.Controls.Add(lb1_7)
        FileTab.Controls.Add(lb1_6)
        FileTab.Controls.Add(lb1_5)
        FileTab.Controls.Add(lb1_3)
        FileTab.Controls.Add(lbStatus)
        FileTab.Controls.Add(lb1_4)
        FileTab.Controls.Add(lb1_166)
        FileTab.Controls.Add(Label7)
        FileTab.Controls.Add(tbProject5)
        FileTab.Controls.Add(tbProject4)
        FileTab.Controls.Add(tbProject3)
        FileTab.Controls.Add(tbProject2)
        FileTab.Controls.Add(tbProject0)
        FileTab.Controls.Add(cmdLoad)
        FileTab.Controls.Add(tbProject1)
        FileTab.Controls.Add(cmdPath)
        FileTab.Location = New System.Drawing.Point(4, 25)
        FileTab.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        FileTab.Name = "FileTab"
        FileTab.Padding = New System.Windows.Forms.Padding(15, 0, 15, 0)
        FileTab.Size = New System.Drawing.Size(722, 579)
        FileTab.TabIndex = 0
        FileTab.Text = "File"
        '
        'obImperial
        '
        obImperial.AutoSize = True
        obImperial.Enabled = False
        obImperial.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        obImperial.Location = New System.Drawing.Point(242, 457)
        obImperial.Name = "obImperial"
        obImperial.Size = New System.Drawing.Size(71, 20)
        obImperial.TabIndex = 602
        obImperial.TabStop = True
        obImperial.Text = "Imperial"
        obImperial.UseVisualStyleBackColor = True
        '
        'obMetric
        '
        obMetric.AutoSize = True
        obMetric.Enabled = False
        obMetric.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        obMetric.Location = New System.Drawing.Point(158, 457)
        obMetric.Name = "obMetric"
        obMetric.Size = New System.Drawing.Size(62, 20)
        obMetric.TabIndex = 601
        obMetric.TabStop = True
        obMetric.Text = "Metric"
        obMetric.UseVisualStyleBackColor = True
        '
        'Label114
        '
        Label114.BackColor = System.Drawing.SystemColors.Control
        Label114.Cursor = System.Windows.Forms.Cursors.Default
        Label114.Font = New System.Drawing.Font("Arial", 9.75!)
        Label114.ForeColor = System.Drawing.SystemColors.ControlText
        Label114.Location = New System.Drawing.Point(35, 459)
        Label114.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label114.Name = "Label114"
        Label114.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label114.Size = New System.Drawing.Size(114, 19)
        Label114.TabIndex = 600
        Label114.Text = "Units:"
        Label114.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdListLabels
        '
        cmdListLabels.BackColor = System.Drawing.SystemColors.Control
        cmdListLabels.Cursor = System.Windows.Forms.Cursors.Default
        cmdListLabels.FlatStyle = System.Windows.Forms.FlatStyle.System
        cmdListLabels.Font = New System.Drawing.Font("Arial", 9.75!)
        cmdListLabels.ForeColor = System.Drawing.SystemColors.ControlText
        cmdListLabels.Location = New System.Drawing.Point(594, 531)
        cmdListLabels.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        cmdListLabels.Name = "cmdListLabels"
        cmdListLabels.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdListLabels.Size = New System.Drawing.Size(104, 30)
        cmdListLabels.TabIndex = 599
        cmdListLabels.Text = "List Labels"
        cmdListLabels.UseVisualStyleBackColor = False
        '
        'lbProject6
        '
        lbProject6.BackColor = System.Drawing.SystemColors.Control
        lbProject6.Cursor = System.Windows.Forms.Cursors.Default
        lbProject6.Font = New System.Drawing.Font("Arial", 9.75!)
        lbProject6.ForeColor = System.Drawing.SystemColors.ControlText
        lbProject6.Location = New System.Drawing.Point(158, 430)
        lbProject6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        lbProject6.Name = "lbProject6"
        lbProject6.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbProject6.Size = New System.Drawing.Size(226, 17)
        lbProject6.TabIndex = 598
        '
        'cbCode
        '
        cbCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cbCode.FormattingEnabled = True
        cbCode.Items.AddRange(New Object() {"CHBDC", "AASHTO"})
        cbCode.Location = New System.Drawing.Point(158, 398)
        cbCode.Name = "cbCode"
        cbCode.Size = New System.Drawing.Size(110, 24)
        cbCode.TabIndex = 597
        '
        'Label73
        '
        Label73.BackColor = System.Drawing.SystemColors.Control
        Label73.Cursor = System.Windows.Forms.Cursors.Default
        Label73.Font = New System.Drawing.Font("Arial", 9.75!)
        Label73.ForeColor = System.Drawing.SystemColors.ControlText
        Label73.Location = New System.Drawing.Point(35, 401)
        Label73.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label73.Name = "Label73"
        Label73.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label73.Size = New System.Drawing.Size(114, 19)
        Label73.TabIndex = 596
        Label73.Text = "Code:"
        Label73.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label49
        '
        Label49.BackColor = System.Drawing.SystemColors.Control
        Label49.Cursor = System.Windows.Forms.Cursors.Default
        Label49.Font = New System.Drawing.Font("Arial", 9.75!)
        Label49.ForeColor = System.Drawing.SystemColors.ControlText
        Label49.Location = New System.Drawing.Point(35, 430)
        Label49.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label49.Name = "Label49"
        Label49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label49.Size = New System.Drawing.Size(114, 19)
        Label49.TabIndex = 594
        Label49.Text = "Type:"
        Label49.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdUnzip
        '
        cmdUnzip.BackColor = System.Drawing.SystemColors.Control
        cmdUnzip.Cursor = System.Windows.Forms.Cursors.Default
        cmdUnzip.FlatStyle = System.Windows.Forms.FlatStyle.System
        cmdUnzip.Font = New System.Drawing.Font("Arial", 9.75!)
        cmdUnzip.ForeColor = System.Drawing.SystemColors.ControlText
        cmdUnzip.Location = New System.Drawing.Point(599, 14)
        cmdUnzip.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        cmdUnzip.Name = "cmdUnzip"
        cmdUnzip.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdUnzip.Size = New System.Drawing.Size(104, 30)
        cmdUnzip.TabIndex = 593
        cmdUnzip.Text = "Unzip"
        cmdUnzip.UseVisualStyleBackColor = False
        cmdUnzip.Visible = False
        '
        'lbProgress
        '
        lbProgress.BackColor = System.Drawing.Color.Transparent
        lbProgress.Cursor = System.Windows.Forms.Cursors.Default
        lbProgress.Font = New System.Drawing.Font("Arial", 9.75!)
        lbProgress.ForeColor = System.Drawing.SystemColors.ControlText
        lbProgress.Location = New System.Drawing.Point(29, 19)
        lbProgress.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        lbProgress.Name = "lbProgress"
        lbProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbProgress.Size = New System.Drawing.Size(124, 17)
        lbProgress.TabIndex = 592
        lbProgress.Text = "Download Progress:"
        lbProgress.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ProgressBar1
        '
        ProgressBar1.Location = New System.Drawing.Point(163, 15)
        ProgressBar1.Name = "ProgressBar1"
        ProgressBar1.Size = New System.Drawing.Size(420, 23)
        ProgressBar1.TabIndex = 591
        '
        'cmdGetLicense
        '
        cmdGetLicense.BackColor = System.Drawing.SystemColors.Control
        cmdGetLicense.Cursor = System.Windows.Forms.Cursors.Default
        cmdGetLicense.Enabled = False
        cmdGetLicense.FlatStyle = System.Windows.Forms.FlatStyle.System
        cmdGetLicense.Font = New System.Drawing.Font("Arial", 9.75!)
        cmdGetLicense.ForeColor = System.Drawing.SystemColors.ControlText
        cmdGetLicense.Location = New System.Drawing.Point(594, 495)
        cmdGetLicense.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        cmdGetLicense.Name = "cmdGetLicense"
        cmdGetLicense.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdGetLicense.Size = New System.Drawing.Size(104, 30)
        cmdGetLicense.TabIndex = 574
        cmdGetLicense.Text = "Get License"
        cmdGetLicense.UseVisualStyleBackColor = False
        '
        'cmdTutorial
        '
        cmdTutorial.BackColor = System.Drawing.SystemColors.Control
        cmdTutorial.Cursor = System.Windows.Forms.Cursors.Default
        cmdTutorial.FlatStyle = System.Windows.Forms.FlatStyle.System
        cmdTutorial.Font = New System.Drawing.Font("Arial", 9.75!)
        cmdTutorial.ForeColor = System.Drawing.SystemColors.ControlText
        cmdTutorial.Location = New System.Drawing.Point(594, 459)
        cmdTutorial.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        cmdTutorial.Name = "cmdTutorial"
        cmdTutorial.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdTutorial.Size = New System.Drawing.Size(104, 30)
        cmdTutorial.TabIndex = 573
        cmdTutorial.Text = "Tutorial"
        cmdTutorial.UseVisualStyleBackColor = False
        '
        'Label22
        '
        Label22.BackColor = System.Drawing.SystemColors.Control
        Label22.Cursor = System.Windows.Forms.Cursors.Default
        Label22.Font = New System.Drawing.Font("Arial", 9.75!)
        Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Label22.Location = New System.Drawing.Point(352, 129)
        Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label22.Name = "Label22"
        Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label22.Size = New System.Drawing.Size(239, 17)
        Label22.TabIndex = 569
        Label22.Text = "Old Version Workbook:"
        Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdImport
        '
        cmdImport.BackColor = System.Drawing.SystemColors.Control
        cmdImport.Cursor = System.Windows.Forms.Cursors.Default
        cmdImport.FlatStyle = System.Windows.Forms.FlatStyle.System
        cmdImport.Font = New System.Drawing.Font("Arial", 9.75!)
        cmdImport.ForeColor = System.Drawing.SystemColors.ControlText
        cmdImport.Location = New System.Drawing.Point(599, 122)
        cmdImport.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        cmdImport.Name = "cmdImport"
        cmdImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdImport.Size = New System.Drawing.Size(104, 30)
        cmdImport.TabIndex = 568
        cmdImport.Text = "Import"
        cmdImport.UseVisualStyleBackColor = False
        '
        'lbFilename
        '
        lbFilename.BackColor = System.Drawing.SystemColors.Control
        lbFilename.Cursor = System.Windows.Forms.Cursors.Default
        lbFilename.Font = New System.Drawing.Font("Arial", 9.75!)
        lbFilename.ForeColor = System.Drawing.Color.Red
        lbFilename.Location = New System.Drawing.Point(158, 197)
        lbFilename.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        lbFilename.Name = "lbFilename"
        lbFilename.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbFilename.Size = New System.Drawing.Size(545, 17)
        lbFilename.TabIndex = 567
        lbFilename.Text = "Not Loaded"
        '
        'lbPath
        '
        lbPath.BackColor = System.Drawing.SystemColors.Control
        lbPath.Cursor = System.Windows.Forms.Cursors.Default
        lbPath.Font = New System.Drawing.Font("Arial", 9.75!)
        lbPath.ForeColor = System.Drawing.SystemColors.ControlText
        lbPath.Location = New System.Drawing.Point(158, 169)
        lbPath.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        lbPath.Name = "lbPath"
        lbPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbPath.Size = New System.Drawing.Size(545, 17)
        lbPath.TabIndex = 566
        '
        'Label48
        '
        Label48.BackColor = System.Drawing.SystemColors.Control
        Label48.Cursor = System.Windows.Forms.Cursors.Default
        Label48.Font = New System.Drawing.Font("Arial", 9.75!)
        Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Label48.Location = New System.Drawing.Point(275, 57)
        Label48.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label48.Name = "Label48"
        Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label48.Size = New System.Drawing.Size(316, 17)
        Label48.TabIndex = 564
        Label48.Text = "Required BRIDGwall Workbook:"
        Label48.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lb1_0
        '
        lb1_0.BackColor = System.Drawing.SystemColors.Control
        lb1_0.Cursor = System.Windows.Forms.Cursors.Default
        lb1_0.Font = New System.Drawing.Font("Arial", 9.75!)
        lb1_0.ForeColor = System.Drawing.SystemColors.ControlText
        lb1_0.Location = New System.Drawing.Point(56, 169)
        lb1_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        lb1_0.Name = "lb1_0"
        lb1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        lb1_0.Size = New System.Drawing.Size(94, 19)
        lb1_0.TabIndex = 2
        lb1_0.Text = "Path:"
        lb1_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lb1_1
        '
        lb1_1.BackColor = System.Drawing.SystemColors.Control
        lb1_1.Cursor = System.Windows.Forms.Cursors.Default
        lb1_1.Font = New System.Drawing.Font("Arial", 9.75!)
        lb1_1.ForeColor = System.Drawing.SystemColors.ControlText
        lb1_1.Location = New System.Drawing.Point(55, 197)
        lb1_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        lb1_1.Name = "lb1_1"
        lb1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        lb1_1.Size = New System.Drawing.Size(94, 19)
        lb1_1.TabIndex = 3
        lb1_1.Text = "Filename:"
        lb1_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lb1_8
        '
        lb1_8.BackColor = System.Drawing.SystemColors.Control
        lb1_8.Cursor = System.Windows.Forms.Cursors.Default
        lb1_8.Font = New System.Drawing.Font("Arial", 9.75!)
        lb1_8.ForeColor = System.Drawing.SystemColors.ControlText
        lb1_8.Location = New System.Drawing.Point(35, 375)
        lb1_8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        lb1_8.Name = "lb1_8"
        lb1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        lb1_8.Size = New System.Drawing.Size(114, 19)
        lb1_8.TabIndex = 9
        lb1_8.Text = "Date:"
        lb1_8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lb1_7
        '
        lb1_7.BackColor = System.Drawing.SystemColors.Control
        lb1_7.Cursor = System.Windows.Forms.Cursors.Default
        lb1_7.Font = New System.Drawing.Font("Arial", 9.75!)
        lb1_7.ForeColor = System.Drawing.SystemColors.ControlText
        lb1_7.Location = New System.Drawing.Point(24, 346)
        lb1_7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        lb1_7.Name = "lb1_7"
        lb1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        lb1_7.Size = New System.Drawing.Size(123, 19)
        lb1_7.TabIndex = 8
        lb1_7.Text = "Designer:"
        lb1_7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lb1_6
        '
        lb1_6.BackColor = System.Drawing.SystemColors.Control
        lb1_6.Cursor = System.Windows.Forms.Cursors.Default
        lb1_6.Font = New System.Drawing.Font("Arial", 9.75!)
        lb1_6.ForeColor = System.Drawing.SystemColors.ControlText
        lb1_6.Location = New System.Drawing.Point(24, 319)
        lb1_6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        lb1_6.Name = "lb1_6"
        lb1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        lb1_6.Size = New System.Drawing.Size(123, 19)
        lb1_6.TabIndex = 7
        lb1_6.Text = "Design Firm:"
        lb1_6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lb1_5
        '
        lb1_5.BackColor = System.Drawing.SystemColors.Control
        lb1_5.Cursor = System.Windows.Forms.Cursors.Default
        lb1_5.Font = New System.Drawing.Font("Arial", 9.75!)
        lb1_5.ForeColor = System.Drawing.SystemColors.ControlText
        lb1_5.Location = New System.Drawing.Point(35, 290)
        lb1_5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        lb1_5.Name = "lb1_5"
        lb1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        lb1_5.Size = New System.Drawing.Size(114, 19)
        lb1_5.TabIndex = 6
        lb1_5.Text = "Client:"
        lb1_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lb1_3
        '
        lb1_3.BackColor = System.Drawing.SystemColors.Control
        lb1_3.Cursor = System.Windows.Forms.Cursors.Default
        lb1_3.Font = New System.Drawing.Font("Arial", 9.75!)
        lb1_3.ForeColor = System.Drawing.SystemColors.ControlText
        lb1_3.Location = New System.Drawing.Point(24, 234)
        lb1_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        lb1_3.Name = "lb1_3"
        lb1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        lb1_3.Size = New System.Drawing.Size(123, 19)
        lb1_3.TabIndex = 4
        lb1_3.Text = "Project Name:"
        lb1_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbStatus
        '
        lbStatus.BackColor = System.Drawing.SystemColors.Control
        lbStatus.Cursor = System.Windows.Forms.Cursors.Default
        lbStatus.Font = New System.Drawing.Font("Arial", 9.75!)
        lbStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        lbStatus.Location = New System.Drawing.Point(13, 429)
        lbStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        lbStatus.Name = "lbStatus"
        lbStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbStatus.Size = New System.Drawing.Size(696, 21)
        lbStatus.TabIndex = 19
        '
        'lb1_4
        '
        lb1_4.BackColor = System.Drawing.SystemColors.Control
        lb1_4.Cursor = System.Windows.Forms.Cursors.Default
        lb1_4.Font = New System.Drawing.Font("Arial", 9.75!)
        lb1_4.ForeColor = System.Drawing.SystemColors.ControlText
        lb1_4.Location = New System.Drawing.Point(18, 261)
        lb1_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        lb1_4.Name = "lb1_4"
        lb1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        lb1_4.Size = New System.Drawing.Size(130, 19)
        lb1_4.TabIndex = 5
        lb1_4.Text = "Project Number:"
        lb1_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lb1_166
        '
        lb1_166.BackColor = System.Drawing.SystemColors.Control
        lb1_166.Cursor = System.Windows.Forms.Cursors.Default
        lb1_166.Font = New System.Drawing.Font("Arial", 9.75!)
        lb1_166.ForeColor = System.Drawing.SystemColors.ControlText
        lb1_166.Location = New System.Drawing.Point(395, 93)
        lb1_166.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        lb1_166.Name = "lb1_166"
        lb1_166.RightToLeft = System.Windows.Forms.RightToLeft.No
        lb1_166.Size = New System.Drawing.Size(195, 17)
        lb1_166.TabIndex = 1
        lb1_166.Text = "Set Path as Default:"
        lb1_166.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Label7.Anchor = System.Windows.Forms.AnchorStyles.None
        Label7.BackColor = System.Drawing.SystemColors.Control
        Label7.Cursor = System.Windows.Forms.Cursors.Default
        Label7.Font = New System.Drawing.Font("Arial", 9.75!)
        Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Label7.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Label7.Location = New System.Drawing.Point(35, 486)
        Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label7.Name = "Label7"
        Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label7.Size = New System.Drawing.Size(533, 91)
        Label7.TabIndex = 562
        Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tbProject5
        '
        tbProject5.AcceptsReturn = True
        tbProject5.BackColor = System.Drawing.SystemColors.Window
        tbProject5.Cursor = System.Windows.Forms.Cursors.IBeam
        tbProject5.Font = New System.Drawing.Font("Arial", 9.75!)
        tbProject5.ForeColor = System.Drawing.SystemColors.WindowText
        tbProject5.Location = New System.Drawing.Point(158, 370)
        tbProject5.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        tbProject5.MaxLength = 0
        tbProject5.Name = "tbProject5"
        tbProject5.RightToLeft = System.Windows.Forms.RightToLeft.No
        tbProject5.Size = New System.Drawing.Size(226, 22)
        tbProject5.TabIndex = 18
        '
        'tbProject4
        '
        tbProject4.AcceptsReturn = True
        tbProject4.BackColor = System.Drawing.SystemColors.Window
        tbProject4.Cursor = System.Windows.Forms.Cursors.IBeam
        tbProject4.Font = New System.Drawing.Font("Arial", 9.75!)
        tbProject4.ForeColor = System.Drawing.SystemColors.WindowText
        tbProject4.Location = New System.Drawing.Point(158, 342)
        tbProject4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        tbProject4.MaxLength = 0
        tbProject4.Name = "tbProject4"
        tbProject4.RightToLeft = System.Windows.Forms.RightToLeft.No
        tbProject4.Size = New System.Drawing.Size(547, 22)
        tbProject4.TabIndex = 17
        '
        'tbProject3
        '
        tbProject3.AcceptsReturn = True
        tbProject3.BackColor = System.Drawing.SystemColors.Window
        tbProject3.Cursor = System.Windows.Forms.Cursors.IBeam
        tbProject3.Font = New System.Drawing.Font("Arial", 9.75!)
        tbProject3.ForeColor = System.Drawing.SystemColors.WindowText
        tbProject3.Location = New System.Drawing.Point(158, 313)
        tbProject3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        tbProject3.MaxLength = 0
        tbProject3.Name = "tbProject3"
        tbProject3.RightToLeft = System.Windows.Forms.RightToLeft.No
        tbProject3.Size = New System.Drawing.Size(547, 22)
        tbProject3.TabIndex = 16
        '
        'tbProject2
        '
        tbProject2.AcceptsReturn = True
        tbProject2.BackColor = System.Drawing.SystemColors.Window
        tbProject2.Cursor = System.Windows.Forms.Cursors.IBeam
        tbProject2.Font = New System.Drawing.Font("Arial", 9.75!)
        tbProject2.ForeColor = System.Drawing.SystemColors.WindowText
        tbProject2.Location = New System.Drawing.Point(158, 287)
        tbProject2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        tbProject2.MaxLength = 0
        tbProject2.Name = "tbProject2"
        tbProject2.RightToLeft = System.Windows.Forms.RightToLeft.No
        tbProject2.Size = New System.Drawing.Size(547, 22)
        tbProject2.TabIndex = 15
        '
        'tbProject0
        '
        tbProject0.AcceptsReturn = True
        tbProject0.BackColor = System.Drawing.SystemColors.Window
        tbProject0.Cursor = System.Windows.Forms.Cursors.IBeam
        tbProject0.Font = New System.Drawing.Font("Arial", 9.75!)
        tbProject0.ForeColor = System.Drawing.SystemColors.WindowText
        tbProject0.Location = New System.Drawing.Point(158, 230)
        tbProject0.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        tbProject0.MaxLength = 0
        tbProject0.Name = "tbProject0"
        tbProject0.RightToLeft = System.Windows.Forms.RightToLeft.No
        tbProject0.Size = New System.Drawing.Size(547, 22)
        tbProject0.TabIndex = 13
        '
        'cmdLoad
        '
        cmdLoad.BackColor = System.Drawing.SystemColors.Control
        cmdLoad.Cursor = System.Windows.Forms.Cursors.Default
        cmdLoad.FlatStyle = System.Windows.Forms.FlatStyle.System
        cmdLoad.Font = New System.Drawing.Font("Arial", 9.75!)
        cmdLoad.ForeColor = System.Drawing.SystemColors.ControlText
        cmdLoad.Location = New System.Drawing.Point(599, 50)
        cmdLoad.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        cmdLoad.Name = "cmdLoad"
        cmdLoad.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdLoad.Size = New System.Drawing.Size(104, 30)
        cmdLoad.TabIndex = 12
        cmdLoad.Text = "Load"
        cmdLoad.UseVisualStyleBackColor = False
        '
        'tbProject1
        '
        tbProject1.AcceptsReturn = True
        tbProject1.BackColor = System.Drawing.SystemColors.Window
        tbProject1.Cursor = System.Windows.Forms.Cursors.IBeam
        tbProject1.Font = New System.Drawing.Font("Arial", 9.75!)
        tbProject1.ForeColor = System.Drawing.SystemColors.WindowText
        tbProject1.Location = New System.Drawing.Point(158, 258)
        tbProject1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        tbProject1.MaxLength = 0
        tbProject1.Name = "tbProject1"
        tbProject1.RightToLeft = System.Windows.Forms.RightToLeft.No
        tbProject1.Size = New System.Drawing.Size(229, 22)
        tbProject1.TabIndex = 14
        '
        'cmdPath
        '
        cmdPath.BackColor = System.Drawing.SystemColors.Control
        cmdPath.Cursor = System.Windows.Forms.Cursors.Default
        cmdPath.FlatStyle = System.Windows.Forms.FlatStyle.System
        cmdPath.Font = New System.Drawing.Font("Arial", 9.75!)
        cmdPath.ForeColor = System.Drawing.SystemColors.ControlText
        cmdPath.Location = New System.Drawing.Point(599, 86)
        cmdPath.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        cmdPath.Name = "cmdPath"
        cmdPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdPath.Size = New System.Drawing.Size(104, 30)
        cmdPath.TabIndex = 0
        cmdPath.Text = "Default"
        cmdPath.UseVisualStyleBackColor = False
        '
        'PropertiesTab
        '
        PropertiesTab.BackColor = System.Drawing.SystemColors.Control
        PropertiesTab.Controls.Add(cmdSyncP)
        PropertiesTab.Controls.Add(lbpStatus)
        PropertiesTab.Controls.Add(GroupBox2)
        PropertiesTab.Location = New System.Drawing.Point(4, 25)
        PropertiesTab.Name = "PropertiesTab"
        PropertiesTab.Size = New System.Drawing.Size(722, 579)
        PropertiesTab.TabIndex = 4
        PropertiesTab.Text = "Properties"
        '
        'cmdSyncP
        '
        cmdSyncP.BackColor = System.Drawing.SystemColors.Control
        cmdSyncP.Cursor = System.Windows.Forms.Cursors.Default
        cmdSyncP.Enabled = False
        cmdSyncP.FlatStyle = System.Windows.Forms.FlatStyle.System
        cmdSyncP.Font = New System.Drawing.Font("Arial", 9.75!)
        cmdSyncP.ForeColor = System.Drawing.SystemColors.ControlText
        cmdSyncP.Location = New System.Drawing.Point(8, 542)
        cmdSyncP.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        cmdSyncP.Name = "cmdSyncP"
        cmdSyncP.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdSyncP.Size = New System.Drawing.Size(114, 30)
        cmdSyncP.TabIndex = 23
        cmdSyncP.Text = "Synchronize"
        cmdSyncP.UseVisualStyleBackColor = False
        '
        'lbpStatus
        '
        lbpStatus.BackColor = System.Drawing.SystemColors.Control
        lbpStatus.Cursor = System.Windows.Forms.Cursors.Default
        lbpStatus.Font = New System.Drawing.Font("Arial", 9.75!)
        lbpStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        lbpStatus.Location = New System.Drawing.Point(130, 549)
        lbpStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        lbpStatus.Name = "lbpStatus"
        lbpStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbpStatus.Size = New System.Drawing.Size(581, 21)
        lbpStatus.TabIndex = 22
        '
        'GroupBox2
        '
        GroupBox2.BackColor = System.Drawing.SystemColors.Control
        GroupBox2.Controls.Add(Label134)
        GroupBox2.Controls.Add(tbB81)
        GroupBox2.Controls.Add(tbB132)
        GroupBox2.Controls.Add(Label113)
        GroupBox2.Controls.Add(tbB152)
        GroupBox2.Controls.Add(Label96)
        GroupBox2.Controls.Add(cbB142)
        GroupBox2.Controls.Add(Label94)
        GroupBox2.Controls.Add(tbB112)
        GroupBox2.Controls.Add(Label32)
        GroupBox2.Controls.Add(tbB122)
        GroupBox2.Controls.Add(Label87)
        GroupBox2.Controls.Add(Label16)
        GroupBox2.Controls.Add(cbB72)
        GroupBox2.Controls.Add(Label11)
        GroupBox2.Controls.Add(tbB61)
        GroupBox2.Controls.Add(tbB21)
        GroupBox2.Controls.Add(Label50)
        GroupBox2.Controls.Add(tbB71)
        GroupBox2.Controls.Add(Label52)
        GroupBox2.Controls.Add(Label53)
        GroupBox2.Controls.Add(tbB82)
        GroupBox2.Controls.Add(Label17)
        GroupBox2.Controls.Add(tbB92)
        GroupBox2.Controls.Add(Label44)
        GroupBox2.Controls.Add(Label31)
        GroupBox2.Controls.Add(tbB102)
        GroupBox2.Controls.Add(tbB101)
        GroupBox2.Controls.Add(tbB62)
        GroupBox2.Controls.Add(Label18)
        GroupBox2.Controls.Add(Label19)
        GroupBox2.Controls.Add(Label20)
        GroupBox2.Controls.Add(tbB41)
        GroupBox2.Controls.Add(tbB31)
        GroupBox2.Controls.Add(tbB11)
        GroupBox2.Controls.Add(Label21)
        GroupBox2.Controls.Add(Label23)
        GroupBox2.Controls.Add(Label24)
        GroupBox2.Controls.Add(tbB12)
        GroupBox2.Controls.Add(tbB51)
        GroupBox2.Controls.Add(tbB32)
        GroupBox2.Controls.Add(tbB22)
        GroupBox2.Controls.Add(Label25)
        GroupBox2.Controls.Add(Label26)
        GroupBox2.Controls.Add(Label27)
        GroupBox2.Controls.Add(Label28)
        GroupBox2.Controls.Add(Label29)
        GroupBox2.Controls.Add(Label30)
        GroupBox2.ForeColor = System.Drawing.Color.Black
        GroupBox2.Location = New System.Drawing.Point(7, 9)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New System.Drawing.Size(709, 507)
        GroupBox2.TabIndex = 21
        GroupBox2.TabStop = False
        GroupBox2.Text = "Backfill Properties"
        '
        'Label134
        '
        Label134.BackColor = System.Drawing.SystemColors.Control
        Label134.Cursor = System.Windows.Forms.Cursors.Default
        Label134.Font = New System.Drawing.Font("Arial", 9.75!)
        Label134.ForeColor = System.Drawing.SystemColors.ControlText
        Label134.Location = New System.Drawing.Point(19, 241)
        Label134.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label134.Name = "Label134"
        Label134.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label134.Size = New System.Drawing.Size(198, 17)
        Label134.TabIndex = 619
        Label134.Text = "Length of Sloped Backfill (m): "
        Label134.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbB81
        '
        tbB81.AcceptsReturn = True
        tbB81.BackColor = System.Drawing.SystemColors.Window
        tbB81.Cursor = System.Windows.Forms.Cursors.IBeam
        tbB81.Font = New System.Drawing.Font("Arial", 9.75!)
        tbB81.ForeColor = System.Drawing.SystemColors.WindowText
        tbB81.Location = New System.Drawing.Point(225, 238)
        tbB81.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        tbB81.MaxLength = 0
        tbB81.Name = "tbB81"
        tbB81.RightToLeft = System.Windows.Forms.RightToLeft.No
        tbB81.Size = New System.Drawing.Size(79, 22)
        tbB81.TabIndex = 8
        '
        'tbB132
        '
        tbB132.AcceptsReturn = True
        tbB132.BackColor = System.Drawing.SystemColors.Window
        tbB132.Cursor = System.Windows.Forms.Cursors.IBeam
        tbB132.Font = New System.Drawing.Font("Arial", 9.75!)
        tbB132.ForeColor = System.Drawing.SystemColors.WindowText
        tbB132.Location = New System.Drawing.Point(613, 352)
        tbB132.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        tbB132.MaxLength = 0
        tbB132.Name = "tbB132"
        tbB132.RightToLeft = System.Windows.Forms.RightToLeft.No
        tbB132.Size = New System.Drawing.Size(79, 22)
        tbB132.TabIndex = 18
        '
        'Label113
        '
        Label113.BackColor = System.Drawing.SystemColors.Control
        Label113.Cursor = System.Windows.Forms.Cursors.Default
        Label113.Font = New System.Drawing.Font("Arial", 9.75!)
        Label113.ForeColor = System.Drawing.SystemColors.ControlText
        Label113.Location = New System.Drawing.Point(342, 355)
        Label113.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label113.Name = "Label113"
        Label113.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label113.Size = New System.Drawing.Size(260, 20)
        Label113.TabIndex = 617
        Label113.Text = "Effective Cohesion at u/s of footing (kPa):"
        Label113.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbB152
        '
        tbB152.AcceptsReturn = True
        tbB152.BackColor = System.Drawing.SystemColors.Window
        tbB152.Cursor = System.Windows.Forms.Cursors.IBeam
        tbB152.Font = New System.Drawing.Font("Arial", 9.75!)
        tbB152.ForeColor = System.Drawing.SystemColors.WindowText
        tbB152.Location = New System.Drawing.Point(612, 465)
        tbB152.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        tbB152.MaxLength = 0
        tbB152.Name = "tbB152"
        tbB152.RightToLeft = System.Windows.Forms.RightToLeft.No
        tbB152.Size = New System.Drawing.Size(79, 22)
        tbB152.TabIndex = 22
        '
        'Label96
        '
        Label96.BackColor = System.Drawing.SystemColors.Control
        Label96.Cursor = System.Windows.Forms.Cursors.Default
        Label96.Font = New System.Drawing.Font("Arial", 9.75!)
        Label96.ForeColor = System.Drawing.SystemColors.ControlText
        Label96.Location = New System.Drawing.Point(200, 468)
        Label96.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label96.Name = "Label96"
        Label96.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label96.Size = New System.Drawing.Size(402, 17)
        Label96.TabIndex = 616
        Label96.Text = "Density of Founding Material (kN/m³):"
        Label96.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbB142
        '
        cbB142.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbB142.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cbB142.FormattingEnabled = True
        cbB142.Items.AddRange(New Object() {"Yes", "No"})
        cbB142.Location = New System.Drawing.Point(612, 435)
        cbB142.Name = "cbB142"
        cbB142.Size = New System.Drawing.Size(78, 24)
        cbB142.TabIndex = 21
        '
        'Label94
        '
        Label94.BackColor = System.Drawing.SystemColors.Control
        Label94.Cursor = System.Windows.Forms.Cursors.Default
        Label94.Font = New System.Drawing.Font("Arial", 9.75!)
        Label94.ForeColor = System.Drawing.SystemColors.ControlText
        Label94.Location = New System.Drawing.Point(190, 438)
        Label94.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label94.Name = "Label94"
        Label94.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label94.Size = New System.Drawing.Size(412, 20)
        Label94.TabIndex = 613
        Label94.Text = "150 mm minimum of compacted granular under footing (over clay):"
        Label94.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbB112
        '
        tbB112.AcceptsReturn = True
        tbB112.BackColor = System.Drawing.SystemColors.Window
        tbB112.Cursor = System.Windows.Forms.Cursors.IBeam
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
