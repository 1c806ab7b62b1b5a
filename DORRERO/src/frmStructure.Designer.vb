Option Strict Off
Option Explicit On
Partial Friend Class frmStructure
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStructure))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.lblStatus = New System.Windows.Forms.Label
		Me._chkOptions_3 = New System.Windows.Forms.CheckBox
		Me._chkOptions_2 = New System.Windows.Forms.CheckBox
		Me._chkOptions_0 = New System.Windows.Forms.CheckBox
		Me._chkOptions_1 = New System.Windows.Forms.CheckBox
		Me.tmrElapsed = New System.Windows.Forms.Timer(components)
		Me.cmdSelectLayerCancel = New System.Windows.Forms.Button
		Me.txtSelectLayer = New System.Windows.Forms.TextBox
		Me.cmdDemo = New System.Windows.Forms.Button
		Me.lstStrFiles = New System.Windows.Forms.ListBox
		Me.lblStrFile = New System.Windows.Forms.Label
		Me.chkOptions = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(components)
		Me._chkOptions_4 = New System.Windows.Forms.CheckBox
		Me._chkOptions_5 = New System.Windows.Forms.CheckBox
		Me._chkOptions_6 = New System.Windows.Forms.CheckBox
		Me.picStructure = New System.Windows.Forms.PictureBox
		Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
		Me.cmdLife = New OblaRo.GARMETIXBtn
		Me.cmdAircraft = New OblaRo.GARMETIXBtn
		Me.cmdBack = New OblaRo.GARMETIXBtn
		Me.cmdHelp = New OblaRo.GARMETIXBtn
		Me.cmdModifyStr = New OblaRo.GARMETIXBtn
		Me.cmdAddDelete = New OblaRo.GARMETIXBtn
		Me.cmdSaveStr = New OblaRo.GARMETIXBtn
		Me.btnOptions = New System.Windows.Forms.Button
		CType(Me.chkOptions, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picStructure, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'lblStatus
		'
		Me.lblStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblStatus.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblStatus.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblStatus.Location = New System.Drawing.Point(19, 309)
		Me.lblStatus.Name = "lblStatus"
		Me.lblStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblStatus.Size = New System.Drawing.Size(105, 33)
		Me.lblStatus.TabIndex = 6
		Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.ToolTip1.SetToolTip(Me.lblStatus, "Total Time; LEA Time")
		'
		'_chkOptions_3
		'
		Me._chkOptions_3.BackColor = System.Drawing.SystemColors.Control
		Me._chkOptions_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkOptions_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkOptions_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkOptions.SetIndex(Me._chkOptions_3, CType(3, Short))
		Me._chkOptions_3.Location = New System.Drawing.Point(400, 368)
		Me._chkOptions_3.Name = "_chkOptions_3"
		Me._chkOptions_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkOptions_3.Size = New System.Drawing.Size(93, 16)
		Me._chkOptions_3.TabIndex = 17
		Me._chkOptions_3.Text = "No HMA CDF"
		Me._chkOptions_3.UseVisualStyleBackColor = False
		'
		'_chkOptions_2
		'
		Me._chkOptions_2.BackColor = System.Drawing.SystemColors.Control
		Me._chkOptions_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkOptions_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkOptions_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkOptions.SetIndex(Me._chkOptions_2, CType(2, Short))
		Me._chkOptions_2.Location = New System.Drawing.Point(399, 2)
		Me._chkOptions_2.Name = "_chkOptions_2"
		Me._chkOptions_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkOptions_2.Size = New System.Drawing.Size(89, 16)
		Me._chkOptions_2.TabIndex = 9
		Me._chkOptions_2.Text = "32-bit Julea"
		Me._chkOptions_2.UseVisualStyleBackColor = False
		'
		'_chkOptions_0
		'
		Me._chkOptions_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkOptions_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkOptions_0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkOptions_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkOptions.SetIndex(Me._chkOptions_0, CType(0, Short))
		Me._chkOptions_0.Location = New System.Drawing.Point(280, 368)
		Me._chkOptions_0.Name = "_chkOptions_0"
		Me._chkOptions_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkOptions_0.Size = New System.Drawing.Size(97, 17)
		Me._chkOptions_0.TabIndex = 7
		Me._chkOptions_0.Text = "Alternate SG"
		Me._chkOptions_0.UseVisualStyleBackColor = False
		'
		'_chkOptions_1
		'
		Me._chkOptions_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkOptions_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkOptions_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkOptions_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkOptions.SetIndex(Me._chkOptions_1, CType(1, Short))
		Me._chkOptions_1.Location = New System.Drawing.Point(168, 368)
		Me._chkOptions_1.Name = "_chkOptions_1"
		Me._chkOptions_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkOptions_1.Size = New System.Drawing.Size(97, 17)
		Me._chkOptions_1.TabIndex = 8
		Me._chkOptions_1.Text = "Batch Mode"
		Me._chkOptions_1.UseVisualStyleBackColor = False
		'
		'tmrElapsed
		'
		Me.tmrElapsed.Enabled = True
		Me.tmrElapsed.Interval = 500
		'
		'cmdSelectLayerCancel
		'
		Me.cmdSelectLayerCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelectLayerCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelectLayerCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelectLayerCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelectLayerCancel.Location = New System.Drawing.Point(48, 136)
		Me.cmdSelectLayerCancel.Name = "cmdSelectLayerCancel"
		Me.cmdSelectLayerCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelectLayerCancel.Size = New System.Drawing.Size(73, 25)
		Me.cmdSelectLayerCancel.TabIndex = 1
		Me.cmdSelectLayerCancel.Text = "&Cancel"
		Me.cmdSelectLayerCancel.UseVisualStyleBackColor = False
		Me.cmdSelectLayerCancel.Visible = False
		'
		'txtSelectLayer
		'
		Me.txtSelectLayer.AcceptsReturn = True
		Me.txtSelectLayer.BackColor = System.Drawing.SystemColors.Window
		Me.txtSelectLayer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtSelectLayer.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSelectLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSelectLayer.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSelectLayer.Location = New System.Drawing.Point(6, 48)
		Me.txtSelectLayer.MaxLength = 0
		Me.txtSelectLayer.Multiline = True
		Me.txtSelectLayer.Name = "txtSelectLayer"
		Me.txtSelectLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSelectLayer.Size = New System.Drawing.Size(153, 121)
		Me.txtSelectLayer.TabIndex = 5
		Me.txtSelectLayer.TabStop = False
		Me.txtSelectLayer.Text = "SelectLayer"
		Me.txtSelectLayer.Visible = False
		'
		'cmdDemo
		'
		Me.cmdDemo.BackColor = System.Drawing.SystemColors.Control
		Me.cmdDemo.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDemo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdDemo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDemo.Location = New System.Drawing.Point(584, 424)
		Me.cmdDemo.Name = "cmdDemo"
		Me.cmdDemo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDemo.Size = New System.Drawing.Size(41, 33)
		Me.cmdDemo.TabIndex = 4
		Me.cmdDemo.TabStop = False
		Me.cmdDemo.Text = "Demo"
		Me.cmdDemo.UseVisualStyleBackColor = False
		Me.cmdDemo.Visible = False
		'
		'lstStrFiles
		'
		Me.lstStrFiles.BackColor = System.Drawing.Color.White
		Me.lstStrFiles.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstStrFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lstStrFiles.ForeColor = System.Drawing.Color.Black
		Me.lstStrFiles.Location = New System.Drawing.Point(11, 24)
		Me.lstStrFiles.Name = "lstStrFiles"
		Me.lstStrFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstStrFiles.Size = New System.Drawing.Size(121, 277)
		Me.lstStrFiles.TabIndex = 0
		'
		'lblStrFile
		'
		Me.lblStrFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblStrFile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblStrFile.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblStrFile.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblStrFile.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblStrFile.Location = New System.Drawing.Point(11, 8)
		Me.lblStrFile.Name = "lblStrFile"
		Me.lblStrFile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblStrFile.Size = New System.Drawing.Size(121, 17)
		Me.lblStrFile.TabIndex = 3
		Me.lblStrFile.Text = "Section Names"
		Me.lblStrFile.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_chkOptions_4
		'
		Me._chkOptions_4.BackColor = System.Drawing.SystemColors.Control
		Me._chkOptions_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkOptions_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkOptions_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkOptions.SetIndex(Me._chkOptions_4, CType(4, Short))
		Me._chkOptions_4.Location = New System.Drawing.Point(160, 2)
		Me._chkOptions_4.Name = "_chkOptions_4"
		Me._chkOptions_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkOptions_4.Size = New System.Drawing.Size(105, 16)
		Me._chkOptions_4.TabIndex = 36
		Me._chkOptions_4.Text = "Var Poisson"
		Me._chkOptions_4.UseVisualStyleBackColor = False
		'
		'_chkOptions_5
		'
		Me._chkOptions_5.BackColor = System.Drawing.SystemColors.Control
		Me._chkOptions_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkOptions_5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkOptions_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkOptions.SetIndex(Me._chkOptions_5, CType(5, Short))
		Me._chkOptions_5.Location = New System.Drawing.Point(280, 2)
		Me._chkOptions_5.Name = "_chkOptions_5"
		Me._chkOptions_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkOptions_5.Size = New System.Drawing.Size(89, 16)
		Me._chkOptions_5.TabIndex = 37
		Me._chkOptions_5.Text = "St Line Mdl"
		Me._chkOptions_5.UseVisualStyleBackColor = False
		'
		'_chkOptions_6
		'
		Me._chkOptions_6.BackColor = System.Drawing.SystemColors.Control
		Me._chkOptions_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkOptions_6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkOptions_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkOptions.SetIndex(Me._chkOptions_6, CType(6, Short))
		Me._chkOptions_6.Location = New System.Drawing.Point(512, 368)
		Me._chkOptions_6.Name = "_chkOptions_6"
		Me._chkOptions_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkOptions_6.Size = New System.Drawing.Size(95, 16)
		Me._chkOptions_6.TabIndex = 38
		Me._chkOptions_6.Text = "No Out Files"
		Me._chkOptions_6.UseVisualStyleBackColor = False
		'
		'picStructure
		'
		Me.picStructure.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.picStructure.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.picStructure.Location = New System.Drawing.Point(143, 8)
		Me.picStructure.Name = "picStructure"
		Me.picStructure.Size = New System.Drawing.Size(480, 368)
		Me.picStructure.TabIndex = 28
		Me.picStructure.TabStop = False
		'
		'HelpProvider1
		'
		Me.HelpProvider1.HelpNamespace = "C:\0DorreRo.May\SetupForFEDFAA\DorreRo.chm"
		'
		'cmdLife
		'
		Me.cmdLife.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdLife.ForeColor = System.Drawing.Color.Brown
		Me.cmdLife.Location = New System.Drawing.Point(162, 400)
		Me.cmdLife.Name = "cmdLife"
		Me.cmdLife.Size = New System.Drawing.Size(64, 41)
		Me.cmdLife.TabIndex = 39
		Me.cmdLife.Text = "&Life"
		Me.cmdLife.tpText = Nothing
		'
		'cmdAircraft
		'
		Me.cmdAircraft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAircraft.ForeColor = System.Drawing.Color.Brown
		Me.cmdAircraft.Location = New System.Drawing.Point(35, 350)
		Me.cmdAircraft.Name = "cmdAircraft"
		Me.cmdAircraft.Size = New System.Drawing.Size(73, 41)
		Me.cmdAircraft.TabIndex = 40
		Me.cmdAircraft.Text = "&Airplane"
		Me.cmdAircraft.tpText = Nothing
		'
		'cmdBack
		'
		Me.cmdBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdBack.ForeColor = System.Drawing.Color.Brown
		Me.cmdBack.Location = New System.Drawing.Point(11, 400)
		Me.cmdBack.Name = "cmdBack"
		Me.cmdBack.Size = New System.Drawing.Size(57, 41)
		Me.cmdBack.TabIndex = 41
		Me.cmdBack.Text = "&Back"
		Me.cmdBack.tpText = Nothing
		'
		'cmdHelp
		'
		Me.cmdHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdHelp.ForeColor = System.Drawing.Color.Brown
		Me.cmdHelp.Location = New System.Drawing.Point(75, 400)
		Me.cmdHelp.Name = "cmdHelp"
		Me.cmdHelp.Size = New System.Drawing.Size(57, 41)
		Me.cmdHelp.TabIndex = 42
		Me.cmdHelp.Text = "&Help"
		Me.cmdHelp.tpText = Nothing
		'
		'cmdModifyStr
		'
		Me.cmdModifyStr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdModifyStr.ForeColor = System.Drawing.Color.Brown
		Me.cmdModifyStr.Location = New System.Drawing.Point(240, 400)
		Me.cmdModifyStr.Name = "cmdModifyStr"
		Me.cmdModifyStr.Size = New System.Drawing.Size(113, 41)
		Me.cmdModifyStr.TabIndex = 43
		Me.cmdModifyStr.Text = "&Modify Structure"
		Me.cmdModifyStr.tpText = Nothing
		'
		'cmdAddDelete
		'
		Me.cmdAddDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAddDelete.ForeColor = System.Drawing.Color.Brown
		Me.cmdAddDelete.Location = New System.Drawing.Point(367, 400)
		Me.cmdAddDelete.Name = "cmdAddDelete"
		Me.cmdAddDelete.Size = New System.Drawing.Size(121, 41)
		Me.cmdAddDelete.TabIndex = 44
		Me.cmdAddDelete.Text = "&Design Structure"
		Me.cmdAddDelete.tpText = Nothing
		'
		'cmdSaveStr
		'
		Me.cmdSaveStr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSaveStr.ForeColor = System.Drawing.Color.Brown
		Me.cmdSaveStr.Location = New System.Drawing.Point(502, 400)
		Me.cmdSaveStr.Name = "cmdSaveStr"
		Me.cmdSaveStr.Size = New System.Drawing.Size(105, 41)
		Me.cmdSaveStr.TabIndex = 45
		Me.cmdSaveStr.Text = "&Save Structure"
		Me.cmdSaveStr.tpText = Nothing
		'
		'btnOptions
		'
		Me.btnOptions.ForeColor = System.Drawing.Color.Black
		Me.btnOptions.Location = New System.Drawing.Point(106, 406)
		Me.btnOptions.Name = "btnOptions"
		Me.btnOptions.Size = New System.Drawing.Size(23, 26)
		Me.btnOptions.TabIndex = 46
		Me.btnOptions.Text = "&O"
		Me.btnOptions.UseVisualStyleBackColor = True
		'
		'frmStructure
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(633, 454)
		Me.Controls.Add(Me.cmdSaveStr)
		Me.Controls.Add(Me.cmdAddDelete)
		Me.Controls.Add(Me.cmdModifyStr)
		Me.Controls.Add(Me.cmdBack)
		Me.Controls.Add(Me.cmdAircraft)
		Me.Controls.Add(Me.cmdLife)
		Me.Controls.Add(Me._chkOptions_6)
		Me.Controls.Add(Me._chkOptions_5)
		Me.Controls.Add(Me._chkOptions_4)
		Me.Controls.Add(Me._chkOptions_0)
		Me.Controls.Add(Me._chkOptions_3)
		Me.Controls.Add(Me._chkOptions_2)
		Me.Controls.Add(Me._chkOptions_1)
		Me.Controls.Add(Me.cmdSelectLayerCancel)
		Me.Controls.Add(Me.txtSelectLayer)
		Me.Controls.Add(Me.cmdDemo)
		Me.Controls.Add(Me.lstStrFiles)
		Me.Controls.Add(Me.lblStatus)
		Me.Controls.Add(Me.lblStrFile)
		Me.Controls.Add(Me.picStructure)
		Me.Controls.Add(Me.cmdHelp)
		Me.Controls.Add(Me.btnOptions)
		Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ForeColor = System.Drawing.Color.Black
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.HelpProvider1.SetHelpKeyword(Me, "")
		Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
		Me.HelpProvider1.SetHelpString(Me, "")
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(160, 150)
		Me.MaximizeBox = False
		Me.Name = "frmStructure"
		Me.HelpProvider1.SetShowHelp(Me, True)
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Pavement Structure"
		CType(Me.chkOptions, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picStructure, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region

	Public Shared Property DefInstance() As frmStructure
		Get
			' Rebuilds the form when it was never made or has been closed and disposed;
			' m_InitializingDefInstance is True only while the constructor runs.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmStructure()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmStructure)
			m_vb6FormDefInstance = Value
		End Set
	End Property

	Public Sub BeepTmrMsg(ByRef S As String, ByRef SS As String)
		
		Try
			
			Beeped = True
			StartingtmrElapsed = False
			Application.DoEvents() 'make sure Beeped is set
			Ret=MsgBoxDQ(S, MsgBoxStyle.OkOnly, SS) 'if FrmStruc.tmrElapsed is not disabled, then Ret
            ' Cleared only after MsgBoxDQ returns; an exception before this leaves DesigningStr
            ' unchanged.
            DesigningStr = False
			
		Catch ex As Exception
			
			Dim msg As String = ex.Message
			msg = msg & System.Environment.NewLine & System.Environment.NewLine
			msg = msg & ex.StackTrace
			msg = msg & System.Environment.NewLine & System.Environment.NewLine
			MsgBox(msg)
			
		End Try
		
	End Sub
	Private Sub chkOptions_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkOptions.CheckStateChanged
		
		Try
			
			Dim Index As Short = chkOptions.GetIndex(eventSender)
			If Index = 0 Then
				If chkOptions(Index).Checked Then
					AlternateSG = True
				Else
					AlternateSG = False
				End If
			End If
			If Index = 1 Then
				If chkOptions(Index).Checked Then
					BatchMode = True
				Else
					BatchMode = False
				End If
			End If
			
			If Index = 3 Then
				If chkOptions(Index).Checked Then
					NoACCDF = True 'From Streamlines.bas; use of the .STR filename.O3 output file for AircraftCDF
				Else
					NoACCDF = False
				End If
			End If
			
			' Runs for every box, not just index 1, so the Life caption always matches the current
			' BatchMode.
			If BatchMode Then
                cmdLife.Text = "Ba&tch"
			Else
                cmdLife.Text = "&Life"
			End If
			
			' Indexes 2 and 4 keep the raw CheckState value rather than a Boolean.
			If Index = 2 Then
				RunJuleaDLL = chkOptions(Index).CheckState
			End If
			If Index = 4 Then
				VariablePoissons = chkOptions(Index).CheckState
			End If
			If Index = 5 Then
				
				' CBool makes any state other than Unchecked True, including Indeterminate.
				StraightLineModel = CBool(chkOptions(Index).CheckState)
			End If
			If Index = 6 Then
				If chkOptions(Index).Checked Then
					NoOutFiles = True
				Else
					NoOutFiles = False
				End If
			End If
			
		Catch ex As Exception
			
			Dim msg As String = ex.Message
			msg = msg & System.Environment.NewLine & System.Environment.NewLine
			msg = msg & ex.StackTrace
			msg = msg & System.Environment.NewLine & System.Environment.NewLine
			MsgBox(msg)
			
		End Try
		
	End Sub
End Class
