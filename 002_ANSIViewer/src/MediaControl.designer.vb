<System.Serializable()> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MediaControl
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
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.AnimTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Menu = New System.Windows.Forms.Panel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VideoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PauseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.HalfSize50ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Size75ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NormalSize100ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DoubleSize200ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.FullScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncreasePlaybackRateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DecreasePlaybackRateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.NormalPlaybackRateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HalfSpeedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DoubleSpeedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VolumeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MaxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MinToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CustomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MediaPositionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseFullScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.VidScreenBox = New System.Windows.Forms.PictureBox()
        Me.MC = New NorviVio.MediaControlBar()
        Me.Wrap = New System.Windows.Forms.Panel()
        Me.TAB = New System.Windows.Forms.TableLayoutPanel()
        Me.Menu.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.VidScreenBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Wrap.SuspendLayout()
        Me.TAB.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'AnimTimer
        '
        Me.AnimTimer.Enabled = True
        Me.AnimTimer.Interval = 10
        '
        'Menu
        '
        Me.Menu.Controls.Add(Me.MenuStrip1)
        Me.Menu.Controls.Add(Me.VidScreenBox)
        Me.Menu.Controls.Add(Me.MC)
        Me.Menu.Location = New System.Drawing.Point(3, 8)
        Me.Menu.Name = "Menu"
        Me.Menu.Size = New System.Drawing.Size(594, 384)
        Me.Menu.TabIndex = 11
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.VideoToolStripMenuItem, Me.RateToolStripMenuItem, Me.VolumeToolStripMenuItem, Me.MediaPositionToolStripMenuItem, Me.CloseFullScreen})
        Me.MenuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(594, 24)
        Me.MenuStrip1.TabIndex = 11
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.CloseToolStripMenuItem, Me.ToolStripSeparator1, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.CloseToolStripMenuItem.Text = "Close"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(100, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'VideoToolStripMenuItem
        '
        Me.VideoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PlayToolStripMenuItem, Me.PauseToolStripMenuItem, Me.StopToolStripMenuItem, Me.ToolStripSeparator2, Me.HalfSize50ToolStripMenuItem, Me.Size75ToolStripMenuItem, Me.NormalSize100ToolStripMenuItem, Me.DoubleSize200ToolStripMenuItem, Me.ToolStripSeparator3, Me.FullScreenToolStripMenuItem})
        Me.VideoToolStripMenuItem.Name = "VideoToolStripMenuItem"
        Me.VideoToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.VideoToolStripMenuItem.Text = "Control"
        '
        'PlayToolStripMenuItem
        '
        Me.PlayToolStripMenuItem.Name = "PlayToolStripMenuItem"
        Me.PlayToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.PlayToolStripMenuItem.Text = "Play"
        '
        'PauseToolStripMenuItem
        '
        Me.PauseToolStripMenuItem.Name = "PauseToolStripMenuItem"
        Me.PauseToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.PauseToolStripMenuItem.Text = "Pause"
        '
        'StopToolStripMenuItem
        '
        Me.StopToolStripMenuItem.Name = "StopToolStripMenuItem"
        Me.StopToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.StopToolStripMenuItem.Text = "Stop"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(165, 6)
        '
        'HalfSize50ToolStripMenuItem
        '
        Me.HalfSize50ToolStripMenuItem.Enabled = False
        Me.HalfSize50ToolStripMenuItem.Name = "HalfSize50ToolStripMenuItem"
        Me.HalfSize50ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.HalfSize50ToolStripMenuItem.Text = "Half Size 50%"
        '
        'Size75ToolStripMenuItem
        '
        Me.Size75ToolStripMenuItem.Enabled = False
        Me.Size75ToolStripMenuItem.Name = "Size75ToolStripMenuItem"
        Me.Size75ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.Size75ToolStripMenuItem.Text = "3/4 Size 75%"
        '
        'NormalSize100ToolStripMenuItem
        '
        Me.NormalSize100ToolStripMenuItem.Enabled = False
        Me.NormalSize100ToolStripMenuItem.Name = "NormalSize100ToolStripMenuItem"
        Me.NormalSize100ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.NormalSize100ToolStripMenuItem.Text = "Normal Size 100%"
        '
        'DoubleSize200ToolStripMenuItem
        '
        Me.DoubleSize200ToolStripMenuItem.Enabled = False
        Me.DoubleSize200ToolStripMenuItem.Name = "DoubleSize200ToolStripMenuItem"
        Me.DoubleSize200ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.DoubleSize200ToolStripMenuItem.Text = "Double Size 200%"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(165, 6)
        '
        'FullScreenToolStripMenuItem
        '
        Me.FullScreenToolStripMenuItem.Enabled = False
        Me.FullScreenToolStripMenuItem.Name = "FullScreenToolStripMenuItem"
        Me.FullScreenToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.FullScreenToolStripMenuItem.Text = "Full Screen"
        '
        'RateToolStripMenuItem
        '
        Me.RateToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IncreasePlaybackRateToolStripMenuItem, Me.DecreasePlaybackRateToolStripMenuItem, Me.ToolStripSeparator5, Me.NormalPlaybackRateToolStripMenuItem, Me.HalfSpeedToolStripMenuItem, Me.DoubleSpeedToolStripMenuItem})
        Me.RateToolStripMenuItem.Name = "RateToolStripMenuItem"
        Me.RateToolStripMenuItem.Size = New System.Drawing.Size(42, 20)
        Me.RateToolStripMenuItem.Text = "Rate"
        '
        'IncreasePlaybackRateToolStripMenuItem
        '
        Me.IncreasePlaybackRateToolStripMenuItem.Enabled = False
        Me.IncreasePlaybackRateToolStripMenuItem.Name = "IncreasePlaybackRateToolStripMenuItem"
        Me.IncreasePlaybackRateToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.IncreasePlaybackRateToolStripMenuItem.Text = "Increase Playback Rate"
        '
        'DecreasePlaybackRateToolStripMenuItem
        '
        Me.DecreasePlaybackRateToolStripMenuItem.Enabled = False
        Me.DecreasePlaybackRateToolStripMenuItem.Name = "DecreasePlaybackRateToolStripMenuItem"
        Me.DecreasePlaybackRateToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.DecreasePlaybackRateToolStripMenuItem.Text = "Decrease Playback Rate"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(194, 6)
        '
        'NormalPlaybackRateToolStripMenuItem
        '
        Me.NormalPlaybackRateToolStripMenuItem.Enabled = False
        Me.NormalPlaybackRateToolStripMenuItem.Name = "NormalPlaybackRateToolStripMenuItem"
        Me.NormalPlaybackRateToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.NormalPlaybackRateToolStripMenuItem.Text = "Normal Speed"
        '
        'HalfSpeedToolStripMenuItem
        '
        Me.HalfSpeedToolStripMenuItem.Enabled = False
        Me.HalfSpeedToolStripMenuItem.Name = "HalfSpeedToolStripMenuItem"
        Me.HalfSpeedToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.HalfSpeedToolStripMenuItem.Text = "Half Speed"
        '
        'DoubleSpeedToolStripMenuItem
        '
        Me.DoubleSpeedToolStripMenuItem.Enabled = False
        Me.DoubleSpeedToolStripMenuItem.Name = "DoubleSpeedToolStripMenuItem"
        Me.DoubleSpeedToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.DoubleSpeedToolStripMenuItem.Text = "Double Speed"
        '
        'VolumeToolStripMenuItem
        '
        Me.VolumeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MaxToolStripMenuItem, Me.MinToolStripMenuItem, Me.CustomToolStripMenuItem})
        Me.VolumeToolStripMenuItem.Name = "VolumeToolStripMenuItem"
        Me.VolumeToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.VolumeToolStripMenuItem.Text = "Volume"
        '
        'MaxToolStripMenuItem
        '
        Me.MaxToolStripMenuItem.Enabled = False
        Me.MaxToolStripMenuItem.Name = "MaxToolStripMenuItem"
        Me.MaxToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.MaxToolStripMenuItem.Text = "Max"
        '
        'MinToolStripMenuItem
        '
        Me.MinToolStripMenuItem.Enabled = False
        Me.MinToolStripMenuItem.Name = "MinToolStripMenuItem"
        Me.MinToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.MinToolStripMenuItem.Text = "Min"
        '
        'CustomToolStripMenuItem
        '
        Me.CustomToolStripMenuItem.Enabled = False
        Me.CustomToolStripMenuItem.Name = "CustomToolStripMenuItem"
        Me.CustomToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.CustomToolStripMenuItem.Text = "Custom"
        '
        'MediaPositionToolStripMenuItem
        '
        Me.MediaPositionToolStripMenuItem.Name = "MediaPositionToolStripMenuItem"
        Me.MediaPositionToolStripMenuItem.Size = New System.Drawing.Size(84, 20)
        Me.MediaPositionToolStripMenuItem.Text = "00:00 - 00:00"
        '
        'CloseFullScreen
        '
        Me.CloseFullScreen.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.CloseFullScreen.AutoSize = False
        Me.CloseFullScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CloseFullScreen.Image = Global.ANSI_Viewer.My.Resources.Resources.cloneoff1
        Me.CloseFullScreen.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseFullScreen.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.CloseFullScreen.Name = "CloseFullScreen"
        Me.CloseFullScreen.Size = New System.Drawing.Size(28, 20)
        Me.CloseFullScreen.Visible = False
        '
        'VidScreenBox
        '
        Me.VidScreenBox.BackColor = System.Drawing.Color.Black
        Me.VidScreenBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VidScreenBox.Location = New System.Drawing.Point(0, 0)
        Me.VidScreenBox.Name = "VidScreenBox"
        Me.VidScreenBox.Size = New System.Drawing.Size(594, 339)
        Me.VidScreenBox.TabIndex = 12
        Me.VidScreenBox.TabStop = False
        '
        'MC
        '
        Me.MC.BackColor = System.Drawing.Color.Black
        Me.MC.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.MC.isMute = False
        Me.MC.Length = CType(100, Long)
        Me.MC.Location = New System.Drawing.Point(0, 339)
        Me.MC.MediaTitle = ""
        Me.MC.Name = "MC"
        Me.MC.Position = CType(50, Long)
        Me.MC.Size = New System.Drawing.Size(594, 45)
        Me.MC.SpeedFactor = 1
        Me.MC.State = NorviVio.MediaControlBar.MediaControlState.Stopped
        Me.MC.TabIndex = 0
        Me.MC.Volume = 50
        '
        'Wrap
        '
        Me.Wrap.Controls.Add(Me.Menu)
        Me.Wrap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Wrap.Location = New System.Drawing.Point(3, 8)
        Me.Wrap.Name = "Wrap"
        Me.Wrap.Size = New System.Drawing.Size(594, 384)
        Me.Wrap.TabIndex = 0
        '
        'TAB
        '
        Me.TAB.ColumnCount = 1
        Me.TAB.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TAB.Controls.Add(Me.Wrap, 0, 1)
        Me.TAB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB.Location = New System.Drawing.Point(0, 0)
        Me.TAB.Name = "TAB"
        Me.TAB.RowCount = 3
        Me.TAB.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TAB.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TAB.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TAB.Size = New System.Drawing.Size(600, 400)
        Me.TAB.TabIndex = 13
        '
        'MediaControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.TAB)
        Me.Name = "MediaControl"
        Me.Size = New System.Drawing.Size(600, 400)
        Me.Menu.ResumeLayout(False)
        Me.Menu.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.VidScreenBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Wrap.ResumeLayout(False)
        Me.TAB.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents AnimTimer As System.Windows.Forms.Timer
    Friend WithEvents Wrap As System.Windows.Forms.Panel
    Friend WithEvents Menu As System.Windows.Forms.Panel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VideoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PauseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HalfSize50ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Size75ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NormalSize100ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DoubleSize200ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FullScreenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncreasePlaybackRateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DecreasePlaybackRateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NormalPlaybackRateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HalfSpeedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DoubleSpeedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VolumeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MaxToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MediaPositionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VidScreenBox As System.Windows.Forms.PictureBox
    Friend WithEvents MC As NorviVio.MediaControlBar
    Friend WithEvents TAB As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CloseFullScreen As System.Windows.Forms.ToolStripMenuItem
End Class
