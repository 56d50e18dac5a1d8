Partial Class EditToolTemplate
    Inherits System.Windows.Forms.UserControl

    ''' <summary> 
    ''' Clean up any resources being used. 
    ''' </summary> 
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param> 
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary> 
    ''' Required designer variable. 
    ''' </summary> 
    Private components As System.ComponentModel.IContainer

    ''' <summary> 
    ''' Required method for Designer support - do not modify 
    ''' the contents of this method with the code editor. 
    ''' </summary> 
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolPanel = New System.Windows.Forms.Panel
        Me.SuspendLayout()
        '
        'ToolPanel
        '
        Me.ToolPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolPanel.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolPanel.Location = New System.Drawing.Point(0, 0)
        Me.ToolPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolPanel.Name = "ToolPanel"
        Me.ToolPanel.Size = New System.Drawing.Size(250, 50)
        Me.ToolPanel.TabIndex = 0
        '
        'EditToolTemplate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.ToolPanel)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "EditToolTemplate"
        Me.Size = New System.Drawing.Size(250, 50)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents ToolPanel As System.Windows.Forms.Panel
End Class
