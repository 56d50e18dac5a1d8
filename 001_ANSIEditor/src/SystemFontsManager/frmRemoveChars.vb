' A dialog that collects numbers for one of three modes, each picked with a radio button: a
' From/To range, a First value or a Last value. RadioSelected enables the boxes for the chosen
' mode and greys out the others. ValueChanged cleans up all four boxes, checks the active mode's
' values against the count shown in lblNumChars, and enables or disables Continue. The buttons
' close the dialog with OK or Abort.
Imports System.Windows.Forms
Namespace SystemFontsManager
Public Class frmRemoveChars
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        UpdateButton(btnAbort, Color.FromArgb(255, 196, 50, 50), Color.FromArgb(255, 255, 96, 96))
        UpdateButton(btnContinue, Color.FromArgb(255, 50, 50, 196), Color.FromArgb(255, 96, 96, 255))

        AddHandler btnAbort.Click, AddressOf Abort_Click
        AddHandler btnContinue.Click, AddressOf Continue_Click
        AddHandler txtFrom.TextChanged, AddressOf ValueChanged
        AddHandler txtTo.TextChanged, AddressOf ValueChanged
        AddHandler txtFirst.TextChanged, AddressOf ValueChanged
        AddHandler txtLast.TextChanged, AddressOf ValueChanged
        AddHandler Me.Activated, AddressOf Form_Activated
        ' Each radio button has two Click handlers. They run in the order they were added, so the
        ' box styling changes before ValueChanged re-validates.
        AddHandler rRange.Click, AddressOf RadioSelected
        AddHandler rStart.Click, AddressOf RadioSelected
        AddHandler rEnd.Click, AddressOf RadioSelected
        AddHandler rRange.Click, AddressOf ValueChanged
        AddHandler rStart.Click, AddressOf ValueChanged
        AddHandler rEnd.Click, AddressOf ValueChanged
        ' Validating again on focus also normalises a box's text as soon as the user enters it.
        AddHandler txtFirst.GotFocus, AddressOf ValueChanged
        AddHandler txtLast.GotFocus, AddressOf ValueChanged
        AddHandler txtFrom.GotFocus, AddressOf ValueChanged
        AddHandler txtTo.GotFocus, AddressOf ValueChanged
        ' This sets up the range-mode appearance at startup. It does not set rRange.Checked, and
        ' it does not run ValueChanged.
        RadioSelected(rRange, EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' Continue is not recalculated here. Its state updates when a box's text changes, a box
    ''' gains focus, or a mode radio button is clicked.
    ''' </summary>
    Friend Sub RadioSelected(Sender As Object, e As EventArgs)
        ' The member is read late-bound by name. Only the three radio-button names match a Case,
        ' so any other sender changes nothing.
        Dim object_name As Object = Sender.Name
        Select Case object_name

            Case "rRange"
                txtFrom.Enabled = True
                txtTo.Enabled = True
                txtFrom.BackColor = Color.White
                txtFrom.LabelForeColor = Color.White
                txtFrom.BorderStyle = BorderStyle.Fixed3D
                txtFrom.Refresh()
                txtTo.BackColor = Color.White
                txtTo.LabelForeColor = Color.White
                txtTo.BorderStyle = BorderStyle.Fixed3D
                txtTo.Refresh()
                txtFirst.BackColor = Color.Gray
                txtFirst.LabelForeColor = Color.DarkGray
                txtFirst.BorderStyle = BorderStyle.None
                txtLast.BackColor = Color.Gray
                txtLast.LabelForeColor = Color.DarkGray
                txtLast.BorderStyle = BorderStyle.None
                txtFirst.Refresh()
                txtLast.Refresh()
                txtFirst.Enabled = False
                txtLast.Enabled = False


            Case "rStart"
                txtFirst.Enabled = True
                txtFirst.BackColor = Color.White
                txtFirst.LabelForeColor = Color.White
                txtFirst.BorderStyle = BorderStyle.Fixed3D
                txtFirst.Refresh()
                txtFrom.BackColor = Color.Gray
                txtFrom.LabelForeColor = Color.DarkGray
                txtFrom.BorderStyle = BorderStyle.None
                txtTo.BackColor = Color.Gray
                txtTo.LabelForeColor = Color.DarkGray
                txtTo.BorderStyle = BorderStyle.None
                txtLast.BackColor = Color.Gray
                txtLast.LabelForeColor = Color.DarkGray
                txtLast.BorderStyle = BorderStyle.None
                txtFrom.Refresh()
                txtTo.Refresh()
                txtLast.Refresh()
                txtFrom.Enabled = False
                txtTo.Enabled = False
                txtLast.Enabled = False


            Case "rEnd"
                txtLast.Enabled = True
                txtLast.BackColor = Color.White
                txtLast.LabelForeColor = Color.White
                txtLast.BorderStyle = BorderStyle.Fixed3D
                txtLast.Refresh()
                txtFrom.BorderStyle = BorderStyle.None
                txtFrom.BackColor = Color.Gray
                txtFrom.LabelForeColor = Color.DarkGray
                txtTo.BorderStyle = BorderStyle.None
                txtTo.BackColor = Color.Gray
                txtTo.LabelForeColor = Color.DarkGray
                txtFirst.BorderStyle = BorderStyle.None
                txtFirst.BackColor = Color.Gray
                txtFirst.LabelForeColor = Color.DarkGray
                txtFrom.Refresh()
                txtTo.Refresh()
                txtFirst.Refresh()
                txtFrom.Enabled = False
                txtTo.Enabled = False
                txtFirst.Enabled = False
        End Select
    End Sub

    Private Sub FontProperties_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    End Sub

    Friend Sub Form_Activated(Sender As Object, e As EventArgs)
        ' The gradient background is only regenerated when the form is not minimised.
        If (Me.WindowState = FormWindowState.Minimized) Then
            Exit Sub
        End If
        ' A new background image is built on every activation, so it follows the form's current
        ' size.
        Me.BackgroundImage = CreateBGImageForControl(Me, Color.FromArgb(240, 10, 10, 50), Color.FromArgb(240, 80, 80, 180), Drawing2D.LinearGradientMode.Vertical, 0, 1)
        Me.BackgroundImageLayout = ImageLayout.Stretch
        DrawForm(Me, 30)

        ' The two buttons are raised to the top of the z-order after the form is redrawn.
        btnContinue.BringToFront()
        btnAbort.BringToFront()
    End Sub

    Sub Abort_Click(sender As Object, e As EventArgs)
        ' On a modal form, setting DialogResult closes it, and ShowDialog returns this value to
        ' the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.Abort
    End Sub

    Sub Continue_Click(sender As Object, e As EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub


    ''' <summary>
    ''' All four boxes are cleaned up on every call, whichever box or radio button raised the event.
    ''' Only the active mode's boxes decide whether Continue is enabled.
    ''' </summary>
    Sub ValueChanged(sender As Object, e As EventArgs)
        ' Empty, non-numeric or out-of-range text in any box is reset to 0. Negative numbers become positive, so
        ' "-5" is read as 5.
        If (txtTo.Text = "" Or Not IsNumeric(txtTo.Text) OrElse Math.Abs(CDbl(txtTo.Text)) > Integer.MaxValue) Then
            txtTo.Text = 0
        End If
        If (txtFrom.Text = "" Or Not IsNumeric(txtFrom.Text) OrElse Math.Abs(CDbl(txtFrom.Text)) > Integer.MaxValue) Then
            txtFrom.Text = 0
        End If
        If (txtFirst.Text = "" Or Not IsNumeric(txtFirst.Text) OrElse Math.Abs(CDbl(txtFirst.Text)) > Integer.MaxValue) Then
            txtFirst.Text = 0
        End If
        If (txtLast.Text = "" Or Not IsNumeric(txtLast.Text) OrElse Math.Abs(CDbl(txtLast.Text)) > Integer.MaxValue) Then
            txtLast.Text = 0
        End If
        ' CInt rounds fractions to the nearest integer, with halves going to the even number. For
        ' example, "2.5" becomes 2, "3.7" becomes 4, and "-5" becomes 5.
        txtTo.Text = Math.Abs(CInt(txtTo.Text))
        txtFrom.Text = Math.Abs(CInt(txtFrom.Text))
        txtFirst.Text = Math.Abs(CInt(txtFirst.Text))
        txtLast.Text = Math.Abs(CInt(txtLast.Text))

        Dim tFrom As Integer = txtFrom.Text
        Dim tTo As Integer = txtTo.Text
        Dim tFirst As Integer = txtFirst.Text
        Dim tLast As Integer = txtLast.Text
        ' The upper limit comes from the text of lblNumChars, and every bound checked below is
        ' strict.
        Dim tNumChars As Integer = lblNumChars.Text

        Dim IsOK As Boolean = False
        If (rRange.Checked) Then
            ' With 100 characters, From 10 and To 50 pass. To 100 fails because To must be less
            ' than the count. From 50 with To 50 fails because To must be greater than From. A
            ' zero in either box also fails.
            If tFrom > 0 And tTo > 0 And tTo < tNumChars Then
                If tTo > tFrom Then
                    IsOK = True
                End If
            End If
        ElseIf (rStart.Checked) Then
            ' With 100 characters, First is accepted only from 1 to 99.
            If tFirst > 0 And tFirst < tNumChars Then
                IsOK = True
            End If
        ElseIf (rEnd.Checked) Then
            ' Last follows the same rule as First: it must be at least 1 and below the character
            ' count.
            If tLast > 0 And tLast < tNumChars Then
                IsOK = True
            End If
        End If
        If (Not IsOK) Then
            btnContinue.Enabled = False
        Else
            btnContinue.Enabled = True
        End If
    End Sub
End Class
End Namespace
