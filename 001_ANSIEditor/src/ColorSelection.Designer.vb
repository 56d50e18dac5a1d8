<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColorSelection
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.pFC = New System.Windows.Forms.Panel()
        Me.rFC15 = New TorvoNor.SpecialButton()
        Me.rFC14 = New TorvoNor.SpecialButton()
        Me.rFC13 = New TorvoNor.SpecialButton()
        Me.rFC12 = New TorvoNor.SpecialButton()
        Me.rFC11 = New TorvoNor.SpecialButton()
        Me.rFC10 = New TorvoNor.SpecialButton()
        Me.rFC9 = New TorvoNor.SpecialButton()
        Me.rFC8 = New TorvoNor.SpecialButton()
        Me.rFC7 = New TorvoNor.SpecialButton()
        Me.rFC6 = New TorvoNor.SpecialButton()
        Me.rFC5 = New TorvoNor.SpecialButton()
        Me.rFC4 = New TorvoNor.SpecialButton()
        Me.rFC3 = New TorvoNor.SpecialButton()
        Me.rFC2 = New TorvoNor.SpecialButton()
        Me.rFC1 = New TorvoNor.SpecialButton()
        Me.rFC0 = New TorvoNor.SpecialButton()
        Me.pBC = New System.Windows.Forms.Panel()
        Me.rBC15 = New TorvoNor.SpecialButton()
        Me.rBC7 = New TorvoNor.SpecialButton()
        Me.rBC14 = New TorvoNor.SpecialButton()
        Me.rBC6 = New TorvoNor.SpecialButton()
        Me.rBC13 = New TorvoNor.SpecialButton()
        Me.rBC5 = New TorvoNor.SpecialButton()
        Me.rBC12 = New TorvoNor.SpecialButton()
        Me.rBC4 = New TorvoNor.SpecialButton()
        Me.rBC11 = New TorvoNor.SpecialButton()
        Me.rBC3 = New TorvoNor.SpecialButton()
        Me.rBC10 = New TorvoNor.SpecialButton()
        Me.rBC2 = New TorvoNor.SpecialButton()
        Me.rbC9 = New TorvoNor.SpecialButton()
        Me.rBC1 = New TorvoNor.SpecialButton()
        Me.rBC8 = New TorvoNor.SpecialButton()
        Me.rBC0 = New TorvoNor.SpecialButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkBlink = New TorvoNor.SpecialButton()
        Me.pFC.SuspendLayout()
        Me.pBC.SuspendLayout()
        Me.SuspendLayout()
        '
        'pFC
        '
        Me.pFC.BackColor = System.Drawing.Color.Transparent
        Me.pFC.BackgroundImage = My.Resources.Resources.Fore
        Me.pFC.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pFC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pFC.Controls.Add(Me.rFC15)
        Me.pFC.Controls.Add(Me.rFC14)
        Me.pFC.Controls.Add(Me.rFC13)
        Me.pFC.Controls.Add(Me.rFC12)
        Me.pFC.Controls.Add(Me.rFC11)
        Me.pFC.Controls.Add(Me.rFC10)
        Me.pFC.Controls.Add(Me.rFC9)
        Me.pFC.Controls.Add(Me.rFC8)
        Me.pFC.Controls.Add(Me.rFC7)
        Me.pFC.Controls.Add(Me.rFC6)
        Me.pFC.Controls.Add(Me.rFC5)
        Me.pFC.Controls.Add(Me.rFC4)
        Me.pFC.Controls.Add(Me.rFC3)
        Me.pFC.Controls.Add(Me.rFC2)
        Me.pFC.Controls.Add(Me.rFC1)
        Me.pFC.Controls.Add(Me.rFC0)
        Me.pFC.Location = New System.Drawing.Point(5, 15)
        Me.pFC.Margin = New System.Windows.Forms.Padding(0)
        Me.pFC.Name = "pFC"
        Me.pFC.Size = New System.Drawing.Size(240, 54)
        Me.pFC.TabIndex = 10
        '
        'rFC15
        '
        Me.rFC15.BackImage = Nothing
        Me.rFC15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC15.Borderwidth = 6
        Me.rFC15.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rFC15.CheckedBorder3D = True
        Me.rFC15.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rFC15.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC15.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC15.CheckedForeColor = System.Drawing.Color.Black
        Me.rFC15.CheckedImage = Nothing
        Me.rFC15.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC15.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC15.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC15.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC15.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rFC15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC15.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC15.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC15.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC15.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC15.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC15.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC15.ForeColor = System.Drawing.Color.Black
        Me.rFC15.HoverBorderColor = System.Drawing.Color.White
        Me.rFC15.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC15.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC15.HoverForeColor = System.Drawing.Color.Black
        Me.rFC15.Image = Nothing
        Me.rFC15.Location = New System.Drawing.Point(215, 26)
        Me.rFC15.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC15.Name = "rFC15"
        Me.rFC15.NormalBorderColor = System.Drawing.Color.Silver
        Me.rFC15.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC15.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC15.RadioButtonGroup = Me.pFC
        Me.rFC15.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC15.Size = New System.Drawing.Size(22, 22)
        Me.rFC15.TabIndex = 2
        Me.rFC15.TabStop = False
        Me.rFC15.Tag = "15"
        Me.rFC15.Text = "F"
        Me.rFC15.TextDropShadow = False
        Me.rFC15.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC15.UseCompatibleTextRendering = True
        Me.rFC15.UseMnemonic = False
        '
        'rFC14
        '
        Me.rFC14.BackImage = Nothing
        Me.rFC14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC14.Borderwidth = 6
        Me.rFC14.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rFC14.CheckedBorder3D = True
        Me.rFC14.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rFC14.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC14.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC14.CheckedForeColor = System.Drawing.Color.Black
        Me.rFC14.CheckedImage = Nothing
        Me.rFC14.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC14.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC14.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC14.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC14.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rFC14.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC14.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC14.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC14.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC14.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC14.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC14.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC14.ForeColor = System.Drawing.Color.Black
        Me.rFC14.HoverBorderColor = System.Drawing.Color.White
        Me.rFC14.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC14.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC14.HoverForeColor = System.Drawing.Color.Black
        Me.rFC14.Image = Nothing
        Me.rFC14.Location = New System.Drawing.Point(192, 26)
        Me.rFC14.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC14.Name = "rFC14"
        Me.rFC14.NormalBorderColor = System.Drawing.Color.Silver
        Me.rFC14.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC14.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC14.RadioButtonGroup = Me.pFC
        Me.rFC14.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC14.Size = New System.Drawing.Size(22, 22)
        Me.rFC14.TabIndex = 2
        Me.rFC14.TabStop = False
        Me.rFC14.Tag = "14"
        Me.rFC14.Text = "E"
        Me.rFC14.TextDropShadow = False
        Me.rFC14.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC14.UseCompatibleTextRendering = True
        Me.rFC14.UseMnemonic = False
        '
        'rFC13
        '
        Me.rFC13.BackImage = Nothing
        Me.rFC13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC13.Borderwidth = 6
        Me.rFC13.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rFC13.CheckedBorder3D = True
        Me.rFC13.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rFC13.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC13.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC13.CheckedForeColor = System.Drawing.Color.Black
        Me.rFC13.CheckedImage = Nothing
        Me.rFC13.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC13.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC13.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC13.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC13.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rFC13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC13.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC13.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC13.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC13.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC13.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC13.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC13.ForeColor = System.Drawing.Color.Black
        Me.rFC13.HoverBorderColor = System.Drawing.Color.White
        Me.rFC13.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC13.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC13.HoverForeColor = System.Drawing.Color.Black
        Me.rFC13.Image = Nothing
        Me.rFC13.Location = New System.Drawing.Point(169, 26)
        Me.rFC13.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC13.Name = "rFC13"
        Me.rFC13.NormalBorderColor = System.Drawing.Color.Silver
        Me.rFC13.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC13.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC13.RadioButtonGroup = Me.pFC
        Me.rFC13.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC13.Size = New System.Drawing.Size(22, 22)
        Me.rFC13.TabIndex = 2
        Me.rFC13.TabStop = False
        Me.rFC13.Tag = "13"
        Me.rFC13.Text = "D"
        Me.rFC13.TextDropShadow = False
        Me.rFC13.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC13.UseCompatibleTextRendering = True
        Me.rFC13.UseMnemonic = False
        '
        'rFC12
        '
        Me.rFC12.BackImage = Nothing
        Me.rFC12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC12.Borderwidth = 6
        Me.rFC12.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rFC12.CheckedBorder3D = True
        Me.rFC12.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rFC12.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC12.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC12.CheckedForeColor = System.Drawing.Color.Black
        Me.rFC12.CheckedImage = Nothing
        Me.rFC12.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC12.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC12.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC12.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC12.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rFC12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC12.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC12.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC12.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC12.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC12.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC12.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC12.ForeColor = System.Drawing.Color.Black
        Me.rFC12.HoverBorderColor = System.Drawing.Color.White
        Me.rFC12.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC12.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC12.HoverForeColor = System.Drawing.Color.Black
        Me.rFC12.Image = Nothing
        Me.rFC12.Location = New System.Drawing.Point(146, 26)
        Me.rFC12.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC12.Name = "rFC12"
        Me.rFC12.NormalBorderColor = System.Drawing.Color.Silver
        Me.rFC12.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC12.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC12.RadioButtonGroup = Me.pFC
        Me.rFC12.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC12.Size = New System.Drawing.Size(22, 22)
        Me.rFC12.TabIndex = 2
        Me.rFC12.TabStop = False
        Me.rFC12.Tag = "12"
        Me.rFC12.Text = "C"
        Me.rFC12.TextDropShadow = False
        Me.rFC12.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC12.UseCompatibleTextRendering = True
        Me.rFC12.UseMnemonic = False
        '
        'rFC11
        '
        Me.rFC11.BackImage = Nothing
        Me.rFC11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC11.Borderwidth = 6
        Me.rFC11.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rFC11.CheckedBorder3D = True
        Me.rFC11.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rFC11.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC11.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC11.CheckedForeColor = System.Drawing.Color.Black
        Me.rFC11.CheckedImage = Nothing
        Me.rFC11.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC11.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC11.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC11.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC11.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rFC11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC11.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC11.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC11.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC11.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC11.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC11.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC11.ForeColor = System.Drawing.Color.Black
        Me.rFC11.HoverBorderColor = System.Drawing.Color.White
        Me.rFC11.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC11.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC11.HoverForeColor = System.Drawing.Color.Black
        Me.rFC11.Image = Nothing
        Me.rFC11.Location = New System.Drawing.Point(123, 26)
        Me.rFC11.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC11.Name = "rFC11"
        Me.rFC11.NormalBorderColor = System.Drawing.Color.Silver
        Me.rFC11.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC11.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC11.RadioButtonGroup = Me.pFC
        Me.rFC11.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC11.Size = New System.Drawing.Size(22, 22)
        Me.rFC11.TabIndex = 2
        Me.rFC11.TabStop = False
        Me.rFC11.Tag = "11"
        Me.rFC11.Text = "B"
        Me.rFC11.TextDropShadow = False
        Me.rFC11.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC11.UseCompatibleTextRendering = True
        Me.rFC11.UseMnemonic = False
        '
        'rFC10
        '
        Me.rFC10.BackImage = Nothing
        Me.rFC10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC10.Borderwidth = 6
        Me.rFC10.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rFC10.CheckedBorder3D = True
        Me.rFC10.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rFC10.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC10.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC10.CheckedForeColor = System.Drawing.Color.Black
        Me.rFC10.CheckedImage = Nothing
        Me.rFC10.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC10.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC10.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC10.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC10.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rFC10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC10.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC10.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC10.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC10.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC10.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC10.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC10.ForeColor = System.Drawing.Color.Black
        Me.rFC10.HoverBorderColor = System.Drawing.Color.White
        Me.rFC10.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC10.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC10.HoverForeColor = System.Drawing.Color.Black
        Me.rFC10.Image = Nothing
        Me.rFC10.Location = New System.Drawing.Point(100, 26)
        Me.rFC10.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC10.Name = "rFC10"
        Me.rFC10.NormalBorderColor = System.Drawing.Color.Silver
        Me.rFC10.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC10.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC10.RadioButtonGroup = Me.pFC
        Me.rFC10.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC10.Size = New System.Drawing.Size(22, 22)
        Me.rFC10.TabIndex = 2
        Me.rFC10.TabStop = False
        Me.rFC10.Tag = "10"
        Me.rFC10.Text = "A"
        Me.rFC10.TextDropShadow = False
        Me.rFC10.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC10.UseCompatibleTextRendering = True
        Me.rFC10.UseMnemonic = False
        '
        'rFC9
        '
        Me.rFC9.BackImage = Nothing
        Me.rFC9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC9.Borderwidth = 6
        Me.rFC9.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rFC9.CheckedBorder3D = True
        Me.rFC9.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rFC9.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC9.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC9.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rFC9.CheckedImage = Nothing
        Me.rFC9.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC9.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC9.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC9.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC9.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rFC9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC9.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC9.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC9.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC9.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC9.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC9.ForeColor = System.Drawing.Color.White
        Me.rFC9.HoverBorderColor = System.Drawing.Color.White
        Me.rFC9.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC9.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC9.HoverForeColor = System.Drawing.Color.Yellow
        Me.rFC9.Image = Nothing
        Me.rFC9.Location = New System.Drawing.Point(77, 26)
        Me.rFC9.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC9.Name = "rFC9"
        Me.rFC9.NormalBorderColor = System.Drawing.Color.Silver
        Me.rFC9.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC9.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rFC9.RadioButtonGroup = Me.pFC
        Me.rFC9.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC9.Size = New System.Drawing.Size(22, 22)
        Me.rFC9.TabIndex = 2
        Me.rFC9.TabStop = False
        Me.rFC9.Tag = "9"
        Me.rFC9.Text = "9"
        Me.rFC9.TextDropShadow = False
        Me.rFC9.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC9.UseCompatibleTextRendering = True
        Me.rFC9.UseMnemonic = False
        '
        'rFC8
        '
        Me.rFC8.BackImage = Nothing
        Me.rFC8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC8.Borderwidth = 6
        Me.rFC8.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rFC8.CheckedBorder3D = True
        Me.rFC8.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rFC8.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC8.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC8.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rFC8.CheckedImage = Nothing
        Me.rFC8.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC8.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC8.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC8.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC8.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rFC8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC8.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC8.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC8.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC8.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC8.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC8.ForeColor = System.Drawing.Color.White
        Me.rFC8.HoverBorderColor = System.Drawing.Color.White
        Me.rFC8.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC8.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC8.HoverForeColor = System.Drawing.Color.Yellow
        Me.rFC8.Image = Nothing
        Me.rFC8.Location = New System.Drawing.Point(54, 26)
        Me.rFC8.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC8.Name = "rFC8"
        Me.rFC8.NormalBorderColor = System.Drawing.Color.Silver
        Me.rFC8.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC8.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rFC8.RadioButtonGroup = Me.pFC
        Me.rFC8.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC8.Size = New System.Drawing.Size(22, 22)
        Me.rFC8.TabIndex = 2
        Me.rFC8.TabStop = False
        Me.rFC8.Tag = "8"
        Me.rFC8.Text = "8"
        Me.rFC8.TextDropShadow = False
        Me.rFC8.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC8.UseCompatibleTextRendering = True
        Me.rFC8.UseMnemonic = False
        '
        'rFC7
        '
        Me.rFC7.BackImage = Nothing
        Me.rFC7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC7.Borderwidth = 6
        Me.rFC7.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rFC7.Checked = True
        Me.rFC7.CheckedBorder3D = True
        Me.rFC7.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rFC7.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC7.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC7.CheckedForeColor = System.Drawing.Color.Black
        Me.rFC7.CheckedImage = Nothing
        Me.rFC7.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC7.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC7.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC7.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC7.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rFC7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC7.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC7.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC7.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC7.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC7.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC7.ForeColor = System.Drawing.Color.Black
        Me.rFC7.HoverBorderColor = System.Drawing.Color.White
        Me.rFC7.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC7.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC7.HoverForeColor = System.Drawing.Color.Black
        Me.rFC7.Image = Nothing
        Me.rFC7.Location = New System.Drawing.Point(215, 3)
        Me.rFC7.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC7.Name = "rFC7"
        Me.rFC7.NormalBorderColor = System.Drawing.Color.Silver
        Me.rFC7.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC7.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC7.RadioButtonGroup = Me.pFC
        Me.rFC7.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC7.Size = New System.Drawing.Size(22, 22)
        Me.rFC7.TabIndex = 2
        Me.rFC7.TabStop = False
        Me.rFC7.Tag = "7"
        Me.rFC7.Text = "7"
        Me.rFC7.TextDropShadow = False
        Me.rFC7.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC7.UseCompatibleTextRendering = True
        Me.rFC7.UseMnemonic = False
        '
        'rFC6
        '
        Me.rFC6.BackImage = Nothing
        Me.rFC6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC6.Borderwidth = 6
        Me.rFC6.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rFC6.CheckedBorder3D = True
        Me.rFC6.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rFC6.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC6.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC6.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rFC6.CheckedImage = Nothing
        Me.rFC6.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC6.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC6.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC6.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC6.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rFC6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC6.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC6.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC6.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC6.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC6.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC6.ForeColor = System.Drawing.Color.White
        Me.rFC6.HoverBorderColor = System.Drawing.Color.White
        Me.rFC6.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC6.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC6.HoverForeColor = System.Drawing.Color.Yellow
        Me.rFC6.Image = Nothing
        Me.rFC6.Location = New System.Drawing.Point(192, 3)
        Me.rFC6.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC6.Name = "rFC6"
        Me.rFC6.NormalBorderColor = System.Drawing.Color.Silver
        Me.rFC6.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC6.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC6.RadioButtonGroup = Me.pFC
        Me.rFC6.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC6.Size = New System.Drawing.Size(22, 22)
        Me.rFC6.TabIndex = 2
        Me.rFC6.TabStop = False
        Me.rFC6.Tag = "6"
        Me.rFC6.Text = "6"
        Me.rFC6.TextDropShadow = False
        Me.rFC6.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC6.UseCompatibleTextRendering = True
        Me.rFC6.UseMnemonic = False
        '
        'rFC5
        '
        Me.rFC5.BackImage = Nothing
        Me.rFC5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC5.Borderwidth = 6
        Me.rFC5.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rFC5.CheckedBorder3D = True
        Me.rFC5.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rFC5.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC5.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC5.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rFC5.CheckedImage = Nothing
        Me.rFC5.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC5.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC5.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC5.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC5.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rFC5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC5.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC5.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC5.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC5.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC5.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC5.ForeColor = System.Drawing.Color.White
        Me.rFC5.HoverBorderColor = System.Drawing.Color.White
        Me.rFC5.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC5.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC5.HoverForeColor = System.Drawing.Color.Yellow
        Me.rFC5.Image = Nothing
        Me.rFC5.Location = New System.Drawing.Point(169, 3)
        Me.rFC5.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC5.Name = "rFC5"
        Me.rFC5.NormalBorderColor = System.Drawing.Color.Silver
        Me.rFC5.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC5.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC5.RadioButtonGroup = Me.pFC
        Me.rFC5.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC5.Size = New System.Drawing.Size(22, 22)
        Me.rFC5.TabIndex = 2
        Me.rFC5.TabStop = False
        Me.rFC5.Tag = "5"
        Me.rFC5.Text = "5"
        Me.rFC5.TextDropShadow = False
        Me.rFC5.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC5.UseCompatibleTextRendering = True
        Me.rFC5.UseMnemonic = False
        '
        'rFC4
        '
        Me.rFC4.BackImage = Nothing
        Me.rFC4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC4.Borderwidth = 6
        Me.rFC4.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rFC4.CheckedBorder3D = True
        Me.rFC4.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rFC4.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC4.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC4.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rFC4.CheckedImage = Nothing
        Me.rFC4.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC4.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC4.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC4.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC4.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rFC4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC4.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC4.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC4.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC4.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC4.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC4.ForeColor = System.Drawing.Color.White
        Me.rFC4.HoverBorderColor = System.Drawing.Color.White
        Me.rFC4.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC4.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC4.HoverForeColor = System.Drawing.Color.Yellow
        Me.rFC4.Image = Nothing
        Me.rFC4.Location = New System.Drawing.Point(146, 3)
        Me.rFC4.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC4.Name = "rFC4"
        Me.rFC4.NormalBorderColor = System.Drawing.Color.Silver
        Me.rFC4.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC4.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC4.RadioButtonGroup = Me.pFC
        Me.rFC4.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC4.Size = New System.Drawing.Size(22, 22)
        Me.rFC4.TabIndex = 2
        Me.rFC4.TabStop = False
        Me.rFC4.Tag = "4"
        Me.rFC4.Text = "4"
        Me.rFC4.TextDropShadow = False
        Me.rFC4.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC4.UseCompatibleTextRendering = True
        Me.rFC4.UseMnemonic = False
        '
        'rFC3
        '
        Me.rFC3.BackImage = Nothing
        Me.rFC3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC3.Borderwidth = 6
        Me.rFC3.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rFC3.CheckedBorder3D = True
        Me.rFC3.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rFC3.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC3.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC3.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rFC3.CheckedImage = Nothing
        Me.rFC3.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC3.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC3.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC3.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC3.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rFC3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC3.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC3.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC3.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC3.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC3.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC3.ForeColor = System.Drawing.Color.White
        Me.rFC3.HoverBorderColor = System.Drawing.Color.White
        Me.rFC3.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC3.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC3.HoverForeColor = System.Drawing.Color.Yellow
        Me.rFC3.Image = Nothing
        Me.rFC3.Location = New System.Drawing.Point(123, 3)
        Me.rFC3.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC3.Name = "rFC3"
        Me.rFC3.NormalBorderColor = System.Drawing.Color.Silver
        Me.rFC3.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC3.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC3.RadioButtonGroup = Me.pFC
        Me.rFC3.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC3.Size = New System.Drawing.Size(22, 22)
        Me.rFC3.TabIndex = 2
        Me.rFC3.TabStop = False
        Me.rFC3.Tag = "3"
        Me.rFC3.Text = "3"
        Me.rFC3.TextDropShadow = False
        Me.rFC3.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC3.UseCompatibleTextRendering = True
        Me.rFC3.UseMnemonic = False
        '
        'rFC2
        '
        Me.rFC2.BackImage = Nothing
        Me.rFC2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC2.Borderwidth = 6
        Me.rFC2.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rFC2.CheckedBorder3D = True
        Me.rFC2.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rFC2.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC2.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC2.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rFC2.CheckedImage = Nothing
        Me.rFC2.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC2.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC2.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC2.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC2.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rFC2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC2.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC2.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC2.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC2.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC2.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC2.ForeColor = System.Drawing.Color.White
        Me.rFC2.HoverBorderColor = System.Drawing.Color.White
        Me.rFC2.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC2.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC2.HoverForeColor = System.Drawing.Color.Yellow
        Me.rFC2.Image = Nothing
        Me.rFC2.Location = New System.Drawing.Point(100, 3)
        Me.rFC2.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC2.Name = "rFC2"
        Me.rFC2.NormalBorderColor = System.Drawing.Color.Silver
        Me.rFC2.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC2.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC2.RadioButtonGroup = Me.pFC
        Me.rFC2.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC2.Size = New System.Drawing.Size(22, 22)
        Me.rFC2.TabIndex = 2
        Me.rFC2.TabStop = False
        Me.rFC2.Tag = "2"
        Me.rFC2.Text = "2"
        Me.rFC2.TextDropShadow = False
        Me.rFC2.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC2.UseCompatibleTextRendering = True
        Me.rFC2.UseMnemonic = False
        '
        'rFC1
        '
        Me.rFC1.BackImage = Nothing
        Me.rFC1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC1.Borderwidth = 6
        Me.rFC1.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rFC1.CheckedBorder3D = True
        Me.rFC1.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rFC1.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC1.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC1.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rFC1.CheckedImage = Nothing
        Me.rFC1.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC1.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC1.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC1.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC1.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rFC1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC1.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC1.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC1.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC1.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC1.ForeColor = System.Drawing.Color.White
        Me.rFC1.HoverBorderColor = System.Drawing.Color.White
        Me.rFC1.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC1.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC1.HoverForeColor = System.Drawing.Color.Yellow
        Me.rFC1.Image = Nothing
        Me.rFC1.Location = New System.Drawing.Point(77, 3)
        Me.rFC1.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC1.Name = "rFC1"
        Me.rFC1.NormalBorderColor = System.Drawing.Color.Silver
        Me.rFC1.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC1.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rFC1.RadioButtonGroup = Me.pFC
        Me.rFC1.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC1.Size = New System.Drawing.Size(22, 22)
        Me.rFC1.TabIndex = 2
        Me.rFC1.TabStop = False
        Me.rFC1.Tag = "1"
        Me.rFC1.Text = "1"
        Me.rFC1.TextDropShadow = False
        Me.rFC1.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC1.UseCompatibleTextRendering = True
        Me.rFC1.UseMnemonic = False
        '
        'rFC0
        '
        Me.rFC0.BackImage = Nothing
        Me.rFC0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rFC0.Borderwidth = 6
        Me.rFC0.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rFC0.CheckedBorder3D = True
        Me.rFC0.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rFC0.CheckedColorA = System.Drawing.Color.Black
        Me.rFC0.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.rFC0.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rFC0.CheckedImage = Nothing
        Me.rFC0.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rFC0.ClickedColorA = System.Drawing.Color.Yellow
        Me.rFC0.ClickedColorB = System.Drawing.Color.Gray
        Me.rFC0.ClickedForeColor = System.Drawing.Color.Blue
        Me.rFC0.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rFC0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rFC0.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rFC0.DisabledBorderColor = System.Drawing.Color.Black
        Me.rFC0.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rFC0.DisabledColorB = System.Drawing.Color.Gray
        Me.rFC0.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rFC0.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rFC0.ForeColor = System.Drawing.Color.White
        Me.rFC0.HoverBorderColor = System.Drawing.Color.White
        Me.rFC0.HoverColorA = System.Drawing.Color.Black
        Me.rFC0.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.rFC0.HoverForeColor = System.Drawing.Color.Yellow
        Me.rFC0.Image = Nothing
        Me.rFC0.Location = New System.Drawing.Point(54, 3)
        Me.rFC0.Margin = New System.Windows.Forms.Padding(0)
        Me.rFC0.Name = "rFC0"
        Me.rFC0.NormalBorderColor = System.Drawing.Color.Silver
        Me.rFC0.NormalColorA = System.Drawing.Color.Black
        Me.rFC0.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.rFC0.RadioButtonGroup = Me.pFC
        Me.rFC0.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rFC0.Size = New System.Drawing.Size(22, 22)
        Me.rFC0.TabIndex = 2
        Me.rFC0.TabStop = False
        Me.rFC0.Tag = "0"
        Me.rFC0.Text = "0"
        Me.rFC0.TextDropShadow = False
        Me.rFC0.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rFC0.UseCompatibleTextRendering = True
        Me.rFC0.UseMnemonic = False
        '
        'pBC
        '
        Me.pBC.BackColor = System.Drawing.Color.Transparent
        Me.pBC.BackgroundImage = My.Resources.Resources.back
        Me.pBC.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pBC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pBC.Controls.Add(Me.rBC15)
        Me.pBC.Controls.Add(Me.rBC7)
        Me.pBC.Controls.Add(Me.rBC14)
        Me.pBC.Controls.Add(Me.rBC6)
        Me.pBC.Controls.Add(Me.rBC13)
        Me.pBC.Controls.Add(Me.rBC5)
        Me.pBC.Controls.Add(Me.rBC12)
        Me.pBC.Controls.Add(Me.rBC4)
        Me.pBC.Controls.Add(Me.rBC11)
        Me.pBC.Controls.Add(Me.rBC3)
        Me.pBC.Controls.Add(Me.rBC10)
        Me.pBC.Controls.Add(Me.rBC2)
        Me.pBC.Controls.Add(Me.rbC9)
        Me.pBC.Controls.Add(Me.rBC1)
        Me.pBC.Controls.Add(Me.rBC8)
        Me.pBC.Controls.Add(Me.rBC0)
        Me.pBC.Location = New System.Drawing.Point(5, 70)
        Me.pBC.Margin = New System.Windows.Forms.Padding(0)
        Me.pBC.Name = "pBC"
        Me.pBC.Size = New System.Drawing.Size(240, 56)
        Me.pBC.TabIndex = 11
        '
        'rBC15
        '
        Me.rBC15.BackImage = Nothing
        Me.rBC15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC15.Borderwidth = 6
        Me.rBC15.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rBC15.CheckedBorder3D = True
        Me.rBC15.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rBC15.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rBC15.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rBC15.CheckedForeColor = System.Drawing.Color.Black
        Me.rBC15.CheckedImage = Nothing
        Me.rBC15.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC15.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC15.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC15.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC15.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rBC15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC15.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC15.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC15.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC15.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC15.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC15.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC15.ForeColor = System.Drawing.Color.Black
        Me.rBC15.HoverBorderColor = System.Drawing.Color.White
        Me.rBC15.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rBC15.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rBC15.HoverForeColor = System.Drawing.Color.Black
        Me.rBC15.Image = Nothing
        Me.rBC15.Location = New System.Drawing.Point(215, 26)
        Me.rBC15.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC15.Name = "rBC15"
        Me.rBC15.NormalBorderColor = System.Drawing.Color.Silver
        Me.rBC15.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rBC15.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rBC15.RadioButtonGroup = Me.pBC
        Me.rBC15.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC15.Size = New System.Drawing.Size(22, 22)
        Me.rBC15.TabIndex = 2
        Me.rBC15.TabStop = False
        Me.rBC15.Tag = "15"
        Me.rBC15.Text = "F"
        Me.rBC15.TextDropShadow = False
        Me.rBC15.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC15.UseCompatibleTextRendering = True
        Me.rBC15.UseMnemonic = False
        '
        'rBC7
        '
        Me.rBC7.BackImage = Nothing
        Me.rBC7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC7.Borderwidth = 6
        Me.rBC7.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rBC7.CheckedBorder3D = True
        Me.rBC7.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rBC7.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC7.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC7.CheckedForeColor = System.Drawing.Color.Black
        Me.rBC7.CheckedImage = Nothing
        Me.rBC7.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC7.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC7.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC7.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC7.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rBC7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC7.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC7.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC7.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC7.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC7.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC7.ForeColor = System.Drawing.Color.Black
        Me.rBC7.HoverBorderColor = System.Drawing.Color.White
        Me.rBC7.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC7.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC7.HoverForeColor = System.Drawing.Color.Black
        Me.rBC7.Image = Nothing
        Me.rBC7.Location = New System.Drawing.Point(215, 3)
        Me.rBC7.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC7.Name = "rBC7"
        Me.rBC7.NormalBorderColor = System.Drawing.Color.Silver
        Me.rBC7.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC7.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC7.RadioButtonGroup = Me.pBC
        Me.rBC7.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC7.Size = New System.Drawing.Size(22, 22)
        Me.rBC7.TabIndex = 2
        Me.rBC7.TabStop = False
        Me.rBC7.Tag = "7"
        Me.rBC7.Text = "7"
        Me.rBC7.TextDropShadow = False
        Me.rBC7.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC7.UseCompatibleTextRendering = True
        Me.rBC7.UseMnemonic = False
        '
        'rBC14
        '
        Me.rBC14.BackImage = Nothing
        Me.rBC14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC14.Borderwidth = 6
        Me.rBC14.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rBC14.CheckedBorder3D = True
        Me.rBC14.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rBC14.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC14.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC14.CheckedForeColor = System.Drawing.Color.Black
        Me.rBC14.CheckedImage = Nothing
        Me.rBC14.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC14.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC14.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC14.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC14.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rBC14.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC14.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC14.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC14.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC14.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC14.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC14.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC14.ForeColor = System.Drawing.Color.Black
        Me.rBC14.HoverBorderColor = System.Drawing.Color.White
        Me.rBC14.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC14.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC14.HoverForeColor = System.Drawing.Color.Black
        Me.rBC14.Image = Nothing
        Me.rBC14.Location = New System.Drawing.Point(192, 26)
        Me.rBC14.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC14.Name = "rBC14"
        Me.rBC14.NormalBorderColor = System.Drawing.Color.Silver
        Me.rBC14.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC14.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC14.RadioButtonGroup = Me.pBC
        Me.rBC14.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC14.Size = New System.Drawing.Size(22, 22)
        Me.rBC14.TabIndex = 2
        Me.rBC14.TabStop = False
        Me.rBC14.Tag = "14"
        Me.rBC14.Text = "E"
        Me.rBC14.TextDropShadow = False
        Me.rBC14.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC14.UseCompatibleTextRendering = True
        Me.rBC14.UseMnemonic = False
        '
        'rBC6
        '
        Me.rBC6.BackImage = Nothing
        Me.rBC6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC6.Borderwidth = 6
        Me.rBC6.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rBC6.CheckedBorder3D = True
        Me.rBC6.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rBC6.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC6.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC6.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rBC6.CheckedImage = Nothing
        Me.rBC6.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC6.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC6.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC6.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC6.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rBC6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC6.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC6.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC6.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC6.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC6.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC6.ForeColor = System.Drawing.Color.White
        Me.rBC6.HoverBorderColor = System.Drawing.Color.White
        Me.rBC6.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC6.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC6.HoverForeColor = System.Drawing.Color.Yellow
        Me.rBC6.Image = Nothing
        Me.rBC6.Location = New System.Drawing.Point(192, 3)
        Me.rBC6.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC6.Name = "rBC6"
        Me.rBC6.NormalBorderColor = System.Drawing.Color.Silver
        Me.rBC6.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC6.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC6.RadioButtonGroup = Me.pBC
        Me.rBC6.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC6.Size = New System.Drawing.Size(22, 22)
        Me.rBC6.TabIndex = 2
        Me.rBC6.TabStop = False
        Me.rBC6.Tag = "6"
        Me.rBC6.Text = "6"
        Me.rBC6.TextDropShadow = False
        Me.rBC6.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC6.UseCompatibleTextRendering = True
        Me.rBC6.UseMnemonic = False
        '
        'rBC13
        '
        Me.rBC13.BackImage = Nothing
        Me.rBC13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC13.Borderwidth = 6
        Me.rBC13.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rBC13.CheckedBorder3D = True
        Me.rBC13.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rBC13.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rBC13.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rBC13.CheckedForeColor = System.Drawing.Color.Black
        Me.rBC13.CheckedImage = Nothing
        Me.rBC13.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC13.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC13.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC13.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC13.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rBC13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC13.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC13.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC13.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC13.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC13.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC13.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC13.ForeColor = System.Drawing.Color.Black
        Me.rBC13.HoverBorderColor = System.Drawing.Color.White
        Me.rBC13.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rBC13.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rBC13.HoverForeColor = System.Drawing.Color.Black
        Me.rBC13.Image = Nothing
        Me.rBC13.Location = New System.Drawing.Point(169, 26)
        Me.rBC13.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC13.Name = "rBC13"
        Me.rBC13.NormalBorderColor = System.Drawing.Color.Silver
        Me.rBC13.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rBC13.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rBC13.RadioButtonGroup = Me.pBC
        Me.rBC13.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC13.Size = New System.Drawing.Size(22, 22)
        Me.rBC13.TabIndex = 2
        Me.rBC13.TabStop = False
        Me.rBC13.Tag = "13"
        Me.rBC13.Text = "D"
        Me.rBC13.TextDropShadow = False
        Me.rBC13.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC13.UseCompatibleTextRendering = True
        Me.rBC13.UseMnemonic = False
        '
        'rBC5
        '
        Me.rBC5.BackImage = Nothing
        Me.rBC5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC5.Borderwidth = 6
        Me.rBC5.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rBC5.CheckedBorder3D = True
        Me.rBC5.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rBC5.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC5.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC5.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rBC5.CheckedImage = Nothing
        Me.rBC5.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC5.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC5.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC5.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC5.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rBC5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC5.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC5.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC5.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC5.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC5.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC5.ForeColor = System.Drawing.Color.White
        Me.rBC5.HoverBorderColor = System.Drawing.Color.White
        Me.rBC5.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC5.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC5.HoverForeColor = System.Drawing.Color.Yellow
        Me.rBC5.Image = Nothing
        Me.rBC5.Location = New System.Drawing.Point(169, 3)
        Me.rBC5.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC5.Name = "rBC5"
        Me.rBC5.NormalBorderColor = System.Drawing.Color.Silver
        Me.rBC5.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC5.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC5.RadioButtonGroup = Me.pBC
        Me.rBC5.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC5.Size = New System.Drawing.Size(22, 22)
        Me.rBC5.TabIndex = 2
        Me.rBC5.TabStop = False
        Me.rBC5.Tag = "5"
        Me.rBC5.Text = "5"
        Me.rBC5.TextDropShadow = False
        Me.rBC5.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC5.UseCompatibleTextRendering = True
        Me.rBC5.UseMnemonic = False
        '
        'rBC12
        '
        Me.rBC12.BackImage = Nothing
        Me.rBC12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC12.Borderwidth = 6
        Me.rBC12.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rBC12.CheckedBorder3D = True
        Me.rBC12.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rBC12.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC12.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC12.CheckedForeColor = System.Drawing.Color.Black
        Me.rBC12.CheckedImage = Nothing
        Me.rBC12.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC12.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC12.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC12.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC12.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rBC12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC12.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC12.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC12.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC12.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC12.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC12.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC12.ForeColor = System.Drawing.Color.Black
        Me.rBC12.HoverBorderColor = System.Drawing.Color.White
        Me.rBC12.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC12.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC12.HoverForeColor = System.Drawing.Color.Black
        Me.rBC12.Image = Nothing
        Me.rBC12.Location = New System.Drawing.Point(146, 26)
        Me.rBC12.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC12.Name = "rBC12"
        Me.rBC12.NormalBorderColor = System.Drawing.Color.Silver
        Me.rBC12.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC12.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC12.RadioButtonGroup = Me.pBC
        Me.rBC12.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC12.Size = New System.Drawing.Size(22, 22)
        Me.rBC12.TabIndex = 2
        Me.rBC12.TabStop = False
        Me.rBC12.Tag = "12"
        Me.rBC12.Text = "C"
        Me.rBC12.TextDropShadow = False
        Me.rBC12.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC12.UseCompatibleTextRendering = True
        Me.rBC12.UseMnemonic = False
        '
        'rBC4
        '
        Me.rBC4.BackImage = Nothing
        Me.rBC4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC4.Borderwidth = 6
        Me.rBC4.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rBC4.CheckedBorder3D = True
        Me.rBC4.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rBC4.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC4.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC4.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rBC4.CheckedImage = Nothing
        Me.rBC4.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC4.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC4.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC4.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC4.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rBC4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC4.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC4.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC4.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC4.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC4.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC4.ForeColor = System.Drawing.Color.White
        Me.rBC4.HoverBorderColor = System.Drawing.Color.White
        Me.rBC4.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC4.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC4.HoverForeColor = System.Drawing.Color.Yellow
        Me.rBC4.Image = Nothing
        Me.rBC4.Location = New System.Drawing.Point(146, 3)
        Me.rBC4.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC4.Name = "rBC4"
        Me.rBC4.NormalBorderColor = System.Drawing.Color.Silver
        Me.rBC4.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC4.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC4.RadioButtonGroup = Me.pBC
        Me.rBC4.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC4.Size = New System.Drawing.Size(22, 22)
        Me.rBC4.TabIndex = 2
        Me.rBC4.TabStop = False
        Me.rBC4.Tag = "4"
        Me.rBC4.Text = "4"
        Me.rBC4.TextDropShadow = False
        Me.rBC4.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC4.UseCompatibleTextRendering = True
        Me.rBC4.UseMnemonic = False
        '
        'rBC11
        '
        Me.rBC11.BackImage = Nothing
        Me.rBC11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC11.Borderwidth = 6
        Me.rBC11.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rBC11.CheckedBorder3D = True
        Me.rBC11.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rBC11.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rBC11.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rBC11.CheckedForeColor = System.Drawing.Color.Black
        Me.rBC11.CheckedImage = Nothing
        Me.rBC11.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC11.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC11.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC11.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC11.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rBC11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC11.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC11.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC11.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC11.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC11.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC11.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC11.ForeColor = System.Drawing.Color.Black
        Me.rBC11.HoverBorderColor = System.Drawing.Color.White
        Me.rBC11.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rBC11.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rBC11.HoverForeColor = System.Drawing.Color.Black
        Me.rBC11.Image = Nothing
        Me.rBC11.Location = New System.Drawing.Point(123, 26)
        Me.rBC11.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC11.Name = "rBC11"
        Me.rBC11.NormalBorderColor = System.Drawing.Color.Silver
        Me.rBC11.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rBC11.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rBC11.RadioButtonGroup = Me.pBC
        Me.rBC11.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC11.Size = New System.Drawing.Size(22, 22)
        Me.rBC11.TabIndex = 2
        Me.rBC11.TabStop = False
        Me.rBC11.Tag = "11"
        Me.rBC11.Text = "B"
        Me.rBC11.TextDropShadow = False
        Me.rBC11.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC11.UseCompatibleTextRendering = True
        Me.rBC11.UseMnemonic = False
        '
        'rBC3
        '
        Me.rBC3.BackImage = Nothing
        Me.rBC3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC3.Borderwidth = 6
        Me.rBC3.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rBC3.CheckedBorder3D = True
        Me.rBC3.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rBC3.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC3.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC3.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rBC3.CheckedImage = Nothing
        Me.rBC3.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC3.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC3.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC3.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC3.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rBC3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC3.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC3.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC3.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC3.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC3.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC3.ForeColor = System.Drawing.Color.White
        Me.rBC3.HoverBorderColor = System.Drawing.Color.White
        Me.rBC3.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC3.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC3.HoverForeColor = System.Drawing.Color.Yellow
        Me.rBC3.Image = Nothing
        Me.rBC3.Location = New System.Drawing.Point(123, 3)
        Me.rBC3.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC3.Name = "rBC3"
        Me.rBC3.NormalBorderColor = System.Drawing.Color.Silver
        Me.rBC3.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC3.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC3.RadioButtonGroup = Me.pBC
        Me.rBC3.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC3.Size = New System.Drawing.Size(22, 22)
        Me.rBC3.TabIndex = 2
        Me.rBC3.TabStop = False
        Me.rBC3.Tag = "3"
        Me.rBC3.Text = "3"
        Me.rBC3.TextDropShadow = False
        Me.rBC3.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC3.UseCompatibleTextRendering = True
        Me.rBC3.UseMnemonic = False
        '
        'rBC10
        '
        Me.rBC10.BackImage = Nothing
        Me.rBC10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC10.Borderwidth = 6
        Me.rBC10.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rBC10.CheckedBorder3D = True
        Me.rBC10.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rBC10.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC10.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC10.CheckedForeColor = System.Drawing.Color.Black
        Me.rBC10.CheckedImage = Nothing
        Me.rBC10.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC10.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC10.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC10.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC10.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rBC10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC10.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC10.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC10.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC10.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC10.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC10.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC10.ForeColor = System.Drawing.Color.Black
        Me.rBC10.HoverBorderColor = System.Drawing.Color.White
        Me.rBC10.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC10.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC10.HoverForeColor = System.Drawing.Color.Black
        Me.rBC10.Image = Nothing
        Me.rBC10.Location = New System.Drawing.Point(100, 26)
        Me.rBC10.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC10.Name = "rBC10"
        Me.rBC10.NormalBorderColor = System.Drawing.Color.Silver
        Me.rBC10.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC10.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC10.RadioButtonGroup = Me.pBC
        Me.rBC10.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC10.Size = New System.Drawing.Size(22, 22)
        Me.rBC10.TabIndex = 2
        Me.rBC10.TabStop = False
        Me.rBC10.Tag = "10"
        Me.rBC10.Text = "A"
        Me.rBC10.TextDropShadow = False
        Me.rBC10.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC10.UseCompatibleTextRendering = True
        Me.rBC10.UseMnemonic = False
        '
        'rBC2
        '
        Me.rBC2.BackImage = Nothing
        Me.rBC2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC2.Borderwidth = 6
        Me.rBC2.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rBC2.CheckedBorder3D = True
        Me.rBC2.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rBC2.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC2.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC2.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rBC2.CheckedImage = Nothing
        Me.rBC2.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC2.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC2.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC2.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC2.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rBC2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC2.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC2.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC2.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC2.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC2.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC2.ForeColor = System.Drawing.Color.White
        Me.rBC2.HoverBorderColor = System.Drawing.Color.White
        Me.rBC2.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC2.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC2.HoverForeColor = System.Drawing.Color.Yellow
        Me.rBC2.Image = Nothing
        Me.rBC2.Location = New System.Drawing.Point(100, 3)
        Me.rBC2.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC2.Name = "rBC2"
        Me.rBC2.NormalBorderColor = System.Drawing.Color.Silver
        Me.rBC2.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC2.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC2.RadioButtonGroup = Me.pBC
        Me.rBC2.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC2.Size = New System.Drawing.Size(22, 22)
        Me.rBC2.TabIndex = 2
        Me.rBC2.TabStop = False
        Me.rBC2.Tag = "2"
        Me.rBC2.Text = "2"
        Me.rBC2.TextDropShadow = False
        Me.rBC2.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC2.UseCompatibleTextRendering = True
        Me.rBC2.UseMnemonic = False
        '
        'rbC9
        '
        Me.rbC9.BackImage = Nothing
        Me.rbC9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rbC9.Borderwidth = 6
        Me.rbC9.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rbC9.CheckedBorder3D = True
        Me.rbC9.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rbC9.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rbC9.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rbC9.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rbC9.CheckedImage = Nothing
        Me.rbC9.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbC9.ClickedColorA = System.Drawing.Color.Yellow
        Me.rbC9.ClickedColorB = System.Drawing.Color.Gray
        Me.rbC9.ClickedForeColor = System.Drawing.Color.Blue
        Me.rbC9.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rbC9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbC9.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rbC9.DisabledBorderColor = System.Drawing.Color.Black
        Me.rbC9.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rbC9.DisabledColorB = System.Drawing.Color.Gray
        Me.rbC9.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rbC9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbC9.ForeColor = System.Drawing.Color.White
        Me.rbC9.HoverBorderColor = System.Drawing.Color.White
        Me.rbC9.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rbC9.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rbC9.HoverForeColor = System.Drawing.Color.Yellow
        Me.rbC9.Image = Nothing
        Me.rbC9.Location = New System.Drawing.Point(77, 26)
        Me.rbC9.Margin = New System.Windows.Forms.Padding(0)
        Me.rbC9.Name = "rbC9"
        Me.rbC9.NormalBorderColor = System.Drawing.Color.Silver
        Me.rbC9.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rbC9.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.rbC9.RadioButtonGroup = Me.pBC
        Me.rbC9.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rbC9.Size = New System.Drawing.Size(22, 22)
        Me.rbC9.TabIndex = 2
        Me.rbC9.TabStop = False
        Me.rbC9.Tag = "9"
        Me.rbC9.Text = "9"
        Me.rbC9.TextDropShadow = False
        Me.rbC9.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rbC9.UseCompatibleTextRendering = True
        Me.rbC9.UseMnemonic = False
        '
        'rBC1
        '
        Me.rBC1.BackImage = Nothing
        Me.rBC1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC1.Borderwidth = 6
        Me.rBC1.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rBC1.CheckedBorder3D = True
        Me.rBC1.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rBC1.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC1.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC1.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rBC1.CheckedImage = Nothing
        Me.rBC1.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC1.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC1.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC1.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC1.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rBC1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC1.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC1.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC1.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC1.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC1.ForeColor = System.Drawing.Color.White
        Me.rBC1.HoverBorderColor = System.Drawing.Color.White
        Me.rBC1.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC1.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC1.HoverForeColor = System.Drawing.Color.Yellow
        Me.rBC1.Image = Nothing
        Me.rBC1.Location = New System.Drawing.Point(77, 3)
        Me.rBC1.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC1.Name = "rBC1"
        Me.rBC1.NormalBorderColor = System.Drawing.Color.Silver
        Me.rBC1.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC1.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.rBC1.RadioButtonGroup = Me.pBC
        Me.rBC1.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC1.Size = New System.Drawing.Size(22, 22)
        Me.rBC1.TabIndex = 2
        Me.rBC1.TabStop = False
        Me.rBC1.Tag = "1"
        Me.rBC1.Text = "1"
        Me.rBC1.TextDropShadow = False
        Me.rBC1.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC1.UseCompatibleTextRendering = True
        Me.rBC1.UseMnemonic = False
        '
        'rBC8
        '
        Me.rBC8.BackImage = Nothing
        Me.rBC8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC8.Borderwidth = 6
        Me.rBC8.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rBC8.CheckedBorder3D = True
        Me.rBC8.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rBC8.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC8.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC8.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rBC8.CheckedImage = Nothing
        Me.rBC8.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC8.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC8.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC8.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC8.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rBC8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC8.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC8.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC8.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC8.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC8.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC8.ForeColor = System.Drawing.Color.White
        Me.rBC8.HoverBorderColor = System.Drawing.Color.White
        Me.rBC8.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC8.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC8.HoverForeColor = System.Drawing.Color.Yellow
        Me.rBC8.Image = Nothing
        Me.rBC8.Location = New System.Drawing.Point(54, 26)
        Me.rBC8.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC8.Name = "rBC8"
        Me.rBC8.NormalBorderColor = System.Drawing.Color.Silver
        Me.rBC8.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC8.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.rBC8.RadioButtonGroup = Me.pBC
        Me.rBC8.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC8.Size = New System.Drawing.Size(22, 22)
        Me.rBC8.TabIndex = 2
        Me.rBC8.TabStop = False
        Me.rBC8.Tag = "8"
        Me.rBC8.Text = "8"
        Me.rBC8.TextDropShadow = False
        Me.rBC8.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC8.UseCompatibleTextRendering = True
        Me.rBC8.UseMnemonic = False
        '
        'rBC0
        '
        Me.rBC0.BackImage = Nothing
        Me.rBC0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rBC0.Borderwidth = 6
        Me.rBC0.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.rBC0.Checked = True
        Me.rBC0.CheckedBorder3D = True
        Me.rBC0.CheckedBorderColor = System.Drawing.Color.Yellow
        Me.rBC0.CheckedColorA = System.Drawing.Color.Black
        Me.rBC0.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.rBC0.CheckedForeColor = System.Drawing.Color.Yellow
        Me.rBC0.CheckedImage = Nothing
        Me.rBC0.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rBC0.ClickedColorA = System.Drawing.Color.Yellow
        Me.rBC0.ClickedColorB = System.Drawing.Color.Gray
        Me.rBC0.ClickedForeColor = System.Drawing.Color.Blue
        Me.rBC0.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckableButton
        Me.rBC0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rBC0.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rBC0.DisabledBorderColor = System.Drawing.Color.Black
        Me.rBC0.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rBC0.DisabledColorB = System.Drawing.Color.Gray
        Me.rBC0.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.rBC0.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rBC0.ForeColor = System.Drawing.Color.White
        Me.rBC0.HoverBorderColor = System.Drawing.Color.White
        Me.rBC0.HoverColorA = System.Drawing.Color.Black
        Me.rBC0.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.rBC0.HoverForeColor = System.Drawing.Color.Yellow
        Me.rBC0.Image = Nothing
        Me.rBC0.Location = New System.Drawing.Point(54, 3)
        Me.rBC0.Margin = New System.Windows.Forms.Padding(0)
        Me.rBC0.Name = "rBC0"
        Me.rBC0.NormalBorderColor = System.Drawing.Color.Silver
        Me.rBC0.NormalColorA = System.Drawing.Color.Black
        Me.rBC0.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.rBC0.RadioButtonGroup = Me.pBC
        Me.rBC0.BorderRadius = New RentaZa.Math.Radius(0)
        Me.rBC0.Size = New System.Drawing.Size(22, 22)
        Me.rBC0.TabIndex = 2
        Me.rBC0.TabStop = False
        Me.rBC0.Tag = "0"
        Me.rBC0.Text = "0"
        Me.rBC0.TextDropShadow = False
        Me.rBC0.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.rBC0.UseCompatibleTextRendering = True
        Me.rBC0.UseMnemonic = False
        '
        'ToolTip1
        '
        Me.ToolTip1.BackColor = System.Drawing.Color.Yellow
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ShowAlways = True
        '
        'chkBlink
        '
        Me.chkBlink.BackImage = Nothing
        Me.chkBlink.Borderwidth = 1
        Me.chkBlink.ButtonStyle = TorvoNor.SpecialButton.ButtonStyles.RoundrRect
        Me.chkBlink.CheckedBorderColor = System.Drawing.Color.Black
        Me.chkBlink.CheckedColorA = System.Drawing.Color.Lime
        Me.chkBlink.CheckedColorB = System.Drawing.Color.Green
        Me.chkBlink.CheckedForeColor = System.Drawing.Color.Yellow
        Me.chkBlink.CheckedImage = Nothing
        Me.chkBlink.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chkBlink.ClickedColorA = System.Drawing.Color.Yellow
        Me.chkBlink.ClickedColorB = System.Drawing.Color.Gray
        Me.chkBlink.ClickedForeColor = System.Drawing.Color.Blue
        Me.chkBlink.ControlStyle = TorvoNor.SpecialButton.eControlStyle.CheckBox
        Me.chkBlink.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkBlink.DialogResult = System.Windows.Forms.DialogResult.None
        Me.chkBlink.DisabledBorderColor = System.Drawing.Color.Black
        Me.chkBlink.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkBlink.DisabledColorB = System.Drawing.Color.Gray
        Me.chkBlink.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.chkBlink.ForeColor = System.Drawing.Color.White
        Me.chkBlink.HoverBorderColor = System.Drawing.Color.Black
        Me.chkBlink.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.chkBlink.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkBlink.HoverForeColor = System.Drawing.Color.Yellow
        Me.chkBlink.Image = Nothing
        Me.chkBlink.Location = New System.Drawing.Point(6, 47)
        Me.chkBlink.Margin = New System.Windows.Forms.Padding(0)
        Me.chkBlink.Name = "chkBlink"
        Me.chkBlink.NormalColorA = System.Drawing.Color.Gray
        Me.chkBlink.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkBlink.RadioButtonGroup = Nothing
        Me.chkBlink.BorderRadius = New RentaZa.Math.Radius(0)
        Me.chkBlink.Size = New System.Drawing.Size(35, 15)
        Me.chkBlink.TabIndex = 12
        Me.chkBlink.Text = "Blink"
        Me.chkBlink.TextDropShadow = False
        Me.chkBlink.TextDropShadowSize = 0
        Me.chkBlink.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        '
        'ColorSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.chkBlink)
        Me.Controls.Add(Me.pBC)
        Me.Controls.Add(Me.pFC)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(1)
        Me.Name = "ColorSelection"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Size = New System.Drawing.Size(252, 127)
        Me.pFC.ResumeLayout(False)
        Me.pBC.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pFC As Panel
    Friend WithEvents rFC15 As TorvoNor.SpecialButton
    Friend WithEvents rFC14 As TorvoNor.SpecialButton
    Friend WithEvents rFC13 As TorvoNor.SpecialButton
    Friend WithEvents rFC12 As TorvoNor.SpecialButton
    Friend WithEvents rFC11 As TorvoNor.SpecialButton
    Friend WithEvents rFC10 As TorvoNor.SpecialButton
    Friend WithEvents rFC9 As TorvoNor.SpecialButton
    Friend WithEvents rFC8 As TorvoNor.SpecialButton
    Friend WithEvents rFC7 As TorvoNor.SpecialButton
    Friend WithEvents rFC6 As TorvoNor.SpecialButton
    Friend WithEvents rFC5 As TorvoNor.SpecialButton
    Friend WithEvents rFC4 As TorvoNor.SpecialButton
    Friend WithEvents rFC3 As TorvoNor.SpecialButton
    Friend WithEvents rFC2 As TorvoNor.SpecialButton
    Friend WithEvents rFC1 As TorvoNor.SpecialButton
    Friend WithEvents rFC0 As TorvoNor.SpecialButton
    Friend WithEvents pBC As Panel
    Friend WithEvents rBC15 As TorvoNor.SpecialButton
    Friend WithEvents rBC7 As TorvoNor.SpecialButton
    Friend WithEvents rBC14 As TorvoNor.SpecialButton
    Friend WithEvents rBC6 As TorvoNor.SpecialButton
    Friend WithEvents rBC13 As TorvoNor.SpecialButton
    Friend WithEvents rBC5 As TorvoNor.SpecialButton
    Friend WithEvents rBC12 As TorvoNor.SpecialButton
    Friend WithEvents rBC4 As TorvoNor.SpecialButton
    Friend WithEvents rBC11 As TorvoNor.SpecialButton
    Friend WithEvents rBC3 As TorvoNor.SpecialButton
    Friend WithEvents rBC10 As TorvoNor.SpecialButton
    Friend WithEvents rBC2 As TorvoNor.SpecialButton
    Friend WithEvents rbC9 As TorvoNor.SpecialButton
    Friend WithEvents rBC1 As TorvoNor.SpecialButton
    Friend WithEvents rBC8 As TorvoNor.SpecialButton
    Friend WithEvents rBC0 As TorvoNor.SpecialButton
    Friend WithEvents chkBlink As TorvoNor.SpecialButton
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
