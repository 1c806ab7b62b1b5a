Partial Class frmLoadFile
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
    Public WithEvents lblDesignAC As System.Windows.Forms.Label
    Friend WithEvents grdDesignAC As System.Windows.Forms.DataGridView
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colGrossWt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDepartures As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colGrowth As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents lblLibrary As System.Windows.Forms.Label
    Public WithEvents lstLibrary As System.Windows.Forms.ListBox
    Public WithEvents lblHint As System.Windows.Forms.Label
    Friend WithEvents cmdBack As OblaRo.GARMETIXBtn
    Friend WithEvents btnOptions As System.Windows.Forms.Button
    Friend WithEvents cmdViewGear As OblaRo.GARMETIXBtn
    Friend WithEvents cmdCDFGraph As OblaRo.GARMETIXBtn
    Friend WithEvents cmdRemove As OblaRo.GARMETIXBtn
    Friend WithEvents cmdAdd As OblaRo.GARMETIXBtn
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdDemo = New System.Windows.Forms.Button
        Me.lblDesignAC = New System.Windows.Forms.Label
        Me.grdDesignAC = New System.Windows.Forms.DataGridView
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colGrossWt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDepartures = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colGrowth = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblLibrary = New System.Windows.Forms.Label
        Me.lstLibrary = New System.Windows.Forms.ListBox
        Me.lblHint = New System.Windows.Forms.Label
        Me.cmdBack = New OblaRo.GARMETIXBtn
        Me.btnOptions = New System.Windows.Forms.Button
        Me.cmdViewGear = New OblaRo.GARMETIXBtn
        Me.cmdCDFGraph = New OblaRo.GARMETIXBtn
        Me.cmdRemove = New OblaRo.GARMETIXBtn
        Me.cmdAdd = New OblaRo.GARMETIXBtn
        CType(Me.grdDesignAC, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'lblDesignAC
        '
        Me.lblDesignAC.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDesignAC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDesignAC.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesignAC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDesignAC.Location = New System.Drawing.Point(11, 8)
        Me.lblDesignAC.Name = "lblDesignAC"
        Me.lblDesignAC.Size = New System.Drawing.Size(420, 17)
        Me.lblDesignAC.TabIndex = 0
        Me.lblDesignAC.Text = "Airplanes"
        Me.lblDesignAC.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'grdDesignAC
        '
        Me.grdDesignAC.AllowUserToAddRows = False
        Me.grdDesignAC.AllowUserToDeleteRows = False
        Me.grdDesignAC.AllowUserToResizeRows = False
        Me.grdDesignAC.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.grdDesignAC.ColumnHeadersDefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.grdDesignAC.ColumnHeadersHeight = 34
        Me.grdDesignAC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdDesignAC.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colName, Me.colGrossWt, Me.colDepartures, Me.colGrowth})
        Me.grdDesignAC.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDesignAC.Location = New System.Drawing.Point(11, 25)
        Me.grdDesignAC.MultiSelect = False
        Me.grdDesignAC.Name = "grdDesignAC"
        Me.grdDesignAC.ReadOnly = True
        Me.grdDesignAC.RowHeadersVisible = False
        Me.grdDesignAC.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdDesignAC.Size = New System.Drawing.Size(420, 345)
        Me.grdDesignAC.TabIndex = 1
        '
        'colName
        '
        Me.colName.HeaderText = "Name"
        Me.colName.Name = "colName"
        Me.colName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colName.Width = 130
        '
        'colGrossWt
        '
        Me.colGrossWt.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colGrossWt.HeaderText = "Gross Weight"
        Me.colGrossWt.Name = "colGrossWt"
        Me.colGrossWt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colGrossWt.Width = 100
        '
        'colDepartures
        '
        Me.colDepartures.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colDepartures.HeaderText = "Annual Departures"
        Me.colDepartures.Name = "colDepartures"
        Me.colDepartures.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDepartures.Width = 90
        '
        'colGrowth
        '
        Me.colGrowth.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colGrowth.HeaderText = "% Annual Growth"
        Me.colGrowth.Name = "colGrowth"
        Me.colGrowth.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colGrowth.Width = 90
        '
        'lblLibrary
        '
        Me.lblLibrary.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblLibrary.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLibrary.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLibrary.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLibrary.Location = New System.Drawing.Point(446, 8)
        Me.lblLibrary.Name = "lblLibrary"
        Me.lblLibrary.Size = New System.Drawing.Size(176, 17)
        Me.lblLibrary.TabIndex = 2
        Me.lblLibrary.Text = "Airplane Library"
        Me.lblLibrary.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lstLibrary
        '
        Me.lstLibrary.BackColor = System.Drawing.SystemColors.Window
        Me.lstLibrary.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLibrary.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstLibrary.IntegralHeight = False
        Me.lstLibrary.ItemHeight = 14
        Me.lstLibrary.Location = New System.Drawing.Point(446, 25)
        Me.lstLibrary.Name = "lstLibrary"
        Me.lstLibrary.Size = New System.Drawing.Size(176, 345)
        Me.lstLibrary.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.lstLibrary, "Select an airplane and click Add to add it to the section.")
        '
        'lblHint
        '
        Me.lblHint.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHint.ForeColor = System.Drawing.Color.Black
        Me.lblHint.Location = New System.Drawing.Point(11, 374)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(420, 17)
        Me.lblHint.TabIndex = 4
        Me.lblHint.Text = "Double-click a gross weight, departures or growth value to change it."
        '
        'cmdBack
        '
        Me.cmdBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.ForeColor = System.Drawing.Color.Brown
        Me.cmdBack.Location = New System.Drawing.Point(11, 400)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(65, 41)
        Me.cmdBack.TabIndex = 10
        Me.cmdBack.Text = "&Back"
        Me.cmdBack.tpText = Nothing
        '
        'btnOptions
        '
        Me.btnOptions.ForeColor = System.Drawing.Color.Black
        Me.btnOptions.Location = New System.Drawing.Point(84, 406)
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(23, 26)
        Me.btnOptions.TabIndex = 11
        Me.btnOptions.Text = "&O"
        Me.btnOptions.UseVisualStyleBackColor = True
        '
        'cmdViewGear
        '
        Me.cmdViewGear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdViewGear.ForeColor = System.Drawing.Color.Brown
        Me.cmdViewGear.Location = New System.Drawing.Point(122, 400)
        Me.cmdViewGear.Name = "cmdViewGear"
        Me.cmdViewGear.Size = New System.Drawing.Size(89, 41)
        Me.cmdViewGear.TabIndex = 12
        Me.cmdViewGear.Text = "View &Gear"
        Me.cmdViewGear.tpText = Nothing
        '
        'cmdCDFGraph
        '
        Me.cmdCDFGraph.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCDFGraph.ForeColor = System.Drawing.Color.Brown
        Me.cmdCDFGraph.Location = New System.Drawing.Point(227, 400)
        Me.cmdCDFGraph.Name = "cmdCDFGraph"
        Me.cmdCDFGraph.Size = New System.Drawing.Size(89, 41)
        Me.cmdCDFGraph.TabIndex = 13
        Me.cmdCDFGraph.Text = "&CDF Graph"
        Me.cmdCDFGraph.tpText = Nothing
        '
        'cmdRemove
        '
        Me.cmdRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemove.ForeColor = System.Drawing.Color.Brown
        Me.cmdRemove.Location = New System.Drawing.Point(342, 400)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(89, 41)
        Me.cmdRemove.TabIndex = 14
        Me.cmdRemove.Text = "&Remove"
        Me.cmdRemove.tpText = Nothing
        '
        'cmdAdd
        '
        Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.ForeColor = System.Drawing.Color.Brown
        Me.cmdAdd.Location = New System.Drawing.Point(490, 400)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(89, 41)
        Me.cmdAdd.TabIndex = 15
        Me.cmdAdd.Text = "&Add"
        Me.cmdAdd.tpText = Nothing
        '
        'frmLoadFile
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(633, 454)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdCDFGraph)
        Me.Controls.Add(Me.cmdViewGear)
        Me.Controls.Add(Me.btnOptions)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.lblHint)
        Me.Controls.Add(Me.lstLibrary)
        Me.Controls.Add(Me.lblLibrary)
        Me.Controls.Add(Me.grdDesignAC)
        Me.Controls.Add(Me.lblDesignAC)
        Me.Controls.Add(Me.cmdDemo)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(160, 150)
        Me.MaximizeBox = False
        Me.Name = "frmLoadFile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Airplane"
        CType(Me.grdDesignAC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
