' Shows the font index as an owner-drawn, details-view list of fonts, one row per font. Each row
' holds the font's display fields plus two zero-width columns for its file path and ID. Selecting
' a row reads that font's file into a cached font object and raises SelectedFontChanged.
' Context-menu clicks raise ContextMenuSelection with the cached font and an eAction value. Column
' clicks re-sort the rows through ListViewItemComparer, renumber the "#" column, and move the
' header sort arrow through a NativeWindow wrapper around the header control. That wrapper exists
' only while the list view's window handle does.
Imports System
Imports System.IO
Imports System.IO.MemoryStream
Imports System.Text
Imports System.Environment
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.Design
Imports System.Security.Permissions
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports ANSI_Editor.Fonts
Imports ANSI_Editor.GlobalSupport

''' <summary>
''' A ListView that draws its own rows, sub-items and headers. _SelectedIndex, _SelectedItem and
''' _SelectedFont are set together when a row is selected, and the drawing and menu code read them.
''' </summary>
<Serializable()> _
Public Class ATEFontListView : Inherits ListView
    ''' <summary>
    ''' The members are ordered Num = 0 through ID = 8, which matches the order the constructor adds
    ''' the columns. SubItems(eColumns.X) therefore addresses the matching column.
    ''' </summary>
    <Serializable()> _
    Public Enum eColumns As Integer
        Num
        Name
        CreatedBy
        FontType
        DateCreated
        LastChanged
        Charlist
        FileName
        ID
    End Enum
    <Serializable()> _
    Public Enum eAction As Integer
        Properties = 1
        Delete = 2
        SaveFont = 3
        ExportTDF = 4
        Refresh = 5
        Edit = 6
        Use = 7
        SavePreview = 8
        Duplicate
        RemapColors
    End Enum

    Public Enum SortArrow
        None = 0
        Down = 1
        Up = 2
    End Enum

    ''' <summary>
    ''' Orders rows by the text of one sub-item column, using culture-aware String.Compare. Dates
    ''' are stored in the fixed-width "u" format, so their text order is also their time order.
    ''' </summary>
    Public Class ListViewItemComparer : Implements System.Collections.IComparer
        Private col As Integer
        Dim order As SortOrder
        Public Sub New()
            col = 0
            order = SortOrder.Ascending
        End Sub
        Public Sub New(ByVal column As Integer, ByVal order As SortOrder)
            col = column
            Me.order = order
        End Sub
        ''' <summary>
        ''' A descending order negates the result. For example, "Alpha" against "Beta" gives a
        ''' negative value ascending and a positive one descending. The cast assumes both objects
        ''' are ListViewItems that have at least col + 1 sub-items.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim returnVal As Integer = -1
            returnVal = [String].Compare(DirectCast(x, ListViewItem).SubItems(col).Text, _
            DirectCast(y, ListViewItem).SubItems(col).Text)
            If order = SortOrder.Descending Then
                returnVal = returnVal * -1
            End If
            Return returnVal
        End Function
    End Class

#Region " Required Win32 API Declarations "
    ''' <summary>
    ''' Sequential Unicode layout so the structure can be passed by reference to the native header
    ''' messages below. The field order and field types must stay as they are.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Private Structure HDITEM
        Public mask As UInteger
        Public cxy As Integer
        Public pszText As IntPtr
        Public hbm As IntPtr
        Public cchTextMax As Integer
        Public fmt As Integer
        Public lParam As IntPtr
        ' _WIN32_IE >= 0x0300 
        Public iImage As Integer
        Public iOrder As Integer
        ' _WIN32_IE >= 0x0500
        Public type As UInteger
        Public pvFilter As IntPtr
    End Structure

    <System.Security.SuppressUnmanagedCodeSecurity()> _
    Private Class NativeMethods
        ''' <summary>
        ''' Two overloads of the same native entry point. One passes a raw IntPtr as lParam, the
        ''' other marshals an HDITEM by reference.
        ''' </summary>
        <DllImport("user32", EntryPoint:="SendMessage", _
            SetLastError:=True)> _
        Public Shared Function SendMessage( _
        ByVal hWnd As IntPtr, _
        ByVal msg As Integer, _
        ByVal wParam As IntPtr, _
        ByVal lparam As IntPtr) As IntPtr
        End Function
        <DllImport("user32", EntryPoint:="SendMessage", _
            SetLastError:=True)> _
        Public Shared Function SendMessage( _
        ByVal hWnd As IntPtr, _
        ByVal msg As Integer, _
        ByVal wParam As IntPtr, _
        ByRef headerItem As HDITEM) As IntPtr
        End Function
    End Class
#End Region

#Region " ListViewHeader Class "
    ''' <summary>
    ''' Subclasses the list view's header window so SetArrow can address it. It is created in
    ''' OnHandleCreated and released in OnHandleDestroyed.
    ''' </summary>
    Private Class ListViewHeader
        Inherits NativeWindow

        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
            MyBase.WndProc(m)
            If (m.Msg = eMessages.WM_SETCURSOR) Then
                If (m.LParam = Cursors.Arrow.Handle) Or (m.LParam = Cursors.Default.Handle) Then
                End If
            End If
        End Sub

        ''' <summary>
        ''' Sends parent.Handle the same message (&amp;H1000 + 31 = 4127) that ColumnHeaderHwnd
        ''' sends. It then attaches this NativeWindow to the returned handle, so its Handle property
        ''' targets that window.
        ''' </summary>
        Public Sub New(ByVal parent As ATEFontListView)
            Dim headerHandle As IntPtr = _
                NativeMethods.SendMessage(parent.Handle, _
                (&H1000 + 31), _
                IntPtr.Zero, _
                IntPtr.Zero)

            AssignHandle(headerHandle)
        End Sub

        '  Group: Public Methods 

        ''' <summary> 
        ''' Sets the sort arrow for the specified column. 
        ''' </summary> 
        Public Sub SetArrow(ByVal columnIndex As Integer, _
        ByVal arrow As SortArrow)
            ' Get the current format of the column. 
            Dim item As New HDITEM()
            ' The mask limits the exchange to the format field. The read fills item.fmt, the bit
            ' changes below keep every other format bit, and the write sends the result back.
            item.mask = &H4UI
            Dim result As IntPtr = NativeMethods.SendMessage( _
                Handle, _
                &H1200 + 11, _
                New IntPtr(columnIndex), _
                item)

            ' Update the sort arrow to match the specified arrow. 
            Select Case arrow
                ' Each case clears the bit belonging to the other arrow before setting its own, so
                ' at most one arrow bit is left set. For example, Down clears &H400 and sets
                ' &H200, while None clears both.
                Case SortArrow.None
                    item.fmt = (item.fmt And Not (&H200 Or &H400))
                Case SortArrow.Down
                    item.fmt = (item.fmt And Not &H400) Or &H200
                Case SortArrow.Up
                    item.fmt = (item.fmt And Not &H200) Or &H400
            End Select
            ' Make the change to the header. 
            result = NativeMethods.SendMessage( _
                Handle, _
                &H1200 + 12, _
                New IntPtr(columnIndex), _
                item)
        End Sub
    End Class

#End Region
    ''' <summary>
    ''' ContextMenuSelection reports a menu choice for the cached font. SelectedFontChanged fires
    ''' after a new selection's font file has been read. FontsCountChanged fires after each AddItem,
    ''' with the new row count.
    ''' </summary>
    Public Event ContextMenuSelection(ByVal sender As Object, ByVal selFont As AnsiFont, ByVal action As eAction)
    Public Event SelectedFontChanged(ByVal Sender As Object, ByVal selFont As ATEFont)
    Public Event FontsCountChanged(ByVal Sender As Object, ByVal NewCount As Integer)

    Private header As ListViewHeader
    Private _SelectedItem As ListViewItem = Nothing
    ''' <summary>
    ''' -1 until a row is selected. OnDrawItem and OnDrawSubItem compare this value with the row
    ''' index to choose the highlight, not item.Selected.
    ''' </summary>
    Private _SelectedIndex As Integer = -1
    ''' <summary>
    ''' Filled from the row's font file in OnItemSelectionChanged, replaced by UpdateItem when the
    ''' selected row is rewritten, and disposed in Dispose.
    ''' </summary>
    Private _SelectedFont As ATEFont = Nothing
    Private MaxSizes(7) As Integer


    Friend WithEvents cms_fnts As System.Windows.Forms.ContextMenuStrip

    Friend WithEvents cms_fnts_properties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fnts_delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fnts_SaveFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fnts_Refresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fonts_edit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_fnts_use As System.Windows.Forms.ToolStripMenuItem
    Private components As System.ComponentModel.IContainer
    Friend WithEvents cms_font_savepreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_font_exporttdf As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_font_dupefont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_font_remapcols As System.Windows.Forms.ToolStripMenuItem
#Region " Overrides "
    ''' <summary>
    ''' Returns the cached font from the last selection, converted with CType. It is Nothing until a
    ''' row has been selected.
    ''' </summary>
    Public ReadOnly Property SelectedFont() As AnsiFont
        Get
            Return CType(_SelectedFont, AnsiFont)
        End Get
    End Property
    ''' <summary>
    ''' Looks up the row whose hidden ID column matches the cached font's ID. Returns -1 when no row
    ''' matches.
    ''' </summary>
    Public ReadOnly Property SelectedFontIdx() As Integer
        Get
            Return GetFontIndexByID(Me._SelectedFont.ChunkData.AFNT.MAIN.ID)
        End Get
    End Property
    ''' <summary>
    ''' Re-raises SelectedFontChanged with the current cached font without changing or reloading the
    ''' selection.
    ''' </summary>
    Public Sub RaiseSelectedFontChangedEvent()
        RaiseEvent SelectedFontChanged(Me, Me._SelectedFont)
    End Sub
    ''' <summary>
    ''' Sets the list to details view with single full-row selection and owner drawing. It then
    ''' builds the columns and the context menu and routes every menu item's Click to one shared
    ''' handler.
    ''' </summary>
    Public Sub New()
        MyBase.New()
#Region "   Properties "
        Me.View = View.Details
        Me.OwnerDraw = True
        Me.MultiSelect = False
        Me.FullRowSelect = True
        Me.Scrollable = True
        Me.GridLines = False
        Me.Cursor = Cursors.Hand

        Me.AllowColumnReorder = False

        Me.Activation = ItemActivation.OneClick
        Me.HotTracking = False
        Me.HideSelection = False
        Me.HoverSelection = False
        Me.LabelEdit = False
        Me.LabelWrap = False
        ' Starts with column 1 (Name) ascending. As a result, the first SortByColumn(Name,
        ' Ascending) from LoadFonts finds nothing changed and does not touch the header arrow,
        ' which needs a window handle.
        Me.sortColumn = 1
        Me.Sorting = SortOrder.Ascending

#End Region
        ' Turn on the DoubleBuffered property to reduce flicker during 
        ' resizing. 
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)

        ' Tell the CLR that some of the painting is 'double buffered', so 
        ' its better to paint the back color during resize. 
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        If Environment.OSVersion.Version.Major >= 6 Then
        End If
        Me.components = New System.ComponentModel.Container
        Me.cms_fnts = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cms_fnts_properties = New System.Windows.Forms.ToolStripMenuItem
        Me.cms_fnts_delete = New System.Windows.Forms.ToolStripMenuItem
        Me.cms_fnts_SaveFont = New System.Windows.Forms.ToolStripMenuItem
        Me.cms_font_exporttdf = New System.Windows.Forms.ToolStripMenuItem
        Me.cms_fnts_Refresh = New System.Windows.Forms.ToolStripMenuItem
        Me.cms_fonts_edit = New System.Windows.Forms.ToolStripMenuItem
        Me.cms_fnts_use = New System.Windows.Forms.ToolStripMenuItem
        Me.cms_font_savepreview = New System.Windows.Forms.ToolStripMenuItem
        Me.cms_font_dupefont = New System.Windows.Forms.ToolStripMenuItem
        Me.cms_font_remapcols = New System.Windows.Forms.ToolStripMenuItem
        Me.SuspendLayout()
        '
        'ATEFontListView
        '
        Me.Margin = New System.Windows.Forms.Padding(3)
        '
        'Create columns
        With Me.Columns
            ' Columns are added in eColumns order, so their indexes line up with the enum.
            .Add("Num", "#", 50, HorizontalAlignment.Left, 0)
            .Add("Name", "Name", 250, HorizontalAlignment.Left, 0)
            .Add("CreatedBy", "Created By", 175, HorizontalAlignment.Left, 0)
            .Add("Type", "Type", 55, HorizontalAlignment.Left, 0)
            .Add("CreatedOn", "Created On", 120, HorizontalAlignment.Left, 0)
            .Add("UpdatedOn", "Updated On", 120, HorizontalAlignment.Left, 0)
            .Add("Charlist", "Characters", 200, HorizontalAlignment.Left, 0)

            ' FileName and ID have zero width and no caption. They hold the data that selection
            ' and file-name lookups read, while staying out of view.
            .Add("FileName", "", 0, HorizontalAlignment.Left, 0)
            .Add("ID", "", 0, HorizontalAlignment.Left, 0)

        End With
        Me.cms_fnts.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cms_fnts_properties, Me.cms_fnts_delete, Me.cms_fnts_SaveFont, Me.cms_font_exporttdf, Me.cms_fnts_Refresh, Me.cms_fonts_edit, Me.cms_fnts_use, Me.cms_font_savepreview, Me.cms_font_dupefont, Me.cms_font_remapcols})
        Me.cms_fnts.Name = "cms_fnts"
        Me.cms_fnts.Size = New System.Drawing.Size(179, 224)
        '
        'cms_fnts_properties
        '
        Me.cms_fnts_properties.Image = My.Resources.icoRename
        Me.cms_fnts_properties.Name = "cms_fnts_properties"
        Me.cms_fnts_properties.Size = New System.Drawing.Size(178, 22)
        Me.cms_fnts_properties.Text = "Properties"
        '
        'cms_fnts_delete
        '
        Me.cms_fnts_delete.Image = My.Resources.icoDelete
        Me.cms_fnts_delete.Name = "cms_fnts_delete"
        Me.cms_fnts_delete.Size = New System.Drawing.Size(178, 22)
        Me.cms_fnts_delete.Text = "Delete Font"
        '
        'cms_fnts_SaveFont
        '
        Me.cms_fnts_SaveFont.Image = My.Resources.icoSaveAs
        Me.cms_fnts_SaveFont.Name = "cms_fnts_SaveFont"
        Me.cms_fnts_SaveFont.Size = New System.Drawing.Size(178, 22)
        Me.cms_fnts_SaveFont.Text = "Save Font to File"
        '
        'cms_font_exporttdf
        '
        Me.cms_font_exporttdf.Image = My.Resources.icoExport
        Me.cms_font_exporttdf.Name = "cms_font_exporttdf"
        Me.cms_font_exporttdf.Size = New System.Drawing.Size(178, 22)
        Me.cms_font_exporttdf.Text = "Export as .TDF Font"
        '
        'cms_fnts_Refresh
        '
        Me.cms_fnts_Refresh.Image = My.Resources.icoRefresh
        Me.cms_fnts_Refresh.Name = "cms_fnts_Refresh"
        Me.cms_fnts_Refresh.Size = New System.Drawing.Size(178, 22)
        Me.cms_fnts_Refresh.Text = "Refresh Preview"
        '
        'cms_fonts_edit
        '
        Me.cms_fonts_edit.Image = My.Resources.icoEdit
        Me.cms_fonts_edit.Name = "cms_fonts_edit"
        Me.cms_fonts_edit.Size = New System.Drawing.Size(178, 22)
        Me.cms_fonts_edit.Text = "Edit this Font"
        '
        'cms_fnts_use
        '
        Me.cms_fnts_use.Image = My.Resources.iconUseFont
        Me.cms_fnts_use.Name = "cms_fnts_use"
        Me.cms_fnts_use.Size = New System.Drawing.Size(178, 22)
        Me.cms_fnts_use.Text = "Use this Font"
        '
        'cms_font_savepreview
        '
        Me.cms_font_savepreview.Image = My.Resources.icoPicture
        Me.cms_font_savepreview.Name = "cms_font_savepreview"
        Me.cms_font_savepreview.Size = New System.Drawing.Size(178, 22)
        Me.cms_font_savepreview.Text = "Save Preview Image"
        '
        'cms_font_dupefont
        '
        Me.cms_font_dupefont.Image = My.Resources.icoDuplicate
        Me.cms_font_dupefont.Name = "cms_font_dupefont"
        Me.cms_font_dupefont.Size = New System.Drawing.Size(178, 22)
        Me.cms_font_dupefont.Text = "Duplicate Font"
        '
        'cms_font_remapcols
        '
        Me.cms_font_remapcols.Image = My.Resources.icoPalette
        Me.cms_font_remapcols.Name = "cms_font_remapcols"
        Me.cms_font_remapcols.Size = New System.Drawing.Size(178, 22)
        Me.cms_font_remapcols.Text = "Remap Colors"
        '

        Me.ContextMenuStrip = cms_fnts
        '        --------------------------------------------
        Me.ResumeLayout(False)
        Me.PerformLayout()

        ' The Click handlers are wired here, after the menu is built. SelectedChildMenu_OnClick
        ' tells the items apart by their Name, so every Name set above must match a string in that
        ' handler.
        AddHandler cms_fnts.Closed, AddressOf SelectionMenu_closed
        AddHandler cms_fnts.Opening, AddressOf SelectionMenu_Opening
        AddHandler cms_fnts_delete.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_fnts_properties.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_fnts_Refresh.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_fnts_SaveFont.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_fnts_use.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_fonts_edit.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_font_savepreview.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_font_exporttdf.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_font_dupefont.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_font_remapcols.Click, AddressOf SelectedChildMenu_OnClick
    End Sub
    ''' <summary>
    ''' Loads every indexed font into rows. It then clears each row's Tag so the mouse-move repaint
    ''' logic starts with no row marked.
    ''' </summary>
    Public Sub New(ByVal FontsDir As String)
        Me.New()
        ' AddItem numbers rows from this counter, so it must start at 0 before loading.
        Me.IdxCnt = 0
        LoadFonts(FontsDir)
        For Each itm As ListViewItem In Me.Items
            itm.Tag = Nothing
        Next
    End Sub

#End Region

#Region " Dispose "

    ''' <summary>
    ''' Disposes the context menu and the cached selected font. Both are owned by this control.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            cms_fnts.Dispose()
            If _SelectedFont IsNot Nothing Then _SelectedFont.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region


#Region " listView1_MouseUp "

    ''' <summary>
    ''' Hit-tests at a fixed x of 5, so only the vertical position matters. A click to the right of
    ''' the last column still selects the row at that height.
    ''' </summary>
    Private Sub listView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        Dim itm As ListViewItem = Me.GetItemAt(5, e.Y)
        If Not itm Is Nothing Then
            itm.Selected = True
            itm.Focused = True

        End If
    End Sub

#End Region

#Region " listView1_MouseMove "

    ''' <summary>
    ''' Repaints a row the first time the pointer crosses it, then marks it so further moves over
    ''' the same row cause no repaint until the marks are cleared.
    ''' </summary>
    Private Sub listView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Dim itm As ListViewItem = Me.GetItemAt(e.X, e.Y)
        If Not itm Is Nothing Then
            If itm.Tag Is Nothing Then
                ' Invalidate raises Invalidated, whose handler clears every row's Tag. The mark is
                ' therefore set afterwards, or it would be wiped straight away.
                Me.Invalidate(itm.Bounds)
                itm.Tag = "tagged"
            End If
        End If
    End Sub

#End Region

#Region " listView1_Invalidated "
    ''' <summary>
    ''' Clears every row's mark on any invalidation, so the next mouse move over a row repaints it
    ''' again.
    ''' </summary>
    Private Sub listView1_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles Me.Invalidated
        For Each itm As ListViewItem In Me.Items
            If itm Is Nothing Then Exit Sub
            itm.Tag = Nothing
        Next
    End Sub
#End Region

#Region " listView1_ColumnWidthChanged "

    ''' <summary>
    ''' Header widths feed the owner-drawn cell bounds, so a width change repaints the whole list.
    ''' </summary>
    Private Sub listView1_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangedEventArgs) Handles MyClass.ColumnWidthChanged
        Me.Invalidate()
    End Sub

#End Region

#Region " Fonts Functions "
    ''' <summary>
    ''' Rebuilds the rows from the index table returned by FntMgr.GetFontsIndex, with layout
    ''' suspended. It then sizes the visible columns to their content, sorts by Name ascending and
    ''' selects the first row.
    ''' </summary>
    Public Sub LoadFonts(ByVal FontsDir As String)
        Me.SuspendLayout()

        Me.Items.Clear()
        Dim fntlst As FontIndexDataSet.IndexDataTable = FntMgr.GetFontsIndex
        For Each fnt As FontIndexDataSet.IndexRow In fntlst.Rows
            Dim sFile, sID, sName, sCB As String
            Dim dCreated, dUpdated As DateTime
            Dim ansiFontType As eAnsiFontTypes
            Dim sChars As String

            sFile = GetFontFileName(fnt.CLSID)
            sID = fnt.CLSID
            sName = fnt.Name
            sCB = fnt.CreatedBy
            dCreated = fnt.DateCreated
            dUpdated = fnt.DateChanged
            ' Any FontTyp other than "ANSIFONT" is treated as an ASCII font.
            ansiFontType = IIf(fnt.FontTyp = "ANSIFONT", eAnsiFontTypes.AnsiFont, eAnsiFontTypes.AsciiFont)
            sChars = fnt.CharList
            Me.AddItem(sID, sName, sCB, ansiFontType, dCreated, dUpdated, sChars, sFile)
        Next
        ' The visible columns are auto-sized only when rows exist. FileName and ID are not
        ' resized, so they stay hidden at width 0.
        If Me.Items.Count > 0 Then
            Me.AutoResizeColumn(eColumns.Num, ColumnHeaderAutoResizeStyle.ColumnContent)
            Me.AutoResizeColumn(eColumns.Name, ColumnHeaderAutoResizeStyle.ColumnContent)
            Me.AutoResizeColumn(eColumns.CreatedBy, ColumnHeaderAutoResizeStyle.ColumnContent)
            Me.AutoResizeColumn(eColumns.FontType, ColumnHeaderAutoResizeStyle.ColumnContent)
            Me.AutoResizeColumn(eColumns.DateCreated, ColumnHeaderAutoResizeStyle.ColumnContent)
            Me.AutoResizeColumn(eColumns.LastChanged, ColumnHeaderAutoResizeStyle.ColumnContent)
            Me.AutoResizeColumn(eColumns.Charlist, ColumnHeaderAutoResizeStyle.ColumnContent)
            Me.Invalidate()
        End If
        If Me.Items.Count > 0 Then
            SortByColumn(eColumns.Name, SortOrder.Ascending)
            ' Selecting row 0 goes through OnItemSelectionChanged, which reads that font's file
            ' and raises SelectedFontChanged.
            Me.Items(0).Selected = True
            Me.Items(0).SubItems(0).ResetStyle()
            Me.Items(0).Selected = True
            Me.Items(0).Focused = True
        End If
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Rewrites colours in every cell of every character chunk, in place, and returns the same font
    ''' object. Mappings are tried in list order on each cell. With A→B followed by B→C, a cell
    ''' holding A becomes B on the first mapping and C on the second.
    ''' </summary>
    Public Function ColorRemap(ByVal fnt As ATEFont, ByVal map As List(Of ColorMapping)) As ATEFont
        For c As Integer = 0 To fnt.ChunkData.CHAR_CHUNKS.Length - 1
            For ch As Integer = 0 To fnt.ChunkData.CHAR_CHUNKS(c).CHARBLOCK.Length - 1
                For m As Integer = 0 To map.Count - 1
                    ' Any ColorType other than ForeColor is applied to the back colour.
                    If map(m).ColorType = eColorType.ForeColor Then
                        If fnt.ChunkData.CHAR_CHUNKS(c).CHARBLOCK(ch).FORECOLOR = map(m).FromColor Then
                            fnt.ChunkData.CHAR_CHUNKS(c).CHARBLOCK(ch).FORECOLOR = map(m).ToColor
                        End If
                    Else
                        If fnt.ChunkData.CHAR_CHUNKS(c).CHARBLOCK(ch).BACKCOLOR = map(m).FromColor Then
                            fnt.ChunkData.CHAR_CHUNKS(c).CHARBLOCK(ch).BACKCOLOR = map(m).ToColor
                        End If
                    End If
                Next
            Next
        Next
        Return fnt
    End Function
    ''' <summary>
    ''' Builds a 94-character string for codes 33 to 126, with Chr(x + 33) for a defined glyph and a
    ''' space otherwise. For example, x = 0 gives "!" and x = 93 gives "~".
    ''' </summary>
    Public Shared Function AvailableCharList(ByVal fnt As ATEFont) As String
        Dim sRVal As String = ""

        For x As Integer = 0 To 93
            Dim IsShift As Boolean = False
            ' When UPPEREQLOWER is 1, one letter case is blanked out. ALLCASE 2 blanks x 32 to 57,
            ' which is codes 65 to 90 ("A" to "Z"). ALLCASE 1 blanks x 64 to 89, which is codes 97
            ' to 122 ("a" to "z").
            If fnt.ChunkData.AFNT.MAIN.UPPEREQLOWER = 1 Then
                Select Case fnt.ChunkData.AFNT.MAIN.ALLCASE
                    Case 2
                        If x >= 32 And x <= 57 Then
                            IsShift = True
                        End If
                    Case 1
                        If x >= 64 And x <= 89 Then
                            IsShift = True
                        End If
                End Select
            End If
            If IsShift Then
                sRVal &= " "
            Else
                If fnt.ChunkData.AFNT.CHARS(x).DEFINED = 1 Then
                    sRVal &= Chr(x + 33)
                Else
                    sRVal &= " "
                End If
            End If
        Next
        Return sRVal
    End Function
    ''' <summary>
    ''' These instance overloads read the hidden ID column of row idx and hand the ID to the shared
    ''' path builders below.
    ''' </summary>
    Public Function GetPreviewImageFileName(ByVal idx As Integer) As String
        Dim sID As String = Me.Items(idx).SubItems(ATEFontListView.eColumns.ID).Text.ToString
        Return ATEFontListView.GetPreviewImageFileName(sID)
    End Function
    Public Function GetSmallPreviewImageFileName(ByVal idx As Integer) As String
        Dim sID As String = Me.Items(idx).SubItems(ATEFontListView.eColumns.ID).Text.ToString
        Return ATEFontListView.GetSmallPreviewImageFileName(sID)
    End Function

    Public Function GetFontFileName(ByVal idx As Integer) As String
        Dim sID As String = Me.Items(idx).SubItems(ATEFontListView.eColumns.ID).Text.ToString
        Return ATEFontListView.GetFontFileName(sID)
    End Function

    ''' <summary>
    ''' All three paths sit in oSettings.FontsCollectionPath. For an ID "X" they are "ATEFNT_X.PNG",
    ''' "ATEFNT_TN_X.PNG" and "ATEX.ATEF".
    ''' </summary>
    Public Shared Function GetPreviewImageFileName(ByVal sID As String) As String
        Return Path.Combine(oSettings.FontsCollectionPath, "ATEFNT_" & sID & ".PNG")
    End Function
    Public Shared Function GetSmallPreviewImageFileName(ByVal sID As String) As String
        Return Path.Combine(oSettings.FontsCollectionPath, "ATEFNT_TN_" & sID & ".PNG")
    End Function

    Public Shared Function GetFontFileName(ByVal sID As String) As String
        Return Path.Combine(oSettings.FontsCollectionPath, "ATE" & sID & ".ATEF")
    End Function

    ''' <summary>
    ''' Linear search over the hidden ID column. Returns the first matching row index, or -1 when no
    ''' row matches or the list is empty.
    ''' </summary>
    Public Function GetFontIndexByID(ByVal sID As String) As Integer
        Dim ldx As Integer = -1
        For pnt As Integer = 0 To Items.Count - 1
            If Items(pnt).SubItems(ATEFontListView.eColumns.ID).Text = sID Then
                ldx = pnt
                Exit For
            End If
        Next
        Return ldx
    End Function

    ''' <summary>
    ''' Writes the font to its file first. It then swaps in the new object as the cached selection
    ''' if that row is selected, and refreshes the row's visible text. The row's number, file and ID
    ''' columns are left as they are.
    ''' </summary>
    Public Sub UpdateItem(ByVal fnt As AnsiFont)
        If fnt Is Nothing Then Exit Sub
        Dim ldx As Integer = GetFontIndexByID(fnt.ID)
        If ldx > -1 Then
            Dim af As New ATEFont(fnt)
            af.WriteFontFile(GetFontFileName(fnt.ID))
            If ldx = _SelectedIndex Then
                _SelectedFont = af
            End If
            Items(ldx).SubItems(eColumns.Name).Text = fnt.Name
            Items(ldx).SubItems(eColumns.CreatedBy).Text = fnt.CreatedBy
            Items(ldx).SubItems(eColumns.DateCreated).Text = fnt.DateCreated.ToString("u")
            Items(ldx).SubItems(eColumns.LastChanged).Text = fnt.LastChanged.ToString("u")
            ' Uses the same "ANSI"/"ASCII" labels as AddItem. OnDrawSubItem colours text by
            ' matching the exact string "ASCII".
            Items(ldx).SubItems(eColumns.FontType).Text = IIf(fnt.FontType = eAnsiFontTypes.AnsiFont, "ANSI", "ASCII")
            Items(ldx).SubItems(eColumns.Charlist).Text = fnt.AvailableCharList

        End If
    End Sub

    ''' <summary>
    ''' Running row number used by AddItem. SortByColumn resets it and recounts it so the "#" column
    ''' follows the current row order.
    ''' </summary>
    Private IdxCnt As Integer = 0
    Public Sub AddItem(ByVal ID As String, ByVal Name As String, ByVal CreatedBy As String, _
                       ByVal Type As eAnsiFontTypes, _
                       ByVal DateCreated As DateTime, ByVal DateUpdated As DateTime, ByVal chars As String,
                          ByVal sFile As String)
        IdxCnt += 1
        ' The number is left-padded to the digit count of the rows already present, before this
        ' one is added. With 120 rows already, row number 5 becomes "  5.". SortByColumn later
        ' re-pads using the final count.
        Dim itm As New ListViewItem(New String() {IdxCnt.ToString.PadLeft(Items.Count.ToString.Length, " "c) & ".", _
                                                  Name, _
                                                  CreatedBy, _
                                                  IIf(Type = eAnsiFontTypes.AnsiFont, "ANSI", "ASCII"), _
                                                  DateCreated.ToString("u"), _
                                                  DateUpdated.ToString("u"), _
                                                  chars, _
                                                  sFile, _
                                                  ID})
        Me.Items.Add(itm)
        RaiseEvent FontsCountChanged(Me, Me.Items.Count)
    End Sub

#End Region
#Region " Sorting & Sorting Arrows "

    ''' <summary>
    ''' Index of the column currently marked as sorted, or -1 when none is.
    ''' </summary>
    Dim sortColumn As Integer = -1


#Region " OnMouseHover "

    ''' <summary>
    ''' Puts the hand cursor back on hover. The constructor sets the hand cursor, and this override
    ''' restores it whenever the pointer rests on the control.
    ''' </summary>
    Protected Overrides Sub OnMouseHover(ByVal e As System.EventArgs)
        Me.Cursor = Cursors.Hand
        MyBase.OnMouseHover(e)
    End Sub

#End Region
    ''' <summary>
    ''' Moves the arrow off the old column when the column changes. It then sets the order and
    ''' arrow, sorts, installs a comparer for this column and order, renumbers "#" in the new row
    ''' order and recomputes the selected index.
    ''' </summary>
    Public Sub SortByColumn(ByVal col As Integer, ByVal sortdir As SortOrder)
#Region " SortByColum "
        If col <> sortColumn Then
            ' Only a column that was actually sorted has an arrow to clear, so the initial -1
            ' skips this step.
            If sortColumn <> -1 Then SetSortArrow(sortColumn, SortArrow.None)
            sortColumn = col
        End If
        ' SetSortArrow runs only when something changed, and it goes through the header wrapper.
        ' That wrapper exists only while the window handle does.
        If (col = sortColumn) = False Or (Me.Sorting = sortdir) = False Then
            Me.Sorting = sortdir
            Me.SetSortArrow(col, CType(IIf(sortdir = SortOrder.Ascending, SortArrow.Up, SortArrow.Down), SortArrow))
        End If
        Me.Sort()
        Me.ListViewItemSorter = New ListViewItemComparer(col, Me.Sorting)
        Me.IdxCnt = 0
        For x As Integer = 0 To Me.Items.Count - 1
            Me.IdxCnt += 1
            Me.Items(x).SubItems(eColumns.Num).Text = Me.IdxCnt.ToString.PadLeft(Me.Items.Count.ToString.Length, " "c) & "."
        Next
        ' Rows have moved, so the selected row's index is read again. Without this, the highlight
        ' in OnDrawItem would land on whatever row now sits at the old index.
        If _SelectedItem IsNot Nothing Then _SelectedIndex = _SelectedItem.Index

#End Region
    End Sub

    ''' <summary>
    ''' A new column sorts ascending. Clicking the same column again flips between ascending and
    ''' descending.
    ''' </summary>
    Protected Overrides Sub OnColumnClick(ByVal e As System.Windows.Forms.ColumnClickEventArgs)
        MyBase.OnColumnClick(e)
        If (e.Column <> sortColumn) Then
            ' Sort the selected column.
            Me.SortByColumn(e.Column, SortOrder.Ascending)
        Else
            ' Toggle the sort order.
            If (Me.Sorting = SortOrder.Ascending) Then
                Me.SortByColumn(e.Column, SortOrder.Descending)
            Else
                Me.SortByColumn(e.Column, SortOrder.Ascending)
            End If
        End If
    End Sub


#End Region

#Region " Rect functions "

    ''' <summary>
    ''' Screen-coordinate rectangle of the window returned by message 4127, which the code treats as
    ''' the header.
    ''' </summary>
    Public ReadOnly Property ColumnHeaderRect() As Win32Imports.RECT
#Region " ColumnHeaderRect "
        Get
            'Get a pointer to the header control (part of listview control)
            Dim pHead As IntPtr = Win32Imports.SendMessage(Me.Handle, 4127, 0, &H0)
            Dim Rct As Win32Imports.RECT

            Win32Imports.GetWindowRect(pHead, Rct)

            Return Rct

        End Get
#End Region

    End Property
#End Region
#Region " ColumnHeaderHwnd"
    ''' <summary>
    ''' &amp;H0 + 4127 is the same message that ListViewHeader's constructor sends (&amp;H1000 +
    ''' 31).
    ''' </summary>
    Public ReadOnly Property ColumnHeaderHwnd() As IntPtr
        Get
            Return Win32Imports.SendMessage(Me.Handle, &H0 + 4127, 0, 0)
        End Get
    End Property
#End Region
    Private PForm As Form = Nothing
    ''' <summary>
    ''' Tracks the containing form. The handler on AnsiEditor.MousePositionChanged is attached when
    ''' the control lands on such a form and detached when it leaves or moves to another form, so at
    ''' most one subscription is held at a time.
    ''' </summary>
    Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
        MyBase.OnParentChanged(e)
        If Me.FindForm() Is Nothing Then
            'we have no form here !
            If Not PForm Is Nothing Then
                'We had one before tho !!!
                If TypeOf PForm Is AnsiEditor Then RemoveHandler DirectCast(PForm, AnsiEditor).MousePositionChanged, AddressOf MousePositionChanged
                PForm = Nothing
            End If
        Else
            'we have a Parent Form !
            If PForm Is Nothing Then
                'We had none before tho !!!
                PForm = Me.FindForm
                If TypeOf PForm Is AnsiEditor Then AddHandler DirectCast(PForm, AnsiEditor).MousePositionChanged, AddressOf MousePositionChanged
            Else
                'compare what we had vs. what we've got
                If Not PForm.Equals(Me.FindForm) Then
                    'Another form ! We have to update
                    If TypeOf PForm Is AnsiEditor Then RemoveHandler DirectCast(PForm, AnsiEditor).MousePositionChanged, AddressOf MousePositionChanged
                    PForm = Me.FindForm
                    If TypeOf PForm Is AnsiEditor Then AddHandler DirectCast(PForm, AnsiEditor).MousePositionChanged, AddressOf MousePositionChanged
                End If
            End If
        End If
    End Sub

    Private Sub MousePositionChanged(ByVal sender As Object, ByVal oldpos As Point, ByVal pos As Point)
        Dim pp As New Win32Imports.PointAPI(Windows.Forms.Cursor.Position)
        Dim ph As IntPtr = Win32Imports.WindowFromPoint(pp)
        If ph = Me.ColumnHeaderHwnd Then
        End If
    End Sub
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
        If (m.Msg = eMessages.WM_SETCURSOR) Then
            If (m.LParam = Cursors.Arrow.Handle) Or (m.LParam = Cursors.Default.Handle) Then
            End If
        End If
    End Sub
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
    End Sub
    ''' <summary>
    ''' The header window only exists once this control's handle does, so the wrapper is created
    ''' here and not in the constructor.
    ''' </summary>
    Protected Overrides Sub OnHandleCreated(ByVal e As System.EventArgs)
        MyBase.OnHandleCreated(e)
        header = New ListViewHeader(Me)
    End Sub

    ''' <summary>
    ''' Detaches the wrapper before the handle goes away. Until a new handle is created, header is
    ''' Nothing and SetSortArrow cannot be used.
    ''' </summary>
    Protected Overrides Sub OnHandleDestroyed(ByVal e As System.EventArgs)
        If Not header Is Nothing Then
            header.ReleaseHandle()
            header = Nothing
        End If
        MyBase.OnHandleDestroyed(e)
    End Sub

    Public Sub SetSortArrow(ByVal columnIndex As Integer, ByVal sortArrow As SortArrow)
        header.SetArrow(columnIndex, sortArrow)
    End Sub

    ''' <summary>
    ''' Clears the arrow on every column, including the two hidden ones.
    ''' </summary>
    Public Sub ClearAllSortArrows()
        For x As Integer = 0 To Me.Columns.Count - 1
            header.SetArrow(x, SortArrow.None)
        Next
    End Sub
    ''' <summary>
    ''' When UserPaint is on, the default window procedure is asked to print the client area into
    ''' the paint Graphics' device context. The base paint then runs on top, and the context is
    ''' released.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If GetStyle((ControlStyles.UserPaint)) Then
            Dim r As New System.Windows.Forms.Message()
            r.HWnd = Me.Handle
            r.Msg = eMessages.WM_PRINTCLIENT
            r.WParam = e.Graphics.GetHdc()
            r.LParam = CType(4, IntPtr)
            DefWndProc(r)
            e.Graphics.ReleaseHdc(r.WParam)
        End If
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' Paints only the row background. Text comes from OnDrawSubItem. The selected row is found by
    ''' _SelectedIndex and gets a horizontal dark-to-light blue gradient. Other rows alternate White
    ''' for even indexes and WhiteSmoke for odd ones.
    ''' </summary>
    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawListViewItemEventArgs)
        ' Fill the background for the item.
        Dim fSelected As Boolean = False
        If _SelectedIndex = e.ItemIndex Then fSelected = True
        If _SelectedIndex = e.ItemIndex Then
        End If
        If fSelected Then

            Using gradBrush As New LinearGradientBrush(e.Bounds, Color.DarkBlue, Color.LightBlue, LinearGradientMode.Horizontal)
                e.Graphics.FillRectangle(gradBrush, e.Bounds)
            End Using
        Else
            If e.ItemIndex Mod 2 = 0 Then
                e.Graphics.FillRectangle(Brushes.White, e.Bounds)
            Else
                e.Graphics.FillRectangle(Brushes.WhiteSmoke, e.Bounds)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Selecting the row raises OnItemSelectionChanged, which loads that font. MultiSelect is off,
    ''' so any earlier selection is dropped. The row is then scrolled into view and the list
    ''' repainted.
    ''' </summary>
    Public Sub SelectItem(ByVal idx As Integer)
        Me.Items(idx).Selected = True
        Me.Items(idx).EnsureVisible()
        Me.Invalidate()
    End Sub
    Protected Overrides Sub OnItemMouseHover(ByVal e As System.Windows.Forms.ListViewItemMouseHoverEventArgs)
        MyBase.OnItemMouseHover(e)


    End Sub

#Region " OnDrawSubItem "

    ''' <summary>
    ''' Draws each cell's text. Characters uses Lucida Console, Name is bold and # uses Arial
    ''' Narrow. On the selected row, text is white with "ASCII" in yellow; elsewhere it is black
    ''' with "ASCII" in blue.
    ''' </summary>
    Protected Overrides Sub OnDrawSubItem(ByVal e As System.Windows.Forms.DrawListViewSubItemEventArgs)
        Dim flags As TextFormatFlags = TextFormatFlags.Default
        Dim format As StringFormat = New StringFormat
        Dim fSelected As Boolean = False

        If _SelectedIndex = e.ItemIndex Then fSelected = True

        Try
            Select Case e.Header.TextAlign
                Case HorizontalAlignment.Center
                    format.Alignment = StringAlignment.Center
                    flags = TextFormatFlags.HorizontalCenter
                Case HorizontalAlignment.Right
                    format.Alignment = StringAlignment.Far
                    flags = TextFormatFlags.Right
            End Select
            Dim fnt As Font = Me.Font
            If e.ColumnIndex = eColumns.Charlist Then
                ' Fonts made here are disposed after drawing. The check against Me.Font keeps the
                ' control's own font from being disposed.
                fnt = New Font("Lucida Console", Me.Font.SizeInPoints, Me.Font.Style, Me.Font.Unit)
            ElseIf e.ColumnIndex = eColumns.Name Then
                fnt = New Font(Me.Font.FontFamily, Me.Font.SizeInPoints, Drawing.FontStyle.Bold, Me.Font.Unit)
            ElseIf e.ColumnIndex = eColumns.Num Then
                fnt = New Font("Arial Narrow", Me.Font.SizeInPoints, Me.Font.Style, Me.Font.Unit)

            End If
            If fSelected = False Then
                If e.ColumnIndex = eColumns.FontType And e.SubItem.Text.ToString = "ASCII" Then
                    'ASCIIFONT
                    e.Graphics.DrawString(e.SubItem.Text, fnt, Brushes.Blue, e.Bounds, format)
                Else
                    e.Graphics.DrawString(e.SubItem.Text, fnt, Brushes.Black, e.Bounds, format)
                End If
            Else
                If e.ColumnIndex = eColumns.FontType And e.SubItem.Text.ToString = "ASCII" Then
                    e.Graphics.DrawString(e.SubItem.Text, fnt, Brushes.Yellow, e.Bounds, format)
                Else
                    e.Graphics.DrawString(e.SubItem.Text, fnt, Brushes.White, e.Bounds, format)
                End If
            End If
            If fnt IsNot Me.Font Then fnt.Dispose()
        Finally
            format.Dispose()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Fills each header with a dark red to orange gradient and draws the stripe image over it. The
    ''' yellow caption is prefixed with an arrow for the sorted column, or with two spaces on other
    ''' columns so captions start at the same offset.
    ''' </summary>
    Protected Overrides Sub OnDrawColumnHeader(ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs)
        ' Draw the column header text.

        Dim format As StringFormat = New System.Drawing.StringFormat()
        Try


            Dim txt As String = "  "
            If e.ColumnIndex = Me.sortColumn Then
                If Me.Sorting = SortOrder.Ascending Then
                    txt = "▲ "
                ElseIf Me.Sorting = SortOrder.Descending Then
                    txt = "▼ "
                End If
            End If
            Select Case e.Header.TextAlign
                Case HorizontalAlignment.Center
                    format.Alignment = StringAlignment.Center
                Case HorizontalAlignment.Right
                    format.Alignment = StringAlignment.Far
            End Select
            Using gradBrush As New LinearGradientBrush(e.Bounds, Color.DarkRed, Color.Orange, LinearGradientMode.Vertical)
                e.Graphics.FillRectangle(gradBrush, e.Bounds)
                gradBrush.Dispose()
            End Using
            e.Graphics.DrawImage(My.Resources.ButtonGrayStripe01050, e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
            Using fnt As New Font("Helvetica", 10, Drawing.FontStyle.Bold)
                e.Graphics.DrawString(txt & e.Header.Text, fnt, Brushes.Yellow, e.Bounds, format)
            End Using
        Finally
            format.Dispose()
        End Try
    End Sub

    ' # RAISE EVENT => SelectedFontChangedEvent
    Protected Overrides Sub OnItemSelectionChanged(ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs)
        MyBase.OnItemSelectionChanged(e)
        ' Deselection events also pass through here. Only the newly selected row updates the
        ' cached state, so the previous font stays cached until another row is chosen.
        If e.IsSelected Then
            _SelectedItem = e.Item
            _SelectedIndex = e.ItemIndex
            ' The hidden columns give the font's ID and file path. The file is read into a new
            ' cached font before SelectedFontChanged is raised, so handlers receive the loaded
            ' font.
            Dim sFontID As String = _SelectedItem.SubItems(ATEFontListView.eColumns.ID).Text
            Dim sFontFile As String = _SelectedItem.SubItems(ATEFontListView.eColumns.FileName).Text
            _SelectedFont = New ATEFont
            _SelectedFont.ReadFontFile(sFontFile)
            RaiseEvent SelectedFontChanged(Me, _SelectedFont)
        End If
    End Sub

#Region " - Font Selection ContextMenu Events "

    Private Sub SelectionMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim strip As ContextMenuStrip = TryCast(sender, ContextMenuStrip)
        Dim pnt As Point = System.Windows.Forms.Control.MousePosition
    End Sub

    Private Sub SelectionMenu_closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
        If e.CloseReason = ToolStripDropDownCloseReason.ItemClicked Then
        End If
    End Sub
    ''' <summary>
    ''' Tells the menu items apart by their lower-cased Name through late binding on sender. Each
    ''' recognised name raises ContextMenuSelection with the cached font, which is Nothing if no row
    ''' has been selected yet. An unknown name raises nothing.
    ''' </summary>
    Private Sub SelectedChildMenu_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sName As Object = sender.name.ToLower
        If sName = "cms_fnts_delete".ToLower Then
            RaiseEvent ContextMenuSelection(Me, _SelectedFont, eAction.Delete)
        ElseIf sName = "cms_fnts_properties".ToLower Then
            RaiseEvent ContextMenuSelection(Me, _SelectedFont, eAction.Properties)
        ElseIf sName = "cms_fnts_Refresh".ToLower Then
            RaiseEvent ContextMenuSelection(Me, _SelectedFont, eAction.Refresh)
        ElseIf sName = "cms_font_savepreview".ToLower Then
            RaiseEvent ContextMenuSelection(Me, _SelectedFont, eAction.SavePreview)
        ElseIf sName = "cms_fnts_SaveFont".ToLower Then
            RaiseEvent ContextMenuSelection(Me, _SelectedFont, eAction.SaveFont)
        ElseIf sName = "cms_font_exporttdf".ToLower Then
            RaiseEvent ContextMenuSelection(Me, _SelectedFont, eAction.ExportTDF)
        ElseIf sName = "cms_fnts_use".ToLower Then
            RaiseEvent ContextMenuSelection(Me, _SelectedFont, eAction.Use)
        ElseIf sName = "cms_fonts_edit".ToLower Then
            RaiseEvent ContextMenuSelection(Me, _SelectedFont, eAction.Edit)
        ElseIf sName = "cms_font_dupefont".ToLower Then
            RaiseEvent ContextMenuSelection(Me, _SelectedFont, eAction.Duplicate)
        ElseIf sName = "cms_font_remapcols".ToLower Then
            RaiseEvent ContextMenuSelection(Me, _SelectedFont, eAction.RemapColors)
        End If
    End Sub

#End Region

End Class
