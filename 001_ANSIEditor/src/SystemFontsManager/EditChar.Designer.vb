Namespace SystemFontsManager
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditChar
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
    Me.components = New System.ComponentModel.Container()
    Me.lblCharNum = New System.Windows.Forms.Label()
    Me.btnSave = New System.Windows.Forms.Button()
    Me.btnClose = New System.Windows.Forms.Button()
    Me.pControls = New System.Windows.Forms.Panel()
    Me.btnExportBmp = New System.Windows.Forms.Button()
    Me.btnRedo = New System.Windows.Forms.Button()
    Me.btnUndo = New System.Windows.Forms.Button()
    Me.btnClear = New System.Windows.Forms.Button()
    Me.rRectTool = New System.Windows.Forms.RadioButton()
    Me.rLineTool = New System.Windows.Forms.RadioButton()
    Me.rPenTool = New System.Windows.Forms.RadioButton()
    Me.btnDelRow = New System.Windows.Forms.Button()
    Me.btnInsRow = New System.Windows.Forms.Button()
    Me.btnDelCol = New System.Windows.Forms.Button()
    Me.btnInsCol = New System.Windows.Forms.Button()
    Me.btnFlipH = New System.Windows.Forms.Button()
    Me.btnFlipV = New System.Windows.Forms.Button()
    Me.lblCachePreview = New System.Windows.Forms.Label()
    Me.btnPasteChar = New System.Windows.Forms.Button()
    Me.btnCopyChar = New System.Windows.Forms.Button()
    Me.lblCharString = New System.Windows.Forms.Label()
    Me.lblHeader = New System.Windows.Forms.Label()
    Me.lblClickMsg = New System.Windows.Forms.Label()
    Me.btnMinimizeForm = New System.Windows.Forms.Button()
    Me.btnCloseForm = New System.Windows.Forms.Button()
    Me.btnFullScreen = New System.Windows.Forms.Button()
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.FntCharPreview = New ANSI_Editor.SystemFontsManager.FntCharEditor()
    Me.FntCharEditor1 = New ANSI_Editor.SystemFontsManager.FntCharEditor()
    Me.pControls.SuspendLayout()
    Me.SuspendLayout()
    '
    'lblCharNum
    '
    Me.lblCharNum.BackColor = System.Drawing.Color.Transparent
    Me.lblCharNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCharNum.ForeColor = System.Drawing.Color.Yellow
    Me.lblCharNum.Location = New System.Drawing.Point(2, 34)
    Me.lblCharNum.Name = "lblCharNum"
    Me.lblCharNum.Size = New System.Drawing.Size(90, 68)
    Me.lblCharNum.TabIndex = 1
    Me.lblCharNum.Text = "-1"
    Me.lblCharNum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'btnSave
    '
    Me.btnSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
    Me.btnSave.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.btnSave.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.btnSave.FlatAppearance.BorderSize = 0
    Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnSave.ForeColor = System.Drawing.Color.White
    Me.btnSave.Location = New System.Drawing.Point(3, 105)
    Me.btnSave.Name = "btnSave"
    Me.btnSave.Size = New System.Drawing.Size(170, 30)
    Me.btnSave.TabIndex = 81
    Me.btnSave.Text = "&Save Char"
    Me.ToolTip1.SetToolTip(Me.btnSave, "Save Current Character " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  Data and Return")
    Me.btnSave.UseVisualStyleBackColor = False
    '
    'btnClose
    '
    Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
    Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnClose.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.btnClose.FlatAppearance.BorderSize = 0
    Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnClose.ForeColor = System.Drawing.Color.White
    Me.btnClose.Location = New System.Drawing.Point(3, 141)
    Me.btnClose.Name = "btnClose"
    Me.btnClose.Size = New System.Drawing.Size(170, 32)
    Me.btnClose.TabIndex = 80
    Me.btnClose.Text = "&Close / Abort"
    Me.ToolTip1.SetToolTip(Me.btnClose, "Abort Without " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Saving Changes " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " and Retur" &
        "n")
    Me.btnClose.UseVisualStyleBackColor = False
    '
    'pControls
    '
    Me.pControls.BackColor = System.Drawing.Color.Transparent
    Me.pControls.Controls.Add(Me.btnExportBmp)
    Me.pControls.Controls.Add(Me.btnRedo)
    Me.pControls.Controls.Add(Me.btnUndo)
    Me.pControls.Controls.Add(Me.btnClear)
    Me.pControls.Controls.Add(Me.rRectTool)
    Me.pControls.Controls.Add(Me.rLineTool)
    Me.pControls.Controls.Add(Me.rPenTool)
    Me.pControls.Controls.Add(Me.btnDelRow)
    Me.pControls.Controls.Add(Me.btnInsRow)
    Me.pControls.Controls.Add(Me.btnDelCol)
    Me.pControls.Controls.Add(Me.btnInsCol)
    Me.pControls.Controls.Add(Me.btnFlipH)
    Me.pControls.Controls.Add(Me.btnFlipV)
    Me.pControls.Controls.Add(Me.lblCachePreview)
    Me.pControls.Controls.Add(Me.FntCharPreview)
    Me.pControls.Controls.Add(Me.btnPasteChar)
    Me.pControls.Controls.Add(Me.btnCopyChar)
    Me.pControls.Controls.Add(Me.lblCharString)
    Me.pControls.Controls.Add(Me.lblHeader)
    Me.pControls.Controls.Add(Me.lblClickMsg)
    Me.pControls.Controls.Add(Me.btnSave)
    Me.pControls.Controls.Add(Me.lblCharNum)
    Me.pControls.Controls.Add(Me.btnClose)
    Me.pControls.Location = New System.Drawing.Point(408, 34)
    Me.pControls.Name = "pControls"
    Me.pControls.Size = New System.Drawing.Size(180, 606)
    Me.pControls.TabIndex = 82
    '
    'btnExportBmp
    '
    Me.btnExportBmp.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.btnExportBmp.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnExportBmp.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.btnExportBmp.FlatAppearance.BorderSize = 0
    Me.btnExportBmp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnExportBmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.75!, System.Drawing.FontStyle.Bold)
    Me.btnExportBmp.ForeColor = System.Drawing.Color.White
    Me.btnExportBmp.Location = New System.Drawing.Point(141, 285)
    Me.btnExportBmp.Name = "btnExportBmp"
    Me.btnExportBmp.Size = New System.Drawing.Size(28, 30)
    Me.btnExportBmp.TabIndex = 104
    Me.btnExportBmp.Text = "⎘"
    Me.ToolTip1.SetToolTip(Me.btnExportBmp, "Export as Bitmap")
    Me.btnExportBmp.UseCompatibleTextRendering = True
    Me.btnExportBmp.UseVisualStyleBackColor = False
    '
    'btnRedo
    '
    Me.btnRedo.BackColor = System.Drawing.Color.Gray
    Me.btnRedo.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnRedo.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.btnRedo.FlatAppearance.BorderSize = 0
    Me.btnRedo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnRedo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnRedo.ForeColor = System.Drawing.Color.White
    Me.btnRedo.Location = New System.Drawing.Point(117, 209)
    Me.btnRedo.Name = "btnRedo"
    Me.btnRedo.Size = New System.Drawing.Size(25, 30)
    Me.btnRedo.TabIndex = 103
    Me.btnRedo.Text = "↻"
    Me.ToolTip1.SetToolTip(Me.btnRedo, "Redo")
    Me.btnRedo.UseCompatibleTextRendering = True
    Me.btnRedo.UseVisualStyleBackColor = False
    '
    'btnUndo
    '
    Me.btnUndo.BackColor = System.Drawing.Color.Gray
    Me.btnUndo.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnUndo.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.btnUndo.FlatAppearance.BorderSize = 0
    Me.btnUndo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnUndo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnUndo.ForeColor = System.Drawing.Color.White
    Me.btnUndo.Location = New System.Drawing.Point(88, 209)
    Me.btnUndo.Name = "btnUndo"
    Me.btnUndo.Size = New System.Drawing.Size(25, 30)
    Me.btnUndo.TabIndex = 102
    Me.btnUndo.Text = "↺"
    Me.ToolTip1.SetToolTip(Me.btnUndo, "Undo")
    Me.btnUndo.UseCompatibleTextRendering = True
    Me.btnUndo.UseVisualStyleBackColor = False
    '
    'btnClear
    '
    Me.btnClear.BackColor = System.Drawing.Color.Gray
    Me.btnClear.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnClear.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.btnClear.FlatAppearance.BorderSize = 0
    Me.btnClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnClear.ForeColor = System.Drawing.Color.White
    Me.btnClear.Location = New System.Drawing.Point(147, 209)
    Me.btnClear.Name = "btnClear"
    Me.btnClear.Size = New System.Drawing.Size(25, 30)
    Me.btnClear.TabIndex = 101
    Me.btnClear.Text = "✘"
    Me.ToolTip1.SetToolTip(Me.btnClear, "Clear Character")
    Me.btnClear.UseCompatibleTextRendering = True
    Me.btnClear.UseVisualStyleBackColor = False
    '
    'rRectTool
    '
    Me.rRectTool.Appearance = System.Windows.Forms.Appearance.Button
    Me.rRectTool.BackColor = System.Drawing.Color.Gray
    Me.rRectTool.Cursor = System.Windows.Forms.Cursors.Hand
    Me.rRectTool.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.rRectTool.FlatAppearance.BorderSize = 2
    Me.rRectTool.FlatAppearance.CheckedBackColor = System.Drawing.Color.Gray
    Me.rRectTool.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
    Me.rRectTool.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
    Me.rRectTool.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.rRectTool.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.rRectTool.ForeColor = System.Drawing.Color.White
    Me.rRectTool.Location = New System.Drawing.Point(59, 209)
    Me.rRectTool.Name = "rRectTool"
    Me.rRectTool.Size = New System.Drawing.Size(25, 30)
    Me.rRectTool.TabIndex = 100
    Me.rRectTool.Tag = "2"
    Me.rRectTool.Text = "☐"
    Me.rRectTool.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.ToolTip1.SetToolTip(Me.rRectTool, "Select Rectangle " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Drawing Tool")
    Me.rRectTool.UseCompatibleTextRendering = True
    Me.rRectTool.UseMnemonic = False
    Me.rRectTool.UseVisualStyleBackColor = False
    '
    'rLineTool
    '
    Me.rLineTool.Appearance = System.Windows.Forms.Appearance.Button
    Me.rLineTool.BackColor = System.Drawing.Color.Gray
    Me.rLineTool.Cursor = System.Windows.Forms.Cursors.Hand
    Me.rLineTool.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.rLineTool.FlatAppearance.BorderSize = 2
    Me.rLineTool.FlatAppearance.CheckedBackColor = System.Drawing.Color.Gray
    Me.rLineTool.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
    Me.rLineTool.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
    Me.rLineTool.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.rLineTool.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.rLineTool.ForeColor = System.Drawing.Color.White
    Me.rLineTool.Location = New System.Drawing.Point(29, 209)
    Me.rLineTool.Name = "rLineTool"
    Me.rLineTool.Size = New System.Drawing.Size(25, 30)
    Me.rLineTool.TabIndex = 99
    Me.rLineTool.Tag = "1"
    Me.rLineTool.Text = "\"
    Me.rLineTool.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.ToolTip1.SetToolTip(Me.rLineTool, " Select Line " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Drawing Tool")
    Me.rLineTool.UseCompatibleTextRendering = True
    Me.rLineTool.UseMnemonic = False
    Me.rLineTool.UseVisualStyleBackColor = False
    '
    'rPenTool
    '
    Me.rPenTool.Appearance = System.Windows.Forms.Appearance.Button
    Me.rPenTool.BackColor = System.Drawing.Color.Gray
    Me.rPenTool.Checked = True
    Me.rPenTool.Cursor = System.Windows.Forms.Cursors.Hand
    Me.rPenTool.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.rPenTool.FlatAppearance.BorderSize = 2
    Me.rPenTool.FlatAppearance.CheckedBackColor = System.Drawing.Color.Gray
    Me.rPenTool.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
    Me.rPenTool.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
    Me.rPenTool.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.rPenTool.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.rPenTool.ForeColor = System.Drawing.Color.White
    Me.rPenTool.Location = New System.Drawing.Point(0, 209)
    Me.rPenTool.Name = "rPenTool"
    Me.rPenTool.Size = New System.Drawing.Size(25, 30)
    Me.rPenTool.TabIndex = 98
    Me.rPenTool.TabStop = True
    Me.rPenTool.Tag = "0"
    Me.rPenTool.Text = "✍"
    Me.rPenTool.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.ToolTip1.SetToolTip(Me.rPenTool, " Select Pen " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Drawing Tool")
    Me.rPenTool.UseCompatibleTextRendering = True
    Me.rPenTool.UseMnemonic = False
    Me.rPenTool.UseVisualStyleBackColor = False
    '
    'btnDelRow
    '
    Me.btnDelRow.BackColor = System.Drawing.Color.Gray
    Me.btnDelRow.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnDelRow.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.btnDelRow.FlatAppearance.BorderSize = 0
    Me.btnDelRow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnDelRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnDelRow.ForeColor = System.Drawing.Color.White
    Me.btnDelRow.Location = New System.Drawing.Point(147, 245)
    Me.btnDelRow.Name = "btnDelRow"
    Me.btnDelRow.Size = New System.Drawing.Size(25, 30)
    Me.btnDelRow.TabIndex = 94
    Me.btnDelRow.Text = "△"
    Me.ToolTip1.SetToolTip(Me.btnDelRow, "Delete Row")
    Me.btnDelRow.UseCompatibleTextRendering = True
    Me.btnDelRow.UseVisualStyleBackColor = False
    '
    'btnInsRow
    '
    Me.btnInsRow.BackColor = System.Drawing.Color.Gray
    Me.btnInsRow.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnInsRow.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.btnInsRow.FlatAppearance.BorderSize = 0
    Me.btnInsRow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnInsRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnInsRow.ForeColor = System.Drawing.Color.White
    Me.btnInsRow.Location = New System.Drawing.Point(117, 245)
    Me.btnInsRow.Name = "btnInsRow"
    Me.btnInsRow.Size = New System.Drawing.Size(25, 30)
    Me.btnInsRow.TabIndex = 93
    Me.btnInsRow.Text = "▼"
    Me.ToolTip1.SetToolTip(Me.btnInsRow, "Insert Row")
    Me.btnInsRow.UseCompatibleTextRendering = True
    Me.btnInsRow.UseVisualStyleBackColor = False
    '
    'btnDelCol
    '
    Me.btnDelCol.BackColor = System.Drawing.Color.Gray
    Me.btnDelCol.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnDelCol.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.btnDelCol.FlatAppearance.BorderSize = 0
    Me.btnDelCol.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnDelCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnDelCol.ForeColor = System.Drawing.Color.White
    Me.btnDelCol.Location = New System.Drawing.Point(88, 245)
    Me.btnDelCol.Name = "btnDelCol"
    Me.btnDelCol.Size = New System.Drawing.Size(25, 30)
    Me.btnDelCol.TabIndex = 92
    Me.btnDelCol.Text = "◁"
    Me.ToolTip1.SetToolTip(Me.btnDelCol, "Remove Column")
    Me.btnDelCol.UseCompatibleTextRendering = True
    Me.btnDelCol.UseVisualStyleBackColor = False
    '
    'btnInsCol
    '
    Me.btnInsCol.BackColor = System.Drawing.Color.Gray
    Me.btnInsCol.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnInsCol.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.btnInsCol.FlatAppearance.BorderSize = 0
    Me.btnInsCol.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnInsCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnInsCol.ForeColor = System.Drawing.Color.White
    Me.btnInsCol.Location = New System.Drawing.Point(59, 245)
    Me.btnInsCol.Name = "btnInsCol"
    Me.btnInsCol.Size = New System.Drawing.Size(25, 30)
    Me.btnInsCol.TabIndex = 91
    Me.btnInsCol.Text = "▶"
    Me.ToolTip1.SetToolTip(Me.btnInsCol, "Insert Column")
    Me.btnInsCol.UseCompatibleTextRendering = True
    Me.btnInsCol.UseVisualStyleBackColor = False
    '
    'btnFlipH
    '
    Me.btnFlipH.BackColor = System.Drawing.Color.Gray
    Me.btnFlipH.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnFlipH.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.btnFlipH.FlatAppearance.BorderSize = 0
    Me.btnFlipH.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnFlipH.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnFlipH.ForeColor = System.Drawing.Color.White
    Me.btnFlipH.Location = New System.Drawing.Point(29, 245)
    Me.btnFlipH.Name = "btnFlipH"
    Me.btnFlipH.Size = New System.Drawing.Size(25, 30)
    Me.btnFlipH.TabIndex = 90
    Me.btnFlipH.Text = "↔"
    Me.ToolTip1.SetToolTip(Me.btnFlipH, "Flip Character Horizontally")
    Me.btnFlipH.UseCompatibleTextRendering = True
    Me.btnFlipH.UseVisualStyleBackColor = False
    '
    'btnFlipV
    '
    Me.btnFlipV.BackColor = System.Drawing.Color.Gray
    Me.btnFlipV.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnFlipV.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.btnFlipV.FlatAppearance.BorderSize = 0
    Me.btnFlipV.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnFlipV.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnFlipV.ForeColor = System.Drawing.Color.White
    Me.btnFlipV.Location = New System.Drawing.Point(0, 245)
    Me.btnFlipV.Name = "btnFlipV"
    Me.btnFlipV.Size = New System.Drawing.Size(25, 30)
    Me.btnFlipV.TabIndex = 89
    Me.btnFlipV.Text = "↕"
    Me.ToolTip1.SetToolTip(Me.btnFlipV, "Flip Character Vertically")
    Me.btnFlipV.UseCompatibleTextRendering = True
    Me.btnFlipV.UseVisualStyleBackColor = False
    '
    'lblCachePreview
    '
    Me.lblCachePreview.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCachePreview.ForeColor = System.Drawing.Color.White
    Me.lblCachePreview.Location = New System.Drawing.Point(20, 324)
    Me.lblCachePreview.Name = "lblCachePreview"
    Me.lblCachePreview.Size = New System.Drawing.Size(80, 15)
    Me.lblCachePreview.TabIndex = 88
    Me.lblCachePreview.Text = "Cache Content"
    Me.lblCachePreview.Visible = False
    '
    'btnPasteChar
    '
    Me.btnPasteChar.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.btnPasteChar.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnPasteChar.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.btnPasteChar.FlatAppearance.BorderSize = 0
    Me.btnPasteChar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnPasteChar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!, System.Drawing.FontStyle.Bold)
    Me.btnPasteChar.ForeColor = System.Drawing.Color.White
    Me.btnPasteChar.Location = New System.Drawing.Point(70, 285)
    Me.btnPasteChar.Name = "btnPasteChar"
    Me.btnPasteChar.Size = New System.Drawing.Size(68, 30)
    Me.btnPasteChar.TabIndex = 86
    Me.btnPasteChar.Text = "Paste Chr"
    Me.ToolTip1.SetToolTip(Me.btnPasteChar, "Paste Character Data")
    Me.btnPasteChar.UseCompatibleTextRendering = True
    Me.btnPasteChar.UseVisualStyleBackColor = False
    Me.btnPasteChar.Visible = False
    '
    'btnCopyChar
    '
    Me.btnCopyChar.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.btnCopyChar.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnCopyChar.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.btnCopyChar.FlatAppearance.BorderSize = 0
    Me.btnCopyChar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnCopyChar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!, System.Drawing.FontStyle.Bold)
    Me.btnCopyChar.ForeColor = System.Drawing.Color.White
    Me.btnCopyChar.Location = New System.Drawing.Point(1, 285)
    Me.btnCopyChar.Name = "btnCopyChar"
    Me.btnCopyChar.Size = New System.Drawing.Size(66, 30)
    Me.btnCopyChar.TabIndex = 85
    Me.btnCopyChar.Text = "Copy Chr"
    Me.ToolTip1.SetToolTip(Me.btnCopyChar, "Copy this Character")
    Me.btnCopyChar.UseCompatibleTextRendering = True
    Me.btnCopyChar.UseVisualStyleBackColor = False
    '
    'lblCharString
    '
    Me.lblCharString.BackColor = System.Drawing.Color.Transparent
    Me.lblCharString.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCharString.ForeColor = System.Drawing.Color.White
    Me.lblCharString.Location = New System.Drawing.Point(100, 34)
    Me.lblCharString.Name = "lblCharString"
    Me.lblCharString.Size = New System.Drawing.Size(70, 68)
    Me.lblCharString.TabIndex = 84
    Me.lblCharString.Text = "A"
    Me.lblCharString.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblHeader
    '
    Me.lblHeader.BackColor = System.Drawing.Color.Transparent
    Me.lblHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblHeader.ForeColor = System.Drawing.Color.Yellow
    Me.lblHeader.Location = New System.Drawing.Point(20, 10)
    Me.lblHeader.Name = "lblHeader"
    Me.lblHeader.Size = New System.Drawing.Size(150, 20)
    Me.lblHeader.TabIndex = 83
    Me.lblHeader.Text = "Edit Character"
    Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblClickMsg
    '
    Me.lblClickMsg.BackColor = System.Drawing.Color.Transparent
    Me.lblClickMsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblClickMsg.ForeColor = System.Drawing.Color.White
    Me.lblClickMsg.Location = New System.Drawing.Point(3, 176)
    Me.lblClickMsg.Name = "lblClickMsg"
    Me.lblClickMsg.Size = New System.Drawing.Size(175, 35)
    Me.lblClickMsg.TabIndex = 82
    Me.lblClickMsg.Text = "Left Click To Set Pixel & Right Click to Remove Pixel"
    Me.lblClickMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.lblClickMsg.UseMnemonic = False
    '
    'btnMinimizeForm
    '
    Me.btnMinimizeForm.BackColor = System.Drawing.Color.Black
    Me.btnMinimizeForm.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnMinimizeForm.FlatAppearance.BorderColor = System.Drawing.Color.DodgerBlue
    Me.btnMinimizeForm.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Maroon
    Me.btnMinimizeForm.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.btnMinimizeForm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnMinimizeForm.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnMinimizeForm.ForeColor = System.Drawing.Color.White
    Me.btnMinimizeForm.Location = New System.Drawing.Point(519, 9)
    Me.btnMinimizeForm.Margin = New System.Windows.Forms.Padding(1)
    Me.btnMinimizeForm.Name = "btnMinimizeForm"
    Me.btnMinimizeForm.Size = New System.Drawing.Size(20, 20)
    Me.btnMinimizeForm.TabIndex = 83
    Me.btnMinimizeForm.Text = "-"
    Me.btnMinimizeForm.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
    Me.btnMinimizeForm.UseCompatibleTextRendering = True
    Me.btnMinimizeForm.UseMnemonic = False
    Me.btnMinimizeForm.UseVisualStyleBackColor = False
    '
    'btnCloseForm
    '
    Me.btnCloseForm.BackColor = System.Drawing.Color.Black
    Me.btnCloseForm.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnCloseForm.FlatAppearance.BorderColor = System.Drawing.Color.DodgerBlue
    Me.btnCloseForm.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Maroon
    Me.btnCloseForm.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.btnCloseForm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnCloseForm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnCloseForm.ForeColor = System.Drawing.Color.White
    Me.btnCloseForm.Location = New System.Drawing.Point(549, 10)
    Me.btnCloseForm.Margin = New System.Windows.Forms.Padding(1)
    Me.btnCloseForm.Name = "btnCloseForm"
    Me.btnCloseForm.Size = New System.Drawing.Size(20, 20)
    Me.btnCloseForm.TabIndex = 84
    Me.btnCloseForm.Text = "X"
    Me.btnCloseForm.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
    Me.btnCloseForm.UseCompatibleTextRendering = True
    Me.btnCloseForm.UseMnemonic = False
    Me.btnCloseForm.UseVisualStyleBackColor = False
    '
    'btnFullScreen
    '
    Me.btnFullScreen.BackColor = System.Drawing.Color.Black
    Me.btnFullScreen.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnFullScreen.FlatAppearance.BorderColor = System.Drawing.Color.DodgerBlue
    Me.btnFullScreen.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Maroon
    Me.btnFullScreen.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.btnFullScreen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnFullScreen.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnFullScreen.ForeColor = System.Drawing.Color.White
    Me.btnFullScreen.Location = New System.Drawing.Point(489, 9)
    Me.btnFullScreen.Margin = New System.Windows.Forms.Padding(1)
    Me.btnFullScreen.Name = "btnFullScreen"
    Me.btnFullScreen.Size = New System.Drawing.Size(20, 20)
    Me.btnFullScreen.TabIndex = 85
    Me.btnFullScreen.Text = "^"
    Me.btnFullScreen.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.btnFullScreen.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
    Me.btnFullScreen.UseCompatibleTextRendering = True
    Me.btnFullScreen.UseMnemonic = False
    Me.btnFullScreen.UseVisualStyleBackColor = False
    '
    'ToolTip1
    '
    Me.ToolTip1.BackColor = System.Drawing.Color.Yellow
    Me.ToolTip1.ForeColor = System.Drawing.Color.Black
    Me.ToolTip1.IsBalloon = True
    Me.ToolTip1.ShowAlways = True
    Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
    Me.ToolTip1.ToolTipTitle = "Quick Help"
    '
    'FntCharPreview
    '
    Me.FntCharPreview.AutoScroll = True
    Me.FntCharPreview.BackColor = System.Drawing.Color.Transparent
    Me.FntCharPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.FntCharPreview.ColorOff = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.FntCharPreview.ColorOn = System.Drawing.Color.White
    Me.FntCharPreview.ColorPreview = System.Drawing.Color.Silver
    Me.FntCharPreview.DrawingTool = ANSI_Editor.SystemFontsManager.FntCharEditor.eCharTool.Pen
    Me.FntCharPreview.Location = New System.Drawing.Point(23, 351)
    Me.FntCharPreview.Margin = New System.Windows.Forms.Padding(0)
    Me.FntCharPreview.Name = "FntCharPreview"
    Me.FntCharPreview.PixelHeight = 5
    Me.FntCharPreview.PixelWidth = 5
    Me.FntCharPreview.ReadOnly = True
    Me.FntCharPreview.Size = New System.Drawing.Size(54, 100)
    Me.FntCharPreview.TabIndex = 87
    Me.FntCharPreview.Visible = False
    '
    'FntCharEditor1
    '
    Me.FntCharEditor1.AutoScroll = True
    Me.FntCharEditor1.BackColor = System.Drawing.Color.Transparent
    Me.FntCharEditor1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.FntCharEditor1.ColorOff = System.Drawing.Color.White
    Me.FntCharEditor1.ColorOn = System.Drawing.Color.Black
    Me.FntCharEditor1.ColorPreview = System.Drawing.Color.Silver
    Me.FntCharEditor1.DrawingTool = ANSI_Editor.SystemFontsManager.FntCharEditor.eCharTool.Pen
    Me.FntCharEditor1.Location = New System.Drawing.Point(9, 9)
    Me.FntCharEditor1.Margin = New System.Windows.Forms.Padding(0)
    Me.FntCharEditor1.Name = "FntCharEditor1"
    Me.FntCharEditor1.PixelHeight = 40
    Me.FntCharEditor1.PixelWidth = 40
    Me.FntCharEditor1.ReadOnly = False
    Me.FntCharEditor1.Size = New System.Drawing.Size(334, 660)
    Me.FntCharEditor1.TabIndex = 0
    '
    'EditChar
    '
    Me.AcceptButton = Me.btnSave
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.Navy
    Me.CancelButton = Me.btnClose
    Me.ClientSize = New System.Drawing.Size(600, 790)
    Me.Controls.Add(Me.btnMinimizeForm)
    Me.Controls.Add(Me.btnCloseForm)
    Me.Controls.Add(Me.btnFullScreen)
    Me.Controls.Add(Me.pControls)
    Me.Controls.Add(Me.FntCharEditor1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.KeyPreview = True
    Me.Location = New System.Drawing.Point(10, 10)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.MinimumSize = New System.Drawing.Size(0, 500)
    Me.Name = "EditChar"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "EditChar"
    Me.pControls.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents FntCharEditor1 As SystemFontsManager.FntCharEditor
  Friend WithEvents lblCharNum As System.Windows.Forms.Label
  Friend WithEvents btnSave As System.Windows.Forms.Button
  Friend WithEvents btnClose As System.Windows.Forms.Button
  Friend WithEvents pControls As System.Windows.Forms.Panel
  Friend WithEvents lblClickMsg As System.Windows.Forms.Label
  Friend WithEvents lblHeader As System.Windows.Forms.Label
  Public WithEvents btnMinimizeForm As Button
  Public WithEvents btnCloseForm As Button
  Public WithEvents btnFullScreen As Button
  Friend WithEvents lblCharString As Label
  Friend WithEvents btnPasteChar As Button
  Friend WithEvents btnCopyChar As Button
  Friend WithEvents FntCharPreview As FntCharEditor
  Friend WithEvents lblCachePreview As Label
  Friend WithEvents btnDelRow As Button
  Friend WithEvents ToolTip1 As ToolTip
  Friend WithEvents btnInsRow As Button
  Friend WithEvents btnDelCol As Button
  Friend WithEvents btnInsCol As Button
  Friend WithEvents btnFlipH As Button
  Friend WithEvents btnFlipV As Button
  Friend WithEvents rRectTool As RadioButton
  Friend WithEvents rLineTool As RadioButton
  Friend WithEvents rPenTool As RadioButton
  Friend WithEvents btnClear As Button
  Friend WithEvents btnRedo As Button
  Friend WithEvents btnUndo As Button
  Friend WithEvents btnExportBmp As Button
End Class
End Namespace
