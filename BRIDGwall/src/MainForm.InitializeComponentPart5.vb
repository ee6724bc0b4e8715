Partial Class MainForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
		Me.tbPD32.Location = New System.Drawing.Point(588, 135)
		Me.tbPD32.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.tbPD32.MaxLength = 0
		Me.tbPD32.Name = "tbPD32"
		Me.tbPD32.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tbPD32.Size = New System.Drawing.Size(79, 22)
		Me.tbPD32.TabIndex = 4
		Me.Label64.BackColor = System.Drawing.SystemColors.Control
		Me.Label64.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label64.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.Label64.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label64.Location = New System.Drawing.Point(20, 138)
		Me.Label64.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label64.Name = "Label64"
		Me.Label64.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label64.Size = New System.Drawing.Size(295, 17)
		Me.Label64.TabIndex = 581
		Me.Label64.Text = "Righting Moments from Vertical Loads (kN.m):"
		Me.Label64.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label65.BackColor = System.Drawing.SystemColors.Control
		Me.Label65.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label65.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.Label65.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label65.Location = New System.Drawing.Point(476, 111)
		Me.Label65.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label65.Name = "Label65"
		Me.Label65.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label65.Size = New System.Drawing.Size(206, 17)
		Me.Label65.TabIndex = 580
		Me.Label65.Text = "in X direction about Y axis"
		Me.Label65.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label66.BackColor = System.Drawing.SystemColors.Control
		Me.Label66.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label66.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.Label66.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label66.Location = New System.Drawing.Point(202, 111)
		Me.Label66.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label66.Name = "Label66"
		Me.Label66.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label66.Size = New System.Drawing.Size(213, 17)
		Me.Label66.TabIndex = 579
		Me.Label66.Text = "in Y direction about X axis"
		Me.Label66.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.GroupBox1.Controls.Add(tbD23)
		Me.GroupBox1.Controls.Add(Label62)
		Me.GroupBox1.Controls.Add(tbD12)
		Me.GroupBox1.Controls.Add(tbD22)
		Me.GroupBox1.Controls.Add(Label60)
		Me.GroupBox1.Controls.Add(Label61)
		Me.GroupBox1.Controls.Add(tbD11)
		Me.GroupBox1.Controls.Add(tbD21)
		Me.GroupBox1.Controls.Add(Label56)
		Me.GroupBox1.Controls.Add(Label57)
		Me.GroupBox1.Controls.Add(Label58)
		Me.GroupBox1.Controls.Add(Label59)
		Me.GroupBox1.Location = New System.Drawing.Point(7, 9)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(709, 137)
		Me.GroupBox1.TabIndex = 0
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Rebar Design"
		Me.tbD23.AcceptsReturn = True
		Me.tbD23.BackColor = System.Drawing.SystemColors.Window
		Me.tbD23.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tbD23.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.tbD23.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbD23.Location = New System.Drawing.Point(588, 99)
		Me.tbD23.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.tbD23.MaxLength = 0
		Me.tbD23.Name = "tbD23"
		Me.tbD23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tbD23.Size = New System.Drawing.Size(79, 22)
		Me.tbD23.TabIndex = 5
		Me.Label62.BackColor = System.Drawing.SystemColors.Control
		Me.Label62.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label62.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.Label62.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label62.Location = New System.Drawing.Point(379, 102)
		Me.Label62.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label62.Name = "Label62"
		Me.Label62.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label62.Size = New System.Drawing.Size(206, 17)
		Me.Label62.TabIndex = 582
		Me.Label62.Text = "Shear (kN/m):"
		Me.Label62.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.tbD12.AcceptsReturn = True
		Me.tbD12.BackColor = System.Drawing.SystemColors.Window
		Me.tbD12.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tbD12.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.tbD12.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbD12.Location = New System.Drawing.Point(218, 71)
		Me.tbD12.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.tbD12.MaxLength = 0
		Me.tbD12.Name = "tbD12"
		Me.tbD12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tbD12.Size = New System.Drawing.Size(79, 22)
		Me.tbD12.TabIndex = 2
		Me.tbD22.AcceptsReturn = True
		Me.tbD22.BackColor = System.Drawing.SystemColors.Window
		Me.tbD22.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tbD22.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.tbD22.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbD22.Location = New System.Drawing.Point(588, 71)
		Me.tbD22.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.tbD22.MaxLength = 0
		Me.tbD22.Name = "tbD22"
		Me.tbD22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tbD22.Size = New System.Drawing.Size(79, 22)
		Me.tbD22.TabIndex = 4
		Me.Label60.BackColor = System.Drawing.SystemColors.Control
		Me.Label60.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label60.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.Label60.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label60.Location = New System.Drawing.Point(379, 74)
		Me.Label60.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label60.Name = "Label60"
		Me.Label60.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label60.Size = New System.Drawing.Size(206, 17)
		Me.Label60.TabIndex = 580
		Me.Label60.Text = "Axial (kN/m):"
		Me.Label60.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label61.BackColor = System.Drawing.SystemColors.Control
		Me.Label61.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label61.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.Label61.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label61.Location = New System.Drawing.Point(24, 74)
		Me.Label61.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label61.Name = "Label61"
		Me.Label61.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label61.Size = New System.Drawing.Size(193, 17)
		Me.Label61.TabIndex = 579
		Me.Label61.Text = "Axial (kN/m):"
		Me.Label61.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.tbD11.AcceptsReturn = True
		Me.tbD11.BackColor = System.Drawing.SystemColors.Window
		Me.tbD11.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tbD11.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.tbD11.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbD11.Location = New System.Drawing.Point(218, 43)
		Me.tbD11.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.tbD11.MaxLength = 0
		Me.tbD11.Name = "tbD11"
		Me.tbD11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tbD11.Size = New System.Drawing.Size(79, 22)
		Me.tbD11.TabIndex = 1
		Me.tbD21.AcceptsReturn = True
		Me.tbD21.BackColor = System.Drawing.SystemColors.Window
		Me.tbD21.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tbD21.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.tbD21.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbD21.Location = New System.Drawing.Point(588, 43)
		Me.tbD21.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.tbD21.MaxLength = 0
		Me.tbD21.Name = "tbD21"
		Me.tbD21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tbD21.Size = New System.Drawing.Size(79, 22)
		Me.tbD21.TabIndex = 3
		Me.Label56.BackColor = System.Drawing.SystemColors.Control
		Me.Label56.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label56.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.Label56.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label56.Location = New System.Drawing.Point(379, 46)
		Me.Label56.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label56.Name = "Label56"
		Me.Label56.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label56.Size = New System.Drawing.Size(206, 17)
		Me.Label56.TabIndex = 576
		Me.Label56.Text = "Moment (kN.m/m):"
		Me.Label56.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label57.BackColor = System.Drawing.SystemColors.Control
		Me.Label57.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label57.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.Label57.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label57.Location = New System.Drawing.Point(24, 46)
		Me.Label57.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label57.Name = "Label57"
		Me.Label57.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label57.Size = New System.Drawing.Size(193, 17)
		Me.Label57.TabIndex = 575
		Me.Label57.Text = "Moment (kN.m/m):"
		Me.Label57.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label58.BackColor = System.Drawing.SystemColors.Control
		Me.Label58.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label58.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.Label58.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label58.Location = New System.Drawing.Point(508, 18)
		Me.Label58.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label58.Name = "Label58"
		Me.Label58.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label58.Size = New System.Drawing.Size(118, 17)
		Me.Label58.TabIndex = 574
		Me.Label58.Text = "ULS Design:"
		Me.Label58.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label59.BackColor = System.Drawing.SystemColors.Control
		Me.Label59.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label59.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.Label59.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label59.Location = New System.Drawing.Point(137, 18)
		Me.Label59.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label59.Name = "Label59"
		Me.Label59.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label59.Size = New System.Drawing.Size(118, 17)
		Me.Label59.TabIndex = 573
		Me.Label59.Text = "SLS Design:"
		Me.Label59.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.PrintTab.BackColor = System.Drawing.SystemColors.Control
		Me.PrintTab.Controls.Add(GroupBox10)
		Me.PrintTab.Location = New System.Drawing.Point(4, 25)
		Me.PrintTab.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.PrintTab.Name = "PrintTab"
		Me.PrintTab.Size = New System.Drawing.Size(722, 579)
		Me.PrintTab.TabIndex = 3
		Me.PrintTab.Text = "Print"
		Me.GroupBox10.BackColor = System.Drawing.SystemColors.Control
		Me.GroupBox10.Controls.Add(Label184)
		Me.GroupBox10.Controls.Add(cbS4)
		Me.GroupBox10.Controls.Add(cbDesign2)
		Me.GroupBox10.Controls.Add(cbDesign1)
		Me.GroupBox10.Controls.Add(cbS3)
		Me.GroupBox10.Controls.Add(cbS2)
		Me.GroupBox10.Controls.Add(cbS1)
		Me.GroupBox10.Controls.Add(cbG5)
		Me.GroupBox10.Controls.Add(cbG4)
		Me.GroupBox10.Controls.Add(cbG3)
		Me.GroupBox10.Controls.Add(cbG2)
		Me.GroupBox10.Controls.Add(cbG1)
		Me.GroupBox10.Controls.Add(Label5)
		Me.GroupBox10.Controls.Add(cmdSelectAll)
		Me.GroupBox10.Controls.Add(cbPrintPreview)
		Me.GroupBox10.Controls.Add(cmdPrint)
		Me.GroupBox10.Controls.Add(cbInput)
		Me.GroupBox10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.GroupBox10.Location = New System.Drawing.Point(10, 18)
		Me.GroupBox10.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.GroupBox10.Name = "GroupBox10"
		Me.GroupBox10.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.GroupBox10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.GroupBox10.Size = New System.Drawing.Size(705, 507)
		Me.GroupBox10.TabIndex = 17
		Me.GroupBox10.TabStop = False
		Me.GroupBox10.Text = "Print Results"
		Me.Label184.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label184.ForeColor = System.Drawing.Color.Black
		Me.Label184.Location = New System.Drawing.Point(28, 245)
		Me.Label184.Name = "Label184"
		Me.Label184.Size = New System.Drawing.Size(648, 16)
		Me.Label184.TabIndex = 658
		Me.cbS4.BackColor = System.Drawing.SystemColors.Control
		Me.cbS4.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbS4.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.cbS4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbS4.Location = New System.Drawing.Point(186, 153)
		Me.cbS4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cbS4.Name = "cbS4"
		Me.cbS4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbS4.Size = New System.Drawing.Size(121, 24)
		Me.cbS4.TabIndex = 50
		Me.cbS4.Text = "Str 4"
		Me.cbS4.UseVisualStyleBackColor = False
		Me.cbDesign2.BackColor = System.Drawing.SystemColors.Control
		Me.cbDesign2.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbDesign2.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.cbDesign2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbDesign2.Location = New System.Drawing.Point(186, 211)
		Me.cbDesign2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cbDesign2.Name = "cbDesign2"
		Me.cbDesign2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbDesign2.Size = New System.Drawing.Size(121, 24)
		Me.cbDesign2.TabIndex = 49
		Me.cbDesign2.Text = "Design 2"
		Me.cbDesign2.UseVisualStyleBackColor = False
		Me.cbDesign1.BackColor = System.Drawing.SystemColors.Control
		Me.cbDesign1.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbDesign1.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.cbDesign1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbDesign1.Location = New System.Drawing.Point(186, 183)
		Me.cbDesign1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cbDesign1.Name = "cbDesign1"
		Me.cbDesign1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbDesign1.Size = New System.Drawing.Size(121, 24)
		Me.cbDesign1.TabIndex = 35
		Me.cbDesign1.Text = "Design 1"
		Me.cbDesign1.UseVisualStyleBackColor = False
		Me.cbS3.BackColor = System.Drawing.SystemColors.Control
		Me.cbS3.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbS3.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.cbS3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbS3.Location = New System.Drawing.Point(186, 123)
		Me.cbS3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cbS3.Name = "cbS3"
		Me.cbS3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbS3.Size = New System.Drawing.Size(121, 24)
		Me.cbS3.TabIndex = 34
		Me.cbS3.Text = "Str 3"
		Me.cbS3.UseVisualStyleBackColor = False
		Me.cbS2.BackColor = System.Drawing.SystemColors.Control
		Me.cbS2.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbS2.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.cbS2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbS2.Location = New System.Drawing.Point(186, 93)
		Me.cbS2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cbS2.Name = "cbS2"
		Me.cbS2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbS2.Size = New System.Drawing.Size(121, 24)
		Me.cbS2.TabIndex = 33
		Me.cbS2.Text = "Str 2"
		Me.cbS2.UseVisualStyleBackColor = False
		Me.cbS1.BackColor = System.Drawing.SystemColors.Control
		Me.cbS1.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbS1.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.cbS1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbS1.Location = New System.Drawing.Point(186, 65)
		Me.cbS1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cbS1.Name = "cbS1"
		Me.cbS1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbS1.Size = New System.Drawing.Size(121, 24)
		Me.cbS1.TabIndex = 32
		Me.cbS1.Text = "Str 1"
		Me.cbS1.UseVisualStyleBackColor = False
		Me.cbG5.BackColor = System.Drawing.SystemColors.Control
		Me.cbG5.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbG5.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.cbG5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbG5.Location = New System.Drawing.Point(21, 183)
		Me.cbG5.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cbG5.Name = "cbG5"
		Me.cbG5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbG5.Size = New System.Drawing.Size(121, 24)
		Me.cbG5.TabIndex = 29
		Me.cbG5.Text = "Geo 5"
		Me.cbG5.UseVisualStyleBackColor = False
		Me.cbG4.BackColor = System.Drawing.SystemColors.Control
		Me.cbG4.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbG4.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.cbG4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbG4.Location = New System.Drawing.Point(21, 153)
		Me.cbG4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cbG4.Name = "cbG4"
		Me.cbG4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbG4.Size = New System.Drawing.Size(121, 24)
		Me.cbG4.TabIndex = 28
		Me.cbG4.Text = "Geo 4"
		Me.cbG4.UseVisualStyleBackColor = False
		Me.cbG3.BackColor = System.Drawing.SystemColors.Control
		Me.cbG3.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbG3.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.cbG3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbG3.Location = New System.Drawing.Point(21, 123)
		Me.cbG3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cbG3.Name = "cbG3"
		Me.cbG3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbG3.Size = New System.Drawing.Size(121, 24)
		Me.cbG3.TabIndex = 27
		Me.cbG3.Text = "Geo 3"
		Me.cbG3.UseVisualStyleBackColor = False
		Me.cbG2.BackColor = System.Drawing.SystemColors.Control
		Me.cbG2.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbG2.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.cbG2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbG2.Location = New System.Drawing.Point(21, 93)
		Me.cbG2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cbG2.Name = "cbG2"
		Me.cbG2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbG2.Size = New System.Drawing.Size(121, 24)
		Me.cbG2.TabIndex = 26
		Me.cbG2.Text = "Geo 2"
		Me.cbG2.UseVisualStyleBackColor = False
		Me.cbG1.BackColor = System.Drawing.SystemColors.Control
		Me.cbG1.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbG1.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.cbG1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbG1.Location = New System.Drawing.Point(21, 65)
		Me.cbG1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cbG1.Name = "cbG1"
		Me.cbG1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbG1.Size = New System.Drawing.Size(121, 24)
		Me.cbG1.TabIndex = 25
		Me.cbG1.Text = "Geo 1"
		Me.cbG1.UseVisualStyleBackColor = False
		Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label5.Location = New System.Drawing.Point(153, 238)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(381, 21)
		Me.Label5.TabIndex = 22
		Me.cmdSelectAll.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelectAll.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelectAll.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdSelectAll.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.cmdSelectAll.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelectAll.Location = New System.Drawing.Point(552, 36)
		Me.cmdSelectAll.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cmdSelectAll.Name = "cmdSelectAll"
		Me.cmdSelectAll.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelectAll.Size = New System.Drawing.Size(114, 30)
		Me.cmdSelectAll.TabIndex = 17
		Me.cmdSelectAll.Text = "Select All"
		Me.cmdSelectAll.UseVisualStyleBackColor = False
		Me.cbPrintPreview.BackColor = System.Drawing.SystemColors.Control
		Me.cbPrintPreview.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbPrintPreview.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.cbPrintPreview.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbPrintPreview.Location = New System.Drawing.Point(552, 76)
		Me.cbPrintPreview.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cbPrintPreview.Name = "cbPrintPreview"
		Me.cbPrintPreview.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbPrintPreview.Size = New System.Drawing.Size(135, 24)
		Me.cbPrintPreview.TabIndex = 18
		Me.cbPrintPreview.Text = "Print Preview"
		Me.cbPrintPreview.UseVisualStyleBackColor = False
		Me.cmdPrint.BackColor = System.Drawing.SystemColors.Control
		Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdPrint.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPrint.Location = New System.Drawing.Point(552, 106)
		Me.cmdPrint.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrint.Size = New System.Drawing.Size(114, 30)
		Me.cmdPrint.TabIndex = 21
		Me.cmdPrint.Text = "Print"
		Me.cmdPrint.UseVisualStyleBackColor = False
		Me.cbInput.BackColor = System.Drawing.SystemColors.Control
		Me.cbInput.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbInput.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.cbInput.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbInput.Location = New System.Drawing.Point(21, 18)
		Me.cbInput.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cbInput.Name = "cbInput"
		Me.cbInput.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbInput.Size = New System.Drawing.Size(121, 24)
		Me.cbInput.TabIndex = 0
		Me.cbInput.Text = "Input"
		Me.cbInput.UseVisualStyleBackColor = False
		Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.AutoScroll = True
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(738, 638)
		Me.Controls.Add(SSTab1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(71, 70)
		Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.Name = "MainForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "BRIDGwall v3.0.0.1"
		Me.SSTab1.ResumeLayout(False)
		Me.FileTab.ResumeLayout(False)
		Me.FileTab.PerformLayout()
		Me.PropertiesTab.ResumeLayout(False)
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		Me.Loads1Tab.ResumeLayout(False)
		Me.gbLoadsAdd.ResumeLayout(False)
		Me.gbLoadsAdd.PerformLayout()
		Me.gbLoads1r.ResumeLayout(False)
		Me.gbLoads1r.PerformLayout()
		Me.gbLoads2.ResumeLayout(False)
		Me.gbLoads2.PerformLayout()
		Me.Loads2Tab.ResumeLayout(False)
		Me.gbLoads1.ResumeLayout(False)
		Me.gbLoads1.PerformLayout()
		Me.Loads3Tab.ResumeLayout(False)
		Me.GroupBox4.ResumeLayout(False)
		Me.GroupBox4.PerformLayout()
		Me.GeometryTab.ResumeLayout(False)
		Me.GeometryTab.PerformLayout()
		Me.DesignTab.ResumeLayout(False)
		Me.GroupBox3.ResumeLayout(False)
		Me.GroupBox3.PerformLayout()
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.PrintTab.ResumeLayout(False)
		Me.GroupBox10.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
