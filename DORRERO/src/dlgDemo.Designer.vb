<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgDemo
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
        Me.cmdDelay = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdAircraft = New System.Windows.Forms.Button()
        Me.cmdStructure = New System.Windows.Forms.Button()
        Me.cmdOrganize = New System.Windows.Forms.Button()
        Me.FormText = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdDelay
        '
        Me.cmdDelay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelay.Location = New System.Drawing.Point(185, 115)
        Me.cmdDelay.Name = "cmdDelay"
        Me.cmdDelay.Size = New System.Drawing.Size(94, 23)
        Me.cmdDelay.TabIndex = 11
        Me.cmdDelay.Text = "Change &Delay"
        Me.cmdDelay.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(101, 115)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(15, 115)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 9
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdAircraft
        '
        Me.cmdAircraft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAircraft.Location = New System.Drawing.Point(195, 84)
        Me.cmdAircraft.Name = "cmdAircraft"
        Me.cmdAircraft.Size = New System.Drawing.Size(75, 23)
        Me.cmdAircraft.TabIndex = 8
        Me.cmdAircraft.Text = "&Airplane"
        Me.cmdAircraft.UseVisualStyleBackColor = True
        '
        'cmdStructure
        '
        Me.cmdStructure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStructure.Location = New System.Drawing.Point(101, 84)
        Me.cmdStructure.Name = "cmdStructure"
        Me.cmdStructure.Size = New System.Drawing.Size(75, 23)
        Me.cmdStructure.TabIndex = 7
        Me.cmdStructure.Text = "&Structure"
        Me.cmdStructure.UseVisualStyleBackColor = True
        '
        'cmdOrganize
        '
        Me.cmdOrganize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOrganize.Location = New System.Drawing.Point(15, 84)
        Me.cmdOrganize.Name = "cmdOrganize"
        Me.cmdOrganize.Size = New System.Drawing.Size(75, 23)
        Me.cmdOrganize.TabIndex = 6
        Me.cmdOrganize.Text = "&Organize"
        Me.cmdOrganize.UseVisualStyleBackColor = True
        '
        'FormText
        '
        Me.FormText.AutoSize = True
        Me.FormText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormText.Location = New System.Drawing.Point(0, 0)
        Me.FormText.Name = "FormText"
        Me.FormText.Size = New System.Drawing.Size(133, 16)
        Me.FormText.TabIndex = 12
        Me.FormText.Text = "Demo Dialog Text"
        '
        'dlgDemo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(295, 152)
        Me.ControlBox = False
        Me.Controls.Add(Me.FormText)
        Me.Controls.Add(Me.cmdDelay)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdAircraft)
        Me.Controls.Add(Me.cmdStructure)
        Me.Controls.Add(Me.cmdOrganize)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgDemo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Demo Dialog Box"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdDelay As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdAircraft As System.Windows.Forms.Button
    Friend WithEvents cmdStructure As System.Windows.Forms.Button
    Friend WithEvents cmdOrganize As System.Windows.Forms.Button
    Friend WithEvents FormText As System.Windows.Forms.Label
End Class
