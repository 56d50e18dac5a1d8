<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MediaControlBar
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MediaControlBar))
        Me.TLP = New System.Windows.Forms.TableLayoutPanel()
        Me.PROG = New TorvoNor.CustomPanelControl()
        Me.VOL = New NorviVio.VolumeControl()
        Me.FF = New TorvoNor.SpecialButton()
        Me.imagesFF = New System.Windows.Forms.ImageList(Me.components)
        Me.PL = New TorvoNor.SpecialButton()
        Me.imagesPL = New System.Windows.Forms.ImageList(Me.components)
        Me.SP = New TorvoNor.SpecialButton()
        Me.imagesSP = New System.Windows.Forms.ImageList(Me.components)
        Me.RW = New TorvoNor.SpecialButton()
        Me.imagesRW = New System.Windows.Forms.ImageList(Me.components)
        Me.Title = New System.Windows.Forms.Label()
        Me.PS = New TorvoNor.SpecialButton()
        Me.imagesPS = New System.Windows.Forms.ImageList(Me.components)
        Me.TLP.SuspendLayout()
        Me.SuspendLayout()
        '
        'TLP
        '
        Me.TLP.BackColor = System.Drawing.Color.Black
        Me.TLP.ColumnCount = 7
        Me.TLP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.281407!))
        Me.TLP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.281407!))
        Me.TLP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.281407!))
        Me.TLP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.281407!))
        Me.TLP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.281407!))
        Me.TLP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.12563!))
        Me.TLP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 43.46734!))
        Me.TLP.Controls.Add(Me.PROG, 6, 1)
        Me.TLP.Controls.Add(Me.VOL, 5, 1)
        Me.TLP.Controls.Add(Me.FF, 4, 1)
        Me.TLP.Controls.Add(Me.PL, 3, 1)
        Me.TLP.Controls.Add(Me.SP, 1, 1)
        Me.TLP.Controls.Add(Me.RW, 0, 1)
        Me.TLP.Controls.Add(Me.Title, 0, 0)
        Me.TLP.Controls.Add(Me.PS, 2, 1)
        Me.TLP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TLP.Location = New System.Drawing.Point(0, 0)
        Me.TLP.Name = "TLP"
        Me.TLP.RowCount = 2
        Me.TLP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TLP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.TLP.Size = New System.Drawing.Size(487, 50)
        Me.TLP.TabIndex = 0
        '
        'PROG
        '
        Me.PROG.BackColor = System.Drawing.Color.Black
        Me.PROG.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.PROG.BackColor2 = System.Drawing.Color.Black
        Me.PROG.BackColorStyle = TorvoNor.CustomPanelControl.ColorStyle.Gradient
        Me.PROG.BackGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.PROG.BackSigmaMode = TorvoNor.CustomPanelControl.SigmaMode.Middle_Max
        Me.PROG.BackSigmaScale = 90
        Me.PROG.BorderColor3DDark = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PROG.BorderColor3DLight = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.PROG.BorderColorSingle = System.Drawing.Color.Black
        Me.PROG.BorderStyle = TorvoNor.CustomPanelControl.eBorderStyle.Raised3D
        Me.PROG.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PROG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PROG.ForeColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.PROG.ForeColor1 = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.PROG.ForeColor2 = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.PROG.ForeColorStyle = TorvoNor.CustomPanelControl.ColorStyle.Gradient
        Me.PROG.ForeGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.PROG.ForeSigmaMode = TorvoNor.CustomPanelControl.SigmaMode.Middle_Max
        Me.PROG.ForeSigmaScale = 90
        Me.PROG.LightSource = TorvoNor.CustomPanelControl.eLightSource.Top_Left
        Me.PROG.Location = New System.Drawing.Point(276, 25)
        Me.PROG.Margin = New System.Windows.Forms.Padding(4, 10, 4, 10)
        Me.PROG.MaxValue = CType(100, Long)
        Me.PROG.Name = "PROG"
        Me.PROG.SelRange = CType(resources.GetObject("PROG.SelRange"), System.Drawing.PointF)
        Me.PROG.Size = New System.Drawing.Size(207, 15)
        Me.PROG.TabIndex = 11
        Me.PROG.Value = CType(50, Long)
        '
        'VOL
        '
        Me.VOL.BackColor = System.Drawing.Color.Transparent
        Me.VOL.BorderSize = 1
        Me.VOL.ClickColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.VOL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.VOL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VOL.IncludeMute = True
        Me.VOL.isMuted = False
        Me.VOL.LineBorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.VOL.Location = New System.Drawing.Point(153, 18)
        Me.VOL.MinimumSize = New System.Drawing.Size(40, 0)
        Me.VOL.MouseOverColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.VOL.Name = "VOL"
        Me.VOL.OffBackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.VOL.OnBackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.VOL.PanelOffBackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.VOL.PanelOnBackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.VOL.Size = New System.Drawing.Size(109, 29)
        Me.VOL.TabIndex = 10
        Me.VOL.Volume = 50
        '
        'FF
        '
        Me.FF.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.FF.BackImage = Nothing
        Me.FF.BorderRadius = CType(resources.GetObject("FF.BorderRadius"), RentaZa.Math.Radius)
        Me.FF.Borderwidth = 2
        Me.FF.CheckedBorderColor = System.Drawing.Color.Black
        Me.FF.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.FF.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FF.CheckedForeColor = System.Drawing.Color.Yellow
        Me.FF.CheckedImage = Nothing
        Me.FF.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FF.ClickedColorA = System.Drawing.Color.Yellow
        Me.FF.ClickedColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FF.ClickedForeColor = System.Drawing.Color.Black
        Me.FF.DialogResult = System.Windows.Forms.DialogResult.None
        Me.FF.DisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FF.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FF.DisabledColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.FF.DisabledForeColor = System.Drawing.Color.White
        Me.FF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FF.Font = New System.Drawing.Font("Segoe UI Semibold", 9.25!, System.Drawing.FontStyle.Bold)
        Me.FF.ForeColor = System.Drawing.Color.White
        Me.FF.HoverBorderColor = System.Drawing.Color.Black
        Me.FF.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.FF.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FF.HoverForeColor = System.Drawing.Color.Yellow
        Me.FF.Image = Nothing
        Me.FF.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.FF.ImageList = Me.imagesFF
        Me.FF.Location = New System.Drawing.Point(122, 17)
        Me.FF.Margin = New System.Windows.Forms.Padding(2, 2, 2, 4)
        Me.FF.Name = "FF"
        Me.FF.NormalColorA = System.Drawing.Color.Transparent
        Me.FF.NormalColorB = System.Drawing.Color.Transparent
        Me.FF.RadioButtonGroup = Nothing
        Me.FF.Size = New System.Drawing.Size(26, 29)
        Me.FF.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        Me.FF.TabIndex = 6
        Me.FF.Tag = "4"
        Me.FF.Text = ""
        Me.FF.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.FF.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.FF.UseMnemonic = False
        Me.FF.Value = ""
        '
        'imagesFF
        '
        Me.imagesFF.ImageStream = CType(resources.GetObject("imagesFF.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imagesFF.TransparentColor = System.Drawing.Color.Transparent
        Me.imagesFF.Images.SetKeyName(0, "OFF")
        Me.imagesFF.Images.SetKeyName(1, "ON")
        Me.imagesFF.Images.SetKeyName(2, "ACTIVE")
        '
        'PL
        '
        Me.PL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PL.BackImage = Nothing
        Me.PL.BorderRadius = CType(resources.GetObject("PL.BorderRadius"), RentaZa.Math.Radius)
        Me.PL.Borderwidth = 2
        Me.PL.CheckedBorderColor = System.Drawing.Color.Black
        Me.PL.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.PL.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PL.CheckedForeColor = System.Drawing.Color.Yellow
        Me.PL.CheckedImage = Nothing
        Me.PL.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PL.ClickedColorA = System.Drawing.Color.Yellow
        Me.PL.ClickedColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PL.ClickedForeColor = System.Drawing.Color.Black
        Me.PL.DialogResult = System.Windows.Forms.DialogResult.None
        Me.PL.DisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PL.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PL.DisabledColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.PL.DisabledForeColor = System.Drawing.Color.White
        Me.PL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PL.ForeColor = System.Drawing.Color.White
        Me.PL.HoverBorderColor = System.Drawing.Color.Black
        Me.PL.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.PL.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PL.HoverForeColor = System.Drawing.Color.Yellow
        Me.PL.Image = Nothing
        Me.PL.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PL.ImageList = Me.imagesPL
        Me.PL.Location = New System.Drawing.Point(92, 17)
        Me.PL.Margin = New System.Windows.Forms.Padding(2, 2, 2, 4)
        Me.PL.Name = "PL"
        Me.PL.NormalColorA = System.Drawing.Color.Transparent
        Me.PL.NormalColorB = System.Drawing.Color.Transparent
        Me.PL.RadioButtonGroup = Nothing
        Me.PL.Size = New System.Drawing.Size(26, 29)
        Me.PL.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        Me.PL.TabIndex = 5
        Me.PL.Tag = "3"
        Me.PL.Text = ""
        Me.PL.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.PL.UseCompatibleTextRendering = True
        Me.PL.Value = ""
        '
        'imagesPL
        '
        Me.imagesPL.ImageStream = CType(resources.GetObject("imagesPL.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imagesPL.TransparentColor = System.Drawing.Color.Transparent
        Me.imagesPL.Images.SetKeyName(0, "OFF")
        Me.imagesPL.Images.SetKeyName(1, "ON")
        '
        'SP
        '
        Me.SP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SP.BackImage = Nothing
        Me.SP.BorderRadius = CType(resources.GetObject("SP.BorderRadius"), RentaZa.Math.Radius)
        Me.SP.Borderwidth = 2
        Me.SP.CheckedBorderColor = System.Drawing.Color.Black
        Me.SP.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.SP.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SP.CheckedForeColor = System.Drawing.Color.Yellow
        Me.SP.CheckedImage = Nothing
        Me.SP.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SP.ClickedColorA = System.Drawing.Color.Yellow
        Me.SP.ClickedColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SP.ClickedForeColor = System.Drawing.Color.Black
        Me.SP.DialogResult = System.Windows.Forms.DialogResult.None
        Me.SP.DisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SP.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SP.DisabledColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.SP.DisabledForeColor = System.Drawing.Color.White
        Me.SP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SP.ForeColor = System.Drawing.Color.White
        Me.SP.HoverBorderColor = System.Drawing.Color.Black
        Me.SP.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.SP.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SP.HoverForeColor = System.Drawing.Color.Yellow
        Me.SP.Image = Nothing
        Me.SP.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.SP.ImageList = Me.imagesSP
        Me.SP.Location = New System.Drawing.Point(32, 17)
        Me.SP.Margin = New System.Windows.Forms.Padding(2, 2, 2, 4)
        Me.SP.Name = "SP"
        Me.SP.NormalColorA = System.Drawing.Color.Transparent
        Me.SP.NormalColorB = System.Drawing.Color.Transparent
        Me.SP.RadioButtonGroup = Nothing
        Me.SP.Size = New System.Drawing.Size(26, 29)
        Me.SP.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        Me.SP.TabIndex = 4
        Me.SP.Tag = "1"
        Me.SP.Text = ""
        Me.SP.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.SP.UseCompatibleTextRendering = True
        Me.SP.Value = ""
        '
        'imagesSP
        '
        Me.imagesSP.ImageStream = CType(resources.GetObject("imagesSP.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imagesSP.TransparentColor = System.Drawing.Color.Transparent
        Me.imagesSP.Images.SetKeyName(0, "OFF")
        Me.imagesSP.Images.SetKeyName(1, "ON")
        '
        'RW
        '
        Me.RW.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.RW.BackImage = Nothing
        Me.RW.BorderRadius = CType(resources.GetObject("RW.BorderRadius"), RentaZa.Math.Radius)
        Me.RW.Borderwidth = 2
        Me.RW.CheckedBorderColor = System.Drawing.Color.Black
        Me.RW.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.RW.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.RW.CheckedForeColor = System.Drawing.Color.Yellow
        Me.RW.CheckedImage = Nothing
        Me.RW.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RW.ClickedColorA = System.Drawing.Color.Yellow
        Me.RW.ClickedColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RW.ClickedForeColor = System.Drawing.Color.Black
        Me.RW.DialogResult = System.Windows.Forms.DialogResult.None
        Me.RW.DisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RW.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RW.DisabledColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.RW.DisabledForeColor = System.Drawing.Color.White
        Me.RW.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RW.Font = New System.Drawing.Font("Segoe UI Semibold", 9.25!, System.Drawing.FontStyle.Bold)
        Me.RW.ForeColor = System.Drawing.Color.White
        Me.RW.HoverBorderColor = System.Drawing.Color.Black
        Me.RW.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.RW.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.RW.HoverForeColor = System.Drawing.Color.Yellow
        Me.RW.Image = Nothing
        Me.RW.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RW.ImageList = Me.imagesRW
        Me.RW.Location = New System.Drawing.Point(2, 17)
        Me.RW.Margin = New System.Windows.Forms.Padding(2, 2, 2, 4)
        Me.RW.Name = "RW"
        Me.RW.NormalColorA = System.Drawing.Color.Transparent
        Me.RW.NormalColorB = System.Drawing.Color.Transparent
        Me.RW.RadioButtonGroup = Nothing
        Me.RW.Size = New System.Drawing.Size(26, 29)
        Me.RW.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        Me.RW.TabIndex = 3
        Me.RW.Tag = "0"
        Me.RW.Text = ""
        Me.RW.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.RW.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.RW.UseMnemonic = False
        Me.RW.Value = ""
        '
        'imagesRW
        '
        Me.imagesRW.ImageStream = CType(resources.GetObject("imagesRW.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imagesRW.TransparentColor = System.Drawing.Color.Transparent
        Me.imagesRW.Images.SetKeyName(0, "OFF")
        Me.imagesRW.Images.SetKeyName(1, "ON")
        Me.imagesRW.Images.SetKeyName(2, "ACTIVE")
        '
        'Title
        '
        Me.Title.BackColor = System.Drawing.Color.Transparent
        Me.TLP.SetColumnSpan(Me.Title, 7)
        Me.Title.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Title.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Title.ForeColor = System.Drawing.Color.Yellow
        Me.Title.Location = New System.Drawing.Point(3, 1)
        Me.Title.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Title.Name = "Title"
        Me.Title.Size = New System.Drawing.Size(481, 13)
        Me.Title.TabIndex = 1
        Me.Title.Text = "Label1"
        Me.Title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PS
        '
        Me.PS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PS.BackImage = Nothing
        Me.PS.BorderRadius = CType(resources.GetObject("PS.BorderRadius"), RentaZa.Math.Radius)
        Me.PS.Borderwidth = 2
        Me.PS.CheckedBorderColor = System.Drawing.Color.Black
        Me.PS.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.PS.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PS.CheckedForeColor = System.Drawing.Color.Yellow
        Me.PS.CheckedImage = Nothing
        Me.PS.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PS.ClickedColorA = System.Drawing.Color.Yellow
        Me.PS.ClickedColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PS.ClickedForeColor = System.Drawing.Color.Black
        Me.PS.DialogResult = System.Windows.Forms.DialogResult.None
        Me.PS.DisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PS.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PS.DisabledColorB = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.PS.DisabledForeColor = System.Drawing.Color.White
        Me.PS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PS.ForeColor = System.Drawing.Color.White
        Me.PS.HoverBorderColor = System.Drawing.Color.Black
        Me.PS.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.PS.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PS.HoverForeColor = System.Drawing.Color.Yellow
        Me.PS.Image = Nothing
        Me.PS.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PS.ImageList = Me.imagesPS
        Me.PS.Location = New System.Drawing.Point(62, 17)
        Me.PS.Margin = New System.Windows.Forms.Padding(2, 2, 2, 4)
        Me.PS.Name = "PS"
        Me.PS.NormalColorA = System.Drawing.Color.Transparent
        Me.PS.NormalColorB = System.Drawing.Color.Transparent
        Me.PS.RadioButtonGroup = Nothing
        Me.PS.Size = New System.Drawing.Size(26, 29)
        Me.PS.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        Me.PS.TabIndex = 2
        Me.PS.Tag = "2"
        Me.PS.Text = ""
        Me.PS.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.PS.UseCompatibleTextRendering = True
        Me.PS.Value = ""
        '
        'imagesPS
        '
        Me.imagesPS.ImageStream = CType(resources.GetObject("imagesPS.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imagesPS.TransparentColor = System.Drawing.Color.Transparent
        Me.imagesPS.Images.SetKeyName(0, "OFF")
        Me.imagesPS.Images.SetKeyName(1, "ON")
        '
        'MediaControlBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.TLP)
        Me.Name = "MediaControlBar"
        Me.Size = New System.Drawing.Size(487, 50)
        Me.TLP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TLP As TableLayoutPanel
    Friend WithEvents Title As Label
    Friend WithEvents PS As TorvoNor.SpecialButton
    Friend WithEvents PL As TorvoNor.SpecialButton
    Friend WithEvents SP As TorvoNor.SpecialButton
    Friend WithEvents RW As TorvoNor.SpecialButton
    Friend WithEvents FF As TorvoNor.SpecialButton
    Friend WithEvents PROG As TorvoNor.CustomPanelControl
    Friend WithEvents VOL As VolumeControl
    Friend WithEvents imagesRW As ImageList
    Friend WithEvents imagesSP As ImageList
    Friend WithEvents imagesPS As ImageList
    Friend WithEvents imagesPL As ImageList
    Friend WithEvents imagesFF As ImageList
End Class
