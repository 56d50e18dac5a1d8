''' <summary>
''' Dialog that edits one canvas dimension, keeping the result in the numeric control txtWidth in
''' both modes. A caller must call InitValue to pick width or height mode and seed the value; height
''' mode shows only the numeric box, while width mode adds 80, 160 and custom choices. The radio
''' handler keeps txtWidth in step with the chosen preset, and load, activation and end of resize
''' each return focus to it.
''' </summary>
Public Class SetWidth
    Inherits DialogFormTemplate

    Friend Sub Form_Activated(Sender As System.Object, e As System.EventArgs) Handles Me.Activated
        txtWidth.Focus()
    End Sub

    Friend Sub Form_Resize(Sender As Object, e As System.EventArgs) Handles Me.ResizeEnd
        txtWidth.Focus()
    End Sub

    Sub New()
        InitializeComponent()

        ' Widens Cancel and Save to 85 and shifts them right by 55 and 110 pixels from their
        ' inherited positions.
        MyBase.btnOkay.Text = "&Save"
        MyBase.btnOkay.Width = 85
        MyBase.btnCancel.Width = 85
        MyBase.btnCancel.Left += 55
        MyBase.btnOkay.Left += 110

        btnOkay.Text = "&Save"
        btnOkay.Width = 85
        btnCancel.Width = 85
    End Sub

    Private Sub SetWidth_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        txtWidth.Focus()
    End Sub

    Public Enum eSetMode
        SetWidth
        SetHeight
    End Enum

    Public Sub InitValue(ByVal mode As eSetMode, ByVal val As Integer)
        Select Case mode
            Case eSetMode.SetHeight
                txtWidth.Value = val
                lblHeader.Text = "Change Canvas Height"
                lblNote.Visible = False
                lblSetNewWidth.Text = "Set New Height:"
                pSelWidth.Visible = False
                txtWidth.Visible = True
                lblSetNewWidth.Visible = True
            Case eSetMode.SetWidth
                txtWidth.Value = val
                lblHeader.Text = "Change Canvas Width"
                lblNote.Visible = True
                lblSetNewWidth.Text = "Set New Width:"
                pSelWidth.Visible = True

                ' Preset widths hide the numeric box; for example 80 checks rWidth80 and hides
                ' txtWidth, while 100 checks rWidthCustom and shows it. Checking a radio here also
                ' raises the shared handler below.
                If val = 80 Then
                    txtWidth.Visible = False
                    lblSetNewWidth.Visible = False
                    rWidth80.Checked = True
                ElseIf val = 160 Then
                    txtWidth.Visible = False
                    lblSetNewWidth.Visible = False
                    rWidth160.Checked = True
                Else
                    txtWidth.Visible = True
                    lblSetNewWidth.Visible = True
                    rWidthCustom.Checked = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Runs for the radio being unchecked as well as the one being checked, but reads current
    ''' states, so either order ends the same.
    ''' </summary>
    Private Sub rWidthCustom_CheckedChanged(sender As Object, e As EventArgs) Handles rWidthCustom.CheckedChanged, rWidth160.CheckedChanged, rWidth80.CheckedChanged
        If rWidthCustom.Checked Then
            txtWidth.Visible = True
            lblSetNewWidth.Visible = True
        Else
            txtWidth.Visible = False
            lblSetNewWidth.Visible = False
            ' Copying the preset into txtWidth keeps the chosen width in that one control.
            If rWidth80.Checked Then
                txtWidth.Value = 80
            ElseIf rWidth160.Checked Then
                txtWidth.Value = 160
            End If

        End If
    End Sub
End Class
