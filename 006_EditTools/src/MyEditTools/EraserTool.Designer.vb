Imports ANSI_Editor
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace MyEditTools
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EraserTool
	Inherits EditToolTemplate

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
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.chkMaskColor = New System.Windows.Forms.CheckBox()
		Me.lblBrushSize = New System.Windows.Forms.Label()
		Me.txtBrushSize = New System.Windows.Forms.NumericUpDown()
		Me.ToolPanel.SuspendLayout()
		CType(Me.txtBrushSize, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ToolPanel
		'
		Me.ToolPanel.Controls.Add(Me.lblBrushSize)
		Me.ToolPanel.Controls.Add(Me.txtBrushSize)
		Me.ToolPanel.Controls.Add(Me.chkMaskColor)
		Me.ToolPanel.Size = New System.Drawing.Size(245, 70)
		Me.ToolPanel.Controls.SetChildIndex(Me.chkMaskColor, 0)
		Me.ToolPanel.Controls.SetChildIndex(Me.txtBrushSize, 0)
		Me.ToolPanel.Controls.SetChildIndex(Me.lblBrushSize, 0)
		'
		'chkMaskColor
		'
		Me.chkMaskColor.Cursor = System.Windows.Forms.Cursors.Hand
		Me.chkMaskColor.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
		Me.chkMaskColor.Location = New System.Drawing.Point(3, 24)
		Me.chkMaskColor.Name = "chkMaskColor"
		Me.chkMaskColor.Size = New System.Drawing.Size(93, 26)
		Me.chkMaskColor.TabIndex = 1
		Me.chkMaskColor.TabStop = False
		Me.chkMaskColor.Text = "Use Mask"
		'
		'lblBrushSize
		'
		Me.lblBrushSize.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblBrushSize.Location = New System.Drawing.Point(92, 17)
		Me.lblBrushSize.Name = "lblBrushSize"
		Me.lblBrushSize.Size = New System.Drawing.Size(59, 42)
		Me.lblBrushSize.TabIndex = 3
		Me.lblBrushSize.Text = "Brush Size:"
		Me.lblBrushSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtBrushSize
		'
		Me.txtBrushSize.BackColor = System.Drawing.Color.White
		Me.txtBrushSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtBrushSize.Cursor = System.Windows.Forms.Cursors.Hand
		Me.txtBrushSize.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtBrushSize.Location = New System.Drawing.Point(154, 23)
		Me.txtBrushSize.Margin = New System.Windows.Forms.Padding(0)
		Me.txtBrushSize.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
		Me.txtBrushSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.txtBrushSize.Name = "txtBrushSize"
		Me.txtBrushSize.Size = New System.Drawing.Size(65, 29)
		Me.txtBrushSize.TabIndex = 2
		Me.txtBrushSize.TabStop = False
		Me.txtBrushSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.txtBrushSize.Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'EraserTool
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.Height = 70
		Me.Name = "EraserToolPanel"
		Me.ToolName = "Eraser"
		Me.ToolPanel.ResumeLayout(False)
		CType(Me.txtBrushSize, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

	Friend WithEvents chkMaskColor As System.Windows.Forms.CheckBox
	Friend WithEvents lblBrushSize As System.Windows.Forms.Label
	Friend WithEvents txtBrushSize As System.Windows.Forms.NumericUpDown

End Class
End Namespace
