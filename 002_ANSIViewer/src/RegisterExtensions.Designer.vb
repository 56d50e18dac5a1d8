<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegisterExtensions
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
        Me.components = New System.ComponentModel.Container()
        Me.pExts = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnFilterAudio = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnFilterFont = New System.Windows.Forms.Button()
        Me.btnFilterImg = New System.Windows.Forms.Button()
        Me.btnFilterText = New System.Windows.Forms.Button()
        Me.btnFilterTrk = New System.Windows.Forms.Button()
        Me.btnFilterVideo = New System.Windows.Forms.Button()
        Me.btnSelectAll = New TorvoNor.SpecialButton()
        Me.btnCancel = New TorvoNor.SpecialButton()
        Me.btnOkay = New TorvoNor.SpecialButton()
        Me.SuspendLayout()
        '
        'pExts
        '
        Me.pExts.AutoScroll = True
        Me.pExts.BackColor = System.Drawing.Color.Silver
        Me.pExts.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pExts.Location = New System.Drawing.Point(12, 35)
        Me.pExts.Name = "pExts"
        Me.pExts.Size = New System.Drawing.Size(504, 179)
        Me.pExts.TabIndex = 0
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTitle.Location = New System.Drawing.Point(12, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(191, 23)
        Me.lblTitle.TabIndex = 3
        Me.lblTitle.Text = "Register Extensions"
        '
        'btnFilterAudio
        '
        Me.btnFilterAudio.BackColor = System.Drawing.Color.Transparent
        Me.btnFilterAudio.BackgroundImage = Global.ANSI_Viewer.My.Resources.Resources.icon_audio11x11o2
        Me.btnFilterAudio.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnFilterAudio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFilterAudio.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnFilterAudio.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnFilterAudio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFilterAudio.Image = Global.ANSI_Viewer.My.Resources.Resources.icon_audio11x11o
        Me.btnFilterAudio.Location = New System.Drawing.Point(209, 17)
        Me.btnFilterAudio.Name = "btnFilterAudio"
        Me.btnFilterAudio.Size = New System.Drawing.Size(22, 18)
        Me.btnFilterAudio.TabIndex = 5
        Me.btnFilterAudio.Tag = "7,"
        Me.ToolTip1.SetToolTip(Me.btnFilterAudio, "Set Audio Type Extensions")
        Me.btnFilterAudio.UseVisualStyleBackColor = False
        '
        'btnFilterFont
        '
        Me.btnFilterFont.BackColor = System.Drawing.Color.Transparent
        Me.btnFilterFont.BackgroundImage = Global.ANSI_Viewer.My.Resources.Resources.icon_font11x11o2
        Me.btnFilterFont.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnFilterFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFilterFont.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnFilterFont.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnFilterFont.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFilterFont.Image = Global.ANSI_Viewer.My.Resources.Resources.icon_font11x11o
        Me.btnFilterFont.Location = New System.Drawing.Point(234, 17)
        Me.btnFilterFont.Name = "btnFilterFont"
        Me.btnFilterFont.Size = New System.Drawing.Size(22, 18)
        Me.btnFilterFont.TabIndex = 6
        Me.btnFilterFont.Tag = "5,6,"
        Me.ToolTip1.SetToolTip(Me.btnFilterFont, "Set Font Type Extensions")
        Me.btnFilterFont.UseVisualStyleBackColor = False
        '
        'btnFilterImg
        '
        Me.btnFilterImg.BackColor = System.Drawing.Color.Transparent
        Me.btnFilterImg.BackgroundImage = Global.ANSI_Viewer.My.Resources.Resources.icon_pic11x11o2
        Me.btnFilterImg.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnFilterImg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFilterImg.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnFilterImg.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnFilterImg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFilterImg.Image = Global.ANSI_Viewer.My.Resources.Resources.icon_pic11x11o
        Me.btnFilterImg.Location = New System.Drawing.Point(258, 17)
        Me.btnFilterImg.Name = "btnFilterImg"
        Me.btnFilterImg.Size = New System.Drawing.Size(22, 18)
        Me.btnFilterImg.TabIndex = 7
        Me.btnFilterImg.Tag = "1,4,"
        Me.ToolTip1.SetToolTip(Me.btnFilterImg, "Set Picture Type Extensions")
        Me.btnFilterImg.UseVisualStyleBackColor = False
        '
        'btnFilterText
        '
        Me.btnFilterText.BackColor = System.Drawing.Color.Transparent
        Me.btnFilterText.BackgroundImage = Global.ANSI_Viewer.My.Resources.Resources.icon_text11x11o2
        Me.btnFilterText.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnFilterText.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFilterText.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnFilterText.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnFilterText.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFilterText.Image = Global.ANSI_Viewer.My.Resources.Resources.icon_text11x11o
        Me.btnFilterText.Location = New System.Drawing.Point(282, 17)
        Me.btnFilterText.Name = "btnFilterText"
        Me.btnFilterText.Size = New System.Drawing.Size(22, 18)
        Me.btnFilterText.TabIndex = 8
        Me.btnFilterText.Tag = "2,9,"
        Me.ToolTip1.SetToolTip(Me.btnFilterText, "Set Text Type Extensions")
        Me.btnFilterText.UseVisualStyleBackColor = False
        '
        'btnFilterTrk
        '
        Me.btnFilterTrk.BackColor = System.Drawing.Color.Transparent
        Me.btnFilterTrk.BackgroundImage = Global.ANSI_Viewer.My.Resources.Resources.icon_trk11x11o2
        Me.btnFilterTrk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnFilterTrk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFilterTrk.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnFilterTrk.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnFilterTrk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFilterTrk.Image = Global.ANSI_Viewer.My.Resources.Resources.icon_trk11x11o
        Me.btnFilterTrk.Location = New System.Drawing.Point(306, 17)
        Me.btnFilterTrk.Name = "btnFilterTrk"
        Me.btnFilterTrk.Size = New System.Drawing.Size(22, 18)
        Me.btnFilterTrk.TabIndex = 9
        Me.btnFilterTrk.Tag = "3,"
        Me.ToolTip1.SetToolTip(Me.btnFilterTrk, "Set Tracker Music Type Extensions")
        Me.btnFilterTrk.UseVisualStyleBackColor = False
        '
        'btnFilterVideo
        '
        Me.btnFilterVideo.BackColor = System.Drawing.Color.Transparent
        Me.btnFilterVideo.BackgroundImage = Global.ANSI_Viewer.My.Resources.Resources.icon_video11x11o2
        Me.btnFilterVideo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnFilterVideo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFilterVideo.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnFilterVideo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnFilterVideo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFilterVideo.Image = Global.ANSI_Viewer.My.Resources.Resources.icon_video11x11o
        Me.btnFilterVideo.Location = New System.Drawing.Point(331, 17)
        Me.btnFilterVideo.Name = "btnFilterVideo"
        Me.btnFilterVideo.Size = New System.Drawing.Size(22, 18)
        Me.btnFilterVideo.TabIndex = 10
        Me.btnFilterVideo.Tag = "8,"
        Me.ToolTip1.SetToolTip(Me.btnFilterVideo, "Set Video Type Extensions")
        Me.btnFilterVideo.UseVisualStyleBackColor = False
        '
        'btnSelectAll
        '
        Me.btnSelectAll.BackImage = Nothing
        Me.btnSelectAll.Borderwidth = 2
        Me.btnSelectAll.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnSelectAll.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnSelectAll.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSelectAll.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnSelectAll.CheckedImage = Nothing
        Me.btnSelectAll.ChromeLightBaseColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.btnSelectAll.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnSelectAll.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnSelectAll.ClickedColorB = System.Drawing.Color.Gray
        Me.btnSelectAll.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnSelectAll.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSelectAll.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnSelectAll.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnSelectAll.DisabledColorB = System.Drawing.Color.Gray
        Me.btnSelectAll.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnSelectAll.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectAll.ForeColor = System.Drawing.Color.White
        Me.btnSelectAll.HoverBorderColor = System.Drawing.Color.Black
        Me.btnSelectAll.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnSelectAll.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSelectAll.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnSelectAll.Image = Nothing
        Me.btnSelectAll.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSelectAll.Location = New System.Drawing.Point(12, 221)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSelectAll.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnSelectAll.RadioButtonGroup = Nothing
        Me.btnSelectAll.BorderRadius = New RentaZa.Math.Radius(4)
        Me.btnSelectAll.Size = New System.Drawing.Size(100, 32)
        Me.btnSelectAll.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        Me.btnSelectAll.TabIndex = 4
        Me.btnSelectAll.Text = "Select All"
        Me.btnSelectAll.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSelectAll.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        '
        'btnCancel
        '
        Me.btnCancel.BackImage = Nothing
        Me.btnCancel.Borderwidth = 2
        Me.btnCancel.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnCancel.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnCancel.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnCancel.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnCancel.CheckedImage = Nothing
        Me.btnCancel.ChromeLightBaseColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.btnCancel.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancel.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnCancel.ClickedColorB = System.Drawing.Color.Gray
        Me.btnCancel.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnCancel.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnCancel.DisabledColorB = System.Drawing.Color.Gray
        Me.btnCancel.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnCancel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.HoverBorderColor = System.Drawing.Color.Black
        Me.btnCancel.HoverColorA = System.Drawing.Color.Maroon
        Me.btnCancel.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancel.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnCancel.Image = Nothing
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.Location = New System.Drawing.Point(406, 220)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancel.NormalColorB = System.Drawing.Color.Maroon
        Me.btnCancel.RadioButtonGroup = Nothing
        Me.btnCancel.BorderRadius = New RentaZa.Math.Radius(4)
        Me.btnCancel.Size = New System.Drawing.Size(100, 32)
        Me.btnCancel.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        '
        'btnOkay
        '
        Me.btnOkay.BackImage = Nothing
        Me.btnOkay.Borderwidth = 2
        Me.btnOkay.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnOkay.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnOkay.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnOkay.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnOkay.CheckedImage = Nothing
        Me.btnOkay.ChromeLightBaseColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.btnOkay.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOkay.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnOkay.ClickedColorB = System.Drawing.Color.Gray
        Me.btnOkay.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnOkay.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOkay.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnOkay.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnOkay.DisabledColorB = System.Drawing.Color.Gray
        Me.btnOkay.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnOkay.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOkay.ForeColor = System.Drawing.Color.White
        Me.btnOkay.HoverBorderColor = System.Drawing.Color.Black
        Me.btnOkay.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnOkay.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnOkay.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnOkay.Image = Nothing
        Me.btnOkay.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOkay.Location = New System.Drawing.Point(300, 220)
        Me.btnOkay.Name = "btnOkay"
        Me.btnOkay.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnOkay.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnOkay.RadioButtonGroup = Nothing
        Me.btnOkay.BorderRadius = New RentaZa.Math.Radius(4)
        Me.btnOkay.Size = New System.Drawing.Size(100, 32)
        Me.btnOkay.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        Me.btnOkay.TabIndex = 1
        Me.btnOkay.Text = "Continue"
        Me.btnOkay.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOkay.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        '
        'RegisterExtensions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Navy
        Me.ClientSize = New System.Drawing.Size(528, 265)
        Me.Controls.Add(Me.btnFilterVideo)
        Me.Controls.Add(Me.btnFilterTrk)
        Me.Controls.Add(Me.btnFilterText)
        Me.Controls.Add(Me.btnFilterImg)
        Me.Controls.Add(Me.btnFilterFont)
        Me.Controls.Add(Me.btnFilterAudio)
        Me.Controls.Add(Me.btnSelectAll)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOkay)
        Me.Controls.Add(Me.pExts)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "RegisterExtensions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "RegisterExtensions"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pExts As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnOkay As SpecialButton
    Friend WithEvents btnCancel As SpecialButton
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnSelectAll As SpecialButton
    Friend WithEvents btnFilterAudio As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnFilterFont As System.Windows.Forms.Button
    Friend WithEvents btnFilterImg As System.Windows.Forms.Button
    Friend WithEvents btnFilterText As System.Windows.Forms.Button
    Friend WithEvents btnFilterTrk As System.Windows.Forms.Button
    Friend WithEvents btnFilterVideo As System.Windows.Forms.Button
End Class
