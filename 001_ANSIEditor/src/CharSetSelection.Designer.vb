<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CharSetSelection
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
        Me.pCharsets = New System.Windows.Forms.Panel()
        Me.rCS9 = New System.Windows.Forms.RadioButton()
        Me.rCS8 = New System.Windows.Forms.RadioButton()
        Me.rCS7 = New System.Windows.Forms.RadioButton()
        Me.rCS6 = New System.Windows.Forms.RadioButton()
        Me.rCS5 = New System.Windows.Forms.RadioButton()
        Me.rCS4 = New System.Windows.Forms.RadioButton()
        Me.rCS3 = New System.Windows.Forms.RadioButton()
        Me.rCS2 = New System.Windows.Forms.RadioButton()
        Me.rCS1 = New System.Windows.Forms.RadioButton()
        Me.rCS0 = New System.Windows.Forms.RadioButton()
        Me.pChars = New System.Windows.Forms.Panel()
        Me.imgF12 = New System.Windows.Forms.PictureBox()
        Me.imgF11 = New System.Windows.Forms.PictureBox()
        Me.imgF10 = New System.Windows.Forms.PictureBox()
        Me.imgF9 = New System.Windows.Forms.PictureBox()
        Me.imgF8 = New System.Windows.Forms.PictureBox()
        Me.imgF7 = New System.Windows.Forms.PictureBox()
        Me.imgF6 = New System.Windows.Forms.PictureBox()
        Me.imgF5 = New System.Windows.Forms.PictureBox()
        Me.imgF4 = New System.Windows.Forms.PictureBox()
        Me.imgF3 = New System.Windows.Forms.PictureBox()
        Me.imgF2 = New System.Windows.Forms.PictureBox()
        Me.imgF1 = New System.Windows.Forms.PictureBox()
        Me.lblF12 = New System.Windows.Forms.Label()
        Me.lblF11 = New System.Windows.Forms.Label()
        Me.lblF10 = New System.Windows.Forms.Label()
        Me.lblF9 = New System.Windows.Forms.Label()
        Me.lblF8 = New System.Windows.Forms.Label()
        Me.lblF7 = New System.Windows.Forms.Label()
        Me.lblF6 = New System.Windows.Forms.Label()
        Me.lblF5 = New System.Windows.Forms.Label()
        Me.lblF4 = New System.Windows.Forms.Label()
        Me.lblF3 = New System.Windows.Forms.Label()
        Me.lblF2 = New System.Windows.Forms.Label()
        Me.lblF1 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pCharsets.SuspendLayout()
        Me.pChars.SuspendLayout()
        CType(Me.imgF12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgF11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgF10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgF9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgF8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgF7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgF6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgF5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgF4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgF3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgF2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pCharsets
        '
        Me.pCharsets.BackColor = System.Drawing.Color.Transparent
        Me.pCharsets.Controls.Add(Me.rCS9)
        Me.pCharsets.Controls.Add(Me.rCS8)
        Me.pCharsets.Controls.Add(Me.rCS7)
        Me.pCharsets.Controls.Add(Me.rCS6)
        Me.pCharsets.Controls.Add(Me.rCS5)
        Me.pCharsets.Controls.Add(Me.rCS4)
        Me.pCharsets.Controls.Add(Me.rCS3)
        Me.pCharsets.Controls.Add(Me.rCS2)
        Me.pCharsets.Controls.Add(Me.rCS1)
        Me.pCharsets.Controls.Add(Me.rCS0)
        Me.pCharsets.Location = New System.Drawing.Point(1, 15)
        Me.pCharsets.Name = "pCharsets"
        Me.pCharsets.Size = New System.Drawing.Size(250, 27)
        Me.pCharsets.TabIndex = 11
        '
        'rCS9
        '
        Me.rCS9.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS9.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS9.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS9.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS9.ForeColor = System.Drawing.Color.White
        Me.rCS9.Location = New System.Drawing.Point(212, 3)
        Me.rCS9.Name = "rCS9"
        Me.rCS9.Size = New System.Drawing.Size(20, 20)
        Me.rCS9.TabIndex = 10
        Me.rCS9.Tag = "9"
        Me.rCS9.Text = "A"
        Me.rCS9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS9.UseCompatibleTextRendering = True
        Me.rCS9.UseMnemonic = False
        Me.rCS9.UseVisualStyleBackColor = False
        '
        'rCS8
        '
        Me.rCS8.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS8.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS8.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS8.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS8.ForeColor = System.Drawing.Color.White
        Me.rCS8.Location = New System.Drawing.Point(189, 3)
        Me.rCS8.Name = "rCS8"
        Me.rCS8.Size = New System.Drawing.Size(20, 20)
        Me.rCS8.TabIndex = 9
        Me.rCS8.Tag = "8"
        Me.rCS8.Text = "9"
        Me.rCS8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS8.UseCompatibleTextRendering = True
        Me.rCS8.UseMnemonic = False
        Me.rCS8.UseVisualStyleBackColor = False
        '
        'rCS7
        '
        Me.rCS7.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS7.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS7.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS7.ForeColor = System.Drawing.Color.White
        Me.rCS7.Location = New System.Drawing.Point(166, 3)
        Me.rCS7.Name = "rCS7"
        Me.rCS7.Size = New System.Drawing.Size(20, 20)
        Me.rCS7.TabIndex = 8
        Me.rCS7.Tag = "7"
        Me.rCS7.Text = "8"
        Me.rCS7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS7.UseCompatibleTextRendering = True
        Me.rCS7.UseMnemonic = False
        Me.rCS7.UseVisualStyleBackColor = False
        '
        'rCS6
        '
        Me.rCS6.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS6.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS6.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS6.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS6.ForeColor = System.Drawing.Color.White
        Me.rCS6.Location = New System.Drawing.Point(143, 3)
        Me.rCS6.Name = "rCS6"
        Me.rCS6.Size = New System.Drawing.Size(20, 20)
        Me.rCS6.TabIndex = 7
        Me.rCS6.Tag = "6"
        Me.rCS6.Text = "7"
        Me.rCS6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS6.UseCompatibleTextRendering = True
        Me.rCS6.UseMnemonic = False
        Me.rCS6.UseVisualStyleBackColor = False
        '
        'rCS5
        '
        Me.rCS5.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS5.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS5.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS5.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS5.ForeColor = System.Drawing.Color.White
        Me.rCS5.Location = New System.Drawing.Point(120, 3)
        Me.rCS5.Name = "rCS5"
        Me.rCS5.Size = New System.Drawing.Size(20, 20)
        Me.rCS5.TabIndex = 6
        Me.rCS5.Tag = "5"
        Me.rCS5.Text = "6"
        Me.rCS5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS5.UseCompatibleTextRendering = True
        Me.rCS5.UseMnemonic = False
        Me.rCS5.UseVisualStyleBackColor = False
        '
        'rCS4
        '
        Me.rCS4.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS4.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS4.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS4.ForeColor = System.Drawing.Color.White
        Me.rCS4.Location = New System.Drawing.Point(97, 3)
        Me.rCS4.Name = "rCS4"
        Me.rCS4.Size = New System.Drawing.Size(20, 20)
        Me.rCS4.TabIndex = 5
        Me.rCS4.Tag = "4"
        Me.rCS4.Text = "5"
        Me.rCS4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS4.UseCompatibleTextRendering = True
        Me.rCS4.UseMnemonic = False
        Me.rCS4.UseVisualStyleBackColor = False
        '
        'rCS3
        '
        Me.rCS3.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS3.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS3.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS3.ForeColor = System.Drawing.Color.White
        Me.rCS3.Location = New System.Drawing.Point(74, 3)
        Me.rCS3.Name = "rCS3"
        Me.rCS3.Size = New System.Drawing.Size(20, 20)
        Me.rCS3.TabIndex = 4
        Me.rCS3.Tag = "3"
        Me.rCS3.Text = "4"
        Me.rCS3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS3.UseCompatibleTextRendering = True
        Me.rCS3.UseMnemonic = False
        Me.rCS3.UseVisualStyleBackColor = False
        '
        'rCS2
        '
        Me.rCS2.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS2.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS2.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS2.ForeColor = System.Drawing.Color.White
        Me.rCS2.Location = New System.Drawing.Point(51, 3)
        Me.rCS2.Name = "rCS2"
        Me.rCS2.Size = New System.Drawing.Size(20, 20)
        Me.rCS2.TabIndex = 3
        Me.rCS2.Tag = "2"
        Me.rCS2.Text = "3"
        Me.rCS2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS2.UseCompatibleTextRendering = True
        Me.rCS2.UseMnemonic = False
        Me.rCS2.UseVisualStyleBackColor = False
        '
        'rCS1
        '
        Me.rCS1.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS1.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS1.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS1.ForeColor = System.Drawing.Color.White
        Me.rCS1.Location = New System.Drawing.Point(28, 3)
        Me.rCS1.Name = "rCS1"
        Me.rCS1.Size = New System.Drawing.Size(20, 20)
        Me.rCS1.TabIndex = 2
        Me.rCS1.Tag = "1"
        Me.rCS1.Text = "2"
        Me.rCS1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS1.UseCompatibleTextRendering = True
        Me.rCS1.UseMnemonic = False
        Me.rCS1.UseVisualStyleBackColor = False
        '
        'rCS0
        '
        Me.rCS0.Appearance = System.Windows.Forms.Appearance.Button
        Me.rCS0.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rCS0.Checked = True
        Me.rCS0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rCS0.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rCS0.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.rCS0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rCS0.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCS0.ForeColor = System.Drawing.Color.White
        Me.rCS0.Location = New System.Drawing.Point(3, 3)
        Me.rCS0.Name = "rCS0"
        Me.rCS0.Size = New System.Drawing.Size(20, 20)
        Me.rCS0.TabIndex = 1
        Me.rCS0.TabStop = True
        Me.rCS0.Tag = "0"
        Me.rCS0.Text = "1"
        Me.rCS0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rCS0.UseCompatibleTextRendering = True
        Me.rCS0.UseMnemonic = False
        Me.rCS0.UseVisualStyleBackColor = False
        '
        'pChars
        '
        Me.pChars.BackColor = System.Drawing.Color.Transparent
        Me.pChars.Controls.Add(Me.imgF12)
        Me.pChars.Controls.Add(Me.imgF11)
        Me.pChars.Controls.Add(Me.imgF10)
        Me.pChars.Controls.Add(Me.imgF9)
        Me.pChars.Controls.Add(Me.imgF8)
        Me.pChars.Controls.Add(Me.imgF7)
        Me.pChars.Controls.Add(Me.imgF6)
        Me.pChars.Controls.Add(Me.imgF5)
        Me.pChars.Controls.Add(Me.imgF4)
        Me.pChars.Controls.Add(Me.imgF3)
        Me.pChars.Controls.Add(Me.imgF2)
        Me.pChars.Controls.Add(Me.imgF1)
        Me.pChars.Controls.Add(Me.lblF12)
        Me.pChars.Controls.Add(Me.lblF11)
        Me.pChars.Controls.Add(Me.lblF10)
        Me.pChars.Controls.Add(Me.lblF9)
        Me.pChars.Controls.Add(Me.lblF8)
        Me.pChars.Controls.Add(Me.lblF7)
        Me.pChars.Controls.Add(Me.lblF6)
        Me.pChars.Controls.Add(Me.lblF5)
        Me.pChars.Controls.Add(Me.lblF4)
        Me.pChars.Controls.Add(Me.lblF3)
        Me.pChars.Controls.Add(Me.lblF2)
        Me.pChars.Controls.Add(Me.lblF1)
        Me.pChars.Location = New System.Drawing.Point(1, 45)
        Me.pChars.Name = "pChars"
        Me.pChars.Size = New System.Drawing.Size(250, 54)
        Me.pChars.TabIndex = 12
        '
        'imgF12
        '
        Me.imgF12.BackColor = System.Drawing.Color.Transparent
        Me.imgF12.Location = New System.Drawing.Point(223, 22)
        Me.imgF12.Name = "imgF12"
        Me.imgF12.Size = New System.Drawing.Size(16, 25)
        Me.imgF12.TabIndex = 24
        Me.imgF12.TabStop = False
        '
        'imgF11
        '
        Me.imgF11.BackColor = System.Drawing.Color.Transparent
        Me.imgF11.Location = New System.Drawing.Point(203, 22)
        Me.imgF11.Name = "imgF11"
        Me.imgF11.Size = New System.Drawing.Size(16, 25)
        Me.imgF11.TabIndex = 23
        Me.imgF11.TabStop = False
        '
        'imgF10
        '
        Me.imgF10.BackColor = System.Drawing.Color.Transparent
        Me.imgF10.Location = New System.Drawing.Point(183, 22)
        Me.imgF10.Name = "imgF10"
        Me.imgF10.Size = New System.Drawing.Size(16, 25)
        Me.imgF10.TabIndex = 22
        Me.imgF10.TabStop = False
        '
        'imgF9
        '
        Me.imgF9.BackColor = System.Drawing.Color.Transparent
        Me.imgF9.Location = New System.Drawing.Point(163, 22)
        Me.imgF9.Name = "imgF9"
        Me.imgF9.Size = New System.Drawing.Size(16, 25)
        Me.imgF9.TabIndex = 21
        Me.imgF9.TabStop = False
        '
        'imgF8
        '
        Me.imgF8.BackColor = System.Drawing.Color.Transparent
        Me.imgF8.Location = New System.Drawing.Point(143, 22)
        Me.imgF8.Name = "imgF8"
        Me.imgF8.Size = New System.Drawing.Size(16, 25)
        Me.imgF8.TabIndex = 20
        Me.imgF8.TabStop = False
        '
        'imgF7
        '
        Me.imgF7.BackColor = System.Drawing.Color.Transparent
        Me.imgF7.Location = New System.Drawing.Point(123, 22)
        Me.imgF7.Name = "imgF7"
        Me.imgF7.Size = New System.Drawing.Size(16, 25)
        Me.imgF7.TabIndex = 19
        Me.imgF7.TabStop = False
        '
        'imgF6
        '
        Me.imgF6.BackColor = System.Drawing.Color.Transparent
        Me.imgF6.Location = New System.Drawing.Point(103, 22)
        Me.imgF6.Name = "imgF6"
        Me.imgF6.Size = New System.Drawing.Size(16, 25)
        Me.imgF6.TabIndex = 18
        Me.imgF6.TabStop = False
        '
        'imgF5
        '
        Me.imgF5.BackColor = System.Drawing.Color.Transparent
        Me.imgF5.Location = New System.Drawing.Point(83, 22)
        Me.imgF5.Name = "imgF5"
        Me.imgF5.Size = New System.Drawing.Size(16, 25)
        Me.imgF5.TabIndex = 17
        Me.imgF5.TabStop = False
        '
        'imgF4
        '
        Me.imgF4.BackColor = System.Drawing.Color.Transparent
        Me.imgF4.Location = New System.Drawing.Point(63, 22)
        Me.imgF4.Name = "imgF4"
        Me.imgF4.Size = New System.Drawing.Size(16, 25)
        Me.imgF4.TabIndex = 16
        Me.imgF4.TabStop = False
        '
        'imgF3
        '
        Me.imgF3.BackColor = System.Drawing.Color.Transparent
        Me.imgF3.Location = New System.Drawing.Point(43, 22)
        Me.imgF3.Name = "imgF3"
        Me.imgF3.Size = New System.Drawing.Size(16, 25)
        Me.imgF3.TabIndex = 15
        Me.imgF3.TabStop = False
        '
        'imgF2
        '
        Me.imgF2.BackColor = System.Drawing.Color.Transparent
        Me.imgF2.Location = New System.Drawing.Point(23, 22)
        Me.imgF2.Name = "imgF2"
        Me.imgF2.Size = New System.Drawing.Size(16, 25)
        Me.imgF2.TabIndex = 14
        Me.imgF2.TabStop = False
        '
        'imgF1
        '
        Me.imgF1.BackColor = System.Drawing.Color.Transparent
        Me.imgF1.Location = New System.Drawing.Point(3, 22)
        Me.imgF1.Name = "imgF1"
        Me.imgF1.Size = New System.Drawing.Size(16, 25)
        Me.imgF1.TabIndex = 13
        Me.imgF1.TabStop = False
        '
        'lblF12
        '
        Me.lblF12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF12.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF12.Location = New System.Drawing.Point(223, 3)
        Me.lblF12.Name = "lblF12"
        Me.lblF12.Size = New System.Drawing.Size(20, 20)
        Me.lblF12.TabIndex = 12
        Me.lblF12.Text = "12"
        Me.lblF12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF12.UseCompatibleTextRendering = True
        Me.lblF12.UseMnemonic = False
        '
        'lblF11
        '
        Me.lblF11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF11.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF11.Location = New System.Drawing.Point(203, 3)
        Me.lblF11.Name = "lblF11"
        Me.lblF11.Size = New System.Drawing.Size(20, 20)
        Me.lblF11.TabIndex = 11
        Me.lblF11.Text = "11"
        Me.lblF11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF11.UseCompatibleTextRendering = True
        Me.lblF11.UseMnemonic = False
        '
        'lblF10
        '
        Me.lblF10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF10.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF10.Location = New System.Drawing.Point(183, 3)
        Me.lblF10.Name = "lblF10"
        Me.lblF10.Size = New System.Drawing.Size(20, 20)
        Me.lblF10.TabIndex = 10
        Me.lblF10.Text = "10"
        Me.lblF10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF10.UseCompatibleTextRendering = True
        Me.lblF10.UseMnemonic = False
        '
        'lblF9
        '
        Me.lblF9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF9.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF9.Location = New System.Drawing.Point(163, 3)
        Me.lblF9.Name = "lblF9"
        Me.lblF9.Size = New System.Drawing.Size(20, 20)
        Me.lblF9.TabIndex = 9
        Me.lblF9.Text = "9"
        Me.lblF9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF9.UseCompatibleTextRendering = True
        Me.lblF9.UseMnemonic = False
        '
        'lblF8
        '
        Me.lblF8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF8.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF8.Location = New System.Drawing.Point(143, 3)
        Me.lblF8.Name = "lblF8"
        Me.lblF8.Size = New System.Drawing.Size(20, 20)
        Me.lblF8.TabIndex = 8
        Me.lblF8.Text = "8"
        Me.lblF8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF8.UseCompatibleTextRendering = True
        Me.lblF8.UseMnemonic = False
        '
        'lblF7
        '
        Me.lblF7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF7.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF7.Location = New System.Drawing.Point(123, 3)
        Me.lblF7.Name = "lblF7"
        Me.lblF7.Size = New System.Drawing.Size(20, 20)
        Me.lblF7.TabIndex = 7
        Me.lblF7.Text = "7"
        Me.lblF7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF7.UseCompatibleTextRendering = True
        Me.lblF7.UseMnemonic = False
        '
        'lblF6
        '
        Me.lblF6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF6.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF6.Location = New System.Drawing.Point(103, 3)
        Me.lblF6.Name = "lblF6"
        Me.lblF6.Size = New System.Drawing.Size(20, 20)
        Me.lblF6.TabIndex = 6
        Me.lblF6.Text = "6"
        Me.lblF6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF6.UseCompatibleTextRendering = True
        Me.lblF6.UseMnemonic = False
        '
        'lblF5
        '
        Me.lblF5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF5.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF5.Location = New System.Drawing.Point(83, 3)
        Me.lblF5.Name = "lblF5"
        Me.lblF5.Size = New System.Drawing.Size(20, 20)
        Me.lblF5.TabIndex = 5
        Me.lblF5.Text = "5"
        Me.lblF5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF5.UseCompatibleTextRendering = True
        Me.lblF5.UseMnemonic = False
        '
        'lblF4
        '
        Me.lblF4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF4.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF4.Location = New System.Drawing.Point(63, 3)
        Me.lblF4.Name = "lblF4"
        Me.lblF4.Size = New System.Drawing.Size(20, 20)
        Me.lblF4.TabIndex = 4
        Me.lblF4.Text = "4"
        Me.lblF4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF4.UseCompatibleTextRendering = True
        Me.lblF4.UseMnemonic = False
        '
        'lblF3
        '
        Me.lblF3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF3.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF3.Location = New System.Drawing.Point(43, 3)
        Me.lblF3.Name = "lblF3"
        Me.lblF3.Size = New System.Drawing.Size(20, 20)
        Me.lblF3.TabIndex = 3
        Me.lblF3.Text = "3"
        Me.lblF3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF3.UseCompatibleTextRendering = True
        Me.lblF3.UseMnemonic = False
        '
        'lblF2
        '
        Me.lblF2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF2.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF2.Location = New System.Drawing.Point(23, 3)
        Me.lblF2.Name = "lblF2"
        Me.lblF2.Size = New System.Drawing.Size(20, 20)
        Me.lblF2.TabIndex = 2
        Me.lblF2.Text = "2"
        Me.lblF2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF2.UseCompatibleTextRendering = True
        Me.lblF2.UseMnemonic = False
        '
        'lblF1
        '
        Me.lblF1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF1.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.lblF1.Location = New System.Drawing.Point(3, 3)
        Me.lblF1.Name = "lblF1"
        Me.lblF1.Size = New System.Drawing.Size(20, 20)
        Me.lblF1.TabIndex = 0
        Me.lblF1.Text = "F1"
        Me.lblF1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblF1.UseCompatibleTextRendering = True
        Me.lblF1.UseMnemonic = False
        '
        'ToolTip1
        '
        Me.ToolTip1.BackColor = System.Drawing.Color.Yellow
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ShowAlways = True
        '
        'CharSetSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.pChars)
        Me.Controls.Add(Me.pCharsets)
        Me.Margin = New System.Windows.Forms.Padding(1)
        Me.Name = "CharSetSelection"
        Me.Size = New System.Drawing.Size(254, 102)
        Me.pCharsets.ResumeLayout(False)
        Me.pChars.ResumeLayout(False)
        CType(Me.imgF12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pCharsets As Panel
    Friend WithEvents rCS9 As RadioButton
    Friend WithEvents rCS8 As RadioButton
    Friend WithEvents rCS7 As RadioButton
    Friend WithEvents rCS6 As RadioButton
    Friend WithEvents rCS5 As RadioButton
    Friend WithEvents rCS4 As RadioButton
    Friend WithEvents rCS3 As RadioButton
    Friend WithEvents rCS2 As RadioButton
    Friend WithEvents rCS1 As RadioButton
    Friend WithEvents rCS0 As RadioButton
    Friend WithEvents pChars As Panel
    Friend WithEvents imgF12 As PictureBox
    Friend WithEvents imgF11 As PictureBox
    Friend WithEvents imgF10 As PictureBox
    Friend WithEvents imgF9 As PictureBox
    Friend WithEvents imgF8 As PictureBox
    Friend WithEvents imgF7 As PictureBox
    Friend WithEvents imgF6 As PictureBox
    Friend WithEvents imgF5 As PictureBox
    Friend WithEvents imgF4 As PictureBox
    Friend WithEvents imgF3 As PictureBox
    Friend WithEvents imgF2 As PictureBox
    Friend WithEvents imgF1 As PictureBox
    Friend WithEvents lblF12 As Label
    Friend WithEvents lblF11 As Label
    Friend WithEvents lblF10 As Label
    Friend WithEvents lblF9 As Label
    Friend WithEvents lblF8 As Label
    Friend WithEvents lblF7 As Label
    Friend WithEvents lblF6 As Label
    Friend WithEvents lblF5 As Label
    Friend WithEvents lblF4 As Label
    Friend WithEvents lblF3 As Label
    Friend WithEvents lblF2 As Label
    Friend WithEvents lblF1 As Label
    Public WithEvents ToolTip1 As ToolTip
End Class
