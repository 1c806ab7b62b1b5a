Partial Class frmViewGear
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents picGear4 As System.Windows.Forms.PictureBox
    Public WithEvents lstAircraft As System.Windows.Forms.ListBox
    Public WithEvents lblGrossLoad As System.Windows.Forms.Label
    Public WithEvents lblTirePressureNumber As System.Windows.Forms.Label
    Public WithEvents lblPercentGLNumber As System.Windows.Forms.Label
    Public WithEvents lblTPTitle As System.Windows.Forms.Label
    Public WithEvents lblPercentGLTitle As System.Windows.Forms.Label
    Public WithEvents lblGLTitle As System.Windows.Forms.Label
    Public WithEvents lblAircraft As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents cmdBack As OblaRo.GARMETIXBtn
    Public WithEvents lblY1coord As System.Windows.Forms.Label
    Public WithEvents lblX1coord As System.Windows.Forms.Label
    Friend WithEvents lblCoord As System.Windows.Forms.Label
    Public WithEvents lblY2coord As System.Windows.Forms.Label
    Public WithEvents lblX2coord As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnOptions As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As OblaRo.GARMETIXBtn
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewGear))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdDemo = New System.Windows.Forms.Button
        Me.picGear4 = New System.Windows.Forms.PictureBox
        Me.lstAircraft = New System.Windows.Forms.ListBox
        Me.lblGrossLoad = New System.Windows.Forms.Label
        Me.lblTirePressureNumber = New System.Windows.Forms.Label
        Me.lblPercentGLNumber = New System.Windows.Forms.Label
        Me.lblTPTitle = New System.Windows.Forms.Label
        Me.lblPercentGLTitle = New System.Windows.Forms.Label
        Me.lblGLTitle = New System.Windows.Forms.Label
        Me.lblAircraft = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.cmdBack = New OblaRo.GARMETIXBtn
        Me.cmdPrint = New OblaRo.GARMETIXBtn
        Me.lblY1coord = New System.Windows.Forms.Label
        Me.lblX1coord = New System.Windows.Forms.Label
        Me.lblCoord = New System.Windows.Forms.Label
        Me.lblY2coord = New System.Windows.Forms.Label
        Me.lblX2coord = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnOptions = New System.Windows.Forms.Button
        CType(Me.picGear4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdDemo
        '
        Me.cmdDemo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDemo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDemo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDemo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDemo.Location = New System.Drawing.Point(496, 416)
        Me.cmdDemo.Name = "cmdDemo"
        Me.cmdDemo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDemo.Size = New System.Drawing.Size(81, 33)
        Me.cmdDemo.TabIndex = 9
        Me.cmdDemo.TabStop = False
        Me.cmdDemo.Text = "Demo"
        Me.cmdDemo.UseVisualStyleBackColor = False
        Me.cmdDemo.Visible = False
        '
        'picGear4
        '
        Me.picGear4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.picGear4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picGear4.Cursor = System.Windows.Forms.Cursors.Default
        Me.picGear4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picGear4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picGear4.Location = New System.Drawing.Point(154, 24)
        Me.picGear4.Name = "picGear4"
        Me.picGear4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picGear4.Size = New System.Drawing.Size(460, 345)
        Me.picGear4.TabIndex = 8
        Me.picGear4.TabStop = False
        '
        'lstAircraft
        '
        Me.lstAircraft.BackColor = System.Drawing.SystemColors.Window
        Me.lstAircraft.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstAircraft.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstAircraft.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstAircraft.ItemHeight = 14
        Me.lstAircraft.Location = New System.Drawing.Point(20, 32)
        Me.lstAircraft.Name = "lstAircraft"
        Me.lstAircraft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstAircraft.Size = New System.Drawing.Size(113, 214)
        Me.lstAircraft.TabIndex = 0
        '
        'lblGrossLoad
        '
        Me.lblGrossLoad.BackColor = System.Drawing.Color.White
        Me.lblGrossLoad.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGrossLoad.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGrossLoad.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrossLoad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGrossLoad.Location = New System.Drawing.Point(20, 280)
        Me.lblGrossLoad.Name = "lblGrossLoad"
        Me.lblGrossLoad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGrossLoad.Size = New System.Drawing.Size(113, 17)
        Me.lblGrossLoad.TabIndex = 1
        Me.lblGrossLoad.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTirePressureNumber
        '
        Me.lblTirePressureNumber.BackColor = System.Drawing.Color.White
        Me.lblTirePressureNumber.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTirePressureNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTirePressureNumber.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTirePressureNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTirePressureNumber.Location = New System.Drawing.Point(20, 360)
        Me.lblTirePressureNumber.Name = "lblTirePressureNumber"
        Me.lblTirePressureNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTirePressureNumber.Size = New System.Drawing.Size(113, 17)
        Me.lblTirePressureNumber.TabIndex = 3
        Me.lblTirePressureNumber.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPercentGLNumber
        '
        Me.lblPercentGLNumber.BackColor = System.Drawing.Color.White
        Me.lblPercentGLNumber.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPercentGLNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPercentGLNumber.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercentGLNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPercentGLNumber.Location = New System.Drawing.Point(20, 320)
        Me.lblPercentGLNumber.Name = "lblPercentGLNumber"
        Me.lblPercentGLNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPercentGLNumber.Size = New System.Drawing.Size(113, 17)
        Me.lblPercentGLNumber.TabIndex = 2
        Me.lblPercentGLNumber.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTPTitle
        '
        Me.lblTPTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTPTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTPTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTPTitle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTPTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTPTitle.Location = New System.Drawing.Point(20, 344)
        Me.lblTPTitle.Name = "lblTPTitle"
        Me.lblTPTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTPTitle.Size = New System.Drawing.Size(113, 17)
        Me.lblTPTitle.TabIndex = 7
        Me.lblTPTitle.Text = "Tire Pressure"
        Me.lblTPTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPercentGLTitle
        '
        Me.lblPercentGLTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPercentGLTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPercentGLTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPercentGLTitle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercentGLTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPercentGLTitle.Location = New System.Drawing.Point(20, 304)
        Me.lblPercentGLTitle.Name = "lblPercentGLTitle"
        Me.lblPercentGLTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPercentGLTitle.Size = New System.Drawing.Size(113, 17)
        Me.lblPercentGLTitle.TabIndex = 6
        Me.lblPercentGLTitle.Text = "% GW on Gear"
        Me.lblPercentGLTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblGLTitle
        '
        Me.lblGLTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblGLTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGLTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGLTitle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGLTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGLTitle.Location = New System.Drawing.Point(20, 264)
        Me.lblGLTitle.Name = "lblGLTitle"
        Me.lblGLTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGLTitle.Size = New System.Drawing.Size(113, 17)
        Me.lblGLTitle.TabIndex = 5
        Me.lblGLTitle.Text = "Gross Taxi Weight"
        Me.lblGLTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblAircraft
        '
        Me.lblAircraft.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblAircraft.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAircraft.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAircraft.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAircraft.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAircraft.Location = New System.Drawing.Point(20, 16)
        Me.lblAircraft.Name = "lblAircraft"
        Me.lblAircraft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAircraft.Size = New System.Drawing.Size(113, 17)
        Me.lblAircraft.TabIndex = 4
        Me.lblAircraft.Text = "Aircraft"
        Me.lblAircraft.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "C:\0DorreRo.May\SetupForFEDFAA\DorreRo.chm"
        '
        'cmdBack
        '
        Me.cmdBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.ForeColor = System.Drawing.Color.Brown
        Me.cmdBack.Location = New System.Drawing.Point(36, 392)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(81, 41)
        Me.cmdBack.TabIndex = 39
        Me.cmdBack.Text = "&Back"
        Me.cmdBack.tpText = Nothing
        '
        'cmdPrint
        '
        Me.cmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.ForeColor = System.Drawing.Color.Brown
        Me.cmdPrint.Location = New System.Drawing.Point(352, 392)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(65, 41)
        Me.cmdPrint.TabIndex = 40
        Me.cmdPrint.Text = "&Print"
        Me.cmdPrint.tpText = Nothing
        '
        'lblY1coord
        '
        Me.lblY1coord.BackColor = System.Drawing.Color.White
        Me.lblY1coord.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblY1coord.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblY1coord.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblY1coord.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblY1coord.Location = New System.Drawing.Point(449, 372)
        Me.lblY1coord.Name = "lblY1coord"
        Me.lblY1coord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblY1coord.Size = New System.Drawing.Size(113, 17)
        Me.lblY1coord.TabIndex = 41
        Me.lblY1coord.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblX1coord
        '
        Me.lblX1coord.BackColor = System.Drawing.Color.White
        Me.lblX1coord.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblX1coord.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblX1coord.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblX1coord.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblX1coord.Location = New System.Drawing.Point(203, 372)
        Me.lblX1coord.Name = "lblX1coord"
        Me.lblX1coord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblX1coord.Size = New System.Drawing.Size(113, 17)
        Me.lblX1coord.TabIndex = 42
        Me.lblX1coord.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCoord
        '
        Me.lblCoord.AutoSize = True
        Me.lblCoord.BackColor = System.Drawing.Color.White
        Me.lblCoord.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCoord.ForeColor = System.Drawing.Color.Black
        Me.lblCoord.Location = New System.Drawing.Point(473, 267)
        Me.lblCoord.Name = "lblCoord"
        Me.lblCoord.Size = New System.Drawing.Size(83, 44)
        Me.lblCoord.TabIndex = 43
        Me.lblCoord.Text = "Wheel Coord." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Coord X = 3" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Coord Y = 4"
        Me.lblCoord.Visible = False
        '
        'lblY2coord
        '
        Me.lblY2coord.BackColor = System.Drawing.Color.White
        Me.lblY2coord.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblY2coord.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblY2coord.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblY2coord.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblY2coord.Location = New System.Drawing.Point(496, 4)
        Me.lblY2coord.Name = "lblY2coord"
        Me.lblY2coord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblY2coord.Size = New System.Drawing.Size(101, 17)
        Me.lblY2coord.TabIndex = 44
        Me.lblY2coord.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblY2coord.Visible = False
        '
        'lblX2coord
        '
        Me.lblX2coord.BackColor = System.Drawing.Color.White
        Me.lblX2coord.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblX2coord.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblX2coord.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblX2coord.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblX2coord.Location = New System.Drawing.Point(395, 4)
        Me.lblX2coord.Name = "lblX2coord"
        Me.lblX2coord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblX2coord.Size = New System.Drawing.Size(95, 17)
        Me.lblX2coord.TabIndex = 45
        Me.lblX2coord.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblX2coord.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(139, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(95, 17)
        Me.Label1.TabIndex = 46
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label1.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(240, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(101, 17)
        Me.Label2.TabIndex = 47
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label2.Visible = False
        '
        'btnOptions
        '
        Me.btnOptions.ForeColor = System.Drawing.Color.Black
        Me.btnOptions.Location = New System.Drawing.Point(86, 400)
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(23, 26)
        Me.btnOptions.TabIndex = 48
        Me.btnOptions.Text = "&O"
        Me.btnOptions.UseVisualStyleBackColor = True
        '
        'frmViewGear
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(633, 454)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblX2coord)
        Me.Controls.Add(Me.lblY2coord)
        Me.Controls.Add(Me.lblCoord)
        Me.Controls.Add(Me.lblX1coord)
        Me.Controls.Add(Me.lblY1coord)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdDemo)
        Me.Controls.Add(Me.picGear4)
        Me.Controls.Add(Me.lstAircraft)
        Me.Controls.Add(Me.lblGrossLoad)
        Me.Controls.Add(Me.lblTirePressureNumber)
        Me.Controls.Add(Me.lblPercentGLNumber)
        Me.Controls.Add(Me.lblTPTitle)
        Me.Controls.Add(Me.lblPercentGLTitle)
        Me.Controls.Add(Me.lblGLTitle)
        Me.Controls.Add(Me.lblAircraft)
        Me.Controls.Add(Me.btnOptions)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(124, 151)
        Me.MaximizeBox = False
        Me.Name = "frmViewGear"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Airplane Load Parameters"
        CType(Me.picGear4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
