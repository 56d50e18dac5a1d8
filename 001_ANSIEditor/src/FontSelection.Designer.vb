Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FontSelection
    Inherits ANSI_Editor.DialogFormTemplate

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
        Me.lblFontSelector = New System.Windows.Forms.Label()
        Me.lblMsgNoFonts = New System.Windows.Forms.Label()
        Me.AteFontList1 = New ANSI_Editor.ATEFontList()
        Me.chkShowPreviews = New System.Windows.Forms.CheckBox()
        Me.chkUseDefaultPreviewText = New System.Windows.Forms.CheckBox()
        Me.txtCustomPreviewText = New System.Windows.Forms.TextBox()
        CType(Me.AteFontList1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AteFontList1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblFontSelector
        '
        Me.lblFontSelector.BackColor = System.Drawing.Color.Transparent
        Me.lblFontSelector.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblFontSelector.ForeColor = System.Drawing.Color.Cyan
        Me.lblFontSelector.Location = New System.Drawing.Point(20, 5)
        Me.lblFontSelector.Name = "lblFontSelector"
        Me.lblFontSelector.Size = New System.Drawing.Size(670, 30)
        Me.lblFontSelector.TabIndex = 9999
        Me.lblFontSelector.Text = "Select a Font"
        Me.lblFontSelector.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMsgNoFonts
        '
        Me.lblMsgNoFonts.BackColor = System.Drawing.Color.Transparent
        Me.lblMsgNoFonts.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgNoFonts.ForeColor = System.Drawing.Color.Red
        Me.lblMsgNoFonts.Location = New System.Drawing.Point(20, 495)
        Me.lblMsgNoFonts.Name = "lblMsgNoFonts"
        Me.lblMsgNoFonts.Size = New System.Drawing.Size(300, 30)
        Me.lblMsgNoFonts.TabIndex = 999
        Me.lblMsgNoFonts.Text = "No Font in Collection To Choose From!"
        Me.lblMsgNoFonts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMsgNoFonts.Visible = False
        '
        'AteFontList1
        '
        Me.AteFontList1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.AteFontList1.DisableContextMenu = False
        Me.AteFontList1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.AteFontList1.IsSplitterFixed = True
        Me.AteFontList1.Location = New System.Drawing.Point(5, 35)
        Me.AteFontList1.Name = "AteFontList1"
        Me.AteFontList1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'AteFontList1.Panel2
        '
        Me.AteFontList1.Panel2.BackColor = System.Drawing.Color.Silver
        Me.AteFontList1.Panel2MinSize = 150
        Me.AteFontList1.PreviewMode = False
        Me.AteFontList1.Size = New System.Drawing.Size(800, 440)
        Me.AteFontList1.SplitterDistance = 25
        Me.AteFontList1.TabIndex = 10000
        '
        'chkShowPreviews
        '
        Me.chkShowPreviews.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkShowPreviews.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowPreviews.ForeColor = System.Drawing.Color.White
        Me.chkShowPreviews.Location = New System.Drawing.Point(25, 528)
        Me.chkShowPreviews.Name = "chkShowPreviews"
        Me.chkShowPreviews.Size = New System.Drawing.Size(133, 30)
        Me.chkShowPreviews.TabIndex = 10007
        Me.chkShowPreviews.Text = "Show Previews"
        Me.chkShowPreviews.UseCompatibleTextRendering = True
        Me.chkShowPreviews.UseMnemonic = False
        Me.chkShowPreviews.UseVisualStyleBackColor = True
        '
        'chkUseDefaultPreviewText
        '
        Me.chkUseDefaultPreviewText.Checked = True
        Me.chkUseDefaultPreviewText.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseDefaultPreviewText.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkUseDefaultPreviewText.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseDefaultPreviewText.ForeColor = System.Drawing.Color.White
        Me.chkUseDefaultPreviewText.Location = New System.Drawing.Point(165, 528)
        Me.chkUseDefaultPreviewText.Name = "chkUseDefaultPreviewText"
        Me.chkUseDefaultPreviewText.Size = New System.Drawing.Size(136, 30)
        Me.chkUseDefaultPreviewText.TabIndex = 10008
        Me.chkUseDefaultPreviewText.Text = "Use Default Text"
        Me.chkUseDefaultPreviewText.UseCompatibleTextRendering = True
        Me.chkUseDefaultPreviewText.UseMnemonic = False
        Me.chkUseDefaultPreviewText.UseVisualStyleBackColor = True
        '
        'txtCustomPreviewText
        '
        Me.txtCustomPreviewText.Enabled = False
        Me.txtCustomPreviewText.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCustomPreviewText.Location = New System.Drawing.Point(305, 528)
        Me.txtCustomPreviewText.MaxLength = 15
        Me.txtCustomPreviewText.Name = "txtCustomPreviewText"
        Me.txtCustomPreviewText.Size = New System.Drawing.Size(140, 25)
        Me.txtCustomPreviewText.TabIndex = 10009
        Me.txtCustomPreviewText.WordWrap = False
        '
        'FontSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(876, 636)
        Me.Controls.Add(Me.txtCustomPreviewText)
        Me.Controls.Add(Me.chkUseDefaultPreviewText)
        Me.Controls.Add(Me.chkShowPreviews)
        Me.Controls.Add(Me.AteFontList1)
        Me.Controls.Add(Me.lblMsgNoFonts)
        Me.Controls.Add(Me.lblFontSelector)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FontSelection"
        Me.Opacity = 0.99R
        Me.Controls.SetChildIndex(Me.lblFontSelector, 0)
        Me.Controls.SetChildIndex(Me.lblMsgNoFonts, 0)
        Me.Controls.SetChildIndex(Me.AteFontList1, 0)
        Me.Controls.SetChildIndex(Me.chkShowPreviews, 0)
        Me.Controls.SetChildIndex(Me.chkUseDefaultPreviewText, 0)
        Me.Controls.SetChildIndex(Me.txtCustomPreviewText, 0)
        CType(Me.AteFontList1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AteFontList1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFontSelector As System.Windows.Forms.Label
    Friend WithEvents lblMsgNoFonts As System.Windows.Forms.Label
    Friend WithEvents AteFontList1 As ANSI_Editor.ATEFontList
    Friend WithEvents chkShowPreviews As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseDefaultPreviewText As System.Windows.Forms.CheckBox
    Friend WithEvents txtCustomPreviewText As System.Windows.Forms.TextBox
End Class
