Namespace MyEditTools
Partial Class PaintTool
    Inherits ANSI_Editor.EditToolTemplate

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.paintcharlabel = New System.Windows.Forms.Label()
        Me.paintchar = New System.Windows.Forms.PictureBox()
        Me.pChars = New System.Windows.Forms.FlowLayoutPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolPanel.SuspendLayout()
        CType(Me.paintchar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolPanel
        '
        Me.ToolPanel.Controls.Add(Me.pChars)
        Me.ToolPanel.Controls.Add(Me.paintcharlabel)
        Me.ToolPanel.Controls.Add(Me.paintchar)
        Me.ToolPanel.Size = New System.Drawing.Size(245, 380)
        '
        'paintcharlabel
        '
        Me.paintcharlabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.paintcharlabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paintcharlabel.Location = New System.Drawing.Point(75, 20)
        Me.paintcharlabel.Name = "paintcharlabel"
        Me.paintcharlabel.Size = New System.Drawing.Size(55, 25)
        Me.paintcharlabel.TabIndex = 3
        Me.paintcharlabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'paintchar
        '
        Me.paintchar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.paintchar.Cursor = System.Windows.Forms.Cursors.Default
        Me.paintchar.Location = New System.Drawing.Point(10, 1)
        Me.paintchar.Name = "paintchar"
        Me.paintchar.Size = New System.Drawing.Size(40, 60)
        Me.paintchar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.paintchar.TabIndex = 2
        Me.paintchar.TabStop = False
        '
        'pChars
        '
        Me.pChars.Location = New System.Drawing.Point(7, 80)
        Me.pChars.Margin = New System.Windows.Forms.Padding(0)
        Me.pChars.Name = "pChars"
        Me.pChars.Size = New System.Drawing.Size(230, 300)
        Me.pChars.TabIndex = 4
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 1000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ShowAlways = True
        '
        'PaintTool
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Height = 380
        Me.Name = "PaintTool"
        Me.ToolLabel = "Paint Tool"
        Me.ToolName = "Paint Tool"
        Me.ToolPanel.ResumeLayout(False)
        CType(Me.paintchar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents paintcharlabel As System.Windows.Forms.Label
    Friend WithEvents pChars As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents paintchar As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
End Namespace
