<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CharSetEditor
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pPreview = New System.Windows.Forms.Panel()
        Me.pControls = New System.Windows.Forms.Panel()
        Me.lblEncoding = New System.Windows.Forms.Label()
        Me.selEncoding = New System.Windows.Forms.ComboBox()
        Me.btnEndFontEdit = New TorvoNor.SpecialButton()
        Me.btnSaveFntFile = New TorvoNor.SpecialButton()
        Me.btnImport = New TorvoNor.SpecialButton()
        Me.btnExport = New TorvoNor.SpecialButton()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.pControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'pPreview
        '
        Me.pPreview.AutoScroll = True
        Me.pPreview.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pPreview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pPreview.Location = New System.Drawing.Point(0, 0)
        Me.pPreview.Name = "pPreview"
        Me.pPreview.Size = New System.Drawing.Size(938, 411)
        Me.pPreview.TabIndex = 10036
        '
        'pControls
        '
        Me.pControls.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pControls.Controls.Add(Me.btnImport)
        Me.pControls.Controls.Add(Me.btnExport)
        Me.pControls.Controls.Add(Me.lblEncoding)
        Me.pControls.Controls.Add(Me.selEncoding)
        Me.pControls.Controls.Add(Me.btnEndFontEdit)
        Me.pControls.Controls.Add(Me.btnSaveFntFile)
        Me.pControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pControls.Location = New System.Drawing.Point(0, 366)
        Me.pControls.Name = "pControls"
        Me.pControls.Size = New System.Drawing.Size(938, 45)
        Me.pControls.TabIndex = 0
        '
        'lblEncoding
        '
        Me.lblEncoding.BackColor = System.Drawing.Color.Transparent
        Me.lblEncoding.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEncoding.ForeColor = System.Drawing.Color.Yellow
        Me.lblEncoding.Location = New System.Drawing.Point(145, 15)
        Me.lblEncoding.Name = "lblEncoding"
        Me.lblEncoding.Size = New System.Drawing.Size(75, 16)
        Me.lblEncoding.TabIndex = 10043
        Me.lblEncoding.Text = "Encoding:"
        Me.lblEncoding.Visible = False
        '
        'selEncoding
        '
        Me.selEncoding.BackColor = System.Drawing.Color.White
        Me.selEncoding.Cursor = System.Windows.Forms.Cursors.Hand
        Me.selEncoding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.selEncoding.DropDownWidth = 400
        Me.selEncoding.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.selEncoding.FormattingEnabled = True
        Me.selEncoding.Location = New System.Drawing.Point(224, 14)
        Me.selEncoding.Name = "selEncoding"
        Me.selEncoding.Size = New System.Drawing.Size(250, 21)
        Me.selEncoding.TabIndex = 10042
        Me.selEncoding.Visible = False
        '
        'btnEndFontEdit
        '
        Me.btnEndFontEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEndFontEdit.AutoSize = True
        Me.btnEndFontEdit.BackImage = Nothing
        Me.btnEndFontEdit.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnEndFontEdit.CheckedColorA = System.Drawing.Color.Maroon
        Me.btnEndFontEdit.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnEndFontEdit.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnEndFontEdit.CheckedImage = Nothing
        Me.btnEndFontEdit.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnEndFontEdit.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnEndFontEdit.ClickedColorB = System.Drawing.Color.Gray
        Me.btnEndFontEdit.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnEndFontEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEndFontEdit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnEndFontEdit.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnEndFontEdit.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnEndFontEdit.DisabledColorB = System.Drawing.Color.Gray
        Me.btnEndFontEdit.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnEndFontEdit.Enabled = False
        Me.btnEndFontEdit.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnEndFontEdit.ForeColor = System.Drawing.Color.White
        Me.btnEndFontEdit.HoverBorderColor = System.Drawing.Color.Black
        Me.btnEndFontEdit.HoverColorA = System.Drawing.Color.Maroon
        Me.btnEndFontEdit.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnEndFontEdit.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnEndFontEdit.Image = Nothing
        Me.btnEndFontEdit.Location = New System.Drawing.Point(607, 3)
        Me.btnEndFontEdit.Name = "btnEndFontEdit"
        Me.btnEndFontEdit.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnEndFontEdit.NormalColorB = System.Drawing.Color.Maroon
        Me.btnEndFontEdit.RadioButtonGroup = Nothing
        Me.btnEndFontEdit.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnEndFontEdit.Size = New System.Drawing.Size(100, 35)
        Me.btnEndFontEdit.TabIndex = 10041
        Me.btnEndFontEdit.Text = "Return"
        Me.btnEndFontEdit.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'btnSaveFntFile
        '
        Me.btnSaveFntFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSaveFntFile.AutoSize = True
        Me.btnSaveFntFile.BackImage = Nothing
        Me.btnSaveFntFile.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnSaveFntFile.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnSaveFntFile.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSaveFntFile.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnSaveFntFile.CheckedImage = Nothing
        Me.btnSaveFntFile.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnSaveFntFile.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnSaveFntFile.ClickedColorB = System.Drawing.Color.Gray
        Me.btnSaveFntFile.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnSaveFntFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSaveFntFile.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSaveFntFile.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnSaveFntFile.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnSaveFntFile.DisabledColorB = System.Drawing.Color.Gray
        Me.btnSaveFntFile.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnSaveFntFile.Enabled = False
        Me.btnSaveFntFile.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveFntFile.ForeColor = System.Drawing.Color.White
        Me.btnSaveFntFile.HoverBorderColor = System.Drawing.Color.Black
        Me.btnSaveFntFile.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnSaveFntFile.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSaveFntFile.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnSaveFntFile.Image = Nothing
        Me.btnSaveFntFile.IsDefault = True
        Me.btnSaveFntFile.Location = New System.Drawing.Point(501, 3)
        Me.btnSaveFntFile.Name = "btnSaveFntFile"
        Me.btnSaveFntFile.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSaveFntFile.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnSaveFntFile.RadioButtonGroup = Nothing
        Me.btnSaveFntFile.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnSaveFntFile.Size = New System.Drawing.Size(100, 35)
        Me.btnSaveFntFile.TabIndex = 10040
        Me.btnSaveFntFile.Text = "Save"
        Me.btnSaveFntFile.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'btnImport
        '
        Me.btnImport.BackImage = Nothing
        Me.btnImport.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnImport.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnImport.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImport.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnImport.CheckedImage = Nothing
        Me.btnImport.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnImport.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnImport.ClickedColorB = System.Drawing.Color.Gray
        Me.btnImport.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnImport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnImport.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnImport.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnImport.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnImport.DisabledColorB = System.Drawing.Color.Gray
        Me.btnImport.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnImport.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnImport.ForeColor = System.Drawing.Color.White
        Me.btnImport.HoverBorderColor = System.Drawing.Color.Black
        Me.btnImport.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnImport.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImport.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnImport.Image = Nothing
        Me.btnImport.IsDefault = True
        Me.btnImport.Location = New System.Drawing.Point(823, 10)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImport.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnImport.RadioButtonGroup = Nothing
        Me.btnImport.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnImport.Size = New System.Drawing.Size(100, 25)
        Me.btnImport.TabIndex = 10045
        Me.btnImport.Text = "< Import"
        Me.btnImport.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'btnExport
        '
        Me.btnExport.BackImage = Nothing
        Me.btnExport.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnExport.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnExport.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnExport.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnExport.CheckedImage = Nothing
        Me.btnExport.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnExport.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnExport.ClickedColorB = System.Drawing.Color.Gray
        Me.btnExport.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnExport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExport.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnExport.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnExport.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnExport.DisabledColorB = System.Drawing.Color.Gray
        Me.btnExport.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnExport.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnExport.ForeColor = System.Drawing.Color.White
        Me.btnExport.HoverBorderColor = System.Drawing.Color.Black
        Me.btnExport.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnExport.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnExport.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnExport.Image = Nothing
        Me.btnExport.IsDefault = True
        Me.btnExport.Location = New System.Drawing.Point(717, 10)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnExport.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnExport.RadioButtonGroup = Nothing
        Me.btnExport.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnExport.Size = New System.Drawing.Size(100, 25)
        Me.btnExport.TabIndex = 10044
        Me.btnExport.Text = "Export >"
        Me.btnExport.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "FNT"
        Me.SaveFileDialog1.Filter = "Font Files(*.fnt)|*.fnt|All Files (*.*)|*.*"
        Me.SaveFileDialog1.RestoreDirectory = True
        Me.SaveFileDialog1.Title = "Export System Font"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "Font.fnt"
        Me.OpenFileDialog1.Filter = "Font Files(*.fnt)|*.fnt|All Files (*.*)|*.*"
        Me.OpenFileDialog1.RestoreDirectory = True
        Me.OpenFileDialog1.Title = "Import Custom Font"
        '
        'CharSetEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pPreview)
        Me.Controls.Add(Me.pControls)
        Me.Name = "CharSetEditor"
        Me.Size = New System.Drawing.Size(938, 411)
        Me.pControls.ResumeLayout(False)
        Me.pControls.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pPreview As System.Windows.Forms.Panel
    Friend WithEvents pControls As System.Windows.Forms.Panel
    Friend WithEvents lblEncoding As System.Windows.Forms.Label
    Friend WithEvents selEncoding As System.Windows.Forms.ComboBox
    Friend WithEvents btnEndFontEdit As TorvoNor.SpecialButton
    Friend WithEvents btnSaveFntFile As TorvoNor.SpecialButton
    Friend WithEvents btnImport As TorvoNor.SpecialButton
    Friend WithEvents btnExport As TorvoNor.SpecialButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
