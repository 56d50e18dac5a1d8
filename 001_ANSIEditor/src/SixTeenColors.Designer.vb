Imports TorvoNor
Imports TorvoNor.LCD

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SixTeenColors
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
    Friend WithEvents btnMyCancel As TorvoNor.SpecialButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim MySize1 As MySize = New MySize()
        Dim MySize2 As MySize = New MySize()
        Dim MySize3 As MySize = New MySize()
        Dim MySize4 As MySize = New MySize()
        Me.btnMyCancel = New TorvoNor.SpecialButton()
        Me.lstYears = New System.Windows.Forms.ListBox()
        Me.lstPacks = New System.Windows.Forms.ListBox()
        Me.chkUseCache = New System.Windows.Forms.CheckBox()
        Me.lblYears = New System.Windows.Forms.Label()
        Me.lblPackFiles = New System.Windows.Forms.Label()
        Me.txtNumYears = New System.Windows.Forms.Label()
        Me.txtNumPacks = New System.Windows.Forms.Label()
        Me.txtnumItems = New System.Windows.Forms.Label()
        Me.lblItemsInPackFile = New System.Windows.Forms.Label()
        Me.lstItems = New System.Windows.Forms.ListBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.pview = New ImageBox()
        Me.Pg = New ANSI_Editor.Page()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkAnimationMode = New System.Windows.Forms.CheckBox()
        Me.chkAudioOn = New TorvoNor.SpecialButton()
        Me.pHolder = New System.Windows.Forms.Panel()
        CType(Me.Pg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pHolder.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnMyCancel
        '
        Me.btnMyCancel.BackImage = Nothing
        Me.btnMyCancel.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnMyCancel.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnMyCancel.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnMyCancel.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnMyCancel.CheckedImage = Nothing
        Me.btnMyCancel.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnMyCancel.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnMyCancel.ClickedColorB = System.Drawing.Color.Gray
        Me.btnMyCancel.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnMyCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMyCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnMyCancel.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnMyCancel.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnMyCancel.DisabledColorB = System.Drawing.Color.Gray
        Me.btnMyCancel.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnMyCancel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMyCancel.ForeColor = System.Drawing.Color.White
        Me.btnMyCancel.HoverBorderColor = System.Drawing.Color.Black
        Me.btnMyCancel.HoverColorA = System.Drawing.Color.Maroon
        Me.btnMyCancel.HoverColorB = System.Drawing.Color.Red
        Me.btnMyCancel.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnMyCancel.Image = Nothing
        Me.btnMyCancel.Location = New System.Drawing.Point(970, 12)
        Me.btnMyCancel.Name = "btnMyCancel"
        Me.btnMyCancel.NormalColorA = System.Drawing.Color.Red
        Me.btnMyCancel.NormalColorB = System.Drawing.Color.Maroon
        Me.btnMyCancel.RadioButtonGroup = Nothing
        Me.btnMyCancel.Size = New System.Drawing.Size(92, 37)
        Me.btnMyCancel.TabIndex = 14
        Me.btnMyCancel.Text = "&Close"
        Me.btnMyCancel.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'lstYears
        '
        Me.lstYears.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstYears.DisplayMember = "DisplayMember"
        Me.lstYears.Location = New System.Drawing.Point(13, 58)
        Me.lstYears.Name = "lstYears"
        Me.lstYears.Size = New System.Drawing.Size(196, 108)
        Me.lstYears.TabIndex = 15
        Me.lstYears.ValueMember = "ValueMember"
        '
        'lstPacks
        '
        Me.lstPacks.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstPacks.DisplayMember = "DisplayMember"
        Me.lstPacks.Location = New System.Drawing.Point(13, 197)
        Me.lstPacks.Name = "lstPacks"
        Me.lstPacks.Size = New System.Drawing.Size(196, 446)
        Me.lstPacks.TabIndex = 16
        Me.lstPacks.ValueMember = "ValueMember"
        '
        'chkUseCache
        '
        Me.chkUseCache.Checked = True
        Me.chkUseCache.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseCache.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkUseCache.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseCache.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkUseCache.Location = New System.Drawing.Point(29, 12)
        Me.chkUseCache.Name = "chkUseCache"
        Me.chkUseCache.Size = New System.Drawing.Size(104, 24)
        Me.chkUseCache.TabIndex = 17
        Me.chkUseCache.Text = "Use Cache"
        Me.chkUseCache.UseVisualStyleBackColor = True
        Me.chkUseCache.Visible = False
        '
        'lblYears
        '
        Me.lblYears.Font = New System.Drawing.Font("Segoe UI", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYears.ForeColor = System.Drawing.Color.Cyan
        Me.lblYears.Location = New System.Drawing.Point(10, 38)
        Me.lblYears.Name = "lblYears"
        Me.lblYears.Size = New System.Drawing.Size(50, 14)
        Me.lblYears.TabIndex = 25
        Me.lblYears.Text = "Years"
        Me.lblYears.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPackFiles
        '
        Me.lblPackFiles.Font = New System.Drawing.Font("Segoe UI", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPackFiles.ForeColor = System.Drawing.Color.Cyan
        Me.lblPackFiles.Location = New System.Drawing.Point(10, 175)
        Me.lblPackFiles.Name = "lblPackFiles"
        Me.lblPackFiles.Size = New System.Drawing.Size(100, 14)
        Me.lblPackFiles.TabIndex = 26
        Me.lblPackFiles.Text = "Pack Files"
        Me.lblPackFiles.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNumYears
        '
        Me.txtNumYears.Font = New System.Drawing.Font("Lucida Console", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumYears.ForeColor = System.Drawing.Color.White
        Me.txtNumYears.Location = New System.Drawing.Point(152, 38)
        Me.txtNumYears.Name = "txtNumYears"
        Me.txtNumYears.Size = New System.Drawing.Size(50, 18)
        Me.txtNumYears.TabIndex = 27
        Me.txtNumYears.Text = "0"
        Me.txtNumYears.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNumPacks
        '
        Me.txtNumPacks.Font = New System.Drawing.Font("Lucida Console", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumPacks.ForeColor = System.Drawing.Color.White
        Me.txtNumPacks.Location = New System.Drawing.Point(152, 174)
        Me.txtNumPacks.Name = "txtNumPacks"
        Me.txtNumPacks.Size = New System.Drawing.Size(50, 18)
        Me.txtNumPacks.TabIndex = 28
        Me.txtNumPacks.Text = "0"
        Me.txtNumPacks.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtnumItems
        '
        Me.txtnumItems.Font = New System.Drawing.Font("Lucida Console", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnumItems.ForeColor = System.Drawing.Color.White
        Me.txtnumItems.Location = New System.Drawing.Point(480, 35)
        Me.txtnumItems.Name = "txtnumItems"
        Me.txtnumItems.Size = New System.Drawing.Size(50, 18)
        Me.txtnumItems.TabIndex = 31
        Me.txtnumItems.Text = "0"
        Me.txtnumItems.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblItemsInPackFile
        '
        Me.lblItemsInPackFile.Font = New System.Drawing.Font("Segoe UI", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemsInPackFile.ForeColor = System.Drawing.Color.Cyan
        Me.lblItemsInPackFile.Location = New System.Drawing.Point(215, 36)
        Me.lblItemsInPackFile.Name = "lblItemsInPackFile"
        Me.lblItemsInPackFile.Size = New System.Drawing.Size(140, 15)
        Me.lblItemsInPackFile.TabIndex = 30
        Me.lblItemsInPackFile.Text = "Items in Pack File"
        Me.lblItemsInPackFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstItems
        '
        Me.lstItems.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstItems.DisplayMember = "DisplayMember"
        Me.lstItems.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstItems.ItemHeight = 116
        Me.lstItems.Location = New System.Drawing.Point(215, 57)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.Size = New System.Drawing.Size(300, 584)
        Me.lstItems.TabIndex = 29
        Me.lstItems.ValueMember = "ValueMember"
        '
        'pview
        '
        Me.pview.AllowClickZoom = False
        Me.pview.AutoCenter = False
        Me.pview.AutoPan = False
        Me.pview.AutoScroll = True
        Me.pview.AutoSize = False
        Me.pview.BackColor = System.Drawing.Color.Black
        Me.pview.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.pview.GridDisplayMode = ImageBoxGridDisplayMode.None
        Me.pview.HorizontalScrollIncrements = 1
        Me.pview.Image = Nothing
        Me.pview.Location = New System.Drawing.Point(0, 0)
        Me.pview.Name = "pview"
        Me.pview.Size = New System.Drawing.Size(655, 576)
        Me.pview.TabIndex = 32
        Me.pview.VerticalScrollIncrements = 1
        '
        'Pg
        '
        Me.Pg.ASCIIMode = False
        Me.Pg.AutoScroll = True
        Me.Pg.AutoScrollMinSize = New System.Drawing.Size(640, 480)
        Me.Pg.BackColor = System.Drawing.SystemColors.Control
        Me.Pg.BaseLine = 5
        Me.Pg.Cursor = System.Windows.Forms.Cursors.Default
        Me.Pg.CursorLocation = New System.Drawing.Point(0, 0)
        Me.Pg.FileName = ""
        MySize3.Height = 16
        MySize3.Width = 8
        Me.Pg.FontSize = MySize3
        Me.Pg.Location = New System.Drawing.Point(0, 0)
        Me.Pg.Margin = New System.Windows.Forms.Padding(0)
        MySize4.Height = 15
        MySize4.Width = 40
        Me.Pg.MinCanvasSize = MySize4
        Me.Pg.Name = "Pg"
        MySize1.Height = 50
        MySize1.Width = 80
        Me.Pg.PageSize = MySize1
        MySize2.Height = 800
        MySize2.Width = 640
        Me.Pg.PageSizeAbs = MySize2
        Me.Pg.ReadOnly = True
        Me.Pg.ShowBaseLine = False
        Me.Pg.ShowGrid = False
        Me.Pg.ShowHardSpaces = False
        Me.Pg.Size = New System.Drawing.Size(657, 576)
        Me.Pg.TabIndex = 10010
        Me.Pg.Visible = False
        '
        'lblHeader
        '
        Me.lblHeader.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblHeader.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblHeader.ForeColor = System.Drawing.Color.Cyan
        Me.lblHeader.Location = New System.Drawing.Point(615, 12)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(300, 26)
        Me.lblHeader.TabIndex = 10007
        Me.lblHeader.Text = "SixteenColors.NET Browser"
        Me.ToolTip1.SetToolTip(Me.lblHeader, "Click to Visit the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "SixteenColors.net " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    Website")
        '
        'chkAnimationMode
        '
        Me.chkAnimationMode.Checked = True
        Me.chkAnimationMode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAnimationMode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkAnimationMode.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnimationMode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkAnimationMode.Location = New System.Drawing.Point(155, 12)
        Me.chkAnimationMode.Name = "chkAnimationMode"
        Me.chkAnimationMode.Size = New System.Drawing.Size(143, 24)
        Me.chkAnimationMode.TabIndex = 10008
        Me.chkAnimationMode.Text = "Animation Mode"
        Me.chkAnimationMode.UseVisualStyleBackColor = True
        Me.chkAnimationMode.Visible = False
        '
        'chkAudioOn
        '
        Me.chkAudioOn.BackgroundImage = Global.ANSI_Editor.My.Resources.Resources.audioon
        Me.chkAudioOn.BackgroundImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkAudioOn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.chkAudioOn.BackImage = Global.ANSI_Editor.My.Resources.Resources.audioon
        Me.chkAudioOn.Borderwidth = 1
        Me.chkAudioOn.CheckedBorderColor = System.Drawing.Color.Black
        Me.chkAudioOn.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.chkAudioOn.CheckedColorB = System.Drawing.Color.Gray
        Me.chkAudioOn.CheckedForeColor = System.Drawing.Color.Silver
        Me.chkAudioOn.CheckedImage = Global.ANSI_Editor.My.Resources.Resources.audiooff
        Me.chkAudioOn.CheckedImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkAudioOn.ChromeIntensity = 30
        Me.chkAudioOn.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chkAudioOn.ClickedColorA = System.Drawing.Color.Yellow
        Me.chkAudioOn.ClickedColorB = System.Drawing.Color.Gray
        Me.chkAudioOn.ClickedForeColor = System.Drawing.Color.Blue
        Me.chkAudioOn.ControlStyle = TorvoNor.SpecialButton.eControlStyle.Toggle
        Me.chkAudioOn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkAudioOn.DialogResult = System.Windows.Forms.DialogResult.None
        Me.chkAudioOn.DisabledBorderColor = System.Drawing.Color.Black
        Me.chkAudioOn.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkAudioOn.DisabledColorB = System.Drawing.Color.Gray
        Me.chkAudioOn.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.chkAudioOn.ForeColor = System.Drawing.Color.White
        Me.chkAudioOn.GradientStyle = TorvoNor.SpecialButton.GradientStyles.Normal
        Me.chkAudioOn.HoverBorderColor = System.Drawing.Color.Black
        Me.chkAudioOn.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.chkAudioOn.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkAudioOn.HoverForeColor = System.Drawing.Color.Yellow
        Me.chkAudioOn.Image = Global.ANSI_Editor.My.Resources.Resources.audioon
        Me.chkAudioOn.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkAudioOn.Location = New System.Drawing.Point(903, 12)
        Me.chkAudioOn.Name = "chkAudioOn"
        Me.chkAudioOn.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkAudioOn.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.chkAudioOn.RadioButtonGroup = Nothing
        Me.chkAudioOn.Size = New System.Drawing.Size(47, 37)
        Me.chkAudioOn.TabIndex = 10009
        Me.chkAudioOn.Text = ""
        Me.chkAudioOn.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.chkAudioOn.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.chkAudioOn.Visible = False
        '
        'pHolder
        '
        Me.pHolder.BackColor = System.Drawing.Color.Transparent
        Me.pHolder.Controls.Add(Me.Pg)
        Me.pHolder.Controls.Add(Me.pview)
        Me.pHolder.Location = New System.Drawing.Point(520, 55)
        Me.pHolder.Name = "pHolder"
        Me.pHolder.Size = New System.Drawing.Size(670, 589)
        Me.pHolder.TabIndex = 10011
        '
        'SixTeenColors
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1200, 656)
        Me.Controls.Add(Me.pHolder)
        Me.Controls.Add(Me.chkAudioOn)
        Me.Controls.Add(Me.chkAnimationMode)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.txtnumItems)
        Me.Controls.Add(Me.lblItemsInPackFile)
        Me.Controls.Add(Me.lstItems)
        Me.Controls.Add(Me.txtNumPacks)
        Me.Controls.Add(Me.txtNumYears)
        Me.Controls.Add(Me.lblPackFiles)
        Me.Controls.Add(Me.lblYears)
        Me.Controls.Add(Me.chkUseCache)
        Me.Controls.Add(Me.lstPacks)
        Me.Controls.Add(Me.lstYears)
        Me.Controls.Add(Me.btnMyCancel)
        Me.Name = "SixTeenColors"
        Me.Text = "SixTeenColors"
        Me.Controls.SetChildIndex(Me.btnMyCancel, 0)
        Me.Controls.SetChildIndex(Me.lstYears, 0)
        Me.Controls.SetChildIndex(Me.lstPacks, 0)
        Me.Controls.SetChildIndex(Me.chkUseCache, 0)
        Me.Controls.SetChildIndex(Me.lblYears, 0)
        Me.Controls.SetChildIndex(Me.lblPackFiles, 0)
        Me.Controls.SetChildIndex(Me.txtNumYears, 0)
        Me.Controls.SetChildIndex(Me.txtNumPacks, 0)
        Me.Controls.SetChildIndex(Me.lstItems, 0)
        Me.Controls.SetChildIndex(Me.lblItemsInPackFile, 0)
        Me.Controls.SetChildIndex(Me.txtnumItems, 0)
        Me.Controls.SetChildIndex(Me.lblHeader, 0)
        Me.Controls.SetChildIndex(Me.chkAnimationMode, 0)
        Me.Controls.SetChildIndex(Me.chkAudioOn, 0)
        Me.Controls.SetChildIndex(Me.pHolder, 0)
        CType(Me.Pg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pHolder.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstYears As System.Windows.Forms.ListBox
    Friend WithEvents lstPacks As System.Windows.Forms.ListBox
    Friend WithEvents chkUseCache As System.Windows.Forms.CheckBox
    Friend WithEvents lblYears As System.Windows.Forms.Label
    Friend WithEvents lblPackFiles As System.Windows.Forms.Label
    Friend WithEvents txtNumYears As System.Windows.Forms.Label
    Friend WithEvents txtNumPacks As System.Windows.Forms.Label
    Friend WithEvents txtnumItems As System.Windows.Forms.Label
    Friend WithEvents lblItemsInPackFile As System.Windows.Forms.Label
    Friend WithEvents lstItems As System.Windows.Forms.ListBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents pview As ImageBox
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkAnimationMode As System.Windows.Forms.CheckBox
    Friend WithEvents chkAudioOn As TorvoNor.SpecialButton
    Friend WithEvents Pg As Page
    Friend WithEvents pHolder As System.Windows.Forms.Panel
End Class
