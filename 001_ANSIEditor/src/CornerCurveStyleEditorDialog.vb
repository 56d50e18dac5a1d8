Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Windows.Forms


Partial Public Class SpecialButton
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Friend Class CornerCurveStyleEditorDialog : Inherits Form

        Public EditorService As IWindowsFormsEditorService = Nothing
        ''' <summary>
        ''' The check boxes add 1, 2, 4 and 8, matching their Tag values. These sums must equal the
        ''' flags the setter masks with. For example, top-left and bottom-right give 1 + 8 = 9.
        ''' </summary>
        Public Property CornerCurveStyle As CornerCurveStyle
            Get
                ' Reading before Load returns None and also overwrites the stored value with None.
                CornerCurveStyles = CornerCurveStyle.None
                ' Each checked box adds its flag to a sum that starts at None, and the order of
                ' the additions does not matter. With all four checked the sum is 1 + 2 + 8 + 4 =
                ' 15.
                If FormLoaded Then
                    If rTopLeft.Checked Then
                        CornerCurveStyles = CornerCurveStyles + 1
                    End If
                    If rTopRight.Checked Then
                        CornerCurveStyles = CornerCurveStyles + 2
                    End If
                    If rBottomRight.Checked Then
                        CornerCurveStyles = CornerCurveStyles + 8
                    End If
                    If rBottomLeft.Checked Then
                        CornerCurveStyles = CornerCurveStyles + 4
                    End If
                End If
                Return CornerCurveStyles
            End Get
            Set(ByVal value As CornerCurveStyle)
                CornerCurveStyles = value
                ' Before Load the value is only stored, and Load_Form applies it. This setter only
                ' checks boxes and never unchecks one.
                If FormLoaded Then
                    ' Each test masks the stored value with one corner flag. If the flags match
                    ' the Tag values, 6 (2 + 4) checks rTopRight and rBottomLeft and leaves the
                    ' other two boxes as they were.
                    If ((CornerCurveStyles And CornerCurveStyle.TopLeft) <> 0) Then
                        rTopLeft.Checked = True
                    End If
                    If ((CornerCurveStyles And CornerCurveStyle.TopRight) <> 0) Then
                        rTopRight.Checked = True
                    End If
                    If ((CornerCurveStyles And CornerCurveStyle.BottomRight) <> 0) Then
                        rBottomRight.Checked = True
                    End If
                    If ((CornerCurveStyles And CornerCurveStyle.BottomLeft) <> 0) Then
                        rBottomLeft.Checked = True
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Holds the value between the setter and Load_Form. It is also what the getter overwrites
        ''' and what OK_Click recomputes.
        ''' </summary>
        Private CornerCurveStyles As CornerCurveStyle = CornerCurveStyle.None
        ''' <summary>
        ''' Stays False until the end of Load_Form and is never reset here. It decides whether the
        ''' property uses the field or the check boxes.
        ''' </summary>
        Private FormLoaded As Boolean = False

        ''' <summary>
        ''' InitializeComponent creates every box with Checked = False. So Load_Form and the setter
        ''' only ever need to turn boxes on.
        ''' </summary>
        Sub New()
            InitializeComponent()
        End Sub

        Public Sub Load_Form(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
            ' The dialog is closed by btnOk's DialogResult. This handler only recomputes the
            ' stored flags before that.
            AddHandler btnOk.Click, AddressOf OK_Click

            ' The boxes are still unchecked here, so after these four tests their states match the
            ' stored flags exactly.
            If ((CornerCurveStyles And CornerCurveStyle.TopLeft) <> 0) Then
                rTopLeft.Checked = True
            End If
            If ((CornerCurveStyles And CornerCurveStyle.TopRight) <> 0) Then
                rTopRight.Checked = True
            End If
            If ((CornerCurveStyles And CornerCurveStyle.BottomRight) <> 0) Then
                rBottomRight.Checked = True
            End If
            If ((CornerCurveStyles And CornerCurveStyle.BottomLeft) <> 0) Then
                rBottomLeft.Checked = True
            End If

            ' From here on the property reads and writes go through the check boxes.
            FormLoaded = True

        End Sub

        ''' <summary>
        ''' Wired up in Load_Form rather than by Handles. Only the OK path updates the field; Cancel
        ''' leaves it as last stored. With top-right and bottom-left checked, the field becomes 2 +
        ''' 4 = 6.
        ''' </summary>
        Public Sub OK_Click(sender As System.Object, e As System.EventArgs)

            ' Same sum as the property getter, kept in CornerCurveStyles for reads made before
            ' Load completes.
            CornerCurveStyles = CornerCurveStyle.None
            If rTopLeft.Checked Then
                CornerCurveStyles = CornerCurveStyles + 1
            End If
            If rTopRight.Checked Then
                CornerCurveStyles = CornerCurveStyles + 2
            End If
            If rBottomRight.Checked Then
                CornerCurveStyles = CornerCurveStyles + 8
            End If
            If rBottomLeft.Checked Then
                CornerCurveStyles = CornerCurveStyles + 4
            End If

        End Sub

        ''' <summary>
        ''' Fills only the clip rectangle with BackColor and does not call the base method.
        ''' </summary>
        Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)

            Dim bb As New SolidBrush(BackColor)
            pevent.Graphics.FillRectangle(bb, pevent.ClipRectangle)

        End Sub

        ''' <summary>
        ''' Calls OnPaintBackground directly and not MyBase.OnPaint, so Paint event subscribers are
        ''' not raised. A client area of 1 pixel or less in either dimension would give rc a zero
        ''' size, and the LinearGradientBrush constructor rejects that.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
            Dim LinearGradientMode As LinearGradientMode = LinearGradientMode.Vertical

            OnPaintBackground(e)

            ' Width and Height are reduced by 1 so the right and bottom edges of the 1-pixel
            ' border fall inside the client area. The form has no border style, so this rectangle
            ' is its only frame.
            Dim rc As New Rectangle(ClientRectangle.X, ClientRectangle.Y, ClientRectangle.Width - 1, ClientRectangle.Height - 1)
            ' Equal start and end colors make this a flat fill in BackColor.
            Dim br As LinearGradientBrush = New LinearGradientBrush(rc, BackColor, BackColor, LinearGradientMode)
            e.Graphics.FillRectangle(br, rc)
            ' With ClientSize 220 x 120, rc is 219 x 119. The outline then covers pixel columns 0
            ' to 219 and rows 0 to 119, the last ones inside the client area.
            e.Graphics.DrawRectangle(New Pen(Color.Black, 1), rc)
            br.Dispose()

        End Sub

        'Form overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' The components container holds ToolTip1. The buttons, labels and check boxes are in
            ' Controls, which the base Form disposes.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Me.btnOk = New System.Windows.Forms.Button()
            Me.btnCancel = New System.Windows.Forms.Button()
            Me.rTopLeft = New System.Windows.Forms.CheckBox()
            Me.rTopRight = New System.Windows.Forms.CheckBox()
            Me.rBottomLeft = New System.Windows.Forms.CheckBox()
            Me.rBottomRight = New System.Windows.Forms.CheckBox()
            Me.lblHeader = New System.Windows.Forms.Label()
            Me.lblBoxOn = New System.Windows.Forms.Label()
            Me.lblBoxOff = New System.Windows.Forms.Label()
            Me.lblOn = New System.Windows.Forms.Label()
            Me.lblOff = New System.Windows.Forms.Label()
            Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
            Me.SuspendLayout()
            '
            'lblHeader
            '
            Me.lblHeader.Name = "lblHeader"
            Me.lblHeader.AutoSize = False
            Me.lblHeader.Location = New System.Drawing.Point(10, 10)
            Me.lblHeader.Size = New System.Drawing.Size(90, 20)
            Me.lblHeader.Text = "Corner Curves"
            Me.lblHeader.UseCompatibleTextRendering = True
            Me.lblHeader.ForeColor = System.Drawing.Color.Blue
            Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblBoxOn
            '
            Me.lblBoxOn.Name = "lblBoxOn"
            Me.lblBoxOn.AutoSize = False
            Me.lblBoxOn.Location = New System.Drawing.Point(105, 10)
            Me.lblBoxOn.Size = New System.Drawing.Size(20, 20)
            Me.lblBoxOn.Text = ""
            Me.lblBoxOn.UseCompatibleTextRendering = True
            Me.lblBoxOn.BackColor = System.Drawing.Color.Green
            Me.lblBoxOn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            '
            'lblOn
            '
            Me.lblOn.Name = "lblOn"
            Me.lblOn.AutoSize = False
            Me.lblOn.Location = New System.Drawing.Point(130, 10)
            Me.lblOn.Size = New System.Drawing.Size(25, 20)
            Me.lblOn.Text = "On"
            Me.lblOn.UseCompatibleTextRendering = True
            Me.lblOn.ForeColor = System.Drawing.Color.Black
            Me.lblOn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblBoxOff
            '
            Me.lblBoxOff.Name = "lblBoxOff"
            Me.lblBoxOff.AutoSize = False
            Me.lblBoxOff.Location = New System.Drawing.Point(155, 10)
            Me.lblBoxOff.Size = New System.Drawing.Size(20, 20)
            Me.lblBoxOff.Text = ""
            Me.lblBoxOff.UseCompatibleTextRendering = True
            Me.lblBoxOff.BackColor = System.Drawing.Color.Silver
            Me.lblBoxOff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            '
            'lblOff
            '
            Me.lblOff.Name = "lblOff"
            Me.lblOff.AutoSize = False
            Me.lblOff.Location = New System.Drawing.Point(180, 10)
            Me.lblOff.Size = New System.Drawing.Size(30, 20)
            Me.lblOff.Text = "Off"
            Me.lblOff.UseCompatibleTextRendering = True
            Me.lblOff.ForeColor = System.Drawing.Color.Black
            Me.lblOff.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'btnOk
            '
            Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.Top
            Me.btnOk.AutoSize = False
            Me.btnOk.Cursor = System.Windows.Forms.Cursors.Hand
            Me.btnOk.UseCompatibleTextRendering = True
            Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.btnOk.Location = New System.Drawing.Point(130, 40)
            Me.btnOk.Name = "btnOk"
            Me.btnOk.Size = New System.Drawing.Size(50, 25)
            Me.btnOk.TabIndex = 100
            Me.btnOk.Text = "OK"
            Me.btnOk.UseVisualStyleBackColor = True
            '
            'btnCancel
            '
            Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Top
            Me.btnCancel.AutoSize = False
            Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.btnCancel.Location = New System.Drawing.Point(130, 70)
            Me.btnCancel.Name = "btnCancel"
            Me.btnCancel.Size = New System.Drawing.Size(50, 25)
            Me.btnCancel.TabIndex = 200
            Me.btnCancel.Text = "Cancel"
            Me.btnCancel.UseVisualStyleBackColor = True
            Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
            Me.btnCancel.UseCompatibleTextRendering = True

            '
            'rTopLeft
            '
            Me.rTopLeft.AutoSize = False
            Me.rTopLeft.Text = "╭"
            Me.rTopLeft.Location = New System.Drawing.Point(20, 40)
            Me.rTopLeft.Size = New Point(50, 30)
            Me.rTopLeft.Font = New System.Drawing.Font("Times New Roman", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.rTopLeft.Appearance = System.Windows.Forms.Appearance.Button
            Me.rTopLeft.BackColor = System.Drawing.Color.Silver
            Me.rTopLeft.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.rTopLeft.FlatAppearance.BorderSize = 1
            Me.rTopLeft.FlatAppearance.BorderColor = System.Drawing.Color.Black
            Me.rTopLeft.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
            Me.rTopLeft.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightGreen
            Me.rTopLeft.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Yellow
            Me.rTopLeft.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.rTopLeft.UseCompatibleTextRendering = True
            Me.rTopLeft.Name = "rTopLeft"
            Me.rTopLeft.TabIndex = 0
            Me.rTopLeft.Tag = 1
            Me.rTopLeft.Checked = False
            Me.rTopLeft.Cursor = System.Windows.Forms.Cursors.Hand
            Me.ToolTip1.SetToolTip(Me.rTopLeft, "Top Left")
            '
            'rTopRight
            '
            Me.rTopRight.AutoSize = False
            Me.rTopRight.Text = "╮"
            Me.rTopRight.Location = New System.Drawing.Point(69, 40)
            Me.rTopRight.Size = New Point(50, 30)
            Me.rTopRight.Font = New System.Drawing.Font("Times New Roman", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.rTopRight.Appearance = System.Windows.Forms.Appearance.Button
            Me.rTopRight.BackColor = System.Drawing.Color.Silver
            Me.rTopRight.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.rTopRight.FlatAppearance.BorderSize = 1
            Me.rTopRight.FlatAppearance.BorderColor = System.Drawing.Color.Black
            Me.rTopRight.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
            Me.rTopRight.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightGreen
            Me.rTopRight.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Yellow
            Me.rTopRight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.rTopRight.UseCompatibleTextRendering = True
            Me.rTopRight.Name = "rTopRight"
            Me.rTopRight.TabIndex = 5
            Me.rTopRight.Tag = 2
            Me.rTopRight.Checked = False
            Me.rTopRight.Cursor = System.Windows.Forms.Cursors.Hand
            Me.ToolTip1.SetToolTip(Me.rTopRight, "Top Right")
            '
            'rBottomRight
            '
            Me.rBottomRight.AutoSize = False
            Me.rBottomRight.Text = "╯"
            Me.rBottomRight.Location = New System.Drawing.Point(69, 69)
            Me.rBottomRight.Size = New Point(50, 30)
            Me.rBottomRight.Font = New System.Drawing.Font("Times New Roman", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.rBottomRight.Appearance = System.Windows.Forms.Appearance.Button
            Me.rBottomRight.BackColor = System.Drawing.Color.Silver
            Me.rBottomRight.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.rBottomRight.FlatAppearance.BorderSize = 1
            Me.rBottomRight.FlatAppearance.BorderColor = System.Drawing.Color.Black
            Me.rBottomRight.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
            Me.rBottomRight.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightGreen
            Me.rBottomRight.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Yellow
            Me.rBottomRight.TextAlign = System.Drawing.ContentAlignment.TopLeft
            Me.rBottomRight.UseCompatibleTextRendering = True
            Me.rBottomRight.Name = "rBottomRight"
            Me.rBottomRight.TabIndex = 10
            Me.rBottomRight.Tag = 8
            Me.rBottomRight.Checked = False
            Me.rBottomRight.Cursor = System.Windows.Forms.Cursors.Hand
            Me.ToolTip1.SetToolTip(Me.rBottomRight, "Bottom Right")
            '
            'rBottomLeft
            '
            Me.rBottomLeft.AutoSize = False
            Me.rBottomLeft.Text = "╰"
            Me.rBottomLeft.Location = New System.Drawing.Point(20, 69)
            Me.rBottomLeft.Size = New Point(50, 30)
            Me.rBottomLeft.Font = New System.Drawing.Font("Times New Roman", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.rBottomLeft.Appearance = System.Windows.Forms.Appearance.Button
            Me.rBottomLeft.BackColor = System.Drawing.Color.Silver
            Me.rBottomLeft.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.rBottomLeft.FlatAppearance.BorderSize = 1
            Me.rBottomLeft.FlatAppearance.BorderColor = System.Drawing.Color.Black
            Me.rBottomLeft.FlatAppearance.CheckedBackColor = System.Drawing.Color.Green
            Me.rBottomLeft.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightGreen
            Me.rBottomLeft.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Yellow
            Me.rBottomLeft.TextAlign = System.Drawing.ContentAlignment.TopRight
            Me.rBottomLeft.UseCompatibleTextRendering = True
            Me.rBottomLeft.Name = "rBottomLeft"
            Me.rBottomLeft.TabIndex = 15
            Me.rBottomLeft.Tag = 4
            Me.rBottomLeft.Checked = False
            Me.rBottomLeft.Cursor = System.Windows.Forms.Cursors.Hand
            Me.ToolTip1.SetToolTip(Me.rBottomLeft, "Bottom Left")
            '
            'CornerCurveStyleEditorDialog
            '
            Me.AcceptButton = Me.btnOk
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.CancelButton = Me.btnCancel
            Me.ClientSize = New System.Drawing.Size(220, 120)
            Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOk, Me.btnCancel, Me.lblHeader, Me.lblBoxOn, Me.lblBoxOff, Me.lblOn, Me.lblOff, Me.rTopLeft, Me.rTopRight, Me.rBottomLeft, Me.rBottomRight})
            Me.ControlBox = False
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            Me.Name = "CornerCurveStyleEditorDialog"
            Me.Text = "Corner Curves"
            Me.ResumeLayout(False)

        End Sub
        ''' <summary>
        ''' btnOk is also the AcceptButton, so Enter closes the dialog with OK after OK_Click runs.
        ''' btnCancel is the CancelButton, so Esc closes it with Cancel.
        ''' </summary>
        Friend WithEvents btnOk As System.Windows.Forms.Button
        Friend WithEvents btnCancel As System.Windows.Forms.Button
        ''' <summary>
        ''' The four corner boxes use Appearance.Button. Checked shows as Green and unchecked as
        ''' Silver, matching the lblBoxOn and lblBoxOff legend. Their Tag values 1, 2, 4 and 8 match
        ''' the sums in the getter and OK_Click.
        ''' </summary>
        Friend WithEvents rTopLeft As System.Windows.Forms.CheckBox
        Friend WithEvents rTopRight As System.Windows.Forms.CheckBox
        Friend WithEvents rBottomLeft As System.Windows.Forms.CheckBox
        Friend WithEvents rBottomRight As System.Windows.Forms.CheckBox
        Friend WithEvents lblHeader As System.Windows.Forms.Label
        Friend WithEvents lblBoxOn As System.Windows.Forms.Label
        Friend WithEvents lblBoxOff As System.Windows.Forms.Label
        Friend WithEvents lblOn As System.Windows.Forms.Label
        Friend WithEvents lblOff As System.Windows.Forms.Label
        ''' <summary>
        ''' Created with the components container, so Dispose releases it along with the form.
        ''' </summary>
        Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    End Class

End Class
