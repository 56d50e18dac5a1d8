' Lets the user edit the metadata record of one file and writes the changes back into that same
' record object. The constructor copies the record into the text boxes and combo boxes. It then
' calls PropsCheck, which builds the file-type list for the chosen data type and shows only the
' number fields and flag checkbox that the labels record names for the chosen data type and file
' type. Selection changes in either combo box run PropsCheck again. Save runs InputErrors first,
' copies back only the visible fields, marks the record as existing and closes with OK.
#Region "Option Statements"

Option Explicit On    ' Force explicit variable declaration


#End Region 'Option Statements

#Region "Imports"

Imports System.Text.RegularExpressions
Imports System.Globalization
Imports Microsoft.VisualBasic.FileIO
Imports ANSIEditorSDK.IO
Imports Ionic.Zip
Imports System.Data
Imports ANSIEditorSDK

#End Region 'Imports

#Region "Begin Namespace"

#End Region 'Begin Namespace

Public Class SauceMetaEditor
    Inherits DialogFormTemplate

#Region "Public Variables"

    Public ArchiveFT As SauceMetaTags.ArchiveFileTypes
    Public SoundFT As SauceMetaTags.SoundFileTypes
    Public VectorFT As SauceMetaTags.VectorFileTypes
    Public GraphicsFT As SauceMetaTags.GraphicsFileType
    Public CharacterFT As SauceMetaTags.CharacterFileTypes
    Public FT As Byte = 0
    Public DT As SauceMetaTags.DataTypes

#End Region 'Public Variables

#Region "Private Variables"

    ''' <summary>
    ''' Data type currently chosen in cboDataType. Save writes it back to the record.
    ''' </summary>
    Private eDt As Byte
    ''' <summary>
    ''' Data type the file-type list was last built for. It starts at &amp;HFF, so the first
    ''' PropsCheck call builds the list for any other data type.
    ''' </summary>
    Private oeDT As Byte = &HFF
    ''' <summary>
    ''' File type currently chosen. PropsCheck sets it to 0 when the data type has no file types.
    ''' </summary>
    Private eFT As Byte = 0
    ''' <summary>
    ''' Label set for the current data type and file type. Nothing means no number fields or
    ''' checkbox apply.
    ''' </summary>
    Private oSProp As SauceProp = Nothing
    Private oSauce As SauceMeta
    ''' <summary>
    ''' Text boxes that InputErrors resets to white before it marks the failing ones again.
    ''' </summary>
    Private m_Controls As New List(Of TextBox)
    ''' <summary>
    ''' Result of the last InputErrors run.
    ''' </summary>
    Private m_bError As Boolean = False
    Private sFile As String = ""

#End Region 'Private Variables

#Region "Default Constructor"

    ''' <summary>
    ''' Initializes a new instance of the <see cref="SauceMetaEditor" /> class.
    ''' </summary>
    Private Sub New()
        InitializeComponent()

        ' The template's own buttons are hidden; btnSaveMeta and btnCancelMeta close this form
        ' instead.
        btnOkay.Visible = False
        btnCancel.Visible = False
    End Sub

    ''' <summary>
    ''' Shows the record of the file for editing; cols and lines are the page's current counts.
    ''' </summary>
    Public Sub New(ByVal sauce As ISauceMeta, ByVal file As String, ByVal cols As Integer, ByVal lines As Integer)
        ' Runs the private constructor first, so the controls exist before they are filled.
        Me.New()
        ' CType throws an InvalidCastException if the record passed in is any other ISauceMeta
        ' type.
        oSauce = CType(sauce, SauceMeta)
        sFile = file
        sbar.Text = "File: " & IO.Path.GetFileName(file) & " (" & cols & " x " & lines & ")"
        txtID.Text = oSauce.ID
        txtVersion.Text = oSauce.ByteArrayToString(oSauce.Version)
        txtTitle.Text = oSauce.Title
        txtAuthor.Text = oSauce.Author
        txtGroup.Text = oSauce.Group
        ' Stored as CCYYMMDD; a date typed as MM/DD/YYYY is shown in the same YYYY-MM-DD form.
        Dim d As DateTime
        If DateTime.TryParseExact(oSauce.CreatedDate, {"yyyyMMdd", "MM/dd/yyyy"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
            txtDate.Text = d.ToString("yyyy-MM-dd")
        Else
            ' Text that parses in neither form is shown unchanged. InputErrors will flag it unless
            ' it already has the YYYY-MM-DD shape.
            txtDate.Text = oSauce.CreatedDate
        End If
        txtTinfo1.Text = oSauce.TInfo1.ToString
        txtTinfo2.Text = oSauce.TInfo2.ToString
        txtTinfo3.Text = oSauce.TInfo3.ToString
        ' Bit 0 of Flags drives the checkbox. Save writes it back only while the checkbox is
        ' visible.
        chkIceColors.Checked = oSauce.ExamineBit(oSauce.Flags, 0)
        m_Controls.AddRange({txtTitle, txtAuthor, txtGroup, txtDate, txtTinfo1, txtTinfo2, txtTinfo3})
        eDt = oSauce.DataType
        eFT = oSauce.FileType
        oSauce.BindDataTypesToComboBox(cboDataType)
        ' This is set before the handlers are attached, so it raises no PropsCheck call of its
        ' own.
        cboDataType.SelectedValue = eDt
        ' Builds the file-type list and sets field visibility for the record's stored pair.
        PropsCheck(eDt, eFT)
        ' Handlers are attached only now, so the binding done during construction cannot re-enter
        ' these routines.
        AddHandler cboDataType.SelectedIndexChanged, AddressOf cboDataType_SelectedIndexChanged
        AddHandler cboFileType.SelectedIndexChanged, AddressOf cboFileType_SelectedIndexChanged
    End Sub

#End Region 'Default Constructor

#Region "Events"

#Region "Private Events"


    ''' <summary>
    ''' Closes without touching the record, because only Save writes to it.
    ''' </summary>
    Private Sub btnCancelMeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelMeta.Click
        Close()
    End Sub

    ''' <summary>
    ''' Handles the Activated event of the form control.
    ''' </summary>
    ''' <param name="Sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
    ''' <remarks>
    ''' created:  	10/29/2013
    ''' </remarks>
    Friend Sub Form_Activated(ByVal Sender As Object, ByVal e As EventArgs) Handles Me.Activated
        InterfaceRoutines.DrawForm(Me, 30)
        txtTitle.Focus()
    End Sub

    ''' <summary>
    ''' Handles the Resize event of the form control.
    ''' </summary>
    ''' <param name="Sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
    ''' <remarks>
    ''' created:  	10/29/2013
    ''' </remarks>
    Friend Sub Form_Resize(ByVal Sender As Object, ByVal e As EventArgs) Handles Me.ResizeEnd
        txtTitle.Focus()
    End Sub

    Private Sub SauceMetaEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        btnCancelMeta.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
        btnSaveMeta.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
        txtTitle.Focus()
    End Sub

    Private Sub cboDataType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Late-bound read of the new value. It differs from oeDT, so PropsCheck rebuilds the
        ' file-type list.
        eDt = sender.selectedvalue
        PropsCheck(eDt, eFT)
    End Sub

    Private Sub cboFileType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' SelectedValue is Nothing while PropsCheck clears and rebinds the DataSource, so that
        ' state is skipped.
        If sender.selectedvalue Is Nothing Then Return
        ' Before ValueMember is set, SelectedValue is the bound row itself. The row's first column
        ' is then used as the file type.
        If TypeOf (sender.selectedvalue) Is DataRowView Then
            eFT = CType(CType(sender.selectedvalue, DataRowView).Row.ItemArray(0), Byte)
        Else
            eFT = CByte(sender.selectedvalue)
        End If
        ' This handler can fire during PropsCheck's own rebinding. oeDT already equals the data
        ' type by then, so the nested call only refreshes the labels.
        PropsCheck(eDt, eFT)
    End Sub

    Private Sub PropsCheck(ByVal d As Byte, ByVal f As Byte)
        Try
            ' The list is rebuilt only when the data type changes; choosing a file type alone just
            ' refreshes the labels.
            If oeDT <> d Then
                ' oeDT is updated before rebinding, so nested calls raised by the binding skip the
                ' rebuild.
                oeDT = d
                cboFileType.DataSource = Nothing
                ' Rows are filtered by data type and sorted by name. For d = 5 the filter is "DT =
                ' 5".
                Dim dv As New DataView(oSauce.FileTypesRecordset, "DT = " & d.ToString, "Name", DataViewRowState.CurrentRows)
                cboFileType.DataSource = dv
                cboFileType.ValueMember = "FT"
                cboFileType.DisplayMember = "Name"
                ' A data type with no file types hides the combo box. Save then stores file type
                ' 0.
                If dv.Count = 0 Then
                    cboFileType.Visible = False
                    lblFileType.Visible = False
                    eFT = 0
                Else
                    cboFileType.Visible = True
                    lblFileType.Visible = True
                    cboFileType.SelectedValue = f
                End If
            End If
            ' The lookup uses the f passed in, not eFT.
            oSProp = oSauce.SaucePropsLabels(d, f)

            ' With no label set, all three number fields and the checkbox are hidden. Save skips
            ' hidden fields, so the record keeps their old values.
            If oSProp Is Nothing Then

                lblTInfo1.Visible = False
                lblTinfo2.Visible = False
                lblTinfo3.Visible = False

                txtTinfo1.Visible = False
                txtTinfo2.Visible = False
                txtTinfo3.Visible = False

                chkIceColors.Visible = False
            Else
                ' Each number field is shown only when its label text is non-empty. That text
                ' becomes the field's caption.
                If oSProp.sTInfo1 <> "" Then
                    lblTInfo1.Text = oSProp.sTInfo1
                    lblTInfo1.Visible = True
                    txtTinfo1.Visible = True
                Else
                    lblTInfo1.Visible = False
                    txtTinfo1.Visible = False
                End If

                If oSProp.sTInfo2 <> "" Then
                    lblTinfo2.Text = oSProp.sTInfo2
                    lblTinfo2.Visible = True
                    txtTinfo2.Visible = True
                Else
                    lblTinfo2.Visible = False
                    txtTinfo2.Visible = False
                End If


                If oSProp.sTInfo3 <> "" Then
                    lblTinfo3.Text = oSProp.sTInfo3
                    lblTinfo3.Visible = True
                    txtTinfo3.Visible = True
                Else
                    lblTinfo3.Visible = False
                    txtTinfo3.Visible = False
                End If

                ' sFlags only decides whether the checkbox is visible; its text is not shown.
                If oSProp.sFlags <> "" Then
                    chkIceColors.Visible = True
                Else
                    chkIceColors.Visible = False
                End If

            End If

        Catch ex As Exception
            ' On any exception the controls stay in whatever partial state they had reached.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

#End Region

#End Region 'Events

#Region "Methods"

    ''' <summary>
    ''' Every check runs, so one message lists all problems. Each failing box is tinted pink.
    ''' Returns True when something is wrong.
    ''' </summary>
    Private Function InputErrors() As Boolean
        Dim bR As Boolean = False
        Dim msg As String = ""
        For X As Integer = 0 To m_Controls.Count - 1
            m_Controls(X).BackColor = Color.White
        Next
        ' Limits are 35 characters for Title and 20 each for Author and Group.
        If txtTitle.Text.Length > 35 Then
            msg += "- Title length cannot exceed 35 characters." & vbCrLf
            txtTitle.BackColor = Color.FromArgb(255, 255, 200, 200)
            bR = True
        End If
        If txtAuthor.Text.Length > 20 Then
            msg += "- Author length cannot exceed 20 characters." & vbCrLf
            txtAuthor.BackColor = Color.FromArgb(255, 255, 200, 200)
            bR = True
        End If
        If txtGroup.Text.Length > 20 Then
            msg += "- Group length cannot exceed 20 characters." & vbCrLf
            txtGroup.BackColor = Color.FromArgb(255, 255, 200, 200)
            bR = True
        End If
        ' The length must be exactly 10, which is YYYY-MM-DD with its dashes.
        If txtDate.Text.Length <> 10 Then
            msg += "- Date must be 8 characters in format YYYY-MM-DD" & vbCrLf & _
                   "   (Enter 1900-01-01 for N/A)." & vbCrLf
            txtDate.BackColor = Color.FromArgb(255, 255, 200, 200)
            bR = True
        Else
            ' This pattern is exactly 10 characters long, so on a 10-character input it must match
            ' the whole text. It checks only the shape: the month may be 00 to 29 and the day 00
            ' to 39.
            Dim datereg As New System.Text.RegularExpressions.Regex("[12][981230]\d{2}-[012]\d-[0-3]\d", RegexOptions.None)
            If Not datereg.IsMatch(txtDate.Text) Then
                msg += "- Date must be 8 characters in format YYYY-MM-DD" & vbCrLf & _
                   "   (Enter 1900-01-01 for N/A)." & vbCrLf

                txtDate.BackColor = Color.FromArgb(255, 255, 200, 200)
                bR = True

            End If
        End If
        ' All three number fields share one message line. This flag keeps it from being added more
        ' than once.
        Dim bSizeErrorDisplayed As Boolean = False
        ' A blank size field becomes 0. A non-numeric or out-of-range hidden field is reset to 0
        ' without an error, because Save ignores hidden fields.
        If Trim(txtTinfo1.Text) = "" Then
            txtTinfo1.Text = CStr(0)
        ElseIf Not IsNumeric(txtTinfo1.Text) OrElse Not FitsInShort(txtTinfo1.Text) Then
            ' A bad hidden field is set to 0 silently, because Save never reads hidden fields.
            If txtTinfo1.Visible = True Then
                msg += "- Width/Height/Size etc. Information must be numeric (-32768 to 32767)" & vbCrLf
                txtTinfo1.BackColor = Color.FromArgb(255, 255, 200, 200)
                bR = True
                bSizeErrorDisplayed = True
            Else
                txtTinfo1.Text = CStr(0)
            End If
        End If
        If Trim(txtTinfo2.Text) = "" Then
            txtTinfo2.Text = CStr(0)
        ElseIf Not IsNumeric(txtTinfo2.Text) OrElse Not FitsInShort(txtTinfo2.Text) Then
            If txtTinfo2.Visible = True Then
                If bSizeErrorDisplayed = False Then
                    msg += "- Width/Height/Size etc. Information must be numeric (-32768 to 32767)" & vbCrLf
                End If
                bSizeErrorDisplayed = True
                txtTinfo2.BackColor = Color.FromArgb(255, 255, 200, 200)
                bR = True
            Else
                txtTinfo2.Text = CStr(0)
            End If
        End If
        If Trim(txtTinfo3.Text) = "" Then
            txtTinfo3.Text = CStr(0)
        ElseIf Not IsNumeric(txtTinfo3.Text) OrElse Not FitsInShort(txtTinfo3.Text) Then
            If txtTinfo3.Visible = True Then
                If bSizeErrorDisplayed = False Then
                    msg += "- Width/Height/Size etc. Information must be numeric (-32768 to 32767)" & vbCrLf
                End If
                bSizeErrorDisplayed = True
                txtTinfo3.BackColor = Color.FromArgb(255, 255, 200, 200)
                bR = True
            Else
                txtTinfo3.Text = CStr(0)
            End If
        End If

        If msg <> "" Then
            MsgBox(msg, MsgBoxStyle.Exclamation, "Invalid Input")
        End If
        ' The result is stored as well as returned.
        m_bError = bR
        Return bR
    End Function

    ''' <summary>
    ''' True when the text converts the same way Save does and fits in a Short.
    ''' </summary>
    Private Function FitsInShort(ByVal s As String) As Boolean
        Try
            ' CInt rounds half to even, so "12.5" gives 12 and is accepted. "40000" converts but
            ' fails the range check. Text that cannot convert, or overflows an Integer, throws and
            ' gives False.
            Dim v As Integer = CInt(s)
            Return v >= Short.MinValue AndAlso v <= Short.MaxValue
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function IsValidDate(ByVal dateString As String) As Boolean
        Dim d As DateTime
        Try
            'returns valid if dateString is a valid long date:
            d = DateTime.ParseExact(dateString, "yyyy-MM-dd", CultureInfo.InvariantCulture)
            Return True
        Catch FormatExcepton As FormatException
            Return False
        End Try
    End Function

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveMeta.Click

        ' The record is changed only when validation passes. Otherwise the form stays open with
        ' the bad fields tinted.
        If InputErrors() = False Then
            oSauce.Title = txtTitle.Text
            oSauce.Author = txtAuthor.Text
            oSauce.Group = txtGroup.Text
            ' The dashes are removed, giving the 8-character CCYYMMDD form the constructor reads
            ' back.
            oSauce.CreatedDate = StringExtensions.Replace(txtDate.Text, "-", "", 1, -1, CompareMethod.Text)
            oSauce.DataType = eDt
            ' The file type is stored only when the combo box is visible; otherwise 0 is stored,
            ' matching what PropsCheck sets.
            If cboFileType.Visible = True Then
                oSauce.FileType = eFT
            Else
                oSauce.FileType = 0
            End If
            ' IsNumeric accepts decimals, and CInt rounds them, so "12.5" becomes 12. InputErrors has
            ' refused a value outside -32768..32767, which CShort could not hold.
            If txtTinfo1.Visible = True Then oSauce.TInfo1 = CShort(CInt(txtTinfo1.Text))
            If txtTinfo2.Visible = True Then oSauce.TInfo2 = CShort(CInt(txtTinfo2.Text))
            If txtTinfo3.Visible = True Then oSauce.TInfo3 = CShort(CInt(txtTinfo3.Text))
            ' Only bit 0 of Flags is set or cleared here. The other bits are left to SetFlagBit.
            If chkIceColors.Visible = True Then
                oSauce.SetFlagBit(0, chkIceColors.Checked)
            End If
            ' Places the placeholder label 2 pixels above the Save button.
            lblFadingLabelPlaceHolder.Top = CInt(Me.btnSaveMeta.Top - lblFadingLabelPlaceHolder.Height - 2)

            ' DoEvents runs only when input is pending, which lets queued messages be handled
            ' before the form closes.
            If Win32Imports.GetInputState() <> 0 Then
                System.Windows.Forms.Application.DoEvents()
            End If

            ' The record is marked as existing once it has been edited and saved.
            oSauce.Exists = True

            ' OK tells the caller that the record was changed. Closing by any other path does not
            ' set this result.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        End If

    End Sub

#End Region 'Methods

#Region "End Namespace"

End Class

#End Region 'End Namespace
