' Maintains a SQL Server CE index of code-page ("system") fonts, kept in three tables: Systems,
' SubTypes and CodePageFonts. On load the form fills the system and sub-type lists and builds a
' tree of fonts grouped by system and then sub type. Selecting a font node loads its row into the
' Details editor. Handlers that add, edit or delete systems and sub types write to the database
' and then patch the in-memory lists in place. Saving or deleting a font rebuilds the whole tree
' instead. The Mode field, set by the add button and reset by node selection or cancel, decides
' together with the ID box whether Save inserts or updates. Each database step opens its own
' connection from the same settings string.
Imports ANSI_Editor.GlobalSupport
Imports System.ComponentModel
Imports System.Drawing.Text
Imports System.Security.Permissions
Imports ANSI_Editor.Fonts
Imports System.IO

Imports System.Runtime.InteropServices
Imports System.Data.SqlServerCe


Namespace SystemFontsManager
''' <summary>
''' Two pairs of lists mirror the same rows. lstSubTypes and lstCharsetSubType hold sub types, and
''' lstSystems and lstCharsetSystem hold systems. Every add, edit or delete must update both members
''' of a pair, because the find helpers and handlers look items up by ID in the editor lists.
''' </summary>
Public Class CharSetsManager

    ''' <summary>
    ''' Starts as EditCharSet and becomes NewCharSet only through btnAddCharset_Click. Save branches
    ''' on Mode and on txtCharSetID being "-1" together. Once a new row has received its ID, a
    ''' repeated Save therefore takes the update branch even though Mode is still NewCharSet.
    ''' </summary>
    Private Mode As eMode = eMode.EditCharSet

    Private Enum eMode
        EditCharSet
        NewCharSet
    End Enum

    ''' <summary>
    ''' The prompt is skipped once a restart has already been requested. Answering Yes only sets the
    ''' shared MainModule.bRestartInvoked flag; this form does not restart anything itself.
    ''' </summary>
    Public Sub me_Closing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not MainModule.bRestartInvoked AndAlso MsgBox("Changes to System Fonts only become active after a program re-start. Do you want to re-start the application now?", MsgBoxStyle.YesNo, "Restart Application?") = MsgBoxResult.Yes Then
            MainModule.bRestartInvoked = True
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' When the form is shown as a dialog, setting DialogResult closes it, which in turn runs
        ' me_Closing and its restart prompt.
        Me.DialogResult = Windows.Forms.DialogResult.Abort
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Double buffering reduces flicker when the stretched background images repaint.
        ' SupportsTransparentBackColor is required for the Color.Transparent BackColor set in the
        ' Load handler, because a control rejects transparent back colours without this style.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)

    End Sub


    ''' <summary>
    ''' Keyed by the system ID as a string. lstSystems items use that same string as their ImageKey,
    ''' so the key is also where the edit, delete and selection handlers read a system's ID back
    ''' from.
    ''' </summary>
    Private systemImageList As New ImageList

    Private Sub CharSetsManager_Load(sender As Object, e As EventArgs) Handles Me.Load


        Dim marg As New Win32Imports.MARGINS
        marg.left = -1
        marg.Right = -1
        marg.Top = -1
        marg.Bottom = -1
        Dim hWnd As IntPtr = Me.Handle

        Me.BackColor = Color.Transparent
        Me.ForeColor = Color.Black

        systemImageList.ImageSize = New Size(16, 16)

        systemImageList.ColorDepth = ColorDepth.Depth4Bit
        ' Set systemImageList as the SmallImageList for lstSystems.
        lstSystems.SmallImageList = systemImageList

        Dim qry As String = ""
        Dim cmd As SqlCeCommand = Nothing
        Dim rdr As SqlCeDataReader = Nothing
        ' Sub types are read sorted by name and each row is added to both sub-type lists. The ID
        ' -1 row, if present, plays the part of "None" elsewhere in this form.
        Using conIndex As New SqlCeConnection(My.Settings.ATE_CodePageFontsIndexConnectionString)
            conIndex.Open()
            qry = "Select [ID],[Name] from [SubTypes] Order By [Name]"
            cmd = New SqlCeCommand(qry, conIndex)
            rdr = cmd.ExecuteReader
            Using rdr
                Do While rdr.Read()
                    ' Two separate LineItem objects are created for each row, so renaming one does
                    ' not rename the other. btnEditSubType_Click therefore updates both lists.
                    lstSubTypes.Items.Add(New LineItem(CInt(rdr.Item("Id")), rdr.Item("Name").ToString))
                    lstCharsetSubType.Items.Add(New LineItem(CInt(rdr.Item("Id")), rdr.Item("Name").ToString))
                Loop
                rdr.Dispose()
            End Using
            cmd.Dispose()
            qry = "Select [ID],[Name],[IconImage] from [Systems] Order By [Name]"
            cmd = New SqlCeCommand(qry, conIndex)
            rdr = cmd.ExecuteReader
            Dim iconImage As Image
            Dim itm As ListViewItem
            Using rdr
                Do While rdr.Read()

                    iconImage = Nothing
                    ' A stored icon is decoded from its bytes. When there is none, the image list
                    ' gets the icoNewFile resource as a fallback, but the ComputerSystem added
                    ' below keeps Nothing as its icon.
                    If Not IsDBNull(rdr.Item("IconImage")) Then iconImage = Bin.BinFunctions.ByteArrayToBitmap(rdr.Item("IconImage"))
                    If Not iconImage Is Nothing Then
                        systemImageList.Images.Add(rdr.Item("Id").ToString, iconImage)
                    Else
                        systemImageList.Images.Add(rdr.Item("Id").ToString, My.Resources.icoNewFile)
                    End If

                    ' The second argument is the image key, i.e. the system ID string. The item
                    ' therefore shows its icon and also carries its ID, which other handlers
                    ' convert back to Integer.
                    itm = New ListViewItem(rdr.Item("Name").ToString, rdr.Item("Id").ToString)
                    lstSystems.Items.Add(itm)

                    lstCharsetSystem.Items.Add(New ComputerSystem(rdr.Item("Name"), iconImage, rdr.Item("Id")))

                Loop
                rdr.Dispose()
            End Using
            cmd.Dispose()
            conIndex.Close()
            conIndex.Dispose()
        End Using

        ' Sets the folder the font file picker opens in; it is the same folder that Save copies
        ' new font files into.
        txtCharsetFontFile.InitialDirectory = oSettings.CodePageFontsLocation

        Me.BackgroundImageLayout = ImageLayout.Stretch
        pCharset.BackgroundImageLayout = ImageLayout.Stretch
        pSubTypes.BackgroundImageLayout = ImageLayout.Stretch
        pSystems.BackgroundImageLayout = ImageLayout.Stretch
        pCharSetsList.BackgroundImageLayout = ImageLayout.Stretch
        ' Each background image is built once, at the form's size at load time. The Stretch
        ' layouts set above keep these images covering the form and panel when they are resized.
        Me.BackgroundImage = InterfaceRoutines.CreateBGImageForControl(Me, Color.FromArgb(255, 70, 70, 220), Color.FromArgb(255, 10, 10, 90), Drawing2D.LinearGradientMode.Vertical, Color.Black.ToArgb, 1)
        pCharSetsList.BackgroundImage = InterfaceRoutines.CreateBGImageForControl(pCharSetsList, Color.FromArgb(255, 70, 70, 220), Color.FromArgb(255, 10, 10, 90), Drawing2D.LinearGradientMode.Vertical, Color.Black.ToArgb, 1)


        pPreview.ShowImportExport = False

        lstSystems.MultiSelect = False
        lstSystems.FullRowSelect = True

        lstSubTypes.DisplayMember = "Name"
        lstCharsetSystem.DisplayMember = "Name"
        lstCharsetSubType.DisplayMember = "Name"

        ' AfterSelect is attached by hand here rather than with Handles, so it is only connected
        ' once the tree has first been filled.
        RefreshTreeView()
        AddHandler treeCharsets.AfterSelect, AddressOf TreeNodeSelected


    End Sub
    ''' <summary>
    ''' Rebuilds the whole tree on every call from one query over all fonts joined to their system
    ''' and sub type. The rows come back sorted by system name, sub type name, font name, width and
    ''' height, and the loop starts a new group node whenever the system or sub type ID changes.
    ''' Because both joins are inner joins, a font whose System or SubType has no matching row does
    ''' not appear. For example, fonts moved to SubType -1 only show if a SubTypes row with ID -1
    ''' exists.
    ''' </summary>
    Private Sub RefreshTreeView()


        treeCharsets.SuspendLayout()
        treeCharsets.Nodes.Clear()

        '
        ' Display of properties and field names are taken from an SQL expression browser.
        ' Try-it-out first in SQL Server CE, then change to Querybuilder expression.
        '
        ' Table Structures:
        '
        ' [CodePageFonts] (
        '  [ID] int  NOT NULL PRIMARY KEY,
        '  [FileName] nvarchar(64)  NOT NULL,
        '  [Name] nvarchar(80)  NOT NULL,
        '  [Width] int NOT NULL,
        '  [Height] int NOT NULL,
        '  [System] int NOT NULL,
        '  [SubType] int NOT NULL,
        '  [HardSpace] tinyint NOT NULL,
        '  [EndMarker] tinyint NOT NULL,
        '  [ShortName] nvarchar(80) NOT NULL
        ')
        '
        ' [SubTypes](
        '  [ID] int  NOT NULL PRIMARY KEY,
        '  [Name] nvarchar(255)  NOT NULL
        ')
        '
        ' [Systems](
        '  [ID] int  NOT NULL PRIMARY KEY,
        '  [Name] nvarchar(255)  NOT NULL,
        '  [IconImage] image 
        ')

        Dim bFirstEntry As Boolean


        ' A new image list is built on each refresh. It holds four fixed keys ("root", "blank",
        ' "subt", "chars") plus one entry per system, keyed by system name, for the system nodes.
        Dim oImages As New ImageList
        With oImages
            .ImageSize = New Size(16, 16)
            .ColorDepth = ColorDepth.Depth8Bit
            oImages.Images.Add("root", My.Resources.icoCPSel)                'Index= 0, Key="root"
            oImages.Images.Add("blank", My.Resources.icoNewFile)             'Index=1, Key="blank"
            oImages.Images.Add("subt", My.Resources.icoSubType)
            oImages.Images.Add("chars", My.Resources.icoCharSet)
        End With


        ' The same query template is used in TreeNodeSelected. Here the placeholder is replaced
        ' with nothing, so every font is read.
        Dim qry As String = ("SELECT        CodePageFonts.id, CodePageFonts.FileName, CodePageFonts.Name, " & vbCrLf & _
                            "              CodePageFonts.Width, CodePageFonts.Height, CodePageFonts.System, " & vbCrLf & _
                            "              CodePageFonts.SubType, CodePageFonts.HardSpace,  CodePageFonts.EndMarker, " & vbCrLf & _
                            "              CodePageFonts.ShortName, SubTypes.Name AS SubTypeName, " & vbCrLf & _
                            "              Systems.Name AS SystemName, Systems.IconImage " & vbCrLf & _
                            "FROM          CodePageFonts " & vbCrLf & _
                            "INNER JOIN    SubTypes ON CodePageFonts.SubType = SubTypes.Id " & vbCrLf & _
                            "INNER JOIN    Systems ON CodePageFonts.System = Systems.Id " & vbCrLf & _
                            "@INSERTWHERE@ " & vbCrLf & _
                            "ORDER BY SystemName DESC, SubTypeName DESC, " & vbCrLf & _
                            "         CodePageFonts.Name DESC, CodePageFonts.Width DESC, CodePageFonts.Height DESC" & vbCrLf).Replace("@INSERTWHERE@", "")

        ' Placeholder values that are overwritten from the first row before any comparison is
        ' made.
        Dim curSys As Integer = -4
        Dim curSubType As Integer = -99

        ' nDoc is never shown. Its Nodes.Add(key, text, imageKey, selectedImageKey) overload is
        ' used only to create nodes with their Name and image keys in one call; each created node
        ' is then added to its real parent.
        Dim nSys As New TreeNode
        Dim nDoc As New TreeNode
        nSys = nDoc.Nodes.Add("System Fonts", "System Fonts", "root", "root")
        Dim nTypLev1 As TreeNode = Nothing
        Dim nTypLev2 As TreeNode = Nothing

        bFirstEntry = True
        Using conIndex As New SqlCeConnection(My.Settings.ATE_CodePageFontsIndexConnectionString)
            conIndex.Open()
            Dim cmd As New SqlCeCommand(qry, conIndex)
            Dim rdr As SqlCeDataReader = cmd.ExecuteReader
            Using rdr
                Dim iconImage As Image
                Do While rdr.Read()
                    ' The first row opens the first system and sub type group. After this block,
                    ' curSys and curSubType equal that row's values, so the checks below fall
                    ' through and only the font node is added.
                    If bFirstEntry Then
                        iconImage = Nothing
                        If Not IsDBNull(rdr.Item("IconImage")) Then iconImage = Bin.BinFunctions.ByteArrayToBitmap(rdr.Item("IconImage"))
                        If iconImage Is Nothing Then
                            iconImage = My.Resources.icoNewFile
                        End If
                        oImages.Images.Add(rdr.Item("SystemName"), iconImage)
                        nTypLev1 = New TreeNode
                        ' The system node key has the form "sy-<id>|<name>". For example, system 3
                        ' named "Alpha" gives the key "sy-3|Alpha", and its image key is the
                        ' system name.
                        nTypLev1 = nDoc.Nodes.Add("sy-" & rdr.Item("System") & "|" & rdr.Item("SystemName"), rdr.Item("SystemName"), rdr.Item("SystemName"), rdr.Item("SystemName"))

                        nTypLev2 = New TreeNode
                        nTypLev2 = nDoc.Nodes.Add("st-" & rdr.Item("SubType") & "|" & rdr.Item("SubTypeName"), rdr.Item("SubTypeName"), "subt", "subt")

                        curSys = CInt(rdr.Item("System"))
                        curSubType = CInt(rdr.Item("SubType"))

                        bFirstEntry = False
                    End If


                    ' On a change of system, the order matters. The open sub type node is attached
                    ' to the old system, and the finished system is attached to the root. Only
                    ' then are both replaced with new nodes for the current row. Replacing
                    ' nTypLev1 first would attach the sub type to the wrong system.
                    If rdr.Item("System") <> curSys Then

                        nTypLev1.Nodes.Add(nTypLev2)

                        curSubType = CInt(rdr.Item("SubType"))
                        nTypLev2 = New TreeNode
                        nTypLev2 = nDoc.Nodes.Add("st-" & rdr.Item("SubType") & "|" & rdr.Item("SubTypeName"), rdr.Item("SubTypeName"), "subt", "subt")

                        iconImage = Nothing
                        If Not IsDBNull(rdr.Item("IconImage")) Then iconImage = Bin.BinFunctions.ByteArrayToBitmap(rdr.Item("IconImage"))
                        If iconImage Is Nothing Then iconImage = My.Resources.icoNewFile
                        oImages.Images.Add(rdr.Item("SystemName"), iconImage)

                        nSys.Nodes.Add(nTypLev1)

                        curSys = CInt(rdr.Item("System"))
                        nTypLev1 = New TreeNode
                        nTypLev1 = nDoc.Nodes.Add("sy-" & rdr.Item("System") & "|" & rdr.Item("SystemName"), rdr.Item("SystemName"), rdr.Item("SystemName"), rdr.Item("SystemName"))


                    ElseIf rdr.Item("SubType") <> curSubType Then

                        nTypLev1.Nodes.Add(nTypLev2)

                        curSubType = CInt(rdr.Item("SubType"))
                        nTypLev2 = New TreeNode
                        nTypLev2 = nDoc.Nodes.Add("st-" & rdr.Item("SubType") & "|" & rdr.Item("SubTypeName"), rdr.Item("SubTypeName"), "subt", "subt")
                    End If


                    ' The font node key has the form "cs-<id>-<name> <w>x<h>". Row 12 named "Thin"
                    ' at 8x16 gives "cs-12-Thin 8x16" with the text "Thin 8x16". TreeNodeSelected
                    ' reads the ID back from between "cs-" and the next "-".
                    Dim nItm As New TreeNode
                    nItm = nDoc.Nodes.Add("cs-" & rdr.Item("id") & "-" & rdr.Item("Name") & " " & rdr.Item("Width").ToString & "x" & rdr.Item("Height").ToString, _
                                           rdr.Item("Name") & " " & rdr.Item("Width").ToString & "x" & rdr.Item("Height").ToString, "chars", "chars")

                    nTypLev2.Nodes.Add(nItm)

                Loop
                rdr.Dispose()
            End Using
            cmd.Dispose()
            conIndex.Close()
            conIndex.Dispose()
        End Using

        ' The last sub type and system are still open when the loop ends, so they are attached
        ' here. With an empty table both are still Nothing and only the "System Fonts" root is
        ' shown.
        If Not nTypLev2 Is Nothing Then
            nTypLev1.Nodes.Add(nTypLev2)
        End If

        If Not nTypLev1 Is Nothing Then
            nSys.Nodes.Add(nTypLev1)
        End If

        nSys.Expand()

        ' The image list is assigned before the root is added, so the nodes' image keys resolve
        ' against it.
        treeCharsets.ImageList = oImages
        treeCharsets.Nodes.Add(nSys)

        treeCharsets.ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Linear search of lstCharsetSubType by ID. It returns -1 when the ID is not found, and that
    ''' value clears the selection when assigned to SelectedIndex. The edit and delete handlers use
    ''' the result directly as an item index, relying on the list holding the ID.
    ''' </summary>
    Private Function FindSubTypeIndex(SubId As Integer) As Integer
        Dim lnIndex As Integer = -1
        For lnI As Integer = 0 To lstCharsetSubType.Items.Count - 1
            Dim itm As LineItem = lstCharsetSubType.Items(lnI)
            If itm.ID = SubId Then
                lnIndex = lnI
                Exit For
            End If
        Next
        Return lnIndex
    End Function
    ''' <summary>
    ''' Linear search of lstCharsetSystem by ID, with the same -1 result and the same reliance by
    ''' the edit and delete handlers as FindSubTypeIndex.
    ''' </summary>
    Private Function FindSystemIndex(SysId As Integer) As Integer
        Dim lnIndex As Integer = -1
        For lnI As Integer = 0 To lstCharsetSystem.Items.Count - 1
            Dim itm As ComputerSystem = lstCharsetSystem.Items(lnI)
            If itm.ID = SysId Then
                lnIndex = lnI
                Exit For
            End If
        Next
        Return lnIndex
    End Function

    ''' <summary>
    ''' Clears the editor and disables its buttons first, so that selecting the root, a system or a
    ''' sub type leaves an empty form. Only a font node re-fills the fields from its database row.
    ''' Whatever node was chosen, the form ends in edit mode, so selecting a node also abandons a
    ''' pending add.
    ''' </summary>
    Private Sub TreeNodeSelected(ByVal Sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        txtCharsetFontFile.Text = ""
        txtCharsetName.Text = ""
        txtCharsetShortName.Text = ""
        txtCharsetWidth.Text = ""
        txtCharsetHeight.Text = ""
        txtCharsetHardspace.Text = ""
        txtCharsetEndMarker.Text = ""

        lstCharsetSubType.SelectedIndex = -1
        lstCharsetSystem.SelectedIndex = -1

        ' -1 means that no record is loaded. Save, Delete and validation all test for this value.
        txtCharSetID.Text = -1
        txtNameSuf.Text = ""
        txtShortNameSuf.Text = ""

        btnSaveCharset.Enabled = False
        btnDeleteCharset.Enabled = False

        btnEditFntChars.Enabled = False


        Dim lnfoundRec As Boolean = False

        Dim qry As String = "SELECT        CodePageFonts.id, CodePageFonts.FileName, CodePageFonts.Name, " & vbCrLf & _
                            "              CodePageFonts.Width, CodePageFonts.Height, CodePageFonts.System, " & vbCrLf & _
                            "              CodePageFonts.SubType, CodePageFonts.HardSpace,  CodePageFonts.EndMarker, " & vbCrLf & _
                            "              CodePageFonts.ShortName, SubTypes.Name AS SubTypeName, " & vbCrLf & _
                            "              Systems.Name AS SystemName, Systems.IconImage " & vbCrLf & _
                            "FROM          CodePageFonts " & vbCrLf & _
                            "INNER JOIN    SubTypes ON CodePageFonts.SubType = SubTypes.Id " & vbCrLf & _
                            "INNER JOIN    Systems ON CodePageFonts.System = Systems.Id " & vbCrLf & _
                            "@INSERTWHERE@ " & vbCrLf & _
                            "ORDER BY SystemName DESC, SubTypeName DESC, " & vbCrLf & _
                            "         CodePageFonts.Name DESC, CodePageFonts.Width DESC, CodePageFonts.Height DESC" & vbCrLf

        If e.Node Is Nothing Then Exit Sub
        Dim SelectName As String = e.Node.Name

        ' Only font nodes, whose keys start with "cs-", load a record.
        If Microsoft.VisualBasic.Left(SelectName, 3) = "cs-" Then

            ' The ID is taken from the key. For example, "cs-12-Thin 8x16" minus its first three
            ' characters is "12-Thin 8x16", and the text before the first "-" is "12". A hyphen
            ' inside the font name does not matter, because only the first one counts.
            Dim csId As String = Microsoft.VisualBasic.Right(SelectName, SelectName.Length - 3)
            csId = Microsoft.VisualBasic.Left(csId, InStr(1, csId, "-") - 1)
            Dim wstr As String = "id = " & csId
            Dim orderBy As String = "id"


            ' The placeholder becomes a filter on that single font ID.
            qry = qry.Replace("@INSERTWHERE@", " WHERE CodePageFonts.ID = '" & csId.Replace("'", "''") & "'")

            Using conIndex As New SqlCeConnection(My.Settings.ATE_CodePageFontsIndexConnectionString)
                conIndex.Open()
                Dim cmd As New SqlCeCommand(qry, conIndex)
                Using rdr As SqlCeDataReader = cmd.ExecuteReader
                    Do While rdr.Read()
                        ' ShortName is stored with a size suffix appended, so trimming that
                        ' suffix's length gives the editable base. For example, width 8 and height
                        ' 16 give "_8x16", and a stored "THIN_8x16" becomes "THIN". The name
                        ' suffix box shows the same suffix as " 8x16".
                        Dim WtdhHght As String = "_" & rdr.Item("Width").ToString & "x" & rdr.Item("Height").ToString
                        txtCharsetFontFile.Text = rdr.Item("FileName")
                        txtCharsetName.Text = rdr.Item("Name")
                        txtCharsetShortName.Text = Microsoft.VisualBasic.Left(rdr.Item("ShortName"), rdr.Item("ShortName").Length - WtdhHght.Length)
                        txtCharsetWidth.Text = CStr(rdr.Item("Width"))
                        txtCharsetHeight.Text = CStr(rdr.Item("Height"))
                        txtCharsetHardspace.Text = CStr(rdr.Item("HardSpace"))
                        txtCharsetEndMarker.Text = CStr(rdr.Item("EndMarker"))
                        ' Selects the list entries by ID. An ID that is missing from the lists
                        ' leaves nothing selected, and validation will then refuse to save.
                        lstCharsetSubType.SelectedIndex = FindSubTypeIndex(CInt(rdr.Item("SubType")))
                        lstCharsetSystem.SelectedIndex = FindSystemIndex(CInt(rdr.Item("System")))
                        txtCharSetID.Text = CStr(rdr.Item("id"))
                        txtNameSuf.Text = WtdhHght.Replace("_", " ")
                        txtShortNameSuf.Text = WtdhHght
                        btnSaveCharset.Enabled = True
                        btnDeleteCharset.Enabled = True
                        btnEditFntChars.Enabled = True
                        Tabs.SelectTab("Details")
                        lnfoundRec = True

                    Loop
                    rdr.Dispose()
                End Using
                cmd.Dispose()
                conIndex.Close()
                conIndex.Dispose()
            End Using

        End If
        ' Reached for every node kind. It resets the mode and the button captions that
        ' btnAddCharset_Click may have changed.
        Mode = eMode.EditCharSet
        btnSaveCharset.Text = "Save"
        btnDeleteCharset.Text = "Delete"

    End Sub

    ''' <summary>
    ''' The sub type with ID -1, the "None" entry that btnDeleteSubType_Click moves fonts to, can
    ''' never be edited or deleted from here.
    ''' </summary>
    Private Sub lstSubTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSubTypes.SelectedIndexChanged

        If lstSubTypes.SelectedIndex <> -1 Then
            Dim itm As LineItem = lstSubTypes.Items(lstSubTypes.SelectedIndex)
            If itm.ID <> -1 Then
                'want these...
                btnEditSubType.Enabled = True
                btnDeleteSubType.Enabled = True

            Else
                'don't want these...
                btnEditSubType.Enabled = False
                btnDeleteSubType.Enabled = False
            End If
        Else
            'don't want these...
            btnEditSubType.Enabled = False
            btnDeleteSubType.Enabled = False
        End If

    End Sub

    Private Sub lstSystems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSystems.SelectedIndexChanged

        If lstSystems.SelectedIndices.Count = 1 Then
            ' ImageKey holds the system ID as text (see the Load handler) and is converted to
            ' Integer implicitly. As with sub types, a system with ID -1 is protected from editing
            ' and deletion.
            Dim SysId As Integer = lstSystems.SelectedItems(0).ImageKey
            If SysId <> -1 Then
                'want these...
                btnEditSystem.Enabled = True
                btnDeleteSystem.Enabled = True

            Else
                'don't want these...
                btnEditSystem.Enabled = False
                btnDeleteSystem.Enabled = False
            End If
        Else
            'don't want these...
            btnEditSystem.Enabled = False
            btnDeleteSystem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Prepares the editor for a new font without touching the database. Width and height are set
    ''' to -1 because Save reads them from the font file, and validation skips them in this mode.
    ''' Hard space 0 and end marker 255 are defaults inside the allowed 0 to 255 range. The sub type
    ''' is preselected to the ID -1 entry if one exists, and no system is selected. Character
    ''' editing stays off until the font has been saved.
    ''' </summary>
    Private Sub btnAddCharset_Click(sender As Object, e As EventArgs) Handles btnAddCharset.Click

        Mode = eMode.NewCharSet

        txtCharsetFontFile.Text = ""
        txtCharsetName.Text = ""
        txtCharsetShortName.Text = ""
        txtCharsetWidth.Text = -1
        txtCharsetHeight.Text = -1
        txtCharsetHardspace.Text = 0
        txtCharsetEndMarker.Text = 255

        lstCharsetSubType.SelectedIndex = FindSubTypeIndex(-1)
        lstCharsetSystem.SelectedIndex = -1


        txtNameSuf.Text = ""
        txtShortNameSuf.Text = ""
        txtCharSetID.Text = -1

        btnSaveCharset.Enabled = True
        btnEditFntChars.Enabled = False
        btnDeleteCharset.Text = "Cancel"
        btnSaveCharset.Text = "Save New"


    End Sub


    ''' <summary>
    ''' The insert supplies only Name, so the database provides the ID. The ID is then read back as
    ''' Max(ID), but only when exactly one row was inserted. Otherwise, or when the Max is not
    ''' numeric, it stays -2, and both lists still get an entry with that value.
    ''' </summary>
    Private Sub btnAddSubType_Click(sender As Object, e As EventArgs) Handles btnAddSubType.Click


        Dim oFrm As New CharSetsManager_AddSystem(CharSetsManager_AddSystem.eMode.AddNew, CharSetsManager_AddSystem.eFormType.NewSubType)
        oFrm.txtName.Text = ""
        If oFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Dim lnSubTypeId As Integer = -2
            Dim oResult As Object = Nothing
            Dim qry As String = "Insert Into [SubTypes] (Name) Values (@name);"
            Using conIndex As New SqlCeConnection(My.Settings.ATE_CodePageFontsIndexConnectionString)
                conIndex.Open()

                Dim lnRows As Integer
                Dim cmd As New SqlCeCommand(qry, conIndex)
                cmd.Parameters.Add("@name", oFrm.txtName.Text)

                lnRows = cmd.ExecuteNonQuery()
                If lnRows = 1 Then
                    cmd = New SqlCeCommand("Select Max(ID) as NewID from [SubTypes]", conIndex)
                    oResult = cmd.ExecuteScalar()
                    If IsNumeric(oResult) Then
                        lnSubTypeId = CInt(oResult)
                    End If
                End If
                cmd.Dispose()

                conIndex.Close()
                conIndex.Dispose()
            End Using
            lstCharsetSubType.Items.Add(New LineItem(lnSubTypeId, oFrm.txtName.Text))
            lstSubTypes.Items.Add(New LineItem(lnSubTypeId, oFrm.txtName.Text))

        End If
    End Sub

    ''' <summary>
    ''' Renames the sub type in the database by ID, then renames it in both lists. The editor list
    ''' entry is found by ID, while the lstSubTypes entry is taken from the current selection.
    ''' </summary>
    Private Sub btnEditSubType_Click(sender As Object, e As EventArgs) Handles btnEditSubType.Click

        If lstSubTypes.SelectedIndex <> -1 Then

            Dim oItem As LineItem = lstSubTypes.Items(lstSubTypes.SelectedIndex)
            Dim oFrm As New CharSetsManager_AddSystem(CharSetsManager_AddSystem.eMode.Edit, CharSetsManager_AddSystem.eFormType.NewSubType)
            oFrm.txtName.Text = oItem.Name

            If oFrm.ShowDialog = Windows.Forms.DialogResult.OK Then

                Dim qry As String = "Update [SubTypes] Set [Name] = @name WHERE [ID] = @id"
                Dim lnRows As Integer

                Using conIndex As New SqlCeConnection(My.Settings.ATE_CodePageFontsIndexConnectionString)
                    conIndex.Open()
                    Dim cmd As New SqlCeCommand(qry, conIndex)

                    cmd.Parameters.Add("@name", oFrm.txtName.Text)
                    cmd.Parameters.Add("@id", oItem.ID)

                    cmd.ExecuteNonQuery()
                    cmd.Dispose()
                    conIndex.Close()
                    conIndex.Dispose()
                End Using
                lnRows = FindSubTypeIndex(oItem.ID)
                CType(lstCharsetSubType.Items(lnRows), LineItem).Name = oFrm.txtName.Text
                CType(lstSubTypes.Items(lstSubTypes.SelectedIndex), LineItem).Name = oFrm.txtName.Text

            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike sub types, the new system ID is worked out here as Max(ID) + 1. Example: a Max of 7
    ''' gives 8. An empty table gives a non-numeric Max and the ID becomes 0, the same as a Max of
    ''' -1.
    ''' </summary>
    Private Sub btnAddSystem_Click(sender As Object, e As EventArgs) Handles btnAddSystem.Click

        Dim oFrm As New CharSetsManager_AddSystem(CharSetsManager_AddSystem.eMode.AddNew, CharSetsManager_AddSystem.eFormType.NewSystem)
        oFrm.txtName.Text = ""
        oFrm.iconImage.Image = Nothing
        If oFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim lnSystemId As Integer = -2
            Dim oResult As Object = Nothing
            Dim qry As String = ""

            Using conIndex As New SqlCeConnection(My.Settings.ATE_CodePageFontsIndexConnectionString)
                conIndex.Open()

                Dim lnRows As Integer
                Dim cmd As New SqlCeCommand("Select Max(ID) as NewID from [Systems]", conIndex)
                oResult = cmd.ExecuteScalar()
                If IsNumeric(oResult) Then
                    lnSystemId = CInt(oResult) + 1
                Else
                    lnSystemId = 0
                End If

                If lnSystemId >= 0 Then
                    ' The new ID is written explicitly. The icon is converted to bytes and then to
                    ' hex text written after "0x", so it goes straight into the statement as a
                    ' binary literal. Without an icon, Null is written.
                    qry = "Insert Into [Systems] (ID,Name,IconImage) Values (" & lnSystemId & ",@name, " & If(oFrm.iconImage.Image Is Nothing, "Null", "0x" & Bin.BinFunctions.ConvertByteArrayToHex(Bin.BinFunctions.BitmapToByteArray(oFrm.iconImage.Image), "")) & ");"
                    cmd = New SqlCeCommand(qry, conIndex)
                    cmd.Parameters.Add("@name", oFrm.txtName.Text)
                    lnRows = cmd.ExecuteNonQuery()
                End If
                cmd.Dispose()

                conIndex.Close()
                conIndex.Dispose()
            End Using
            ' The same split as at load applies here. ComputerSystem keeps the chosen image, which
            ' may be Nothing, while the image list falls back to icoNewFile so the list view
            ' always has an icon for this key.
            lstCharsetSystem.Items.Add(New ComputerSystem(oFrm.txtName.Text, oFrm.iconImage.Image, lnSystemId))

            If Not oFrm.iconImage.Image Is Nothing Then
                systemImageList.Images.Add(lnSystemId.ToString, oFrm.iconImage.Image)
            Else
                systemImageList.Images.Add(lnSystemId.ToString, My.Resources.icoNewFile)
            End If

            Dim itm As New ListViewItem(oFrm.txtName.Text, lnSystemId.ToString)
            lstSystems.Items.Add(itm)

        End If
    End Sub

    ''' <summary>
    ''' The system's ID comes from the selected item's ImageKey, and its current icon from the image
    ''' list under that key. The dialog's result is written back as both name and icon.
    ''' </summary>
    Private Sub btnEditSystem_Click(sender As Object, e As EventArgs) Handles btnEditSystem.Click

        If lstSystems.SelectedIndices.Count = 1 Then
            'Get System ID
            Dim sSysName As String = lstSystems.SelectedItems(0).Text
            Dim lnSysId As Integer = lstSystems.SelectedItems(0).ImageKey
            Dim iconImage As Image = systemImageList.Images(lnSysId.ToString)
            Dim oFrm As New CharSetsManager_AddSystem(CharSetsManager_AddSystem.eMode.Edit, CharSetsManager_AddSystem.eFormType.NewSystem)
            oFrm.txtName.Text = sSysName
            oFrm.iconImage.Image = iconImage

            If oFrm.ShowDialog = Windows.Forms.DialogResult.OK Then

                Dim qry As String = "Update [Systems] Set [Name] = @name, [IconImage] = @iconimage WHERE [ID] = @id"
                Dim lnRows As Integer

                Using conIndex As New SqlCeConnection(My.Settings.ATE_CodePageFontsIndexConnectionString)
                    conIndex.Open()
                    Dim cmd As New SqlCeCommand(qry, conIndex)

                    cmd.Parameters.Add("@name", oFrm.txtName.Text)
                    cmd.Parameters.Add("@iconimage", Bin.BinFunctions.BitmapToByteArray(oFrm.iconImage.Image))
                    cmd.Parameters.Add("@id", lnSysId)

                    cmd.ExecuteNonQuery()
                    cmd.Dispose()
                    conIndex.Close()
                    conIndex.Dispose()
                End Using
                ' The lists are refreshed without reloading. The ComputerSystem is updated in
                ' place, the image list entry is replaced, and a new ListViewItem is put at the
                ' selected item's index.
                lnRows = FindSystemIndex(lnSysId)
                CType(lstCharsetSystem.Items(lnRows), ComputerSystem).Name = oFrm.txtName.Text
                CType(lstCharsetSystem.Items(lnRows), ComputerSystem).IconImage = oFrm.iconImage.Image
                ' The old entry is removed before the new image is added, so that the key refers
                ' only to the new image.
                systemImageList.Images.RemoveByKey(lnSysId.ToString)
                systemImageList.Images.Add(lnSysId.ToString, oFrm.iconImage.Image)

                Dim itm As New ListViewItem(oFrm.txtName.Text, lnSysId.ToString)
                lstSystems.Items(lstSystems.SelectedItems(0).Index) = itm

            End If
        End If
    End Sub

    ''' <summary>
    ''' Fonts that use the sub type are counted first. With, say, 3 fonts the user is told "3 System
    ''' Font(s)": OK moves them to SubType -1 and continues with the delete, and Cancel leaves
    ''' everything unchanged. With no fonts attached, the row is deleted without asking. The entry
    ''' is then removed from both lists.
    ''' </summary>
    Private Sub btnDeleteSubType_Click(sender As Object, e As EventArgs) Handles btnDeleteSubType.Click
        If lstSubTypes.SelectedIndex <> -1 Then
            Dim oFont As LineItem = lstSubTypes.Items(lstSubTypes.SelectedIndex)
            Dim oResult As Object = Nothing

            Dim qry As String = "Select Count(*) from [CodePageFonts] where [SubType] = " & oFont.ID & ";"
            Dim lnRows As Integer

            Using conIndex As New SqlCeConnection(My.Settings.ATE_CodePageFontsIndexConnectionString)
                conIndex.Open()

                Dim cmd As New SqlCeCommand(qry, conIndex)
                oResult = cmd.ExecuteScalar()
                If IsNumeric(oResult) Then
                    If CInt(oResult) > 0 Then
                        Select Case MsgBox("Sub Type '" & oFont.Name & "' is attached to '" & oResult & "' System Font(s). Press 'Ok' and those Fonts will be re-assigned to Sub Type 'None' or press 'Cancel' to abort.", MsgBoxStyle.OkCancel, "Delete Sub Type")

                            Case MsgBoxResult.Ok
                                qry = "Update [CodePageFonts] Set [SubType] = -1 Where [SubType] = " & oFont.ID & ";"
                                cmd.Dispose()
                                cmd = New SqlCeCommand(qry, conIndex)
                                oResult = cmd.ExecuteNonQuery()
                            Case MsgBoxResult.Cancel
                                cmd.Dispose()
                                conIndex.Close()
                                conIndex.Dispose()
                                Exit Sub
                        End Select

                    End If
                End If
                cmd.Dispose()
                qry = "Delete [SubTypes] where [ID] = " & oFont.ID
                cmd = New SqlCeCommand(qry, conIndex)
                cmd.ExecuteNonQuery()
                cmd.Dispose()

                conIndex.Close()
                conIndex.Dispose()
            End Using
            lnRows = FindSubTypeIndex(oFont.ID)
            Dim oFontRem As LineItem = lstCharsetSubType.Items(lnRows)
            lstCharsetSubType.Items.Remove(oFontRem)
            oFontRem = lstSubTypes.Items(lstSubTypes.SelectedIndex)
            lstSubTypes.Items.Remove(oFontRem)
        End If
    End Sub

    ''' <summary>
    ''' Unlike sub types, a system still used by any font is never deleted; the user is only told
    ''' how many fonts use it. Otherwise the Systems row is removed, along with the entries in both
    ''' lists. The image list entry under its key is left in place.
    ''' </summary>
    Private Sub btnDeleteSystem_Click(sender As Object, e As EventArgs) Handles btnDeleteSystem.Click
        If lstSystems.SelectedIndices.Count = 1 Then
            'Get System ID
            Dim sSysName As String = lstSystems.SelectedItems(0).Text
            Dim lnSysId As Integer = lstSystems.SelectedItems(0).ImageKey
            Dim iconImage As Image = systemImageList.Images(lnSysId.ToString)

            Dim oResult As Object = Nothing

            Dim qry As String = "Select Count(*) from [CodePageFonts] where [System] = " & lnSysId & ";"
            Dim lnRows As Integer

            Using conIndex As New SqlCeConnection(My.Settings.ATE_CodePageFontsIndexConnectionString)
                conIndex.Open()

                Dim cmd As New SqlCeCommand(qry, conIndex)
                oResult = cmd.ExecuteScalar()
                If IsNumeric(oResult) Then
                    If CInt(oResult) > 0 Then
                        MsgBox("System '" & sSysName & "' is attached to '" & oResult & "' System Font(s) and cannot be deleted.", MsgBoxStyle.OkOnly, "Delete System")
                        cmd.Dispose()
                        conIndex.Close()
                        Exit Sub

                    End If
                End If
                cmd.Dispose()
                qry = "Delete [Systems] WHERE [ID] = " & lnSysId
                cmd = New SqlCeCommand(qry, conIndex)
                cmd.ExecuteNonQuery()
                cmd.Dispose()
                conIndex.Close()
                conIndex.Dispose()
            End Using
            lnRows = FindSystemIndex(lnSysId)
            Dim oFontRem As ComputerSystem = lstCharsetSystem.Items(lnRows)
            lstCharsetSystem.Items.Remove(oFontRem)

            lstSystems.Items.RemoveAt(lstSystems.SelectedItems(0).Index)

        End If
    End Sub

    ''' <summary>
    ''' Returns True when any field is bad, so callers must treat False as valid. Every field is
    ''' checked, rather than stopping at the first failure, and each check either sets or clears its
    ''' ErrorProvider message so earlier errors disappear once fixed.
    ''' </summary>
    Private Function ValidateCharSetData() As Boolean
        Dim lnBadData As Boolean = False
        If txtCharsetFontFile.Text = "" Then
            ErrorProvider1.SetError(txtCharsetFontFile, "Font File is Required")
            lnBadData = True
        Else
            Dim fntPath As String = txtCharsetFontFile.Text
            ' A bare file name is looked for in the fonts folder; for example, "thin.fnt" becomes
            ' the fonts folder path plus "\thin.fnt". Any text containing a backslash is checked
            ' as it stands.
            If InStr(txtCharsetFontFile.Text, "\") = 0 Then
                'Isolated FileName only... so checkDir!
                fntPath = Path.Combine(oSettings.CodePageFontsLocation, txtCharsetFontFile.Text)
            End If
            If Not File.Exists(fntPath) Then
                ErrorProvider1.SetError(txtCharsetFontFile, "Font File does not exist")
                lnBadData = True
            Else
                ErrorProvider1.SetError(txtCharsetFontFile, "")
            End If
        End If

        If txtCharsetName.Text = "" Then
            ErrorProvider1.SetError(txtCharsetName, "Name is Required")
            lnBadData = True
        Else
            ErrorProvider1.SetError(txtCharsetName, "")
        End If
        If txtCharsetShortName.Text = "" Then
            ErrorProvider1.SetError(txtCharsetShortName, "Short Name is Required")
            lnBadData = True
        Else
            ErrorProvider1.SetError(txtCharsetShortName, "")
        End If

        ' A new font that has not yet been saved skips width and height, because Save reads both
        ' from the file header. Once a record has an ID, the text boxes are what gets written, so
        ' they are checked.
        If Mode = eMode.NewCharSet And txtCharSetID.Text.ToString = "-1" Then
            'Dimension data to be read from font file itself

        Else
            'All this data coming from the DB... so we need to check it...
            If txtCharsetWidth.Text = "" Or Not IsNumeric(txtCharsetWidth.Text) Then
                ErrorProvider1.SetError(txtCharsetWidth, "Numeric Width is Required")
                lnBadData = True
            Else
                Dim lnCharSetWidth As Integer = CInt(txtCharsetWidth.Text)
                ' For example, 16 passes, while 12 fails because 12 Mod 8 = 4, and 0 fails for
                ' being under 8. Height here only needs to be at least 1, whereas a newly added
                ' file must be between 4 and 64.
                If lnCharSetWidth < 8 Or lnCharSetWidth Mod 8 <> 0 Then
                    ErrorProvider1.SetError(txtCharsetWidth, "Width must be at least 8 and also a multiple of 8 (e.g. 8,16,24 etc.)")
                    lnBadData = True
                Else
                    ErrorProvider1.SetError(txtCharsetWidth, "")
                End If
            End If

            If txtCharsetHeight.Text = "" Or Not IsNumeric(txtCharsetHeight.Text) Then
                ErrorProvider1.SetError(txtCharsetHeight, "Numeric Height is Required")
                lnBadData = True
            Else
                Dim lnCharSetHeight As Integer = CInt(txtCharsetHeight.Text)
                If lnCharSetHeight < 1 Then
                    ErrorProvider1.SetError(txtCharsetHeight, "Hight must be greater than 0")
                    lnBadData = True
                Else
                    ErrorProvider1.SetError(txtCharsetHeight, "")
                End If
            End If

        End If
        If lstCharsetSystem.SelectedIndex = -1 Then
            ErrorProvider1.SetError(lstCharsetSystem, "Please select a System")
            lnBadData = True
        Else
            ErrorProvider1.SetError(lstCharsetSystem, "")
        End If

        If lstCharsetSubType.SelectedIndex = -1 Then
            ErrorProvider1.SetError(lstCharsetSubType, "Please select a Sub Type")
            lnBadData = True
        Else
            ErrorProvider1.SetError(lstCharsetSubType, "")
        End If

        If txtCharsetHardspace.Text = "" Or Not IsNumeric(txtCharsetHardspace.Text) Then
            ErrorProvider1.SetError(txtCharsetHardspace, "Hard Space is Required")
            lnBadData = True
        Else
            Dim lnCharSetHardSpace As Integer = CInt(txtCharsetHardspace.Text)
            ' Both values must fit in a Byte, because Save converts them with CByte.
            If lnCharSetHardSpace < 0 Or lnCharSetHardSpace > 255 Then
                ErrorProvider1.SetError(txtCharsetHardspace, "Hard Space must be in the range 0 - 255")
                lnBadData = True
            Else
                ErrorProvider1.SetError(txtCharsetHardspace, "")
            End If
        End If

        If txtCharsetEndMarker.Text = "" Or Not IsNumeric(txtCharsetEndMarker.Text) Then
            ErrorProvider1.SetError(txtCharsetEndMarker, "End Marker is Required")
            lnBadData = True
        Else
            Dim lnCharSetEndMarker As Integer = CInt(txtCharsetEndMarker.Text)
            If lnCharSetEndMarker < 0 Or lnCharSetEndMarker > 255 Then
                ErrorProvider1.SetError(txtCharsetEndMarker, "End Marker must be in the range 0 - 255")
                lnBadData = True
            Else
                ErrorProvider1.SetError(txtCharsetEndMarker, "")
            End If
        End If

        Return lnBadData
    End Function

    ''' <summary>
    ''' In new mode this button acts as Cancel: it only restores the mode and captions, and the
    ''' typed fields stay on screen. Otherwise it deletes the loaded font after confirmation, with
    ''' the -1 ID meaning nothing is loaded. The file question is asked before the row is deleted,
    ''' and the file is removed after the row.
    ''' </summary>
    Private Sub btnDeleteCharset_Click(sender As Object, e As EventArgs) Handles btnDeleteCharset.Click
        If Mode = eMode.NewCharSet Then
            'User intercepted Form in Addnew mode and wants to abort Add (without Save)
            Mode = eMode.EditCharSet
            btnDeleteCharset.Text = "Delete"
            btnSaveCharset.Text = "Save"
        Else
            'Delete that Font!
            Dim cid As Integer = CInt(txtCharSetID.Text)
            Dim fntname As String = txtCharsetName.Text
            If cid <> -1 Then
                Dim lnDeleteFile As Boolean = False
                Dim ans As Integer = MsgBox("Are you sure that you want to delete the System Font '" & fntname & "'?", MsgBoxStyle.YesNo, "Delete System Fonts")
                If ans = MsgBoxResult.Yes Then
                    ans = MsgBox("Do you want to physically delete the font file '" & txtCharsetFontFile.Text & "'?", MsgBoxStyle.YesNo, "Delete Font File")
                    If ans = MsgBoxResult.Yes Then lnDeleteFile = True


                    Dim qry As String = "Delete [CodePageFonts] Where ID = " & cid

                    Using conIndex As New SqlCeConnection(My.Settings.ATE_CodePageFontsIndexConnectionString)
                        conIndex.Open()

                        Dim lnRows As Integer
                        Dim cmd As New SqlCeCommand(qry, conIndex)

                        lnRows = cmd.ExecuteNonQuery()
                        cmd.Dispose()
                        conIndex.Close()
                        conIndex.Dispose()
                    End Using
                    If lnDeleteFile Then
                        ' Only the file name part is joined to the fonts folder, so a file with
                        ' the same name elsewhere is not touched. A failed delete is ignored, and
                        ' the confirmation message and tree refresh still follow.
                        Dim fntPath As String = Path.Combine(oSettings.CodePageFontsLocation, Path.GetFileName(txtCharsetFontFile.Text))
                        If File.Exists(fntPath) Then
                            Try
                                File.Delete(fntPath)
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                    MsgBox("System Font Deleted. Note, changes to System Fonts become active at the next program start.", vbOKOnly, "System Font Deleted")
                    RefreshTreeView()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Validation runs first, and its True result means invalid. Because validation passed, both
    ''' list selections are set and the numeric boxes parse. The short name stored is the base plus
    ''' the size suffix. Either branch ends by rebuilding the tree.
    ''' </summary>
    Private Sub btnSaveCharset_Click(sender As Object, e As EventArgs) Handles btnSaveCharset.Click

        If Not ValidateCharSetData() Then
            Dim lnCharSetId As Integer = CInt(txtCharSetID.Text)
            Dim lnCharSetSysId As Integer = CType(lstCharsetSystem.Items(lstCharsetSystem.SelectedIndex), ComputerSystem).ID
            Dim lnCharSetSubType As Integer = CType(lstCharsetSubType.Items(lstCharsetSubType.SelectedIndex), LineItem).ID
            Dim lsCharSetName As String = txtCharsetName.Text
            Dim lsCharSetFntFile As String = ""
            Dim lsCharSetShortName As String = txtCharsetShortName.Text & txtShortNameSuf.Text
            ' In new mode these are still the "-1" defaults. They are replaced by the values read
            ' from the file header below.
            Dim lnCharSetWidth As Integer = CInt(txtCharsetWidth.Text)
            Dim lnCharSetHeight As Integer = CInt(txtCharsetHeight.Text)
            Dim lnCharSetHardSpace As Byte = CByte(txtCharsetHardspace.Text)
            Dim lnCharSetEndMarker As Byte = CByte(txtCharsetEndMarker.Text)
            Dim lnCharFileLength As Integer = -1
            ' A new font's file is copied into the fonts folder under its own file name,
            ' overwriting any file already there. The copy is skipped when source and destination
            ' are the same full path, compared without regard to case. For example, a file at
            ' "C:\x\thin.fnt" is copied to the fonts folder as "thin.fnt".
            If Mode = eMode.NewCharSet And lnCharSetId = -1 Then
                'Copy the font file to the Codpagefonts directory
                Dim fontFileName As String = txtCharsetFontFile.Text
                Dim fntDestPath As String = Path.Combine(oSettings.CodePageFontsLocation, Path.GetFileName(txtCharsetFontFile.Text))
                If InStr(fontFileName, "\") = 0 Then
                    fontFileName = Path.Combine(oSettings.CodePageFontsLocation, fontFileName)
                End If
                Try
                    If Not String.Equals(Path.GetFullPath(fontFileName), Path.GetFullPath(fntDestPath), StringComparison.OrdinalIgnoreCase) Then
                        File.Copy(fontFileName, fntDestPath, True)
                    End If
                Catch ex As Exception
                    MsgBox("Unable to copy System Font file '" & fontFileName & "' to Destination at: '" & fntDestPath & "'", vbOKOnly, "Error")
                    Exit Sub
                End Try
                'Read the file info to get font metrics!
                Dim lnFileReadError As Integer = 0
                ' The header is read as three little-endian 16-bit words: width, height and
                ' character count. Width must be a multiple of 8 and at least 8, height must be
                ' from 4 to 64, and the count must be exactly 256. Codes 1 to 3 name the failed
                ' check, -1 a failed read and -2 an exception.
                Try
                    Dim fontFile As New BinFileReader(fntDestPath)
                    If fontFile.ReadFile(-1) = True Then
                        lnCharSetWidth = fontFile.ReadWordLE
                        lnCharSetHeight = fontFile.ReadWordLE
                        lnCharFileLength = fontFile.ReadWordLE
                        If lnCharSetWidth < 8 Or lnCharSetWidth Mod 8 <> 0 Then
                            lnFileReadError = 1
                        ElseIf lnCharSetHeight < 4 Or lnCharSetHeight > 64 Then
                            lnFileReadError = 2
                        ElseIf lnCharFileLength <> 256 Then
                            lnFileReadError = 3
                        End If
                    Else
                        lnFileReadError = -1
                    End If
                    fontFile = Nothing
                Catch ex As Exception
                    lnFileReadError = -2
                End Try
                ' After the message, the file in the fonts folder is renamed with an "Error_"
                ' prefix, replacing any older file of that name, and nothing is written to the
                ' database. When the chosen file already sat in the fonts folder, no copy was
                ' made, so it is that file which gets renamed.
                If lnFileReadError <> 0 Then
                    Select Case lnFileReadError
                        Case -1
                            MsgBox("Unable to load System Font file at: '" & fntDestPath & "'", vbOKOnly, "Error")
                        Case -2
                            MsgBox("Unable to Process System Font file at: '" & fntDestPath & "'", vbOKOnly, "Error")
                        Case 1
                            MsgBox("Font Width: " & lnCharSetWidth & " is not supported. Width must be at least 8 and also a multiple of 8 (e.g. 8,16,24 etc.)", vbOKOnly, "Error")
                        Case 2
                            MsgBox("Font Height: " & lnCharSetHeight & " is not supported. Height must be between 4 and 64 pixels.", vbOKOnly, "Error")
                        Case 3
                            MsgBox("Character Count: " & lnCharFileLength & " is not supported. Must always be = 256 characters.", vbOKOnly, "Error")
                    End Select
                    If File.Exists(fntDestPath) Then
                        Dim fntErrPath As String = Path.Combine(Path.GetDirectoryName(fntDestPath), "Error_" & Path.GetFileName(fntDestPath))
                        Try
                            If File.Exists(fntErrPath) Then File.Delete(fntErrPath)
                            File.Move(fntDestPath, fntErrPath)
                        Catch ex As Exception

                        End Try
                    End If
                    Exit Sub
                Else
                    ' The dimensions read from the file are shown in the form, because they are
                    ' what gets stored.
                    txtCharsetHeight.Text = lnCharSetHeight
                    txtCharsetWidth.Text = lnCharSetWidth
                End If
                ' Width 8 and height 16 give the suffix "_8x16", which is shown as " 8x16". A base
                ' short name "THIN" is then stored as "THIN_8x16". Only the file name, without its
                ' folder, goes into FileName.
                Dim nameSuf As String = "_" & lnCharSetWidth.ToString & "x" & lnCharSetHeight.ToString
                txtNameSuf.Text = nameSuf.Replace("_", " ")
                txtShortNameSuf.Text = nameSuf
                lsCharSetShortName = txtCharsetShortName.Text & txtShortNameSuf.Text
                lsCharSetFntFile = Path.GetFileName(fntDestPath)
                '==========(Read file info)
                Dim lnSqlCeRow As Integer = -2
                Dim oResult As Object = Nothing
                ' Numbers are put into the statement directly, while the three text fields go in
                ' as parameters. ID is not listed, so the database assigns it, and it is read back
                ' as Max(ID) when exactly one row was inserted. Otherwise the ID box gets -2. In
                ' either case it is no longer "-1".
                Dim qry As String = "Insert Into [CodePageFonts] (FileName,Name,Width,Height,System,SubType,HardSpace,EndMarker,ShortName) " & _
                                    " Values (@filename, @name," & lnCharSetWidth & "," & lnCharSetHeight & "," & lnCharSetSysId & _
                                    "," & lnCharSetSubType & "," & lnCharSetHardSpace & "," & lnCharSetEndMarker & ",@shortname);"

                Using conIndex As New SqlCeConnection(My.Settings.ATE_CodePageFontsIndexConnectionString)
                    conIndex.Open()

                    Dim lnRows As Integer
                    Dim cmd As New SqlCeCommand(qry, conIndex)
                    cmd.Parameters.Add("@filename", lsCharSetFntFile)
                    cmd.Parameters.Add("@name", lsCharSetName)
                    cmd.Parameters.Add("@shortname", lsCharSetShortName)

                    lnRows = cmd.ExecuteNonQuery()
                    If lnRows = 1 Then
                        cmd = New SqlCeCommand("Select Max(ID) as NewID from [CodePageFonts]", conIndex)
                        oResult = cmd.ExecuteScalar()
                        If IsNumeric(oResult) Then
                            lnSqlCeRow = CInt(oResult)
                        End If
                    End If
                    cmd.Dispose()

                    conIndex.Close()
                    conIndex.Dispose()
                End Using
                txtCharSetID.Text = lnSqlCeRow
                MsgBox("New System Font Added. Note, changes to System Fonts become active at the next program start.", vbOKOnly, "System Font Added")
            Else
                ' Updates every column of the loaded row by its ID. FileName is reduced to its
                ' file name part, so a path typed here is not stored.
                lsCharSetFntFile = Path.GetFileName(txtCharsetFontFile.Text)
                Dim qry As String = "Update [CodePageFonts]  " & _
                                    "Set  FileName = @filename, " & _
                                    "Name = @name," & _
                                    "Width = " & lnCharSetWidth & "," & _
                                    "Height = " & lnCharSetHeight & "," & _
                                    "System = " & lnCharSetSysId & "," & _
                                    "SubType = " & lnCharSetSubType & "," & _
                                    "HardSpace = " & lnCharSetHardSpace & "," & _
                                    "EndMarker = " & lnCharSetEndMarker & "," & _
                                    "ShortName = @shortname " & _
                                    "WHERE ID = " & lnCharSetId & ";"
                Dim lnRows As Integer
                Using conIndex As New SqlCeConnection(My.Settings.ATE_CodePageFontsIndexConnectionString)
                    conIndex.Open()

                    Dim cmd As New SqlCeCommand(qry, conIndex)
                    cmd.Parameters.Add("@filename", lsCharSetFntFile)
                    cmd.Parameters.Add("@name", lsCharSetName)
                    cmd.Parameters.Add("@shortname", lsCharSetShortName)

                    lnRows = cmd.ExecuteNonQuery()
                    cmd.Dispose()
                    conIndex.Close()
                    conIndex.Dispose()
                End Using
                MsgBox("System Font Updated. Note, changes to System Fonts become active at the next program start.", vbOKOnly, "System Font Updated")
            End If

            RefreshTreeView()
        End If
    End Sub

    Private Sub btnEditFntChars_Click(sender As Object, e As EventArgs) Handles btnEditFntChars.Click
        ' Path.Combine returns the second argument unchanged when it is rooted. A stored bare file
        ' name therefore points into the fonts folder, while a full path is used as typed. The
        ' shared EditFontFileName holds the file being edited until the preview reports that
        ' editing has finished.
        SystemFontsMgr.EditFontFileName = Path.Combine(oSettings.CodePageFontsLocation, txtCharsetFontFile.Text)
        pPreview.LoadFont(SystemFontsMgr.EditFontFileName)
        ' The tabs and the tree are disabled so the selected font cannot change while its
        ' characters are being edited.
        Tabs.Enabled = False
        treeCharsets.Enabled = False
    End Sub

    ''' <summary>
    ''' Despite its name, this handler runs on the preview's SystemFontEditFinished event. It
    ''' re-enables the controls disabled by btnEditFntChars_Click and clears the shared file name.
    ''' </summary>
    Private Sub btnEndFontEdit_Click(sender As Object, e As EventArgs) Handles pPreview.SystemFontEditFinished
        Tabs.Enabled = True
        treeCharsets.Enabled = True
        SystemFontsMgr.EditFontFileName = ""
    End Sub

End Class
End Namespace
