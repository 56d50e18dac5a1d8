Namespace SystemFontsManager
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FntCharEditor
    Inherits System.Windows.Forms.UserControl

    'UserControl överskrider Dispose för att rensa upp komponentlistan.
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

    'Krävs av Windows Form-Designer
    Private components As System.ComponentModel.IContainer

    'OBS: Följande procedur krävs av Windows Form Designer
    'Det går att ändra den med hjälp av Windows Form Designer.  
    'Gör inte ändringar i den med hjälp av kodredigeraren.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.fp = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'fp
        '
        Me.fp.BackColor = System.Drawing.Color.Transparent
        Me.fp.Location = New System.Drawing.Point(0, 0)
        Me.fp.Margin = New System.Windows.Forms.Padding(0)
        Me.fp.Name = "fp"
        Me.fp.Size = New System.Drawing.Size(338, 674)
        Me.fp.AutoScroll = False
        Me.fp.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.fp.TabIndex = 0
        '
        'FntCharEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.fp)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "FntCharEditor"
        Me.Size = New System.Drawing.Size(338, 674)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fp As System.Windows.Forms.FlowLayoutPanel

End Class
End Namespace
