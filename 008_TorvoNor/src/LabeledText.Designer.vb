Partial Class LabeledText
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
        Me._Label = New System.Windows.Forms.Label()
        Me._TextBox = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        '_Label
        '
        Me._Label.AutoSize = True
        Me._Label.BackColor = System.Drawing.Color.Transparent
        Me._Label.Dock = System.Windows.Forms.DockStyle.Left
        Me._Label.Location = New System.Drawing.Point(0, 0)
        Me._Label.Margin = New System.Windows.Forms.Padding(0)
        Me._Label.Name = "_Label"
        Me._Label.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me._Label.Size = New System.Drawing.Size(31, 16)
        Me._Label.TabIndex = 0
        Me._Label.Text = "Text:"
        Me._Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_TextBox
        '
        Me._TextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._TextBox.Location = New System.Drawing.Point(40, 3)
        Me._TextBox.Margin = New System.Windows.Forms.Padding(0)
        Me._TextBox.Name = "_TextBox"
        Me._TextBox.Size = New System.Drawing.Size(100, 20)
        Me._TextBox.TabIndex = 1
        '
        'LabeledText
        '
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me._TextBox)
        Me.Controls.Add(Me._Label)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "LabeledText"
        Me.Size = New System.Drawing.Size(140, 23)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Protected WithEvents _Label As Label
    Protected WithEvents _TextBox As TextBox

End Class
