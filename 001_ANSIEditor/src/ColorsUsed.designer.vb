Partial Class ColorsUsed
    Inherits DialogFormTemplate

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.lblFontName = New System.Windows.Forms.Label()
        Me.pfc1 = New System.Windows.Forms.Panel()
        Me.p7 = New System.Windows.Forms.Panel()
        Me.lblchkc7 = New System.Windows.Forms.Label()
        Me.blcn7 = New System.Windows.Forms.Label()
        Me.blc7 = New System.Windows.Forms.Button()
        Me.lblC7 = New System.Windows.Forms.Label()
        Me.p3 = New System.Windows.Forms.Panel()
        Me.lblchkc3 = New System.Windows.Forms.Label()
        Me.blcn3 = New System.Windows.Forms.Label()
        Me.blc3 = New System.Windows.Forms.Button()
        Me.lblC3 = New System.Windows.Forms.Label()
        Me.p4 = New System.Windows.Forms.Panel()
        Me.lblchkc4 = New System.Windows.Forms.Label()
        Me.blcn4 = New System.Windows.Forms.Label()
        Me.blc4 = New System.Windows.Forms.Button()
        Me.lblC4 = New System.Windows.Forms.Label()
        Me.p5 = New System.Windows.Forms.Panel()
        Me.lblchkc5 = New System.Windows.Forms.Label()
        Me.blcn5 = New System.Windows.Forms.Label()
        Me.blc5 = New System.Windows.Forms.Button()
        Me.lblC5 = New System.Windows.Forms.Label()
        Me.p6 = New System.Windows.Forms.Panel()
        Me.lblchkc6 = New System.Windows.Forms.Label()
        Me.blcn6 = New System.Windows.Forms.Label()
        Me.blc6 = New System.Windows.Forms.Button()
        Me.lblC6 = New System.Windows.Forms.Label()
        Me.p2 = New System.Windows.Forms.Panel()
        Me.lblchkc2 = New System.Windows.Forms.Label()
        Me.blcn2 = New System.Windows.Forms.Label()
        Me.blc2 = New System.Windows.Forms.Button()
        Me.lblC2 = New System.Windows.Forms.Label()
        Me.p1 = New System.Windows.Forms.Panel()
        Me.lblchkc1 = New System.Windows.Forms.Label()
        Me.blcn1 = New System.Windows.Forms.Label()
        Me.blc1 = New System.Windows.Forms.Button()
        Me.lblC1 = New System.Windows.Forms.Label()
        Me.p0 = New System.Windows.Forms.Panel()
        Me.lblchkc0 = New System.Windows.Forms.Label()
        Me.blcn0 = New System.Windows.Forms.Label()
        Me.blc0 = New System.Windows.Forms.Button()
        Me.lblC0 = New System.Windows.Forms.Label()
        Me.pfc2 = New System.Windows.Forms.Panel()
        Me.p15 = New System.Windows.Forms.Panel()
        Me.lblchkc15 = New System.Windows.Forms.Label()
        Me.blcn15 = New System.Windows.Forms.Label()
        Me.blc15 = New System.Windows.Forms.Button()
        Me.lblC15 = New System.Windows.Forms.Label()
        Me.p11 = New System.Windows.Forms.Panel()
        Me.lblchkc11 = New System.Windows.Forms.Label()
        Me.blcn11 = New System.Windows.Forms.Label()
        Me.blc11 = New System.Windows.Forms.Button()
        Me.lblC11 = New System.Windows.Forms.Label()
        Me.p12 = New System.Windows.Forms.Panel()
        Me.lblchkc12 = New System.Windows.Forms.Label()
        Me.blcn12 = New System.Windows.Forms.Label()
        Me.blc12 = New System.Windows.Forms.Button()
        Me.lblC12 = New System.Windows.Forms.Label()
        Me.p13 = New System.Windows.Forms.Panel()
        Me.lblchkc13 = New System.Windows.Forms.Label()
        Me.blcn13 = New System.Windows.Forms.Label()
        Me.blc13 = New System.Windows.Forms.Button()
        Me.lblC13 = New System.Windows.Forms.Label()
        Me.p14 = New System.Windows.Forms.Panel()
        Me.lblchkc14 = New System.Windows.Forms.Label()
        Me.blcn14 = New System.Windows.Forms.Label()
        Me.blc14 = New System.Windows.Forms.Button()
        Me.lblC14 = New System.Windows.Forms.Label()
        Me.p10 = New System.Windows.Forms.Panel()
        Me.lblchkc10 = New System.Windows.Forms.Label()
        Me.blcn10 = New System.Windows.Forms.Label()
        Me.blc10 = New System.Windows.Forms.Button()
        Me.lblC10 = New System.Windows.Forms.Label()
        Me.p9 = New System.Windows.Forms.Panel()
        Me.lblchkc9 = New System.Windows.Forms.Label()
        Me.blcn9 = New System.Windows.Forms.Label()
        Me.blc9 = New System.Windows.Forms.Button()
        Me.lblC9 = New System.Windows.Forms.Label()
        Me.p8 = New System.Windows.Forms.Panel()
        Me.lblchkc8 = New System.Windows.Forms.Label()
        Me.blcn8 = New System.Windows.Forms.Label()
        Me.blc8 = New System.Windows.Forms.Button()
        Me.lblC8 = New System.Windows.Forms.Label()
        Me.lblForeColors = New System.Windows.Forms.Label()
        Me.lblBackcolors = New System.Windows.Forms.Label()
        Me.pbc1 = New System.Windows.Forms.Panel()
        Me.bp7 = New System.Windows.Forms.Panel()
        Me.blblchkc7 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.bblc7 = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.bp3 = New System.Windows.Forms.Panel()
        Me.blblchkc3 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.bblc3 = New System.Windows.Forms.Button()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.bp4 = New System.Windows.Forms.Panel()
        Me.blblchkc4 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.bblc4 = New System.Windows.Forms.Button()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.bp5 = New System.Windows.Forms.Panel()
        Me.blblchkc5 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.bblc5 = New System.Windows.Forms.Button()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.bp6 = New System.Windows.Forms.Panel()
        Me.blblchkc6 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.bblc6 = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.bp2 = New System.Windows.Forms.Panel()
        Me.blblchkc2 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.bblc2 = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.bp1 = New System.Windows.Forms.Panel()
        Me.blblchkc1 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.bblc1 = New System.Windows.Forms.Button()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.bp0 = New System.Windows.Forms.Panel()
        Me.blblchkc0 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.bblc0 = New System.Windows.Forms.Button()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.pbc2 = New System.Windows.Forms.Panel()
        Me.bp15 = New System.Windows.Forms.Panel()
        Me.blblchkc15 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.bblc15 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.bp11 = New System.Windows.Forms.Panel()
        Me.blblchkc11 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.bblc11 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.bp12 = New System.Windows.Forms.Panel()
        Me.blblchkc12 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.bblc12 = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.bp13 = New System.Windows.Forms.Panel()
        Me.blblchkc13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.bblc13 = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.bp14 = New System.Windows.Forms.Panel()
        Me.blblchkc14 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.bblc14 = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.bp10 = New System.Windows.Forms.Panel()
        Me.blblchkc10 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.bblc10 = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.bp9 = New System.Windows.Forms.Panel()
        Me.blblchkc9 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.bblc9 = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.bp8 = New System.Windows.Forms.Panel()
        Me.blblchkc8 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.bblc8 = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.chkShowCombined = New System.Windows.Forms.CheckBox()
        Me.pfc1.SuspendLayout()
        Me.p7.SuspendLayout()
        Me.p3.SuspendLayout()
        Me.p4.SuspendLayout()
        Me.p5.SuspendLayout()
        Me.p6.SuspendLayout()
        Me.p2.SuspendLayout()
        Me.p1.SuspendLayout()
        Me.p0.SuspendLayout()
        Me.pfc2.SuspendLayout()
        Me.p15.SuspendLayout()
        Me.p11.SuspendLayout()
        Me.p12.SuspendLayout()
        Me.p13.SuspendLayout()
        Me.p14.SuspendLayout()
        Me.p10.SuspendLayout()
        Me.p9.SuspendLayout()
        Me.p8.SuspendLayout()
        Me.pbc1.SuspendLayout()
        Me.bp7.SuspendLayout()
        Me.bp3.SuspendLayout()
        Me.bp4.SuspendLayout()
        Me.bp5.SuspendLayout()
        Me.bp6.SuspendLayout()
        Me.bp2.SuspendLayout()
        Me.bp1.SuspendLayout()
        Me.bp0.SuspendLayout()
        Me.pbc2.SuspendLayout()
        Me.bp15.SuspendLayout()
        Me.bp11.SuspendLayout()
        Me.bp12.SuspendLayout()
        Me.bp13.SuspendLayout()
        Me.bp14.SuspendLayout()
        Me.bp10.SuspendLayout()
        Me.bp9.SuspendLayout()
        Me.bp8.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Cyan
        Me.lblHeader.Location = New System.Drawing.Point(33, 21)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(223, 35)
        Me.lblHeader.TabIndex = 10018
        Me.lblHeader.Text = "Color Usage"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFontName
        '
        Me.lblFontName.BackColor = System.Drawing.Color.Transparent
        Me.lblFontName.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontName.ForeColor = System.Drawing.Color.White
        Me.lblFontName.Location = New System.Drawing.Point(34, 56)
        Me.lblFontName.Name = "lblFontName"
        Me.lblFontName.Size = New System.Drawing.Size(383, 26)
        Me.lblFontName.TabIndex = 10019
        Me.lblFontName.Text = "Font Name"
        Me.lblFontName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pfc1
        '
        Me.pfc1.Controls.Add(Me.p7)
        Me.pfc1.Controls.Add(Me.p3)
        Me.pfc1.Controls.Add(Me.p4)
        Me.pfc1.Controls.Add(Me.p5)
        Me.pfc1.Controls.Add(Me.p6)
        Me.pfc1.Controls.Add(Me.p2)
        Me.pfc1.Controls.Add(Me.p1)
        Me.pfc1.Controls.Add(Me.p0)
        Me.pfc1.Location = New System.Drawing.Point(20, 120)
        Me.pfc1.Name = "pfc1"
        Me.pfc1.Size = New System.Drawing.Size(260, 410)
        Me.pfc1.TabIndex = 10030
        '
        'p7
        '
        Me.p7.Controls.Add(Me.lblchkc7)
        Me.p7.Controls.Add(Me.blcn7)
        Me.p7.Controls.Add(Me.blc7)
        Me.p7.Controls.Add(Me.lblC7)
        Me.p7.Location = New System.Drawing.Point(2, 354)
        Me.p7.Name = "p7"
        Me.p7.Size = New System.Drawing.Size(255, 50)
        Me.p7.TabIndex = 10037
        '
        'lblchkc7
        '
        Me.lblchkc7.BackColor = System.Drawing.Color.Transparent
        Me.lblchkc7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblchkc7.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchkc7.ForeColor = System.Drawing.Color.White
        Me.lblchkc7.Location = New System.Drawing.Point(205, 0)
        Me.lblchkc7.Name = "lblchkc7"
        Me.lblchkc7.Size = New System.Drawing.Size(40, 40)
        Me.lblchkc7.TabIndex = 10023
        Me.lblchkc7.Text = "✔"
        Me.lblchkc7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblchkc7.UseCompatibleTextRendering = True
        Me.lblchkc7.UseMnemonic = False
        '
        'blcn7
        '
        Me.blcn7.BackColor = System.Drawing.Color.Transparent
        Me.blcn7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blcn7.ForeColor = System.Drawing.Color.Silver
        Me.blcn7.Location = New System.Drawing.Point(110, 0)
        Me.blcn7.Name = "blcn7"
        Me.blcn7.Size = New System.Drawing.Size(90, 40)
        Me.blcn7.TabIndex = 10022
        Me.blcn7.Text = "Gray"
        Me.blcn7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.blcn7.UseCompatibleTextRendering = True
        '
        'blc7
        '
        Me.blc7.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.blc7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.blc7.Location = New System.Drawing.Point(55, 0)
        Me.blc7.Name = "blc7"
        Me.blc7.Size = New System.Drawing.Size(50, 40)
        Me.blc7.TabIndex = 10021
        Me.blc7.UseVisualStyleBackColor = True
        '
        'lblC7
        '
        Me.lblC7.BackColor = System.Drawing.Color.Transparent
        Me.lblC7.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC7.ForeColor = System.Drawing.Color.White
        Me.lblC7.Location = New System.Drawing.Point(0, 0)
        Me.lblC7.Name = "lblC7"
        Me.lblC7.Size = New System.Drawing.Size(50, 40)
        Me.lblC7.TabIndex = 10020
        Me.lblC7.Text = "7"
        Me.lblC7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblC7.UseCompatibleTextRendering = True
        Me.lblC7.UseMnemonic = False
        '
        'p3
        '
        Me.p3.Controls.Add(Me.lblchkc3)
        Me.p3.Controls.Add(Me.blcn3)
        Me.p3.Controls.Add(Me.blc3)
        Me.p3.Controls.Add(Me.lblC3)
        Me.p3.Location = New System.Drawing.Point(2, 154)
        Me.p3.Name = "p3"
        Me.p3.Size = New System.Drawing.Size(255, 50)
        Me.p3.TabIndex = 10036
        '
        'lblchkc3
        '
        Me.lblchkc3.BackColor = System.Drawing.Color.Transparent
        Me.lblchkc3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblchkc3.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchkc3.ForeColor = System.Drawing.Color.White
        Me.lblchkc3.Location = New System.Drawing.Point(205, 0)
        Me.lblchkc3.Name = "lblchkc3"
        Me.lblchkc3.Size = New System.Drawing.Size(40, 40)
        Me.lblchkc3.TabIndex = 10023
        Me.lblchkc3.Text = "✔"
        Me.lblchkc3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblchkc3.UseCompatibleTextRendering = True
        Me.lblchkc3.UseMnemonic = False
        '
        'blcn3
        '
        Me.blcn3.BackColor = System.Drawing.Color.Transparent
        Me.blcn3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blcn3.ForeColor = System.Drawing.Color.Silver
        Me.blcn3.Location = New System.Drawing.Point(110, 0)
        Me.blcn3.Name = "blcn3"
        Me.blcn3.Size = New System.Drawing.Size(90, 40)
        Me.blcn3.TabIndex = 10022
        Me.blcn3.Text = "Dark Cyan"
        Me.blcn3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.blcn3.UseCompatibleTextRendering = True
        '
        'blc3
        '
        Me.blc3.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.blc3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.blc3.Location = New System.Drawing.Point(55, 0)
        Me.blc3.Name = "blc3"
        Me.blc3.Size = New System.Drawing.Size(50, 40)
        Me.blc3.TabIndex = 10021
        Me.blc3.UseVisualStyleBackColor = True
        '
        'lblC3
        '
        Me.lblC3.BackColor = System.Drawing.Color.Transparent
        Me.lblC3.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC3.ForeColor = System.Drawing.Color.White
        Me.lblC3.Location = New System.Drawing.Point(0, 0)
        Me.lblC3.Name = "lblC3"
        Me.lblC3.Size = New System.Drawing.Size(50, 40)
        Me.lblC3.TabIndex = 10020
        Me.lblC3.Text = "3"
        Me.lblC3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblC3.UseCompatibleTextRendering = True
        Me.lblC3.UseMnemonic = False
        '
        'p4
        '
        Me.p4.Controls.Add(Me.lblchkc4)
        Me.p4.Controls.Add(Me.blcn4)
        Me.p4.Controls.Add(Me.blc4)
        Me.p4.Controls.Add(Me.lblC4)
        Me.p4.Location = New System.Drawing.Point(2, 204)
        Me.p4.Name = "p4"
        Me.p4.Size = New System.Drawing.Size(255, 50)
        Me.p4.TabIndex = 10035
        '
        'lblchkc4
        '
        Me.lblchkc4.BackColor = System.Drawing.Color.Transparent
        Me.lblchkc4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblchkc4.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchkc4.ForeColor = System.Drawing.Color.White
        Me.lblchkc4.Location = New System.Drawing.Point(205, 0)
        Me.lblchkc4.Name = "lblchkc4"
        Me.lblchkc4.Size = New System.Drawing.Size(40, 40)
        Me.lblchkc4.TabIndex = 10023
        Me.lblchkc4.Text = "✔"
        Me.lblchkc4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblchkc4.UseCompatibleTextRendering = True
        Me.lblchkc4.UseMnemonic = False
        '
        'blcn4
        '
        Me.blcn4.BackColor = System.Drawing.Color.Transparent
        Me.blcn4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blcn4.ForeColor = System.Drawing.Color.Silver
        Me.blcn4.Location = New System.Drawing.Point(110, 0)
        Me.blcn4.Name = "blcn4"
        Me.blcn4.Size = New System.Drawing.Size(90, 40)
        Me.blcn4.TabIndex = 10022
        Me.blcn4.Text = "Dark Red"
        Me.blcn4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.blcn4.UseCompatibleTextRendering = True
        '
        'blc4
        '
        Me.blc4.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.blc4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.blc4.Location = New System.Drawing.Point(55, 0)
        Me.blc4.Name = "blc4"
        Me.blc4.Size = New System.Drawing.Size(50, 40)
        Me.blc4.TabIndex = 10021
        Me.blc4.UseVisualStyleBackColor = True
        '
        'lblC4
        '
        Me.lblC4.BackColor = System.Drawing.Color.Transparent
        Me.lblC4.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC4.ForeColor = System.Drawing.Color.White
        Me.lblC4.Location = New System.Drawing.Point(0, 0)
        Me.lblC4.Name = "lblC4"
        Me.lblC4.Size = New System.Drawing.Size(50, 40)
        Me.lblC4.TabIndex = 10020
        Me.lblC4.Text = "4"
        Me.lblC4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblC4.UseCompatibleTextRendering = True
        Me.lblC4.UseMnemonic = False
        '
        'p5
        '
        Me.p5.Controls.Add(Me.lblchkc5)
        Me.p5.Controls.Add(Me.blcn5)
        Me.p5.Controls.Add(Me.blc5)
        Me.p5.Controls.Add(Me.lblC5)
        Me.p5.Location = New System.Drawing.Point(2, 254)
        Me.p5.Name = "p5"
        Me.p5.Size = New System.Drawing.Size(255, 50)
        Me.p5.TabIndex = 10034
        '
        'lblchkc5
        '
        Me.lblchkc5.BackColor = System.Drawing.Color.Transparent
        Me.lblchkc5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblchkc5.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchkc5.ForeColor = System.Drawing.Color.White
        Me.lblchkc5.Location = New System.Drawing.Point(205, 0)
        Me.lblchkc5.Name = "lblchkc5"
        Me.lblchkc5.Size = New System.Drawing.Size(40, 40)
        Me.lblchkc5.TabIndex = 10023
        Me.lblchkc5.Text = "✔"
        Me.lblchkc5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblchkc5.UseCompatibleTextRendering = True
        Me.lblchkc5.UseMnemonic = False
        '
        'blcn5
        '
        Me.blcn5.BackColor = System.Drawing.Color.Transparent
        Me.blcn5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blcn5.ForeColor = System.Drawing.Color.Silver
        Me.blcn5.Location = New System.Drawing.Point(110, 0)
        Me.blcn5.Name = "blcn5"
        Me.blcn5.Size = New System.Drawing.Size(90, 40)
        Me.blcn5.TabIndex = 10022
        Me.blcn5.Text = "Dark Magenta"
        Me.blcn5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.blcn5.UseCompatibleTextRendering = True
        '
        'blc5
        '
        Me.blc5.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.blc5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.blc5.Location = New System.Drawing.Point(55, 0)
        Me.blc5.Name = "blc5"
        Me.blc5.Size = New System.Drawing.Size(50, 40)
        Me.blc5.TabIndex = 10021
        Me.blc5.UseVisualStyleBackColor = True
        '
        'lblC5
        '
        Me.lblC5.BackColor = System.Drawing.Color.Transparent
        Me.lblC5.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC5.ForeColor = System.Drawing.Color.White
        Me.lblC5.Location = New System.Drawing.Point(0, 0)
        Me.lblC5.Name = "lblC5"
        Me.lblC5.Size = New System.Drawing.Size(50, 40)
        Me.lblC5.TabIndex = 10020
        Me.lblC5.Text = "5"
        Me.lblC5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblC5.UseCompatibleTextRendering = True
        Me.lblC5.UseMnemonic = False
        '
        'p6
        '
        Me.p6.Controls.Add(Me.lblchkc6)
        Me.p6.Controls.Add(Me.blcn6)
        Me.p6.Controls.Add(Me.blc6)
        Me.p6.Controls.Add(Me.lblC6)
        Me.p6.Location = New System.Drawing.Point(2, 304)
        Me.p6.Name = "p6"
        Me.p6.Size = New System.Drawing.Size(255, 50)
        Me.p6.TabIndex = 10033
        '
        'lblchkc6
        '
        Me.lblchkc6.BackColor = System.Drawing.Color.Transparent
        Me.lblchkc6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblchkc6.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchkc6.ForeColor = System.Drawing.Color.White
        Me.lblchkc6.Location = New System.Drawing.Point(205, 0)
        Me.lblchkc6.Name = "lblchkc6"
        Me.lblchkc6.Size = New System.Drawing.Size(40, 40)
        Me.lblchkc6.TabIndex = 10023
        Me.lblchkc6.Text = "✔"
        Me.lblchkc6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblchkc6.UseCompatibleTextRendering = True
        Me.lblchkc6.UseMnemonic = False
        '
        'blcn6
        '
        Me.blcn6.BackColor = System.Drawing.Color.Transparent
        Me.blcn6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blcn6.ForeColor = System.Drawing.Color.Silver
        Me.blcn6.Location = New System.Drawing.Point(110, 0)
        Me.blcn6.Name = "blcn6"
        Me.blcn6.Size = New System.Drawing.Size(90, 40)
        Me.blcn6.TabIndex = 10022
        Me.blcn6.Text = "Brown"
        Me.blcn6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.blcn6.UseCompatibleTextRendering = True
        '
        'blc6
        '
        Me.blc6.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.blc6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.blc6.Location = New System.Drawing.Point(55, 0)
        Me.blc6.Name = "blc6"
        Me.blc6.Size = New System.Drawing.Size(50, 40)
        Me.blc6.TabIndex = 10021
        Me.blc6.UseVisualStyleBackColor = True
        '
        'lblC6
        '
        Me.lblC6.BackColor = System.Drawing.Color.Transparent
        Me.lblC6.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC6.ForeColor = System.Drawing.Color.White
        Me.lblC6.Location = New System.Drawing.Point(0, 0)
        Me.lblC6.Name = "lblC6"
        Me.lblC6.Size = New System.Drawing.Size(50, 40)
        Me.lblC6.TabIndex = 10020
        Me.lblC6.Text = "6"
        Me.lblC6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblC6.UseCompatibleTextRendering = True
        Me.lblC6.UseMnemonic = False
        '
        'p2
        '
        Me.p2.Controls.Add(Me.lblchkc2)
        Me.p2.Controls.Add(Me.blcn2)
        Me.p2.Controls.Add(Me.blc2)
        Me.p2.Controls.Add(Me.lblC2)
        Me.p2.Location = New System.Drawing.Point(2, 104)
        Me.p2.Name = "p2"
        Me.p2.Size = New System.Drawing.Size(255, 50)
        Me.p2.TabIndex = 10032
        '
        'lblchkc2
        '
        Me.lblchkc2.BackColor = System.Drawing.Color.Transparent
        Me.lblchkc2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblchkc2.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchkc2.ForeColor = System.Drawing.Color.White
        Me.lblchkc2.Location = New System.Drawing.Point(205, 0)
        Me.lblchkc2.Name = "lblchkc2"
        Me.lblchkc2.Size = New System.Drawing.Size(40, 40)
        Me.lblchkc2.TabIndex = 10023
        Me.lblchkc2.Text = "✔"
        Me.lblchkc2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblchkc2.UseCompatibleTextRendering = True
        Me.lblchkc2.UseMnemonic = False
        '
        'blcn2
        '
        Me.blcn2.BackColor = System.Drawing.Color.Transparent
        Me.blcn2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blcn2.ForeColor = System.Drawing.Color.Silver
        Me.blcn2.Location = New System.Drawing.Point(110, 0)
        Me.blcn2.Name = "blcn2"
        Me.blcn2.Size = New System.Drawing.Size(90, 40)
        Me.blcn2.TabIndex = 10022
        Me.blcn2.Text = "Dark Green"
        Me.blcn2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.blcn2.UseCompatibleTextRendering = True
        '
        'blc2
        '
        Me.blc2.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.blc2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.blc2.Location = New System.Drawing.Point(55, 0)
        Me.blc2.Name = "blc2"
        Me.blc2.Size = New System.Drawing.Size(50, 40)
        Me.blc2.TabIndex = 10021
        Me.blc2.UseVisualStyleBackColor = True
        '
        'lblC2
        '
        Me.lblC2.BackColor = System.Drawing.Color.Transparent
        Me.lblC2.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC2.ForeColor = System.Drawing.Color.White
        Me.lblC2.Location = New System.Drawing.Point(0, 0)
        Me.lblC2.Name = "lblC2"
        Me.lblC2.Size = New System.Drawing.Size(50, 40)
        Me.lblC2.TabIndex = 10020
        Me.lblC2.Text = "2"
        Me.lblC2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblC2.UseCompatibleTextRendering = True
        Me.lblC2.UseMnemonic = False
        '
        'p1
        '
        Me.p1.Controls.Add(Me.lblchkc1)
        Me.p1.Controls.Add(Me.blcn1)
        Me.p1.Controls.Add(Me.blc1)
        Me.p1.Controls.Add(Me.lblC1)
        Me.p1.Location = New System.Drawing.Point(2, 54)
        Me.p1.Name = "p1"
        Me.p1.Size = New System.Drawing.Size(255, 50)
        Me.p1.TabIndex = 10031
        '
        'lblchkc1
        '
        Me.lblchkc1.BackColor = System.Drawing.Color.Transparent
        Me.lblchkc1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblchkc1.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchkc1.ForeColor = System.Drawing.Color.White
        Me.lblchkc1.Location = New System.Drawing.Point(205, 0)
        Me.lblchkc1.Name = "lblchkc1"
        Me.lblchkc1.Size = New System.Drawing.Size(40, 40)
        Me.lblchkc1.TabIndex = 10023
        Me.lblchkc1.Text = "✔"
        Me.lblchkc1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblchkc1.UseCompatibleTextRendering = True
        Me.lblchkc1.UseMnemonic = False
        '
        'blcn1
        '
        Me.blcn1.BackColor = System.Drawing.Color.Transparent
        Me.blcn1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blcn1.ForeColor = System.Drawing.Color.Silver
        Me.blcn1.Location = New System.Drawing.Point(110, 0)
        Me.blcn1.Name = "blcn1"
        Me.blcn1.Size = New System.Drawing.Size(90, 40)
        Me.blcn1.TabIndex = 10022
        Me.blcn1.Text = "Dark Blue"
        Me.blcn1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.blcn1.UseCompatibleTextRendering = True
        '
        'blc1
        '
        Me.blc1.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.blc1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.blc1.Location = New System.Drawing.Point(55, 0)
        Me.blc1.Name = "blc1"
        Me.blc1.Size = New System.Drawing.Size(50, 40)
        Me.blc1.TabIndex = 10021
        Me.blc1.UseVisualStyleBackColor = True
        '
        'lblC1
        '
        Me.lblC1.BackColor = System.Drawing.Color.Transparent
        Me.lblC1.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC1.ForeColor = System.Drawing.Color.White
        Me.lblC1.Location = New System.Drawing.Point(0, 0)
        Me.lblC1.Name = "lblC1"
        Me.lblC1.Size = New System.Drawing.Size(50, 40)
        Me.lblC1.TabIndex = 10020
        Me.lblC1.Text = "1"
        Me.lblC1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblC1.UseCompatibleTextRendering = True
        Me.lblC1.UseMnemonic = False
        '
        'p0
        '
        Me.p0.Controls.Add(Me.lblchkc0)
        Me.p0.Controls.Add(Me.blcn0)
        Me.p0.Controls.Add(Me.blc0)
        Me.p0.Controls.Add(Me.lblC0)
        Me.p0.Location = New System.Drawing.Point(2, 4)
        Me.p0.Name = "p0"
        Me.p0.Size = New System.Drawing.Size(255, 50)
        Me.p0.TabIndex = 10030
        '
        'lblchkc0
        '
        Me.lblchkc0.BackColor = System.Drawing.Color.Transparent
        Me.lblchkc0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblchkc0.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchkc0.ForeColor = System.Drawing.Color.White
        Me.lblchkc0.Location = New System.Drawing.Point(205, 0)
        Me.lblchkc0.Name = "lblchkc0"
        Me.lblchkc0.Size = New System.Drawing.Size(40, 40)
        Me.lblchkc0.TabIndex = 10023
        Me.lblchkc0.Text = "✔"
        Me.lblchkc0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblchkc0.UseCompatibleTextRendering = True
        Me.lblchkc0.UseMnemonic = False
        '
        'blcn0
        '
        Me.blcn0.BackColor = System.Drawing.Color.Transparent
        Me.blcn0.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blcn0.ForeColor = System.Drawing.Color.Silver
        Me.blcn0.Location = New System.Drawing.Point(110, 0)
        Me.blcn0.Name = "blcn0"
        Me.blcn0.Size = New System.Drawing.Size(90, 40)
        Me.blcn0.TabIndex = 10022
        Me.blcn0.Text = "Black"
        Me.blcn0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.blcn0.UseCompatibleTextRendering = True
        '
        'blc0
        '
        Me.blc0.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.blc0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.blc0.Location = New System.Drawing.Point(55, 0)
        Me.blc0.Name = "blc0"
        Me.blc0.Size = New System.Drawing.Size(50, 40)
        Me.blc0.TabIndex = 10021
        Me.blc0.UseVisualStyleBackColor = True
        '
        'lblC0
        '
        Me.lblC0.BackColor = System.Drawing.Color.Transparent
        Me.lblC0.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC0.ForeColor = System.Drawing.Color.White
        Me.lblC0.Location = New System.Drawing.Point(0, 0)
        Me.lblC0.Name = "lblC0"
        Me.lblC0.Size = New System.Drawing.Size(50, 40)
        Me.lblC0.TabIndex = 10020
        Me.lblC0.Text = "0"
        Me.lblC0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblC0.UseCompatibleTextRendering = True
        Me.lblC0.UseMnemonic = False
        '
        'pfc2
        '
        Me.pfc2.Controls.Add(Me.p15)
        Me.pfc2.Controls.Add(Me.p11)
        Me.pfc2.Controls.Add(Me.p12)
        Me.pfc2.Controls.Add(Me.p13)
        Me.pfc2.Controls.Add(Me.p14)
        Me.pfc2.Controls.Add(Me.p10)
        Me.pfc2.Controls.Add(Me.p9)
        Me.pfc2.Controls.Add(Me.p8)
        Me.pfc2.Location = New System.Drawing.Point(290, 120)
        Me.pfc2.Name = "pfc2"
        Me.pfc2.Size = New System.Drawing.Size(260, 410)
        Me.pfc2.TabIndex = 10038
        '
        'p15
        '
        Me.p15.Controls.Add(Me.lblchkc15)
        Me.p15.Controls.Add(Me.blcn15)
        Me.p15.Controls.Add(Me.blc15)
        Me.p15.Controls.Add(Me.lblC15)
        Me.p15.Location = New System.Drawing.Point(2, 354)
        Me.p15.Name = "p15"
        Me.p15.Size = New System.Drawing.Size(255, 50)
        Me.p15.TabIndex = 10037
        '
        'lblchkc15
        '
        Me.lblchkc15.BackColor = System.Drawing.Color.Transparent
        Me.lblchkc15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblchkc15.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchkc15.ForeColor = System.Drawing.Color.White
        Me.lblchkc15.Location = New System.Drawing.Point(205, 0)
        Me.lblchkc15.Name = "lblchkc15"
        Me.lblchkc15.Size = New System.Drawing.Size(40, 40)
        Me.lblchkc15.TabIndex = 10023
        Me.lblchkc15.Text = "✔"
        Me.lblchkc15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblchkc15.UseCompatibleTextRendering = True
        Me.lblchkc15.UseMnemonic = False
        '
        'blcn15
        '
        Me.blcn15.BackColor = System.Drawing.Color.Transparent
        Me.blcn15.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blcn15.ForeColor = System.Drawing.Color.Silver
        Me.blcn15.Location = New System.Drawing.Point(110, 0)
        Me.blcn15.Name = "blcn15"
        Me.blcn15.Size = New System.Drawing.Size(90, 40)
        Me.blcn15.TabIndex = 10022
        Me.blcn15.Text = "White"
        Me.blcn15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.blcn15.UseCompatibleTextRendering = True
        '
        'blc15
        '
        Me.blc15.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.blc15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.blc15.Location = New System.Drawing.Point(55, 0)
        Me.blc15.Name = "blc15"
        Me.blc15.Size = New System.Drawing.Size(50, 40)
        Me.blc15.TabIndex = 10021
        Me.blc15.UseVisualStyleBackColor = True
        '
        'lblC15
        '
        Me.lblC15.BackColor = System.Drawing.Color.Transparent
        Me.lblC15.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC15.ForeColor = System.Drawing.Color.White
        Me.lblC15.Location = New System.Drawing.Point(0, 0)
        Me.lblC15.Name = "lblC15"
        Me.lblC15.Size = New System.Drawing.Size(50, 40)
        Me.lblC15.TabIndex = 10020
        Me.lblC15.Text = "F"
        Me.lblC15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblC15.UseCompatibleTextRendering = True
        Me.lblC15.UseMnemonic = False
        '
        'p11
        '
        Me.p11.Controls.Add(Me.lblchkc11)
        Me.p11.Controls.Add(Me.blcn11)
        Me.p11.Controls.Add(Me.blc11)
        Me.p11.Controls.Add(Me.lblC11)
        Me.p11.Location = New System.Drawing.Point(2, 154)
        Me.p11.Name = "p11"
        Me.p11.Size = New System.Drawing.Size(255, 50)
        Me.p11.TabIndex = 10036
        '
        'lblchkc11
        '
        Me.lblchkc11.BackColor = System.Drawing.Color.Transparent
        Me.lblchkc11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblchkc11.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchkc11.ForeColor = System.Drawing.Color.White
        Me.lblchkc11.Location = New System.Drawing.Point(205, 0)
        Me.lblchkc11.Name = "lblchkc11"
        Me.lblchkc11.Size = New System.Drawing.Size(40, 40)
        Me.lblchkc11.TabIndex = 10023
        Me.lblchkc11.Text = "✔"
        Me.lblchkc11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblchkc11.UseCompatibleTextRendering = True
        Me.lblchkc11.UseMnemonic = False
        '
        'blcn11
        '
        Me.blcn11.BackColor = System.Drawing.Color.Transparent
        Me.blcn11.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blcn11.ForeColor = System.Drawing.Color.Silver
        Me.blcn11.Location = New System.Drawing.Point(110, 0)
        Me.blcn11.Name = "blcn11"
        Me.blcn11.Size = New System.Drawing.Size(90, 40)
        Me.blcn11.TabIndex = 10022
        Me.blcn11.Text = "Cyan"
        Me.blcn11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.blcn11.UseCompatibleTextRendering = True
        '
        'blc11
        '
        Me.blc11.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.blc11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.blc11.Location = New System.Drawing.Point(55, 0)
        Me.blc11.Name = "blc11"
        Me.blc11.Size = New System.Drawing.Size(50, 40)
        Me.blc11.TabIndex = 10021
        Me.blc11.UseVisualStyleBackColor = True
        '
        'lblC11
        '
        Me.lblC11.BackColor = System.Drawing.Color.Transparent
        Me.lblC11.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC11.ForeColor = System.Drawing.Color.White
        Me.lblC11.Location = New System.Drawing.Point(0, 0)
        Me.lblC11.Name = "lblC11"
        Me.lblC11.Size = New System.Drawing.Size(50, 40)
        Me.lblC11.TabIndex = 10020
        Me.lblC11.Text = "B"
        Me.lblC11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblC11.UseCompatibleTextRendering = True
        Me.lblC11.UseMnemonic = False
        '
        'p12
        '
        Me.p12.Controls.Add(Me.lblchkc12)
        Me.p12.Controls.Add(Me.blcn12)
        Me.p12.Controls.Add(Me.blc12)
        Me.p12.Controls.Add(Me.lblC12)
        Me.p12.Location = New System.Drawing.Point(2, 204)
        Me.p12.Name = "p12"
        Me.p12.Size = New System.Drawing.Size(255, 50)
        Me.p12.TabIndex = 10035
        '
        'lblchkc12
        '
        Me.lblchkc12.BackColor = System.Drawing.Color.Transparent
        Me.lblchkc12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblchkc12.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchkc12.ForeColor = System.Drawing.Color.White
        Me.lblchkc12.Location = New System.Drawing.Point(205, 0)
        Me.lblchkc12.Name = "lblchkc12"
        Me.lblchkc12.Size = New System.Drawing.Size(40, 40)
        Me.lblchkc12.TabIndex = 10023
        Me.lblchkc12.Text = "✔"
        Me.lblchkc12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblchkc12.UseCompatibleTextRendering = True
        Me.lblchkc12.UseMnemonic = False
        '
        'blcn12
        '
        Me.blcn12.BackColor = System.Drawing.Color.Transparent
        Me.blcn12.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blcn12.ForeColor = System.Drawing.Color.Silver
        Me.blcn12.Location = New System.Drawing.Point(110, 0)
        Me.blcn12.Name = "blcn12"
        Me.blcn12.Size = New System.Drawing.Size(90, 40)
        Me.blcn12.TabIndex = 10022
        Me.blcn12.Text = "Red"
        Me.blcn12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.blcn12.UseCompatibleTextRendering = True
        '
        'blc12
        '
        Me.blc12.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.blc12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.blc12.Location = New System.Drawing.Point(55, 0)
        Me.blc12.Name = "blc12"
        Me.blc12.Size = New System.Drawing.Size(50, 40)
        Me.blc12.TabIndex = 10021
        Me.blc12.UseVisualStyleBackColor = True
        '
        'lblC12
        '
        Me.lblC12.BackColor = System.Drawing.Color.Transparent
        Me.lblC12.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC12.ForeColor = System.Drawing.Color.White
        Me.lblC12.Location = New System.Drawing.Point(0, 0)
        Me.lblC12.Name = "lblC12"
        Me.lblC12.Size = New System.Drawing.Size(50, 40)
        Me.lblC12.TabIndex = 10020
        Me.lblC12.Text = "C"
        Me.lblC12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblC12.UseCompatibleTextRendering = True
        Me.lblC12.UseMnemonic = False
        '
        'p13
        '
        Me.p13.Controls.Add(Me.lblchkc13)
        Me.p13.Controls.Add(Me.blcn13)
        Me.p13.Controls.Add(Me.blc13)
        Me.p13.Controls.Add(Me.lblC13)
        Me.p13.Location = New System.Drawing.Point(2, 254)
        Me.p13.Name = "p13"
        Me.p13.Size = New System.Drawing.Size(255, 50)
        Me.p13.TabIndex = 10034
        '
        'lblchkc13
        '
        Me.lblchkc13.BackColor = System.Drawing.Color.Transparent
        Me.lblchkc13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblchkc13.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchkc13.ForeColor = System.Drawing.Color.White
        Me.lblchkc13.Location = New System.Drawing.Point(205, 0)
        Me.lblchkc13.Name = "lblchkc13"
        Me.lblchkc13.Size = New System.Drawing.Size(40, 40)
        Me.lblchkc13.TabIndex = 10023
        Me.lblchkc13.Text = "✔"
        Me.lblchkc13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblchkc13.UseCompatibleTextRendering = True
        Me.lblchkc13.UseMnemonic = False
        '
        'blcn13
        '
        Me.blcn13.BackColor = System.Drawing.Color.Transparent
        Me.blcn13.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blcn13.ForeColor = System.Drawing.Color.Silver
        Me.blcn13.Location = New System.Drawing.Point(110, 0)
        Me.blcn13.Name = "blcn13"
        Me.blcn13.Size = New System.Drawing.Size(90, 40)
        Me.blcn13.TabIndex = 10022
        Me.blcn13.Text = "Magenta"
        Me.blcn13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.blcn13.UseCompatibleTextRendering = True
        '
        'blc13
        '
        Me.blc13.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.blc13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.blc13.Location = New System.Drawing.Point(55, 0)
        Me.blc13.Name = "blc13"
        Me.blc13.Size = New System.Drawing.Size(50, 40)
        Me.blc13.TabIndex = 10021
        Me.blc13.UseVisualStyleBackColor = True
        '
        'lblC13
        '
        Me.lblC13.BackColor = System.Drawing.Color.Transparent
        Me.lblC13.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC13.ForeColor = System.Drawing.Color.White
        Me.lblC13.Location = New System.Drawing.Point(0, 0)
        Me.lblC13.Name = "lblC13"
        Me.lblC13.Size = New System.Drawing.Size(50, 40)
        Me.lblC13.TabIndex = 10020
        Me.lblC13.Text = "D"
        Me.lblC13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblC13.UseCompatibleTextRendering = True
        Me.lblC13.UseMnemonic = False
        '
        'p14
        '
        Me.p14.Controls.Add(Me.lblchkc14)
        Me.p14.Controls.Add(Me.blcn14)
        Me.p14.Controls.Add(Me.blc14)
        Me.p14.Controls.Add(Me.lblC14)
        Me.p14.Location = New System.Drawing.Point(2, 304)
        Me.p14.Name = "p14"
        Me.p14.Size = New System.Drawing.Size(255, 50)
        Me.p14.TabIndex = 10033
        '
        'lblchkc14
        '
        Me.lblchkc14.BackColor = System.Drawing.Color.Transparent
        Me.lblchkc14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblchkc14.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchkc14.ForeColor = System.Drawing.Color.White
        Me.lblchkc14.Location = New System.Drawing.Point(205, 0)
        Me.lblchkc14.Name = "lblchkc14"
        Me.lblchkc14.Size = New System.Drawing.Size(40, 40)
        Me.lblchkc14.TabIndex = 10023
        Me.lblchkc14.Text = "✔"
        Me.lblchkc14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblchkc14.UseCompatibleTextRendering = True
        Me.lblchkc14.UseMnemonic = False
        '
        'blcn14
        '
        Me.blcn14.BackColor = System.Drawing.Color.Transparent
        Me.blcn14.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blcn14.ForeColor = System.Drawing.Color.Silver
        Me.blcn14.Location = New System.Drawing.Point(110, 0)
        Me.blcn14.Name = "blcn14"
        Me.blcn14.Size = New System.Drawing.Size(90, 40)
        Me.blcn14.TabIndex = 10022
        Me.blcn14.Text = "Yellow"
        Me.blcn14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.blcn14.UseCompatibleTextRendering = True
        '
        'blc14
        '
        Me.blc14.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.blc14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.blc14.Location = New System.Drawing.Point(55, 0)
        Me.blc14.Name = "blc14"
        Me.blc14.Size = New System.Drawing.Size(50, 40)
        Me.blc14.TabIndex = 10021
        Me.blc14.UseVisualStyleBackColor = True
        '
        'lblC14
        '
        Me.lblC14.BackColor = System.Drawing.Color.Transparent
        Me.lblC14.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC14.ForeColor = System.Drawing.Color.White
        Me.lblC14.Location = New System.Drawing.Point(0, 0)
        Me.lblC14.Name = "lblC14"
        Me.lblC14.Size = New System.Drawing.Size(50, 40)
        Me.lblC14.TabIndex = 10020
        Me.lblC14.Text = "E"
        Me.lblC14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblC14.UseCompatibleTextRendering = True
        Me.lblC14.UseMnemonic = False
        '
        'p10
        '
        Me.p10.Controls.Add(Me.lblchkc10)
        Me.p10.Controls.Add(Me.blcn10)
        Me.p10.Controls.Add(Me.blc10)
        Me.p10.Controls.Add(Me.lblC10)
        Me.p10.Location = New System.Drawing.Point(2, 104)
        Me.p10.Name = "p10"
        Me.p10.Size = New System.Drawing.Size(255, 50)
        Me.p10.TabIndex = 10032
        '
        'lblchkc10
        '
        Me.lblchkc10.BackColor = System.Drawing.Color.Transparent
        Me.lblchkc10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblchkc10.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchkc10.ForeColor = System.Drawing.Color.White
        Me.lblchkc10.Location = New System.Drawing.Point(205, 0)
        Me.lblchkc10.Name = "lblchkc10"
        Me.lblchkc10.Size = New System.Drawing.Size(40, 40)
        Me.lblchkc10.TabIndex = 10023
        Me.lblchkc10.Text = "✔"
        Me.lblchkc10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblchkc10.UseCompatibleTextRendering = True
        Me.lblchkc10.UseMnemonic = False
        '
        'blcn10
        '
        Me.blcn10.BackColor = System.Drawing.Color.Transparent
        Me.blcn10.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blcn10.ForeColor = System.Drawing.Color.Silver
        Me.blcn10.Location = New System.Drawing.Point(110, 0)
        Me.blcn10.Name = "blcn10"
        Me.blcn10.Size = New System.Drawing.Size(90, 40)
        Me.blcn10.TabIndex = 10022
        Me.blcn10.Text = "Green"
        Me.blcn10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.blcn10.UseCompatibleTextRendering = True
        '
        'blc10
        '
        Me.blc10.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.blc10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.blc10.Location = New System.Drawing.Point(55, 0)
        Me.blc10.Name = "blc10"
        Me.blc10.Size = New System.Drawing.Size(50, 40)
        Me.blc10.TabIndex = 10021
        Me.blc10.UseVisualStyleBackColor = True
        '
        'lblC10
        '
        Me.lblC10.BackColor = System.Drawing.Color.Transparent
        Me.lblC10.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC10.ForeColor = System.Drawing.Color.White
        Me.lblC10.Location = New System.Drawing.Point(0, 0)
        Me.lblC10.Name = "lblC10"
        Me.lblC10.Size = New System.Drawing.Size(50, 40)
        Me.lblC10.TabIndex = 10020
        Me.lblC10.Text = "A"
        Me.lblC10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblC10.UseCompatibleTextRendering = True
        Me.lblC10.UseMnemonic = False
        '
        'p9
        '
        Me.p9.Controls.Add(Me.lblchkc9)
        Me.p9.Controls.Add(Me.blcn9)
        Me.p9.Controls.Add(Me.blc9)
        Me.p9.Controls.Add(Me.lblC9)
        Me.p9.Location = New System.Drawing.Point(2, 54)
        Me.p9.Name = "p9"
        Me.p9.Size = New System.Drawing.Size(255, 50)
        Me.p9.TabIndex = 10031
        '
        'lblchkc9
        '
        Me.lblchkc9.BackColor = System.Drawing.Color.Transparent
        Me.lblchkc9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblchkc9.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchkc9.ForeColor = System.Drawing.Color.White
        Me.lblchkc9.Location = New System.Drawing.Point(205, 0)
        Me.lblchkc9.Name = "lblchkc9"
        Me.lblchkc9.Size = New System.Drawing.Size(40, 40)
        Me.lblchkc9.TabIndex = 10023
        Me.lblchkc9.Text = "✔"
        Me.lblchkc9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblchkc9.UseCompatibleTextRendering = True
        Me.lblchkc9.UseMnemonic = False
        '
        'blcn9
        '
        Me.blcn9.BackColor = System.Drawing.Color.Transparent
        Me.blcn9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blcn9.ForeColor = System.Drawing.Color.Silver
        Me.blcn9.Location = New System.Drawing.Point(110, 0)
        Me.blcn9.Name = "blcn9"
        Me.blcn9.Size = New System.Drawing.Size(90, 40)
        Me.blcn9.TabIndex = 10022
        Me.blcn9.Text = "Blue"
        Me.blcn9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.blcn9.UseCompatibleTextRendering = True
        '
        'blc9
        '
        Me.blc9.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.blc9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.blc9.Location = New System.Drawing.Point(55, 0)
        Me.blc9.Name = "blc9"
        Me.blc9.Size = New System.Drawing.Size(50, 40)
        Me.blc9.TabIndex = 10021
        Me.blc9.UseVisualStyleBackColor = True
        '
        'lblC9
        '
        Me.lblC9.BackColor = System.Drawing.Color.Transparent
        Me.lblC9.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC9.ForeColor = System.Drawing.Color.White
        Me.lblC9.Location = New System.Drawing.Point(0, 0)
        Me.lblC9.Name = "lblC9"
        Me.lblC9.Size = New System.Drawing.Size(50, 40)
        Me.lblC9.TabIndex = 10020
        Me.lblC9.Text = "9"
        Me.lblC9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblC9.UseCompatibleTextRendering = True
        Me.lblC9.UseMnemonic = False
        '
        'p8
        '
        Me.p8.Controls.Add(Me.lblchkc8)
        Me.p8.Controls.Add(Me.blcn8)
        Me.p8.Controls.Add(Me.blc8)
        Me.p8.Controls.Add(Me.lblC8)
        Me.p8.Location = New System.Drawing.Point(2, 4)
        Me.p8.Name = "p8"
        Me.p8.Size = New System.Drawing.Size(255, 50)
        Me.p8.TabIndex = 10030
        '
        'lblchkc8
        '
        Me.lblchkc8.BackColor = System.Drawing.Color.Transparent
        Me.lblchkc8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblchkc8.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblchkc8.ForeColor = System.Drawing.Color.White
        Me.lblchkc8.Location = New System.Drawing.Point(205, 0)
        Me.lblchkc8.Name = "lblchkc8"
        Me.lblchkc8.Size = New System.Drawing.Size(40, 40)
        Me.lblchkc8.TabIndex = 10023
        Me.lblchkc8.Text = "✔"
        Me.lblchkc8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblchkc8.UseCompatibleTextRendering = True
        Me.lblchkc8.UseMnemonic = False
        '
        'blcn8
        '
        Me.blcn8.BackColor = System.Drawing.Color.Transparent
        Me.blcn8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blcn8.ForeColor = System.Drawing.Color.Silver
        Me.blcn8.Location = New System.Drawing.Point(110, 0)
        Me.blcn8.Name = "blcn8"
        Me.blcn8.Size = New System.Drawing.Size(90, 40)
        Me.blcn8.TabIndex = 10022
        Me.blcn8.Text = "Dark Gray"
        Me.blcn8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.blcn8.UseCompatibleTextRendering = True
        '
        'blc8
        '
        Me.blc8.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.blc8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.blc8.Location = New System.Drawing.Point(55, 0)
        Me.blc8.Name = "blc8"
        Me.blc8.Size = New System.Drawing.Size(50, 40)
        Me.blc8.TabIndex = 10021
        Me.blc8.UseVisualStyleBackColor = True
        '
        'lblC8
        '
        Me.lblC8.BackColor = System.Drawing.Color.Transparent
        Me.lblC8.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC8.ForeColor = System.Drawing.Color.White
        Me.lblC8.Location = New System.Drawing.Point(0, 0)
        Me.lblC8.Name = "lblC8"
        Me.lblC8.Size = New System.Drawing.Size(50, 40)
        Me.lblC8.TabIndex = 10020
        Me.lblC8.Text = "8"
        Me.lblC8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblC8.UseCompatibleTextRendering = True
        Me.lblC8.UseMnemonic = False
        '
        'lblForeColors
        '
        Me.lblForeColors.BackColor = System.Drawing.Color.Transparent
        Me.lblForeColors.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblForeColors.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblForeColors.ForeColor = System.Drawing.Color.Yellow
        Me.lblForeColors.Location = New System.Drawing.Point(20, 90)
        Me.lblForeColors.Name = "lblForeColors"
        Me.lblForeColors.Size = New System.Drawing.Size(530, 30)
        Me.lblForeColors.TabIndex = 10039
        Me.lblForeColors.Text = "Foreground Colors"
        Me.lblForeColors.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBackcolors
        '
        Me.lblBackcolors.BackColor = System.Drawing.Color.Transparent
        Me.lblBackcolors.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBackcolors.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBackcolors.ForeColor = System.Drawing.Color.Yellow
        Me.lblBackcolors.Location = New System.Drawing.Point(570, 90)
        Me.lblBackcolors.Name = "lblBackcolors"
        Me.lblBackcolors.Size = New System.Drawing.Size(530, 30)
        Me.lblBackcolors.TabIndex = 10040
        Me.lblBackcolors.Text = "Background Colors"
        Me.lblBackcolors.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbc1
        '
        Me.pbc1.Controls.Add(Me.bp7)
        Me.pbc1.Controls.Add(Me.bp3)
        Me.pbc1.Controls.Add(Me.bp4)
        Me.pbc1.Controls.Add(Me.bp5)
        Me.pbc1.Controls.Add(Me.bp6)
        Me.pbc1.Controls.Add(Me.bp2)
        Me.pbc1.Controls.Add(Me.bp1)
        Me.pbc1.Controls.Add(Me.bp0)
        Me.pbc1.Location = New System.Drawing.Point(570, 120)
        Me.pbc1.Name = "pbc1"
        Me.pbc1.Size = New System.Drawing.Size(260, 410)
        Me.pbc1.TabIndex = 10041
        '
        'bp7
        '
        Me.bp7.Controls.Add(Me.blblchkc7)
        Me.bp7.Controls.Add(Me.Label28)
        Me.bp7.Controls.Add(Me.bblc7)
        Me.bp7.Controls.Add(Me.Label29)
        Me.bp7.Location = New System.Drawing.Point(2, 354)
        Me.bp7.Name = "bp7"
        Me.bp7.Size = New System.Drawing.Size(255, 50)
        Me.bp7.TabIndex = 10037
        '
        'blblchkc7
        '
        Me.blblchkc7.BackColor = System.Drawing.Color.Transparent
        Me.blblchkc7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.blblchkc7.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blblchkc7.ForeColor = System.Drawing.Color.White
        Me.blblchkc7.Location = New System.Drawing.Point(205, 0)
        Me.blblchkc7.Name = "blblchkc7"
        Me.blblchkc7.Size = New System.Drawing.Size(40, 40)
        Me.blblchkc7.TabIndex = 10023
        Me.blblchkc7.Text = "✔"
        Me.blblchkc7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.blblchkc7.UseCompatibleTextRendering = True
        Me.blblchkc7.UseMnemonic = False
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Silver
        Me.Label28.Location = New System.Drawing.Point(110, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(90, 40)
        Me.Label28.TabIndex = 10022
        Me.Label28.Text = "Gray"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label28.UseCompatibleTextRendering = True
        '
        'bblc7
        '
        Me.bblc7.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.bblc7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bblc7.Location = New System.Drawing.Point(55, 0)
        Me.bblc7.Name = "bblc7"
        Me.bblc7.Size = New System.Drawing.Size(50, 40)
        Me.bblc7.TabIndex = 10021
        Me.bblc7.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.White
        Me.Label29.Location = New System.Drawing.Point(0, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(50, 40)
        Me.Label29.TabIndex = 10020
        Me.Label29.Text = "7"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label29.UseCompatibleTextRendering = True
        Me.Label29.UseMnemonic = False
        '
        'bp3
        '
        Me.bp3.Controls.Add(Me.blblchkc3)
        Me.bp3.Controls.Add(Me.Label31)
        Me.bp3.Controls.Add(Me.bblc3)
        Me.bp3.Controls.Add(Me.Label32)
        Me.bp3.Location = New System.Drawing.Point(2, 154)
        Me.bp3.Name = "bp3"
        Me.bp3.Size = New System.Drawing.Size(255, 50)
        Me.bp3.TabIndex = 10036
        '
        'blblchkc3
        '
        Me.blblchkc3.BackColor = System.Drawing.Color.Transparent
        Me.blblchkc3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.blblchkc3.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blblchkc3.ForeColor = System.Drawing.Color.White
        Me.blblchkc3.Location = New System.Drawing.Point(205, 0)
        Me.blblchkc3.Name = "blblchkc3"
        Me.blblchkc3.Size = New System.Drawing.Size(40, 40)
        Me.blblchkc3.TabIndex = 10023
        Me.blblchkc3.Text = "✔"
        Me.blblchkc3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.blblchkc3.UseCompatibleTextRendering = True
        Me.blblchkc3.UseMnemonic = False
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Silver
        Me.Label31.Location = New System.Drawing.Point(110, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(90, 40)
        Me.Label31.TabIndex = 10022
        Me.Label31.Text = "Dark Cyan"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label31.UseCompatibleTextRendering = True
        '
        'bblc3
        '
        Me.bblc3.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.bblc3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bblc3.Location = New System.Drawing.Point(55, 0)
        Me.bblc3.Name = "bblc3"
        Me.bblc3.Size = New System.Drawing.Size(50, 40)
        Me.bblc3.TabIndex = 10021
        Me.bblc3.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.White
        Me.Label32.Location = New System.Drawing.Point(0, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(50, 40)
        Me.Label32.TabIndex = 10020
        Me.Label32.Text = "3"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label32.UseCompatibleTextRendering = True
        Me.Label32.UseMnemonic = False
        '
        'bp4
        '
        Me.bp4.Controls.Add(Me.blblchkc4)
        Me.bp4.Controls.Add(Me.Label34)
        Me.bp4.Controls.Add(Me.bblc4)
        Me.bp4.Controls.Add(Me.Label35)
        Me.bp4.Location = New System.Drawing.Point(2, 204)
        Me.bp4.Name = "bp4"
        Me.bp4.Size = New System.Drawing.Size(255, 50)
        Me.bp4.TabIndex = 10035
        '
        'blblchkc4
        '
        Me.blblchkc4.BackColor = System.Drawing.Color.Transparent
        Me.blblchkc4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.blblchkc4.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blblchkc4.ForeColor = System.Drawing.Color.White
        Me.blblchkc4.Location = New System.Drawing.Point(205, 0)
        Me.blblchkc4.Name = "blblchkc4"
        Me.blblchkc4.Size = New System.Drawing.Size(40, 40)
        Me.blblchkc4.TabIndex = 10023
        Me.blblchkc4.Text = "✔"
        Me.blblchkc4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.blblchkc4.UseCompatibleTextRendering = True
        Me.blblchkc4.UseMnemonic = False
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Silver
        Me.Label34.Location = New System.Drawing.Point(110, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(90, 40)
        Me.Label34.TabIndex = 10022
        Me.Label34.Text = "Dark Red"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label34.UseCompatibleTextRendering = True
        '
        'bblc4
        '
        Me.bblc4.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.bblc4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bblc4.Location = New System.Drawing.Point(55, 0)
        Me.bblc4.Name = "bblc4"
        Me.bblc4.Size = New System.Drawing.Size(50, 40)
        Me.bblc4.TabIndex = 10021
        Me.bblc4.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.White
        Me.Label35.Location = New System.Drawing.Point(0, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(50, 40)
        Me.Label35.TabIndex = 10020
        Me.Label35.Text = "4"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label35.UseCompatibleTextRendering = True
        Me.Label35.UseMnemonic = False
        '
        'bp5
        '
        Me.bp5.Controls.Add(Me.blblchkc5)
        Me.bp5.Controls.Add(Me.Label37)
        Me.bp5.Controls.Add(Me.bblc5)
        Me.bp5.Controls.Add(Me.Label38)
        Me.bp5.Location = New System.Drawing.Point(2, 254)
        Me.bp5.Name = "bp5"
        Me.bp5.Size = New System.Drawing.Size(255, 50)
        Me.bp5.TabIndex = 10034
        '
        'blblchkc5
        '
        Me.blblchkc5.BackColor = System.Drawing.Color.Transparent
        Me.blblchkc5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.blblchkc5.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blblchkc5.ForeColor = System.Drawing.Color.White
        Me.blblchkc5.Location = New System.Drawing.Point(205, 0)
        Me.blblchkc5.Name = "blblchkc5"
        Me.blblchkc5.Size = New System.Drawing.Size(40, 40)
        Me.blblchkc5.TabIndex = 10023
        Me.blblchkc5.Text = "✔"
        Me.blblchkc5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.blblchkc5.UseCompatibleTextRendering = True
        Me.blblchkc5.UseMnemonic = False
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Silver
        Me.Label37.Location = New System.Drawing.Point(110, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(90, 40)
        Me.Label37.TabIndex = 10022
        Me.Label37.Text = "Dark Magenta"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label37.UseCompatibleTextRendering = True
        '
        'bblc5
        '
        Me.bblc5.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.bblc5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bblc5.Location = New System.Drawing.Point(55, 0)
        Me.bblc5.Name = "bblc5"
        Me.bblc5.Size = New System.Drawing.Size(50, 40)
        Me.bblc5.TabIndex = 10021
        Me.bblc5.UseVisualStyleBackColor = True
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.White
        Me.Label38.Location = New System.Drawing.Point(0, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(50, 40)
        Me.Label38.TabIndex = 10020
        Me.Label38.Text = "5"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label38.UseCompatibleTextRendering = True
        Me.Label38.UseMnemonic = False
        '
        'bp6
        '
        Me.bp6.Controls.Add(Me.blblchkc6)
        Me.bp6.Controls.Add(Me.Label40)
        Me.bp6.Controls.Add(Me.bblc6)
        Me.bp6.Controls.Add(Me.Label41)
        Me.bp6.Location = New System.Drawing.Point(2, 304)
        Me.bp6.Name = "bp6"
        Me.bp6.Size = New System.Drawing.Size(255, 50)
        Me.bp6.TabIndex = 10033
        '
        'blblchkc6
        '
        Me.blblchkc6.BackColor = System.Drawing.Color.Transparent
        Me.blblchkc6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.blblchkc6.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blblchkc6.ForeColor = System.Drawing.Color.White
        Me.blblchkc6.Location = New System.Drawing.Point(205, 0)
        Me.blblchkc6.Name = "blblchkc6"
        Me.blblchkc6.Size = New System.Drawing.Size(40, 40)
        Me.blblchkc6.TabIndex = 10023
        Me.blblchkc6.Text = "✔"
        Me.blblchkc6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.blblchkc6.UseCompatibleTextRendering = True
        Me.blblchkc6.UseMnemonic = False
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Silver
        Me.Label40.Location = New System.Drawing.Point(110, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(90, 40)
        Me.Label40.TabIndex = 10022
        Me.Label40.Text = "Brown"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label40.UseCompatibleTextRendering = True
        '
        'bblc6
        '
        Me.bblc6.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.bblc6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bblc6.Location = New System.Drawing.Point(55, 0)
        Me.bblc6.Name = "bblc6"
        Me.bblc6.Size = New System.Drawing.Size(50, 40)
        Me.bblc6.TabIndex = 10021
        Me.bblc6.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.White
        Me.Label41.Location = New System.Drawing.Point(0, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(50, 40)
        Me.Label41.TabIndex = 10020
        Me.Label41.Text = "6"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label41.UseCompatibleTextRendering = True
        Me.Label41.UseMnemonic = False
        '
        'bp2
        '
        Me.bp2.Controls.Add(Me.blblchkc2)
        Me.bp2.Controls.Add(Me.Label43)
        Me.bp2.Controls.Add(Me.bblc2)
        Me.bp2.Controls.Add(Me.Label44)
        Me.bp2.Location = New System.Drawing.Point(2, 104)
        Me.bp2.Name = "bp2"
        Me.bp2.Size = New System.Drawing.Size(255, 50)
        Me.bp2.TabIndex = 10032
        '
        'blblchkc2
        '
        Me.blblchkc2.BackColor = System.Drawing.Color.Transparent
        Me.blblchkc2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.blblchkc2.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blblchkc2.ForeColor = System.Drawing.Color.White
        Me.blblchkc2.Location = New System.Drawing.Point(205, 0)
        Me.blblchkc2.Name = "blblchkc2"
        Me.blblchkc2.Size = New System.Drawing.Size(40, 40)
        Me.blblchkc2.TabIndex = 10023
        Me.blblchkc2.Text = "✔"
        Me.blblchkc2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.blblchkc2.UseCompatibleTextRendering = True
        Me.blblchkc2.UseMnemonic = False
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Silver
        Me.Label43.Location = New System.Drawing.Point(110, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(90, 40)
        Me.Label43.TabIndex = 10022
        Me.Label43.Text = "Dark Green"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label43.UseCompatibleTextRendering = True
        '
        'bblc2
        '
        Me.bblc2.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.bblc2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bblc2.Location = New System.Drawing.Point(55, 0)
        Me.bblc2.Name = "bblc2"
        Me.bblc2.Size = New System.Drawing.Size(50, 40)
        Me.bblc2.TabIndex = 10021
        Me.bblc2.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.White
        Me.Label44.Location = New System.Drawing.Point(0, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(50, 40)
        Me.Label44.TabIndex = 10020
        Me.Label44.Text = "2"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label44.UseCompatibleTextRendering = True
        Me.Label44.UseMnemonic = False
        '
        'bp1
        '
        Me.bp1.Controls.Add(Me.blblchkc1)
        Me.bp1.Controls.Add(Me.Label46)
        Me.bp1.Controls.Add(Me.bblc1)
        Me.bp1.Controls.Add(Me.Label47)
        Me.bp1.Location = New System.Drawing.Point(2, 54)
        Me.bp1.Name = "bp1"
        Me.bp1.Size = New System.Drawing.Size(255, 50)
        Me.bp1.TabIndex = 10031
        '
        'blblchkc1
        '
        Me.blblchkc1.BackColor = System.Drawing.Color.Transparent
        Me.blblchkc1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.blblchkc1.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blblchkc1.ForeColor = System.Drawing.Color.White
        Me.blblchkc1.Location = New System.Drawing.Point(205, 0)
        Me.blblchkc1.Name = "blblchkc1"
        Me.blblchkc1.Size = New System.Drawing.Size(40, 40)
        Me.blblchkc1.TabIndex = 10023
        Me.blblchkc1.Text = "✔"
        Me.blblchkc1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.blblchkc1.UseCompatibleTextRendering = True
        Me.blblchkc1.UseMnemonic = False
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Silver
        Me.Label46.Location = New System.Drawing.Point(110, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(90, 40)
        Me.Label46.TabIndex = 10022
        Me.Label46.Text = "Dark Blue"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label46.UseCompatibleTextRendering = True
        '
        'bblc1
        '
        Me.bblc1.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.bblc1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bblc1.Location = New System.Drawing.Point(55, 0)
        Me.bblc1.Name = "bblc1"
        Me.bblc1.Size = New System.Drawing.Size(50, 40)
        Me.bblc1.TabIndex = 10021
        Me.bblc1.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.White
        Me.Label47.Location = New System.Drawing.Point(0, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(50, 40)
        Me.Label47.TabIndex = 10020
        Me.Label47.Text = "1"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label47.UseCompatibleTextRendering = True
        Me.Label47.UseMnemonic = False
        '
        'bp0
        '
        Me.bp0.Controls.Add(Me.blblchkc0)
        Me.bp0.Controls.Add(Me.Label49)
        Me.bp0.Controls.Add(Me.bblc0)
        Me.bp0.Controls.Add(Me.Label50)
        Me.bp0.Location = New System.Drawing.Point(2, 4)
        Me.bp0.Name = "bp0"
        Me.bp0.Size = New System.Drawing.Size(255, 50)
        Me.bp0.TabIndex = 10030
        '
        'blblchkc0
        '
        Me.blblchkc0.BackColor = System.Drawing.Color.Transparent
        Me.blblchkc0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.blblchkc0.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blblchkc0.ForeColor = System.Drawing.Color.White
        Me.blblchkc0.Location = New System.Drawing.Point(205, 0)
        Me.blblchkc0.Name = "blblchkc0"
        Me.blblchkc0.Size = New System.Drawing.Size(40, 40)
        Me.blblchkc0.TabIndex = 10023
        Me.blblchkc0.Text = "✔"
        Me.blblchkc0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.blblchkc0.UseCompatibleTextRendering = True
        Me.blblchkc0.UseMnemonic = False
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Silver
        Me.Label49.Location = New System.Drawing.Point(110, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(90, 40)
        Me.Label49.TabIndex = 10022
        Me.Label49.Text = "Black"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label49.UseCompatibleTextRendering = True
        '
        'bblc0
        '
        Me.bblc0.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.bblc0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bblc0.Location = New System.Drawing.Point(55, 0)
        Me.bblc0.Name = "bblc0"
        Me.bblc0.Size = New System.Drawing.Size(50, 40)
        Me.bblc0.TabIndex = 10021
        Me.bblc0.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.White
        Me.Label50.Location = New System.Drawing.Point(0, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(50, 40)
        Me.Label50.TabIndex = 10020
        Me.Label50.Text = "0"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label50.UseCompatibleTextRendering = True
        Me.Label50.UseMnemonic = False
        '
        'pbc2
        '
        Me.pbc2.Controls.Add(Me.bp15)
        Me.pbc2.Controls.Add(Me.bp11)
        Me.pbc2.Controls.Add(Me.bp12)
        Me.pbc2.Controls.Add(Me.bp13)
        Me.pbc2.Controls.Add(Me.bp14)
        Me.pbc2.Controls.Add(Me.bp10)
        Me.pbc2.Controls.Add(Me.bp9)
        Me.pbc2.Controls.Add(Me.bp8)
        Me.pbc2.Location = New System.Drawing.Point(840, 120)
        Me.pbc2.Name = "pbc2"
        Me.pbc2.Size = New System.Drawing.Size(260, 410)
        Me.pbc2.TabIndex = 10042
        '
        'bp15
        '
        Me.bp15.Controls.Add(Me.blblchkc15)
        Me.bp15.Controls.Add(Me.Label2)
        Me.bp15.Controls.Add(Me.bblc15)
        Me.bp15.Controls.Add(Me.Label3)
        Me.bp15.Location = New System.Drawing.Point(2, 354)
        Me.bp15.Name = "bp15"
        Me.bp15.Size = New System.Drawing.Size(255, 50)
        Me.bp15.TabIndex = 10037
        '
        'blblchkc15
        '
        Me.blblchkc15.BackColor = System.Drawing.Color.Transparent
        Me.blblchkc15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.blblchkc15.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blblchkc15.ForeColor = System.Drawing.Color.White
        Me.blblchkc15.Location = New System.Drawing.Point(205, 0)
        Me.blblchkc15.Name = "blblchkc15"
        Me.blblchkc15.Size = New System.Drawing.Size(40, 40)
        Me.blblchkc15.TabIndex = 10023
        Me.blblchkc15.Text = "✔"
        Me.blblchkc15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.blblchkc15.UseCompatibleTextRendering = True
        Me.blblchkc15.UseMnemonic = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Silver
        Me.Label2.Location = New System.Drawing.Point(110, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 40)
        Me.Label2.TabIndex = 10022
        Me.Label2.Text = "White"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.UseCompatibleTextRendering = True
        '
        'bblc15
        '
        Me.bblc15.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.bblc15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bblc15.Location = New System.Drawing.Point(55, 0)
        Me.bblc15.Name = "bblc15"
        Me.bblc15.Size = New System.Drawing.Size(50, 40)
        Me.bblc15.TabIndex = 10021
        Me.bblc15.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 40)
        Me.Label3.TabIndex = 10020
        Me.Label3.Text = "F"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.UseCompatibleTextRendering = True
        Me.Label3.UseMnemonic = False
        '
        'bp11
        '
        Me.bp11.Controls.Add(Me.blblchkc11)
        Me.bp11.Controls.Add(Me.Label5)
        Me.bp11.Controls.Add(Me.bblc11)
        Me.bp11.Controls.Add(Me.Label6)
        Me.bp11.Location = New System.Drawing.Point(2, 154)
        Me.bp11.Name = "bp11"
        Me.bp11.Size = New System.Drawing.Size(255, 50)
        Me.bp11.TabIndex = 10036
        '
        'blblchkc11
        '
        Me.blblchkc11.BackColor = System.Drawing.Color.Transparent
        Me.blblchkc11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.blblchkc11.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blblchkc11.ForeColor = System.Drawing.Color.White
        Me.blblchkc11.Location = New System.Drawing.Point(205, 0)
        Me.blblchkc11.Name = "blblchkc11"
        Me.blblchkc11.Size = New System.Drawing.Size(40, 40)
        Me.blblchkc11.TabIndex = 10023
        Me.blblchkc11.Text = "✔"
        Me.blblchkc11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.blblchkc11.UseCompatibleTextRendering = True
        Me.blblchkc11.UseMnemonic = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Silver
        Me.Label5.Location = New System.Drawing.Point(110, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 40)
        Me.Label5.TabIndex = 10022
        Me.Label5.Text = "Cyan"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label5.UseCompatibleTextRendering = True
        '
        'bblc11
        '
        Me.bblc11.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.bblc11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bblc11.Location = New System.Drawing.Point(55, 0)
        Me.bblc11.Name = "bblc11"
        Me.bblc11.Size = New System.Drawing.Size(50, 40)
        Me.bblc11.TabIndex = 10021
        Me.bblc11.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 40)
        Me.Label6.TabIndex = 10020
        Me.Label6.Text = "B"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label6.UseCompatibleTextRendering = True
        Me.Label6.UseMnemonic = False
        '
        'bp12
        '
        Me.bp12.Controls.Add(Me.blblchkc12)
        Me.bp12.Controls.Add(Me.Label8)
        Me.bp12.Controls.Add(Me.bblc12)
        Me.bp12.Controls.Add(Me.Label9)
        Me.bp12.Location = New System.Drawing.Point(2, 204)
        Me.bp12.Name = "bp12"
        Me.bp12.Size = New System.Drawing.Size(255, 50)
        Me.bp12.TabIndex = 10035
        '
        'blblchkc12
        '
        Me.blblchkc12.BackColor = System.Drawing.Color.Transparent
        Me.blblchkc12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.blblchkc12.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blblchkc12.ForeColor = System.Drawing.Color.White
        Me.blblchkc12.Location = New System.Drawing.Point(205, 0)
        Me.blblchkc12.Name = "blblchkc12"
        Me.blblchkc12.Size = New System.Drawing.Size(40, 40)
        Me.blblchkc12.TabIndex = 10023
        Me.blblchkc12.Text = "✔"
        Me.blblchkc12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.blblchkc12.UseCompatibleTextRendering = True
        Me.blblchkc12.UseMnemonic = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Silver
        Me.Label8.Location = New System.Drawing.Point(110, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 40)
        Me.Label8.TabIndex = 10022
        Me.Label8.Text = "Red"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label8.UseCompatibleTextRendering = True
        '
        'bblc12
        '
        Me.bblc12.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.bblc12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bblc12.Location = New System.Drawing.Point(55, 0)
        Me.bblc12.Name = "bblc12"
        Me.bblc12.Size = New System.Drawing.Size(50, 40)
        Me.bblc12.TabIndex = 10021
        Me.bblc12.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(0, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(50, 40)
        Me.Label9.TabIndex = 10020
        Me.Label9.Text = "C"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label9.UseCompatibleTextRendering = True
        Me.Label9.UseMnemonic = False
        '
        'bp13
        '
        Me.bp13.Controls.Add(Me.blblchkc13)
        Me.bp13.Controls.Add(Me.Label11)
        Me.bp13.Controls.Add(Me.bblc13)
        Me.bp13.Controls.Add(Me.Label12)
        Me.bp13.Location = New System.Drawing.Point(2, 254)
        Me.bp13.Name = "bp13"
        Me.bp13.Size = New System.Drawing.Size(255, 50)
        Me.bp13.TabIndex = 10034
        '
        'blblchkc13
        '
        Me.blblchkc13.BackColor = System.Drawing.Color.Transparent
        Me.blblchkc13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.blblchkc13.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blblchkc13.ForeColor = System.Drawing.Color.White
        Me.blblchkc13.Location = New System.Drawing.Point(205, 0)
        Me.blblchkc13.Name = "blblchkc13"
        Me.blblchkc13.Size = New System.Drawing.Size(40, 40)
        Me.blblchkc13.TabIndex = 10023
        Me.blblchkc13.Text = "✔"
        Me.blblchkc13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.blblchkc13.UseCompatibleTextRendering = True
        Me.blblchkc13.UseMnemonic = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Silver
        Me.Label11.Location = New System.Drawing.Point(110, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 40)
        Me.Label11.TabIndex = 10022
        Me.Label11.Text = "Magenta"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label11.UseCompatibleTextRendering = True
        '
        'bblc13
        '
        Me.bblc13.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.bblc13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bblc13.Location = New System.Drawing.Point(55, 0)
        Me.bblc13.Name = "bblc13"
        Me.bblc13.Size = New System.Drawing.Size(50, 40)
        Me.bblc13.TabIndex = 10021
        Me.bblc13.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 40)
        Me.Label12.TabIndex = 10020
        Me.Label12.Text = "D"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label12.UseCompatibleTextRendering = True
        Me.Label12.UseMnemonic = False
        '
        'bp14
        '
        Me.bp14.Controls.Add(Me.blblchkc14)
        Me.bp14.Controls.Add(Me.Label14)
        Me.bp14.Controls.Add(Me.bblc14)
        Me.bp14.Controls.Add(Me.Label15)
        Me.bp14.Location = New System.Drawing.Point(2, 304)
        Me.bp14.Name = "bp14"
        Me.bp14.Size = New System.Drawing.Size(255, 50)
        Me.bp14.TabIndex = 10033
        '
        'blblchkc14
        '
        Me.blblchkc14.BackColor = System.Drawing.Color.Transparent
        Me.blblchkc14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.blblchkc14.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blblchkc14.ForeColor = System.Drawing.Color.White
        Me.blblchkc14.Location = New System.Drawing.Point(205, 0)
        Me.blblchkc14.Name = "blblchkc14"
        Me.blblchkc14.Size = New System.Drawing.Size(40, 40)
        Me.blblchkc14.TabIndex = 10023
        Me.blblchkc14.Text = "✔"
        Me.blblchkc14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.blblchkc14.UseCompatibleTextRendering = True
        Me.blblchkc14.UseMnemonic = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Silver
        Me.Label14.Location = New System.Drawing.Point(110, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(90, 40)
        Me.Label14.TabIndex = 10022
        Me.Label14.Text = "Yellow"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label14.UseCompatibleTextRendering = True
        '
        'bblc14
        '
        Me.bblc14.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.bblc14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bblc14.Location = New System.Drawing.Point(55, 0)
        Me.bblc14.Name = "bblc14"
        Me.bblc14.Size = New System.Drawing.Size(50, 40)
        Me.bblc14.TabIndex = 10021
        Me.bblc14.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(0, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(50, 40)
        Me.Label15.TabIndex = 10020
        Me.Label15.Text = "E"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label15.UseCompatibleTextRendering = True
        Me.Label15.UseMnemonic = False
        '
        'bp10
        '
        Me.bp10.Controls.Add(Me.blblchkc10)
        Me.bp10.Controls.Add(Me.Label17)
        Me.bp10.Controls.Add(Me.bblc10)
        Me.bp10.Controls.Add(Me.Label18)
        Me.bp10.Location = New System.Drawing.Point(2, 104)
        Me.bp10.Name = "bp10"
        Me.bp10.Size = New System.Drawing.Size(255, 50)
        Me.bp10.TabIndex = 10032
        '
        'blblchkc10
        '
        Me.blblchkc10.BackColor = System.Drawing.Color.Transparent
        Me.blblchkc10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.blblchkc10.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blblchkc10.ForeColor = System.Drawing.Color.White
        Me.blblchkc10.Location = New System.Drawing.Point(205, 0)
        Me.blblchkc10.Name = "blblchkc10"
        Me.blblchkc10.Size = New System.Drawing.Size(40, 40)
        Me.blblchkc10.TabIndex = 10023
        Me.blblchkc10.Text = "✔"
        Me.blblchkc10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.blblchkc10.UseCompatibleTextRendering = True
        Me.blblchkc10.UseMnemonic = False
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Silver
        Me.Label17.Location = New System.Drawing.Point(110, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(90, 40)
        Me.Label17.TabIndex = 10022
        Me.Label17.Text = "Green"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label17.UseCompatibleTextRendering = True
        '
        'bblc10
        '
        Me.bblc10.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.bblc10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bblc10.Location = New System.Drawing.Point(55, 0)
        Me.bblc10.Name = "bblc10"
        Me.bblc10.Size = New System.Drawing.Size(50, 40)
        Me.bblc10.TabIndex = 10021
        Me.bblc10.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(0, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(50, 40)
        Me.Label18.TabIndex = 10020
        Me.Label18.Text = "A"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label18.UseCompatibleTextRendering = True
        Me.Label18.UseMnemonic = False
        '
        'bp9
        '
        Me.bp9.Controls.Add(Me.blblchkc9)
        Me.bp9.Controls.Add(Me.Label20)
        Me.bp9.Controls.Add(Me.bblc9)
        Me.bp9.Controls.Add(Me.Label21)
        Me.bp9.Location = New System.Drawing.Point(2, 54)
        Me.bp9.Name = "bp9"
        Me.bp9.Size = New System.Drawing.Size(255, 50)
        Me.bp9.TabIndex = 10031
        '
        'blblchkc9
        '
        Me.blblchkc9.BackColor = System.Drawing.Color.Transparent
        Me.blblchkc9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.blblchkc9.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blblchkc9.ForeColor = System.Drawing.Color.White
        Me.blblchkc9.Location = New System.Drawing.Point(205, 0)
        Me.blblchkc9.Name = "blblchkc9"
        Me.blblchkc9.Size = New System.Drawing.Size(40, 40)
        Me.blblchkc9.TabIndex = 10023
        Me.blblchkc9.Text = "✔"
        Me.blblchkc9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.blblchkc9.UseCompatibleTextRendering = True
        Me.blblchkc9.UseMnemonic = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Silver
        Me.Label20.Location = New System.Drawing.Point(110, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(90, 40)
        Me.Label20.TabIndex = 10022
        Me.Label20.Text = "Blue"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label20.UseCompatibleTextRendering = True
        '
        'bblc9
        '
        Me.bblc9.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.bblc9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bblc9.Location = New System.Drawing.Point(55, 0)
        Me.bblc9.Name = "bblc9"
        Me.bblc9.Size = New System.Drawing.Size(50, 40)
        Me.bblc9.TabIndex = 10021
        Me.bblc9.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.White
        Me.Label21.Location = New System.Drawing.Point(0, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(50, 40)
        Me.Label21.TabIndex = 10020
        Me.Label21.Text = "9"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label21.UseCompatibleTextRendering = True
        Me.Label21.UseMnemonic = False
        '
        'bp8
        '
        Me.bp8.Controls.Add(Me.blblchkc8)
        Me.bp8.Controls.Add(Me.Label23)
        Me.bp8.Controls.Add(Me.bblc8)
        Me.bp8.Controls.Add(Me.Label24)
        Me.bp8.Location = New System.Drawing.Point(2, 4)
        Me.bp8.Name = "bp8"
        Me.bp8.Size = New System.Drawing.Size(255, 50)
        Me.bp8.TabIndex = 10030
        '
        'blblchkc8
        '
        Me.blblchkc8.BackColor = System.Drawing.Color.Transparent
        Me.blblchkc8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.blblchkc8.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blblchkc8.ForeColor = System.Drawing.Color.White
        Me.blblchkc8.Location = New System.Drawing.Point(205, 0)
        Me.blblchkc8.Name = "blblchkc8"
        Me.blblchkc8.Size = New System.Drawing.Size(40, 40)
        Me.blblchkc8.TabIndex = 10023
        Me.blblchkc8.Text = "✔"
        Me.blblchkc8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.blblchkc8.UseCompatibleTextRendering = True
        Me.blblchkc8.UseMnemonic = False
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Silver
        Me.Label23.Location = New System.Drawing.Point(110, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(90, 40)
        Me.Label23.TabIndex = 10022
        Me.Label23.Text = "Dark Gray"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label23.UseCompatibleTextRendering = True
        '
        'bblc8
        '
        Me.bblc8.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.bblc8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bblc8.Location = New System.Drawing.Point(55, 0)
        Me.bblc8.Name = "bblc8"
        Me.bblc8.Size = New System.Drawing.Size(50, 40)
        Me.bblc8.TabIndex = 10021
        Me.bblc8.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.White
        Me.Label24.Location = New System.Drawing.Point(0, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(50, 40)
        Me.Label24.TabIndex = 10020
        Me.Label24.Text = "8"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label24.UseCompatibleTextRendering = True
        Me.Label24.UseMnemonic = False
        '
        'chkShowCombined
        '
        Me.chkShowCombined.BackColor = System.Drawing.Color.Transparent
        Me.chkShowCombined.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowCombined.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkShowCombined.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowCombined.ForeColor = System.Drawing.Color.White
        Me.chkShowCombined.Location = New System.Drawing.Point(402, 32)
        Me.chkShowCombined.Name = "chkShowCombined"
        Me.chkShowCombined.Size = New System.Drawing.Size(145, 24)
        Me.chkShowCombined.TabIndex = 10043
        Me.chkShowCombined.Text = "Show Combined"
        Me.chkShowCombined.UseCompatibleTextRendering = True
        Me.chkShowCombined.UseMnemonic = False
        Me.chkShowCombined.UseVisualStyleBackColor = False
        '
        'ColorsUsed
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1200, 900)
        Me.Controls.Add(Me.chkShowCombined)
        Me.Controls.Add(Me.pbc2)
        Me.Controls.Add(Me.pbc1)
        Me.Controls.Add(Me.lblBackcolors)
        Me.Controls.Add(Me.lblForeColors)
        Me.Controls.Add(Me.pfc2)
        Me.Controls.Add(Me.pfc1)
        Me.Controls.Add(Me.lblFontName)
        Me.Controls.Add(Me.lblHeader)
        Me.Name = "ColorsUsed"
        Me.Text = "ColorsUsed"
        Me.Controls.SetChildIndex(Me.lblHeader, 0)
        Me.Controls.SetChildIndex(Me.lblFontName, 0)
        Me.Controls.SetChildIndex(Me.pfc1, 0)
        Me.Controls.SetChildIndex(Me.pfc2, 0)
        Me.Controls.SetChildIndex(Me.lblForeColors, 0)
        Me.Controls.SetChildIndex(Me.lblBackcolors, 0)
        Me.Controls.SetChildIndex(Me.pbc1, 0)
        Me.Controls.SetChildIndex(Me.pbc2, 0)
        Me.Controls.SetChildIndex(Me.chkShowCombined, 0)
        Me.pfc1.ResumeLayout(False)
        Me.p7.ResumeLayout(False)
        Me.p3.ResumeLayout(False)
        Me.p4.ResumeLayout(False)
        Me.p5.ResumeLayout(False)
        Me.p6.ResumeLayout(False)
        Me.p2.ResumeLayout(False)
        Me.p1.ResumeLayout(False)
        Me.p0.ResumeLayout(False)
        Me.pfc2.ResumeLayout(False)
        Me.p15.ResumeLayout(False)
        Me.p11.ResumeLayout(False)
        Me.p12.ResumeLayout(False)
        Me.p13.ResumeLayout(False)
        Me.p14.ResumeLayout(False)
        Me.p10.ResumeLayout(False)
        Me.p9.ResumeLayout(False)
        Me.p8.ResumeLayout(False)
        Me.pbc1.ResumeLayout(False)
        Me.bp7.ResumeLayout(False)
        Me.bp3.ResumeLayout(False)
        Me.bp4.ResumeLayout(False)
        Me.bp5.ResumeLayout(False)
        Me.bp6.ResumeLayout(False)
        Me.bp2.ResumeLayout(False)
        Me.bp1.ResumeLayout(False)
        Me.bp0.ResumeLayout(False)
        Me.pbc2.ResumeLayout(False)
        Me.bp15.ResumeLayout(False)
        Me.bp11.ResumeLayout(False)
        Me.bp12.ResumeLayout(False)
        Me.bp13.ResumeLayout(False)
        Me.bp14.ResumeLayout(False)
        Me.bp10.ResumeLayout(False)
        Me.bp9.ResumeLayout(False)
        Me.bp8.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
