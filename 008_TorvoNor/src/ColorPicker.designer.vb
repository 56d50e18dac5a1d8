<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColorPicker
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ColorPicker))
        Me.HueSatSel = New System.Windows.Forms.PictureBox()
        Me.LightSel = New System.Windows.Forms.PictureBox()
        Me.lblRGB = New System.Windows.Forms.Label()
        Me.pRGB = New System.Windows.Forms.Panel()
        Me.GValue = New TorvoNor.LabeledTextBox()
        Me.BValue = New TorvoNor.LabeledTextBox()
        Me.RValue = New TorvoNor.LabeledTextBox()
        Me.pHSL = New System.Windows.Forms.Panel()
        Me.lblHSL = New System.Windows.Forms.Label()
        Me.HSL_SValue = New TorvoNor.LabeledTextBox()
        Me.HSL_LValue = New TorvoNor.LabeledTextBox()
        Me.HSL_HValue = New TorvoNor.LabeledTextBox()
        Me.lblRGBSlider = New System.Windows.Forms.Label()
        Me.CurrColor = New System.Windows.Forms.PictureBox()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.RGB_BSlider = New TorvoNor.CustomPanelControl()
        Me.RGB_GSlider = New TorvoNor.CustomPanelControl()
        Me.RGB_RSlider = New TorvoNor.CustomPanelControl()
        Me.pLightSel = New System.Windows.Forms.Panel()
        Me.HSL_LSlider = New TorvoNor.CustomPanelControl()
        Me.HSL_SSlider = New TorvoNor.CustomPanelControl()
        Me.HSL_HSlider = New TorvoNor.CustomPanelControl()
        Me.lblHSLSliders = New System.Windows.Forms.Label()
        CType(Me.HueSatSel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LightSel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pRGB.SuspendLayout()
        Me.pHSL.SuspendLayout()
        CType(Me.CurrColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pLightSel.SuspendLayout()
        Me.SuspendLayout()
        '
        'HueSatSel
        '
        Me.HueSatSel.BackColor = System.Drawing.Color.Black
        Me.HueSatSel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HueSatSel.Cursor = System.Windows.Forms.Cursors.Cross
        Me.HueSatSel.Location = New System.Drawing.Point(8, 3)
        Me.HueSatSel.Name = "HueSatSel"
        Me.HueSatSel.Size = New System.Drawing.Size(256, 256)
        Me.HueSatSel.TabIndex = 0
        Me.HueSatSel.TabStop = False
        '
        'LightSel
        '
        Me.LightSel.BackColor = System.Drawing.Color.White
        Me.LightSel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LightSel.Cursor = System.Windows.Forms.Cursors.NoMoveHoriz
        Me.LightSel.Location = New System.Drawing.Point(8, 0)
        Me.LightSel.Name = "LightSel"
        Me.LightSel.Size = New System.Drawing.Size(256, 15)
        Me.LightSel.TabIndex = 1
        Me.LightSel.TabStop = False
        '
        'lblRGB
        '
        Me.lblRGB.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRGB.Location = New System.Drawing.Point(37, 3)
        Me.lblRGB.Name = "lblRGB"
        Me.lblRGB.Size = New System.Drawing.Size(32, 15)
        Me.lblRGB.TabIndex = 8
        Me.lblRGB.Text = "RGB"
        '
        'pRGB
        '
        Me.pRGB.BackColor = System.Drawing.Color.Transparent
        Me.pRGB.Controls.Add(Me.lblRGB)
        Me.pRGB.Controls.Add(Me.GValue)
        Me.pRGB.Controls.Add(Me.BValue)
        Me.pRGB.Controls.Add(Me.RValue)
        Me.pRGB.Location = New System.Drawing.Point(535, 116)
        Me.pRGB.Name = "pRGB"
        Me.pRGB.Size = New System.Drawing.Size(99, 102)
        Me.pRGB.TabIndex = 9
        '
        'GValue
        '
        Me.GValue.LabelBackColor = System.Drawing.Color.Transparent
        Me.GValue.LabelFont = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GValue.LabelForeColor = System.Drawing.SystemColors.ControlText
        Me.GValue.LabelText = "G:"
        Me.GValue.Location = New System.Drawing.Point(31, 51)
        Me.GValue.MaxLength = 3
        Me.GValue.Name = "GValue"
        Me.GValue.offset = 5
        Me.GValue.Size = New System.Drawing.Size(48, 20)
        Me.GValue.TabIndex = 5
        Me.GValue.Text = "0"
        Me.GValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BValue
        '
        Me.BValue.LabelBackColor = System.Drawing.Color.Transparent
        Me.BValue.LabelFont = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BValue.LabelForeColor = System.Drawing.SystemColors.ControlText
        Me.BValue.LabelText = "B:"
        Me.BValue.Location = New System.Drawing.Point(31, 77)
        Me.BValue.MaxLength = 3
        Me.BValue.Name = "BValue"
        Me.BValue.offset = 5
        Me.BValue.Size = New System.Drawing.Size(48, 20)
        Me.BValue.TabIndex = 7
        Me.BValue.Text = "0"
        Me.BValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RValue
        '
        Me.RValue.LabelBackColor = System.Drawing.Color.Transparent
        Me.RValue.LabelFont = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RValue.LabelForeColor = System.Drawing.SystemColors.ControlText
        Me.RValue.LabelText = "R:"
        Me.RValue.Location = New System.Drawing.Point(31, 25)
        Me.RValue.MaxLength = 3
        Me.RValue.Name = "RValue"
        Me.RValue.offset = 5
        Me.RValue.Size = New System.Drawing.Size(48, 20)
        Me.RValue.TabIndex = 2
        Me.RValue.Text = "0"
        Me.RValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pHSL
        '
        Me.pHSL.BackColor = System.Drawing.Color.Transparent
        Me.pHSL.Controls.Add(Me.lblHSL)
        Me.pHSL.Controls.Add(Me.HSL_SValue)
        Me.pHSL.Controls.Add(Me.HSL_LValue)
        Me.pHSL.Controls.Add(Me.HSL_HValue)
        Me.pHSL.Location = New System.Drawing.Point(535, 11)
        Me.pHSL.Name = "pHSL"
        Me.pHSL.Size = New System.Drawing.Size(99, 102)
        Me.pHSL.TabIndex = 10
        '
        'lblHSL
        '
        Me.lblHSL.BackColor = System.Drawing.Color.Transparent
        Me.lblHSL.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHSL.Location = New System.Drawing.Point(37, 3)
        Me.lblHSL.Name = "lblHSL"
        Me.lblHSL.Size = New System.Drawing.Size(29, 15)
        Me.lblHSL.TabIndex = 8
        Me.lblHSL.Text = "HSL"
        '
        'HSL_SValue
        '
        Me.HSL_SValue.LabelBackColor = System.Drawing.Color.Transparent
        Me.HSL_SValue.LabelFont = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HSL_SValue.LabelForeColor = System.Drawing.SystemColors.ControlText
        Me.HSL_SValue.LabelText = "S:"
        Me.HSL_SValue.Location = New System.Drawing.Point(31, 51)
        Me.HSL_SValue.MaxLength = 3
        Me.HSL_SValue.Name = "HSL_SValue"
        Me.HSL_SValue.offset = 5
        Me.HSL_SValue.Size = New System.Drawing.Size(48, 20)
        Me.HSL_SValue.TabIndex = 5
        Me.HSL_SValue.Text = "0"
        Me.HSL_SValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'HSL_LValue
        '
        Me.HSL_LValue.LabelBackColor = System.Drawing.Color.Transparent
        Me.HSL_LValue.LabelFont = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HSL_LValue.LabelForeColor = System.Drawing.SystemColors.ControlText
        Me.HSL_LValue.LabelText = "L:"
        Me.HSL_LValue.Location = New System.Drawing.Point(31, 77)
        Me.HSL_LValue.MaxLength = 3
        Me.HSL_LValue.Name = "HSL_LValue"
        Me.HSL_LValue.offset = 5
        Me.HSL_LValue.Size = New System.Drawing.Size(48, 20)
        Me.HSL_LValue.TabIndex = 7
        Me.HSL_LValue.Text = "0"
        Me.HSL_LValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'HSL_HValue
        '
        Me.HSL_HValue.LabelBackColor = System.Drawing.Color.Transparent
        Me.HSL_HValue.LabelFont = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HSL_HValue.LabelForeColor = System.Drawing.SystemColors.ControlText
        Me.HSL_HValue.LabelText = "H:"
        Me.HSL_HValue.Location = New System.Drawing.Point(31, 25)
        Me.HSL_HValue.MaxLength = 3
        Me.HSL_HValue.Name = "HSL_HValue"
        Me.HSL_HValue.offset = 5
        Me.HSL_HValue.Size = New System.Drawing.Size(48, 20)
        Me.HSL_HValue.TabIndex = 2
        Me.HSL_HValue.Text = "0"
        Me.HSL_HValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblRGBSlider
        '
        Me.lblRGBSlider.BackColor = System.Drawing.Color.Transparent
        Me.lblRGBSlider.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRGBSlider.Location = New System.Drawing.Point(275, 123)
        Me.lblRGBSlider.Name = "lblRGBSlider"
        Me.lblRGBSlider.Size = New System.Drawing.Size(255, 15)
        Me.lblRGBSlider.TabIndex = 9
        Me.lblRGBSlider.Text = "Red/Green/Blue (RGB) Sliders"
        '
        'CurrColor
        '
        Me.CurrColor.BackColor = System.Drawing.Color.Black
        Me.CurrColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CurrColor.Location = New System.Drawing.Point(565, 235)
        Me.CurrColor.Name = "CurrColor"
        Me.CurrColor.Size = New System.Drawing.Size(50, 50)
        Me.CurrColor.TabIndex = 20
        Me.CurrColor.TabStop = False
        '
        'btnSelect
        '
        Me.btnSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnSelect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelect.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelect.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelect.ForeColor = System.Drawing.Color.White
        Me.btnSelect.Location = New System.Drawing.Point(310, 245)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(90, 30)
        Me.btnSelect.TabIndex = 21
        Me.btnSelect.Text = "&Select"
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(410, 245)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 30)
        Me.btnCancel.TabIndex = 22
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'RGB_BSlider
        '
        Me.RGB_BSlider.BackColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.RGB_BSlider.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RGB_BSlider.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.RGB_BSlider.BackColorStyle = TorvoNor.CustomPanelControl.ColorStyle.Gradient
        Me.RGB_BSlider.BackGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.RGB_BSlider.BackSigmaMode = TorvoNor.CustomPanelControl.SigmaMode.SigmaBell
        Me.RGB_BSlider.BackSigmaScale = 90
        Me.RGB_BSlider.BorderColor3DDark = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.RGB_BSlider.BorderColor3DLight = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RGB_BSlider.BorderColorSingle = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RGB_BSlider.Cursor = System.Windows.Forms.Cursors.NoMoveHoriz
        Me.RGB_BSlider.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RGB_BSlider.ForeColor1 = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.RGB_BSlider.ForeColor2 = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.RGB_BSlider.ForeColorStyle = TorvoNor.CustomPanelControl.ColorStyle.Gradient
        Me.RGB_BSlider.ForeGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.RGB_BSlider.ForeSigmaMode = TorvoNor.CustomPanelControl.SigmaMode.SigmaBell
        Me.RGB_BSlider.ForeSigmaScale = 90
        Me.RGB_BSlider.Location = New System.Drawing.Point(275, 195)
        Me.RGB_BSlider.MaxValue = CType(255, Long)
        Me.RGB_BSlider.Name = "RGB_BSlider"
        Me.RGB_BSlider.SelRange = CType(resources.GetObject("RGB_BSlider.SelRange"), System.Drawing.PointF)
        Me.RGB_BSlider.Size = New System.Drawing.Size(256, 15)
        Me.RGB_BSlider.TabIndex = 19
        Me.RGB_BSlider.Value = CType(128, Long)
        '
        'RGB_GSlider
        '
        Me.RGB_GSlider.BackColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.RGB_GSlider.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RGB_GSlider.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.RGB_GSlider.BackColorStyle = TorvoNor.CustomPanelControl.ColorStyle.Gradient
        Me.RGB_GSlider.BackGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.RGB_GSlider.BackSigmaMode = TorvoNor.CustomPanelControl.SigmaMode.SigmaBell
        Me.RGB_GSlider.BackSigmaScale = 90
        Me.RGB_GSlider.BorderColor3DDark = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.RGB_GSlider.BorderColor3DLight = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.RGB_GSlider.BorderColorSingle = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.RGB_GSlider.Cursor = System.Windows.Forms.Cursors.NoMoveHoriz
        Me.RGB_GSlider.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RGB_GSlider.ForeColor1 = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.RGB_GSlider.ForeColor2 = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.RGB_GSlider.ForeColorStyle = TorvoNor.CustomPanelControl.ColorStyle.Gradient
        Me.RGB_GSlider.ForeGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.RGB_GSlider.ForeSigmaMode = TorvoNor.CustomPanelControl.SigmaMode.SigmaBell
        Me.RGB_GSlider.ForeSigmaScale = 90
        Me.RGB_GSlider.Location = New System.Drawing.Point(275, 170)
        Me.RGB_GSlider.MaxValue = CType(255, Long)
        Me.RGB_GSlider.Name = "RGB_GSlider"
        Me.RGB_GSlider.SelRange = CType(resources.GetObject("RGB_GSlider.SelRange"), System.Drawing.PointF)
        Me.RGB_GSlider.Size = New System.Drawing.Size(256, 15)
        Me.RGB_GSlider.TabIndex = 18
        Me.RGB_GSlider.Value = CType(128, Long)
        '
        'RGB_RSlider
        '
        Me.RGB_RSlider.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.RGB_RSlider.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RGB_RSlider.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.RGB_RSlider.BackColorStyle = TorvoNor.CustomPanelControl.ColorStyle.Gradient
        Me.RGB_RSlider.BackGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.RGB_RSlider.BackSigmaMode = TorvoNor.CustomPanelControl.SigmaMode.SigmaBell
        Me.RGB_RSlider.BackSigmaScale = 90
        Me.RGB_RSlider.BorderColor3DDark = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.RGB_RSlider.BorderColor3DLight = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.RGB_RSlider.BorderColorSingle = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.RGB_RSlider.Cursor = System.Windows.Forms.Cursors.NoMoveHoriz
        Me.RGB_RSlider.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RGB_RSlider.ForeColor1 = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.RGB_RSlider.ForeColor2 = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.RGB_RSlider.ForeColorStyle = TorvoNor.CustomPanelControl.ColorStyle.Gradient
        Me.RGB_RSlider.ForeGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.RGB_RSlider.ForeSigmaMode = TorvoNor.CustomPanelControl.SigmaMode.SigmaBell
        Me.RGB_RSlider.ForeSigmaScale = 90
        Me.RGB_RSlider.Location = New System.Drawing.Point(275, 145)
        Me.RGB_RSlider.MaxValue = CType(255, Long)
        Me.RGB_RSlider.Name = "RGB_RSlider"
        Me.RGB_RSlider.SelRange = CType(resources.GetObject("RGB_RSlider.SelRange"), System.Drawing.PointF)
        Me.RGB_RSlider.Size = New System.Drawing.Size(256, 15)
        Me.RGB_RSlider.TabIndex = 17
        Me.RGB_RSlider.Value = CType(128, Long)
        '
        'pLightSel
        '
        Me.pLightSel.BackColor = System.Drawing.Color.Transparent
        Me.pLightSel.Controls.Add(Me.LightSel)
        Me.pLightSel.Location = New System.Drawing.Point(0, 265)
        Me.pLightSel.Name = "pLightSel"
        Me.pLightSel.Size = New System.Drawing.Size(270, 30)
        Me.pLightSel.TabIndex = 23
        '
        'HSL_LSlider
        '
        Me.HSL_LSlider.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.HSL_LSlider.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.HSL_LSlider.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.HSL_LSlider.BackColorStyle = TorvoNor.CustomPanelControl.ColorStyle.Gradient
        Me.HSL_LSlider.BackGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.HSL_LSlider.BackSigmaMode = TorvoNor.CustomPanelControl.SigmaMode.SigmaBell
        Me.HSL_LSlider.BackSigmaScale = 90
        Me.HSL_LSlider.BorderColor3DDark = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.HSL_LSlider.BorderColor3DLight = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.HSL_LSlider.BorderColorSingle = System.Drawing.Color.FromArgb(CType(CType(92, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.HSL_LSlider.BorderStyle = TorvoNor.CustomPanelControl.eBorderStyle.Custom3DGradient
        Me.HSL_LSlider.BorderWidth = 2
        Me.HSL_LSlider.Cursor = System.Windows.Forms.Cursors.NoMoveHoriz
        Me.HSL_LSlider.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.HSL_LSlider.ForeColor1 = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.HSL_LSlider.ForeColor2 = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.HSL_LSlider.ForeColorStyle = TorvoNor.CustomPanelControl.ColorStyle.Gradient
        Me.HSL_LSlider.ForeGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.HSL_LSlider.ForeSigmaMode = TorvoNor.CustomPanelControl.SigmaMode.SigmaBell
        Me.HSL_LSlider.ForeSigmaScale = 90
        Me.HSL_LSlider.Location = New System.Drawing.Point(275, 90)
        Me.HSL_LSlider.MaxValue = CType(255, Long)
        Me.HSL_LSlider.Name = "HSL_LSlider"
        Me.HSL_LSlider.SelRange = CType(resources.GetObject("HSL_LSlider.SelRange"), System.Drawing.PointF)
        Me.HSL_LSlider.Size = New System.Drawing.Size(256, 15)
        Me.HSL_LSlider.TabIndex = 27
        Me.HSL_LSlider.Value = CType(128, Long)
        '
        'HSL_SSlider
        '
        Me.HSL_SSlider.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.HSL_SSlider.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.HSL_SSlider.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.HSL_SSlider.BackColorStyle = TorvoNor.CustomPanelControl.ColorStyle.Gradient
        Me.HSL_SSlider.BackGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.HSL_SSlider.BackSigmaMode = TorvoNor.CustomPanelControl.SigmaMode.SigmaBell
        Me.HSL_SSlider.BackSigmaScale = 90
        Me.HSL_SSlider.BorderColor3DDark = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.HSL_SSlider.BorderColor3DLight = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.HSL_SSlider.BorderColorSingle = System.Drawing.Color.FromArgb(CType(CType(92, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.HSL_SSlider.BorderStyle = TorvoNor.CustomPanelControl.eBorderStyle.Custom3DGradient
        Me.HSL_SSlider.BorderWidth = 2
        Me.HSL_SSlider.Cursor = System.Windows.Forms.Cursors.NoMoveHoriz
        Me.HSL_SSlider.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.HSL_SSlider.ForeColor1 = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.HSL_SSlider.ForeColor2 = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.HSL_SSlider.ForeColorStyle = TorvoNor.CustomPanelControl.ColorStyle.Gradient
        Me.HSL_SSlider.ForeGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.HSL_SSlider.ForeSigmaMode = TorvoNor.CustomPanelControl.SigmaMode.SigmaBell
        Me.HSL_SSlider.ForeSigmaScale = 90
        Me.HSL_SSlider.Location = New System.Drawing.Point(275, 65)
        Me.HSL_SSlider.MaxValue = CType(255, Long)
        Me.HSL_SSlider.Name = "HSL_SSlider"
        Me.HSL_SSlider.SelRange = CType(resources.GetObject("HSL_SSlider.SelRange"), System.Drawing.PointF)
        Me.HSL_SSlider.Size = New System.Drawing.Size(256, 15)
        Me.HSL_SSlider.TabIndex = 26
        Me.HSL_SSlider.Value = CType(128, Long)
        '
        'HSL_HSlider
        '
        Me.HSL_HSlider.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.HSL_HSlider.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.HSL_HSlider.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.HSL_HSlider.BackColorStyle = TorvoNor.CustomPanelControl.ColorStyle.Gradient
        Me.HSL_HSlider.BackGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.HSL_HSlider.BackSigmaMode = TorvoNor.CustomPanelControl.SigmaMode.SigmaBell
        Me.HSL_HSlider.BackSigmaScale = 90
        Me.HSL_HSlider.BorderColor3DDark = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.HSL_HSlider.BorderColor3DLight = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.HSL_HSlider.BorderColorSingle = System.Drawing.Color.FromArgb(CType(CType(92, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.HSL_HSlider.BorderStyle = TorvoNor.CustomPanelControl.eBorderStyle.Custom3DGradient
        Me.HSL_HSlider.BorderWidth = 2
        Me.HSL_HSlider.Cursor = System.Windows.Forms.Cursors.NoMoveHoriz
        Me.HSL_HSlider.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.HSL_HSlider.ForeColor1 = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.HSL_HSlider.ForeColor2 = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.HSL_HSlider.ForeColorStyle = TorvoNor.CustomPanelControl.ColorStyle.Gradient
        Me.HSL_HSlider.ForeGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.HSL_HSlider.ForeSigmaMode = TorvoNor.CustomPanelControl.SigmaMode.SigmaBell
        Me.HSL_HSlider.ForeSigmaScale = 90
        Me.HSL_HSlider.Location = New System.Drawing.Point(275, 41)
        Me.HSL_HSlider.MaxValue = CType(255, Long)
        Me.HSL_HSlider.Name = "HSL_HSlider"
        Me.HSL_HSlider.SelRange = CType(resources.GetObject("HSL_HSlider.SelRange"), System.Drawing.PointF)
        Me.HSL_HSlider.Size = New System.Drawing.Size(256, 15)
        Me.HSL_HSlider.TabIndex = 25
        Me.HSL_HSlider.Value = CType(128, Long)
        '
        'lblHSLSliders
        '
        Me.lblHSLSliders.BackColor = System.Drawing.Color.Transparent
        Me.lblHSLSliders.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHSLSliders.Location = New System.Drawing.Point(275, 18)
        Me.lblHSLSliders.Name = "lblHSLSliders"
        Me.lblHSLSliders.Size = New System.Drawing.Size(255, 15)
        Me.lblHSLSliders.TabIndex = 24
        Me.lblHSLSliders.Text = "Hue/Saturation/Lightness (HSL) Sliders"
        '
        'ColorPicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.HSL_LSlider)
        Me.Controls.Add(Me.HSL_SSlider)
        Me.Controls.Add(Me.HSL_HSlider)
        Me.Controls.Add(Me.lblHSLSliders)
        Me.Controls.Add(Me.pLightSel)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.CurrColor)
        Me.Controls.Add(Me.RGB_BSlider)
        Me.Controls.Add(Me.RGB_GSlider)
        Me.Controls.Add(Me.RGB_RSlider)
        Me.Controls.Add(Me.lblRGBSlider)
        Me.Controls.Add(Me.pHSL)
        Me.Controls.Add(Me.pRGB)
        Me.Controls.Add(Me.HueSatSel)
        Me.DoubleBuffered = True
        Me.Name = "ColorPicker"
        Me.Size = New System.Drawing.Size(640, 300)
        CType(Me.HueSatSel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LightSel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pRGB.ResumeLayout(False)
        Me.pRGB.PerformLayout()
        Me.pHSL.ResumeLayout(False)
        Me.pHSL.PerformLayout()
        CType(Me.CurrColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pLightSel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HueSatSel As System.Windows.Forms.PictureBox
    Friend WithEvents LightSel As System.Windows.Forms.PictureBox
    Friend WithEvents RValue As TorvoNor.LabeledTextBox
    Friend WithEvents GValue As TorvoNor.LabeledTextBox
    Friend WithEvents BValue As TorvoNor.LabeledTextBox
    Friend WithEvents lblRGB As System.Windows.Forms.Label
    Friend WithEvents pRGB As System.Windows.Forms.Panel
    Friend WithEvents pHSL As System.Windows.Forms.Panel
    Friend WithEvents lblHSL As System.Windows.Forms.Label
    Friend WithEvents HSL_SValue As TorvoNor.LabeledTextBox
    Friend WithEvents HSL_LValue As TorvoNor.LabeledTextBox
    Friend WithEvents HSL_HValue As TorvoNor.LabeledTextBox
    Friend WithEvents lblRGBSlider As System.Windows.Forms.Label
    Friend WithEvents RGB_RSlider As TorvoNor.CustomPanelControl
    Friend WithEvents RGB_GSlider As TorvoNor.CustomPanelControl
    Friend WithEvents RGB_BSlider As TorvoNor.CustomPanelControl
    Friend WithEvents CurrColor As System.Windows.Forms.PictureBox
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pLightSel As System.Windows.Forms.Panel
    Friend WithEvents HSL_LSlider As TorvoNor.CustomPanelControl
    Friend WithEvents HSL_SSlider As TorvoNor.CustomPanelControl
    Friend WithEvents HSL_HSlider As TorvoNor.CustomPanelControl
    Friend WithEvents lblHSLSliders As System.Windows.Forms.Label

End Class
