<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModalMessage
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ModalMessage))
        Me.icoWarning = New System.Windows.Forms.PictureBox()
        Me.MsgTitle = New System.Windows.Forms.Label()
        Me.pDupeOptions = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnAutoRen_pDupes = New TorvoNor.SpecialButton()
        Me.btnOverwrite_pDupes = New TorvoNor.SpecialButton()
        Me.btnSkip_pDupes = New TorvoNor.SpecialButton()
        Me.btnIgnore_pDupes = New TorvoNor.SpecialButton()
        Me.btnAbort_pDupes = New TorvoNor.SpecialButton()
        Me.pOkOnly = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnOkay_pOkOnly = New TorvoNor.SpecialButton()
        Me.Msg = New System.Windows.Forms.RichTextBox()
        Me.pYesNo = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnYes_pYesNo = New TorvoNor.SpecialButton()
        Me.btnNo_pYesNo = New TorvoNor.SpecialButton()
        Me.components = New System.ComponentModel.Container()
        Me.MsgIconImages = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.icoWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pDupeOptions.SuspendLayout()
        Me.pOkOnly.SuspendLayout()
        Me.pYesNo.SuspendLayout()
        Me.SuspendLayout()
        '
        'icoWarning
        '
        Me.icoWarning.BackColor = System.Drawing.Color.Transparent
        Me.icoWarning.BackgroundImage = Nothing
        Me.icoWarning.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.icoWarning.Location = New System.Drawing.Point(6, 32)
        Me.icoWarning.Name = "icoWarning"
        Me.icoWarning.Size = New System.Drawing.Size(74, 67)
        Me.icoWarning.TabIndex = 1
        Me.icoWarning.TabStop = False
        '
        'MsgTitle
        '
        Me.MsgTitle.BackColor = System.Drawing.Color.Transparent
        Me.MsgTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsgTitle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.MsgTitle.Location = New System.Drawing.Point(90, 5)
        Me.MsgTitle.Name = "MsgTitle"
        Me.MsgTitle.Size = New System.Drawing.Size(440, 22)
        Me.MsgTitle.TabIndex = 11
        Me.MsgTitle.Text = "Message Title"
        '
        'pDupeOptions
        '
        Me.pDupeOptions.BackColor = System.Drawing.Color.Transparent
        Me.pDupeOptions.Controls.Add(Me.btnAutoRen_pDupes)
        Me.pDupeOptions.Controls.Add(Me.btnOverwrite_pDupes)
        Me.pDupeOptions.Controls.Add(Me.btnSkip_pDupes)
        Me.pDupeOptions.Controls.Add(Me.btnIgnore_pDupes)
        Me.pDupeOptions.Controls.Add(Me.btnAbort_pDupes)
        Me.pDupeOptions.Location = New System.Drawing.Point(2, 171)
        Me.pDupeOptions.Name = "pDupeOptions"
        Me.pDupeOptions.Size = New System.Drawing.Size(605, 40)
        Me.pDupeOptions.TabIndex = 12
        Me.pDupeOptions.Tag = "1"
        '
        'btnAutoRen_pDupes
        '
        Me.btnAutoRen_pDupes.BackImage = Nothing
        Me.btnAutoRen_pDupes.Borderwidth = 2
        Me.btnAutoRen_pDupes.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnAutoRen_pDupes.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnAutoRen_pDupes.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnAutoRen_pDupes.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnAutoRen_pDupes.CheckedImage = Nothing
        Me.btnAutoRen_pDupes.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnAutoRen_pDupes.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnAutoRen_pDupes.ClickedColorB = System.Drawing.Color.Gray
        Me.btnAutoRen_pDupes.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnAutoRen_pDupes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAutoRen_pDupes.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.btnAutoRen_pDupes.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnAutoRen_pDupes.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnAutoRen_pDupes.DisabledColorB = System.Drawing.Color.Gray
        Me.btnAutoRen_pDupes.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnAutoRen_pDupes.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAutoRen_pDupes.ForeColor = System.Drawing.Color.White
        Me.btnAutoRen_pDupes.HoverBorderColor = System.Drawing.Color.Black
        Me.btnAutoRen_pDupes.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnAutoRen_pDupes.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnAutoRen_pDupes.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnAutoRen_pDupes.Image = Nothing
        Me.btnAutoRen_pDupes.IsDefault = True
        Me.btnAutoRen_pDupes.Location = New System.Drawing.Point(3, 3)
        Me.btnAutoRen_pDupes.Name = "btnAutoRen_pDupes"
        Me.btnAutoRen_pDupes.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnAutoRen_pDupes.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnAutoRen_pDupes.RadioButtonGroup = Nothing
        Me.btnAutoRen_pDupes.BorderRadius = New RentaZa.Math.Radius(10)
        Me.btnAutoRen_pDupes.Size = New System.Drawing.Size(153, 30)
        Me.btnAutoRen_pDupes.TabIndex = 10010
        Me.btnAutoRen_pDupes.Text = "Auto-&Rename && Add"
        Me.btnAutoRen_pDupes.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.btnAutoRen_pDupes.Value = ""
        '
        'btnOverwrite_pDupes
        '
        Me.btnOverwrite_pDupes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOverwrite_pDupes.BackImage = Nothing
        Me.btnOverwrite_pDupes.Borderwidth = 2
        Me.btnOverwrite_pDupes.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnOverwrite_pDupes.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnOverwrite_pDupes.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnOverwrite_pDupes.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnOverwrite_pDupes.CheckedImage = Nothing
        Me.btnOverwrite_pDupes.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOverwrite_pDupes.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnOverwrite_pDupes.ClickedColorB = System.Drawing.Color.Gray
        Me.btnOverwrite_pDupes.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnOverwrite_pDupes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOverwrite_pDupes.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnOverwrite_pDupes.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnOverwrite_pDupes.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnOverwrite_pDupes.DisabledColorB = System.Drawing.Color.Gray
        Me.btnOverwrite_pDupes.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnOverwrite_pDupes.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnOverwrite_pDupes.ForeColor = System.Drawing.Color.White
        Me.btnOverwrite_pDupes.HoverBorderColor = System.Drawing.Color.Black
        Me.btnOverwrite_pDupes.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnOverwrite_pDupes.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnOverwrite_pDupes.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnOverwrite_pDupes.Image = Nothing
        Me.btnOverwrite_pDupes.Location = New System.Drawing.Point(162, 3)
        Me.btnOverwrite_pDupes.Name = "btnOverwrite_pDupes"
        Me.btnOverwrite_pDupes.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnOverwrite_pDupes.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnOverwrite_pDupes.RadioButtonGroup = Nothing
        Me.btnOverwrite_pDupes.BorderRadius = New RentaZa.Math.Radius(10)
        Me.btnOverwrite_pDupes.Size = New System.Drawing.Size(135, 30)
        Me.btnOverwrite_pDupes.TabIndex = 10011
        Me.btnOverwrite_pDupes.Text = "&Overwrite Existing"
        Me.btnOverwrite_pDupes.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.btnOverwrite_pDupes.Value = ""
        '
        'btnSkip_pDupes
        '
        Me.btnSkip_pDupes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSkip_pDupes.BackImage = Nothing
        Me.btnSkip_pDupes.Borderwidth = 2
        Me.btnSkip_pDupes.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnSkip_pDupes.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSkip_pDupes.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btnSkip_pDupes.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnSkip_pDupes.CheckedImage = Nothing
        Me.btnSkip_pDupes.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnSkip_pDupes.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnSkip_pDupes.ClickedColorB = System.Drawing.Color.Gray
        Me.btnSkip_pDupes.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnSkip_pDupes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSkip_pDupes.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btnSkip_pDupes.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnSkip_pDupes.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnSkip_pDupes.DisabledColorB = System.Drawing.Color.Gray
        Me.btnSkip_pDupes.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnSkip_pDupes.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnSkip_pDupes.ForeColor = System.Drawing.Color.White
        Me.btnSkip_pDupes.HoverBorderColor = System.Drawing.Color.Black
        Me.btnSkip_pDupes.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btnSkip_pDupes.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSkip_pDupes.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnSkip_pDupes.Image = Nothing
        Me.btnSkip_pDupes.IsDefault = True
        Me.btnSkip_pDupes.Location = New System.Drawing.Point(303, 3)
        Me.btnSkip_pDupes.Name = "btnSkip_pDupes"
        Me.btnSkip_pDupes.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSkip_pDupes.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btnSkip_pDupes.RadioButtonGroup = Nothing
        Me.btnSkip_pDupes.BorderRadius = New RentaZa.Math.Radius(10)
        Me.btnSkip_pDupes.Size = New System.Drawing.Size(76, 30)
        Me.btnSkip_pDupes.TabIndex = 10012
        Me.btnSkip_pDupes.Text = "&Skip"
        Me.btnSkip_pDupes.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.btnSkip_pDupes.Value = ""
        '
        'btnIgnore_pDupes
        '
        Me.btnIgnore_pDupes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIgnore_pDupes.BackImage = Nothing
        Me.btnIgnore_pDupes.Borderwidth = 2
        Me.btnIgnore_pDupes.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnIgnore_pDupes.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnIgnore_pDupes.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnIgnore_pDupes.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnIgnore_pDupes.CheckedImage = Nothing
        Me.btnIgnore_pDupes.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnIgnore_pDupes.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnIgnore_pDupes.ClickedColorB = System.Drawing.Color.Gray
        Me.btnIgnore_pDupes.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnIgnore_pDupes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnIgnore_pDupes.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.btnIgnore_pDupes.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnIgnore_pDupes.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnIgnore_pDupes.DisabledColorB = System.Drawing.Color.Gray
        Me.btnIgnore_pDupes.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnIgnore_pDupes.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnIgnore_pDupes.ForeColor = System.Drawing.Color.White
        Me.btnIgnore_pDupes.HoverBorderColor = System.Drawing.Color.Black
        Me.btnIgnore_pDupes.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnIgnore_pDupes.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnIgnore_pDupes.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnIgnore_pDupes.Image = Nothing
        Me.btnIgnore_pDupes.Location = New System.Drawing.Point(385, 3)
        Me.btnIgnore_pDupes.Name = "btnIgnore_pDupes"
        Me.btnIgnore_pDupes.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnIgnore_pDupes.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnIgnore_pDupes.RadioButtonGroup = Nothing
        Me.btnIgnore_pDupes.BorderRadius = New RentaZa.Math.Radius(10)
        Me.btnIgnore_pDupes.Size = New System.Drawing.Size(111, 30)
        Me.btnIgnore_pDupes.TabIndex = 10013
        Me.btnIgnore_pDupes.Text = "&Ignore && Add"
        Me.btnIgnore_pDupes.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.btnIgnore_pDupes.Value = ""
        '
        'btnAbort_pDupes
        '
        Me.btnAbort_pDupes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAbort_pDupes.BackImage = Nothing
        Me.btnAbort_pDupes.Borderwidth = 2
        Me.btnAbort_pDupes.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnAbort_pDupes.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnAbort_pDupes.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnAbort_pDupes.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnAbort_pDupes.CheckedImage = Nothing
        Me.btnAbort_pDupes.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnAbort_pDupes.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnAbort_pDupes.ClickedColorB = System.Drawing.Color.Gray
        Me.btnAbort_pDupes.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnAbort_pDupes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAbort_pDupes.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.btnAbort_pDupes.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnAbort_pDupes.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnAbort_pDupes.DisabledColorB = System.Drawing.Color.Gray
        Me.btnAbort_pDupes.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnAbort_pDupes.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnAbort_pDupes.ForeColor = System.Drawing.Color.White
        Me.btnAbort_pDupes.HoverBorderColor = System.Drawing.Color.Black
        Me.btnAbort_pDupes.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnAbort_pDupes.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnAbort_pDupes.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnAbort_pDupes.Image = Nothing
        Me.btnAbort_pDupes.Location = New System.Drawing.Point(502, 3)
        Me.btnAbort_pDupes.Name = "btnAbort_pDupes"
        Me.btnAbort_pDupes.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnAbort_pDupes.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnAbort_pDupes.RadioButtonGroup = Nothing
        Me.btnAbort_pDupes.BorderRadius = New RentaZa.Math.Radius(10)
        Me.btnAbort_pDupes.Size = New System.Drawing.Size(92, 30)
        Me.btnAbort_pDupes.TabIndex = 10014
        Me.btnAbort_pDupes.Text = "&Abort"
        Me.btnAbort_pDupes.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.btnAbort_pDupes.Value = ""
        '
        'pOkOnly
        '
        Me.pOkOnly.BackColor = System.Drawing.Color.Transparent
        Me.pOkOnly.Controls.Add(Me.btnOkay_pOkOnly)
        Me.pOkOnly.Location = New System.Drawing.Point(5, 217)
        Me.pOkOnly.Name = "pOkOnly"
        Me.pOkOnly.Size = New System.Drawing.Size(605, 40)
        Me.pOkOnly.TabIndex = 13
        Me.pOkOnly.Tag = "2"
        Me.pOkOnly.Visible = False
        '
        'btnOkay_pOkOnly
        '
        Me.btnOkay_pOkOnly.BackImage = Nothing
        Me.btnOkay_pOkOnly.Borderwidth = 2
        Me.btnOkay_pOkOnly.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnOkay_pOkOnly.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnOkay_pOkOnly.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnOkay_pOkOnly.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnOkay_pOkOnly.CheckedImage = Nothing
        Me.btnOkay_pOkOnly.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOkay_pOkOnly.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnOkay_pOkOnly.ClickedColorB = System.Drawing.Color.Gray
        Me.btnOkay_pOkOnly.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnOkay_pOkOnly.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOkay_pOkOnly.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOkay_pOkOnly.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnOkay_pOkOnly.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnOkay_pOkOnly.DisabledColorB = System.Drawing.Color.Gray
        Me.btnOkay_pOkOnly.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnOkay_pOkOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOkay_pOkOnly.ForeColor = System.Drawing.Color.White
        Me.btnOkay_pOkOnly.HoverBorderColor = System.Drawing.Color.Black
        Me.btnOkay_pOkOnly.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnOkay_pOkOnly.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnOkay_pOkOnly.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnOkay_pOkOnly.Image = Nothing
        Me.btnOkay_pOkOnly.IsDefault = True
        Me.btnOkay_pOkOnly.Location = New System.Drawing.Point(3, 3)
        Me.btnOkay_pOkOnly.Name = "btnOkay_pOkOnly"
        Me.btnOkay_pOkOnly.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnOkay_pOkOnly.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnOkay_pOkOnly.RadioButtonGroup = Nothing
        Me.btnOkay_pOkOnly.BorderRadius = New RentaZa.Math.Radius(10)
        Me.btnOkay_pOkOnly.Size = New System.Drawing.Size(133, 30)
        Me.btnOkay_pOkOnly.TabIndex = 10010
        Me.btnOkay_pOkOnly.Text = "&Okay"
        Me.btnOkay_pOkOnly.TextDropShadowSize = 1
        Me.btnOkay_pOkOnly.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.btnOkay_pOkOnly.Value = ""
        '
        'Msg
        '
        Me.Msg.AcceptsTab = True
        Me.Msg.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Msg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Msg.DetectUrls = False
        Me.Msg.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Msg.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Msg.Location = New System.Drawing.Point(86, 32)
        Me.Msg.Margin = New System.Windows.Forms.Padding(5)
        Me.Msg.Name = "Msg"
        Me.Msg.ReadOnly = True
        Me.Msg.RightMargin = 490
        Me.Msg.Size = New System.Drawing.Size(494, 86)
        Me.Msg.TabIndex = 14
        Me.Msg.Text = "Your Custom Message Here"
        '
        'pYesNo
        '
        Me.pYesNo.BackColor = System.Drawing.Color.Transparent
        Me.pYesNo.Controls.Add(Me.btnYes_pYesNo)
        Me.pYesNo.Controls.Add(Me.btnNo_pYesNo)
        Me.pYesNo.Location = New System.Drawing.Point(5, 125)
        Me.pYesNo.Name = "pYesNo"
        Me.pYesNo.Size = New System.Drawing.Size(605, 40)
        Me.pYesNo.TabIndex = 14
        Me.pYesNo.Tag = "3"
        Me.pYesNo.Visible = False
        '
        'btnYes_pYesNo
        '
        Me.btnYes_pYesNo.BackImage = Nothing
        Me.btnYes_pYesNo.Borderwidth = 2
        Me.btnYes_pYesNo.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnYes_pYesNo.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnYes_pYesNo.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnYes_pYesNo.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnYes_pYesNo.CheckedImage = Nothing
        Me.btnYes_pYesNo.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnYes_pYesNo.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnYes_pYesNo.ClickedColorB = System.Drawing.Color.Gray
        Me.btnYes_pYesNo.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnYes_pYesNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnYes_pYesNo.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnYes_pYesNo.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnYes_pYesNo.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnYes_pYesNo.DisabledColorB = System.Drawing.Color.Gray
        Me.btnYes_pYesNo.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnYes_pYesNo.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnYes_pYesNo.ForeColor = System.Drawing.Color.White
        Me.btnYes_pYesNo.HoverBorderColor = System.Drawing.Color.Black
        Me.btnYes_pYesNo.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnYes_pYesNo.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnYes_pYesNo.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnYes_pYesNo.Image = Nothing
        Me.btnYes_pYesNo.IsDefault = True
        Me.btnYes_pYesNo.Location = New System.Drawing.Point(3, 3)
        Me.btnYes_pYesNo.Name = "btnYes_pYesNo"
        Me.btnYes_pYesNo.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnYes_pYesNo.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnYes_pYesNo.RadioButtonGroup = Nothing
        Me.btnYes_pYesNo.BorderRadius = New RentaZa.Math.Radius(10)
        Me.btnYes_pYesNo.Size = New System.Drawing.Size(133, 30)
        Me.btnYes_pYesNo.TabIndex = 10012
        Me.btnYes_pYesNo.Text = "&Yes"
        Me.btnYes_pYesNo.TextDropShadowSize = 1
        Me.btnYes_pYesNo.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.btnYes_pYesNo.Value = ""
        '
        'btnNo_pYesNo
        '
        Me.btnNo_pYesNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNo_pYesNo.BackImage = Nothing
        Me.btnNo_pYesNo.Borderwidth = 2
        Me.btnNo_pYesNo.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnNo_pYesNo.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnNo_pYesNo.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnNo_pYesNo.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnNo_pYesNo.CheckedImage = Nothing
        Me.btnNo_pYesNo.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnNo_pYesNo.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnNo_pYesNo.ClickedColorB = System.Drawing.Color.Gray
        Me.btnNo_pYesNo.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnNo_pYesNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNo_pYesNo.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btnNo_pYesNo.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnNo_pYesNo.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnNo_pYesNo.DisabledColorB = System.Drawing.Color.Gray
        Me.btnNo_pYesNo.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnNo_pYesNo.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold)
        Me.btnNo_pYesNo.ForeColor = System.Drawing.Color.White
        Me.btnNo_pYesNo.HoverBorderColor = System.Drawing.Color.Black
        Me.btnNo_pYesNo.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnNo_pYesNo.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnNo_pYesNo.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnNo_pYesNo.Image = Nothing
        Me.btnNo_pYesNo.Location = New System.Drawing.Point(142, 3)
        Me.btnNo_pYesNo.Name = "btnNo_pYesNo"
        Me.btnNo_pYesNo.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnNo_pYesNo.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnNo_pYesNo.RadioButtonGroup = Nothing
        Me.btnNo_pYesNo.BorderRadius = New RentaZa.Math.Radius(10)
        Me.btnNo_pYesNo.Size = New System.Drawing.Size(120, 30)
        Me.btnNo_pYesNo.TabIndex = 10013
        Me.btnNo_pYesNo.Text = "&No"
        Me.btnNo_pYesNo.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.btnNo_pYesNo.Value = ""
        '
        'MsgIconImages
        '
        Me.MsgIconImages.ImageStream = CType(resources.GetObject("MsgIconImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.MsgIconImages.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.MsgIconImages.Images.SetKeyName(0, "icoBlank.gif")
        Me.MsgIconImages.Images.SetKeyName(1, "icoInfo.gif")
        Me.MsgIconImages.Images.SetKeyName(2, "icoWarning.gif")
        Me.MsgIconImages.Images.SetKeyName(3, "icoQuestion.gif")
        Me.MsgIconImages.Images.SetKeyName(4, "icoCancel.gif")
        '
        'ModalMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ClientSize = New System.Drawing.Size(619, 384)
        Me.ControlBox = False
        Me.Controls.Add(Me.pYesNo)
        Me.Controls.Add(Me.pDupeOptions)
        Me.Controls.Add(Me.Msg)
        Me.Controls.Add(Me.MsgTitle)
        Me.Controls.Add(Me.icoWarning)
        Me.Controls.Add(Me.pOkOnly)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ModalMessage"
        Me.Opacity = 0.95R
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TopMost = True
        CType(Me.icoWarning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pDupeOptions.ResumeLayout(False)
        Me.pOkOnly.ResumeLayout(False)
        Me.pYesNo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents icoWarning As System.Windows.Forms.PictureBox
    Friend WithEvents MsgTitle As System.Windows.Forms.Label
    Friend WithEvents pDupeOptions As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pOkOnly As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Msg As System.Windows.Forms.RichTextBox
    Friend WithEvents pYesNo As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents MsgIconImages As System.Windows.Forms.ImageList
    Friend WithEvents btnOkay_pOkOnly As TorvoNor.SpecialButton
    Friend WithEvents btnYes_pYesNo As TorvoNor.SpecialButton
    Friend WithEvents btnNo_pYesNo As TorvoNor.SpecialButton
    Friend WithEvents btnAutoRen_pDupes As TorvoNor.SpecialButton
    Friend WithEvents btnOverwrite_pDupes As TorvoNor.SpecialButton
    Friend WithEvents btnSkip_pDupes As TorvoNor.SpecialButton
    Friend WithEvents btnIgnore_pDupes As TorvoNor.SpecialButton
    Friend WithEvents btnAbort_pDupes As TorvoNor.SpecialButton
End Class
