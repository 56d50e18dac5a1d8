Namespace SystemFontsManager
''' <summary>
''' The System Font Manager's dialog to add or edit a system (name and icon) or a sub type (name
''' only). CharSetsManager reads txtName and iconImage after OK and writes them to the index.
''' </summary>
Public Class CharSetsManager_AddSystem
    Inherits DialogFormTemplate

    Public Enum eMode
        AddNew
        Edit
    End Enum

    Public Enum eFormType
        NewSystem
        NewSubType
    End Enum

    Friend WithEvents lblHeader As New Label
    Friend WithEvents lblName As New Label
    Friend WithEvents txtName As New TextBox
    Friend WithEvents lblIcon As New Label
    ''' <summary>
    ''' The system's 16x16 icon; a click picks an image file for it.
    ''' </summary>
    Friend WithEvents iconImage As New PictureBox

    Sub New(ByVal mode As eMode, ByVal formType As eFormType)
        MyBase.New()
        Me.ClientSize = New Size(420, 170)

        lblHeader.SetBounds(5, 10, 400, 30)
        lblHeader.Font = New Font("Segoe UI", 14.25!, FontStyle.Bold)
        lblHeader.ForeColor = Color.Cyan
        lblHeader.BackColor = Color.Transparent
        lblHeader.Text = If(mode = eMode.AddNew, "Add New ", "Edit ") & If(formType = eFormType.NewSystem, "System", "Sub Type")

        lblName.SetBounds(10, 55, 80, 23)
        lblName.ForeColor = Color.White
        lblName.BackColor = Color.Transparent
        lblName.Text = "Name:"
        txtName.SetBounds(95, 52, 300, 23)
        txtName.MaxLength = 255

        lblIcon.SetBounds(10, 88, 80, 23)
        lblIcon.ForeColor = Color.White
        lblIcon.BackColor = Color.Transparent
        lblIcon.Text = "Icon:"
        iconImage.SetBounds(95, 85, 20, 20)
        iconImage.BorderStyle = BorderStyle.FixedSingle
        iconImage.SizeMode = PictureBoxSizeMode.StretchImage
        iconImage.Cursor = Cursors.Hand
        lblIcon.Visible = (formType = eFormType.NewSystem)
        iconImage.Visible = (formType = eFormType.NewSystem)

        Me.Controls.AddRange(New Control() {lblHeader, lblName, txtName, lblIcon, iconImage})
        Me.Text = lblHeader.Text
    End Sub

    ''' <summary>
    ''' A system always leaves with an icon (the manager lists systems by it): without a chosen
    ''' one it gets the icon the manager shows for systems that have none.
    ''' </summary>
    Public Overrides Sub btnOkay_Click(ByVal sender As Object, ByVal e As EventArgs)
        If iconImage.Visible AndAlso iconImage.Image Is Nothing Then iconImage.Image = My.Resources.icoNewFile
        MyBase.btnOkay_Click(sender, e)
    End Sub

    Private Sub iconImage_Click(sender As Object, e As EventArgs) Handles iconImage.Click
        Using ofd As New OpenFileDialog
            ofd.Filter = "Images (*.png;*.bmp;*.gif;*.ico)|*.png;*.bmp;*.gif;*.ico|All Files (*.*)|*.*"
            If ofd.ShowDialog(Me) = DialogResult.OK Then
                Using img As Image = Image.FromFile(ofd.FileName)
                    iconImage.Image = New Bitmap(img, 16, 16)
                End Using
            End If
        End Using
    End Sub

End Class
End Namespace
