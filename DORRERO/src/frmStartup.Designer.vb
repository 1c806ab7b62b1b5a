Partial Class frmStartup
	Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents chkUnitsConversion As System.Windows.Forms.CheckBox
    Public WithEvents lstJobs As System.Windows.Forms.ListBox
    Public WithEvents cmdInitLibs As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents lblSectData As System.Windows.Forms.Label
    Public WithEvents lblJobs As System.Windows.Forms.Label
    Public WithEvents lblCopySect As System.Windows.Forms.Label
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents txtWorkingDir As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents lstSects As System.Windows.Forms.ListBox
    Friend WithEvents cmdExit As OblaRo.GARMETIXBtn
    Friend WithEvents cmdAbout As OblaRo.GARMETIXBtn
    Friend WithEvents cmdHelp As OblaRo.GARMETIXBtn
    Friend WithEvents cmdDemo As OblaRo.GARMETIXBtn
    Friend WithEvents cmdOptions As OblaRo.GARMETIXBtn
    Friend WithEvents cmdStructure As OblaRo.GARMETIXBtn
    Friend WithEvents cmdNotes As OblaRo.GARMETIXBtn
    Friend WithEvents cmdDeleteSect As OblaRo.GARMETIXBtn
    Friend WithEvents cmdCopySection As OblaRo.GARMETIXBtn
    Friend WithEvents cmdNewSection As OblaRo.GARMETIXBtn
    Friend WithEvents cmdDeleteJob As OblaRo.GARMETIXBtn
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cmdNewJob As OblaRo.GARMETIXBtn
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStartup))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtWorkingDir = New System.Windows.Forms.TextBox
        Me.chkUnitsConversion = New System.Windows.Forms.CheckBox
        Me.lstJobs = New System.Windows.Forms.ListBox
        Me.lstSects = New System.Windows.Forms.ListBox
        Me.cmdInitLibs = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.cmdNotes = New OblaRo.GARMETIXBtn
        Me.cmdStructure = New OblaRo.GARMETIXBtn
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.cmdNewJob = New OblaRo.GARMETIXBtn
        Me.cmdDeleteJob = New OblaRo.GARMETIXBtn
        Me.cmdNewSection = New OblaRo.GARMETIXBtn
        Me.cmdCopySection = New OblaRo.GARMETIXBtn
        Me.cmdDeleteSect = New OblaRo.GARMETIXBtn
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblCopySect = New System.Windows.Forms.Label
        Me.lblSectData = New System.Windows.Forms.Label
        Me.lblJobs = New System.Windows.Forms.Label
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.cmdExit = New OblaRo.GARMETIXBtn
        Me.cmdAbout = New OblaRo.GARMETIXBtn
        Me.cmdHelp = New OblaRo.GARMETIXBtn
        Me.cmdDemo = New OblaRo.GARMETIXBtn
        Me.cmdOptions = New OblaRo.GARMETIXBtn
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtWorkingDir
        '
        Me.txtWorkingDir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWorkingDir.Location = New System.Drawing.Point(352, 360)
        Me.txtWorkingDir.Multiline = True
        Me.txtWorkingDir.Name = "txtWorkingDir"
        Me.txtWorkingDir.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtWorkingDir.Size = New System.Drawing.Size(256, 40)
        Me.txtWorkingDir.TabIndex = 46
        Me.txtWorkingDir.Text = "WorkingDir"
        Me.ToolTip1.SetToolTip(Me.txtWorkingDir, "Click on the Mouse Right Button to Change Working Directory")
        '
        'chkUnitsConversion
        '
        Me.chkUnitsConversion.BackColor = System.Drawing.Color.Silver
        Me.chkUnitsConversion.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUnitsConversion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUnitsConversion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUnitsConversion.Location = New System.Drawing.Point(56, 432)
        Me.chkUnitsConversion.Name = "chkUnitsConversion"
        Me.chkUnitsConversion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUnitsConversion.Size = New System.Drawing.Size(65, 16)
        Me.chkUnitsConversion.TabIndex = 21
        Me.chkUnitsConversion.Text = "Metric"
        Me.chkUnitsConversion.UseVisualStyleBackColor = False
        Me.chkUnitsConversion.Visible = False
        '
        'lstJobs
        '
        Me.lstJobs.BackColor = System.Drawing.SystemColors.Window
        Me.lstJobs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstJobs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstJobs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstJobs.Location = New System.Drawing.Point(24, 24)
        Me.lstJobs.Name = "lstJobs"
        Me.lstJobs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstJobs.Size = New System.Drawing.Size(121, 251)
        Me.lstJobs.Sorted = True
        Me.lstJobs.TabIndex = 0
        '
        'lstSects
        '
        Me.lstSects.BackColor = System.Drawing.SystemColors.Window
        Me.lstSects.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSects.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSects.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSects.Location = New System.Drawing.Point(352, 24)
        Me.lstSects.Name = "lstSects"
        Me.lstSects.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstSects.Size = New System.Drawing.Size(257, 316)
        Me.lstSects.TabIndex = 1
        '
        'cmdInitLibs
        '
        Me.cmdInitLibs.BackColor = System.Drawing.SystemColors.Control
        Me.cmdInitLibs.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdInitLibs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInitLibs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdInitLibs.Location = New System.Drawing.Point(32, 256)
        Me.cmdInitLibs.Name = "cmdInitLibs"
        Me.cmdInitLibs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdInitLibs.Size = New System.Drawing.Size(105, 33)
        Me.cmdInitLibs.TabIndex = 3
        Me.cmdInitLibs.TabStop = False
        Me.cmdInitLibs.Text = " Initialize Libraries"
        Me.cmdInitLibs.UseVisualStyleBackColor = False
        Me.cmdInitLibs.Visible = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Silver
        Me.Frame1.Controls.Add(Me.cmdNotes)
        Me.Frame1.Controls.Add(Me.cmdStructure)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(16, 288)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(137, 137)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Data Input"
        '
        'cmdNotes
        '
        Me.cmdNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNotes.ForeColor = System.Drawing.Color.Brown
        Me.cmdNotes.Location = New System.Drawing.Point(16, 72)
        Me.cmdNotes.Name = "cmdNotes"
        Me.cmdNotes.Size = New System.Drawing.Size(107, 41)
        Me.cmdNotes.TabIndex = 44
        Me.cmdNotes.Text = "&Notes"
        Me.cmdNotes.tpText = Nothing
        '
        'cmdStructure
        '
        Me.cmdStructure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStructure.ForeColor = System.Drawing.Color.Brown
        Me.cmdStructure.Location = New System.Drawing.Point(16, 24)
        Me.cmdStructure.Name = "cmdStructure"
        Me.cmdStructure.Size = New System.Drawing.Size(107, 41)
        Me.cmdStructure.TabIndex = 43
        Me.cmdStructure.Text = "&Structure"
        Me.cmdStructure.tpText = Nothing
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Silver
        Me.Frame2.Controls.Add(Me.cmdNewJob)
        Me.Frame2.Controls.Add(Me.cmdDeleteJob)
        Me.Frame2.Controls.Add(Me.cmdNewSection)
        Me.Frame2.Controls.Add(Me.cmdCopySection)
        Me.Frame2.Controls.Add(Me.cmdDeleteSect)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(172, 1)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(153, 306)
        Me.Frame2.TabIndex = 4
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Organization"
        '
        'cmdNewJob
        '
        Me.cmdNewJob.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNewJob.ForeColor = System.Drawing.Color.Brown
        Me.cmdNewJob.Location = New System.Drawing.Point(20, 30)
        Me.cmdNewJob.Name = "cmdNewJob"
        Me.cmdNewJob.Size = New System.Drawing.Size(115, 41)
        Me.cmdNewJob.TabIndex = 41
        Me.cmdNewJob.Text = "New &Job"
        Me.cmdNewJob.tpText = Nothing
        '
        'cmdDeleteJob
        '
        Me.cmdDeleteJob.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteJob.ForeColor = System.Drawing.Color.Brown
        Me.cmdDeleteJob.Location = New System.Drawing.Point(20, 85)
        Me.cmdDeleteJob.Name = "cmdDeleteJob"
        Me.cmdDeleteJob.Size = New System.Drawing.Size(115, 41)
        Me.cmdDeleteJob.TabIndex = 42
        Me.cmdDeleteJob.Text = "De&lete Job"
        Me.cmdDeleteJob.tpText = Nothing
        '
        'cmdNewSection
        '
        Me.cmdNewSection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNewSection.ForeColor = System.Drawing.Color.Brown
        Me.cmdNewSection.Location = New System.Drawing.Point(20, 140)
        Me.cmdNewSection.Name = "cmdNewSection"
        Me.cmdNewSection.Size = New System.Drawing.Size(115, 41)
        Me.cmdNewSection.TabIndex = 43
        Me.cmdNewSection.Text = "D&up. Section"
        Me.cmdNewSection.tpText = Nothing
        '
        'cmdCopySection
        '
        Me.cmdCopySection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopySection.ForeColor = System.Drawing.Color.Brown
        Me.cmdCopySection.Location = New System.Drawing.Point(20, 195)
        Me.cmdCopySection.Name = "cmdCopySection"
        Me.cmdCopySection.Size = New System.Drawing.Size(115, 41)
        Me.cmdCopySection.TabIndex = 44
        Me.cmdCopySection.Text = "C&opy Section"
        Me.cmdCopySection.tpText = Nothing
        '
        'cmdDeleteSect
        '
        Me.cmdDeleteSect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteSect.ForeColor = System.Drawing.Color.Brown
        Me.cmdDeleteSect.Location = New System.Drawing.Point(20, 250)
        Me.cmdDeleteSect.Name = "cmdDeleteSect"
        Me.cmdDeleteSect.Size = New System.Drawing.Size(115, 41)
        Me.cmdDeleteSect.TabIndex = 45
        Me.cmdDeleteSect.Text = "D&elete Section"
        Me.cmdDeleteSect.tpText = Nothing
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        '
        'lblCopySect
        '
        Me.lblCopySect.BackColor = System.Drawing.SystemColors.Window
        Me.lblCopySect.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCopySect.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCopySect.Enabled = False
        Me.lblCopySect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopySect.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCopySect.Location = New System.Drawing.Point(164, 8)
        Me.lblCopySect.Name = "lblCopySect"
        Me.lblCopySect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCopySect.Size = New System.Drawing.Size(168, 168)
        Me.lblCopySect.TabIndex = 5
        Me.lblCopySect.Text = "lblCopySect"
        Me.lblCopySect.Visible = False
        '
        'lblSectData
        '
        Me.lblSectData.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSectData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSectData.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSectData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSectData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSectData.Location = New System.Drawing.Point(352, 8)
        Me.lblSectData.Name = "lblSectData"
        Me.lblSectData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSectData.Size = New System.Drawing.Size(257, 17)
        Me.lblSectData.TabIndex = 7
        Me.lblSectData.Text = "Section Name                Pavement Type "
        '
        'lblJobs
        '
        Me.lblJobs.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblJobs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJobs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblJobs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJobs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblJobs.Location = New System.Drawing.Point(24, 8)
        Me.lblJobs.Name = "lblJobs"
        Me.lblJobs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblJobs.Size = New System.Drawing.Size(121, 17)
        Me.lblJobs.TabIndex = 6
        Me.lblJobs.Text = "Job Files"
        Me.lblJobs.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(6, 407)
        Me.Text1.MaxLength = 0
        Me.Text1.Multiline = True
        Me.Text1.Name = "Text1"
        Me.Text1.ReadOnly = True
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(338, 38)
        Me.Text1.TabIndex = 20
        Me.Text1.Text = "NEW - This version replaces the previous version accompanying Draft AC 150/5320-6" & _
            "E."
        Me.Text1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(352, 344)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(257, 17)
        Me.Label1.TabIndex = 47
        Me.Label1.Text = "Working Directory"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "C:\0DorreRo.Build\SetupForFEDFAA\DorreRo.chm"
        '
        'cmdExit
        '
        Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.Color.Brown
        Me.cmdExit.Location = New System.Drawing.Point(192, 360)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(115, 41)
        Me.cmdExit.TabIndex = 48
        Me.cmdExit.Text = "E&xit"
        Me.cmdExit.tpText = Nothing
        '
        'cmdAbout
        '
        Me.cmdAbout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAbout.ForeColor = System.Drawing.Color.Brown
        Me.cmdAbout.Location = New System.Drawing.Point(537, 407)
        Me.cmdAbout.Name = "cmdAbout"
        Me.cmdAbout.Size = New System.Drawing.Size(72, 41)
        Me.cmdAbout.TabIndex = 49
        Me.cmdAbout.Text = "&About"
        Me.cmdAbout.tpText = Nothing
        '
        'cmdHelp
        '
        Me.cmdHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.ForeColor = System.Drawing.Color.Brown
        Me.cmdHelp.Location = New System.Drawing.Point(352, 407)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(64, 41)
        Me.cmdHelp.TabIndex = 50
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.tpText = Nothing
        '
        'cmdDemo
        '
        Me.cmdDemo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDemo.ForeColor = System.Drawing.Color.Brown
        Me.cmdDemo.Location = New System.Drawing.Point(425, 407)
        Me.cmdDemo.Name = "cmdDemo"
        Me.cmdDemo.Size = New System.Drawing.Size(104, 41)
        Me.cmdDemo.TabIndex = 51
        Me.cmdDemo.Text = "&Demonstration"
        Me.cmdDemo.tpText = Nothing
        '
        'cmdOptions
        '
        Me.cmdOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOptions.ForeColor = System.Drawing.Color.Brown
        Me.cmdOptions.Location = New System.Drawing.Point(192, 312)
        Me.cmdOptions.Name = "cmdOptions"
        Me.cmdOptions.Size = New System.Drawing.Size(115, 41)
        Me.cmdOptions.TabIndex = 52
        Me.cmdOptions.Text = "&Options"
        Me.cmdOptions.tpText = Nothing
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Orchid
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button2.Location = New System.Drawing.Point(320, 317)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(26, 30)
        Me.Button2.TabIndex = 54
        Me.Button2.Text = "1.200"
        Me.Button2.UseVisualStyleBackColor = False
        Me.Button2.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(320, 360)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(26, 28)
        Me.Button1.TabIndex = 55
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'frmStartup
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(9, 20)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(633, 454)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.cmdOptions)
        Me.Controls.Add(Me.cmdDemo)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdAbout)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtWorkingDir)
        Me.Controls.Add(Me.chkUnitsConversion)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.lstJobs)
        Me.Controls.Add(Me.lstSects)
        Me.Controls.Add(Me.cmdInitLibs)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.lblSectData)
        Me.Controls.Add(Me.lblJobs)
        Me.Controls.Add(Me.lblCopySect)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(123, 106)
        Me.MaximizeBox = False
        Me.Name = "frmStartup"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
