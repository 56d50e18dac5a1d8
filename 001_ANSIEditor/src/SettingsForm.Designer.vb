<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsForm
    Inherits DialogFormTemplate

    'Form overrides dispose to clean up the component list.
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
        Me.lblFontSelector = New System.Windows.Forms.Label()
        Me.pOL = New System.Windows.Forms.FlowLayoutPanel()
        Me.rOL0 = New TorvoNor.SpecialButton()
        Me.rOL1 = New TorvoNor.SpecialButton()
        Me.rOL2 = New TorvoNor.SpecialButton()
        Me.rOL3 = New TorvoNor.SpecialButton()
        Me.rOL4 = New TorvoNor.SpecialButton()
        Me.rOL5 = New TorvoNor.SpecialButton()
        Me.rOL6 = New TorvoNor.SpecialButton()
        Me.rOL7 = New TorvoNor.SpecialButton()
        Me.rOL8 = New TorvoNor.SpecialButton()
        Me.rOL9 = New TorvoNor.SpecialButton()
        Me.rOLA = New TorvoNor.SpecialButton()
        Me.rOLB = New TorvoNor.SpecialButton()
        Me.rOLC = New TorvoNor.SpecialButton()
        Me.rOLD = New TorvoNor.SpecialButton()
        Me.rOLE = New TorvoNor.SpecialButton()
        Me.rOLF = New TorvoNor.SpecialButton()
        Me.rOLG = New TorvoNor.SpecialButton()
        Me.rOLH = New TorvoNor.SpecialButton()
        Me.rOLI = New TorvoNor.SpecialButton()
        Me.lblOutline = New System.Windows.Forms.Label()
        Me.pMRUSize = New System.Windows.Forms.Panel()
        Me.lblMRUSize = New System.Windows.Forms.Label()
        Me.txtMruSize = New System.Windows.Forms.NumericUpDown()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkShowSplash = New System.Windows.Forms.CheckBox()
        Me.lblShowSplash = New System.Windows.Forms.Label()
        Me.gSauceMeta = New System.Windows.Forms.GroupBox()
        Me.txtSauceDefaultGroup = New System.Windows.Forms.TextBox()
        Me.txtSauceDefaultArtist = New System.Windows.Forms.TextBox()
        Me.lblSauceDefaultGroup = New System.Windows.Forms.Label()
        Me.lblSauceDefaultArtist = New System.Windows.Forms.Label()
        Me.chkSauceAutoToday = New System.Windows.Forms.CheckBox()
        Me.lblSauceAutoToday = New System.Windows.Forms.Label()
        Me.pFontsCollPath = New System.Windows.Forms.Panel()
        Me.btnBrowseFolder = New TorvoNor.SpecialButton()
        Me.txtFontsCollectionPath = New System.Windows.Forms.TextBox()
        Me.lblFontsCollectionPath = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnBrowseFile = New TorvoNor.SpecialButton()
        Me.txtFontsBackupLocation = New System.Windows.Forms.TextBox()
        Me.lblFontsBackupLocation = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkIconMode = New System.Windows.Forms.CheckBox()
        Me.lblFontEditorIconMode = New System.Windows.Forms.Label()
        Me.pExists = New System.Windows.Forms.Panel()
        Me.lblExists = New System.Windows.Forms.Label()
        Me.rExistsRen = New System.Windows.Forms.RadioButton()
        Me.rExistsSkip = New System.Windows.Forms.RadioButton()
        Me.rExistsOver = New System.Windows.Forms.RadioButton()
        Me.rExistsAsk = New System.Windows.Forms.RadioButton()
        Me.rExistsDupe = New System.Windows.Forms.RadioButton()
        Me.AskConfirmation = New TorvoNor.SpecialButton()
        Me.pOL.SuspendLayout()
        Me.pMRUSize.SuspendLayout()
        CType(Me.txtMruSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.gSauceMeta.SuspendLayout()
        Me.pFontsCollPath.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pExists.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblFontSelector
        '
        Me.lblFontSelector.BackColor = System.Drawing.Color.Transparent
        Me.lblFontSelector.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblFontSelector.ForeColor = System.Drawing.Color.Cyan
        Me.lblFontSelector.Location = New System.Drawing.Point(12, 9)
        Me.lblFontSelector.Name = "lblFontSelector"
        Me.lblFontSelector.Size = New System.Drawing.Size(300, 30)
        Me.lblFontSelector.TabIndex = 10003
        Me.lblFontSelector.Text = "Program Settings"
        Me.lblFontSelector.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFontSelector.UseMnemonic = False
        '
        'pOL
        '
        Me.pOL.BackColor = System.Drawing.Color.Transparent
        Me.pOL.Controls.Add(Me.rOL0)
        Me.pOL.Controls.Add(Me.rOL1)
        Me.pOL.Controls.Add(Me.rOL2)
        Me.pOL.Controls.Add(Me.rOL3)
        Me.pOL.Controls.Add(Me.rOL4)
        Me.pOL.Controls.Add(Me.rOL5)
        Me.pOL.Controls.Add(Me.rOL6)
        Me.pOL.Controls.Add(Me.rOL7)
        Me.pOL.Controls.Add(Me.rOL8)
        Me.pOL.Controls.Add(Me.rOL9)
        Me.pOL.Controls.Add(Me.rOLA)
        Me.pOL.Controls.Add(Me.rOLB)
        Me.pOL.Controls.Add(Me.rOLC)
        Me.pOL.Controls.Add(Me.rOLD)
        Me.pOL.Controls.Add(Me.rOLE)
        Me.pOL.Controls.Add(Me.rOLF)
        Me.pOL.Controls.Add(Me.rOLG)
        Me.pOL.Controls.Add(Me.rOLH)
        Me.pOL.Controls.Add(Me.rOLI)
        Me.pOL.Location = New System.Drawing.Point(12, 71)
        Me.pOL.Name = "pOL"
        Me.pOL.Size = New System.Drawing.Size(524, 105)
        Me.pOL.TabIndex = 10005
        '
        'rOL0
        '
        Me.rOL0.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL0.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.rOL0.BackImage = My.Resources.Resources.OL00
        Me.rOL0.CheckedBorder3D = True
        Me.rOL0.CheckedBorderColor = System.Drawing.Color.Black
        Me.rOL0.CheckedColorA = System.Drawing.Color.Olive
        Me.rOL0.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL0.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rOL0.CheckedImage = My.Resources.Resources.OL00
        Me.rOL0.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL0.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rOL0.ClickedColorA = System.Drawing.Color.Yellow
        Me.rOL0.ClickedColorB = System.Drawing.Color.Gray
        Me.rOL0.ClickedForeColor = System.Drawing.Color.Blue
        Me.rOL0.ControlStyle = TorvoNor.SpecialButton.eControlStyle.RadioButton
        Me.rOL0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rOL0.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rOL0.DisabledBorderColor = System.Drawing.Color.Black
        Me.rOL0.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL0.DisabledColorB = System.Drawing.Color.Gray
        Me.rOL0.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rOL0.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rOL0.ForeColor = System.Drawing.Color.White
        Me.rOL0.HoverBorderColor = System.Drawing.Color.Black
        Me.rOL0.HoverColorA = System.Drawing.Color.Silver
        Me.rOL0.HoverColorB = System.Drawing.Color.Gray
        Me.rOL0.HoverForeColor = System.Drawing.Color.Yellow
        Me.rOL0.Image = Nothing
        Me.rOL0.IsDefault = True
        Me.rOL0.Location = New System.Drawing.Point(3, 3)
        Me.rOL0.Name = "rOL0"
        Me.rOL0.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rOL0.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.rOL0.RadioButtonGroup = Me.pOL
        Me.rOL0.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rOL0.Size = New System.Drawing.Size(46, 46)
        Me.rOL0.TabIndex = 1
        Me.rOL0.Tag = "0"
        Me.rOL0.Text = "0"
        Me.rOL0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rOL0.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'rOL1
        '
        Me.rOL1.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.rOL1.BackImage = My.Resources.Resources.OL01
        Me.rOL1.CheckedBorder3D = True
        Me.rOL1.CheckedBorderColor = System.Drawing.Color.Black
        Me.rOL1.CheckedColorA = System.Drawing.Color.Olive
        Me.rOL1.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL1.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rOL1.CheckedImage = My.Resources.Resources.OL01
        Me.rOL1.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL1.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rOL1.ClickedColorA = System.Drawing.Color.Yellow
        Me.rOL1.ClickedColorB = System.Drawing.Color.Gray
        Me.rOL1.ClickedForeColor = System.Drawing.Color.Blue
        Me.rOL1.ControlStyle = TorvoNor.SpecialButton.eControlStyle.RadioButton
        Me.rOL1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rOL1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rOL1.DisabledBorderColor = System.Drawing.Color.Black
        Me.rOL1.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL1.DisabledColorB = System.Drawing.Color.Gray
        Me.rOL1.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rOL1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rOL1.ForeColor = System.Drawing.Color.White
        Me.rOL1.HoverBorderColor = System.Drawing.Color.Black
        Me.rOL1.HoverColorA = System.Drawing.Color.Silver
        Me.rOL1.HoverColorB = System.Drawing.Color.Gray
        Me.rOL1.HoverForeColor = System.Drawing.Color.Yellow
        Me.rOL1.Image = Nothing
        Me.rOL1.IsDefault = True
        Me.rOL1.Location = New System.Drawing.Point(55, 3)
        Me.rOL1.Name = "rOL1"
        Me.rOL1.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rOL1.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.rOL1.RadioButtonGroup = Me.pOL
        Me.rOL1.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rOL1.Size = New System.Drawing.Size(46, 46)
        Me.rOL1.TabIndex = 2
        Me.rOL1.Tag = "1"
        Me.rOL1.Text = "1"
        Me.rOL1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rOL1.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'rOL2
        '
        Me.rOL2.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.rOL2.BackImage = My.Resources.Resources.OL02
        Me.rOL2.CheckedBorder3D = True
        Me.rOL2.CheckedBorderColor = System.Drawing.Color.Black
        Me.rOL2.CheckedColorA = System.Drawing.Color.Olive
        Me.rOL2.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL2.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rOL2.CheckedImage = My.Resources.Resources.OL02
        Me.rOL2.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL2.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rOL2.ClickedColorA = System.Drawing.Color.Yellow
        Me.rOL2.ClickedColorB = System.Drawing.Color.Gray
        Me.rOL2.ClickedForeColor = System.Drawing.Color.Blue
        Me.rOL2.ControlStyle = TorvoNor.SpecialButton.eControlStyle.RadioButton
        Me.rOL2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rOL2.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rOL2.DisabledBorderColor = System.Drawing.Color.Black
        Me.rOL2.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL2.DisabledColorB = System.Drawing.Color.Gray
        Me.rOL2.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rOL2.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rOL2.ForeColor = System.Drawing.Color.White
        Me.rOL2.HoverBorderColor = System.Drawing.Color.Black
        Me.rOL2.HoverColorA = System.Drawing.Color.Silver
        Me.rOL2.HoverColorB = System.Drawing.Color.Gray
        Me.rOL2.HoverForeColor = System.Drawing.Color.Yellow
        Me.rOL2.Image = Nothing
        Me.rOL2.IsDefault = True
        Me.rOL2.Location = New System.Drawing.Point(107, 3)
        Me.rOL2.Name = "rOL2"
        Me.rOL2.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rOL2.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.rOL2.RadioButtonGroup = Me.pOL
        Me.rOL2.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rOL2.Size = New System.Drawing.Size(46, 46)
        Me.rOL2.TabIndex = 3
        Me.rOL2.Tag = "2"
        Me.rOL2.Text = "2"
        Me.rOL2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rOL2.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'rOL3
        '
        Me.rOL3.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.rOL3.BackImage = My.Resources.Resources.OL03
        Me.rOL3.CheckedBorder3D = True
        Me.rOL3.CheckedBorderColor = System.Drawing.Color.Black
        Me.rOL3.CheckedColorA = System.Drawing.Color.Olive
        Me.rOL3.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL3.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rOL3.CheckedImage = My.Resources.Resources.OL03
        Me.rOL3.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL3.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rOL3.ClickedColorA = System.Drawing.Color.Yellow
        Me.rOL3.ClickedColorB = System.Drawing.Color.Gray
        Me.rOL3.ClickedForeColor = System.Drawing.Color.Blue
        Me.rOL3.ControlStyle = TorvoNor.SpecialButton.eControlStyle.RadioButton
        Me.rOL3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rOL3.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rOL3.DisabledBorderColor = System.Drawing.Color.Black
        Me.rOL3.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL3.DisabledColorB = System.Drawing.Color.Gray
        Me.rOL3.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rOL3.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rOL3.ForeColor = System.Drawing.Color.White
        Me.rOL3.HoverBorderColor = System.Drawing.Color.Black
        Me.rOL3.HoverColorA = System.Drawing.Color.Silver
        Me.rOL3.HoverColorB = System.Drawing.Color.Gray
        Me.rOL3.HoverForeColor = System.Drawing.Color.Yellow
        Me.rOL3.Image = Nothing
        Me.rOL3.IsDefault = True
        Me.rOL3.Location = New System.Drawing.Point(159, 3)
        Me.rOL3.Name = "rOL3"
        Me.rOL3.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rOL3.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.rOL3.RadioButtonGroup = Me.pOL
        Me.rOL3.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rOL3.Size = New System.Drawing.Size(46, 46)
        Me.rOL3.TabIndex = 4
        Me.rOL3.Tag = "3"
        Me.rOL3.Text = "3"
        Me.rOL3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rOL3.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'rOL4
        '
        Me.rOL4.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.rOL4.BackImage = My.Resources.Resources.OL04
        Me.rOL4.CheckedBorder3D = True
        Me.rOL4.CheckedBorderColor = System.Drawing.Color.Black
        Me.rOL4.CheckedColorA = System.Drawing.Color.Olive
        Me.rOL4.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL4.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rOL4.CheckedImage = My.Resources.Resources.OL04
        Me.rOL4.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL4.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rOL4.ClickedColorA = System.Drawing.Color.Yellow
        Me.rOL4.ClickedColorB = System.Drawing.Color.Gray
        Me.rOL4.ClickedForeColor = System.Drawing.Color.Blue
        Me.rOL4.ControlStyle = TorvoNor.SpecialButton.eControlStyle.RadioButton
        Me.rOL4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rOL4.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rOL4.DisabledBorderColor = System.Drawing.Color.Black
        Me.rOL4.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL4.DisabledColorB = System.Drawing.Color.Gray
        Me.rOL4.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rOL4.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rOL4.ForeColor = System.Drawing.Color.White
        Me.rOL4.HoverBorderColor = System.Drawing.Color.Black
        Me.rOL4.HoverColorA = System.Drawing.Color.Silver
        Me.rOL4.HoverColorB = System.Drawing.Color.Gray
        Me.rOL4.HoverForeColor = System.Drawing.Color.Yellow
        Me.rOL4.Image = Nothing
        Me.rOL4.IsDefault = True
        Me.rOL4.Location = New System.Drawing.Point(211, 3)
        Me.rOL4.Name = "rOL4"
        Me.rOL4.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rOL4.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.rOL4.RadioButtonGroup = Me.pOL
        Me.rOL4.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rOL4.Size = New System.Drawing.Size(46, 46)
        Me.rOL4.TabIndex = 5
        Me.rOL4.Tag = "4"
        Me.rOL4.Text = "4"
        Me.rOL4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rOL4.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'rOL5
        '
        Me.rOL5.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.rOL5.BackImage = My.Resources.Resources.OL05
        Me.rOL5.CheckedBorder3D = True
        Me.rOL5.CheckedBorderColor = System.Drawing.Color.Black
        Me.rOL5.CheckedColorA = System.Drawing.Color.Olive
        Me.rOL5.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL5.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rOL5.CheckedImage = My.Resources.Resources.OL05
        Me.rOL5.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL5.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rOL5.ClickedColorA = System.Drawing.Color.Yellow
        Me.rOL5.ClickedColorB = System.Drawing.Color.Gray
        Me.rOL5.ClickedForeColor = System.Drawing.Color.Blue
        Me.rOL5.ControlStyle = TorvoNor.SpecialButton.eControlStyle.RadioButton
        Me.rOL5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rOL5.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rOL5.DisabledBorderColor = System.Drawing.Color.Black
        Me.rOL5.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL5.DisabledColorB = System.Drawing.Color.Gray
        Me.rOL5.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rOL5.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rOL5.ForeColor = System.Drawing.Color.White
        Me.rOL5.HoverBorderColor = System.Drawing.Color.Black
        Me.rOL5.HoverColorA = System.Drawing.Color.Silver
        Me.rOL5.HoverColorB = System.Drawing.Color.Gray
        Me.rOL5.HoverForeColor = System.Drawing.Color.Yellow
        Me.rOL5.Image = Nothing
        Me.rOL5.IsDefault = True
        Me.rOL5.Location = New System.Drawing.Point(263, 3)
        Me.rOL5.Name = "rOL5"
        Me.rOL5.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rOL5.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.rOL5.RadioButtonGroup = Me.pOL
        Me.rOL5.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rOL5.Size = New System.Drawing.Size(46, 46)
        Me.rOL5.TabIndex = 6
        Me.rOL5.Tag = "5"
        Me.rOL5.Text = "5"
        Me.rOL5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rOL5.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'rOL6
        '
        Me.rOL6.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.rOL6.BackImage = My.Resources.Resources.OL06
        Me.rOL6.CheckedBorder3D = True
        Me.rOL6.CheckedBorderColor = System.Drawing.Color.Black
        Me.rOL6.CheckedColorA = System.Drawing.Color.Olive
        Me.rOL6.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL6.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rOL6.CheckedImage = My.Resources.Resources.OL06
        Me.rOL6.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL6.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rOL6.ClickedColorA = System.Drawing.Color.Yellow
        Me.rOL6.ClickedColorB = System.Drawing.Color.Gray
        Me.rOL6.ClickedForeColor = System.Drawing.Color.Blue
        Me.rOL6.ControlStyle = TorvoNor.SpecialButton.eControlStyle.RadioButton
        Me.rOL6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rOL6.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rOL6.DisabledBorderColor = System.Drawing.Color.Black
        Me.rOL6.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL6.DisabledColorB = System.Drawing.Color.Gray
        Me.rOL6.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rOL6.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rOL6.ForeColor = System.Drawing.Color.White
        Me.rOL6.HoverBorderColor = System.Drawing.Color.Black
        Me.rOL6.HoverColorA = System.Drawing.Color.Silver
        Me.rOL6.HoverColorB = System.Drawing.Color.Gray
        Me.rOL6.HoverForeColor = System.Drawing.Color.Yellow
        Me.rOL6.Image = Nothing
        Me.rOL6.IsDefault = True
        Me.rOL6.Location = New System.Drawing.Point(315, 3)
        Me.rOL6.Name = "rOL6"
        Me.rOL6.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rOL6.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.rOL6.RadioButtonGroup = Me.pOL
        Me.rOL6.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rOL6.Size = New System.Drawing.Size(46, 46)
        Me.rOL6.TabIndex = 7
        Me.rOL6.Tag = "6"
        Me.rOL6.Text = "6"
        Me.rOL6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rOL6.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'rOL7
        '
        Me.rOL7.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.rOL7.BackImage = My.Resources.Resources.OL07
        Me.rOL7.CheckedBorder3D = True
        Me.rOL7.CheckedBorderColor = System.Drawing.Color.Black
        Me.rOL7.CheckedColorA = System.Drawing.Color.Olive
        Me.rOL7.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL7.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rOL7.CheckedImage = My.Resources.Resources.OL07
        Me.rOL7.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL7.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rOL7.ClickedColorA = System.Drawing.Color.Yellow
        Me.rOL7.ClickedColorB = System.Drawing.Color.Gray
        Me.rOL7.ClickedForeColor = System.Drawing.Color.Blue
        Me.rOL7.ControlStyle = TorvoNor.SpecialButton.eControlStyle.RadioButton
        Me.rOL7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rOL7.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rOL7.DisabledBorderColor = System.Drawing.Color.Black
        Me.rOL7.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL7.DisabledColorB = System.Drawing.Color.Gray
        Me.rOL7.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rOL7.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rOL7.ForeColor = System.Drawing.Color.White
        Me.rOL7.HoverBorderColor = System.Drawing.Color.Black
        Me.rOL7.HoverColorA = System.Drawing.Color.Silver
        Me.rOL7.HoverColorB = System.Drawing.Color.Gray
        Me.rOL7.HoverForeColor = System.Drawing.Color.Yellow
        Me.rOL7.Image = Nothing
        Me.rOL7.IsDefault = True
        Me.rOL7.Location = New System.Drawing.Point(367, 3)
        Me.rOL7.Name = "rOL7"
        Me.rOL7.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rOL7.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.rOL7.RadioButtonGroup = Me.pOL
        Me.rOL7.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rOL7.Size = New System.Drawing.Size(46, 46)
        Me.rOL7.TabIndex = 8
        Me.rOL7.Tag = "7"
        Me.rOL7.Text = "7"
        Me.rOL7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rOL7.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'rOL8
        '
        Me.rOL8.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.rOL8.BackImage = My.Resources.Resources.OL08
        Me.rOL8.CheckedBorder3D = True
        Me.rOL8.CheckedBorderColor = System.Drawing.Color.Black
        Me.rOL8.CheckedColorA = System.Drawing.Color.Olive
        Me.rOL8.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL8.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rOL8.CheckedImage = My.Resources.Resources.OL08
        Me.rOL8.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL8.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rOL8.ClickedColorA = System.Drawing.Color.Yellow
        Me.rOL8.ClickedColorB = System.Drawing.Color.Gray
        Me.rOL8.ClickedForeColor = System.Drawing.Color.Blue
        Me.rOL8.ControlStyle = TorvoNor.SpecialButton.eControlStyle.RadioButton
        Me.rOL8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rOL8.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rOL8.DisabledBorderColor = System.Drawing.Color.Black
        Me.rOL8.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL8.DisabledColorB = System.Drawing.Color.Gray
        Me.rOL8.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rOL8.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rOL8.ForeColor = System.Drawing.Color.White
        Me.rOL8.HoverBorderColor = System.Drawing.Color.Black
        Me.rOL8.HoverColorA = System.Drawing.Color.Silver
        Me.rOL8.HoverColorB = System.Drawing.Color.Gray
        Me.rOL8.HoverForeColor = System.Drawing.Color.Yellow
        Me.rOL8.Image = Nothing
        Me.rOL8.IsDefault = True
        Me.rOL8.Location = New System.Drawing.Point(419, 3)
        Me.rOL8.Name = "rOL8"
        Me.rOL8.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rOL8.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.rOL8.RadioButtonGroup = Me.pOL
        Me.rOL8.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rOL8.Size = New System.Drawing.Size(46, 46)
        Me.rOL8.TabIndex = 9
        Me.rOL8.Tag = "8"
        Me.rOL8.Text = "8"
        Me.rOL8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rOL8.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'rOL9
        '
        Me.rOL9.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.rOL9.BackImage = My.Resources.Resources.OL09
        Me.rOL9.Checked = True
        Me.rOL9.CheckedBorder3D = True
        Me.rOL9.CheckedBorderColor = System.Drawing.Color.Black
        Me.rOL9.CheckedColorA = System.Drawing.Color.Olive
        Me.rOL9.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL9.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rOL9.CheckedImage = My.Resources.Resources.OL09
        Me.rOL9.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOL9.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rOL9.ClickedColorA = System.Drawing.Color.Yellow
        Me.rOL9.ClickedColorB = System.Drawing.Color.Gray
        Me.rOL9.ClickedForeColor = System.Drawing.Color.Blue
        Me.rOL9.ControlStyle = TorvoNor.SpecialButton.eControlStyle.RadioButton
        Me.rOL9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rOL9.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rOL9.DisabledBorderColor = System.Drawing.Color.Black
        Me.rOL9.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOL9.DisabledColorB = System.Drawing.Color.Gray
        Me.rOL9.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rOL9.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rOL9.ForeColor = System.Drawing.Color.White
        Me.rOL9.HoverBorderColor = System.Drawing.Color.Black
        Me.rOL9.HoverColorA = System.Drawing.Color.Silver
        Me.rOL9.HoverColorB = System.Drawing.Color.Gray
        Me.rOL9.HoverForeColor = System.Drawing.Color.Yellow
        Me.rOL9.Image = Nothing
        Me.rOL9.IsDefault = True
        Me.rOL9.Location = New System.Drawing.Point(471, 3)
        Me.rOL9.Name = "rOL9"
        Me.rOL9.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rOL9.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.rOL9.RadioButtonGroup = Me.pOL
        Me.rOL9.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rOL9.Size = New System.Drawing.Size(46, 46)
        Me.rOL9.TabIndex = 10
        Me.rOL9.Tag = "9"
        Me.rOL9.Text = "9"
        Me.rOL9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rOL9.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'rOLA
        '
        Me.rOLA.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOLA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.rOLA.BackImage = My.Resources.Resources.OL10
        Me.rOLA.CheckedBorder3D = True
        Me.rOLA.CheckedBorderColor = System.Drawing.Color.Black
        Me.rOLA.CheckedColorA = System.Drawing.Color.Olive
        Me.rOLA.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOLA.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rOLA.CheckedImage = My.Resources.Resources.OL10
        Me.rOLA.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOLA.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rOLA.ClickedColorA = System.Drawing.Color.Yellow
        Me.rOLA.ClickedColorB = System.Drawing.Color.Gray
        Me.rOLA.ClickedForeColor = System.Drawing.Color.Blue
        Me.rOLA.ControlStyle = TorvoNor.SpecialButton.eControlStyle.RadioButton
        Me.rOLA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rOLA.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rOLA.DisabledBorderColor = System.Drawing.Color.Black
        Me.rOLA.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOLA.DisabledColorB = System.Drawing.Color.Gray
        Me.rOLA.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rOLA.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rOLA.ForeColor = System.Drawing.Color.White
        Me.rOLA.HoverBorderColor = System.Drawing.Color.Black
        Me.rOLA.HoverColorA = System.Drawing.Color.Silver
        Me.rOLA.HoverColorB = System.Drawing.Color.Gray
        Me.rOLA.HoverForeColor = System.Drawing.Color.Yellow
        Me.rOLA.Image = Nothing
        Me.rOLA.IsDefault = True
        Me.rOLA.Location = New System.Drawing.Point(3, 55)
        Me.rOLA.Name = "rOLA"
        Me.rOLA.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rOLA.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.rOLA.RadioButtonGroup = Me.pOL
        Me.rOLA.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rOLA.Size = New System.Drawing.Size(46, 46)
        Me.rOLA.TabIndex = 11
        Me.rOLA.Tag = "10"
        Me.rOLA.Text = "A"
        Me.rOLA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rOLA.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'rOLB
        '
        Me.rOLB.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOLB.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.rOLB.BackImage = My.Resources.Resources.OL11
        Me.rOLB.CheckedBorder3D = True
        Me.rOLB.CheckedBorderColor = System.Drawing.Color.Black
        Me.rOLB.CheckedColorA = System.Drawing.Color.Olive
        Me.rOLB.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOLB.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rOLB.CheckedImage = My.Resources.Resources.OL11
        Me.rOLB.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOLB.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rOLB.ClickedColorA = System.Drawing.Color.Yellow
        Me.rOLB.ClickedColorB = System.Drawing.Color.Gray
        Me.rOLB.ClickedForeColor = System.Drawing.Color.Blue
        Me.rOLB.ControlStyle = TorvoNor.SpecialButton.eControlStyle.RadioButton
        Me.rOLB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rOLB.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rOLB.DisabledBorderColor = System.Drawing.Color.Black
        Me.rOLB.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOLB.DisabledColorB = System.Drawing.Color.Gray
        Me.rOLB.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rOLB.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rOLB.ForeColor = System.Drawing.Color.White
        Me.rOLB.HoverBorderColor = System.Drawing.Color.Black
        Me.rOLB.HoverColorA = System.Drawing.Color.Silver
        Me.rOLB.HoverColorB = System.Drawing.Color.Gray
        Me.rOLB.HoverForeColor = System.Drawing.Color.Yellow
        Me.rOLB.Image = Nothing
        Me.rOLB.IsDefault = True
        Me.rOLB.Location = New System.Drawing.Point(55, 55)
        Me.rOLB.Name = "rOLB"
        Me.rOLB.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rOLB.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.rOLB.RadioButtonGroup = Me.pOL
        Me.rOLB.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rOLB.Size = New System.Drawing.Size(46, 46)
        Me.rOLB.TabIndex = 12
        Me.rOLB.Tag = "11"
        Me.rOLB.Text = "B"
        Me.rOLB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rOLB.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'rOLC
        '
        Me.rOLC.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOLC.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.rOLC.BackImage = My.Resources.Resources.OL12
        Me.rOLC.CheckedBorder3D = True
        Me.rOLC.CheckedBorderColor = System.Drawing.Color.Black
        Me.rOLC.CheckedColorA = System.Drawing.Color.Olive
        Me.rOLC.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOLC.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rOLC.CheckedImage = My.Resources.Resources.OL12
        Me.rOLC.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOLC.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rOLC.ClickedColorA = System.Drawing.Color.Yellow
        Me.rOLC.ClickedColorB = System.Drawing.Color.Gray
        Me.rOLC.ClickedForeColor = System.Drawing.Color.Blue
        Me.rOLC.ControlStyle = TorvoNor.SpecialButton.eControlStyle.RadioButton
        Me.rOLC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rOLC.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rOLC.DisabledBorderColor = System.Drawing.Color.Black
        Me.rOLC.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOLC.DisabledColorB = System.Drawing.Color.Gray
        Me.rOLC.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rOLC.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rOLC.ForeColor = System.Drawing.Color.White
        Me.rOLC.HoverBorderColor = System.Drawing.Color.Black
        Me.rOLC.HoverColorA = System.Drawing.Color.Silver
        Me.rOLC.HoverColorB = System.Drawing.Color.Gray
        Me.rOLC.HoverForeColor = System.Drawing.Color.Yellow
        Me.rOLC.Image = Nothing
        Me.rOLC.IsDefault = True
        Me.rOLC.Location = New System.Drawing.Point(107, 55)
        Me.rOLC.Name = "rOLC"
        Me.rOLC.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rOLC.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.rOLC.RadioButtonGroup = Me.pOL
        Me.rOLC.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rOLC.Size = New System.Drawing.Size(46, 46)
        Me.rOLC.TabIndex = 13
        Me.rOLC.Tag = "12"
        Me.rOLC.Text = "C"
        Me.rOLC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rOLC.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'rOLD
        '
        Me.rOLD.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOLD.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.rOLD.BackImage = My.Resources.Resources.OL13
        Me.rOLD.CheckedBorder3D = True
        Me.rOLD.CheckedBorderColor = System.Drawing.Color.Black
        Me.rOLD.CheckedColorA = System.Drawing.Color.Olive
        Me.rOLD.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOLD.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rOLD.CheckedImage = My.Resources.Resources.OL13
        Me.rOLD.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOLD.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rOLD.ClickedColorA = System.Drawing.Color.Yellow
        Me.rOLD.ClickedColorB = System.Drawing.Color.Gray
        Me.rOLD.ClickedForeColor = System.Drawing.Color.Blue
        Me.rOLD.ControlStyle = TorvoNor.SpecialButton.eControlStyle.RadioButton
        Me.rOLD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rOLD.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rOLD.DisabledBorderColor = System.Drawing.Color.Black
        Me.rOLD.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOLD.DisabledColorB = System.Drawing.Color.Gray
        Me.rOLD.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rOLD.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rOLD.ForeColor = System.Drawing.Color.White
        Me.rOLD.HoverBorderColor = System.Drawing.Color.Black
        Me.rOLD.HoverColorA = System.Drawing.Color.Silver
        Me.rOLD.HoverColorB = System.Drawing.Color.Gray
        Me.rOLD.HoverForeColor = System.Drawing.Color.Yellow
        Me.rOLD.Image = Nothing
        Me.rOLD.IsDefault = True
        Me.rOLD.Location = New System.Drawing.Point(159, 55)
        Me.rOLD.Name = "rOLD"
        Me.rOLD.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rOLD.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.rOLD.RadioButtonGroup = Me.pOL
        Me.rOLD.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rOLD.Size = New System.Drawing.Size(46, 46)
        Me.rOLD.TabIndex = 14
        Me.rOLD.Tag = "13"
        Me.rOLD.Text = "D"
        Me.rOLD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rOLD.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'rOLE
        '
        Me.rOLE.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOLE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.rOLE.BackImage = My.Resources.Resources.OL14
        Me.rOLE.CheckedBorder3D = True
        Me.rOLE.CheckedBorderColor = System.Drawing.Color.Black
        Me.rOLE.CheckedColorA = System.Drawing.Color.Olive
        Me.rOLE.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOLE.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rOLE.CheckedImage = My.Resources.Resources.OL14
        Me.rOLE.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOLE.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rOLE.ClickedColorA = System.Drawing.Color.Yellow
        Me.rOLE.ClickedColorB = System.Drawing.Color.Gray
        Me.rOLE.ClickedForeColor = System.Drawing.Color.Blue
        Me.rOLE.ControlStyle = TorvoNor.SpecialButton.eControlStyle.RadioButton
        Me.rOLE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rOLE.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rOLE.DisabledBorderColor = System.Drawing.Color.Black
        Me.rOLE.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOLE.DisabledColorB = System.Drawing.Color.Gray
        Me.rOLE.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rOLE.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rOLE.ForeColor = System.Drawing.Color.White
        Me.rOLE.HoverBorderColor = System.Drawing.Color.Black
        Me.rOLE.HoverColorA = System.Drawing.Color.Silver
        Me.rOLE.HoverColorB = System.Drawing.Color.Gray
        Me.rOLE.HoverForeColor = System.Drawing.Color.Yellow
        Me.rOLE.Image = Nothing
        Me.rOLE.IsDefault = True
        Me.rOLE.Location = New System.Drawing.Point(211, 55)
        Me.rOLE.Name = "rOLE"
        Me.rOLE.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rOLE.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.rOLE.RadioButtonGroup = Me.pOL
        Me.rOLE.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rOLE.Size = New System.Drawing.Size(46, 46)
        Me.rOLE.TabIndex = 15
        Me.rOLE.Tag = "14"
        Me.rOLE.Text = "E"
        Me.rOLE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rOLE.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'rOLF
        '
        Me.rOLF.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOLF.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.rOLF.BackImage = My.Resources.Resources.OL15
        Me.rOLF.CheckedBorder3D = True
        Me.rOLF.CheckedBorderColor = System.Drawing.Color.Black
        Me.rOLF.CheckedColorA = System.Drawing.Color.Olive
        Me.rOLF.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOLF.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rOLF.CheckedImage = My.Resources.Resources.OL15
        Me.rOLF.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOLF.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rOLF.ClickedColorA = System.Drawing.Color.Yellow
        Me.rOLF.ClickedColorB = System.Drawing.Color.Gray
        Me.rOLF.ClickedForeColor = System.Drawing.Color.Blue
        Me.rOLF.ControlStyle = TorvoNor.SpecialButton.eControlStyle.RadioButton
        Me.rOLF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rOLF.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rOLF.DisabledBorderColor = System.Drawing.Color.Black
        Me.rOLF.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOLF.DisabledColorB = System.Drawing.Color.Gray
        Me.rOLF.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rOLF.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rOLF.ForeColor = System.Drawing.Color.White
        Me.rOLF.HoverBorderColor = System.Drawing.Color.Black
        Me.rOLF.HoverColorA = System.Drawing.Color.Silver
        Me.rOLF.HoverColorB = System.Drawing.Color.Gray
        Me.rOLF.HoverForeColor = System.Drawing.Color.Yellow
        Me.rOLF.Image = Nothing
        Me.rOLF.IsDefault = True
        Me.rOLF.Location = New System.Drawing.Point(263, 55)
        Me.rOLF.Name = "rOLF"
        Me.rOLF.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rOLF.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.rOLF.RadioButtonGroup = Me.pOL
        Me.rOLF.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rOLF.Size = New System.Drawing.Size(46, 46)
        Me.rOLF.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighSpeed
        Me.rOLF.TabIndex = 16
        Me.rOLF.Tag = "15"
        Me.rOLF.Text = "F"
        Me.rOLF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rOLF.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        '
        'rOLG
        '
        Me.rOLG.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOLG.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.rOLG.BackImage = My.Resources.Resources.OL16
        Me.rOLG.CheckedBorder3D = True
        Me.rOLG.CheckedBorderColor = System.Drawing.Color.Black
        Me.rOLG.CheckedColorA = System.Drawing.Color.Olive
        Me.rOLG.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOLG.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rOLG.CheckedImage = My.Resources.Resources.OL16
        Me.rOLG.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOLG.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rOLG.ClickedColorA = System.Drawing.Color.Yellow
        Me.rOLG.ClickedColorB = System.Drawing.Color.Gray
        Me.rOLG.ClickedForeColor = System.Drawing.Color.Blue
        Me.rOLG.ControlStyle = TorvoNor.SpecialButton.eControlStyle.RadioButton
        Me.rOLG.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rOLG.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rOLG.DisabledBorderColor = System.Drawing.Color.Black
        Me.rOLG.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOLG.DisabledColorB = System.Drawing.Color.Gray
        Me.rOLG.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rOLG.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rOLG.ForeColor = System.Drawing.Color.White
        Me.rOLG.HoverBorderColor = System.Drawing.Color.Black
        Me.rOLG.HoverColorA = System.Drawing.Color.Silver
        Me.rOLG.HoverColorB = System.Drawing.Color.Gray
        Me.rOLG.HoverForeColor = System.Drawing.Color.Yellow
        Me.rOLG.Image = Nothing
        Me.rOLG.IsDefault = True
        Me.rOLG.Location = New System.Drawing.Point(315, 55)
        Me.rOLG.Name = "rOLG"
        Me.rOLG.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rOLG.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.rOLG.RadioButtonGroup = Me.pOL
        Me.rOLG.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rOLG.Size = New System.Drawing.Size(46, 46)
        Me.rOLG.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighSpeed
        Me.rOLG.TabIndex = 17
        Me.rOLG.Tag = "16"
        Me.rOLG.Text = "G"
        Me.rOLG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rOLG.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        '
        'rOLH
        '
        Me.rOLH.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOLH.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.rOLH.BackImage = My.Resources.Resources.OL17
        Me.rOLH.CheckedBorder3D = True
        Me.rOLH.CheckedBorderColor = System.Drawing.Color.Black
        Me.rOLH.CheckedColorA = System.Drawing.Color.Olive
        Me.rOLH.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOLH.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rOLH.CheckedImage = My.Resources.Resources.OL17
        Me.rOLH.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOLH.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rOLH.ClickedColorA = System.Drawing.Color.Yellow
        Me.rOLH.ClickedColorB = System.Drawing.Color.Gray
        Me.rOLH.ClickedForeColor = System.Drawing.Color.Blue
        Me.rOLH.ControlStyle = TorvoNor.SpecialButton.eControlStyle.RadioButton
        Me.rOLH.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rOLH.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rOLH.DisabledBorderColor = System.Drawing.Color.Black
        Me.rOLH.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOLH.DisabledColorB = System.Drawing.Color.Gray
        Me.rOLH.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rOLH.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rOLH.ForeColor = System.Drawing.Color.White
        Me.rOLH.HoverBorderColor = System.Drawing.Color.Black
        Me.rOLH.HoverColorA = System.Drawing.Color.Silver
        Me.rOLH.HoverColorB = System.Drawing.Color.Gray
        Me.rOLH.HoverForeColor = System.Drawing.Color.Yellow
        Me.rOLH.Image = Nothing
        Me.rOLH.IsDefault = True
        Me.rOLH.Location = New System.Drawing.Point(367, 55)
        Me.rOLH.Name = "rOLH"
        Me.rOLH.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rOLH.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.rOLH.RadioButtonGroup = Me.pOL
        Me.rOLH.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rOLH.Size = New System.Drawing.Size(46, 46)
        Me.rOLH.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighSpeed
        Me.rOLH.TabIndex = 18
        Me.rOLH.Tag = "17"
        Me.rOLH.Text = "H"
        Me.rOLH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rOLH.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        '
        'rOLI
        '
        Me.rOLI.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOLI.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.rOLI.BackImage = My.Resources.Resources.OL18
        Me.rOLI.CheckedBorder3D = True
        Me.rOLI.CheckedBorderColor = System.Drawing.Color.Black
        Me.rOLI.CheckedColorA = System.Drawing.Color.Olive
        Me.rOLI.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOLI.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rOLI.CheckedImage = My.Resources.Resources.OL18
        Me.rOLI.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rOLI.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rOLI.ClickedColorA = System.Drawing.Color.Yellow
        Me.rOLI.ClickedColorB = System.Drawing.Color.Gray
        Me.rOLI.ClickedForeColor = System.Drawing.Color.Blue
        Me.rOLI.ControlStyle = TorvoNor.SpecialButton.eControlStyle.RadioButton
        Me.rOLI.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rOLI.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rOLI.DisabledBorderColor = System.Drawing.Color.Black
        Me.rOLI.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rOLI.DisabledColorB = System.Drawing.Color.Gray
        Me.rOLI.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rOLI.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rOLI.ForeColor = System.Drawing.Color.White
        Me.rOLI.HoverBorderColor = System.Drawing.Color.Black
        Me.rOLI.HoverColorA = System.Drawing.Color.Silver
        Me.rOLI.HoverColorB = System.Drawing.Color.Gray
        Me.rOLI.HoverForeColor = System.Drawing.Color.Yellow
        Me.rOLI.Image = Nothing
        Me.rOLI.IsDefault = True
        Me.rOLI.Location = New System.Drawing.Point(419, 55)
        Me.rOLI.Name = "rOLI"
        Me.rOLI.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rOLI.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.rOLI.RadioButtonGroup = Me.pOL
        Me.rOLI.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rOLI.Size = New System.Drawing.Size(46, 46)
        Me.rOLI.TabIndex = 19
        Me.rOLI.Tag = "18"
        Me.rOLI.Text = "I"
        Me.rOLI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rOLI.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'lblOutline
        '
        Me.lblOutline.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblOutline.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutline.ForeColor = System.Drawing.Color.Yellow
        Me.lblOutline.Location = New System.Drawing.Point(12, 52)
        Me.lblOutline.Name = "lblOutline"
        Me.lblOutline.Size = New System.Drawing.Size(256, 20)
        Me.lblOutline.TabIndex = 10006
        Me.lblOutline.Text = "Outline Style for .TDF Outline Fonts Imports"
        Me.lblOutline.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblOutline.UseMnemonic = False
        '
        'pMRUSize
        '
        Me.pMRUSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pMRUSize.Controls.Add(Me.lblMRUSize)
        Me.pMRUSize.Controls.Add(Me.txtMruSize)
        Me.pMRUSize.Location = New System.Drawing.Point(286, 189)
        Me.pMRUSize.Name = "pMRUSize"
        Me.pMRUSize.Size = New System.Drawing.Size(250, 30)
        Me.pMRUSize.TabIndex = 10011
        '
        'lblMRUSize
        '
        Me.lblMRUSize.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMRUSize.ForeColor = System.Drawing.Color.White
        Me.lblMRUSize.Location = New System.Drawing.Point(3, 3)
        Me.lblMRUSize.Name = "lblMRUSize"
        Me.lblMRUSize.Size = New System.Drawing.Size(170, 20)
        Me.lblMRUSize.TabIndex = 10010
        Me.lblMRUSize.Text = "# Files in Recent List:"
        Me.lblMRUSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMRUSize.UseMnemonic = False
        '
        'txtMruSize
        '
        Me.txtMruSize.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtMruSize.Location = New System.Drawing.Point(185, 1)
        Me.txtMruSize.Maximum = New Decimal(New Integer() {36, 0, 0, 0})
        Me.txtMruSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtMruSize.Name = "txtMruSize"
        Me.txtMruSize.Size = New System.Drawing.Size(55, 20)
        Me.txtMruSize.TabIndex = 10009
        Me.txtMruSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtMruSize.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.chkShowSplash)
        Me.Panel1.Controls.Add(Me.lblShowSplash)
        Me.Panel1.Location = New System.Drawing.Point(286, 220)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(250, 30)
        Me.Panel1.TabIndex = 10011
        '
        'chkShowSplash
        '
        Me.chkShowSplash.AutoSize = True
        Me.chkShowSplash.Checked = True
        Me.chkShowSplash.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowSplash.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkShowSplash.Location = New System.Drawing.Point(185, 5)
        Me.chkShowSplash.Name = "chkShowSplash"
        Me.chkShowSplash.Size = New System.Drawing.Size(15, 14)
        Me.chkShowSplash.TabIndex = 10012
        Me.chkShowSplash.UseVisualStyleBackColor = True
        '
        'lblShowSplash
        '
        Me.lblShowSplash.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShowSplash.ForeColor = System.Drawing.Color.White
        Me.lblShowSplash.Location = New System.Drawing.Point(3, 3)
        Me.lblShowSplash.Name = "lblShowSplash"
        Me.lblShowSplash.Size = New System.Drawing.Size(173, 23)
        Me.lblShowSplash.TabIndex = 10011
        Me.lblShowSplash.Text = "Show Splash Screen:"
        Me.lblShowSplash.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblShowSplash.UseMnemonic = False
        '
        'gSauceMeta
        '
        Me.gSauceMeta.BackColor = System.Drawing.Color.Transparent
        Me.gSauceMeta.Controls.Add(Me.txtSauceDefaultGroup)
        Me.gSauceMeta.Controls.Add(Me.txtSauceDefaultArtist)
        Me.gSauceMeta.Controls.Add(Me.lblSauceDefaultGroup)
        Me.gSauceMeta.Controls.Add(Me.lblSauceDefaultArtist)
        Me.gSauceMeta.Controls.Add(Me.chkSauceAutoToday)
        Me.gSauceMeta.Controls.Add(Me.lblSauceAutoToday)
        Me.gSauceMeta.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gSauceMeta.ForeColor = System.Drawing.Color.White
        Me.gSauceMeta.Location = New System.Drawing.Point(12, 182)
        Me.gSauceMeta.Margin = New System.Windows.Forms.Padding(0)
        Me.gSauceMeta.Name = "gSauceMeta"
        Me.gSauceMeta.Padding = New System.Windows.Forms.Padding(0)
        Me.gSauceMeta.Size = New System.Drawing.Size(268, 100)
        Me.gSauceMeta.TabIndex = 10013
        Me.gSauceMeta.TabStop = False
        Me.gSauceMeta.Text = "Sauce Meta"
        '
        'txtSauceDefaultGroup
        '
        Me.txtSauceDefaultGroup.Location = New System.Drawing.Point(130, 64)
        Me.txtSauceDefaultGroup.MaxLength = 20
        Me.txtSauceDefaultGroup.Name = "txtSauceDefaultGroup"
        Me.txtSauceDefaultGroup.Size = New System.Drawing.Size(126, 23)
        Me.txtSauceDefaultGroup.TabIndex = 10018
        '
        'txtSauceDefaultArtist
        '
        Me.txtSauceDefaultArtist.Location = New System.Drawing.Point(130, 41)
        Me.txtSauceDefaultArtist.MaxLength = 20
        Me.txtSauceDefaultArtist.Name = "txtSauceDefaultArtist"
        Me.txtSauceDefaultArtist.Size = New System.Drawing.Size(126, 23)
        Me.txtSauceDefaultArtist.TabIndex = 10017
        '
        'lblSauceDefaultGroup
        '
        Me.lblSauceDefaultGroup.BackColor = System.Drawing.Color.Transparent
        Me.lblSauceDefaultGroup.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSauceDefaultGroup.ForeColor = System.Drawing.Color.White
        Me.lblSauceDefaultGroup.Location = New System.Drawing.Point(10, 61)
        Me.lblSauceDefaultGroup.Name = "lblSauceDefaultGroup"
        Me.lblSauceDefaultGroup.Size = New System.Drawing.Size(117, 23)
        Me.lblSauceDefaultGroup.TabIndex = 10016
        Me.lblSauceDefaultGroup.Text = "Default Group:"
        Me.lblSauceDefaultGroup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSauceDefaultGroup.UseMnemonic = False
        '
        'lblSauceDefaultArtist
        '
        Me.lblSauceDefaultArtist.BackColor = System.Drawing.Color.Transparent
        Me.lblSauceDefaultArtist.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSauceDefaultArtist.ForeColor = System.Drawing.Color.White
        Me.lblSauceDefaultArtist.Location = New System.Drawing.Point(10, 38)
        Me.lblSauceDefaultArtist.Name = "lblSauceDefaultArtist"
        Me.lblSauceDefaultArtist.Size = New System.Drawing.Size(117, 23)
        Me.lblSauceDefaultArtist.TabIndex = 10015
        Me.lblSauceDefaultArtist.Text = "Default Artist:"
        Me.lblSauceDefaultArtist.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSauceDefaultArtist.UseMnemonic = False
        '
        'chkSauceAutoToday
        '
        Me.chkSauceAutoToday.AutoSize = True
        Me.chkSauceAutoToday.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkSauceAutoToday.Location = New System.Drawing.Point(185, 15)
        Me.chkSauceAutoToday.Name = "chkSauceAutoToday"
        Me.chkSauceAutoToday.Size = New System.Drawing.Size(15, 14)
        Me.chkSauceAutoToday.TabIndex = 10014
        Me.chkSauceAutoToday.UseVisualStyleBackColor = True
        '
        'lblSauceAutoToday
        '
        Me.lblSauceAutoToday.BackColor = System.Drawing.Color.Transparent
        Me.lblSauceAutoToday.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSauceAutoToday.ForeColor = System.Drawing.Color.White
        Me.lblSauceAutoToday.Location = New System.Drawing.Point(6, 12)
        Me.lblSauceAutoToday.Name = "lblSauceAutoToday"
        Me.lblSauceAutoToday.Size = New System.Drawing.Size(173, 23)
        Me.lblSauceAutoToday.TabIndex = 10013
        Me.lblSauceAutoToday.Text = "Auto-Set Date = Today:"
        Me.lblSauceAutoToday.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSauceAutoToday.UseMnemonic = False
        '
        'pFontsCollPath
        '
        Me.pFontsCollPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pFontsCollPath.Controls.Add(Me.btnBrowseFolder)
        Me.pFontsCollPath.Controls.Add(Me.txtFontsCollectionPath)
        Me.pFontsCollPath.Controls.Add(Me.lblFontsCollectionPath)
        Me.pFontsCollPath.Location = New System.Drawing.Point(12, 284)
        Me.pFontsCollPath.Name = "pFontsCollPath"
        Me.pFontsCollPath.Size = New System.Drawing.Size(524, 30)
        Me.pFontsCollPath.TabIndex = 10012
        '
        'btnBrowseFolder
        '
        Me.btnBrowseFolder.BackImage = Nothing
        Me.btnBrowseFolder.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnBrowseFolder.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnBrowseFolder.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnBrowseFolder.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnBrowseFolder.CheckedImage = Nothing
        Me.btnBrowseFolder.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnBrowseFolder.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnBrowseFolder.ClickedColorB = System.Drawing.Color.Gray
        Me.btnBrowseFolder.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnBrowseFolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBrowseFolder.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnBrowseFolder.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnBrowseFolder.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnBrowseFolder.DisabledColorB = System.Drawing.Color.Gray
        Me.btnBrowseFolder.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnBrowseFolder.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseFolder.ForeColor = System.Drawing.Color.White
        Me.btnBrowseFolder.HoverBorderColor = System.Drawing.Color.Black
        Me.btnBrowseFolder.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnBrowseFolder.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnBrowseFolder.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnBrowseFolder.Image = Nothing
        Me.btnBrowseFolder.Location = New System.Drawing.Point(492, -1)
        Me.btnBrowseFolder.Name = "btnBrowseFolder"
        Me.btnBrowseFolder.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnBrowseFolder.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnBrowseFolder.RadioButtonGroup = Nothing
        Me.btnBrowseFolder.Size = New System.Drawing.Size(25, 25)
        Me.btnBrowseFolder.TabIndex = 10020
        Me.btnBrowseFolder.Text = ">"
        Me.btnBrowseFolder.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'txtFontsCollectionPath
        '
        Me.txtFontsCollectionPath.Location = New System.Drawing.Point(170, 3)
        Me.txtFontsCollectionPath.MaxLength = 0
        Me.txtFontsCollectionPath.Name = "txtFontsCollectionPath"
        Me.txtFontsCollectionPath.Size = New System.Drawing.Size(320, 20)
        Me.txtFontsCollectionPath.TabIndex = 10019
        '
        'lblFontsCollectionPath
        '
        Me.lblFontsCollectionPath.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontsCollectionPath.ForeColor = System.Drawing.Color.White
        Me.lblFontsCollectionPath.Location = New System.Drawing.Point(3, 3)
        Me.lblFontsCollectionPath.Name = "lblFontsCollectionPath"
        Me.lblFontsCollectionPath.Size = New System.Drawing.Size(161, 20)
        Me.lblFontsCollectionPath.TabIndex = 10010
        Me.lblFontsCollectionPath.Text = "Fonts Collection Path:"
        Me.lblFontsCollectionPath.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFontsCollectionPath.UseMnemonic = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnBrowseFile)
        Me.Panel2.Controls.Add(Me.txtFontsBackupLocation)
        Me.Panel2.Controls.Add(Me.lblFontsBackupLocation)
        Me.Panel2.Location = New System.Drawing.Point(12, 315)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(524, 30)
        Me.Panel2.TabIndex = 10014
        '
        'btnBrowseFile
        '
        Me.btnBrowseFile.BackImage = Nothing
        Me.btnBrowseFile.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnBrowseFile.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnBrowseFile.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnBrowseFile.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnBrowseFile.CheckedImage = Nothing
        Me.btnBrowseFile.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnBrowseFile.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnBrowseFile.ClickedColorB = System.Drawing.Color.Gray
        Me.btnBrowseFile.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnBrowseFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBrowseFile.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnBrowseFile.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnBrowseFile.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnBrowseFile.DisabledColorB = System.Drawing.Color.Gray
        Me.btnBrowseFile.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnBrowseFile.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseFile.ForeColor = System.Drawing.Color.White
        Me.btnBrowseFile.HoverBorderColor = System.Drawing.Color.Black
        Me.btnBrowseFile.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnBrowseFile.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnBrowseFile.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnBrowseFile.Image = Nothing
        Me.btnBrowseFile.Location = New System.Drawing.Point(492, -1)
        Me.btnBrowseFile.Name = "btnBrowseFile"
        Me.btnBrowseFile.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnBrowseFile.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnBrowseFile.RadioButtonGroup = Nothing
        Me.btnBrowseFile.Size = New System.Drawing.Size(25, 25)
        Me.btnBrowseFile.TabIndex = 10020
        Me.btnBrowseFile.Text = ">"
        Me.btnBrowseFile.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'txtFontsBackupLocation
        '
        Me.txtFontsBackupLocation.Location = New System.Drawing.Point(170, 3)
        Me.txtFontsBackupLocation.MaxLength = 0
        Me.txtFontsBackupLocation.Name = "txtFontsBackupLocation"
        Me.txtFontsBackupLocation.Size = New System.Drawing.Size(320, 20)
        Me.txtFontsBackupLocation.TabIndex = 10019
        '
        'lblFontsBackupLocation
        '
        Me.lblFontsBackupLocation.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontsBackupLocation.ForeColor = System.Drawing.Color.White
        Me.lblFontsBackupLocation.Location = New System.Drawing.Point(3, 3)
        Me.lblFontsBackupLocation.Name = "lblFontsBackupLocation"
        Me.lblFontsBackupLocation.Size = New System.Drawing.Size(161, 20)
        Me.lblFontsBackupLocation.TabIndex = 10010
        Me.lblFontsBackupLocation.Text = "Fonts Backup File Name:"
        Me.lblFontsBackupLocation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFontsBackupLocation.UseMnemonic = False
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.chkIconMode)
        Me.Panel3.Controls.Add(Me.lblFontEditorIconMode)
        Me.Panel3.Location = New System.Drawing.Point(286, 250)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(250, 30)
        Me.Panel3.TabIndex = 10013
        '
        'chkIconMode
        '
        Me.chkIconMode.AutoSize = True
        Me.chkIconMode.Checked = True
        Me.chkIconMode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIconMode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkIconMode.Location = New System.Drawing.Point(185, 5)
        Me.chkIconMode.Name = "chkIconMode"
        Me.chkIconMode.Size = New System.Drawing.Size(15, 14)
        Me.chkIconMode.TabIndex = 10012
        Me.chkIconMode.UseVisualStyleBackColor = True
        '
        'lblFontEditorIconMode
        '
        Me.lblFontEditorIconMode.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontEditorIconMode.ForeColor = System.Drawing.Color.White
        Me.lblFontEditorIconMode.Location = New System.Drawing.Point(3, 3)
        Me.lblFontEditorIconMode.Name = "lblFontEditorIconMode"
        Me.lblFontEditorIconMode.Size = New System.Drawing.Size(173, 23)
        Me.lblFontEditorIconMode.TabIndex = 10011
        Me.lblFontEditorIconMode.Text = "Icon Mode (Font Mgr):"
        Me.lblFontEditorIconMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFontEditorIconMode.UseMnemonic = False
        '
        'pExists
        '
        Me.pExists.Controls.Add(Me.lblExists)
        Me.pExists.Controls.Add(Me.rExistsRen)
        Me.pExists.Controls.Add(Me.rExistsSkip)
        Me.pExists.Controls.Add(Me.rExistsOver)
        Me.pExists.Controls.Add(Me.rExistsAsk)
        Me.pExists.Controls.Add(Me.rExistsDupe)
        Me.pExists.Location = New System.Drawing.Point(10, 362)
        Me.pExists.Name = "pExists"
        Me.pExists.Size = New System.Drawing.Size(258, 181)
        Me.pExists.TabIndex = 10015
        '
        'lblExists
        '
        Me.lblExists.BackColor = System.Drawing.Color.Transparent
        Me.lblExists.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblExists.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExists.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblExists.Location = New System.Drawing.Point(0, 0)
        Me.lblExists.Name = "lblExists"
        Me.lblExists.Padding = New System.Windows.Forms.Padding(3, 2, 3, 4)
        Me.lblExists.Size = New System.Drawing.Size(258, 41)
        Me.lblExists.TabIndex = 28
        Me.lblExists.Text = "Fonts Import. If font with same name or ID already exists in collection:"
        Me.lblExists.UseMnemonic = False
        '
        'rExistsRen
        '
        Me.rExistsRen.BackColor = System.Drawing.Color.Transparent
        Me.rExistsRen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rExistsRen.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rExistsRen.ForeColor = System.Drawing.Color.Silver
        Me.rExistsRen.Location = New System.Drawing.Point(0, 149)
        Me.rExistsRen.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.rExistsRen.Name = "rExistsRen"
        Me.rExistsRen.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.rExistsRen.Size = New System.Drawing.Size(251, 20)
        Me.rExistsRen.TabIndex = 4
        Me.rExistsRen.Tag = "r"
        Me.rExistsRen.Text = "Auto-Rename Duplicate"
        Me.rExistsRen.UseMnemonic = False
        Me.rExistsRen.UseVisualStyleBackColor = False
        '
        'rExistsSkip
        '
        Me.rExistsSkip.BackColor = System.Drawing.Color.Transparent
        Me.rExistsSkip.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rExistsSkip.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rExistsSkip.ForeColor = System.Drawing.Color.Silver
        Me.rExistsSkip.Location = New System.Drawing.Point(0, 124)
        Me.rExistsSkip.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.rExistsSkip.Name = "rExistsSkip"
        Me.rExistsSkip.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.rExistsSkip.Size = New System.Drawing.Size(236, 20)
        Me.rExistsSkip.TabIndex = 3
        Me.rExistsSkip.Tag = "s"
        Me.rExistsSkip.Text = "Always Skip Duplicate"
        Me.rExistsSkip.UseMnemonic = False
        Me.rExistsSkip.UseVisualStyleBackColor = False
        '
        'rExistsOver
        '
        Me.rExistsOver.BackColor = System.Drawing.Color.Transparent
        Me.rExistsOver.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rExistsOver.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rExistsOver.ForeColor = System.Drawing.Color.Silver
        Me.rExistsOver.Location = New System.Drawing.Point(0, 99)
        Me.rExistsOver.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.rExistsOver.Name = "rExistsOver"
        Me.rExistsOver.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.rExistsOver.Size = New System.Drawing.Size(258, 20)
        Me.rExistsOver.TabIndex = 2
        Me.rExistsOver.Tag = "o"
        Me.rExistsOver.Text = "Always Overwrite Existing"
        Me.rExistsOver.UseMnemonic = False
        Me.rExistsOver.UseVisualStyleBackColor = False
        '
        'rExistsAsk
        '
        Me.rExistsAsk.BackColor = System.Drawing.Color.Transparent
        Me.rExistsAsk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rExistsAsk.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rExistsAsk.ForeColor = System.Drawing.Color.Silver
        Me.rExistsAsk.Location = New System.Drawing.Point(0, 74)
        Me.rExistsAsk.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.rExistsAsk.Name = "rExistsAsk"
        Me.rExistsAsk.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.rExistsAsk.Size = New System.Drawing.Size(275, 20)
        Me.rExistsAsk.TabIndex = 1
        Me.rExistsAsk.Tag = "a"
        Me.rExistsAsk.Text = "Always Ask What to Do"
        Me.rExistsAsk.UseMnemonic = False
        Me.rExistsAsk.UseVisualStyleBackColor = False
        '
        'rExistsDupe
        '
        Me.rExistsDupe.BackColor = System.Drawing.Color.SkyBlue
        Me.rExistsDupe.Checked = True
        Me.rExistsDupe.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rExistsDupe.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rExistsDupe.ForeColor = System.Drawing.Color.Black
        Me.rExistsDupe.Location = New System.Drawing.Point(0, 50)
        Me.rExistsDupe.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.rExistsDupe.Name = "rExistsDupe"
        Me.rExistsDupe.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.rExistsDupe.Size = New System.Drawing.Size(282, 20)
        Me.rExistsDupe.TabIndex = 0
        Me.rExistsDupe.TabStop = True
        Me.rExistsDupe.Tag = "d"
        Me.rExistsDupe.Text = "Import Duplicate Automatically"
        Me.rExistsDupe.UseMnemonic = False
        Me.rExistsDupe.UseVisualStyleBackColor = False
        '
        'AskConfirmation
        '
        Me.AskConfirmation.BackColor = System.Drawing.Color.Black
        Me.AskConfirmation.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.AskConfirmation.BackImage = Nothing
        Me.AskConfirmation.Borderwidth = 2
        Me.AskConfirmation.CheckedBorderColor = System.Drawing.Color.Black
        Me.AskConfirmation.CheckedColorA = System.Drawing.Color.Transparent
        Me.AskConfirmation.CheckedColorB = System.Drawing.Color.Transparent
        Me.AskConfirmation.CheckedForeColor = System.Drawing.Color.Yellow
        Me.AskConfirmation.CheckedImage = My.Resources.Resources.checked
        Me.AskConfirmation.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AskConfirmation.ClickedColorA = System.Drawing.Color.Yellow
        Me.AskConfirmation.ClickedColorB = System.Drawing.Color.Gray
        Me.AskConfirmation.ClickedForeColor = System.Drawing.Color.Blue
        Me.AskConfirmation.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckBox
        Me.AskConfirmation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AskConfirmation.DialogResult = System.Windows.Forms.DialogResult.None
        Me.AskConfirmation.DisabledBorderColor = System.Drawing.Color.Black
        Me.AskConfirmation.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.AskConfirmation.DisabledColorB = System.Drawing.Color.Gray
        Me.AskConfirmation.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.AskConfirmation.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AskConfirmation.ForeColor = System.Drawing.Color.White
        Me.AskConfirmation.GradientStyle = TorvoNor.SpecialButton.GradientStyles.Horizontal
        Me.AskConfirmation.HoverBorderColor = System.Drawing.Color.Black
        Me.AskConfirmation.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.AskConfirmation.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AskConfirmation.HoverForeColor = System.Drawing.Color.Yellow
        Me.AskConfirmation.Image = My.Resources.Resources.unchecked
        Me.AskConfirmation.Location = New System.Drawing.Point(352, 362)
        Me.AskConfirmation.Name = "AskConfirmation"
        Me.AskConfirmation.NormalColorA = System.Drawing.Color.Transparent
        Me.AskConfirmation.NormalColorB = System.Drawing.Color.Transparent
        Me.AskConfirmation.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.AskConfirmation.RadioButtonGroup = Nothing
        Me.AskConfirmation.BorderRadius = New RentaZa.Math.Radius(4)
        Me.AskConfirmation.Size = New System.Drawing.Size(163, 32)
        Me.AskConfirmation.TabIndex = 29
        Me.AskConfirmation.Text = "     Ask for Confirmations"
        Me.AskConfirmation.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.AskConfirmation.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        '
        'SettingsForm
        '
        Me.AcceptButton = Nothing
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CancelButton = Nothing
        Me.ClientSize = New System.Drawing.Size(571, 575)
        Me.Controls.Add(Me.AskConfirmation)
        Me.Controls.Add(Me.pExists)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pFontsCollPath)
        Me.Controls.Add(Me.gSauceMeta)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pMRUSize)
        Me.Controls.Add(Me.lblOutline)
        Me.Controls.Add(Me.pOL)
        Me.Controls.Add(Me.lblFontSelector)
        Me.Name = "SettingsForm"
        Me.Text = "Settings"
        Me.Controls.SetChildIndex(Me.lblFontSelector, 0)
        Me.Controls.SetChildIndex(Me.pOL, 0)
        Me.Controls.SetChildIndex(Me.lblOutline, 0)
        Me.Controls.SetChildIndex(Me.pMRUSize, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.gSauceMeta, 0)
        Me.Controls.SetChildIndex(Me.pFontsCollPath, 0)
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.Controls.SetChildIndex(Me.Panel3, 0)
        Me.Controls.SetChildIndex(Me.pExists, 0)
        Me.Controls.SetChildIndex(Me.AskConfirmation, 0)
        Me.pOL.ResumeLayout(False)
        Me.pMRUSize.ResumeLayout(False)
        CType(Me.txtMruSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.gSauceMeta.ResumeLayout(False)
        Me.gSauceMeta.PerformLayout()
        Me.pFontsCollPath.ResumeLayout(False)
        Me.pFontsCollPath.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pExists.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblFontSelector As System.Windows.Forms.Label
    Friend WithEvents pOL As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents rOL0 As TorvoNor.SpecialButton
    Friend WithEvents rOL1 As TorvoNor.SpecialButton
    Friend WithEvents rOL2 As TorvoNor.SpecialButton
    Friend WithEvents rOL3 As TorvoNor.SpecialButton
    Friend WithEvents rOL4 As TorvoNor.SpecialButton
    Friend WithEvents rOL5 As TorvoNor.SpecialButton
    Friend WithEvents rOL6 As TorvoNor.SpecialButton
    Friend WithEvents rOL7 As TorvoNor.SpecialButton
    Friend WithEvents rOL8 As TorvoNor.SpecialButton
    Friend WithEvents rOL9 As TorvoNor.SpecialButton
    Friend WithEvents rOLA As TorvoNor.SpecialButton
    Friend WithEvents rOLB As TorvoNor.SpecialButton
    Friend WithEvents rOLC As TorvoNor.SpecialButton
    Friend WithEvents rOLD As TorvoNor.SpecialButton
    Friend WithEvents rOLE As TorvoNor.SpecialButton
    Friend WithEvents rOLF As TorvoNor.SpecialButton
    Friend WithEvents rOLG As TorvoNor.SpecialButton
    Friend WithEvents rOLH As TorvoNor.SpecialButton
    Friend WithEvents rOLI As TorvoNor.SpecialButton
    Friend WithEvents lblOutline As System.Windows.Forms.Label
    Friend WithEvents pMRUSize As System.Windows.Forms.Panel
    Friend WithEvents lblMRUSize As System.Windows.Forms.Label
    Friend WithEvents txtMruSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkShowSplash As System.Windows.Forms.CheckBox
    Friend WithEvents lblShowSplash As System.Windows.Forms.Label
    Friend WithEvents gSauceMeta As System.Windows.Forms.GroupBox
    Friend WithEvents chkSauceAutoToday As System.Windows.Forms.CheckBox
    Friend WithEvents lblSauceAutoToday As System.Windows.Forms.Label
    Friend WithEvents txtSauceDefaultGroup As System.Windows.Forms.TextBox
    Friend WithEvents txtSauceDefaultArtist As System.Windows.Forms.TextBox
    Friend WithEvents lblSauceDefaultGroup As System.Windows.Forms.Label
    Friend WithEvents lblSauceDefaultArtist As System.Windows.Forms.Label
    Friend WithEvents pFontsCollPath As System.Windows.Forms.Panel
    Friend WithEvents btnBrowseFolder As TorvoNor.SpecialButton
    Friend WithEvents txtFontsCollectionPath As System.Windows.Forms.TextBox
    Friend WithEvents lblFontsCollectionPath As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnBrowseFile As TorvoNor.SpecialButton
    Friend WithEvents txtFontsBackupLocation As System.Windows.Forms.TextBox
    Friend WithEvents lblFontsBackupLocation As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkIconMode As System.Windows.Forms.CheckBox
    Friend WithEvents lblFontEditorIconMode As System.Windows.Forms.Label
    Friend WithEvents pExists As System.Windows.Forms.Panel
    Friend WithEvents lblExists As System.Windows.Forms.Label
    Friend WithEvents rExistsRen As System.Windows.Forms.RadioButton
    Friend WithEvents rExistsSkip As System.Windows.Forms.RadioButton
    Friend WithEvents rExistsOver As System.Windows.Forms.RadioButton
    Friend WithEvents rExistsAsk As System.Windows.Forms.RadioButton
    Friend WithEvents rExistsDupe As System.Windows.Forms.RadioButton
    Friend WithEvents AskConfirmation As TorvoNor.SpecialButton

End Class
