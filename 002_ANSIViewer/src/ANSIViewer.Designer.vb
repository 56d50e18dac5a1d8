<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ANSIViewer
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ANSIViewer))
        Me.toolmnuMain = New System.Windows.Forms.ToolStrip()
        Me.toolmnu_h_File = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TreeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRefreshTree = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangeRoot = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetToDesktop = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuOpenFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuRecent = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuQuit = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnu_h_View = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuIceColors = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkAudioOn = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkAnimationMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuAnimSpeed = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuSpeed0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuSpeed1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuSpeed2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuSpeed3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuSpeed4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuSpeed5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuSpeed6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuSpeed7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuVideoSize = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuAutoSize = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuFill = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnu_h_display = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuViewLargeIcons = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewSmallIcons = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnu_h_Help = New System.Windows.Forms.ToolStripDropDownButton()
        Me.toolmnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolmnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRegisterExtensions = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.ExpTree1 = New ExpTree()
        Me.lv1 = New LV()
        Me.ColumnHeaderName = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderSize = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderModifyDate = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderType = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderAttributes = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderTitle = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderAuthor = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderGroup = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderSauceFType = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderSauceDType = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderWidth = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderHeight = New System.Windows.Forms.ColumnHeader()
        Me.MediaControl1 = New MediaControl()
        Me.picView = New System.Windows.Forms.PictureBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.sbr1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ExportFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.toolmnuMain.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.picView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolmnuMain
        '
        Me.toolmnuMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolmnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolmnu_h_File, Me.toolmnu_h_View, Me.toolmnu_h_display, Me.toolmnu_h_Help})
        Me.toolmnuMain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.toolmnuMain.Location = New System.Drawing.Point(0, 0)
        Me.toolmnuMain.Name = "toolmnuMain"
        Me.toolmnuMain.Size = New System.Drawing.Size(1145, 22)
        Me.toolmnuMain.Stretch = True
        Me.toolmnuMain.TabIndex = 6
        Me.toolmnuMain.Text = "Main Menu"
        '
        'toolmnu_h_File
        '
        Me.toolmnu_h_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TreeToolStripMenuItem, Me.toolmnuOpenFile, Me.toolmnuRecent, Me.toolmnuQuit})
        Me.toolmnu_h_File.Name = "toolmnu_h_File"
        Me.toolmnu_h_File.Size = New System.Drawing.Size(38, 19)
        Me.toolmnu_h_File.Text = "&File"
        '
        'TreeToolStripMenuItem
        '
        Me.TreeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRefreshTree, Me.mnuChangeRoot, Me.mnuSetToDesktop})
        Me.TreeToolStripMenuItem.Name = "TreeToolStripMenuItem"
        Me.TreeToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.TreeToolStripMenuItem.Text = "Tree"
        '
        'mnuRefreshTree
        '
        Me.mnuRefreshTree.Image = Global.ANSI_Viewer.My.Resources.Resources.icoRefresh
        Me.mnuRefreshTree.Name = "mnuRefreshTree"
        Me.mnuRefreshTree.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.mnuRefreshTree.Size = New System.Drawing.Size(159, 22)
        Me.mnuRefreshTree.Text = "Refresh"
        '
        'mnuChangeRoot
        '
        Me.mnuChangeRoot.Name = "mnuChangeRoot"
        Me.mnuChangeRoot.Size = New System.Drawing.Size(159, 22)
        Me.mnuChangeRoot.Text = "Set Root"
        '
        'mnuSetToDesktop
        '
        Me.mnuSetToDesktop.Image = Global.ANSI_Viewer.My.Resources.Resources.icoDesktop
        Me.mnuSetToDesktop.Name = "mnuSetToDesktop"
        Me.mnuSetToDesktop.Size = New System.Drawing.Size(159, 22)
        Me.mnuSetToDesktop.Text = "Set to Desktop"
        '
        'toolmnuOpenFile
        '
        Me.toolmnuOpenFile.Image = Global.ANSI_Viewer.My.Resources.Resources.icoOpenFile
        Me.toolmnuOpenFile.Name = "toolmnuOpenFile"
        Me.toolmnuOpenFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.toolmnuOpenFile.Size = New System.Drawing.Size(146, 22)
        Me.toolmnuOpenFile.Text = "&Open"
        '
        'toolmnuRecent
        '
        Me.toolmnuRecent.Name = "toolmnuRecent"
        Me.toolmnuRecent.Size = New System.Drawing.Size(146, 22)
        Me.toolmnuRecent.Text = "Recent"
        Me.toolmnuRecent.Visible = False
        '
        'toolmnuQuit
        '
        Me.toolmnuQuit.Image = Global.ANSI_Viewer.My.Resources.Resources.icoExit
        Me.toolmnuQuit.Name = "toolmnuQuit"
        Me.toolmnuQuit.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.toolmnuQuit.Size = New System.Drawing.Size(146, 22)
        Me.toolmnuQuit.Text = "&Quit"
        '
        'toolmnu_h_View
        '
        Me.toolmnu_h_View.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.toolmnu_h_View.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRefresh, Me.toolmnuIceColors, Me.chkAudioOn, Me.chkAnimationMode, Me.toolmnuAnimSpeed, Me.toolmnuVideoSize})
        Me.toolmnu_h_View.Image = CType(resources.GetObject("toolmnu_h_View.Image"), System.Drawing.Image)
        Me.toolmnu_h_View.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolmnu_h_View.Name = "toolmnu_h_View"
        Me.toolmnu_h_View.Size = New System.Drawing.Size(45, 19)
        Me.toolmnu_h_View.Text = "&View"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Image = Global.ANSI_Viewer.My.Resources.Resources.icoRefresh
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuRefresh.Size = New System.Drawing.Size(227, 22)
        Me.mnuRefresh.Text = "&Refresh"
        Me.mnuRefresh.ToolTipText = "Refresh current view"
        '
        'toolmnuIceColors
        '
        Me.toolmnuIceColors.Image = Global.ANSI_Viewer.My.Resources.Resources.icoIce
        Me.toolmnuIceColors.Name = "toolmnuIceColors"
        Me.toolmnuIceColors.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
        Me.toolmnuIceColors.Size = New System.Drawing.Size(227, 22)
        Me.toolmnuIceColors.Text = "&Ice Colors"
        Me.toolmnuIceColors.ToolTipText = "Turn off blinking bit" & vbCrLf & "to allow 16 back colors" & vbCrLf & "instead of 8"
        '
        'chkAudioOn
        '
        Me.chkAudioOn.Name = "chkAudioOn"
        Me.chkAudioOn.Size = New System.Drawing.Size(227, 22)
        Me.chkAudioOn.Text = "Mute Audio"
        Me.chkAudioOn.Visible = False
        '
        'chkAnimationMode
        '
        Me.chkAnimationMode.Checked = True
        Me.chkAnimationMode.CheckOnClick = True
        Me.chkAnimationMode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAnimationMode.Name = "chkAnimationMode"
        Me.chkAnimationMode.Size = New System.Drawing.Size(227, 22)
        Me.chkAnimationMode.Text = "Animation Mode"
        '
        'toolmnuAnimSpeed
        '
        Me.toolmnuAnimSpeed.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolmnuSpeed0, Me.toolmnuSpeed1, Me.toolmnuSpeed2, Me.toolmnuSpeed3, Me.toolmnuSpeed4, Me.toolmnuSpeed5, Me.toolmnuSpeed6, Me.toolmnuSpeed7})
        Me.toolmnuAnimSpeed.Name = "toolmnuAnimSpeed"
        Me.toolmnuAnimSpeed.Size = New System.Drawing.Size(227, 22)
        Me.toolmnuAnimSpeed.Tag = "6"
        Me.toolmnuAnimSpeed.Text = "Animation Speed (14.4K BPS)"
        '
        'toolmnuSpeed0
        '
        Me.toolmnuSpeed0.Name = "toolmnuSpeed0"
        Me.toolmnuSpeed0.Size = New System.Drawing.Size(152, 22)
        Me.toolmnuSpeed0.Tag = "0"
        Me.toolmnuSpeed0.Text = "300 BPS"
        '
        'toolmnuSpeed1
        '
        Me.toolmnuSpeed1.Name = "toolmnuSpeed1"
        Me.toolmnuSpeed1.Size = New System.Drawing.Size(152, 22)
        Me.toolmnuSpeed1.Tag = "1"
        Me.toolmnuSpeed1.Text = "1,200 BPS"
        '
        'toolmnuSpeed2
        '
        Me.toolmnuSpeed2.Name = "toolmnuSpeed2"
        Me.toolmnuSpeed2.Size = New System.Drawing.Size(152, 22)
        Me.toolmnuSpeed2.Tag = "2"
        Me.toolmnuSpeed2.Text = "2,400 BPS"
        '
        'toolmnuSpeed3
        '
        Me.toolmnuSpeed3.Name = "toolmnuSpeed3"
        Me.toolmnuSpeed3.Size = New System.Drawing.Size(152, 22)
        Me.toolmnuSpeed3.Tag = "3"
        Me.toolmnuSpeed3.Text = "9,600 BPS"
        '
        'toolmnuSpeed4
        '
        Me.toolmnuSpeed4.Checked = True
        Me.toolmnuSpeed4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.toolmnuSpeed4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.toolmnuSpeed4.Name = "toolmnuSpeed4"
        Me.toolmnuSpeed4.Size = New System.Drawing.Size(152, 22)
        Me.toolmnuSpeed4.Tag = "4"
        Me.toolmnuSpeed4.Text = "14,4K BPS"
        '
        'toolmnuSpeed5
        '
        Me.toolmnuSpeed5.Name = "toolmnuSpeed5"
        Me.toolmnuSpeed5.Size = New System.Drawing.Size(152, 22)
        Me.toolmnuSpeed5.Tag = "5"
        Me.toolmnuSpeed5.Text = "28.8K BPS"
        '
        'toolmnuSpeed6
        '
        Me.toolmnuSpeed6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.toolmnuSpeed6.Name = "toolmnuSpeed6"
        Me.toolmnuSpeed6.Size = New System.Drawing.Size(152, 22)
        Me.toolmnuSpeed6.Tag = "6"
        Me.toolmnuSpeed6.Text = "38.4K BPS"
        '
        'toolmnuSpeed7
        '
        Me.toolmnuSpeed7.Name = "toolmnuSpeed7"
        Me.toolmnuSpeed7.Size = New System.Drawing.Size(152, 22)
        Me.toolmnuSpeed7.Tag = "7"
        Me.toolmnuSpeed7.Text = "54.6K BPS"
        '
        'toolmnuVideoSize
        '
        Me.toolmnuVideoSize.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolmnuAutoSize, Me.toolmnuFill})
        Me.toolmnuVideoSize.Name = "toolmnuVideoSize"
        Me.toolmnuVideoSize.Size = New System.Drawing.Size(227, 22)
        Me.toolmnuVideoSize.Text = "Video Size (Auto)"
        Me.toolmnuVideoSize.Visible = False
        '
        'toolmnuAutoSize
        '
        Me.toolmnuAutoSize.Checked = True
        Me.toolmnuAutoSize.CheckState = System.Windows.Forms.CheckState.Checked
        Me.toolmnuAutoSize.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.toolmnuAutoSize.Name = "toolmnuAutoSize"
        Me.toolmnuAutoSize.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys)
        Me.toolmnuAutoSize.Size = New System.Drawing.Size(175, 22)
        Me.toolmnuAutoSize.Text = "Auto Size"
        '
        'toolmnuFill
        '
        Me.toolmnuFill.Name = "toolmnuFill"
        Me.toolmnuFill.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.toolmnuFill.Size = New System.Drawing.Size(175, 22)
        Me.toolmnuFill.Text = "Fill"
        '
        'toolmnu_h_display
        '
        Me.toolmnu_h_display.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.toolmnu_h_display.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewLargeIcons, Me.mnuViewSmallIcons, Me.mnuViewList, Me.mnuViewDetails})
        Me.toolmnu_h_display.Image = CType(resources.GetObject("toolmnu_h_display.Image"), System.Drawing.Image)
        Me.toolmnu_h_display.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolmnu_h_display.Name = "toolmnu_h_display"
        Me.toolmnu_h_display.Size = New System.Drawing.Size(58, 19)
        Me.toolmnu_h_display.Text = "&Display"
        '
        'mnuViewLargeIcons
        '
        Me.mnuViewLargeIcons.Image = Global.ANSI_Viewer.My.Resources.Resources.icoView_LargeIcons
        Me.mnuViewLargeIcons.Name = "mnuViewLargeIcons"
        Me.mnuViewLargeIcons.Size = New System.Drawing.Size(152, 22)
        Me.mnuViewLargeIcons.Text = "Large Icons"
        '
        'mnuViewSmallIcons
        '
        Me.mnuViewSmallIcons.Image = Global.ANSI_Viewer.My.Resources.Resources.icoView_SmallIcons
        Me.mnuViewSmallIcons.Name = "mnuViewSmallIcons"
        Me.mnuViewSmallIcons.Size = New System.Drawing.Size(152, 22)
        Me.mnuViewSmallIcons.Text = "Small Icons"
        Me.mnuViewSmallIcons.Visible = False
        '
        'mnuViewList
        '
        Me.mnuViewList.Image = Global.ANSI_Viewer.My.Resources.Resources.icoView_List
        Me.mnuViewList.Name = "mnuViewList"
        Me.mnuViewList.Size = New System.Drawing.Size(152, 22)
        Me.mnuViewList.Text = "List"
        '
        'mnuViewDetails
        '
        Me.mnuViewDetails.Checked = True
        Me.mnuViewDetails.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuViewDetails.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuViewDetails.Image = Global.ANSI_Viewer.My.Resources.Resources.icoView_Details
        Me.mnuViewDetails.Name = "mnuViewDetails"
        Me.mnuViewDetails.Size = New System.Drawing.Size(152, 22)
        Me.mnuViewDetails.Text = "Details"
        '
        'toolmnu_h_Help
        '
        Me.toolmnu_h_Help.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.toolmnu_h_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolmnuAbout, Me.toolmnuHelp, Me.mnuRegisterExtensions})
        Me.toolmnu_h_Help.Image = CType(resources.GetObject("toolmnu_h_Help.Image"), System.Drawing.Image)
        Me.toolmnu_h_Help.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolmnu_h_Help.Name = "toolmnu_h_Help"
        Me.toolmnu_h_Help.Size = New System.Drawing.Size(45, 19)
        Me.toolmnu_h_Help.Text = "&Help"
        '
        'toolmnuAbout
        '
        Me.toolmnuAbout.Image = Global.ANSI_Viewer.My.Resources.Resources.icoHelp
        Me.toolmnuAbout.Name = "toolmnuAbout"
        Me.toolmnuAbout.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D7), System.Windows.Forms.Keys)
        Me.toolmnuAbout.Size = New System.Drawing.Size(174, 22)
        Me.toolmnuAbout.Text = "&About"
        '
        'toolmnuHelp
        '
        Me.toolmnuHelp.Image = Global.ANSI_Viewer.My.Resources.Resources.icoHelpFile
        Me.toolmnuHelp.Name = "toolmnuHelp"
        Me.toolmnuHelp.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.toolmnuHelp.Size = New System.Drawing.Size(174, 22)
        Me.toolmnuHelp.Text = "&Help"
        '
        'mnuRegisterExtensions
        '
        Me.mnuRegisterExtensions.Name = "mnuRegisterExtensions"
        Me.mnuRegisterExtensions.Size = New System.Drawing.Size(174, 22)
        Me.mnuRegisterExtensions.Text = "&Register Extensions"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 22)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Black
        Me.SplitContainer1.Panel2.Controls.Add(Me.MediaControl1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.picView)
        Me.SplitContainer1.Panel2.Controls.Add(Me.StatusStrip1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1145, 585)
        Me.SplitContainer1.SplitterDistance = 309
        Me.SplitContainer1.SplitterWidth = 8
        Me.SplitContainer1.TabIndex = 7
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.ExpTree1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.lv1)
        Me.SplitContainer2.Size = New System.Drawing.Size(309, 585)
        Me.SplitContainer2.SplitterDistance = 176
        Me.SplitContainer2.TabIndex = 15
        '
        'ExpTree1
        '
        Me.ExpTree1.AllowDrop = True
        Me.ExpTree1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExpTree1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExpTree1.Location = New System.Drawing.Point(0, 0)
        Me.ExpTree1.Name = "ExpTree1"
        Me.ExpTree1.ShowRootLines = False
        Me.ExpTree1.Size = New System.Drawing.Size(309, 176)
        Me.ExpTree1.TabIndex = 0
        '
        'lv1
        '
        Me.lv1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderName, Me.ColumnHeaderSize, Me.ColumnHeaderModifyDate, Me.ColumnHeaderType, Me.ColumnHeaderAttributes, Me.ColumnHeaderTitle, Me.ColumnHeaderAuthor, Me.ColumnHeaderGroup, Me.ColumnHeaderSauceFType, Me.ColumnHeaderSauceDType, Me.ColumnHeaderWidth, Me.ColumnHeaderHeight})
        Me.lv1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lv1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lv1.FullRowSelect = True
        Me.lv1.Location = New System.Drawing.Point(0, 0)
        Me.lv1.MultiSelect = False
        Me.lv1.Name = "lv1"
        Me.lv1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lv1.Size = New System.Drawing.Size(309, 405)
        Me.lv1.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lv1.TabIndex = 14
        Me.lv1.UseCompatibleStateImageBehavior = False
        Me.lv1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderName
        '
        Me.ColumnHeaderName.Text = "Name"
        Me.ColumnHeaderName.Width = 87
        '
        'ColumnHeaderSize
        '
        Me.ColumnHeaderSize.Text = "Size"
        Me.ColumnHeaderSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeaderSize.Width = 80
        '
        'ColumnHeaderModifyDate
        '
        Me.ColumnHeaderModifyDate.Text = "Modified"
        Me.ColumnHeaderModifyDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeaderModifyDate.Width = 80
        '
        'ColumnHeaderType
        '
        Me.ColumnHeaderType.Text = "Type"
        Me.ColumnHeaderType.Width = 80
        '
        'ColumnHeaderAttributes
        '
        Me.ColumnHeaderAttributes.Text = "Attributes"
        Me.ColumnHeaderAttributes.Width = 20
        '
        'ColumnHeaderTitle
        '
        Me.ColumnHeaderTitle.Text = "Title"
        Me.ColumnHeaderTitle.Width = 120
        '
        'ColumnHeaderAuthor
        '
        Me.ColumnHeaderAuthor.Text = "Author"
        Me.ColumnHeaderAuthor.Width = 100
        '
        'ColumnHeaderGroup
        '
        Me.ColumnHeaderGroup.Text = "Group"
        Me.ColumnHeaderGroup.Width = 100
        '
        'ColumnHeaderSauceFType
        '
        Me.ColumnHeaderSauceFType.Text = "Sauce File Type"
        Me.ColumnHeaderSauceFType.Width = 50
        '
        'ColumnHeaderSauceDType
        '
        Me.ColumnHeaderSauceDType.Text = "Sauce Data Type"
        Me.ColumnHeaderSauceDType.Width = 50
        '
        'ColumnHeaderWidth
        '
        Me.ColumnHeaderWidth.Text = "Width"
        Me.ColumnHeaderWidth.Width = 30
        '
        'ColumnHeaderHeight
        '
        Me.ColumnHeaderHeight.Text = "Height"
        Me.ColumnHeaderHeight.Width = 30
        '
        'MediaControl1
        '
        Me.MediaControl1.AutoSize = True
        Me.MediaControl1.BackColor = System.Drawing.Color.Transparent
        Me.MediaControl1.FileName = ""
        Me.MediaControl1.FormHandlesFullScreen = True
        Me.MediaControl1.isMute = False
        Me.MediaControl1.Location = New System.Drawing.Point(0, 0)
        Me.MediaControl1.MediaExtensions = "Media Files()||All files (*.*)|*.* "
        Me.MediaControl1.MinimumSize = New System.Drawing.Size(320, 200)
        Me.MediaControl1.Name = "MediaControl1"
        Me.MediaControl1.oValidExtensions = CType(resources.GetObject("MediaControl1.oValidExtensions"), System.Collections.Hashtable)
        Me.MediaControl1.Position = CType(0, Long)
        Me.MediaControl1.ShowMenuBar = False
        Me.MediaControl1.Size = New System.Drawing.Size(640, 480)
        Me.MediaControl1.State = MediaControlBar.MediaControlState.Stopped
        Me.MediaControl1.TabIndex = 2
        Me.MediaControl1.useMCI = True
        Me.MediaControl1.Visible = False
        Me.MediaControl1.Volume = 50
        '
        'picView
        '
        Me.picView.Location = New System.Drawing.Point(0, 0)
        Me.picView.Name = "picView"
        Me.picView.Size = New System.Drawing.Size(100, 50)
        Me.picView.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picView.TabIndex = 1
        Me.picView.TabStop = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sbr1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 563)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(828, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'sbr1
        '
        Me.sbr1.AutoSize = False
        Me.sbr1.BackColor = System.Drawing.SystemColors.Control
        Me.sbr1.Name = "sbr1"
        Me.sbr1.Size = New System.Drawing.Size(500, 17)
        Me.sbr1.Text = "....."
        Me.sbr1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(121, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'ANSIViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1145, 607)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.toolmnuMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ANSIViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ANSI-Viewer"
        Me.toolmnuMain.ResumeLayout(False)
        Me.toolmnuMain.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.picView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents toolmnuMain As System.Windows.Forms.ToolStrip
    Friend WithEvents toolmnu_h_File As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents toolmnuOpenFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolmnuRecent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolmnuQuit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolmnu_h_View As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents toolmnuIceColors As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolmnu_h_Help As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents toolmnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolmnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ExpTree1 As ExpTree
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ExportFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lv1 As LV
    Friend WithEvents ColumnHeaderName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderModifyDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderType As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderAttributes As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderTitle As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderAuthor As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderGroup As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderSauceFType As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderSauceDType As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderWidth As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderHeight As System.Windows.Forms.ColumnHeader
    Friend WithEvents TreeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRefreshTree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChangeRoot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSetToDesktop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents sbr1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents picView As System.Windows.Forms.PictureBox
    Friend WithEvents chkAudioOn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkAnimationMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolmnuAnimSpeed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolmnuSpeed0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolmnuSpeed1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolmnuSpeed2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolmnuSpeed3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolmnuSpeed4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolmnuSpeed5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolmnuSpeed6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolmnuSpeed7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolmnu_h_display As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuViewLargeIcons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewSmallIcons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MediaControl1 As MediaControl
    Friend WithEvents toolmnuVideoSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolmnuAutoSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolmnuFill As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRegisterExtensions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
End Class
