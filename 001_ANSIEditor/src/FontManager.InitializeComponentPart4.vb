Option Explicit On
Imports System
Imports System.Windows
Imports System.Windows.Forms
Imports Microsoft.DirectX
Imports Microsoft.DirectX.DirectInput
Imports Microsoft.DirectX.Direct3D

Partial Public Class FontManager
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()

        '
        'c103
        '
        Me.c103.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c103.ForeColor = System.Drawing.Color.White
        Me.c103.Location = New System.Drawing.Point(345, 0)
        Me.c103.Margin = New System.Windows.Forms.Padding(0)
        Me.c103.Name = "c103"
        Me.c103.Size = New System.Drawing.Size(15, 23)
        Me.c103.TabIndex = 23
        Me.c103.Text = "g"
        Me.c103.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c103.UseCompatibleTextRendering = True
        Me.c103.UseMnemonic = False
        Me.c103.UseVisualStyleBackColor = False
        '
        'c102
        '
        Me.c102.Appearance = System.Windows.Forms.Appearance.Button
        Me.c102.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c102.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c102.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c102.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c102.ForeColor = System.Drawing.Color.White
        Me.c102.Location = New System.Drawing.Point(330, 0)
        Me.c102.Margin = New System.Windows.Forms.Padding(0)
        Me.c102.Name = "c102"
        Me.c102.Size = New System.Drawing.Size(15, 23)
        Me.c102.TabIndex = 22
        Me.c102.Text = "f"
        Me.c102.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c102.UseCompatibleTextRendering = True
        Me.c102.UseMnemonic = False
        Me.c102.UseVisualStyleBackColor = False
        '
        'c101
        '
        Me.c101.Appearance = System.Windows.Forms.Appearance.Button
        Me.c101.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c101.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c101.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c101.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c101.ForeColor = System.Drawing.Color.White
        Me.c101.Location = New System.Drawing.Point(315, 0)
        Me.c101.Margin = New System.Windows.Forms.Padding(0)
        Me.c101.Name = "c101"
        Me.c101.Size = New System.Drawing.Size(15, 23)
        Me.c101.TabIndex = 21
        Me.c101.Text = "e"
        Me.c101.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c101.UseCompatibleTextRendering = True
        Me.c101.UseMnemonic = False
        Me.c101.UseVisualStyleBackColor = False
        '
        'c100
        '
        Me.c100.Appearance = System.Windows.Forms.Appearance.Button
        Me.c100.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c100.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c100.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c100.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c100.ForeColor = System.Drawing.Color.White
        Me.c100.Location = New System.Drawing.Point(300, 0)
        Me.c100.Margin = New System.Windows.Forms.Padding(0)
        Me.c100.Name = "c100"
        Me.c100.Size = New System.Drawing.Size(15, 23)
        Me.c100.TabIndex = 20
        Me.c100.Text = "d"
        Me.c100.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c100.UseCompatibleTextRendering = True
        Me.c100.UseMnemonic = False
        Me.c100.UseVisualStyleBackColor = False
        '
        'c99
        '
        Me.c99.Appearance = System.Windows.Forms.Appearance.Button
        Me.c99.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c99.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c99.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c99.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c99.ForeColor = System.Drawing.Color.White
        Me.c99.Location = New System.Drawing.Point(285, 0)
        Me.c99.Margin = New System.Windows.Forms.Padding(0)
        Me.c99.Name = "c99"
        Me.c99.Size = New System.Drawing.Size(15, 23)
        Me.c99.TabIndex = 19
        Me.c99.Text = "c"
        Me.c99.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c99.UseCompatibleTextRendering = True
        Me.c99.UseMnemonic = False
        Me.c99.UseVisualStyleBackColor = False
        '
        'c98
        '
        Me.c98.Appearance = System.Windows.Forms.Appearance.Button
        Me.c98.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c98.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c98.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c98.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c98.ForeColor = System.Drawing.Color.White
        Me.c98.Location = New System.Drawing.Point(270, 0)
        Me.c98.Margin = New System.Windows.Forms.Padding(0)
        Me.c98.Name = "c98"
        Me.c98.Size = New System.Drawing.Size(15, 23)
        Me.c98.TabIndex = 18
        Me.c98.Text = "b"
        Me.c98.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c98.UseCompatibleTextRendering = True
        Me.c98.UseMnemonic = False
        Me.c98.UseVisualStyleBackColor = False
        '
        'c97
        '
        Me.c97.Appearance = System.Windows.Forms.Appearance.Button
        Me.c97.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c97.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c97.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c97.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c97.ForeColor = System.Drawing.Color.White
        Me.c97.Location = New System.Drawing.Point(255, 0)
        Me.c97.Margin = New System.Windows.Forms.Padding(0)
        Me.c97.Name = "c97"
        Me.c97.Size = New System.Drawing.Size(15, 23)
        Me.c97.TabIndex = 17
        Me.c97.Text = "a"
        Me.c97.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c97.UseCompatibleTextRendering = True
        Me.c97.UseMnemonic = False
        Me.c97.UseVisualStyleBackColor = False
        '
        'c96
        '
        Me.c96.Appearance = System.Windows.Forms.Appearance.Button
        Me.c96.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c96.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c96.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c96.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c96.ForeColor = System.Drawing.Color.White
        Me.c96.Location = New System.Drawing.Point(242, 0)
        Me.c96.Margin = New System.Windows.Forms.Padding(0)
        Me.c96.Name = "c96"
        Me.c96.Size = New System.Drawing.Size(13, 23)
        Me.c96.TabIndex = 16
        Me.c96.Text = "`"
        Me.c96.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c96.UseCompatibleTextRendering = True
        Me.c96.UseMnemonic = False
        Me.c96.UseVisualStyleBackColor = False
        '
        'c95
        '
        Me.c95.Appearance = System.Windows.Forms.Appearance.Button
        Me.c95.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c95.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c95.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c95.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c95.ForeColor = System.Drawing.Color.White
        Me.c95.Location = New System.Drawing.Point(227, 0)
        Me.c95.Margin = New System.Windows.Forms.Padding(0)
        Me.c95.Name = "c95"
        Me.c95.Size = New System.Drawing.Size(15, 23)
        Me.c95.TabIndex = 15
        Me.c95.Text = "_"
        Me.c95.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c95.UseCompatibleTextRendering = True
        Me.c95.UseMnemonic = False
        Me.c95.UseVisualStyleBackColor = False
        '
        'c94
        '
        Me.c94.Appearance = System.Windows.Forms.Appearance.Button
        Me.c94.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c94.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c94.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c94.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c94.ForeColor = System.Drawing.Color.White
        Me.c94.Location = New System.Drawing.Point(213, 0)
        Me.c94.Margin = New System.Windows.Forms.Padding(0)
        Me.c94.Name = "c94"
        Me.c94.Size = New System.Drawing.Size(14, 23)
        Me.c94.TabIndex = 14
        Me.c94.Text = "^"
        Me.c94.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c94.UseCompatibleTextRendering = True
        Me.c94.UseMnemonic = False
        Me.c94.UseVisualStyleBackColor = False
        '
        'c93
        '
        Me.c93.Appearance = System.Windows.Forms.Appearance.Button
        Me.c93.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c93.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c93.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c93.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c93.ForeColor = System.Drawing.Color.White
        Me.c93.Location = New System.Drawing.Point(198, 0)
        Me.c93.Margin = New System.Windows.Forms.Padding(0)
        Me.c93.Name = "c93"
        Me.c93.Size = New System.Drawing.Size(15, 23)
        Me.c93.TabIndex = 13
        Me.c93.Text = "]"
        Me.c93.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c93.UseCompatibleTextRendering = True
        Me.c93.UseMnemonic = False
        Me.c93.UseVisualStyleBackColor = False
        '
        'c92
        '
        Me.c92.Appearance = System.Windows.Forms.Appearance.Button
        Me.c92.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c92.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c92.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c92.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c92.ForeColor = System.Drawing.Color.White
        Me.c92.Location = New System.Drawing.Point(183, 0)
        Me.c92.Margin = New System.Windows.Forms.Padding(0)
        Me.c92.Name = "c92"
        Me.c92.Size = New System.Drawing.Size(15, 23)
        Me.c92.TabIndex = 12
        Me.c92.Text = "\"
        Me.c92.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c92.UseCompatibleTextRendering = True
        Me.c92.UseMnemonic = False
        Me.c92.UseVisualStyleBackColor = False
        '
        'c91
        '
        Me.c91.Appearance = System.Windows.Forms.Appearance.Button
        Me.c91.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c91.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c91.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c91.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c91.ForeColor = System.Drawing.Color.White
        Me.c91.Location = New System.Drawing.Point(168, 0)
        Me.c91.Margin = New System.Windows.Forms.Padding(0)
        Me.c91.Name = "c91"
        Me.c91.Size = New System.Drawing.Size(15, 23)
        Me.c91.TabIndex = 11
        Me.c91.Text = "["
        Me.c91.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c91.UseCompatibleTextRendering = True
        Me.c91.UseMnemonic = False
        Me.c91.UseVisualStyleBackColor = False
        '
        'c90
        '
        Me.c90.Appearance = System.Windows.Forms.Appearance.Button
        Me.c90.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c90.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c90.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c90.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c90.ForeColor = System.Drawing.Color.White
        Me.c90.Location = New System.Drawing.Point(153, 0)
        Me.c90.Margin = New System.Windows.Forms.Padding(0)
        Me.c90.Name = "c90"
        Me.c90.Size = New System.Drawing.Size(15, 23)
        Me.c90.TabIndex = 10
        Me.c90.Text = "Z"
        Me.c90.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c90.UseCompatibleTextRendering = True
        Me.c90.UseMnemonic = False
        Me.c90.UseVisualStyleBackColor = False
        '
        'c89
        '
        Me.c89.Appearance = System.Windows.Forms.Appearance.Button
        Me.c89.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c89.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c89.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c89.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c89.ForeColor = System.Drawing.Color.White
        Me.c89.Location = New System.Drawing.Point(138, 0)
        Me.c89.Margin = New System.Windows.Forms.Padding(0)
        Me.c89.Name = "c89"
        Me.c89.Size = New System.Drawing.Size(15, 23)
        Me.c89.TabIndex = 9
        Me.c89.Text = "Y"
        Me.c89.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c89.UseCompatibleTextRendering = True
        Me.c89.UseMnemonic = False
        Me.c89.UseVisualStyleBackColor = False
        '
        'c88
        '
        Me.c88.Appearance = System.Windows.Forms.Appearance.Button
        Me.c88.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c88.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c88.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c88.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c88.ForeColor = System.Drawing.Color.White
        Me.c88.Location = New System.Drawing.Point(124, 0)
        Me.c88.Margin = New System.Windows.Forms.Padding(0)
        Me.c88.Name = "c88"
        Me.c88.Size = New System.Drawing.Size(14, 23)
        Me.c88.TabIndex = 8
        Me.c88.Text = "X"
        Me.c88.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c88.UseCompatibleTextRendering = True
        Me.c88.UseMnemonic = False
        Me.c88.UseVisualStyleBackColor = False
        '
        'c87
        '
        Me.c87.Appearance = System.Windows.Forms.Appearance.Button
        Me.c87.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c87.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c87.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c87.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c87.ForeColor = System.Drawing.Color.White
        Me.c87.Location = New System.Drawing.Point(106, 0)
        Me.c87.Margin = New System.Windows.Forms.Padding(0)
        Me.c87.Name = "c87"
        Me.c87.Size = New System.Drawing.Size(18, 23)
        Me.c87.TabIndex = 7
        Me.c87.Text = "W"
        Me.c87.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c87.UseCompatibleTextRendering = True
        Me.c87.UseMnemonic = False
        Me.c87.UseVisualStyleBackColor = False
        '
        'c86
        '
        Me.c86.Appearance = System.Windows.Forms.Appearance.Button
        Me.c86.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c86.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c86.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c86.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c86.ForeColor = System.Drawing.Color.White
        Me.c86.Location = New System.Drawing.Point(91, 0)
        Me.c86.Margin = New System.Windows.Forms.Padding(0)
        Me.c86.Name = "c86"
        Me.c86.Size = New System.Drawing.Size(15, 23)
        Me.c86.TabIndex = 6
        Me.c86.Text = "V"
        Me.c86.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c86.UseCompatibleTextRendering = True
        Me.c86.UseMnemonic = False
        Me.c86.UseVisualStyleBackColor = False
        '
        'c85
        '
        Me.c85.Appearance = System.Windows.Forms.Appearance.Button
        Me.c85.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c85.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c85.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c85.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c85.ForeColor = System.Drawing.Color.White
        Me.c85.Location = New System.Drawing.Point(76, 0)
        Me.c85.Margin = New System.Windows.Forms.Padding(0)
        Me.c85.Name = "c85"
        Me.c85.Size = New System.Drawing.Size(15, 23)
        Me.c85.TabIndex = 5
        Me.c85.Text = "U"
        Me.c85.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c85.UseCompatibleTextRendering = True
        Me.c85.UseMnemonic = False
        Me.c85.UseVisualStyleBackColor = False
        '
        'c84
        '
        Me.c84.Appearance = System.Windows.Forms.Appearance.Button
        Me.c84.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c84.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c84.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c84.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c84.ForeColor = System.Drawing.Color.White
        Me.c84.Location = New System.Drawing.Point(61, 0)
        Me.c84.Margin = New System.Windows.Forms.Padding(0)
        Me.c84.Name = "c84"
        Me.c84.Size = New System.Drawing.Size(15, 23)
        Me.c84.TabIndex = 4
        Me.c84.Text = "T"
        Me.c84.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c84.UseCompatibleTextRendering = True
        Me.c84.UseMnemonic = False
        Me.c84.UseVisualStyleBackColor = False
        '
        'c81
        '
        Me.c81.Appearance = System.Windows.Forms.Appearance.Button
        Me.c81.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c81.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c81.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c81.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c81.ForeColor = System.Drawing.Color.White
        Me.c81.Location = New System.Drawing.Point(15, 0)
        Me.c81.Margin = New System.Windows.Forms.Padding(0)
        Me.c81.Name = "c81"
        Me.c81.Size = New System.Drawing.Size(16, 23)
        Me.c81.TabIndex = 3
        Me.c81.Text = "Q"
        Me.c81.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c81.UseCompatibleTextRendering = True
        Me.c81.UseMnemonic = False
        Me.c81.UseVisualStyleBackColor = False
        '
        'c83
        '
        Me.c83.Appearance = System.Windows.Forms.Appearance.Button
        Me.c83.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c83.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c83.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c83.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c83.ForeColor = System.Drawing.Color.White
        Me.c83.Location = New System.Drawing.Point(46, 0)
        Me.c83.Margin = New System.Windows.Forms.Padding(0)
        Me.c83.Name = "c83"
        Me.c83.Size = New System.Drawing.Size(15, 23)
        Me.c83.TabIndex = 2
        Me.c83.Text = "S"
        Me.c83.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c83.UseCompatibleTextRendering = True
        Me.c83.UseMnemonic = False
        Me.c83.UseVisualStyleBackColor = False
        '
        'c82
        '
        Me.c82.Appearance = System.Windows.Forms.Appearance.Button
        Me.c82.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c82.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c82.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c82.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c82.ForeColor = System.Drawing.Color.White
        Me.c82.Location = New System.Drawing.Point(31, 0)
        Me.c82.Margin = New System.Windows.Forms.Padding(0)
        Me.c82.Name = "c82"
        Me.c82.Size = New System.Drawing.Size(15, 23)
        Me.c82.TabIndex = 1
        Me.c82.Text = "R"
        Me.c82.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c82.UseCompatibleTextRendering = True
        Me.c82.UseMnemonic = False
        Me.c82.UseVisualStyleBackColor = False
        '
        'c80
        '
        Me.c80.Appearance = System.Windows.Forms.Appearance.Button
        Me.c80.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c80.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c80.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c80.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.c80.ForeColor = System.Drawing.Color.White
        Me.c80.Location = New System.Drawing.Point(0, 0)
        Me.c80.Margin = New System.Windows.Forms.Padding(0)
        Me.c80.Name = "c80"
        Me.c80.Size = New System.Drawing.Size(15, 23)
        Me.c80.TabIndex = 0
        Me.c80.Text = "P"
        Me.c80.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c80.UseCompatibleTextRendering = True
        Me.c80.UseMnemonic = False
        Me.c80.UseVisualStyleBackColor = False
        '
        'pchrs1
        '
        Me.pchrs1.Controls.Add(Me.c79)
        Me.pchrs1.Controls.Add(Me.c78)
        Me.pchrs1.Controls.Add(Me.c77)
        Me.pchrs1.Controls.Add(Me.c76)
        Me.pchrs1.Controls.Add(Me.c75)
        Me.pchrs1.Controls.Add(Me.c74)
        Me.pchrs1.Controls.Add(Me.c73)
        Me.pchrs1.Controls.Add(Me.c72)
        Me.pchrs1.Controls.Add(Me.c71)
        Me.pchrs1.Controls.Add(Me.c70)
        Me.pchrs1.Controls.Add(Me.c69)
        Me.pchrs1.Controls.Add(Me.c68)
        Me.pchrs1.Controls.Add(Me.c67)
        Me.pchrs1.Controls.Add(Me.c66)
        Me.pchrs1.Controls.Add(Me.c65)
        Me.pchrs1.Controls.Add(Me.c64)
        Me.pchrs1.Controls.Add(Me.c63)
        Me.pchrs1.Controls.Add(Me.c62)
        Me.pchrs1.Controls.Add(Me.c61)
        Me.pchrs1.Controls.Add(Me.c60)
        Me.pchrs1.Controls.Add(Me.c59)
        Me.pchrs1.Controls.Add(Me.c58)
        Me.pchrs1.Controls.Add(Me.c57)
        Me.pchrs1.Controls.Add(Me.c56)
        Me.pchrs1.Controls.Add(Me.c55)
        Me.pchrs1.Controls.Add(Me.c54)
        Me.pchrs1.Controls.Add(Me.c53)
        Me.pchrs1.Controls.Add(Me.c52)
        Me.pchrs1.Controls.Add(Me.c51)
        Me.pchrs1.Controls.Add(Me.c50)
        Me.pchrs1.Controls.Add(Me.c49)
        Me.pchrs1.Controls.Add(Me.c48)
        Me.pchrs1.Controls.Add(Me.c47)
        Me.pchrs1.Controls.Add(Me.c46)
        Me.pchrs1.Controls.Add(Me.c45)
        Me.pchrs1.Controls.Add(Me.c44)
        Me.pchrs1.Controls.Add(Me.c43)
        Me.pchrs1.Controls.Add(Me.c42)
        Me.pchrs1.Controls.Add(Me.c41)
        Me.pchrs1.Controls.Add(Me.c40)
        Me.pchrs1.Controls.Add(Me.c39)
        Me.pchrs1.Controls.Add(Me.c38)
        Me.pchrs1.Controls.Add(Me.c37)
        Me.pchrs1.Controls.Add(Me.c34)
        Me.pchrs1.Controls.Add(Me.c36)
        Me.pchrs1.Controls.Add(Me.c35)
        Me.pchrs1.Controls.Add(Me.c33)
        Me.pchrs1.Location = New System.Drawing.Point(3, 3)
        Me.pchrs1.Name = "pchrs1"
        Me.pchrs1.Size = New System.Drawing.Size(710, 23)
        Me.pchrs1.TabIndex = 5
        '
        'c79
        '
        Me.c79.Appearance = System.Windows.Forms.Appearance.Button
        Me.c79.AutoCheck = False
        Me.c79.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c79.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c79.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.c79.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c79.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c79.ForeColor = System.Drawing.Color.White
        Me.c79.Location = New System.Drawing.Point(690, 0)
        Me.c79.Margin = New System.Windows.Forms.Padding(0)
        Me.c79.Name = "c79"
        Me.c79.Size = New System.Drawing.Size(16, 23)
        Me.c79.TabIndex = 46
        Me.c79.Text = "O"
        Me.c79.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c79.UseCompatibleTextRendering = True
        Me.c79.UseMnemonic = False
        Me.c79.UseVisualStyleBackColor = False
        '
        'c78
        '
        Me.c78.Appearance = System.Windows.Forms.Appearance.Button
        Me.c78.AutoCheck = False
        Me.c78.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c78.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c78.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c78.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c78.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c78.ForeColor = System.Drawing.Color.White
        Me.c78.Location = New System.Drawing.Point(675, 0)
        Me.c78.Margin = New System.Windows.Forms.Padding(0)
        Me.c78.Name = "c78"
        Me.c78.Size = New System.Drawing.Size(15, 23)
        Me.c78.TabIndex = 45
        Me.c78.Text = "N"
        Me.c78.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c78.UseCompatibleTextRendering = True
        Me.c78.UseMnemonic = False
        Me.c78.UseVisualStyleBackColor = False
        '
        'c77
        '
        Me.c77.Appearance = System.Windows.Forms.Appearance.Button
        Me.c77.AutoCheck = False
        Me.c77.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c77.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c77.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c77.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c77.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c77.ForeColor = System.Drawing.Color.White
        Me.c77.Location = New System.Drawing.Point(658, 0)
        Me.c77.Margin = New System.Windows.Forms.Padding(0)
        Me.c77.Name = "c77"
        Me.c77.Size = New System.Drawing.Size(17, 23)
        Me.c77.TabIndex = 44
        Me.c77.Text = "M"
        Me.c77.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c77.UseCompatibleTextRendering = True
        Me.c77.UseMnemonic = False
        Me.c77.UseVisualStyleBackColor = False
        '
        'c76
        '
        Me.c76.Appearance = System.Windows.Forms.Appearance.Button
        Me.c76.AutoCheck = False
        Me.c76.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c76.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c76.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c76.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c76.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c76.ForeColor = System.Drawing.Color.White
        Me.c76.Location = New System.Drawing.Point(643, 0)
        Me.c76.Margin = New System.Windows.Forms.Padding(0)
        Me.c76.Name = "c76"
        Me.c76.Size = New System.Drawing.Size(15, 23)
        Me.c76.TabIndex = 43
        Me.c76.Text = "L"
        Me.c76.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c76.UseCompatibleTextRendering = True
        Me.c76.UseMnemonic = False
        Me.c76.UseVisualStyleBackColor = False
        '
        'c75
        '
        Me.c75.Appearance = System.Windows.Forms.Appearance.Button
        Me.c75.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c75.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c75.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c75.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c75.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c75.ForeColor = System.Drawing.Color.White
        Me.c75.Location = New System.Drawing.Point(628, 0)
        Me.c75.Margin = New System.Windows.Forms.Padding(0)
        Me.c75.Name = "c75"
        Me.c75.Size = New System.Drawing.Size(15, 23)
        Me.c75.TabIndex = 42
        Me.c75.Text = "K"
        Me.c75.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c75.UseCompatibleTextRendering = True
        Me.c75.UseMnemonic = False
        Me.c75.UseVisualStyleBackColor = False
        '
        'c74
        '
        Me.c74.Appearance = System.Windows.Forms.Appearance.Button
        Me.c74.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c74.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c74.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c74.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c74.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c74.ForeColor = System.Drawing.Color.White
        Me.c74.Location = New System.Drawing.Point(613, 0)
        Me.c74.Margin = New System.Windows.Forms.Padding(0)
        Me.c74.Name = "c74"
        Me.c74.Size = New System.Drawing.Size(15, 23)
        Me.c74.TabIndex = 41
        Me.c74.Text = "J"
        Me.c74.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c74.UseCompatibleTextRendering = True
        Me.c74.UseMnemonic = False
        Me.c74.UseVisualStyleBackColor = False
        '
        'c73
        '
        Me.c73.Appearance = System.Windows.Forms.Appearance.Button
        Me.c73.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c73.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c73.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c73.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c73.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c73.ForeColor = System.Drawing.Color.White
        Me.c73.Location = New System.Drawing.Point(600, 0)
        Me.c73.Margin = New System.Windows.Forms.Padding(0)
        Me.c73.Name = "c73"
        Me.c73.Size = New System.Drawing.Size(13, 23)
        Me.c73.TabIndex = 40
        Me.c73.Text = "I"
        Me.c73.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c73.UseCompatibleTextRendering = True
        Me.c73.UseMnemonic = False
        Me.c73.UseVisualStyleBackColor = False
        '
        'c72
        '
        Me.c72.Appearance = System.Windows.Forms.Appearance.Button
        Me.c72.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c72.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c72.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c72.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c72.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c72.ForeColor = System.Drawing.Color.White
        Me.c72.Location = New System.Drawing.Point(585, 0)
        Me.c72.Margin = New System.Windows.Forms.Padding(0)
        Me.c72.Name = "c72"
        Me.c72.Size = New System.Drawing.Size(15, 23)
        Me.c72.TabIndex = 39
        Me.c72.Text = "H"
        Me.c72.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c72.UseCompatibleTextRendering = True
        Me.c72.UseMnemonic = False
        Me.c72.UseVisualStyleBackColor = False
        '
        'c71
        '
        Me.c71.Appearance = System.Windows.Forms.Appearance.Button
        Me.c71.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c71.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c71.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c71.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c71.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c71.ForeColor = System.Drawing.Color.White
        Me.c71.Location = New System.Drawing.Point(570, 0)
        Me.c71.Margin = New System.Windows.Forms.Padding(0)
        Me.c71.Name = "c71"
        Me.c71.Size = New System.Drawing.Size(15, 23)
        Me.c71.TabIndex = 38
        Me.c71.Text = "G"
        Me.c71.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c71.UseCompatibleTextRendering = True
        Me.c71.UseMnemonic = False
        Me.c71.UseVisualStyleBackColor = False
        '
        'c70
        '
        Me.c70.Appearance = System.Windows.Forms.Appearance.Button
        Me.c70.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c70.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c70.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c70.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c70.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c70.ForeColor = System.Drawing.Color.White
        Me.c70.Location = New System.Drawing.Point(555, 0)
        Me.c70.Margin = New System.Windows.Forms.Padding(0)
        Me.c70.Name = "c70"
        Me.c70.Size = New System.Drawing.Size(15, 23)
        Me.c70.TabIndex = 37
        Me.c70.Text = "F"
        Me.c70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c70.UseCompatibleTextRendering = True
        Me.c70.UseMnemonic = False
        Me.c70.UseVisualStyleBackColor = False
        '
        'c69
        '
        Me.c69.Appearance = System.Windows.Forms.Appearance.Button
        Me.c69.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c69.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c69.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c69.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c69.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c69.ForeColor = System.Drawing.Color.White
        Me.c69.Location = New System.Drawing.Point(540, 0)
        Me.c69.Margin = New System.Windows.Forms.Padding(0)
        Me.c69.Name = "c69"
        Me.c69.Size = New System.Drawing.Size(15, 23)
        Me.c69.TabIndex = 36
        Me.c69.Text = "E"
        Me.c69.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c69.UseCompatibleTextRendering = True
        Me.c69.UseMnemonic = False
        Me.c69.UseVisualStyleBackColor = False
        '
        'c68
        '
        Me.c68.Appearance = System.Windows.Forms.Appearance.Button
        Me.c68.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c68.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c68.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c68.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c68.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c68.ForeColor = System.Drawing.Color.White
        Me.c68.Location = New System.Drawing.Point(525, 0)
        Me.c68.Margin = New System.Windows.Forms.Padding(0)
        Me.c68.Name = "c68"
        Me.c68.Size = New System.Drawing.Size(15, 23)
        Me.c68.TabIndex = 35
        Me.c68.Text = "D"
        Me.c68.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c68.UseCompatibleTextRendering = True
        Me.c68.UseMnemonic = False
        Me.c68.UseVisualStyleBackColor = False
        '
        'c67
        '
        Me.c67.Appearance = System.Windows.Forms.Appearance.Button
        Me.c67.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c67.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c67.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c67.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c67.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c67.ForeColor = System.Drawing.Color.White
        Me.c67.Location = New System.Drawing.Point(510, 0)
        Me.c67.Margin = New System.Windows.Forms.Padding(0)
        Me.c67.Name = "c67"
        Me.c67.Size = New System.Drawing.Size(15, 23)
        Me.c67.TabIndex = 34
        Me.c67.Text = "C"
        Me.c67.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c67.UseCompatibleTextRendering = True
        Me.c67.UseMnemonic = False
        Me.c67.UseVisualStyleBackColor = False
        '
        'c66
        '
        Me.c66.Appearance = System.Windows.Forms.Appearance.Button
        Me.c66.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c66.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c66.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c66.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c66.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c66.ForeColor = System.Drawing.Color.White
        Me.c66.Location = New System.Drawing.Point(495, 0)
        Me.c66.Margin = New System.Windows.Forms.Padding(0)
        Me.c66.Name = "c66"
        Me.c66.Size = New System.Drawing.Size(15, 23)
        Me.c66.TabIndex = 33
        Me.c66.Text = "B"
        Me.c66.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c66.UseCompatibleTextRendering = True
        Me.c66.UseMnemonic = False
        Me.c66.UseVisualStyleBackColor = False
        '
        'c65
        '
        Me.c65.Appearance = System.Windows.Forms.Appearance.Button
        Me.c65.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c65.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c65.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c65.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c65.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c65.ForeColor = System.Drawing.Color.White
        Me.c65.Location = New System.Drawing.Point(480, 0)
        Me.c65.Margin = New System.Windows.Forms.Padding(0)
        Me.c65.Name = "c65"
        Me.c65.Size = New System.Drawing.Size(15, 23)
        Me.c65.TabIndex = 32
        Me.c65.Text = "A"
        Me.c65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c65.UseCompatibleTextRendering = True
        Me.c65.UseMnemonic = False
        Me.c65.UseVisualStyleBackColor = False
        '
        'c64
        '
        Me.c64.Appearance = System.Windows.Forms.Appearance.Button
        Me.c64.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c64.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c64.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c64.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c64.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c64.ForeColor = System.Drawing.Color.White
        Me.c64.Location = New System.Drawing.Point(462, 0)
        Me.c64.Margin = New System.Windows.Forms.Padding(0)
        Me.c64.Name = "c64"
        Me.c64.Size = New System.Drawing.Size(18, 23)
        Me.c64.TabIndex = 31
        Me.c64.Text = "@"
        Me.c64.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c64.UseCompatibleTextRendering = True
        Me.c64.UseMnemonic = False
        Me.c64.UseVisualStyleBackColor = False
        '
        'c63
        '
        Me.c63.Appearance = System.Windows.Forms.Appearance.Button
        Me.c63.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c63.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c63.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c63.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c63.ForeColor = System.Drawing.Color.White
        Me.c63.Location = New System.Drawing.Point(448, 0)
        Me.c63.Margin = New System.Windows.Forms.Padding(0)
        Me.c63.Name = "c63"
        Me.c63.Size = New System.Drawing.Size(14, 23)
        Me.c63.TabIndex = 30
        Me.c63.Text = "?"
        Me.c63.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c63.UseCompatibleTextRendering = True
        Me.c63.UseMnemonic = False
        Me.c63.UseVisualStyleBackColor = False
        '
        'c62
        '
        Me.c62.Appearance = System.Windows.Forms.Appearance.Button
        Me.c62.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c62.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c62.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c62.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c62.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c62.ForeColor = System.Drawing.Color.White
        Me.c62.Location = New System.Drawing.Point(433, 0)
        Me.c62.Margin = New System.Windows.Forms.Padding(0)
        Me.c62.Name = "c62"
        Me.c62.Size = New System.Drawing.Size(15, 23)
        Me.c62.TabIndex = 29
        Me.c62.Text = ">"
        Me.c62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c62.UseCompatibleTextRendering = True
        Me.c62.UseMnemonic = False
        Me.c62.UseVisualStyleBackColor = False
        '
        'c61
        '
        Me.c61.Appearance = System.Windows.Forms.Appearance.Button
        Me.c61.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c61.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c61.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c61.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c61.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c61.ForeColor = System.Drawing.Color.White
        Me.c61.Location = New System.Drawing.Point(417, 0)
        Me.c61.Margin = New System.Windows.Forms.Padding(0)
        Me.c61.Name = "c61"
        Me.c61.Size = New System.Drawing.Size(15, 23)
        Me.c61.TabIndex = 28
        Me.c61.Text = "="
        Me.c61.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c61.UseCompatibleTextRendering = True
        Me.c61.UseMnemonic = False
        Me.c61.UseVisualStyleBackColor = False
        '
        'c60
        '
        Me.c60.Appearance = System.Windows.Forms.Appearance.Button
        Me.c60.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c60.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c60.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c60.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c60.ForeColor = System.Drawing.Color.White
        Me.c60.Location = New System.Drawing.Point(403, 0)
        Me.c60.Margin = New System.Windows.Forms.Padding(0)
        Me.c60.Name = "c60"
        Me.c60.Size = New System.Drawing.Size(15, 23)
        Me.c60.TabIndex = 27
        Me.c60.Text = "<"
        Me.c60.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c60.UseCompatibleTextRendering = True
        Me.c60.UseMnemonic = False
        Me.c60.UseVisualStyleBackColor = False
        '
        'c59
        '
        Me.c59.Appearance = System.Windows.Forms.Appearance.Button
        Me.c59.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c59.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c59.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c59.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c59.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c59.ForeColor = System.Drawing.Color.White
        Me.c59.Location = New System.Drawing.Point(389, 0)
        Me.c59.Margin = New System.Windows.Forms.Padding(0)
        Me.c59.Name = "c59"
        Me.c59.Size = New System.Drawing.Size(14, 23)
        Me.c59.TabIndex = 26
        Me.c59.Text = ";"
        Me.c59.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c59.UseCompatibleTextRendering = True
        Me.c59.UseMnemonic = False
        Me.c59.UseVisualStyleBackColor = False
        '
        'c58
        '
        Me.c58.Appearance = System.Windows.Forms.Appearance.Button
        Me.c58.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c58.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c58.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c58.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c58.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c58.ForeColor = System.Drawing.Color.White
        Me.c58.Location = New System.Drawing.Point(375, 0)
        Me.c58.Margin = New System.Windows.Forms.Padding(0)
        Me.c58.Name = "c58"
        Me.c58.Size = New System.Drawing.Size(14, 23)
        Me.c58.TabIndex = 25
        Me.c58.Text = ":"
        Me.c58.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c58.UseCompatibleTextRendering = True
        Me.c58.UseMnemonic = False
        Me.c58.UseVisualStyleBackColor = False
        '
        'c57
        '
        Me.c57.Appearance = System.Windows.Forms.Appearance.Button
        Me.c57.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c57.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c57.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c57.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c57.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c57.ForeColor = System.Drawing.Color.White
        Me.c57.Location = New System.Drawing.Point(360, 0)
        Me.c57.Margin = New System.Windows.Forms.Padding(0)
        Me.c57.Name = "c57"
        Me.c57.Size = New System.Drawing.Size(15, 22)
        Me.c57.TabIndex = 24
        Me.c57.Text = "9"
        Me.c57.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c57.UseCompatibleTextRendering = True
        Me.c57.UseMnemonic = False
        Me.c57.UseVisualStyleBackColor = False
        '
        'c56
        '
        Me.c56.Appearance = System.Windows.Forms.Appearance.Button
        Me.c56.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c56.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c56.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c56.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c56.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c56.ForeColor = System.Drawing.Color.White
        Me.c56.Location = New System.Drawing.Point(345, 0)
        Me.c56.Margin = New System.Windows.Forms.Padding(0)
        Me.c56.Name = "c56"
        Me.c56.Size = New System.Drawing.Size(15, 22)
        Me.c56.TabIndex = 23
        Me.c56.Text = "8"
        Me.c56.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c56.UseCompatibleTextRendering = True
        Me.c56.UseMnemonic = False
        Me.c56.UseVisualStyleBackColor = False
        '
        'c55
        '
        Me.c55.Appearance = System.Windows.Forms.Appearance.Button
        Me.c55.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c55.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c55.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c55.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c55.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c55.ForeColor = System.Drawing.Color.White
        Me.c55.Location = New System.Drawing.Point(330, 0)
        Me.c55.Margin = New System.Windows.Forms.Padding(0)
        Me.c55.Name = "c55"
        Me.c55.Size = New System.Drawing.Size(15, 22)
        Me.c55.TabIndex = 22
        Me.c55.Text = "7"
        Me.c55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c55.UseCompatibleTextRendering = True
        Me.c55.UseMnemonic = False
        Me.c55.UseVisualStyleBackColor = False
        '
        'c54
        '
        Me.c54.Appearance = System.Windows.Forms.Appearance.Button
        Me.c54.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c54.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c54.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c54.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c54.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c54.ForeColor = System.Drawing.Color.White
        Me.c54.Location = New System.Drawing.Point(315, 0)
        Me.c54.Margin = New System.Windows.Forms.Padding(0)
        Me.c54.Name = "c54"
        Me.c54.Size = New System.Drawing.Size(15, 22)
        Me.c54.TabIndex = 21
        Me.c54.Text = "6"
        Me.c54.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c54.UseCompatibleTextRendering = True
        Me.c54.UseMnemonic = False
        Me.c54.UseVisualStyleBackColor = False
        '
        'c53
        '
        Me.c53.Appearance = System.Windows.Forms.Appearance.Button
        Me.c53.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c53.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c53.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c53.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c53.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c53.ForeColor = System.Drawing.Color.White
        Me.c53.Location = New System.Drawing.Point(300, 0)
        Me.c53.Margin = New System.Windows.Forms.Padding(0)
        Me.c53.Name = "c53"
        Me.c53.Size = New System.Drawing.Size(15, 22)
        Me.c53.TabIndex = 20
        Me.c53.Text = "5"
        Me.c53.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c53.UseCompatibleTextRendering = True
        Me.c53.UseMnemonic = False
        Me.c53.UseVisualStyleBackColor = False
        '
        'c52
        '
        Me.c52.Appearance = System.Windows.Forms.Appearance.Button
        Me.c52.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c52.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c52.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c52.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c52.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c52.ForeColor = System.Drawing.Color.White
        Me.c52.Location = New System.Drawing.Point(285, 0)
        Me.c52.Margin = New System.Windows.Forms.Padding(0)
        Me.c52.Name = "c52"
        Me.c52.Size = New System.Drawing.Size(15, 22)
        Me.c52.TabIndex = 19
        Me.c52.Text = "4"
        Me.c52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c52.UseCompatibleTextRendering = True
        Me.c52.UseMnemonic = False
        Me.c52.UseVisualStyleBackColor = False
        '
        'c51
        '
        Me.c51.Appearance = System.Windows.Forms.Appearance.Button
        Me.c51.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c51.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c51.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c51.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c51.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c51.ForeColor = System.Drawing.Color.White
        Me.c51.Location = New System.Drawing.Point(270, 0)
        Me.c51.Margin = New System.Windows.Forms.Padding(0)
        Me.c51.Name = "c51"
        Me.c51.Size = New System.Drawing.Size(15, 22)
        Me.c51.TabIndex = 18
        Me.c51.Text = "3"
        Me.c51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c51.UseCompatibleTextRendering = True
        Me.c51.UseMnemonic = False
        Me.c51.UseVisualStyleBackColor = False
        '
        'c50
        '
        Me.c50.Appearance = System.Windows.Forms.Appearance.Button
        Me.c50.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c50.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c50.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c50.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c50.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c50.ForeColor = System.Drawing.Color.White
        Me.c50.Location = New System.Drawing.Point(255, 0)
        Me.c50.Margin = New System.Windows.Forms.Padding(0)
        Me.c50.Name = "c50"
        Me.c50.Size = New System.Drawing.Size(15, 22)
        Me.c50.TabIndex = 17
        Me.c50.Text = "2"
        Me.c50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c50.UseCompatibleTextRendering = True
        Me.c50.UseMnemonic = False
        Me.c50.UseVisualStyleBackColor = False
        '
        'c49
        '
        Me.c49.Appearance = System.Windows.Forms.Appearance.Button
        Me.c49.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c49.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c49.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c49.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c49.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c49.ForeColor = System.Drawing.Color.White
        Me.c49.Location = New System.Drawing.Point(212, 0)
        Me.c49.Margin = New System.Windows.Forms.Padding(0)
        Me.c49.Name = "c49"
        Me.c49.Size = New System.Drawing.Size(15, 22)
        Me.c49.TabIndex = 16
        Me.c49.Text = ")"
        Me.c49.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c49.UseCompatibleTextRendering = True
        Me.c49.UseMnemonic = False
        Me.c49.UseVisualStyleBackColor = False
        '
        'c48
        '
        Me.c48.Appearance = System.Windows.Forms.Appearance.Button
        Me.c48.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c48.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c48.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c48.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c48.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c48.ForeColor = System.Drawing.Color.White
        Me.c48.Location = New System.Drawing.Point(227, 0)
        Me.c48.Margin = New System.Windows.Forms.Padding(0)
        Me.c48.Name = "c48"
        Me.c48.Size = New System.Drawing.Size(15, 22)
        Me.c48.TabIndex = 15
        Me.c48.Text = "1"
        Me.c48.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c48.UseCompatibleTextRendering = True
        Me.c48.UseMnemonic = False
        Me.c48.UseVisualStyleBackColor = False
        '
        'c47
        '
        Me.c47.Appearance = System.Windows.Forms.Appearance.Button
        Me.c47.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c47.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c47.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c47.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c47.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c47.ForeColor = System.Drawing.Color.White
        Me.c47.Location = New System.Drawing.Point(199, 0)
        Me.c47.Margin = New System.Windows.Forms.Padding(0)
        Me.c47.Name = "c47"
        Me.c47.Size = New System.Drawing.Size(13, 22)
        Me.c47.TabIndex = 14
        Me.c47.Text = "("
        Me.c47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c47.UseCompatibleTextRendering = True
        Me.c47.UseMnemonic = False
        Me.c47.UseVisualStyleBackColor = False
        '
        'c46
        '
        Me.c46.Appearance = System.Windows.Forms.Appearance.Button
        Me.c46.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c46.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c46.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c46.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c46.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c46.ForeColor = System.Drawing.Color.White
        Me.c46.Location = New System.Drawing.Point(184, 0)
        Me.c46.Margin = New System.Windows.Forms.Padding(0)
        Me.c46.Name = "c46"
        Me.c46.Size = New System.Drawing.Size(15, 22)
        Me.c46.TabIndex = 13
        Me.c46.Text = "*"
        Me.c46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c46.UseCompatibleTextRendering = True
        Me.c46.UseMnemonic = False
        Me.c46.UseVisualStyleBackColor = False
        '
        'c45
        '
        Me.c45.Appearance = System.Windows.Forms.Appearance.Button
        Me.c45.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c45.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c45.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c45.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c45.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c45.ForeColor = System.Drawing.Color.White
        Me.c45.Location = New System.Drawing.Point(169, 0)
        Me.c45.Margin = New System.Windows.Forms.Padding(0)
        Me.c45.Name = "c45"
        Me.c45.Size = New System.Drawing.Size(15, 22)
        Me.c45.TabIndex = 12
        Me.c45.Text = "0"
        Me.c45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c45.UseCompatibleTextRendering = True
        Me.c45.UseMnemonic = False
        Me.c45.UseVisualStyleBackColor = False
        '
        'c44
        '
        Me.c44.Appearance = System.Windows.Forms.Appearance.Button
        Me.c44.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c44.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c44.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c44.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c44.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c44.ForeColor = System.Drawing.Color.White
        Me.c44.Location = New System.Drawing.Point(153, 0)
        Me.c44.Margin = New System.Windows.Forms.Padding(0)
        Me.c44.Name = "c44"
        Me.c44.Size = New System.Drawing.Size(16, 22)
        Me.c44.TabIndex = 11
        Me.c44.Text = "/"
        Me.c44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c44.UseCompatibleTextRendering = True
        Me.c44.UseMnemonic = False
        Me.c44.UseVisualStyleBackColor = False
        '
        'c43
        '
        Me.c43.Appearance = System.Windows.Forms.Appearance.Button
        Me.c43.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c43.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c43.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c43.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c43.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c43.ForeColor = System.Drawing.Color.White
        Me.c43.Location = New System.Drawing.Point(139, 0)
        Me.c43.Margin = New System.Windows.Forms.Padding(0)
        Me.c43.Name = "c43"
        Me.c43.Size = New System.Drawing.Size(14, 22)
        Me.c43.TabIndex = 10
        Me.c43.Text = "."
        Me.c43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c43.UseCompatibleTextRendering = True
        Me.c43.UseMnemonic = False
        Me.c43.UseVisualStyleBackColor = False
        '
        'c42
        '
        Me.c42.Appearance = System.Windows.Forms.Appearance.Button
        Me.c42.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c42.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c42.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c42.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c42.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c42.ForeColor = System.Drawing.Color.White
        Me.c42.Location = New System.Drawing.Point(125, 0)
        Me.c42.Margin = New System.Windows.Forms.Padding(0)
        Me.c42.Name = "c42"
        Me.c42.Size = New System.Drawing.Size(14, 22)
        Me.c42.TabIndex = 9
        Me.c42.Text = "-"
        Me.c42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c42.UseCompatibleTextRendering = True
        Me.c42.UseMnemonic = False
        Me.c42.UseVisualStyleBackColor = False
        '
        'c41
        '
        Me.c41.Appearance = System.Windows.Forms.Appearance.Button
        Me.c41.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c41.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c41.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c41.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c41.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c41.ForeColor = System.Drawing.Color.White
        Me.c41.Location = New System.Drawing.Point(111, 0)
        Me.c41.Margin = New System.Windows.Forms.Padding(0)
        Me.c41.Name = "c41"
        Me.c41.Size = New System.Drawing.Size(14, 22)
        Me.c41.TabIndex = 8
        Me.c41.Text = ","
        Me.c41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c41.UseCompatibleTextRendering = True
        Me.c41.UseMnemonic = False
        Me.c41.UseVisualStyleBackColor = False
        '
        'c40
        '
        Me.c40.Appearance = System.Windows.Forms.Appearance.Button
        Me.c40.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c40.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c40.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c40.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c40.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c40.ForeColor = System.Drawing.Color.White
        Me.c40.Location = New System.Drawing.Point(96, 0)
        Me.c40.Margin = New System.Windows.Forms.Padding(0)
        Me.c40.Name = "c40"
        Me.c40.Size = New System.Drawing.Size(15, 22)
        Me.c40.TabIndex = 7
        Me.c40.Text = "M"
        Me.c40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c40.UseCompatibleTextRendering = True
        Me.c40.UseMnemonic = False
        Me.c40.UseVisualStyleBackColor = False
        '
        'c39
        '
        Me.c39.Appearance = System.Windows.Forms.Appearance.Button
        Me.c39.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c39.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c39.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c39.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c39.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c39.ForeColor = System.Drawing.Color.White
        Me.c39.Location = New System.Drawing.Point(80, 0)
        Me.c39.Margin = New System.Windows.Forms.Padding(0)
        Me.c39.Name = "c39"
        Me.c39.Size = New System.Drawing.Size(16, 22)
        Me.c39.TabIndex = 6
        Me.c39.Text = "N"
        Me.c39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c39.UseCompatibleTextRendering = True
        Me.c39.UseMnemonic = False
        Me.c39.UseVisualStyleBackColor = False
        '
        'c38
        '
        Me.c38.Appearance = System.Windows.Forms.Appearance.Button
        Me.c38.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c38.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c38.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c38.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c38.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c38.ForeColor = System.Drawing.Color.White
        Me.c38.Location = New System.Drawing.Point(65, 0)
        Me.c38.Margin = New System.Windows.Forms.Padding(0)
        Me.c38.Name = "c38"
        Me.c38.Size = New System.Drawing.Size(15, 22)
        Me.c38.TabIndex = 5
        Me.c38.Text = "B"
        Me.c38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c38.UseCompatibleTextRendering = True
        Me.c38.UseMnemonic = False
        Me.c38.UseVisualStyleBackColor = False
        '
        'c37
        '
        Me.c37.Appearance = System.Windows.Forms.Appearance.Button
        Me.c37.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c37.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c37.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c37.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c37.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c37.ForeColor = System.Drawing.Color.White
        Me.c37.Location = New System.Drawing.Point(50, 0)
        Me.c37.Margin = New System.Windows.Forms.Padding(0)
        Me.c37.Name = "c37"
        Me.c37.Size = New System.Drawing.Size(15, 22)
        Me.c37.TabIndex = 4
        Me.c37.Text = "V"
        Me.c37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c37.UseCompatibleTextRendering = True
        Me.c37.UseMnemonic = False
        Me.c37.UseVisualStyleBackColor = False
        '
        'c34
        '
        Me.c34.Appearance = System.Windows.Forms.Appearance.Button
        Me.c34.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c34.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c34.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c34.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c34.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c34.ForeColor = System.Drawing.Color.White
        Me.c34.Location = New System.Drawing.Point(15, 0)
        Me.c34.Margin = New System.Windows.Forms.Padding(0)
        Me.c34.Name = "c34"
        Me.c34.Size = New System.Drawing.Size(16, 22)
        Me.c34.TabIndex = 3
        Me.c34.Text = "A"
        Me.c34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c34.UseCompatibleTextRendering = True
        Me.c34.UseMnemonic = False
        Me.c34.UseVisualStyleBackColor = False
        '
        'c36
        '
        Me.c36.Appearance = System.Windows.Forms.Appearance.Button
        Me.c36.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c36.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c36.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c36.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c36.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c36.ForeColor = System.Drawing.Color.White
        Me.c36.Location = New System.Drawing.Point(34, 0)
        Me.c36.Margin = New System.Windows.Forms.Padding(0)
        Me.c36.Name = "c36"
        Me.c36.Size = New System.Drawing.Size(16, 22)
        Me.c36.TabIndex = 2
        Me.c36.Text = "C"
        Me.c36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c36.UseCompatibleTextRendering = True
        Me.c36.UseMnemonic = False
        Me.c36.UseVisualStyleBackColor = False
        '
        'c35
        '
        Me.c35.Appearance = System.Windows.Forms.Appearance.Button
        Me.c35.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c35.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c35.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c35.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c35.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c35.ForeColor = System.Drawing.Color.White
        Me.c35.Location = New System.Drawing.Point(19, 0)
        Me.c35.Margin = New System.Windows.Forms.Padding(0)
        Me.c35.Name = "c35"
        Me.c35.Size = New System.Drawing.Size(15, 22)
        Me.c35.TabIndex = 1
        Me.c35.Text = "D"
        Me.c35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c35.UseCompatibleTextRendering = True
        Me.c35.UseMnemonic = False
        Me.c35.UseVisualStyleBackColor = False
        '
        'c33
        '
        Me.c33.Appearance = System.Windows.Forms.Appearance.Button
        Me.c33.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c33.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.c33.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
        Me.c33.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c33.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c33.ForeColor = System.Drawing.Color.White
        Me.c33.Location = New System.Drawing.Point(0, 0)
        Me.c33.Margin = New System.Windows.Forms.Padding(0)
        Me.c33.Name = "c33"
        Me.c33.Size = New System.Drawing.Size(15, 22)
        Me.c33.TabIndex = 0
        Me.c33.Text = "E"
        Me.c33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.c33.UseCompatibleTextRendering = True
        Me.c33.UseMnemonic = False
        Me.c33.UseVisualStyleBackColor = False
    End Sub

End Class
