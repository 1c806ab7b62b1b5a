Option Strict Off
Option Explicit On
Partial Class dlgLayerType
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _optLayerType_17 As System.Windows.Forms.RadioButton
	Public WithEvents _optLayerType_16 As System.Windows.Forms.RadioButton
	Public WithEvents _optLayerType_15 As System.Windows.Forms.RadioButton
	Public WithEvents _optLayerType_14 As System.Windows.Forms.RadioButton
	Public WithEvents _optLayerType_13 As System.Windows.Forms.RadioButton
	Public WithEvents _optLayerType_12 As System.Windows.Forms.RadioButton
	Public WithEvents cmdDemo As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents _optLayerType_11 As System.Windows.Forms.RadioButton
	Public WithEvents _optLayerType_10 As System.Windows.Forms.RadioButton
	Public WithEvents _optLayerType_9 As System.Windows.Forms.RadioButton
	Public WithEvents _optLayerType_8 As System.Windows.Forms.RadioButton
	Public WithEvents _optLayerType_7 As System.Windows.Forms.RadioButton
	Public WithEvents _optLayerType_6 As System.Windows.Forms.RadioButton
	Public WithEvents _optLayerType_5 As System.Windows.Forms.RadioButton
	Public WithEvents _optLayerType_4 As System.Windows.Forms.RadioButton
	Public WithEvents _optLayerType_3 As System.Windows.Forms.RadioButton
	Public WithEvents _optLayerType_2 As System.Windows.Forms.RadioButton
	Public WithEvents _optLayerType_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optLayerType_0 As System.Windows.Forms.RadioButton
	Public WithEvents Line2 As System.Windows.Forms.Label
	Public WithEvents Line1 As System.Windows.Forms.Label
	Public WithEvents linVertSep As System.Windows.Forms.Label
	Public WithEvents lblStabRigid As System.Windows.Forms.Label
	Public WithEvents lblStabFlexible As System.Windows.Forms.Label
	Public WithEvents lblAggregate As System.Windows.Forms.Label
	Public WithEvents lblPCC As System.Windows.Forms.Label
	Public WithEvents lblAsphalt As System.Windows.Forms.Label
	Public WithEvents _optLayerType_18 As System.Windows.Forms.RadioButton
	Public WithEvents _optLayerType_19 As System.Windows.Forms.RadioButton
	Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	'UPGRADE_NOTE: optLayerType was upgraded to optLayerType_. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
	Public WithEvents optLayerType As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me._optLayerType_17 = New System.Windows.Forms.RadioButton
		Me._optLayerType_16 = New System.Windows.Forms.RadioButton
		Me._optLayerType_15 = New System.Windows.Forms.RadioButton
		Me._optLayerType_14 = New System.Windows.Forms.RadioButton
		Me._optLayerType_13 = New System.Windows.Forms.RadioButton
		Me._optLayerType_12 = New System.Windows.Forms.RadioButton
		Me.cmdDemo = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me._optLayerType_11 = New System.Windows.Forms.RadioButton
		Me._optLayerType_10 = New System.Windows.Forms.RadioButton
		Me._optLayerType_9 = New System.Windows.Forms.RadioButton
		Me._optLayerType_8 = New System.Windows.Forms.RadioButton
		Me._optLayerType_7 = New System.Windows.Forms.RadioButton
		Me._optLayerType_6 = New System.Windows.Forms.RadioButton
		Me._optLayerType_5 = New System.Windows.Forms.RadioButton
		Me._optLayerType_4 = New System.Windows.Forms.RadioButton
		Me._optLayerType_3 = New System.Windows.Forms.RadioButton
		Me._optLayerType_2 = New System.Windows.Forms.RadioButton
		Me._optLayerType_1 = New System.Windows.Forms.RadioButton
		Me._optLayerType_0 = New System.Windows.Forms.RadioButton
		Me.Line2 = New System.Windows.Forms.Label
		Me.Line1 = New System.Windows.Forms.Label
		Me.linVertSep = New System.Windows.Forms.Label
		Me.lblStabRigid = New System.Windows.Forms.Label
		Me.lblStabFlexible = New System.Windows.Forms.Label
		Me.lblAggregate = New System.Windows.Forms.Label
		Me.lblPCC = New System.Windows.Forms.Label
		Me.lblAsphalt = New System.Windows.Forms.Label
        Me.optLayerType = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me._optLayerType_18 = New System.Windows.Forms.RadioButton()
        Me._optLayerType_19 = New System.Windows.Forms.RadioButton()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        CType(Me.optLayerType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_optLayerType_17
        '
        Me._optLayerType_17.BackColor = System.Drawing.SystemColors.Control
        Me._optLayerType_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLayerType.SetIndex(Me._optLayerType_17, CType(17, Short))
        Me._optLayerType_17.Location = New System.Drawing.Point(168, 163)
        Me._optLayerType_17.Name = "_optLayerType_17"
        Me._optLayerType_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_17.Size = New System.Drawing.Size(177, 17)
        Me._optLayerType_17.TabIndex = 17
        Me._optLayerType_17.UseVisualStyleBackColor = False
        '
        '_optLayerType_16
        '
        Me._optLayerType_16.BackColor = System.Drawing.SystemColors.Control
        Me._optLayerType_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLayerType.SetIndex(Me._optLayerType_16, CType(16, Short))
        Me._optLayerType_16.Location = New System.Drawing.Point(168, 147)
        Me._optLayerType_16.Name = "_optLayerType_16"
        Me._optLayerType_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_16.Size = New System.Drawing.Size(185, 17)
        Me._optLayerType_16.TabIndex = 16
        Me._optLayerType_16.UseVisualStyleBackColor = False
        '
        '_optLayerType_15
        '
        Me._optLayerType_15.BackColor = System.Drawing.SystemColors.Control
        Me._optLayerType_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLayerType.SetIndex(Me._optLayerType_15, CType(15, Short))
        Me._optLayerType_15.Location = New System.Drawing.Point(168, 131)
        Me._optLayerType_15.Name = "_optLayerType_15"
        Me._optLayerType_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_15.Size = New System.Drawing.Size(177, 17)
        Me._optLayerType_15.TabIndex = 15
        Me._optLayerType_15.UseVisualStyleBackColor = False
        '
        '_optLayerType_14
        '
        Me._optLayerType_14.BackColor = System.Drawing.SystemColors.Control
        Me._optLayerType_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLayerType.SetIndex(Me._optLayerType_14, CType(14, Short))
        Me._optLayerType_14.Location = New System.Drawing.Point(16, 187)
        Me._optLayerType_14.Name = "_optLayerType_14"
        Me._optLayerType_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_14.Size = New System.Drawing.Size(121, 17)
        Me._optLayerType_14.TabIndex = 9
        Me._optLayerType_14.UseVisualStyleBackColor = False
        '
        '_optLayerType_13
        '
        Me._optLayerType_13.BackColor = System.Drawing.SystemColors.Control
        Me._optLayerType_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLayerType.SetIndex(Me._optLayerType_13, CType(13, Short))
        Me._optLayerType_13.Location = New System.Drawing.Point(168, 71)
        Me._optLayerType_13.Name = "_optLayerType_13"
        Me._optLayerType_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_13.Size = New System.Drawing.Size(161, 17)
        Me._optLayerType_13.TabIndex = 13
        Me._optLayerType_13.UseVisualStyleBackColor = False
        '
        '_optLayerType_12
        '
        Me._optLayerType_12.BackColor = System.Drawing.SystemColors.Control
        Me._optLayerType_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLayerType.SetIndex(Me._optLayerType_12, CType(12, Short))
        Me._optLayerType_12.Location = New System.Drawing.Point(168, 55)
        Me._optLayerType_12.Name = "_optLayerType_12"
        Me._optLayerType_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_12.Size = New System.Drawing.Size(161, 17)
        Me._optLayerType_12.TabIndex = 12
        Me._optLayerType_12.UseVisualStyleBackColor = False
        '
        'cmdDemo
        '
        Me.cmdDemo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDemo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDemo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDemo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDemo.Location = New System.Drawing.Point(304, 218)
        Me.cmdDemo.Name = "cmdDemo"
        Me.cmdDemo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDemo.Size = New System.Drawing.Size(41, 25)
        Me.cmdDemo.TabIndex = 20
        Me.cmdDemo.TabStop = False
        Me.cmdDemo.Text = "Demo"
        Me.cmdDemo.UseVisualStyleBackColor = False
        Me.cmdDemo.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(216, 218)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(40, 218)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        '_optLayerType_11
        '
        Me._optLayerType_11.BackColor = System.Drawing.SystemColors.Control
        Me._optLayerType_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLayerType.SetIndex(Me._optLayerType_11, CType(11, Short))
        Me._optLayerType_11.Location = New System.Drawing.Point(168, 39)
        Me._optLayerType_11.Name = "_optLayerType_11"
        Me._optLayerType_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_11.Size = New System.Drawing.Size(161, 17)
        Me._optLayerType_11.TabIndex = 11
        Me._optLayerType_11.UseVisualStyleBackColor = False
        '
        '_optLayerType_10
        '
        Me._optLayerType_10.BackColor = System.Drawing.SystemColors.Control
        Me._optLayerType_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLayerType.SetIndex(Me._optLayerType_10, CType(10, Short))
        Me._optLayerType_10.Location = New System.Drawing.Point(16, 139)
        Me._optLayerType_10.Name = "_optLayerType_10"
        Me._optLayerType_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_10.Size = New System.Drawing.Size(121, 17)
        Me._optLayerType_10.TabIndex = 7
        Me._optLayerType_10.UseVisualStyleBackColor = False
        '
        '_optLayerType_9
        '
        Me._optLayerType_9.BackColor = System.Drawing.SystemColors.Control
        Me._optLayerType_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLayerType.SetIndex(Me._optLayerType_9, CType(9, Short))
        Me._optLayerType_9.Location = New System.Drawing.Point(16, 171)
        Me._optLayerType_9.Name = "_optLayerType_9"
        Me._optLayerType_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_9.Size = New System.Drawing.Size(121, 17)
        Me._optLayerType_9.TabIndex = 8
        Me._optLayerType_9.UseVisualStyleBackColor = False
        '
        '_optLayerType_8
        '
        Me._optLayerType_8.BackColor = System.Drawing.SystemColors.Control
        Me._optLayerType_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLayerType.SetIndex(Me._optLayerType_8, CType(8, Short))
        Me._optLayerType_8.Location = New System.Drawing.Point(16, 90)
        Me._optLayerType_8.Name = "_optLayerType_8"
        Me._optLayerType_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_8.Size = New System.Drawing.Size(121, 17)
        Me._optLayerType_8.TabIndex = 5
        Me._optLayerType_8.UseVisualStyleBackColor = False
        '
        '_optLayerType_7
        '
        Me._optLayerType_7.BackColor = System.Drawing.SystemColors.Control
        Me._optLayerType_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLayerType.SetIndex(Me._optLayerType_7, CType(7, Short))
        Me._optLayerType_7.Location = New System.Drawing.Point(168, 115)
        Me._optLayerType_7.Name = "_optLayerType_7"
        Me._optLayerType_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_7.Size = New System.Drawing.Size(177, 17)
        Me._optLayerType_7.TabIndex = 14
        Me._optLayerType_7.UseVisualStyleBackColor = False
        '
        '_optLayerType_6
        '
        Me._optLayerType_6.BackColor = System.Drawing.SystemColors.Control
        Me._optLayerType_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLayerType.SetIndex(Me._optLayerType_6, CType(6, Short))
        Me._optLayerType_6.Location = New System.Drawing.Point(16, 74)
        Me._optLayerType_6.Name = "_optLayerType_6"
        Me._optLayerType_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_6.Size = New System.Drawing.Size(121, 17)
        Me._optLayerType_6.TabIndex = 4
        Me._optLayerType_6.UseVisualStyleBackColor = False
        '
        '_optLayerType_5
        '
        Me._optLayerType_5.BackColor = System.Drawing.SystemColors.Control
        Me._optLayerType_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLayerType.SetIndex(Me._optLayerType_5, CType(5, Short))
        Me._optLayerType_5.Location = New System.Drawing.Point(168, 23)
        Me._optLayerType_5.Name = "_optLayerType_5"
        Me._optLayerType_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_5.Size = New System.Drawing.Size(161, 17)
        Me._optLayerType_5.TabIndex = 10
        Me._optLayerType_5.UseVisualStyleBackColor = False
        '
        '_optLayerType_4
        '
        Me._optLayerType_4.BackColor = System.Drawing.SystemColors.Control
        Me._optLayerType_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLayerType.SetIndex(Me._optLayerType_4, CType(4, Short))
        Me._optLayerType_4.Location = New System.Drawing.Point(16, 24)
        Me._optLayerType_4.Name = "_optLayerType_4"
        Me._optLayerType_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_4.Size = New System.Drawing.Size(97, 17)
        Me._optLayerType_4.TabIndex = 3
        Me._optLayerType_4.UseVisualStyleBackColor = False
        '
        '_optLayerType_3
        '
        Me._optLayerType_3.BackColor = System.Drawing.SystemColors.Window
        Me._optLayerType_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_3.Enabled = False
        Me._optLayerType_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optLayerType.SetIndex(Me._optLayerType_3, CType(3, Short))
        Me._optLayerType_3.Location = New System.Drawing.Point(288, 224)
        Me._optLayerType_3.Name = "_optLayerType_3"
        Me._optLayerType_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_3.Size = New System.Drawing.Size(49, 13)
        Me._optLayerType_3.TabIndex = 19
        Me._optLayerType_3.UseVisualStyleBackColor = False
        Me._optLayerType_3.Visible = False
        '
        '_optLayerType_2
        '
        Me._optLayerType_2.BackColor = System.Drawing.SystemColors.Window
        Me._optLayerType_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_2.Enabled = False
        Me._optLayerType_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optLayerType.SetIndex(Me._optLayerType_2, CType(2, Short))
        Me._optLayerType_2.Location = New System.Drawing.Point(8, 224)
        Me._optLayerType_2.Name = "_optLayerType_2"
        Me._optLayerType_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_2.Size = New System.Drawing.Size(57, 13)
        Me._optLayerType_2.TabIndex = 18
        Me._optLayerType_2.UseVisualStyleBackColor = False
        Me._optLayerType_2.Visible = False
        '
        '_optLayerType_1
        '
        Me._optLayerType_1.BackColor = System.Drawing.SystemColors.Control
        Me._optLayerType_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLayerType.SetIndex(Me._optLayerType_1, CType(1, Short))
        Me._optLayerType_1.Location = New System.Drawing.Point(16, 123)
        Me._optLayerType_1.Name = "_optLayerType_1"
        Me._optLayerType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_1.Size = New System.Drawing.Size(121, 17)
        Me._optLayerType_1.TabIndex = 6
        Me._optLayerType_1.UseVisualStyleBackColor = False
        '
        '_optLayerType_0
        '
        Me._optLayerType_0.BackColor = System.Drawing.SystemColors.Control
        Me._optLayerType_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLayerType.SetIndex(Me._optLayerType_0, CType(0, Short))
        Me._optLayerType_0.Location = New System.Drawing.Point(16, 8)
        Me._optLayerType_0.Name = "_optLayerType_0"
        Me._optLayerType_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_0.Size = New System.Drawing.Size(97, 17)
        Me._optLayerType_0.TabIndex = 2
        Me._optLayerType_0.UseVisualStyleBackColor = False
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line2.Location = New System.Drawing.Point(160, 209)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(184, 1)
        Me.Line2.TabIndex = 21
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line1.Location = New System.Drawing.Point(8, 209)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(136, 1)
        Me.Line1.TabIndex = 22
        '
        'linVertSep
        '
        Me.linVertSep.BackColor = System.Drawing.SystemColors.WindowText
        Me.linVertSep.Location = New System.Drawing.Point(152, 8)
        Me.linVertSep.Name = "linVertSep"
        Me.linVertSep.Size = New System.Drawing.Size(1, 176)
        Me.linVertSep.TabIndex = 23
        '
        'lblStabRigid
        '
        Me.lblStabRigid.BackColor = System.Drawing.SystemColors.Control
        Me.lblStabRigid.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStabRigid.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStabRigid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStabRigid.Location = New System.Drawing.Point(160, 100)
        Me.lblStabRigid.Name = "lblStabRigid"
        Me.lblStabRigid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStabRigid.Size = New System.Drawing.Size(97, 17)
        Me.lblStabRigid.TabIndex = 25
        Me.lblStabRigid.Text = "Stabilized (rigid)"
        '
        'lblStabFlexible
        '
        Me.lblStabFlexible.BackColor = System.Drawing.SystemColors.Control
        Me.lblStabFlexible.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStabFlexible.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStabFlexible.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStabFlexible.Location = New System.Drawing.Point(8, 157)
        Me.lblStabFlexible.Name = "lblStabFlexible"
        Me.lblStabFlexible.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStabFlexible.Size = New System.Drawing.Size(129, 17)
        Me.lblStabFlexible.TabIndex = 24
        Me.lblStabFlexible.Text = "Stabilized (flexible)"
        '
        'lblAggregate
        '
        Me.lblAggregate.BackColor = System.Drawing.SystemColors.Control
        Me.lblAggregate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAggregate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAggregate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAggregate.Location = New System.Drawing.Point(8, 43)
        Me.lblAggregate.Name = "lblAggregate"
        Me.lblAggregate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAggregate.Size = New System.Drawing.Size(113, 17)
        Me.lblAggregate.TabIndex = 23
        Me.lblAggregate.Text = "Aggregate"
        '
        'lblPCC
        '
        Me.lblPCC.BackColor = System.Drawing.SystemColors.Control
        Me.lblPCC.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPCC.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPCC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPCC.Location = New System.Drawing.Point(160, 8)
        Me.lblPCC.Name = "lblPCC"
        Me.lblPCC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPCC.Size = New System.Drawing.Size(129, 17)
        Me.lblPCC.TabIndex = 22
        Me.lblPCC.Text = "PCC: All P-501"
        '
        'lblAsphalt
        '
        Me.lblAsphalt.BackColor = System.Drawing.SystemColors.Control
        Me.lblAsphalt.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAsphalt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAsphalt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAsphalt.Location = New System.Drawing.Point(8, 109)
        Me.lblAsphalt.Name = "lblAsphalt"
        Me.lblAsphalt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAsphalt.Size = New System.Drawing.Size(136, 13)
        Me.lblAsphalt.TabIndex = 21
        Me.lblAsphalt.Text = "HMA: All P-401/ P-403"
        '
        '_optLayerType_18
        '
        Me._optLayerType_18.BackColor = System.Drawing.SystemColors.Control
        Me._optLayerType_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLayerType.SetIndex(Me._optLayerType_18, CType(18, Short))
        Me._optLayerType_18.Location = New System.Drawing.Point(16, 58)
        Me._optLayerType_18.Name = "_optLayerType_18"
        Me._optLayerType_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_18.Size = New System.Drawing.Size(121, 17)
        Me._optLayerType_18.TabIndex = 26
        Me._optLayerType_18.UseVisualStyleBackColor = False
        '
        '_optLayerType_19
        '
        Me._optLayerType_19.BackColor = System.Drawing.SystemColors.Control
        Me._optLayerType_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLayerType_19.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optLayerType_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLayerType.SetIndex(Me._optLayerType_19, CType(19, Short))
        Me._optLayerType_19.Location = New System.Drawing.Point(168, 187)
        Me._optLayerType_19.Name = "_optLayerType_19"
        Me._optLayerType_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLayerType_19.Size = New System.Drawing.Size(177, 17)
        Me._optLayerType_19.TabIndex = 27
        Me._optLayerType_19.UseVisualStyleBackColor = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(69, 59)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(64, 14)
        Me.LinkLabel1.TabIndex = 29
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "(see Note)"
        '
        'dlgLayerType
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(357, 251)
        Me.ControlBox = False
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me._optLayerType_19)
        Me.Controls.Add(Me._optLayerType_18)
        Me.Controls.Add(Me._optLayerType_17)
        Me.Controls.Add(Me._optLayerType_16)
        Me.Controls.Add(Me._optLayerType_15)
        Me.Controls.Add(Me._optLayerType_14)
        Me.Controls.Add(Me._optLayerType_13)
        Me.Controls.Add(Me._optLayerType_12)
        Me.Controls.Add(Me.cmdDemo)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me._optLayerType_11)
        Me.Controls.Add(Me._optLayerType_10)
        Me.Controls.Add(Me._optLayerType_9)
        Me.Controls.Add(Me._optLayerType_8)
        Me.Controls.Add(Me._optLayerType_7)
        Me.Controls.Add(Me._optLayerType_6)
        Me.Controls.Add(Me._optLayerType_5)
        Me.Controls.Add(Me._optLayerType_4)
        Me.Controls.Add(Me._optLayerType_3)
        Me.Controls.Add(Me._optLayerType_2)
        Me.Controls.Add(Me._optLayerType_1)
        Me.Controls.Add(Me._optLayerType_0)
        Me.Controls.Add(Me.Line2)
        Me.Controls.Add(Me.Line1)
        Me.Controls.Add(Me.linVertSep)
        Me.Controls.Add(Me.lblStabRigid)
        Me.Controls.Add(Me.lblStabFlexible)
        Me.Controls.Add(Me.lblAggregate)
        Me.Controls.Add(Me.lblPCC)
        Me.Controls.Add(Me.lblAsphalt)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgLayerType"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Layer Type Selection"
        CType(Me.optLayerType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
