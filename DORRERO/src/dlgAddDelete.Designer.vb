<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class dlgAddDelete
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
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
	Public WithEvents cmdDemo As System.Windows.Forms.Button
	Public WithEvents _optAddDelete_1 As System.Windows.Forms.RadioButton
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents _optAddDelete_0 As System.Windows.Forms.RadioButton
	Public WithEvents optAddDelete As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdDemo = New System.Windows.Forms.Button
        Me._optAddDelete_1 = New System.Windows.Forms.RadioButton
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me._optAddDelete_0 = New System.Windows.Forms.RadioButton
        Me.optAddDelete = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        CType(Me.optAddDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdDemo
        '
        Me.cmdDemo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdDemo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDemo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDemo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDemo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDemo.Location = New System.Drawing.Point(72, 137)
        Me.cmdDemo.Name = "cmdDemo"
        Me.cmdDemo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDemo.Size = New System.Drawing.Size(49, 25)
        Me.cmdDemo.TabIndex = 4
        Me.cmdDemo.TabStop = False
        Me.cmdDemo.Text = "Demo"
        Me.cmdDemo.UseVisualStyleBackColor = False
        Me.cmdDemo.Visible = False
        '
        '_optAddDelete_1
        '
        Me._optAddDelete_1.BackColor = System.Drawing.SystemColors.Control
        Me._optAddDelete_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optAddDelete_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optAddDelete_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAddDelete.SetIndex(Me._optAddDelete_1, CType(1, Short))
        Me._optAddDelete_1.Location = New System.Drawing.Point(8, 104)
        Me._optAddDelete_1.Name = "_optAddDelete_1"
        Me._optAddDelete_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optAddDelete_1.Size = New System.Drawing.Size(169, 17)
        Me._optAddDelete_1.TabIndex = 1
        Me._optAddDelete_1.TabStop = True
        Me._optAddDelete_1.Text = "Delete"
        Me._optAddDelete_1.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(104, 181)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(16, 181)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        '_optAddDelete_0
        '
        Me._optAddDelete_0.BackColor = System.Drawing.SystemColors.Control
        Me._optAddDelete_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optAddDelete_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optAddDelete_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAddDelete.SetIndex(Me._optAddDelete_0, CType(0, Short))
        Me._optAddDelete_0.Location = New System.Drawing.Point(8, 5)
        Me._optAddDelete_0.Name = "_optAddDelete_0"
        Me._optAddDelete_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optAddDelete_0.Size = New System.Drawing.Size(169, 17)
        Me._optAddDelete_0.TabIndex = 3
        Me._optAddDelete_0.Text = "Add"
        Me._optAddDelete_0.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.Control
        Me.PictureBox1.Location = New System.Drawing.Point(12, 21)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(180, 75)
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.SystemColors.Control
        Me.PictureBox2.Location = New System.Drawing.Point(11, 122)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(180, 52)
        Me.PictureBox2.TabIndex = 6
        Me.PictureBox2.TabStop = False
        '
        'dlgAddDelete
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(202, 209)
        Me.ControlBox = False
        Me.Controls.Add(Me._optAddDelete_1)
        Me.Controls.Add(Me._optAddDelete_0)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cmdDemo)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.PictureBox2)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgAddDelete"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add or Delete a Layer"
        CType(Me.optAddDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
#End Region
End Class
