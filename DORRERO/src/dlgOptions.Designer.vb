<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgOptions))
        Me.btnOK = New System.Windows.Forms.Button
        Me.lbl01 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.GB1Units = New System.Windows.Forms.GroupBox
        Me.rbMetric = New System.Windows.Forms.RadioButton
        Me.rbEnglish = New System.Windows.Forms.RadioButton
        Me.Label14 = New System.Windows.Forms.Label
        Me.chbBatchMode = New System.Windows.Forms.CheckBox
        Me.panelOptions = New System.Windows.Forms.Panel
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.chbPartBondEnabled = New System.Windows.Forms.CheckBox
        Me.TextBox71 = New System.Windows.Forms.TextBox
        Me.chbNoOutFile = New System.Windows.Forms.CheckBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.chbP209Design = New System.Windows.Forms.CheckBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.labelNSection = New System.Windows.Forms.Label
        Me.lblNSectionParameter = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.labelCrackRatePropagation = New System.Windows.Forms.Label
        Me.txtCrackGrowth = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chbNoACCDF = New System.Windows.Forms.CheckBox
        Me.chbAlternateSubgrade = New System.Windows.Forms.CheckBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.labelLifeError = New System.Windows.Forms.Label
        Me.lblLifeError = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.labelCDFExitError = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.btnRestoreDefault = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GB1Units.SuspendLayout()
        Me.panelOptions.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.Location = New System.Drawing.Point(303, 309)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(74, 24)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lbl01
        '
        Me.lbl01.AutoSize = True
        Me.lbl01.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl01.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl01.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl01.Location = New System.Drawing.Point(144, 18)
        Me.lbl01.Name = "lbl01"
        Me.lbl01.Size = New System.Drawing.Size(237, 22)
        Me.lbl01.TabIndex = 13
        Me.lbl01.Text = "Pavement Structure Options"
        Me.lbl01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(175, 222)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(142, 22)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "General Options"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GB1Units
        '
        Me.GB1Units.BackColor = System.Drawing.Color.White
        Me.GB1Units.Controls.Add(Me.rbMetric)
        Me.GB1Units.Controls.Add(Me.rbEnglish)
        Me.GB1Units.Location = New System.Drawing.Point(11, 244)
        Me.GB1Units.Name = "GB1Units"
        Me.GB1Units.Size = New System.Drawing.Size(140, 37)
        Me.GB1Units.TabIndex = 16
        Me.GB1Units.TabStop = False
        Me.GB1Units.Text = "Units"
        '
        'rbMetric
        '
        Me.rbMetric.AutoSize = True
        Me.rbMetric.Location = New System.Drawing.Point(75, 15)
        Me.rbMetric.Name = "rbMetric"
        Me.rbMetric.Size = New System.Drawing.Size(54, 17)
        Me.rbMetric.TabIndex = 17
        Me.rbMetric.Text = "Metric"
        Me.rbMetric.UseVisualStyleBackColor = True
        '
        'rbEnglish
        '
        Me.rbEnglish.AutoSize = True
        Me.rbEnglish.Checked = True
        Me.rbEnglish.Location = New System.Drawing.Point(7, 15)
        Me.rbEnglish.Name = "rbEnglish"
        Me.rbEnglish.Size = New System.Drawing.Size(59, 17)
        Me.rbEnglish.TabIndex = 16
        Me.rbEnglish.TabStop = True
        Me.rbEnglish.Text = "English"
        Me.rbEnglish.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(186, 297)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(149, 22)
        Me.Label14.TabIndex = 25
        Me.Label14.Text = "Overload Options"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label14.Visible = False
        '
        'chbBatchMode
        '
        Me.chbBatchMode.AutoSize = True
        Me.chbBatchMode.BackColor = System.Drawing.Color.White
        Me.chbBatchMode.Location = New System.Drawing.Point(207, 255)
        Me.chbBatchMode.Name = "chbBatchMode"
        Me.chbBatchMode.Size = New System.Drawing.Size(84, 17)
        Me.chbBatchMode.TabIndex = 27
        Me.chbBatchMode.Text = "Batch Mode"
        Me.chbBatchMode.UseVisualStyleBackColor = False
        '
        'panelOptions
        '
        Me.panelOptions.BackColor = System.Drawing.Color.White
        Me.panelOptions.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelOptions.Controls.Add(Me.GroupBox7)
        Me.panelOptions.Controls.Add(Me.chbNoOutFile)
        Me.panelOptions.Controls.Add(Me.GroupBox6)
        Me.panelOptions.Controls.Add(Me.GroupBox5)
        Me.panelOptions.Controls.Add(Me.GroupBox4)
        Me.panelOptions.Controls.Add(Me.GroupBox3)
        Me.panelOptions.Controls.Add(Me.GroupBox2)
        Me.panelOptions.Controls.Add(Me.GroupBox1)
        Me.panelOptions.Controls.Add(Me.chbBatchMode)
        Me.panelOptions.Controls.Add(Me.GB1Units)
        Me.panelOptions.Controls.Add(Me.Label9)
        Me.panelOptions.Location = New System.Drawing.Point(12, 9)
        Me.panelOptions.Name = "panelOptions"
        Me.panelOptions.Size = New System.Drawing.Size(487, 294)
        Me.panelOptions.TabIndex = 30
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.White
        Me.GroupBox7.Controls.Add(Me.chbPartBondEnabled)
        Me.GroupBox7.Controls.Add(Me.TextBox71)
        Me.GroupBox7.Location = New System.Drawing.Point(334, 131)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(140, 80)
        Me.GroupBox7.TabIndex = 53
        Me.GroupBox7.TabStop = False
        '
        'chbPartBondEnabled
        '
        Me.chbPartBondEnabled.AutoSize = True
        Me.chbPartBondEnabled.BackColor = System.Drawing.Color.White
        Me.chbPartBondEnabled.Location = New System.Drawing.Point(35, 50)
        Me.chbPartBondEnabled.Name = "chbPartBondEnabled"
        Me.chbPartBondEnabled.Size = New System.Drawing.Size(65, 17)
        Me.chbPartBondEnabled.TabIndex = 53
        Me.chbPartBondEnabled.Text = "Enabled"
        Me.chbPartBondEnabled.UseVisualStyleBackColor = False
        '
        'TextBox71
        '
        Me.TextBox71.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox71.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox71.Location = New System.Drawing.Point(2, 11)
        Me.TextBox71.Multiline = True
        Me.TextBox71.Name = "TextBox71"
        Me.TextBox71.Size = New System.Drawing.Size(129, 34)
        Me.TextBox71.TabIndex = 47
        Me.TextBox71.Text = "•Partially  Bonded " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  Ovelay on Rigid"
        '
        'chbNoOutFile
        '
        Me.chbNoOutFile.AutoSize = True
        Me.chbNoOutFile.BackColor = System.Drawing.Color.White
        Me.chbNoOutFile.Checked = True
        Me.chbNoOutFile.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbNoOutFile.Location = New System.Drawing.Point(369, 255)
        Me.chbNoOutFile.Name = "chbNoOutFile"
        Me.chbNoOutFile.Size = New System.Drawing.Size(79, 17)
        Me.chbNoOutFile.TabIndex = 51
        Me.chbNoOutFile.Text = "No Out File"
        Me.chbNoOutFile.UseVisualStyleBackColor = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chbP209Design)
        Me.GroupBox6.Controls.Add(Me.TextBox7)
        Me.GroupBox6.Location = New System.Drawing.Point(11, 147)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(140, 64)
        Me.GroupBox6.TabIndex = 50
        Me.GroupBox6.TabStop = False
        '
        'chbP209Design
        '
        Me.chbP209Design.AutoSize = True
        Me.chbP209Design.BackColor = System.Drawing.Color.Transparent
        Me.chbP209Design.Checked = True
        Me.chbP209Design.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbP209Design.Location = New System.Drawing.Point(12, 27)
        Me.chbP209Design.Name = "chbP209Design"
        Me.chbP209Design.Size = New System.Drawing.Size(112, 30)
        Me.chbP209Design.TabIndex = 44
        Me.chbP209Design.Text = "Enable Automatic " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Base Design"
        Me.chbP209Design.UseVisualStyleBackColor = False
        '
        'TextBox7
        '
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox7.Location = New System.Drawing.Point(11, 10)
        Me.TextBox7.Multiline = True
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(100, 20)
        Me.TextBox7.TabIndex = 43
        Me.TextBox7.Text = "•New Flexible"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.White
        Me.GroupBox5.Controls.Add(Me.labelNSection)
        Me.GroupBox5.Controls.Add(Me.lblNSectionParameter)
        Me.GroupBox5.Controls.Add(Me.TextBox4)
        Me.GroupBox5.Location = New System.Drawing.Point(158, 131)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(168, 80)
        Me.GroupBox5.TabIndex = 49
        Me.GroupBox5.TabStop = False
        '
        'labelNSection
        '
        Me.labelNSection.BackColor = System.Drawing.Color.OldLace
        Me.labelNSection.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelNSection.Location = New System.Drawing.Point(14, 47)
        Me.labelNSection.Name = "labelNSection"
        Me.labelNSection.Size = New System.Drawing.Size(35, 20)
        Me.labelNSection.TabIndex = 52
        Me.labelNSection.Text = "16"
        Me.labelNSection.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNSectionParameter
        '
        Me.lblNSectionParameter.AutoSize = True
        Me.lblNSectionParameter.BackColor = System.Drawing.Color.White
        Me.lblNSectionParameter.Location = New System.Drawing.Point(51, 51)
        Me.lblNSectionParameter.Name = "lblNSectionParameter"
        Me.lblNSectionParameter.Size = New System.Drawing.Size(102, 13)
        Me.lblNSectionParameter.TabIndex = 46
        Me.lblNSectionParameter.Text = "NSection Parameter"
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(7, 10)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(156, 42)
        Me.TextBox4.TabIndex = 47
        Me.TextBox4.Text = "•Unbonded on Rigid" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "•Part Bonded on Rigid"
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.White
        Me.GroupBox4.Controls.Add(Me.labelCrackRatePropagation)
        Me.GroupBox4.Controls.Add(Me.txtCrackGrowth)
        Me.GroupBox4.Controls.Add(Me.TextBox6)
        Me.GroupBox4.Location = New System.Drawing.Point(397, 210)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(135, 80)
        Me.GroupBox4.TabIndex = 48
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Visible = False
        '
        'labelCrackRatePropagation
        '
        Me.labelCrackRatePropagation.BackColor = System.Drawing.Color.OldLace
        Me.labelCrackRatePropagation.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelCrackRatePropagation.Location = New System.Drawing.Point(31, 33)
        Me.labelCrackRatePropagation.Name = "labelCrackRatePropagation"
        Me.labelCrackRatePropagation.Size = New System.Drawing.Size(35, 20)
        Me.labelCrackRatePropagation.TabIndex = 52
        Me.labelCrackRatePropagation.Text = "1"
        Me.labelCrackRatePropagation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.labelCrackRatePropagation.Visible = False
        '
        'txtCrackGrowth
        '
        Me.txtCrackGrowth.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCrackGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCrackGrowth.Location = New System.Drawing.Point(72, 27)
        Me.txtCrackGrowth.Multiline = True
        Me.txtCrackGrowth.Name = "txtCrackGrowth"
        Me.txtCrackGrowth.Size = New System.Drawing.Size(80, 40)
        Me.txtCrackGrowth.TabIndex = 51
        Me.txtCrackGrowth.Text = "Crack Rate " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Propagation" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(inch/year)"
        Me.txtCrackGrowth.Visible = False
        '
        'TextBox6
        '
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox6.Location = New System.Drawing.Point(41, 9)
        Me.TextBox6.Multiline = True
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(112, 30)
        Me.TextBox6.TabIndex = 53
        Me.TextBox6.Text = "•AC on Rigid"
        Me.TextBox6.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.chbNoACCDF)
        Me.GroupBox3.Controls.Add(Me.chbAlternateSubgrade)
        Me.GroupBox3.Controls.Add(Me.TextBox5)
        Me.GroupBox3.Location = New System.Drawing.Point(334, 35)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(140, 91)
        Me.GroupBox3.TabIndex = 47
        Me.GroupBox3.TabStop = False
        '
        'chbNoACCDF
        '
        Me.chbNoACCDF.AutoSize = True
        Me.chbNoACCDF.BackColor = System.Drawing.Color.White
        Me.chbNoACCDF.Checked = True
        Me.chbNoACCDF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbNoACCDF.Location = New System.Drawing.Point(7, 46)
        Me.chbNoACCDF.Name = "chbNoACCDF"
        Me.chbNoACCDF.Size = New System.Drawing.Size(91, 17)
        Me.chbNoACCDF.TabIndex = 47
        Me.chbNoACCDF.Text = "No HMA CDF"
        Me.ToolTip1.SetToolTip(Me.chbNoACCDF, "Calculated HMA CDF")
        Me.chbNoACCDF.UseVisualStyleBackColor = False
        '
        'chbAlternateSubgrade
        '
        Me.chbAlternateSubgrade.AutoSize = True
        Me.chbAlternateSubgrade.BackColor = System.Drawing.Color.White
        Me.chbAlternateSubgrade.Location = New System.Drawing.Point(7, 65)
        Me.chbAlternateSubgrade.Name = "chbAlternateSubgrade"
        Me.chbAlternateSubgrade.Size = New System.Drawing.Size(117, 17)
        Me.chbAlternateSubgrade.TabIndex = 46
        Me.chbAlternateSubgrade.Text = "Alternate Subgrade"
        Me.chbAlternateSubgrade.UseVisualStyleBackColor = False
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox5.Location = New System.Drawing.Point(7, 10)
        Me.TextBox5.Multiline = True
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(125, 42)
        Me.TextBox5.TabIndex = 48
        Me.TextBox5.Text = "•New Flexible" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "•HMA on Flexible"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.labelLifeError)
        Me.GroupBox2.Controls.Add(Me.lblLifeError)
        Me.GroupBox2.Controls.Add(Me.TextBox3)
        Me.GroupBox2.Location = New System.Drawing.Point(158, 35)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(168, 91)
        Me.GroupBox2.TabIndex = 39
        Me.GroupBox2.TabStop = False
        '
        'labelLifeError
        '
        Me.labelLifeError.BackColor = System.Drawing.Color.OldLace
        Me.labelLifeError.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelLifeError.Location = New System.Drawing.Point(14, 62)
        Me.labelLifeError.Name = "labelLifeError"
        Me.labelLifeError.Size = New System.Drawing.Size(35, 20)
        Me.labelLifeError.TabIndex = 51
        Me.labelLifeError.Text = "0.40"
        Me.labelLifeError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLifeError
        '
        Me.lblLifeError.AutoSize = True
        Me.lblLifeError.BackColor = System.Drawing.Color.White
        Me.lblLifeError.Location = New System.Drawing.Point(56, 66)
        Me.lblLifeError.Name = "lblLifeError"
        Me.lblLifeError.Size = New System.Drawing.Size(109, 13)
        Me.lblLifeError.TabIndex = 45
        Me.lblLifeError.Text = "Life Tolerance [years]"
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(6, 10)
        Me.TextBox3.Multiline = True
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(157, 56)
        Me.TextBox3.TabIndex = 46
        Me.TextBox3.Text = "•HMA on Rigid" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "•Unbonded on Rigid" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "•Part Bonded on Rigid"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.labelCDFExitError)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 35)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(140, 106)
        Me.GroupBox1.TabIndex = 36
        Me.GroupBox1.TabStop = False
        '
        'labelCDFExitError
        '
        Me.labelCDFExitError.BackColor = System.Drawing.Color.OldLace
        Me.labelCDFExitError.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelCDFExitError.Location = New System.Drawing.Point(10, 77)
        Me.labelCDFExitError.Name = "labelCDFExitError"
        Me.labelCDFExitError.Size = New System.Drawing.Size(39, 20)
        Me.labelCDFExitError.TabIndex = 52
        Me.labelCDFExitError.Text = "0.005"
        Me.labelCDFExitError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(50, 81)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 13)
        Me.Label6.TabIndex = 44
        Me.Label6.Text = "CDF Tolerance"
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(6, 10)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(127, 69)
        Me.TextBox1.TabIndex = 42
        Me.TextBox1.Text = "•New Flexible" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "•HMA on Flexible" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "•New Rigid" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "•PCC on Flexible"
        '
        'btnRestoreDefault
        '
        Me.btnRestoreDefault.Location = New System.Drawing.Point(383, 309)
        Me.btnRestoreDefault.Name = "btnRestoreDefault"
        Me.btnRestoreDefault.Size = New System.Drawing.Size(105, 24)
        Me.btnRestoreDefault.TabIndex = 31
        Me.btnRestoreDefault.Text = "&Restore Default"
        Me.btnRestoreDefault.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 250
        Me.ToolTip1.ReshowDelay = 100
        '
        'dlgOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(511, 339)
        Me.Controls.Add(Me.btnRestoreDefault)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.lbl01)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.panelOptions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.GB1Units.ResumeLayout(False)
        Me.GB1Units.PerformLayout()
        Me.panelOptions.ResumeLayout(False)
        Me.panelOptions.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lbl01 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GB1Units As System.Windows.Forms.GroupBox
    Friend WithEvents rbMetric As System.Windows.Forms.RadioButton
    Friend WithEvents rbEnglish As System.Windows.Forms.RadioButton
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents chbBatchMode As System.Windows.Forms.CheckBox
    Friend WithEvents panelOptions As System.Windows.Forms.Panel
    Friend WithEvents btnRestoreDefault As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents chbNoACCDF As System.Windows.Forms.CheckBox
    Friend WithEvents chbAlternateSubgrade As System.Windows.Forms.CheckBox
    Friend WithEvents lblLifeError As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents lblNSectionParameter As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCrackGrowth As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents chbP209Design As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents labelLifeError As System.Windows.Forms.Label
    Friend WithEvents labelCDFExitError As System.Windows.Forms.Label
    Friend WithEvents labelNSection As System.Windows.Forms.Label
    Friend WithEvents labelCrackRatePropagation As System.Windows.Forms.Label
    Friend WithEvents chbNoOutFile As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents chbPartBondEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox71 As System.Windows.Forms.TextBox
End Class
