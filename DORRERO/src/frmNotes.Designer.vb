<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNotes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNotes))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lstStrFiles = New System.Windows.Forms.ListBox
        Me.lblNotesText = New System.Windows.Forms.Label
        Me.lblStrFile = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.cmdCopy = New OblaRo.GARMETIXBtn
        Me.cmdNotes = New OblaRo.GARMETIXBtn
        Me.cmdListInfo = New OblaRo.GARMETIXBtn
        Me.cmdPrint = New OblaRo.GARMETIXBtn
        Me.cmdSave = New OblaRo.GARMETIXBtn
        Me.cmdHelp = New OblaRo.GARMETIXBtn
        Me.cmdBack = New OblaRo.GARMETIXBtn
        Me.txtNotes = New System.Windows.Forms.WebBrowser
        Me.cmdSaveXML = New OblaRo.GARMETIXBtn
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        '
        'lstStrFiles
        '
        Me.lstStrFiles.BackColor = System.Drawing.Color.White
        Me.lstStrFiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstStrFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstStrFiles.ForeColor = System.Drawing.Color.Black
        Me.lstStrFiles.Location = New System.Drawing.Point(24, 24)
        Me.lstStrFiles.Name = "lstStrFiles"
        Me.lstStrFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstStrFiles.Size = New System.Drawing.Size(121, 277)
        Me.lstStrFiles.Sorted = True
        Me.lstStrFiles.TabIndex = 1
        '
        'lblNotesText
        '
        Me.lblNotesText.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblNotesText.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNotesText.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNotesText.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotesText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNotesText.Location = New System.Drawing.Point(168, 8)
        Me.lblNotesText.Name = "lblNotesText"
        Me.lblNotesText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNotesText.Size = New System.Drawing.Size(457, 17)
        Me.lblNotesText.TabIndex = 4
        Me.lblNotesText.Text = "Label for Notes and Design Info"
        Me.lblNotesText.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblStrFile
        '
        Me.lblStrFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblStrFile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStrFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStrFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStrFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStrFile.Location = New System.Drawing.Point(24, 8)
        Me.lblStrFile.Name = "lblStrFile"
        Me.lblStrFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStrFile.Size = New System.Drawing.Size(121, 17)
        Me.lblStrFile.TabIndex = 2
        Me.lblStrFile.Text = "Section Names"
        Me.lblStrFile.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "C:\0DorreRo.May\SetupForFEDFAA\DorreRo.chm"
        '
        'cmdCopy
        '
        Me.cmdCopy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopy.ForeColor = System.Drawing.Color.Brown
        Me.cmdCopy.Location = New System.Drawing.Point(566, 394)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(57, 41)
        Me.cmdCopy.TabIndex = 46
        Me.cmdCopy.Text = "&Copy"
        Me.cmdCopy.tpText = Nothing
        '
        'cmdNotes
        '
        Me.cmdNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNotes.ForeColor = System.Drawing.Color.Brown
        Me.cmdNotes.Location = New System.Drawing.Point(493, 394)
        Me.cmdNotes.Name = "cmdNotes"
        Me.cmdNotes.Size = New System.Drawing.Size(65, 41)
        Me.cmdNotes.TabIndex = 47
        Me.cmdNotes.Text = "&Notes"
        Me.cmdNotes.tpText = Nothing
        '
        'cmdListInfo
        '
        Me.cmdListInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdListInfo.ForeColor = System.Drawing.Color.Brown
        Me.cmdListInfo.Location = New System.Drawing.Point(396, 394)
        Me.cmdListInfo.Name = "cmdListInfo"
        Me.cmdListInfo.Size = New System.Drawing.Size(89, 41)
        Me.cmdListInfo.TabIndex = 48
        Me.cmdListInfo.Text = "Design &Info"
        Me.cmdListInfo.tpText = Nothing
        '
        'cmdPrint
        '
        Me.cmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.ForeColor = System.Drawing.Color.Brown
        Me.cmdPrint.Location = New System.Drawing.Point(323, 394)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(65, 41)
        Me.cmdPrint.TabIndex = 49
        Me.cmdPrint.Text = "&Print"
        Me.cmdPrint.tpText = Nothing
        '
        'cmdSave
        '
        Me.cmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.Brown
        Me.cmdSave.Location = New System.Drawing.Point(258, 394)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(57, 41)
        Me.cmdSave.TabIndex = 50
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.tpText = Nothing
        '
        'cmdHelp
        '
        Me.cmdHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.ForeColor = System.Drawing.Color.Brown
        Me.cmdHelp.Location = New System.Drawing.Point(57, 334)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(57, 41)
        Me.cmdHelp.TabIndex = 51
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.tpText = Nothing
        '
        'cmdBack
        '
        Me.cmdBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.ForeColor = System.Drawing.Color.Brown
        Me.cmdBack.Location = New System.Drawing.Point(48, 394)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(73, 41)
        Me.cmdBack.TabIndex = 52
        Me.cmdBack.Text = "&Back"
        Me.cmdBack.tpText = Nothing
        '
        'txtNotes
        '
        Me.txtNotes.AllowWebBrowserDrop = False
        Me.txtNotes.Location = New System.Drawing.Point(168, 24)
        Me.txtNotes.MinimumSize = New System.Drawing.Size(20, 20)
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(457, 360)
        Me.txtNotes.TabIndex = 53
        Me.txtNotes.Url = New System.Uri("", System.UriKind.Relative)
        '
        'cmdSaveXML
        '
        Me.cmdSaveXML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveXML.ForeColor = System.Drawing.Color.Brown
        Me.cmdSaveXML.Location = New System.Drawing.Point(168, 394)
        Me.cmdSaveXML.Name = "cmdSaveXML"
        Me.cmdSaveXML.Size = New System.Drawing.Size(81, 41)
        Me.cmdSaveXML.TabIndex = 46
        Me.cmdSaveXML.Text = "Save &XML"
        Me.cmdSaveXML.tpText = Nothing
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(420, 187)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(169, 130)
        Me.RichTextBox1.TabIndex = 54
        Me.RichTextBox1.Text = ""
        '
        'frmNotes
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(633, 454)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdListInfo)
        Me.Controls.Add(Me.cmdNotes)
        Me.Controls.Add(Me.cmdSaveXML)
        Me.Controls.Add(Me.cmdCopy)
        Me.Controls.Add(Me.lstStrFiles)
        Me.Controls.Add(Me.lblNotesText)
        Me.Controls.Add(Me.lblStrFile)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(124, 150)
        Me.MaximizeBox = False
        Me.Name = "frmNotes"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Notes and Information for the Current Section"
        Me.ResumeLayout(False)

    End Sub
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents lstStrFiles As System.Windows.Forms.ListBox
    Public WithEvents lblNotesText As System.Windows.Forms.Label
    Public WithEvents lblStrFile As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents cmdCopy As OblaRo.GARMETIXBtn
    Friend WithEvents cmdNotes As OblaRo.GARMETIXBtn
    Friend WithEvents cmdListInfo As OblaRo.GARMETIXBtn
    Friend WithEvents cmdPrint As OblaRo.GARMETIXBtn
    Friend WithEvents cmdSave As OblaRo.GARMETIXBtn
    Friend WithEvents cmdBack As OblaRo.GARMETIXBtn
    Friend WithEvents txtNotes As System.Windows.Forms.WebBrowser
    Friend WithEvents cmdSaveXML As OblaRo.GARMETIXBtn
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents cmdHelp As OblaRo.GARMETIXBtn
End Class
