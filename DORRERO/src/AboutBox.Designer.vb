<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutBox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutBox))
        Me.Pic_ApplicationIcon = New System.Windows.Forms.PictureBox
        Me.Cmd_OK = New System.Windows.Forms.Button
        Me.lblFEDFAA = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblCredits = New System.Windows.Forms.Label
        Me.lblSystem = New System.Windows.Forms.Label
        Me.lblSystemValues = New System.Windows.Forms.Label
        Me.lin_HorizontalLine1 = New System.Windows.Forms.Label
        CType(Me.Pic_ApplicationIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Pic_ApplicationIcon
        '
        Me.Pic_ApplicationIcon.BackColor = System.Drawing.SystemColors.Window
        Me.Pic_ApplicationIcon.Cursor = System.Windows.Forms.Cursors.Default
        Me.Pic_ApplicationIcon.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pic_ApplicationIcon.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Pic_ApplicationIcon.Image = CType(resources.GetObject("Pic_ApplicationIcon.Image"), System.Drawing.Image)
        Me.Pic_ApplicationIcon.Location = New System.Drawing.Point(13, 13)
        Me.Pic_ApplicationIcon.Name = "Pic_ApplicationIcon"
        Me.Pic_ApplicationIcon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Pic_ApplicationIcon.Size = New System.Drawing.Size(32, 32)
        Me.Pic_ApplicationIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Pic_ApplicationIcon.TabIndex = 12
        Me.Pic_ApplicationIcon.TabStop = False
        '
        'Cmd_OK
        '
        Me.Cmd_OK.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_OK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cmd_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cmd_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_OK.Location = New System.Drawing.Point(404, 315)
        Me.Cmd_OK.Name = "Cmd_OK"
        Me.Cmd_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_OK.Size = New System.Drawing.Size(73, 24)
        Me.Cmd_OK.TabIndex = 14
        Me.Cmd_OK.Text = "&OK"
        Me.Cmd_OK.UseVisualStyleBackColor = False
        '
        'lblFEDFAA
        '
        Me.lblFEDFAA.BackColor = System.Drawing.SystemColors.Control
        Me.lblFEDFAA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFEDFAA.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFEDFAA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFEDFAA.Location = New System.Drawing.Point(59, 15)
        Me.lblFEDFAA.Name = "lblFEDFAA"
        Me.lblFEDFAA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFEDFAA.Size = New System.Drawing.Size(159, 30)
        Me.lblFEDFAA.TabIndex = 9
        Me.lblFEDFAA.Text = "DORRERO"
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.SystemColors.Control
        Me.lblVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVersion.Location = New System.Drawing.Point(224, 18)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVersion.Size = New System.Drawing.Size(178, 25)
        Me.lblVersion.TabIndex = 10
        '
        'lblCredits
        '
        Me.lblCredits.BackColor = System.Drawing.SystemColors.Control
        Me.lblCredits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCredits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCredits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCredits.Location = New System.Drawing.Point(61, 52)
        Me.lblCredits.Name = "lblCredits"
        Me.lblCredits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCredits.Size = New System.Drawing.Size(456, 204)
        Me.lblCredits.TabIndex = 11
        Me.lblCredits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSystem
        '
        Me.lblSystem.BackColor = System.Drawing.SystemColors.Control
        Me.lblSystem.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSystem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSystem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSystem.Location = New System.Drawing.Point(61, 290)
        Me.lblSystem.Name = "lblSystem"
        Me.lblSystem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSystem.Size = New System.Drawing.Size(167, 49)
        Me.lblSystem.TabIndex = 13
        '
        'lblSystemValues
        '
        Me.lblSystemValues.BackColor = System.Drawing.SystemColors.Control
        Me.lblSystemValues.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSystemValues.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSystemValues.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSystemValues.Location = New System.Drawing.Point(237, 290)
        Me.lblSystemValues.Name = "lblSystemValues"
        Me.lblSystemValues.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSystemValues.Size = New System.Drawing.Size(299, 49)
        Me.lblSystemValues.TabIndex = 8
        '
        'lin_HorizontalLine1
        '
        Me.lin_HorizontalLine1.BackColor = System.Drawing.SystemColors.WindowText
        Me.lin_HorizontalLine1.Location = New System.Drawing.Point(67, 277)
        Me.lin_HorizontalLine1.Name = "lin_HorizontalLine1"
        Me.lin_HorizontalLine1.Size = New System.Drawing.Size(410, 1)
        Me.lin_HorizontalLine1.TabIndex = 16
        '
        'AboutBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(548, 360)
        Me.Controls.Add(Me.lin_HorizontalLine1)
        Me.Controls.Add(Me.Pic_ApplicationIcon)
        Me.Controls.Add(Me.Cmd_OK)
        Me.Controls.Add(Me.lblFEDFAA)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblCredits)
        Me.Controls.Add(Me.lblSystem)
        Me.Controls.Add(Me.lblSystemValues)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutBox"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About DORRERO"
        CType(Me.Pic_ApplicationIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Pic_ApplicationIcon As System.Windows.Forms.PictureBox
    Public WithEvents Cmd_OK As System.Windows.Forms.Button
    Public WithEvents lblFEDFAA As System.Windows.Forms.Label
    Public WithEvents lblVersion As System.Windows.Forms.Label
    Public WithEvents lblCredits As System.Windows.Forms.Label
    Public WithEvents lblSystem As System.Windows.Forms.Label
    Public WithEvents lblSystemValues As System.Windows.Forms.Label
    Public WithEvents lin_HorizontalLine1 As System.Windows.Forms.Label
End Class
