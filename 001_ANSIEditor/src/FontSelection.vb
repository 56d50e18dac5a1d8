' A font picker dialog that lays out a font list control and keeps three preview options in step
' between its checkboxes, its text box and the saved settings object. It also keeps the font the
' list last reported as selected, so the caller can read SelectedFont. The constructor that takes
' a font stores it as the first choice and records the UI thread and the form for marshalling;
' Load then fills the list and selects that font by ID. ProcList reads the font index from a SQL
' Server Compact database row by row and reports progress through FireAsync, ending with
' FinalizeItems.
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports ANSI_Editor.GlobalSupport

Public Class FontSelection
    Inherits DialogFormTemplate

    ''' <summary>
    ''' _SelectedFont holds the font from the list's latest SelectedFontChanged event; InitFont is
    ''' the font passed to the constructor and is used to find the first selection by ID.
    ''' </summary>
    Private _SelectedFont As Fonts.AnsiFont = Nothing
    Private InitFont As Fonts.AnsiFont = Nothing
    ''' -----------------------------------------------------------------------------
    ''' Properties to support marshalling
    ''' -----------------------------------------------------------------------------

    '' Identify the Main Thread ID
    Public MainThreadID As Integer = 0

    '' Target is the form
    Private _Target As ISynchronizeInvoke

    ''' <summary>
    ''' IndexCounter is the font count read at load, and zero disables the OK button. SelectedIndex
    ''' starts at -1, meaning no selection, and is updated by the list and by FinalizeItems.
    ''' </summary>
    Public IndexCounter As Integer = 0
    Public SelectedIndex As Integer = -1
    ''' <summary>
    ''' Working state for ProcList: idx counts the rows read, selIdx is InitFont's zero-based row,
    ''' and bProcessing is true while a ProcList pass is running.
    ''' </summary>
    Private idx As Integer = 0
    Private selIdx As Integer = -1
    Private bProcessing As Boolean = False

    ''' <summary>
    ''' Keeps the bottom controls at fixed offsets from the form height and stretches the list over
    ''' the rest; at a height of 600 the checkboxes sit at 550 and the list is 480 tall.
    ''' </summary>
    Private Sub meResize(sender As Object, e As EventArgs) Handles Me.Resize
        lblMsgNoFonts.Top = Me.Height - 80
        chkShowPreviews.Top = Me.Height - 50
        chkUseDefaultPreviewText.Top = Me.Height - 50
        txtCustomPreviewText.Top = Me.Height - 50
        AteFontList1.Width = Me.Width - 15
        AteFontList1.Height = Me.Height - 120
    End Sub

    Public Property SelectedFont As ANSI_Editor.Fonts.AnsiFont
        Get
            Return _SelectedFont
        End Get
        Set(value As Fonts.AnsiFont)

        End Set
    End Property

    ''' <summary>
    ''' Form used to marshal calls back to the UI thread; only the constructor that takes a font
    ''' sets it.
    ''' </summary>
    Public ReadOnly Property Target() As ISynchronizeInvoke
        Get
            Return _Target
        End Get
    End Property

    ''' <summary>
    ''' Saves only when the checkbox differs from the stored setting, so the assignment in Load,
    ''' which matches the setting, raises CheckedChanged without writing the settings again. The
    ''' list is refreshed so previews appear or vanish at once.
    ''' </summary>
    Private Sub ShowPreviewChanged(sender As Object, e As EventArgs)
        If chkShowPreviews.Checked <> GlobalSupport_Variables.oSettings.ShowFontPreview Then
            GlobalSupport_Variables.oSettings.ShowFontPreview = chkShowPreviews.Checked
            GlobalSupport_Variables.oSettings.Save()
            AteFontList1.PreviewMode = GlobalSupport_Variables.oSettings.ShowFontPreview
            AteFontList1.Refresh()
            Me.Invalidate()
            Exit Sub
        End If

    End Sub

    Private Sub UseDefaultPreviewTextChanged(sender As Object, e As EventArgs)
        If chkUseDefaultPreviewText.Checked <> GlobalSupport_Variables.oSettings.UseDefaultPreviewText Then
            GlobalSupport_Variables.oSettings.UseDefaultPreviewText = chkUseDefaultPreviewText.Checked
            GlobalSupport_Variables.oSettings.Save()
            AteFontList1.UseDefaultPreviewText = GlobalSupport_Variables.oSettings.UseDefaultPreviewText
            AteFontList1.Refresh()
            Me.Invalidate()
        End If

        ' Custom text can be edited only while the default preview text is off; focus moves to the
        ' box so the user can type straight away.
        If chkUseDefaultPreviewText.Checked = True Then
            txtCustomPreviewText.Enabled = False
        Else
            txtCustomPreviewText.Enabled = True
            txtCustomPreviewText.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Runs on LostFocus rather than on each keystroke, so the settings are saved once per edit and
    ''' not once per character.
    ''' </summary>
    Private Sub CustomTextChanged(Sender As Object, e As EventArgs)
        If txtCustomPreviewText.Text <> GlobalSupport_Variables.oSettings.CustomPreviewText Then
            GlobalSupport_Variables.oSettings.CustomPreviewText = txtCustomPreviewText.Text
            GlobalSupport_Variables.oSettings.Save()
            AteFontList1.CustomPreviewText = GlobalSupport_Variables.oSettings.CustomPreviewText
            AteFontList1.Refresh()
            Me.Invalidate()
            Exit Sub
        End If
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler chkShowPreviews.CheckedChanged, AddressOf ShowPreviewChanged
        ' Handlers are attached before Load sets the controls from the settings, so those
        ' assignments pass through the change handlers, whose equality checks keep them from
        ' saving.
        AddHandler chkUseDefaultPreviewText.CheckedChanged, AddressOf UseDefaultPreviewTextChanged
        AddHandler txtCustomPreviewText.LostFocus, AddressOf CustomTextChanged

    End Sub

    Public Sub New(fnt As ANSI_Editor.Fonts.AnsiFont)
        ' Chaining to the parameterless constructor wires the handlers first. The current thread
        ' is recorded as the UI thread because the form is created on it, and isMainThread
        ' compares against this value.
        Me.New()
        InitFont = fnt
        _Target = Me
        MainThreadID = Thread.CurrentThread.GetHashCode
    End Sub
    Private Sub FontSelector_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        btnOkay.Text = "&Use Selected Font"
        btnCancel.Text = "&Cancel Selection"

        btnOkay.Width = 160
        btnCancel.Width = 160

        ' Cancel stays disabled while the list is being filled and is enabled again at the end of
        ' Load.
        btnCancel.Enabled = False

        btnOkay.Font = New Font(btnOkay.Font.FontFamily, 9.75, btnOkay.Font.Style, GraphicsUnit.Point)
        btnCancel.Font = New Font(btnOkay.Font.FontFamily, 9.75, btnOkay.Font.Style, GraphicsUnit.Point)

        AteFontList1.DisableContextMenu = True

        AteFontList1.items.DisableLocalCmdKeyProc = False
        AteFontList1.PreviewMode = GlobalSupport_Variables.oSettings.ShowFontPreview
        chkShowPreviews.Checked = GlobalSupport_Variables.oSettings.ShowFontPreview

        AteFontList1.CustomPreviewText = GlobalSupport_Variables.oSettings.CustomPreviewText
        txtCustomPreviewText.Text = GlobalSupport_Variables.oSettings.CustomPreviewText
        AteFontList1.UseDefaultPreviewText = GlobalSupport_Variables.oSettings.UseDefaultPreviewText
        chkUseDefaultPreviewText.Checked = GlobalSupport_Variables.oSettings.UseDefaultPreviewText

        IndexCounter = Fonts.FntMgr.FontIndexCount
        ' With no fonts, the message label is shown and OK is disabled, so the dialog can only be
        ' cancelled.
        If IndexCounter = 0 Then
            lblMsgNoFonts.Visible = True
            btnOkay.Enabled = False
        Else
            lblMsgNoFonts.Visible = False
            btnOkay.Enabled = True
        End If
        lblFontSelector.Text = "Select a Font (" & IndexCounter & " Fonts available)"
        ' Fills the list with no filter, sorted by name in ascending order, before the first font
        ' is looked up, so the index lookup runs against the filled items.
        AteFontList1.InitializeList("", "Name", "ASC")

        If InitFont IsNot Nothing Then
            ' GetFontIndexByID returns -1 when the font is not in the list; SelectedIndex then
            ' stays -1 and nothing is highlighted.
            Dim i As Integer = AteFontList1.GetFontIndexByID(InitFont.ID)
            SelectedIndex = i
            SelectedFont = InitFont
            If i <> -1 Then
                AteFontList1.SelectItem(i, True)
            End If
        Else
            SelectedIndex = -1
            SelectedFont = Nothing
        End If

        btnCancel.Enabled = True

        Exit Sub


    End Sub

    ''' <summary>
    ''' Copies the list's selection index into the public field; the parameter hides the field,
    ''' which is why Me is used.
    ''' </summary>
    Private Sub SelectedChanged(SelectedIndex As Integer) Handles AteFontList1.SelectedChanged
        Me.SelectedIndex = SelectedIndex
    End Sub

    ''' <summary>
    ''' Gives keyboard focus to the inner item list each time the dialog is activated, so the arrow
    ''' keys move through fonts without a click.
    ''' </summary>
    Private Sub MeActivated(sender As Object, e As EventArgs) Handles Me.Activated
        If AteFontList1 IsNot Nothing Then
            If AteFontList1.items.Focused = False Then
                AteFontList1.items.Focus()

            End If
        End If
    End Sub

    Private Sub SelectedFontChange(ByVal Sender As Object, ByVal selFont As Fonts.ATEFont) Handles AteFontList1.SelectedFontChanged

        ' A null selection blanks the label text but leaves its visibility unchanged.
        If selFont Is Nothing Then
            lblMsgNoFonts.Text = ""

        Else
            lblMsgNoFonts.Visible = True
            lblMsgNoFonts.Text = "Selected Font: " & selFont.Name
            lblMsgNoFonts.ForeColor = Color.White
        End If
        _SelectedFont = selFont

    End Sub

    ''' <summary>
    ''' Reads every row of the Index table ordered by name and builds a FontSelectorItem for each,
    ''' decoding its preview bitmap from bytes. idx goes up before the item is sent, so UpdateItem
    ''' gets a one-based count: if InitFont is the first row, selIdx becomes 0, UpdateItem gets 1
    ''' and shows its name. With no matching row, selIdx falls back to 0. Errors are swallowed and
    ''' FinalizeItems still runs.
    ''' </summary>
    Private Sub ProcList(ByVal bDisabled As Boolean)

        Dim itm As FontSelectorItem
        Dim dlgUpdItem As delUpdateItem
        Dim dlgFinalizeItems As delFinalizeItems
        idx = 0
        selIdx = -1
        bProcessing = True
        Dim oApp As New Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase
        Try
            If IndexCounter > 0 Then
                Dim q As String = "SELECT [CLSID], [Name], [CreatedBy], [DateCreated], [DateChanged], [FontTyp], [CharList], [SmallPreview] " & _
                     "FROM [Index] ORDER BY [Name] ASC"

                Using oConnection As New System.Data.SqlServerCe.SqlCeConnection(My.MySettings.Default("ATE_FontIndexConnectionString"))
                    If oConnection.State = ConnectionState.Closed Then
                        oConnection.Open()
                    End If

                    Using oCmd As New System.Data.SqlServerCe.SqlCeCommand(q, oConnection)
                        oCmd.CommandTimeout = 0

                        Using oRD As System.Data.SqlServerCe.SqlCeDataReader = oCmd.ExecuteReader

                            Do While oRD.Read

                                itm = New FontSelectorItem()
                                itm.ID = oRD("CLSID")
                                itm.Name = oRD("Name")
                                itm.CreatedBy = oRD("CreatedBy")
                                itm.DateCreated = oRD("DateCreated")
                                itm.LastChanged = oRD("DateChanged")
                                ' Any FontTyp other than ANSIFONT, compared without regard to
                                ' case, is treated as an ASCII font.
                                itm.Type = IIf(oRD("FontTyp").ToString.ToUpper = "ANSIFONT", eAnsiFontTypes.AnsiFont, eAnsiFontTypes.ASCIIFont)
                                itm.AvailableCharList = oRD("CharList")
                                itm.PreviewImage = Bin.BinFunctions.ByteArrayToBitmap(oRD("SmallPreview"))
                                If InitFont IsNot Nothing Then
                                    If InitFont.ID = oRD("CLSID") Then
                                        selIdx = idx
                                    End If
                                End If
                                idx += 1

                                dlgUpdItem = AddressOf UpdateItem
                                FireAsync(dlgUpdItem, New Object() {idx, itm})
                                ' Processes pending messages after each row so the dialog stays
                                ' responsive while the reader loop runs on the calling thread.
                                oApp.DoEvents()
                            Loop
                            oRD.Dispose()
                        End Using

                        oCmd.Dispose()
                    End Using

                    oConnection.Close()
                    oConnection.Dispose()
                End Using
                If selIdx = -1 Then
                    selIdx = 0
                End If

            End If
        Catch ex As Exception

        End Try
        ' Unlock form
        Application.UseWaitCursor = False

        dlgFinalizeItems = AddressOf FinalizeItems
        FireAsync(dlgFinalizeItems, Nothing)

    End Sub

    ''' <summary>
    ''' Compares against nidx - 1 because ProcList passes the row count after it has already gone
    ''' up.
    ''' </summary>
    Private Sub UpdateItem(nidx As Integer, oitem As FontSelectorItem)


        If selIdx = nidx - 1 Then
            lblMsgNoFonts.Visible = True
            lblMsgNoFonts.Text = "Selected Font: " & oitem.Name
            lblMsgNoFonts.ForeColor = Color.White
        End If

    End Sub

    Private Sub FontListKeyPressed(sender As Object, e As KeyEventArgs)

    End Sub

    ''' <summary>
    ''' Applies the selection ProcList found and unlocks the form; the Finally block clears
    ''' bProcessing and enables Cancel again even if the assignment fails.
    ''' </summary>
    Private Sub FinalizeItems()
        Try

            SelectedIndex = selIdx

            If IndexCounter > 0 Then

            End If
        Catch ex As Exception

        Finally
            bProcessing = False

            Me.btnCancel.Enabled = True
            ' Unlock form
            Application.UseWaitCursor = False

        End Try

    End Sub

    ''' <summary>
    ''' Runs dlg with pList on the UI thread. Off that thread, it posts a HandleCall back to itself
    ''' through Target.BeginInvoke without waiting; the repeated call then finds isMainThread true
    ''' and invokes dlg directly. System exceptions are thrown again and others are dropped.
    ''' </summary>
    Public Sub FireAsync(dlg As [Delegate], ParamArray pList As Object())
        If dlg IsNot Nothing Then

            Try
                ' Use MarshalBack to get back to the UI thread using the
                ' .Net framework helper, or the manual Marshall method to
                ' use our own invocation.
                If isMainThread() = False Then
                    ' Marshall
                    Target.BeginInvoke(New HandleCall(AddressOf FireAsync), New Object() {dlg, pList})
                Else
                    ' No need to marshall
                    dlg.DynamicInvoke(pList)
                End If
            Catch ex As Exception

                If TypeOf ex Is SystemException Then
                    ' Just on exception but do not remove this Catch block
                    ' as the compiler optimize the exception away.
                    Throw
                End If
            End Try

        End If
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' Identify this thread whether it is the main thread or not
    ''' -----------------------------------------------------------------------------
    Public Function isMainThread() As Boolean

        ' Compares the current thread's hash code with the value captured in the constructor.
        If Thread.CurrentThread.GetHashCode = MainThreadID Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' HandleCall matches the signature of FireAsync so FireAsync can marshal itself; the other two
    ''' delegates match FinalizeItems and UpdateItem.
    ''' </summary>
    Public Delegate Sub HandleCall(dlg As [Delegate], plist As Object())
    Public Delegate Sub delFinalizeItems()
    Public Delegate Sub delUpdateItem(nidx As Integer, oitem As FontSelectorItem)

End Class
