Namespace SystemFontsManager
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CharSelector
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
		Me.pChars = New System.Windows.Forms.FlowLayoutPanel()
		Me.lblHeader = New System.Windows.Forms.Label()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.SuspendLayout()
		'
		'pChars
		'
		Me.pChars.BackColor = System.Drawing.Color.Black
		Me.pChars.Location = New System.Drawing.Point(12, 48)
		Me.pChars.Margin = New System.Windows.Forms.Padding(1)
		Me.pChars.Name = "pChars"
		Me.pChars.Padding = New System.Windows.Forms.Padding(1)
		Me.pChars.Size = New System.Drawing.Size(520, 196)
		Me.pChars.TabIndex = 0
		'
		'lblHeader
		'
		Me.lblHeader.Font = New System.Drawing.Font("Segoe UI", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHeader.ForeColor = System.Drawing.Color.Cyan
		Me.lblHeader.Location = New System.Drawing.Point(32, 3)
		Me.lblHeader.Name = "lblHeader"
		Me.lblHeader.Size = New System.Drawing.Size(386, 43)
		Me.lblHeader.TabIndex = 24
		Me.lblHeader.Text = "Character Selector"
		Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'CharSelector
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(548, 292)
		Me.Controls.Add(Me.lblHeader)
		Me.Controls.Add(Me.pChars)
		Me.Name = "CharSelector"
		Me.Text = "CharSelector"
		Me.Controls.SetChildIndex(Me.pChars, 0)
		Me.Controls.SetChildIndex(Me.lblHeader, 0)
		Me.ResumeLayout(False)

	End Sub
    Friend WithEvents pChars As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
End Namespace
