<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomFontEditor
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
        Me.CharSetEditor1 = New ANSI_Editor.CharSetEditor()
        Me.SuspendLayout()
        '
        'CharSetEditor1
        '
        Me.CharSetEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CharSetEditor1.EndEditButtonLabel = "Return"
        Me.CharSetEditor1.FontBackColor = System.Drawing.Color.Black
        Me.CharSetEditor1.FontFileName = ""
        Me.CharSetEditor1.FontForeColor = System.Drawing.Color.White
        Me.CharSetEditor1.Location = New System.Drawing.Point(0, 0)
        Me.CharSetEditor1.Name = "CharSetEditor1"
        Me.CharSetEditor1.SaveButtonLabel = "Save"
        Me.CharSetEditor1.ShowControlButtons = True
        Me.CharSetEditor1.ShowEncodingSelection = True
        Me.CharSetEditor1.Size = New System.Drawing.Size(939, 415)
        Me.CharSetEditor1.TabIndex = 0
        '
        'CustomFontEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(939, 415)
        Me.Controls.Add(Me.CharSetEditor1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "CustomFontEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Custom Font Editor"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CharSetEditor1 As CharSetEditor
End Class
