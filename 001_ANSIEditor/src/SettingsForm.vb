''' <summary>
''' A settings dialog that records the user's choices in Friend fields: the outline number from the
''' checked rOL button and the file-exists action code from the checked exists radio button, each
''' taken from the sender's Tag. On Load it sets the button captions, the Esc and Enter bindings and
''' the gradient panel backgrounds. The exists radio buttons are restyled together: ExistsChanged
''' sets the checked and unchecked look, and the hover handlers change it and then restore it. Two
''' browse buttons fill the font folder and backup zip path text boxes through the standard folder
''' and save dialogs.
''' </summary>
Public Class SettingsForm
    Inherits DialogFormTemplate

    ''' <summary>
    ''' Keeps 9 until a rOL button becomes checked, then holds that button's Tag as an integer.
    ''' </summary>
    Friend locSelectedOutline As Integer = 9
    Friend locAskConfirmation As Boolean = False
    ''' <summary>
    ''' Keeps "d" until an exists radio button with a non-null Tag is checked, then holds that Tag's
    ''' string.
    ''' </summary>
    Friend locExists As String = "d"
    Friend CheckedFontStyle As Font
    Friend UnCheckedFontStyle As Font

    Sub New()
        InitializeComponent()
        ' Takes the designer-set fonts of two radio buttons as the checked and unchecked styles,
        ' so it must run after InitializeComponent; ExistsChanged switches fonts between these
        ' two.
        CheckedFontStyle = rExistsDupe.Font
        UnCheckedFontStyle = rExistsOver.Font
    End Sub

    Private Sub SettingsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnCancel.Text = "&Cancel"
        ' A doubled ampersand shows a literal "&", while a single one marks the access key.
        btnOkay.Text = "&Save && Close"
        ' Esc triggers btnCancel and Enter triggers btnOkay.
        Me.CancelButton = btnCancel
        Me.AcceptButton = btnOkay

        ' Stretch makes the generated image fill each panel.
        pOL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        gSauceMeta.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        pExists.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        pOL.BackgroundImage = InterfaceRoutines.CreateBGImageForControl(pOL, Color.FromArgb(0, 0, 0, 32), Color.FromArgb(240, 62, 32, 156), Drawing2D.LinearGradientMode.Vertical, Color.FromArgb(64, 16, 16, 128).ToArgb, 1)
        gSauceMeta.BackgroundImage = InterfaceRoutines.CreateBGImageForControl(gSauceMeta, Color.FromArgb(0, 0, 0, 32), Color.FromArgb(240, 62, 32, 156), Drawing2D.LinearGradientMode.Vertical, Color.FromArgb(64, 16, 16, 128).ToArgb, 0)
        pExists.BackgroundImage = InterfaceRoutines.CreateBGImageForControl(pExists, Color.FromArgb(0, 0, 0, 32), Color.FromArgb(240, 62, 32, 156), Drawing2D.LinearGradientMode.Vertical, Color.FromArgb(64, 16, 16, 128).ToArgb, 1)

    End Sub

    Private Sub btnBrowseFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseFolder.Click
        FolderBrowserDialog1.SelectedPath = txtFontsCollectionPath.Text
        FolderBrowserDialog1.ShowNewFolderButton = True
        FolderBrowserDialog1.Description = "Select the Folder where you store your Ansi Fonts."
        ' The text box changes only when the dialog returns OK and the chosen folder exists.
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK AndAlso IO.Directory.Exists(FolderBrowserDialog1.SelectedPath) Then
            txtFontsCollectionPath.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub OSChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rOL0.CheckChanged, rOL1.CheckChanged, rOL2.CheckChanged, rOL3.CheckChanged, rOL4.CheckChanged, rOL5.CheckChanged, rOL6.CheckChanged, rOL7.CheckChanged, rOL8.CheckChanged, rOL9.CheckChanged, rOLA.CheckChanged, rOLB.CheckChanged, rOLC.CheckChanged, rOLD.CheckChanged, rOLE.CheckChanged, rOLF.CheckChanged, rOLG.CheckChanged, rOLH.CheckChanged, rOLI.CheckChanged
        ' CheckChanged fires for the button being cleared and for the one being set, so only the
        ' checked sender writes. A Tag of "12" gives 12, and CInt throws if the Tag is not
        ' numeric.
        If CType(sender, TorvoNor.SpecialButton).Checked Then locSelectedOutline = CInt(CType(sender, TorvoNor.SpecialButton).Tag)
    End Sub

    Private Sub ExistsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rExistsDupe.CheckedChanged, rExistsAsk.CheckedChanged, rExistsOver.CheckedChanged, rExistsRen.CheckedChanged, rExistsSkip.CheckedChanged
        ' With And rather than AndAlso, both checks are evaluated; a checked button with no Tag is
        ' ignored entirely.
        If CType(sender, RadioButton).Checked And CType(sender, RadioButton).Tag IsNot Nothing Then
            locExists = CType(sender, RadioButton).Tag.ToString
            CType(sender, RadioButton).ForeColor = Color.Black
            CType(sender, RadioButton).BackColor = Color.SkyBlue
            CType(sender, RadioButton).Font = CheckedFontStyle
            ' Only radio buttons placed directly in pExists are reset, and the checked sender is
            ' skipped by the Checked test.
            For Each c As Control In Me.pExists.Controls
                If TypeOf c Is RadioButton AndAlso Not CType(c, RadioButton).Checked Then
                    CType(c, RadioButton).ForeColor = Color.Silver
                    CType(c, RadioButton).BackColor = Color.Transparent
                    CType(c, RadioButton).Font = UnCheckedFontStyle
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' When hovered, a checked button gets a yellow background and an unchecked one gets yellow
    ''' text; RadioMouseOut restores the colours that ExistsChanged uses.
    ''' </summary>
    Private Sub RadioMouseOver(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rExistsDupe.MouseMove, rExistsAsk.MouseMove, rExistsOver.MouseMove, rExistsRen.MouseMove, rExistsSkip.MouseMove
        If CType(sender, RadioButton).Checked Then
            CType(sender, RadioButton).BackColor = Color.Yellow
        Else
            CType(sender, RadioButton).ForeColor = Color.Yellow
        End If
    End Sub

    Private Sub RadioMouseOut(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rExistsSkip.MouseLeave, rExistsRen.MouseLeave, rExistsOver.MouseLeave, rExistsDupe.MouseLeave, rExistsAsk.MouseLeave
        If CType(sender, RadioButton).Checked Then
            CType(sender, RadioButton).BackColor = Color.SkyBlue
        Else
            CType(sender, RadioButton).ForeColor = Color.Silver
        End If
    End Sub

    Private Sub btnBrowseFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseFile.Click
        SaveFileDialog1.Filter = "Zip Files (*.ZIP)|*.ZIP"
        SaveFileDialog1.FilterIndex = 0
        ' An empty text box falls back to the default backup file name.
        SaveFileDialog1.FileName = IIf(Not txtFontsBackupLocation.Text = "", txtFontsBackupLocation.Text, "ATEFontsCollectionBackup.ZIP")
        ' A new file name may be chosen, but its folder must already exist.
        SaveFileDialog1.CheckFileExists = False
        SaveFileDialog1.CheckPathExists = True
        SaveFileDialog1.DefaultExt = ".ZIP"
        SaveFileDialog1.Title = "Specify File Location for Fonts Collection Backup"
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            txtFontsBackupLocation.Text = SaveFileDialog1.FileName
        End If
    End Sub

End Class
