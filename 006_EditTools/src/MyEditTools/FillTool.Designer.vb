Namespace MyEditTools

Partial Class FillTool

    'FillTool overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.chkBlockFill = New System.Windows.Forms.CheckBox()
        Me.chkSpaceBoundary = New System.Windows.Forms.CheckBox()
        Me.ToolPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.ToolPanel.Controls.Add(Me.chkSpaceBoundary)
        Me.ToolPanel.Controls.Add(Me.chkBlockFill)
        Me.ToolPanel.Size = New System.Drawing.Size(245, 75)
        Me.ToolPanel.Controls.SetChildIndex(Me.chkBlockFill, 0)
        Me.ToolPanel.Controls.SetChildIndex(Me.chkSpaceBoundary, 0)
        '
        'chkBlockFill
        '
        Me.chkBlockFill.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkBlockFill.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        Me.chkBlockFill.Location = New System.Drawing.Point(3, 46)
        Me.chkBlockFill.Name = "chkBlockFill"
        Me.chkBlockFill.Size = New System.Drawing.Size(184, 24)
        Me.chkBlockFill.TabIndex = 1
        Me.chkBlockFill.TabStop = False
        Me.chkBlockFill.Text = "Block Fill"
        '
        'chkSpaceBoundary
        '
        Me.chkSpaceBoundary.Checked = True
        Me.chkSpaceBoundary.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkSpaceBoundary.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        Me.chkSpaceBoundary.Location = New System.Drawing.Point(3, 20)
        Me.chkSpaceBoundary.Name = "chkSpaceBoundary"
        Me.chkSpaceBoundary.Size = New System.Drawing.Size(184, 24)
        Me.chkSpaceBoundary.TabIndex = 2
        Me.chkSpaceBoundary.TabStop = False
        Me.chkSpaceBoundary.Text = "Spaces are Boundary"
        '
        'FillToolPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Height = 75
        Me.Name = "FillToolPanel"
        Me.ToolName = "Fill Tool"
        Me.ToolPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        '
        'FillToolPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "FillToolPanel"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chkBlockFill As System.Windows.Forms.CheckBox
    Friend WithEvents chkSpaceBoundary As System.Windows.Forms.CheckBox

End Class

End Namespace
