<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogFormTemplate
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
        Me.btnCancel = New TorvoNor.SpecialButton()
        Me.btnOkay = New TorvoNor.SpecialButton()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackImage = Nothing
        Me.btnCancel.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnCancel.CheckedColorA = System.Drawing.Color.Maroon
        Me.btnCancel.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancel.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnCancel.CheckedImage = Nothing
        Me.btnCancel.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancel.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnCancel.ClickedColorB = System.Drawing.Color.Gray
        Me.btnCancel.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnCancel.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnCancel.DisabledColorB = System.Drawing.Color.Gray
        Me.btnCancel.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnCancel.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.HoverBorderColor = System.Drawing.Color.Black
        Me.btnCancel.HoverColorA = System.Drawing.Color.Maroon
        Me.btnCancel.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancel.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnCancel.Image = Nothing
        Me.btnCancel.Location = New System.Drawing.Point(1070, 853)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancel.NormalColorB = System.Drawing.Color.Maroon
        Me.btnCancel.RadioButtonGroup = Nothing
        Me.btnCancel.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnCancel.Size = New System.Drawing.Size(120, 35)
        Me.btnCancel.TabIndex = 10006
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'btnOkay
        '
        Me.btnOkay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOkay.BackImage = Nothing
        Me.btnOkay.CheckedBorderColor = System.Drawing.Color.Black
        Me.btnOkay.CheckedColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnOkay.CheckedColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnOkay.CheckedForeColor = System.Drawing.Color.Yellow
        Me.btnOkay.CheckedImage = Nothing
        Me.btnOkay.ClickedBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOkay.ClickedColorA = System.Drawing.Color.Yellow
        Me.btnOkay.ClickedColorB = System.Drawing.Color.Gray
        Me.btnOkay.ClickedForeColor = System.Drawing.Color.Blue
        Me.btnOkay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOkay.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOkay.DisabledBorderColor = System.Drawing.Color.Black
        Me.btnOkay.DisabledColorA = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnOkay.DisabledColorB = System.Drawing.Color.Gray
        Me.btnOkay.DisabledForeColor = System.Drawing.Color.DarkGray
        Me.btnOkay.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOkay.ForeColor = System.Drawing.Color.White
        Me.btnOkay.HoverBorderColor = System.Drawing.Color.Black
        Me.btnOkay.HoverColorA = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnOkay.HoverColorB = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnOkay.HoverForeColor = System.Drawing.Color.Yellow
        Me.btnOkay.Image = Nothing
        Me.btnOkay.IsDefault = True
        Me.btnOkay.Location = New System.Drawing.Point(920, 853)
        Me.btnOkay.Name = "btnOkay"
        Me.btnOkay.NormalColorA = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnOkay.NormalColorB = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnOkay.RadioButtonGroup = Nothing
        Me.btnOkay.BorderRadius = New RentaZa.Math.Radius(16)
        Me.btnOkay.Size = New System.Drawing.Size(140, 35)
        Me.btnOkay.TabIndex = 10005
        Me.btnOkay.Text = "&Okay"
        Me.btnOkay.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        '
        'DialogFormTemplate
        '
        Me.AcceptButton = Me.btnOkay
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(1200, 900)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOkay)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogFormTemplate"
        Me.Opacity = 0.98R
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DialogFormTemplate"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As TorvoNor.SpecialButton
    Friend WithEvents btnOkay As TorvoNor.SpecialButton
End Class
