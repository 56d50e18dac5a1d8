' Shows the font collection as a sortable list under a clickable column header, loading rows from
' the SqlCe font index table and keeping them in step with the font files on disk. The top panel
' holds an ATEColumnHeader; clicking a sortable column raises SortColumn, and SortByColumn turns
' that into a re-sort of the BufferedATEFLList in the bottom panel while the header's Updating
' flag blocks further clicks. Right-clicking a row selects it and opens a context menu, and each
' menu choice is reported through ContextMenuSelection with the font reloaded from its file.
' AddItem, UpdateItem and DeleteItem change the font file, the index database, the preview images
' and the list row together, then raise SelectedFontChanged and FontsCountChanged.
Imports System.ComponentModel
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Data.SqlServerCe
Imports ANSI_Editor.Fonts

Public Class ATEFontList
    Inherits SplitContainer
    '' To detect redundant calls
    Private disposedValue As Boolean = False

    ''' <summary>
    ''' Context menu attached to the list in InitializeList. Its first item only shows the name of
    ''' the right-clicked font, and the other items each map to one eAction in
    ''' SelectedChildMenu_OnClick.
    ''' </summary>
    Friend WithEvents cms_fnts As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cms_fnts_Name As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fnts_properties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fnts_delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fnts_SaveFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fonts_edit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fnts_use As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_font_savepreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_font_exporttdf As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_font_dupefont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_font_remapcols As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_font_colorsused As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_font_exportansi As System.Windows.Forms.ToolStripMenuItem
    Private components As System.ComponentModel.IContainer

    'This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                'Dispose managed resources.
                Try
                    ' Each resource is released in its own Try, so a failure on the list does not
                    ' stop the header and menu from being disposed.
                    If Not IsNothing(items) Then
                        items.BeginUpdate()
                        items.Items.Clear()
                        items.Dispose()
                    End If
                Catch ex As Exception

                End Try
                Try
                    Me.header.Dispose()
                Catch ex As Exception

                End Try
                Try
                    Me.cms_fnts.Dispose()
                Catch ex As Exception

                End Try
            End If
            ' The base SplitContainer is disposed only on the first call, after the owned
            ' controls.
            MyBase.Dispose(disposing)
        End If
        Me.disposedValue = True
    End Sub


#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Overloads Sub Dispose()
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Public ReadOnly Property SelectedFont As Fonts.AnsiFont
        Get
            ' An empty list or no selection gives Nothing, so every ContextMenuSelection and
            ' SelectedFontChanged listener must accept a null font.
            If items.selectedIdx = -1 Or items.Count = 0 Then Return Nothing
            ' A new ATEFont is read from the row's font file on each Get, so each read of this
            ' property goes to disk and returns a separate object. Edits to it do not change the
            ' list row.
            Dim rxFont As New Fonts.ATEFont
            rxFont.ReadFontFile(GetFontFileName(items.Items(items.selectedIdx).sID))
            Return rxFont
        End Get
    End Property

    Public ReadOnly Property SelectedFontIdx As Integer
        Get
            Return items.selectedIdx
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return items.Count
        End Get
    End Property
    Private _PreviewMode As Boolean = False
    Public Property PreviewMode As Boolean
        Get
            Return _PreviewMode
        End Get
        Set(value As Boolean)
            ' Passed on to the list only when the value actually changes. InitializeList reads the
            ' stored flag to decide whether to load the SmallPreview bytes.
            If Not value.Equals(_PreviewMode) Then
                _PreviewMode = value
                items.PreviewMode = _PreviewMode
            End If
        End Set
    End Property
    Private _UseDefaultPreviewText As Boolean = True
    Public Property UseDefaultPreviewText As Boolean
        Get
            Return _UseDefaultPreviewText
        End Get
        Set(value As Boolean)
            If Not _UseDefaultPreviewText.Equals(value) Then
                _UseDefaultPreviewText = value
                items.UseDefaultPreviewText = _UseDefaultPreviewText
            End If
        End Set
    End Property
    Private _CustomPreviewText As String = ""
    Public Property CustomPreviewText As String
        Get
            Return _CustomPreviewText
        End Get
        Set(value As String)
            If Not _CustomPreviewText.Equals(value) Then
                _CustomPreviewText = value
                ' Clearing the custom text while the default preview text is off turns the default
                ' flag back on in this control, so an empty custom text never stands as the chosen
                ' preview.
                If _CustomPreviewText = "" And Not _UseDefaultPreviewText Then _UseDefaultPreviewText = True
                items.CustomPreviewText = _CustomPreviewText
            End If
        End Set
    End Property

    Private _DisableContextMenu As Boolean = False
    Public Property DisableContextMenu As Boolean
        Get
            Return _DisableContextMenu
        End Get
        Set(value As Boolean)
            If Not value.Equals(_DisableContextMenu) Then
                _DisableContextMenu = value
                ' The flag is checked in SelectionMenu_Opening, which cancels the menu while it is
                ' set.
                Invalidate()
            End If
        End Set
    End Property

#Region "Events"
    ''' <summary>
    ''' eState and eAction are exposed for listeners. The eAction values are what
    ''' ContextMenuSelection reports, and numbering skips 5.
    ''' </summary>
    Public Enum eState
        Normal = 0
        Hover = 1
        Selected = 2
    End Enum
    Public Enum eAction
        Properties = 1
        Delete = 2
        SaveFont = 3
        ExportTDF = 4
        Edit = 6
        Use = 7
        SavePreview = 8
        Duplicate = 9
        RemapColors = 10
        ColorsUsed = 11
        ExportAnsi = 12
    End Enum
    ''' <summary>
    ''' Raised from the context menu with the font freshly read from disk, or Nothing if no row is
    ''' selected.
    ''' </summary>
    Public Event ContextMenuSelection(ByVal sender As Object, selFont As Fonts.AnsiFont, ByVal action As eAction)
    Public Event SelectedFontChanged(ByVal Sender As Object, selFont As Fonts.ATEFont)
    Public Event FontsCountChanged(ByVal Sender As Object, newCount As Integer)
    Public Event SelectedChanged(SelectedIndex As Integer)
    Public Event HoveredChanged(HoveredIndex As Integer, isKeyboard As Boolean)
#End Region

    Public Sub New()
        ' An empty selection ID makes InitializeList select the first row once the list is filled.
        Me.New("")
    End Sub

    Public Sub New(Sel As String)
        MyBase.New()

        ' Panel1 holds the header at a fixed height and Panel2 holds the scrolling font list, so
        ' resizing only grows the list area.
        Orientation = Windows.Forms.Orientation.Horizontal
        IsSplitterFixed = True
        FixedPanel = FixedPanel.Panel1
        Me.Panel2.AutoScroll = False
        Me.Panel1.AutoScroll = False
        Me.ResizeRedraw = True
        Me.DoubleBuffered = True
        Me.Panel1.Margin = New Padding(0)
        Me.Panel1.Padding = Me.Panel1.Margin
        Me.Panel2.BackColor = Color.Silver

        header = New ATEColumnHeader
        header.Width = Me.Width
        header.Name = "header"

        ' Each column starts where the previous one ends: Num 0 to 40, Name 40 to 220, Created by
        ' 220 to 460, Typ 460 to 510, Created 510 to 645 and Updated 645 to 780. Draw_ME fills
        ' whatever width lies to the right of 780.
        Dim coloffset As Integer = 0
        header.AddHeader("Num", coloffset, 40, "#", False, False)
        coloffset += 40

        ' Name is the only column that starts out marked as sorted. Num is the only one that
        ' cannot be sorted.
        header.AddHeader("Name", coloffset, 180, "Name", True, True)
        coloffset += 180

        header.AddHeader("CreatedBy", coloffset, 240, "Created by")
        coloffset += 240

        header.AddHeader("FontTyp", coloffset, 50, "Typ")
        coloffset += 50

        header.AddHeader("DateCreated", coloffset, 135, "Created")
        coloffset += 135

        header.AddHeader("DateChanged", coloffset, 135, "Updated")

        ' Index 1 is the Name column, matching the default SortColumn "Name", so the first click
        ' on Name toggles the direction instead of starting a new sort.
        header.oldSortedIdx = 1
        Me.Panel1.Controls.Add(header)
        header.Location = New Point(0, 0)
        header.Updating = False
        header.Enabled = True
        ' The header only raises the request. SortByColumn does the re-sort and clears
        ' header.Updating when it is done.
        AddHandler header.SortColumn, AddressOf SortByColumn

        ' Matches the 20 pixel header height that Draw_ME uses for the filler area.
        Me.SplitterDistance = 20
        Me.Panel2Collapsed = False
        Me.Panel2MinSize = 150

        Me.BorderStyle = BorderStyle.Fixed3D

        Me.components = New System.ComponentModel.Container()
        Me.cms_fnts = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cms_fnts_Name = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_fnts_properties = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_fnts_delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_fnts_SaveFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_font_exporttdf = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_fonts_edit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_fnts_use = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_font_savepreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_font_dupefont = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_font_remapcols = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_font_colorsused = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_font_exportansi = New System.Windows.Forms.ToolStripMenuItem()

        ' Menu order here is the order the items appear. cms_fnts_Name gets no Click handler
        ' below, so clicking the name line raises nothing.
        Me.cms_fnts.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cms_fnts_Name, Me.cms_fnts_properties, Me.cms_fnts_delete, Me.cms_fnts_SaveFont, Me.cms_font_exporttdf, Me.cms_fonts_edit, Me.cms_fnts_use, Me.cms_font_savepreview, Me.cms_font_dupefont, Me.cms_font_remapcols, Me.cms_font_colorsused, Me.cms_font_exportansi})
        Me.cms_fnts.Name = "cms_fnts"
        Me.cms_fnts.Size = New System.Drawing.Size(179, 224)

        Me.cms_fnts_Name.Name = "cms_fnts_name"
        Me.cms_fnts_Name.Image = Nothing
        Me.cms_fnts_Name.Size = New System.Drawing.Size(178, 22)
        Me.cms_fnts_Name.Text = "N/A"
        ' Shown in bold so the name line reads as a title above the actions.
        Me.cms_fnts_Name.Font = New Drawing.Font(cms_fnts_Name.Font.FontFamily, cms_fnts_Name.Font.Size, FontStyle.Bold, cms_fnts_Name.Font.Unit)
        Me.cms_fnts.Cursor = Cursors.Hand
        Me.cms_fnts_properties.Image = My.Resources.icoRename
        Me.cms_fnts_properties.Name = "cms_fnts_properties"
        Me.cms_fnts_properties.Size = New System.Drawing.Size(178, 22)
        Me.cms_fnts_properties.Text = "Properties"

        Me.cms_fnts_delete.Image = My.Resources.icoDelete
        Me.cms_fnts_delete.Name = "cms_fnts_delete"
        Me.cms_fnts_delete.Size = New System.Drawing.Size(178, 22)
        Me.cms_fnts_delete.Text = "Delete Font"

        Me.cms_fnts_SaveFont.Image = My.Resources.icoSaveAs
        Me.cms_fnts_SaveFont.Name = "cms_fnts_SaveFont"
        Me.cms_fnts_SaveFont.Size = New System.Drawing.Size(178, 22)
        Me.cms_fnts_SaveFont.Text = "Save Font to File"

        Me.cms_font_exporttdf.Image = My.Resources.icoExport
        Me.cms_font_exporttdf.Name = "cms_font_exporttdf"
        Me.cms_font_exporttdf.Size = New System.Drawing.Size(178, 22)
        Me.cms_font_exporttdf.Text = "Export as .TDF Font"

        Me.cms_fonts_edit.Image = My.Resources.icoEdit
        Me.cms_fonts_edit.Name = "cms_fonts_edit"
        Me.cms_fonts_edit.Size = New System.Drawing.Size(178, 22)
        Me.cms_fonts_edit.Text = "Edit this Font"

        Me.cms_fnts_use.Image = My.Resources.iconUseFont
        Me.cms_fnts_use.Name = "cms_fnts_use"
        Me.cms_fnts_use.Size = New System.Drawing.Size(178, 22)
        Me.cms_fnts_use.Text = "Use this Font"

        Me.cms_font_savepreview.Image = My.Resources.icoPicture
        Me.cms_font_savepreview.Name = "cms_font_savepreview"
        Me.cms_font_savepreview.Size = New System.Drawing.Size(178, 22)
        Me.cms_font_savepreview.Text = "Save Preview Image"

        Me.cms_font_dupefont.Image = My.Resources.icoDuplicate
        Me.cms_font_dupefont.Name = "cms_font_dupefont"
        Me.cms_font_dupefont.Size = New System.Drawing.Size(178, 22)
        Me.cms_font_dupefont.Text = "Duplicate Font"

        Me.cms_font_remapcols.Image = My.Resources.icoPalette
        Me.cms_font_remapcols.Name = "cms_font_remapcols"
        Me.cms_font_remapcols.Size = New System.Drawing.Size(178, 22)
        Me.cms_font_remapcols.Text = "Remap Colors"

        Me.cms_font_colorsused.Image = My.Resources.icoColorsUsed
        Me.cms_font_colorsused.Name = "cms_font_colorsused"
        Me.cms_font_colorsused.Size = New System.Drawing.Size(178, 22)
        Me.cms_font_colorsused.Text = "Colors Used"

        Me.cms_font_exportansi.Image = My.Resources.ATE_16x16_ICON06
        Me.cms_font_exportansi.Name = "cms_font_exportansi"
        Me.cms_font_exportansi.Size = New System.Drawing.Size(178, 22)
        Me.cms_font_exportansi.Text = "Export Ansi"


        ' Every action item shares one Click handler, which tells them apart by their Name
        ' property.
        AddHandler cms_fnts.Closed, AddressOf SelectionMenu_closed
        AddHandler cms_fnts.Opening, AddressOf SelectionMenu_Opening
        AddHandler cms_fnts_delete.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_fnts_properties.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_fnts_SaveFont.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_fnts_use.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_fonts_edit.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_font_savepreview.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_font_exporttdf.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_font_dupefont.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_font_remapcols.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_font_colorsused.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_font_exportansi.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_fnts_delete.MouseEnter, AddressOf MouseCursorHand

        ' VB runs field initializers before this body, so SortColumn and SortDirection already
        ' hold "Name" and "ASC" here.
        InitializeList(Sel, SortColumn, SortDirection)
        header.Updating = False
    End Sub

    Private Sub MouseCursorHand(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Runs before the menu shows. It finds the row under the mouse and selects it, so the
    ''' SelectedFont read by the later menu click is the right-clicked font and not an older
    ''' selection.
    ''' </summary>
    Private Sub SelectionMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim cms As ContextMenuStrip = TryCast(sender, Windows.Forms.ContextMenuStrip)
        If _DisableContextMenu Then
            e.Cancel = True
            Return
        End If
        If items Is Nothing Then
            e.Cancel = True
            Return
        End If

        ' The screen mouse position is converted to list coordinates before the hit test.
        Dim oldIdx As Integer = items.GetItemAt(items.PointToClient(Control.MousePosition))
        'Ensure that this is within bounds
        If oldIdx <> -1 AndAlso oldIdx < items.Count Then

            Dim fl As ATEFL = items.Items(oldIdx)
            cms_fnts_Name.Text = fl.sName
            If items.selectedIdx <> oldIdx Then items.SelectIndex(oldIdx)
            ' When input is waiting, messages are pumped so the new selection is painted before
            ' the menu appears.
            If Win32Imports.GetInputState() Then Application.DoEvents()
        Else
            ' A right-click on empty space below the last row or outside the list opens no menu.
            e.Cancel = True
        End If
    End Sub

    Private Sub SelectionMenu_closed(sender As Object, e As ToolStripDropDownClosedEventArgs)
        If e.CloseReason <> ToolStripDropDownCloseReason.ItemClicked Then
        End If
    End Sub

    Private Sub SelectedChildMenu_OnClick(sender As Object, e As EventArgs)
        ' Matches on the sender's Name in lower case through late binding. Each case reads
        ' SelectedFont, which loads the selected font file from disk before the event is raised.
        Select Case sender.name.ToLower
            Case cms_fnts_delete.Name.ToLower
                RaiseEvent ContextMenuSelection(Me, SelectedFont, eAction.Delete)
            Case cms_fnts_properties.Name.ToLower
                RaiseEvent ContextMenuSelection(Me, SelectedFont, eAction.Properties)
            Case cms_font_savepreview.Name.ToLower
                RaiseEvent ContextMenuSelection(Me, SelectedFont, eAction.SavePreview)
            Case cms_fnts_SaveFont.Name.ToLower
                RaiseEvent ContextMenuSelection(Me, SelectedFont, eAction.SaveFont)
            Case cms_font_exporttdf.Name.ToLower
                RaiseEvent ContextMenuSelection(Me, SelectedFont, eAction.ExportTDF)
            Case cms_fnts_use.Name.ToLower
                RaiseEvent ContextMenuSelection(Me, SelectedFont, eAction.Use)
            Case cms_fonts_edit.Name.ToLower
                RaiseEvent ContextMenuSelection(Me, SelectedFont, eAction.Edit)
            Case cms_font_dupefont.Name.ToLower
                RaiseEvent ContextMenuSelection(Me, SelectedFont, eAction.Duplicate)
            Case cms_font_remapcols.Name.ToLower
                RaiseEvent ContextMenuSelection(Me, SelectedFont, eAction.RemapColors)
            Case cms_font_colorsused.Name.ToLower
                RaiseEvent ContextMenuSelection(Me, SelectedFont, eAction.ColorsUsed)
            Case cms_font_exportansi.Name.ToLower
                RaiseEvent ContextMenuSelection(Me, SelectedFont, eAction.ExportAnsi)

        End Select
        oMain.SetFocus()
    End Sub

#Region "LEFT HAND FONTLIST"
    ''' <summary>
    ''' Current sort state. SortByColumn updates it and AddItem and UpdateItem reuse it to re-sort
    ''' after a change. These are column and direction strings, not indexes.
    ''' </summary>
    Public SortColumn As String = "Name"
    Public SortDirection As String = "ASC"
    Public WithEvents items As BufferedATEFLList = Nothing
    Public WithEvents header As ATEColumnHeader
    ''' <summary>
    ''' Fills the list from the font index table. A second call reuses the existing list control,
    ''' clearing its rows and selection so it is not created again.
    ''' </summary>
    Public Sub InitializeList(Optional ByVal sel As String = "", Optional sortCol As String = "Name", Optional sortdir As String = "ASC")
        Me.Panel2.SuspendLayout()
        If items IsNot Nothing Then
            items.BeginUpdate()
            items.Items.Clear()
            items.selectedIdx = -1
            items.activeIdx = -1
        Else
            ' First call only: the list is created with the context menu attached, and its
            ' selection changes are forwarded as SelectedFontChanged.
            items = New BufferedATEFLList With {
                .BackColor = Color.Silver,
                .Dock = DockStyle.Fill,
                .Cursor = Cursors.Hand,
                .ItemHeight = 30,
                .itemPadding = New Padding(0, 0, 0, 1),
                .ContextMenuStrip = cms_fnts
            }

            AddHandler items.SelectedItemChanged, Sub(s As Object, e As ListChangedEventArgs) ItemSelectionChanged(s, e.NewIndex)
            items.BeginUpdate()
        End If

        Try
            ' The column name is bracket-quoted with any "]" doubled, and the direction becomes
            ' DESC only for "desc" in any case, otherwise ASC. For example, sortCol "Name" and
            ' sortdir "desc" give "ORDER BY [Name] DESC".
            Dim sqlquery As String = "SELECT [CLSID], [Name], [CreatedBy], [DateCreated], [DateChanged], [FontTyp], [CharList] , [SmallPreview] FROM [Index] ORDER BY [" & sortCol.Replace("]", "]]") & "] " & If(sortdir.ToUpper() = "DESC", "DESC", "ASC")
            Using conn As New SqlCeConnection(My.MySettings.Default("ATE_FontIndexConnectionString"))
                If conn.State = ConnectionState.Closed Then conn.Open()

                Using Cmd As New SqlCeCommand(sqlquery, conn)
                    Using rdr As SqlCeDataReader = Cmd.ExecuteReader()
                        While rdr.Read()
                            Dim fl As New ATEFL()
                            fl.sID = rdr.Item("CLSID")
                            fl.sName = rdr.Item("Name")
                            fl.sFileName = Fonts.ATEFont.GetFontFileName(fl.sID)
                            fl.sCreatedBy = rdr.Item("CreatedBy")
                            fl.dCreated = CDate((rdr.Item("DateCreated")))
                            fl.dUpdated = CDate(rdr.Item("DateChanged"))
                            ' A FontTyp of "ANSIFONT", compared case-insensitively, gives
                            ' AnsiFont. Every other value, empty included, gives AsciiFont.
                            fl.eTyp = IIf(rdr.Item("FontTyp").ToString().ToUpper() = "ANSIFONT", eAnsiFontTypes.AnsiFont, eAnsiFontTypes.AsciiFont)
                            fl.sChars = CStr(rdr.Item("CharList"))

                            ' The preview bytes are read only in preview mode. Preview stays
                            ' Nothing either way.
                            If _PreviewMode Then
                                fl.PreviewBytes = rdr.Item("SmallPreview")
                                fl.Preview = Nothing
                            Else
                                fl.Preview = Nothing
                            End If
                            items.Items.Add(fl)
                        End While
                        rdr.Dispose()
                    End Using
                    Cmd.Dispose()
                End Using
                conn.Close()
                conn.Dispose()
            End Using
        Catch ex As Exception
            MessageBox.Show("The font list could not be loaded: " & ex.Message)
        Finally
            ' This runs even when the query fails, so the header becomes usable again. The
            ' error is shown, and the list keeps whatever rows were read before it.
            header.Updating = False
            Me.Panel2.ResumeLayout(True)
            header.Enabled = True
        End Try


        ' Runs after the Try, so the list leaves its update state even when loading failed part
        ' way.
        items.EndUpdate()
        Me.Panel2.Controls.Add(items)

        ' With rows present, an empty sel picks the first row. Otherwise the row whose ID matches
        ' sel is selected.
        If items.Count > 0 Then
            If sel = "" Then
                SelectItem(0)
            Else
                SelectItem(GetFontIndexByID(sel))
            End If
        End If
    End Sub


    ''' <summary>
    ''' The index is not used; SelectedFont reads the list's current selection.
    ''' </summary>
    Private Sub ItemSelectionChanged(ByVal Sender As Object, ByVal idx As Integer)
        RaiseSelectedFontChangedEvent()
    End Sub

    ''' <summary>
    ''' The selected font's ID is captured before sorting, so SortList can select the same font
    ''' again at its new position.
    ''' </summary>
    Private Sub SortByColumn(name As String, dir As String)
        SortColumn = name
        SortDirection = dir
        Dim selid As String = ""
        If items.selectedIdx <> -1 Then selid = items.Items(items.selectedIdx).sID
        ' The header is repainted and messages are pumped first, so the new sort arrow shows while
        ' the list is being sorted.
        header.Refresh()
        Application.DoEvents()
        items.SortList(SortColumn, SortDirection, selid)
        ' Ends the click block that the header set before raising SortColumn. Without this the
        ' header would ignore every later click.
        header.Updating = False
    End Sub

    ''' <summary>
    ''' Mirrors the control's Enabled state onto the list's suspended flag.
    ''' </summary>
    Protected Overrides Sub OnEnabledChanged(e As EventArgs)
        MyBase.OnEnabledChanged(e)
        If Me.Enabled Then
            items.suspended = False
        Else
            items.suspended = True
        End If
    End Sub

    Public Sub RaiseSelectedFontChangedEvent()
        RaiseEvent SelectedFontChanged(Me, SelectedFont)
    End Sub

    ''' <summary>
    ''' Does nothing on an empty list, and nothing when idx is already selected unless bForceRefresh
    ''' is set. An idx of -1 raises SelectedFontChanged with Nothing.
    ''' </summary>
    Public Sub SelectItem(ByVal idx As Integer, Optional bForceRefresh As Boolean = False)
        If items.Count <= 0 Then Return
        If items.selectedIdx = idx And bForceRefresh = False Then Return
        items.SelectIndex(idx)
        If idx <> -1 Then
            RaiseEvent SelectedFontChanged(Me, SelectedFont)
        Else
            RaiseEvent SelectedFontChanged(Me, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the font at a list index from disk, the index database and the list, then selects
    ''' the row that moved into its place.
    ''' </summary>
    Public Sub DeleteItem(oldIdx As Integer)
        system.windows.forms.Application.UseWaitCursor = True
        Dim sID As String = items.Items(oldIdx).sID
        'remove font index
        Dim FileName As String = GetFontFileName(sID)
        Dim Name As String = items.Items(oldIdx).sName
        Try
            ' The order is index row, font file, the two preview images, then the list row. A
            ' failure stops the remaining steps and is shown instead of the success
            ' message.
            FntMgr.RemoveFontIndexDB(sID)
            File.Delete(FileName)
            If File.Exists(GetPreviewImageFileName(sID)) Then File.Delete(GetPreviewImageFileName(sID))
            If File.Exists(GetSmallPreviewImageFileName(sID)) Then File.Delete(GetSmallPreviewImageFileName(sID))
            items.BeginUpdate()
            items.Items.RemoveAt(oldIdx)
            ' The selection is clamped to the new last row. For example, with 5 rows, deleting
            ' index 4 leaves 4 rows and selects index 3. Deleting the only row gives -1, and
            ' SelectItem then returns at once because the list is empty.
            If oldIdx > items.Count - 1 Then oldIdx = items.Count - 1
            items.EndUpdate()
            ' Forced, because after removal the list may already report the same index while it
            ' now holds a different font. When the list is not empty, listeners receive
            ' SelectedFontChanged from here and again on the next line.
            SelectItem(oldIdx, True)
            RaiseEvent SelectedFontChanged(Me, SelectedFont)
            RaiseEvent FontsCountChanged(Me, items.Count)
            oMain.SendFadeMessage(Name & " deleted.", False)
        Catch ex As Exception
            MessageBox.Show(Name & " could not be deleted: " & ex.Message)
        End Try
        system.windows.forms.Application.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Same steps as the index overload, but finds the row by font ID first and does not force the
    ''' reselection.
    ''' </summary>
    Public Sub DeleteItem(ID As String)
        system.windows.forms.Application.UseWaitCursor = True
        'remove font from db file
        Dim FileName As String = GetFontFileName(ID)
        'remove font index
        Dim oldIdx As Integer = GetFontIndexByID(ID)
        Dim Name As String = items.Items(oldIdx).sName
        Try
            FntMgr.RemoveFontIndexDB(ID)
            File.Delete(FileName)
            If File.Exists(GetPreviewImageFileName(ID)) Then File.Delete(GetPreviewImageFileName(ID))
            If File.Exists(GetSmallPreviewImageFileName(ID)) Then File.Delete(GetSmallPreviewImageFileName(ID))
            items.BeginUpdate()
            items.Items.RemoveAt(oldIdx)
            If oldIdx > items.Count - 1 Then oldIdx = items.Count - 1
            items.EndUpdate()
            SelectItem(oldIdx)
            RaiseEvent SelectedFontChanged(Me, SelectedFont)
            RaiseEvent FontsCountChanged(Me, items.Count)
            oMain.SendFadeMessage(Name & " deleted.", False)
        Catch ex As Exception
            MessageBox.Show(Name & " could not be deleted: " & ex.Message)
        End Try
        system.windows.forms.Application.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Saves a font as a new collection entry: it writes the .ATEF file, adds an index record and a
    ''' list row, and sorts so the new font keeps its place in the current order.
    ''' </summary>
    Public Sub AddItem(fnt As Fonts.AnsiFont, Optional ByVal fontname As String = "")
        Dim nFnt As New Fonts.ATEFont(fnt)
        Dim sFileName As String = Fonts.ATEFont.GetFontFileName(fnt.ID)
        ' An empty fontname keeps the name the font already has.
        If fontname <> "" Then nFnt.Name = fontname
        nFnt.WriteFontFile(sFileName)

        Fonts.FntMgr.UpdateFontIndexDB(nFnt, True)

        ' The row is built from the saved copy, with the name and creator trimmed, so the list
        ' shows what was written to the file.
        Dim fl As New ATEFL With {
            .sFileName = sFileName,
            .sID = nFnt.ID,
            .sName = nFnt.Name.Trim(),
            .sCreatedBy = nFnt.CreatedBy.Trim(),
            .dCreated = nFnt.DateCreated,
            .dUpdated = nFnt.DateChanged,
            .eTyp = nFnt.FontType,
            .sChars = nFnt.CharList()}

        items.BeginUpdate()
        items.Items.Add(fl)
        items.EndUpdate()

        ' Sorting with the new ID as the selection makes the added font the selected row wherever
        ' it lands.
        items.SortList(SortColumn, SortDirection, nFnt.ID)

        RaiseEvent SelectedFontChanged(Me, nFnt)
        RaiseEvent FontsCountChanged(Me, items.Count)
    End Sub

    ''' <summary>
    ''' Rewrites an existing font's file, list row and index record. A null font or an ID not in the
    ''' list changes nothing.
    ''' </summary>
    Public Sub UpdateItem(fnt As Fonts.AnsiFont)
        If fnt Is Nothing Then Return
        Dim itmidx As Integer = GetFontIndexByID(fnt.ID)
        If itmidx <= -1 Then Return
        Dim nFnt As New Fonts.ATEFont(fnt)
        nFnt.WriteFontFile(GetFontFileName(fnt.ID))

        items.BeginUpdate()
        items.Items(itmidx).sName = fnt.Name
        items.Items(itmidx).sCreatedBy = fnt.CreatedBy
        items.Items(itmidx).dCreated = fnt.DateCreated
        ' The Updated column takes LastChanged here, while AddItem and InitializeList fill it from
        ' DateChanged.
        items.Items(itmidx).dUpdated = fnt.LastChanged
        items.Items(itmidx).eTyp = fnt.FontType
        items.Items(itmidx).sChars = fnt.AvailableCharList
        items.EndUpdate()

        Fonts.FntMgr.UpdateFontIndexDB(fnt, True)
        ' Re-sorts, because a changed name or date can move the row, and keeps the updated font
        ' selected.
        items.SortList(SortColumn, SortDirection, fnt.ID)

    End Sub

    ''' <summary>
    ''' The three instance overloads take a list row index and pass that row's ID to the Shared
    ''' overloads below. An out-of-range index throws.
    ''' </summary>
    Public Function GetPreviewImageFileName(idx As Integer) As String
        Dim sID As String = items.Items(idx).sID.ToString()
        Return GetPreviewImageFileName(sID)
    End Function

    Public Function GetSmallPreviewImageFileName(idx As Integer) As String
        Dim sID As String = items.Items(idx).sID.ToString()
        Return GetSmallPreviewImageFileName(sID)
    End Function

    Public Function GetFontFileName(idx As Integer) As String
        Dim sID As String = items.Items(idx).sID.ToString()
        Return GetFontFileName(sID)
    End Function

    ''' <summary>
    ''' Files live in the configured fonts collection folder. For an ID "X" the names are
    ''' ATEFNT_X.PNG for the preview, ATEFNT_TN_X.PNG for the small preview and ATEX.ATEF for the
    ''' font.
    ''' </summary>
    Public Shared Function GetPreviewImageFileName(sID As String) As String
        Return Path.Combine(GlobalSupport.GlobalSupport_Variables.oSettings.FontsCollectionPath, "ATEFNT_" & sID & ".PNG")
    End Function

    Public Shared Function GetSmallPreviewImageFileName(sID As String) As String
        Return Path.Combine(GlobalSupport.GlobalSupport_Variables.oSettings.FontsCollectionPath, "ATEFNT_TN_" & sID & ".PNG")
    End Function


    Public Shared Function GetFontFileName(sID As String) As String
        Return Path.Combine(GlobalSupport.GlobalSupport_Variables.oSettings.FontsCollectionPath, "ATE" & sID & ".ATEF")
    End Function

    ''' <summary>
    ''' An empty list gives -1 without searching. Otherwise the result is whatever the list's ID
    ''' search returns.
    ''' </summary>
    Public Function GetFontIndexByID(sID As String) As Integer
        Dim idx As Integer = -1
        If items.Count > 0 Then idx = items.FindIdxByID(sID)
        Return idx
    End Function


    ''' <summary>
    ''' Changes the passed font in place and returns the same object. For every character block each
    ''' mapping is tried in list order, and a ColorType of 1 matches foreground while any other
    ''' value matches background.
    ''' </summary>
    Public Function ColorRemap(fnt As Fonts.ATEFont, map As List(Of ColorMapping)) As Fonts.ATEFont
        For k As Integer = 0 To fnt.ChunkData.CHAR_CHUNKS.Length - 1
            For cb As Integer = 0 To fnt.ChunkData.CHAR_CHUNKS(k).CHARBLOCK.Length - 1
                ' Later mappings see colours already changed by earlier ones, so they chain. For
                ' example, mappings 4 to 7 and then 7 to 2 turn a foreground of 4 into 2.
                For m As Integer = 0 To map.Count - 1
                    If map.Item(m).ColorType = 1 Then
                        If fnt.ChunkData.CHAR_CHUNKS(k).CHARBLOCK(cb).FORECOLOR = map.Item(m).FromColor Then
                            fnt.ChunkData.CHAR_CHUNKS(k).CHARBLOCK(cb).FORECOLOR = map.Item(m).ToColor
                        End If
                    Else
                        If fnt.ChunkData.CHAR_CHUNKS(k).CHARBLOCK(cb).BACKCOLOR = map.Item(m).FromColor Then
                            fnt.ChunkData.CHAR_CHUNKS(k).CHARBLOCK(cb).BACKCOLOR = map.Item(m).ToColor
                        End If
                    End If
                Next
            Next
        Next
        Return fnt
    End Function

    'create list of chars defined in font
    Public Shared Function AvailableCharList(fnt As Fonts.ATEFont) As String
        Dim charList As String = ""
        For i As Integer = 0 To 93
            Dim lcase As Boolean = False
            ' When upper and lower case share glyphs, one case range is blanked. ALLCASE 1 blanks
            ' positions 64 to 89, the characters "a" to "z". ALLCASE 2 blanks positions 32 to 57,
            ' "A" to "Z".
            If fnt.ChunkData.AFNT.MAIN.UPPEREQLOWER = 1 Then
                'with uppereqlower flag used
                Select Case fnt.ChunkData.AFNT.MAIN.ALLCASE
                    Case 1 ' //ALLCASE UPPER
                        If i >= 64 And i <= 89 Then lcase = True
                    Case 2 ' //ALLCASE LOWER
                        If i >= 32 And i <= 57 Then lcase = True
                End Select
            End If

            'concatenate char list
            If lcase Then
                charList &= " "
            Else
                If fnt.ChunkData.AFNT.CHARS(i).DEFINED = 1 Then
                    ' Position i stands for character code i + 33. For example, i = 0 gives "!"
                    ' and i = 93 gives "~".
                    charList &= Chr(i + 33)
                Else
                    charList &= " "
                End If
            End If

        Next
        Return charList
    End Function


    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        ' Keeping the header as wide as the control lets Draw_ME fill the area to the right of the
        ' last column.
        If header IsNot Nothing Then header.Width = Me.Width
    End Sub
#End Region
End Class

#Region "HEADER STYLES"
Partial Public Class ATEFontList

    ''' <summary>
    ''' Draws the column titles with a sort arrow into its own back buffer, and turns clicks on
    ''' sortable columns into SortColumn events with the column name and direction.
    ''' </summary>
    Public Class ATEColumnHeader
        Inherits Label
        Public Delegate Sub SortColumnEventHandler(ByVal Col As String, Direction As String)
        Public Event SortColumn As SortColumnEventHandler
        ''' <summary>
        ''' Set when SortColumn is raised and cleared by the owner once sorting ends. While it is
        ''' set, clicks are ignored.
        ''' </summary>
        Public Updating As Boolean = False
        ''' <summary>
        ''' Index in headers of the column that was sorted last, or -1 if none. It decides whether a
        ''' click toggles the direction or starts a new sort.
        ''' </summary>
        Friend oldSortedIdx As Integer = -1
        Private Const NO_MANAGED_BACK_BUFFER = Nothing
        Private GraphicManager As BufferedGraphicsContext
        Private ManagedBackBuffer As BufferedGraphics

        ''' <summary>
        ''' On dispose the column list is dropped and the back buffer released.
        ''' </summary>
        Private Sub OnDisposing(sender As Object, ByVal e As EventArgs) Handles Me.Disposed
            headers.Clear()
            headers = Nothing
            MemoryCleanup(sender, e)
            If GraphicManager IsNot Nothing Then GraphicManager.Dispose()
        End Sub

        Public Sub New()
            AutoSize = False
            ' Setting the width here raises Resize, and the Resize handler allocates the back
            ' buffer that OnPaint draws into.
            Width = 800
            SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
            SetStyle(ControlStyles.StandardDoubleClick, False)
            UpdateStyles()
            DoubleBuffered = True
            Me.Margin = New Padding(0)
            Me.Padding = Me.Margin
            BorderStyle = BorderStyle.None
            Me.Enabled = True
        End Sub

        Public headers As New List(Of ATEListHeadColumn)
        ''' <summary>
        ''' Columns keep the order they are added in, which is the order used for hit testing and
        ''' drawing. SortDirection is the direction used the first time the column is clicked.
        ''' </summary>
        Public Sub AddHeader(Name As String, Offset As Integer, Width As Integer,
                             Optional Label As String = Nothing,
                              Optional Sortable As Boolean = True, Optional Sorted As Boolean = False,
                              Optional SortDirection As String = "ASC")
            Dim col As New ATEListHeadColumn(Name, Width, Offset)
            If Label IsNot Nothing Then col.Label = Label
            col.Sorted = Sorted
            col.SortDirection = SortDirection
            col.Sortable = Sortable
            headers.Add(col)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            ' Everything is drawn into the managed back buffer first and then copied to the screen
            ' in one step.
            Draw_ME(ManagedBackBuffer.Graphics, e)
            ManagedBackBuffer.Render(e.Graphics)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If headers.Count > 0 Then
                For i As Integer = 0 To headers.Count - 1
                    ' The cursor changes only while over a column. Over empty header space it
                    ' keeps its last value.
                    If headers(i).Rec.Contains(e.Location) Then
                        If headers(i).Sortable = True Then
                            Me.Cursor = Cursors.Hand
                        Else
                            Me.Cursor = Cursors.Default
                        End If
                    End If
                Next
            End If
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If Updating Or Not Me.Enabled Then Return
            If headers.Count > 0 Then
                For i As Integer = 0 To headers.Count - 1
                    If headers(i).Rec.Contains(e.Location) Then
                        If headers(i).Sortable Then
                            Dim colname As String = headers(i).Name
                            Dim dir As String = headers(i).SortDirection
                            ' Moving to another column clears the arrow on the previously sorted
                            ' one.
                            If oldSortedIdx <> -1 AndAlso oldSortedIdx <> i Then headers(oldSortedIdx).Sorted = False

                            ' A repeat click flips and stores the direction. For example, Name
                            ' sorted ASC becomes DESC. A new column instead uses its own stored
                            ' direction, "ASC" unless set otherwise.
                            If oldSortedIdx = i Then 'we are sorting on the same column
                                If headers(i).SortDirection = "ASC" Then
                                    dir = "DESC"
                                Else
                                    dir = "ASC"
                                End If
                                'save the new sort direction
                                headers(i).sortDirection = dir
                            Else
                                headers(i).Sorted = True
                            End If
                            oldSortedIdx = i

                            'prevent re-sorting as long as we are updating
                            Updating = True

                            RaiseEvent SortColumn(colname, dir)
                        End If
                    End If
                Next
            End If

        End Sub

        ''' <summary>
        ''' Paints each column's gradient, stripe image and label, with an arrow in front of the
        ''' label for the sorted column, then fills any width to the right of the last column.
        ''' </summary>
        Public Sub Draw_ME(ByRef g As Graphics, e As PaintEventArgs)
            If headers.Count <= 0 Then Return
            Dim nX As Integer = Me.Width
            Dim oX As Integer = -1
            For i As Integer = 0 To headers.Count - 1
                ' nX tracks the free width to the right of the column that starts furthest right.
                ' With Width 800 and the last column ending at 780, nX is 20 and a 20 by 20 filler
                ' is drawn at x 780.
                If headers(i).Rec.X > oX Then
                    oX = headers(i).Rec.X
                    nX = Me.Width - (headers(i).Rec.X + headers(i).Rec.Width)
                End If
                Using sf As New StringFormat
                    ' Two spaces hold the place of the arrow, so labels line up whether or not a
                    ' column is sorted.
                    Dim sortdir As String = "  "
                    If headers(i).Sorted And headers(i).Sortable Then
                        If headers(i).SortDirection = "ASC" Then
                            sortdir = "▲ "   'up icon
                        ElseIf headers(i).SortDirection = "DESC" Then
                            sortdir = "▼ " 'down icon
                        End If
                    End If
                    sf.Alignment = StringAlignment.Near
                    Using headerBrush As New LinearGradientBrush(headers(i).Rec, Color.DarkRed, Color.Orange, LinearGradientMode.Vertical)
                        g.FillRectangle(headerBrush, headers(i).Rec)
                        headerBrush.Dispose()
                    End Using
                    g.DrawImage(My.Resources.ButtonGrayStripe01050, headers(i).Rec.X, headers(i).Rec.Y, headers(i).Rec.Width, headers(i).Rec.Height)
                    Using sFont As New Font("Helvetica", 10, FontStyle.Bold)
                        g.DrawString(sortdir & headers(i).Label, sFont, Brushes.Yellow, headers(i).Rec, sf)
                    End Using
                End Using
            Next
            ' A gap of one pixel or less is left unfilled.
            If nX <= 1 Then Return
            Dim eX As New Rectangle(Me.Width - nX, 0, nX, 20)
            Using headerBrush As New LinearGradientBrush(eX, Color.DarkRed, Color.Orange, LinearGradientMode.Vertical)
                g.FillRectangle(headerBrush, eX)
                headerBrush.Dispose()
            End Using
            g.DrawImage(My.Resources.ButtonGrayStripe01050, eX.X, eX.Y, eX.Width, eX.Height)

        End Sub

        Private Sub MemoryCleanup(sender As Object, ByVal e As EventArgs)
            'Free any managed BackBuffer resources
            If ManagedBackBuffer IsNot Nothing Then ManagedBackBuffer.Dispose()
        End Sub

        ''' <summary>
        ''' The back buffer matches the client size, so it is rebuilt on every resize. The old
        ''' buffer is released first and a new one allocated from the shared BufferedGraphicsManager
        ''' context.
        ''' </summary>
        Private Sub DoubleBufferedControl_Resize(sender As Object, ByVal e As EventArgs) Handles Me.Resize
            'NOTE: This is called during initialization too.
            'Free any previously allocated resources
            If ManagedBackBuffer IsNot Nothing Then
                ManagedBackBuffer.Dispose()
            End If
            'Create a graphics manager, which handles 99% of the work
            GraphicManager = BufferedGraphicsManager.Current
            'Assign the maximum buffer size
            GraphicManager.MaximumBuffer = New Size(Width + 1, Height + 1)
            'Allocate graphics
            Using targetGraphics As Graphics = CreateGraphics()
                ManagedBackBuffer = GraphicManager.Allocate(targetGraphics, ClientRectangle)
            End Using
            'Request redraw
            Invalidate()
        End Sub
    End Class

    Partial Public Class ATEListHeadColumn
        Implements IDisposable
        Public Width As Integer
        Public Name As String
        Public Label As String
        Public Rec As System.Drawing.Rectangle
        Public Sorted As Boolean
        Public SortDirection As String
        Public Sortable As Boolean
        Private disposedValue As Boolean

        ''' <summary>
        ''' Clears the rectangle only when called from Dispose, and blanks the name and label on the
        ''' first call either way.
        ''' </summary>
        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    Rec = Nothing
                End If
                Label = ""
                Name = ""
            End If
            Me.disposedValue = True
        End Sub

#Region " IDisposable Support "
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region
    End Class

End Class
#End Region
