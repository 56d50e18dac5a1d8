''' <summary>
''' Maintains a font index database: System Fonts, stored as CodePageFonts rows, and the Systems and
''' SubTypes lookup tables they reference. Load reads each lookup table into two lists, a management
''' list and a picker combo in the font detail panel, and RefreshTreeView builds a System &gt; Sub
''' Type &gt; font tree from a joined query. Selecting a font node fills the detail fields, while
''' the add button clears them and switches the shared Mode field to NewCharSet. The save handler
''' then chooses INSERT or UPDATE from that Mode and from txtCharSetID, where "-1" means not yet
''' stored, and rebuilds the tree afterward. Each handler opens its own SqlCe connection from the
''' same settings connection string, and lookup-table changes patch the in-memory lists by ID
''' instead of reloading them.
''' </summary>
Public Class CharSetsManager
    Private Enum eMode
        EditCharSet
        NewCharSet
    End Enum

    ''' <summary>
    ''' Shared state. btnAddCharset_Click sets NewCharSet and TreeNodeSelected resets it to
    ''' EditCharSet. Validation and save treat a record as new only while this is NewCharSet and the
    ''' ID field still reads -1.
    ''' </summary>
    Private Mode As eMode = eMode.EditCharSet
    ''' <summary>
    ''' Icons for lstSystems, keyed by the System ID as a string. Each ListViewItem uses the same
    ''' string as its ImageKey, so the ID can be read back from ImageKey and an icon replaced by
    ''' removing and re-adding its key.
    ''' </summary>
    Private systemImageList As ImageList = New ImageList

    ' asks whether the program should be restarted so that changed System Fonts become active
    Public Sub me_Closing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The question is asked once. After a Yes the flag stays True, so later closings skip it;
        ' a No leaves it False and the next close asks again.
        If bRestartInvoked = False Then
            If MsgBox("Changes to System Fonts only become active after a program re-start. Do you want to re-start the application now?", MsgBoxStyle.YesNo, "Restart Application?") = MsgBoxResult.Yes Then
                bRestartInvoked = True
            End If
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Abort is set before Close so the form ends with this result; the FormClosing handler
        ' above still runs on the way out.
        Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.Close()
    End Sub


    Public Sub New()
        MyBase.New()
        ' This call is required by the designer.
        Me.InitializeComponent()

        ' SupportsTransparentBackColor has to be on before Load assigns Color.Transparent to
        ' BackColor, because WinForms rejects a transparent back colour on a control without this
        ' style.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)


    End Sub

    ''' <summary>
    ''' The lookup lists must be filled before RefreshTreeView runs and before any node is selected,
    ''' because TreeNodeSelected finds a font's System and Sub Type in these lists by ID.
    ''' </summary>
    Private Sub CharSetsManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim m As New Win32Imports.MARGINS
        m.left = -1
        m.Right = -1
        m.Top = -1
        m.Bottom = -1

        Dim hwnd As IntPtr = Me.Handle

        Me.BackColor = Color.Transparent
        Me.ForeColor = Color.Black

        ' --- load in the Systems and SubTypes data

        systemImageList.ImageSize = New System.Drawing.Size(16, 16)
        ' Icons added to this list later, whether from the database, the resources or the add/edit
        ' dialog, are held at 16x16 and 4-bit depth.
        systemImageList.ColorDepth = ColorDepth.Depth4Bit
        lstSystems.SmallImageList = systemImageList

        Dim sSQL As String = ""
        Dim oPrmCmd As SqlServerCe.SqlCeCommand = Nothing

        Using oCon As New SqlServerCe.SqlCeConnection(CStr(My.MySettings.Default("ATE_CodePageFontsIndexConnectionString")))

            oCon.Open()

            ' Each SubType row becomes two separate LineItem objects, one for the management list
            ' and one for the detail combo, so later renames and deletes must update both.
            sSQL = "Select [ID],[Name] from [SubTypes] Order By [Name]"
            oPrmCmd = New SqlServerCe.SqlCeCommand(sSQL, oCon)

            Using rdr As SqlServerCe.SqlCeDataReader = oPrmCmd.ExecuteReader()
                While rdr.Read
                    lstSubTypes.Items.Add(New Fonts.LineItem(CInt(rdr.Item("Id")), rdr.Item("Name").ToString))
                    lstCharsetSubType.Items.Add(New Fonts.LineItem(CInt(rdr.Item("Id")), rdr.Item("Name").ToString))
                End While
                rdr.Dispose()
            End Using
            oPrmCmd.Dispose()

            Dim IconImage As Drawing.Image
            Dim lstVwItem As ListViewItem

            sSQL = "Select [ID],[Name],[IconImage] from [Systems] Order By [Name]"
            oPrmCmd = New SqlServerCe.SqlCeCommand(sSQL, oCon)
            Using rdr As SqlServerCe.SqlCeDataReader = oPrmCmd.ExecuteReader()
                While rdr.Read
                    IconImage = Nothing
                    ' IconImage stays Nothing when the column is NULL or the conversion returns
                    ' Nothing. The image list then gets the icoNewFile placeholder, while the
                    ' ComputerSystem in the combo keeps Nothing.
                    If Not IsDBNull(rdr.Item("IconImage")) Then IconImage = MediaFiles.ByteArrayToBitmap(CType(rdr.Item("IconImage"), Byte()))
                    If Not IconImage Is Nothing Then
                        systemImageList.Images.Add(rdr.Item("Id").ToString, IconImage)
                    Else
                        systemImageList.Images.Add(rdr.Item("Id").ToString, My.Resources.icoNewFile)
                    End If

                    ' The second argument is the ImageKey. It is set to the ID string, which links
                    ' the row to the icon added just above and is later read back as the System
                    ' ID.
                    lstVwItem = New ListViewItem(rdr.Item("Name").ToString, rdr.Item("Id").ToString)
                    lstSystems.Items.Add(lstVwItem)
                    lstCharsetSystem.Items.Add(New Fonts.ComputerSystem(CStr(rdr.Item("Name")), IconImage, CInt(rdr.Item("Id"))))
                End While
                rdr.Dispose()
            End Using
            oPrmCmd.Dispose()
            oCon.Close()
            oCon.Dispose()
        End Using

        ' Browsing for a font file starts in the configured fonts folder, the same folder the save
        ' routine copies new font files into.
        txtCharsetFontFile.InitialDirectory = oSettings.CodePageFontsLocation
        Me.BackgroundImageLayout = ImageLayout.Stretch

        pCharset.BackgroundImageLayout = ImageLayout.Stretch
        pSubTypes.BackgroundImageLayout = ImageLayout.Stretch
        pSystems.BackgroundImageLayout = ImageLayout.Stretch
        pCharSetsList.BackgroundImageLayout = ImageLayout.Stretch

        ' create the background image for the form...
        Me.BackgroundImage = CreateBGImageForControl(Me, Color.FromArgb(255, 70, 70, 220), Color.FromArgb(255, 10, 10, 90), System.Drawing.Drawing2D.LinearGradientMode.Vertical, Color.Black.ToArgb, 1)

        ' The tree's panel gets the same two colours and vertical gradient mode as the form.
        pCharSetsList.BackgroundImage = CreateBGImageForControl(pCharSetsList, Color.FromArgb(255, 70, 70, 220), Color.FromArgb(255, 10, 10, 90), System.Drawing.Drawing2D.LinearGradientMode.Vertical, Color.Black.ToArgb, 1)

        ' set up the Systemslist to display icon+name and select only 1 row in full selection
        lstSystems.MultiSelect = False
        lstSystems.FullRowSelect = True
        ' DisplayMember "Name" makes the lists show the Name property of the LineItem and
        ' ComputerSystem objects instead of their ToString text.
        lstSubTypes.DisplayMember = "Name"
        lstCharsetSystem.DisplayMember = "Name"
        lstCharsetSubType.DisplayMember = "Name"

        ' The AfterSelect handler is attached only after the first tree build, so filling the tree
        ' during Load does not run TreeNodeSelected; later refreshes happen with it attached.
        RefreshTreeView()
        ' now add the method to alter the selected item on the tree:
        ' (see below)
        AddHandler treeCharsets.AfterSelect, AddressOf Me.TreeNodeSelected

    End Sub

    ' rebuilds the tree of System Fonts grouped by System and Sub Type
    Private Sub RefreshTreeView()
        ' Pairs with ResumeLayout(True) at the end, so clearing and rebuilding run without layout
        ' passes in between.
        treeCharsets.SuspendLayout()
        treeCharsets.Nodes.Clear()

        Dim firstRow As Boolean
        ' A new ImageList is built on every refresh. It holds four fixed keys for the root,
        ' placeholder, Sub Type and font nodes, plus one icon per System keyed by the System name,
        ' which the System nodes use as their image key.
        Dim treeImages As New ImageList
        Dim workNode As TreeNode
        Dim lastSubType As Integer
        Dim lastSystem As Integer
        Dim sSQL As String
        Dim subTypeNode As TreeNode
        Dim systemNode As TreeNode
        Dim rootNode As TreeNode
        Dim charsetNode As TreeNode
        Dim systemIcon As Image
        Dim nextSystemIcon As Image

        treeImages.ImageSize = New System.Drawing.Size(16, 16)
        treeImages.ColorDepth = ColorDepth.Depth8Bit
        treeImages.Images.Add("root", My.Resources.icoCPSel)
        treeImages.Images.Add("blank", My.Resources.icoNewFile)
        treeImages.Images.Add("subt", My.Resources.icoSubType)
        treeImages.Images.Add("chars", My.Resources.icoCharSet)

        ' The placeholder is replaced with nothing here, so every joined font row is read;
        ' TreeNodeSelected reuses the same text with a WHERE clause. Sorting by System name, then
        ' Sub Type name, puts each group's rows together, which lets the loop detect a new group
        ' by comparing with the previous row.
        sSQL = ("SELECT        CodePageFonts.id, CodePageFonts.FileName, CodePageFonts.Name, " & vbCrLf & _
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

        ' These starting values are overwritten from the first row before any comparison, so they
        ' never decide a branch.
        lastSystem = -4
        lastSubType = -99
        rootNode = New TreeNode
        ' Nodes are created through workNode.Nodes.Add(key, text, imageKey, selectedImageKey),
        ' which sets Name, Text and both image keys in one call, and are then added to their real
        ' parent. The key carries the prefix TreeNodeSelected parses: "sy-", "st-" or "cs-".
        workNode = New TreeNode
        ' The root's key has no "cs-" prefix, so selecting it only clears the detail panel.
        rootNode = workNode.Nodes.Add("System Fonts", "System Fonts", "root", "root")
        systemNode = Nothing
        subTypeNode = Nothing
        firstRow = True

        Using oCon As New SqlServerCe.SqlCeConnection(CStr(My.MySettings.Default("ATE_CodePageFontsIndexConnectionString")))
            oCon.Open()

            Dim oCmd As New SqlServerCe.SqlCeCommand(sSQL, oCon)
            Using rdr As SqlServerCe.SqlCeDataReader = oCmd.ExecuteReader()
                While rdr.Read
                    ' The first row opens the first System and Sub Type groups. Because lastSystem
                    ' and lastSubType are set from this row, both comparisons below fail and the
                    ' row's font goes straight into the new Sub Type node.
                    If firstRow Then
                        systemIcon = Nothing
                        If Not IsDBNull(rdr.Item("IconImage")) Then systemIcon = MediaFiles.ByteArrayToBitmap(CType(rdr.Item("IconImage"), Byte()))
                        If systemIcon Is Nothing Then
                            systemIcon = My.Resources.icoNewFile
                        End If
                        treeImages.Images.Add(CStr(rdr.Item("SystemName")), systemIcon)
                        systemNode = New TreeNode
                        systemNode = workNode.Nodes.Add("sy-" & rdr.Item("System") & "|" & rdr.Item("SystemName"), rdr.Item("SystemName"), rdr.Item("SystemName"), rdr.Item("SystemName"))
                        subTypeNode = New TreeNode
                        subTypeNode = workNode.Nodes.Add(CStr("st-" & rdr.Item("SubType") & "|" & rdr.Item("SubTypeName")), CStr(rdr.Item("SubTypeName")), "subt", "subt")
                        lastSystem = CInt(rdr.Item("System"))
                        lastSubType = CInt(rdr.Item("SubType"))
                        firstRow = False
                    End If

                    ' A group is closed only when a later row differs, so each node reaches its
                    ' parent after all its children are in. Trace of rows (Sys 2 "B", Sub 5), (Sys
                    ' 2 "B", Sub 3), (Sys 1 "A", Sub 5): row 1 opens B/5; row 2 closes 5 into B
                    ' and opens 3; row 3 closes 3 into B, adds B to the root and opens A with a
                    ' new Sub 5 node, which the code after the loop closes.
                    If rdr.Item("System") <> lastSystem Then
                        ' a new System starts: close the current Sub Type and System nodes
                        systemNode.Nodes.Add(subTypeNode)
                        lastSubType = CInt(rdr.Item("SubType"))
                        subTypeNode = New TreeNode
                        subTypeNode = workNode.Nodes.Add(CStr("st-" & rdr.Item("SubType") & "|" & rdr.Item("SubTypeName")), CStr(rdr.Item("SubTypeName")), "subt", "subt")
                        nextSystemIcon = Nothing
                        If Not IsDBNull(rdr.Item("IconImage")) Then nextSystemIcon = MediaFiles.ByteArrayToBitmap(CType(rdr.Item("IconImage"), Byte()))
                        If nextSystemIcon Is Nothing Then
                            nextSystemIcon = My.Resources.icoNewFile
                        End If
                        ' The icon is keyed by System name, matching the image key given to the
                        ' System node created a few lines below.
                        treeImages.Images.Add(CStr(rdr.Item("SystemName")), nextSystemIcon)
                        ' The finished System node joins the root only here, after its last Sub
                        ' Type was attached above and before systemNode is replaced.
                        rootNode.Nodes.Add(systemNode)
                        lastSystem = CInt(rdr.Item("System"))
                        systemNode = New TreeNode
                        systemNode = workNode.Nodes.Add("sy-" & rdr.Item("System") & "|" & rdr.Item("SystemName"), rdr.Item("SystemName"), rdr.Item("SystemName"), rdr.Item("SystemName"))
                    ElseIf rdr.Item("SubType") <> lastSubType Then
                        ' a new Sub Type starts within the same System
                        systemNode.Nodes.Add(subTypeNode)
                        lastSubType = CInt(rdr.Item("SubType"))
                        subTypeNode = New TreeNode
                        subTypeNode = workNode.Nodes.Add(CStr("st-" & rdr.Item("SubType") & "|" & rdr.Item("SubTypeName")), CStr(rdr.Item("SubTypeName")), "subt", "subt")
                    End If

                    charsetNode = New TreeNode
                    ' The font key is "cs-" + id + "-" + Name + " " + WxH, e.g. "cs-42-VGA 8x16"
                    ' for id 42, Name "VGA", 8 by 16; the visible text drops the prefix and id.
                    ' TreeNodeSelected takes the id from between "cs-" and the next "-", so the id
                    ' must come first.
                    charsetNode = workNode.Nodes.Add(CStr("cs-" & rdr.Item("id") & "-" & rdr.Item("Name") & " " & rdr.Item("Width").ToString & "x" & rdr.Item("Height").ToString), CStr(rdr.Item("Name") & " " & rdr.Item("Width").ToString & "x" & rdr.Item("Height").ToString), "chars", "chars")
                    subTypeNode.Nodes.Add(charsetNode)
                End While
                rdr.Dispose()
            End Using
            oCmd.Dispose()
            oCon.Close()
            oCon.Dispose()
        End Using

        ' Closes the group the loop left open. With no rows both are still Nothing, and the root
        ' is added empty.
        If subTypeNode IsNot Nothing Then
            systemNode.Nodes.Add(subTypeNode)
        End If
        If systemNode IsNot Nothing Then
            rootNode.Nodes.Add(systemNode)
        End If

        rootNode.Expand()
        ' The new image list replaces the previous refresh's list and holds every key the nodes
        ' above refer to, including the per-System icons.
        treeCharsets.ImageList = treeImages
        treeCharsets.Nodes.Add(rootNode)
        treeCharsets.ResumeLayout(True)
    End Sub

    ' finds the row index that equals the given SubType Id
    '  otherwise returns -1
    Private Function FindSubTypeIndex(ByVal SubId As Integer) As Integer
        Dim item As Fonts.LineItem

        ' Assigning to the function name sets the return value. It stays -1 unless an ID matches,
        ' and if IDs repeat the first match wins. The result can go straight into SelectedIndex,
        ' where -1 clears the selection.
        FindSubTypeIndex = -1
        For idx As Integer = 0 To lstCharsetSubType.Items.Count - 1
            item = lstCharsetSubType.Items(idx)
            If item.ID = SubId Then
                FindSubTypeIndex = idx
                Exit For
            End If
        Next
    End Function
    ' finds the row index that equals the given System Id
    '  otherwise returns -1
    Private Function FindSystemIndex(ByVal SysId As Integer) As Integer
        Dim item As Fonts.ComputerSystem

        ' Same linear search by ID, over the ComputerSystem objects in lstCharsetSystem; the first
        ' match wins and -1 means none.
        FindSystemIndex = -1
        For idx As Integer = 0 To lstCharsetSystem.Items.Count - 1
            item = lstCharsetSystem.Items(idx)
            If item.ID = SysId Then
                FindSystemIndex = idx
                Exit For
            End If
        Next
    End Function


    ''' <summary>
    ''' Every selection first clears the detail panel and disables Save and Delete. They are
    ''' re-enabled only when a font node's row is read, so selecting the root, a System or a Sub
    ''' Type node leaves nothing to save or delete.
    ''' </summary>
    Private Sub TreeNodeSelected(ByVal Sender As Object, ByVal e As TreeViewEventArgs)

        ' Resets the Display Screens.
        ' Should the required parm values be returned during the SQL, they are re-set.

        Me.txtCharsetFontFile.Text = ""
        Me.txtCharsetName.Text = ""
        Me.txtCharsetShortName.Text = ""
        Me.txtCharsetWidth.Text = ""
        Me.txtCharsetHeight.Text = ""
        Me.txtCharsetHardspace.Text = ""
        Me.txtCharsetEndMarker.Text = ""
        Me.lstCharsetSubType.SelectedIndex = -1
        Me.lstCharsetSystem.SelectedIndex = -1
        ' -1 in the ID field marks "no stored record". The delete handler ignores it, and save
        ' treats it as new only while Mode is NewCharSet.
        Me.txtCharSetID.Text = -1
        Me.txtNameSuf.Text = ""
        Me.txtShortNameSuf.Text = ""
        Me.btnSaveCharset.Enabled = False
        Me.btnDeleteCharset.Enabled = False

        Dim foundit As Boolean = False    ' used to determine if we found ANY data row
        Dim sSQL As String = "SELECT        CodePageFonts.id, CodePageFonts.FileName, CodePageFonts.Name, " & vbCrLf & _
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

        ' Leaves before the Mode reset at the end, so a call without a node keeps the current
        ' Mode.
        If e.Node Is Nothing Then Exit Sub

        Dim s As String = e.Node.Name

        ' Only font nodes carry the "cs-" prefix; "sy-" and "st-" nodes fall through to the empty
        ' Else branch.
        If Strings.Left(s, 3) = "cs-" Then
            ' a SYSTEM FONT has been selected...
            ' have to take a sub-string of s from character 4 to the 1. "-" 
            Dim value As String = Strings.Right(s, s.Length - 3)
            ' For the key "cs-42-VGA 8x16", Right drops three characters and gives "42-VGA 8x16".
            ' InStr finds "-" at position 3, so Left(value, 2) yields "42".
            value = Strings.Left(value, InStr(1, value, "-") - 1)

            ' so value contains the ID of the Character Set config to be edited


            Dim delimStr As String = "id = " & value
            Dim delimiter As String = "id"

            ' This is the RefreshTreeView query narrowed to a single row; the extracted id string
            ' is bound to @id as a parameter.
            sSQL = sSQL.Replace("@INSERTWHERE@", " WHERE CodePageFonts.ID = @id")

            Using oCon As New SqlServerCe.SqlCeConnection(CStr(My.MySettings.Default("ATE_CodePageFontsIndexConnectionString")))
                oCon.Open()

                Dim oPrmCmd As New SqlServerCe.SqlCeCommand(sSQL, oCon)
                oPrmCmd.Parameters.Add("@id", value)
                Using rdr As SqlServerCe.SqlCeDataReader = oPrmCmd.ExecuteReader
                    While rdr.Read
                        ' !!! it is a SINGLE record SELECT 

                        ' ==== additional name info as per width and height of the system font
                        Dim addon As String = "_" & rdr.Item("Width").ToString & "x" & rdr.Item("Height").ToString

                        Me.txtCharsetFontFile.Text = CStr(rdr.Item("FileName"))
                        Me.txtCharsetName.Text = CStr(rdr.Item("Name"))
                        ' The stored ShortName includes the "_WxH" suffix and only the part before
                        ' it goes into the edit box. For example, "VGA_8x16" minus the 5
                        ' characters of "_8x16" leaves "VGA". The save routine appends
                        ' txtShortNameSuf again.
                        Me.txtCharsetShortName.Text = Strings.Left(CStr(rdr.Item("ShortName")), rdr.Item("ShortName").Length - addon.Length)
                        Me.txtCharsetWidth.Text = CStr(rdr.Item("Width"))
                        Me.txtCharsetHeight.Text = CStr(rdr.Item("Height"))
                        Me.txtCharsetHardspace.Text = CStr(rdr.Item("HardSpace"))
                        Me.txtCharsetEndMarker.Text = CStr(rdr.Item("EndMarker"))
                        ' The combos are selected by ID, which relies on Load having filled them.
                        ' A System or Sub Type missing from the lists gives -1, which leaves the
                        ' combo empty.
                        Me.lstCharsetSubType.SelectedIndex = FindSubTypeIndex(CInt(rdr.Item("SubType")))
                        Me.lstCharsetSystem.SelectedIndex = FindSystemIndex(CInt(rdr.Item("System")))
                        Me.txtCharSetID.Text = rdr.Item("id")
                        Me.txtNameSuf.Text = addon.Replace("_", " ")       ' replace the underline with a space to show the start of the preset extension on the Name
                        Me.txtShortNameSuf.Text = addon
                        Me.btnSaveCharset.Enabled = True
                        Me.btnDeleteCharset.Enabled = True
                        ' Switches to the tab named "Details" so the filled form is visible.
                        Me.Tabs.SelectTab("Details")
                        foundit = True
                    End While
                    rdr.Dispose()

                End Using
                oPrmCmd.Dispose()
                oCon.Close()
                oCon.Dispose()
            End Using

        Else
            ' nothing useful has been selected....
        End If

        ' reset back to Edit Charset Mode - just in case
        Mode = eMode.EditCharSet
        ' Undoes the "Save New" caption set by btnAddCharset_Click, so selecting a font node after
        ' Add drops the pending new record for the loaded one.
        Me.btnSaveCharset.Text = "Save"
    End Sub

    ''' <summary>
    ''' Edit and Delete are enabled only for a real selection whose ID is not -1. The ID -1 entry,
    ''' which is where fonts are moved when a Sub Type is deleted, cannot be renamed or removed
    ''' here.
    ''' </summary>
    Private Sub lstSubTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSubTypes.SelectedIndexChanged

        If lstSubTypes.SelectedIndex <> -1 Then
            With CType(lstSubTypes.Items(lstSubTypes.SelectedIndex), Fonts.LineItem)
                If .ID <> -1 Then
                    Me.btnEditSubType.Enabled = True
                    Me.btnDeleteSubType.Enabled = True
                Else
                    Me.btnEditSubType.Enabled = False
                    Me.btnDeleteSubType.Enabled = False
                End If
            End With
        Else
            Me.btnEditSubType.Enabled = False
            Me.btnDeleteSubType.Enabled = False
        End If

    End Sub

    Private Sub lstSystems_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSystems.SelectedIndexChanged

        If lstSystems.SelectedIndices.Count = 1 Then
            ' ImageKey holds the System ID as text (see Load) and is converted to Integer here;
            ' MultiSelect is off, so at most one item is selected.
            Dim Id As Integer = lstSystems.SelectedItems(0).ImageKey

            If Id <> -1 Then
                Me.btnEditSystem.Enabled = True
                Me.btnDeleteSystem.Enabled = True
            Else
                Me.btnEditSystem.Enabled = False
                Me.btnDeleteSystem.Enabled = False
            End If

        Else
            Me.btnEditSystem.Enabled = False
            Me.btnDeleteSystem.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' Switches to NewCharSet mode with default values. Width and height show -1 because the save
    ''' reads the real values from the font file's header, and validation skips these two fields in
    ''' this mode.
    ''' </summary>
    Private Sub btnAddCharset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCharset.Click
        ' allows adding a NEW SYSTEM FONT...

        ' Note the presence of eMode.NewCharSet
        ' this signals the Save to put out a INSERT of a new record

        Mode = eMode.NewCharSet

        Me.txtCharsetFontFile.Text = ""
        Me.txtCharsetName.Text = ""
        Me.txtCharsetShortName.Text = ""
        Me.txtCharsetWidth.Text = -1
        Me.txtCharsetHeight.Text = -1
        ' The defaults 0 and 255 lie inside the 0-255 range that ValidateCharSetData enforces for
        ' Hard Space and End Marker.
        Me.txtCharsetHardspace.Text = 0
        Me.txtCharsetEndMarker.Text = 255
        ' Preselects the Sub Type with ID -1 when the combo has one; otherwise the combo is
        ' cleared.
        Me.lstCharsetSubType.SelectedIndex = FindSubTypeIndex(-1)
        Me.lstCharsetSystem.SelectedIndex = -1
        Me.txtNameSuf.Text = ""      'no suffix - YET
        Me.txtShortNameSuf.Text = ""
        Me.txtCharSetID.Text = -1

        ' == Just activate the Add mode "Save" button and NOT the DELETE button -- until something has been saved.
        Me.btnSaveCharset.Enabled = True
        Me.btnDeleteCharset.Enabled = False
        Me.btnSaveCharset.Text = "Save New"

    End Sub

    ''' <summary>
    ''' The SubTypes INSERT supplies no ID, so the database assigns it, and the new ID is read back
    ''' as Max(ID) on the same connection afterward.
    ''' </summary>
    Private Sub btnAddSubType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSubType.Click
        Dim oDlg As New CharSetsManager_AddSystem(CharSetsManager_AddSystem.eMode.AddNew, CharSetsManager_AddSystem.eFormType.NewSubType)

        oDlg.txtName.Text = ""

        If oDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' we have something to add to the database...
            Dim newId As Integer = -2
            Dim retVal As Object = Nothing

            Dim sSQL As String = "Insert Into [SubTypes] (Name) " & _
                        "Values (@name);"

            Using oCon As New SqlServerCe.SqlCeConnection(CStr(My.MySettings.Default("ATE_CodePageFontsIndexConnectionString")))
                oCon.Open()

                Dim cmd As New SqlServerCe.SqlCeCommand(sSQL, oCon)
                cmd.Parameters.Add("@name", oDlg.txtName.Text)
                Dim iRows As Integer = cmd.ExecuteNonQuery

                ' If the insert does not report exactly one row, or Max(ID) is not numeric, newId
                ' stays -2; the list entries below are added with that value all the same.
                If iRows = 1 Then
                    ' get the new record ID
                    cmd = New SqlServerCe.SqlCeCommand("Select Max(ID) as NewID from [SubTypes]", oCon)
                    retVal = cmd.ExecuteScalar
                    If IsNumeric(retVal) Then
                        newId = CInt(retVal)
                    End If
                End If
                cmd.Dispose()
                oCon.Close()
                oCon.Dispose()
            End Using

            ' ### reflect the added SubType into the list
            lstCharsetSubType.Items.Add(New Fonts.LineItem(newId, oDlg.txtName.Text))

            lstSubTypes.Items.Add(New Fonts.LineItem(newId, oDlg.txtName.Text))
        End If

    End Sub

    ''' <summary>
    ''' Only the name changes and the ID stays, so font rows keep their reference. After the UPDATE,
    ''' both in-memory copies are renamed: the combo entry found by ID and the selected entry in the
    ''' list.
    ''' </summary>
    Private Sub btnEditSubType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditSubType.Click
        Dim Id As Integer
        Dim index As Integer

        If lstSubTypes.SelectedIndex <> -1 Then
            With CType(lstSubTypes.Items(lstSubTypes.SelectedIndex), Fonts.LineItem)

                Id = .ID
                ' show dialog box
                Dim oDlg As New CharSetsManager_AddSystem(CharSetsManager_AddSystem.eMode.Edit, CharSetsManager_AddSystem.eFormType.NewSubType)
                oDlg.txtName.Text = .Name
                ' if OK lets go and update...
                If oDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' we have something to update to the database...


                    ' issue an SQL UPDATE...
                    Dim sSQL As String = "Update [SubTypes] Set [Name] = @name WHERE [ID] = @id"

                    Using oCon As New SqlServerCe.SqlCeConnection(CStr(My.MySettings.Default("ATE_CodePageFontsIndexConnectionString")))
                        oCon.Open()

                        Dim oCmd As New SqlServerCe.SqlCeCommand(sSQL, oCon)
                        oCmd.Parameters.Add("@name", oDlg.txtName.Text)
                        oCmd.Parameters.Add("@id", CInt(Id))
                        Dim rows As Integer = oCmd.ExecuteNonQuery
                        oCmd.Dispose()

                        oCon.Close()
                        oCon.Dispose()
                    End Using

                    ' update the name in the list/combo
                    index = FindSubTypeIndex(Id)
                    ' The combo's LineItem is a different object from the list's (see Load), so
                    ' each one is renamed separately.
                    CType(lstCharsetSubType.Items(index), Fonts.LineItem).Name = oDlg.txtName.Text
                    CType(lstSubTypes.Items(lstSubTypes.SelectedIndex), Fonts.LineItem).Name = oDlg.txtName.Text
                Else
                End If
            End With
        Else
        End If

    End Sub

    ''' <summary>
    ''' Unlike SubTypes, the Systems INSERT supplies the ID itself, computed as Max(ID) + 1 before
    ''' inserting. With an empty table Max returns NULL, IsNumeric fails, newId stays -2, and the
    ''' guard below skips both the insert and the list updates.
    ''' </summary>
    Private Sub btnAddSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSystem.Click
        Dim oDlg As New CharSetsManager_AddSystem(CharSetsManager_AddSystem.eMode.AddNew, CharSetsManager_AddSystem.eFormType.NewSystem)

        oDlg.txtName.Text = ""
        oDlg.iconImage.Image = Nothing

        If oDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' we have something to add to the database...
            Dim newId As Integer = -2
            Dim retVal As Object = Nothing
            Dim sSQL As String = ""

            Using oCon As New SqlServerCe.SqlCeConnection(CStr(My.MySettings.Default("ATE_CodePageFontsIndexConnectionString")))
                oCon.Open()

                Dim cmd As New SqlServerCe.SqlCeCommand("Select Max(ID) as NewID from [Systems]", oCon)
                retVal = cmd.ExecuteScalar
                If IsNumeric(retVal) Then
                    newId = CInt(retVal) + 1
                End If

                ' only insert when a valid new ID could be determined
                If newId > 0 Then
                    ' The icon is written into the SQL text as a hex literal ("0x" followed by the
                    ' bitmap's bytes in hex), or as the keyword Null when there is no image; only
                    ' the name goes through a parameter.
                    sSQL = "Insert Into [Systems] (ID,Name,IconImage) " & _
                            "Values (" & CStr(newId) & ", @name, " & _
                            IIf(oDlg.iconImage.Image Is Nothing, "Null", "0x" & Bin.BinFunctions.ConvertByteArrayToHex(ANSI_Editor.MediaFiles.BitmapToByteArray(oDlg.iconImage.Image))) & _
                            ");"

                    cmd = New SqlServerCe.SqlCeCommand(sSQL, oCon)
                    cmd.Parameters.Add("@name", oDlg.txtName.Text)
                    Dim iRows As Integer = cmd.ExecuteNonQuery
                End If
                cmd.Dispose()
                oCon.Close()
                oCon.Dispose()
            End Using

            ' ### reflect the added System into the list
            If newId > 0 Then
                ' The new System is added to all three places Load fills: the combo, the image
                ' list under the new ID key (the placeholder if no icon was chosen), and a
                ' ListView row whose ImageKey is that ID.
                lstCharsetSystem.Items.Add(New Fonts.ComputerSystem(oDlg.txtName.Text, oDlg.iconImage.Image, newId))
                If oDlg.iconImage.Image Is Nothing Then
                    systemImageList.Images.Add(newId.ToString, My.Resources.icoNewFile)
                Else
                    systemImageList.Images.Add(newId.ToString, oDlg.iconImage.Image)
                End If

                Dim lstvwItem As ListViewItem = New ListViewItem(oDlg.txtName.Text, newId.ToString)
                lstSystems.Items.Add(lstvwItem)
            End If

        End If


    End Sub

    ''' <summary>
    ''' Name and ID come from the selected row, and the icon comes from systemImageList by the ID
    ''' key. A System loaded without an icon therefore opens with the icoNewFile placeholder, and
    ''' saving writes that placeholder's bytes to IconImage.
    ''' </summary>
    Private Sub btnEditSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditSystem.Click
        Dim sName As String
        Dim sID As Integer
        Dim oImage As Image
        Dim index As Integer

        If lstSystems.SelectedIndices.Count = 1 Then
            sName = lstSystems.SelectedItems(0).Text
            sID = lstSystems.SelectedItems(0).ImageKey
            oImage = systemImageList.Images(sID.ToString)

            ' show dialog box
            Dim oDlg As New CharSetsManager_AddSystem(CharSetsManager_AddSystem.eMode.Edit, CharSetsManager_AddSystem.eFormType.NewSystem)
            oDlg.txtName.Text = sName
            oDlg.iconImage.Image = oImage   'load
            ' if OK lets go and update...
            If oDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' we have something to update to the database...

                ' issue an SQL UPDATE...
                Dim sSQL As String = "Update [Systems] Set [Name] = @name, [IconImage] = @iconimage WHERE [ID] = @id"

                Using oCon As New SqlServerCe.SqlCeConnection(CStr(My.MySettings.Default("ATE_CodePageFontsIndexConnectionString")))
                    oCon.Open()

                    Dim oCmd As New SqlServerCe.SqlCeCommand(sSQL, oCon)
                    oCmd.Parameters.Add("@name", oDlg.txtName.Text)
                    ' Unlike the insert path, the edit path passes the icon as a byte-array
                    ' parameter.
                    oCmd.Parameters.Add("@iconimage", MediaFiles.BitmapToByteArray(CType(oDlg.iconImage.Image, Bitmap)))
                    oCmd.Parameters.Add("@id", sID)
                    Dim rows As Integer = oCmd.ExecuteNonQuery
                    oCmd.Dispose()

                    oCon.Close()
                    oCon.Dispose()
                End Using

                ' update the name in the list/combo
                index = FindSystemIndex(sID)
                CType(lstCharsetSystem.Items(index), Fonts.ComputerSystem).Name = oDlg.txtName.Text
                CType(lstCharsetSystem.Items(index), Fonts.ComputerSystem).IconImage = oDlg.iconImage.Image

                ' Removing the key and adding it again with the new image makes the ListView row's
                ' ImageKey resolve to the new icon.
                systemImageList.Images.RemoveByKey(sID.ToString)
                systemImageList.Images.Add(sID.ToString, oDlg.iconImage.Image)

                Dim lvwItm As ListViewItem = New ListViewItem(oDlg.txtName.Text, sID.ToString)
                ' The row is replaced with a new ListViewItem at the same index rather than
                ' changed in place.
                lstSystems.Items(lstSystems.SelectedItems(0).Index) = lvwItm
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Counts the fonts that use this Sub Type. If there are any, the user either moves them to Sub
    ''' Type -1 and the Sub Type row is deleted, or cancels and nothing is deleted. With no fonts
    ''' attached, it deletes without asking.
    ''' </summary>
    Private Sub btnDeleteSubType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteSubType.Click
        Dim SubTypeValue As Object = Nothing

        If lstSubTypes.SelectedIndex <> -1 Then

            With CType(lstSubTypes.Items(lstSubTypes.SelectedIndex), Fonts.LineItem)
                ' ## check if the selected SubType is used within the CodePageFont table & offer to set it to -1 before deletion
                ' ## do delete the record if confirmed.
                Dim sSQL As String = "Select Count(*) from [CodePageFonts] where [SubType] = " & CStr(.ID) & ";"
                Using oCon As New SqlServerCe.SqlCeConnection(CStr(My.MySettings.Default("ATE_CodePageFontsIndexConnectionString")))
                    oCon.Open()

                    Dim oCmd As New SqlServerCe.SqlCeCommand(sSQL, oCon)
                    SubTypeValue = oCmd.ExecuteScalar
                    If IsNumeric(SubTypeValue) Then
                        If CInt(SubTypeValue) > 0 Then
                            Select Case MsgBox("Sub Type '" & .Name & "' is attached to '" & SubTypeValue & "' System Font(s). Press 'Ok' and those Fonts will be re-assigned to Sub Type 'None' or press 'Cancel' to abort.", MsgBoxStyle.OkCancel, "Delete Sub Type")
                                Case MsgBoxResult.Ok
                                    ' set the SubType for all existing relevant SystemFonts to "None"

                                    sSQL = "Update [CodePageFonts] Set [SubType] = -1 Where [SubType] = " & CStr(.ID) & ";"
                                    oCmd.Dispose()

                                    oCmd = New SqlServerCe.SqlCeCommand(sSQL, oCon)
                                    SubTypeValue = oCmd.ExecuteNonQuery

                                Case MsgBoxResult.Cancel
                                    oCmd.Dispose()
                                    oCon.Close()
                                    oCon.Dispose()
                                    ' Cancel closes and disposes the command and connection before
                                    ' leaving, so the Sub Type and both lists stay unchanged.
                                    Exit Sub
                            End Select
                        End If
                    End If

                    ' ### reflect the deleted SubType from the list...
                    oCmd.Dispose()
                    ' Reached in both remaining cases: no fonts were attached, or they were just
                    ' moved to -1.
                    sSQL = "Delete [SubTypes] where [ID] = " & CStr(.ID)
                    oCmd = New SqlServerCe.SqlCeCommand(sSQL, oCon)
                    oCmd.ExecuteNonQuery()
                    oCmd.Dispose()

                    oCon.Close()
                    oCon.Dispose()
                End Using

                ' Removal from both lists mirrors the two copies made in Load: the combo entry is
                ' found by ID and the list entry by the selected index.
                Dim index As Integer = FindSubTypeIndex(.ID)
                lstCharsetSubType.Items.Remove(CType(lstCharsetSubType.Items(index), Fonts.LineItem))

                lstSubTypes.Items.Remove(CType(lstSubTypes.Items(lstSubTypes.SelectedIndex), Fonts.LineItem))
            End With
        Else
            ' nothing selected....
        End If

    End Sub

    ''' <summary>
    ''' Unlike a Sub Type, a System used by any font is not deleted; the user is shown the count and
    ''' nothing changes.
    ''' </summary>
    Private Sub btnDeleteSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteSystem.Click
        Dim sName As String
        Dim sID As Integer
        Dim index As Integer
        Dim oImage As Image
        Dim oRes As Object = Nothing

        If lstSystems.SelectedIndices.Count = 1 Then
            sName = lstSystems.SelectedItems(0).Text
            sID = lstSystems.SelectedItems(0).ImageKey
            oImage = systemImageList.Images(sID.ToString)
            oRes = Nothing

            ' ## check if the selected System is used within the CodePageFont table; if so it cannot be deleted
            ' ## otherwise delete the record.
            Dim sSQL As String = "Select Count(*) from [CodePageFonts] where [System] = " & CStr(sID) & ";"
            Using oCon As New SqlServerCe.SqlCeConnection(CStr(My.MySettings.Default("ATE_CodePageFontsIndexConnectionString")))
                oCon.Open()

                Dim oCmd As New SqlServerCe.SqlCeCommand(sSQL, oCon)
                oRes = oCmd.ExecuteScalar
                If IsNumeric(oRes) Then
                    If CInt(oRes) > 0 Then
                        MsgBox("System '" & sName & "' is attached to '" & oRes & "' System Font(s) and cannot be deleted.", _
                               MsgBoxStyle.OkOnly, "Delete System")
                        oCmd.Dispose()
                        oCon.Close()

                        ' Leaving inside the Using block still disposes the connection.
                        Exit Sub
                    End If
                End If

                ' ### reflect the deleted System from the list...
                oCmd.Dispose()
                sSQL = "Delete [Systems] WHERE [ID] = " & CStr(sID)
                oCmd = New SqlServerCe.SqlCeCommand(sSQL, oCon)
                oCmd.ExecuteNonQuery()
                oCmd.Dispose()

                oCon.Close()
                oCon.Dispose()
            End Using

            ' The System is removed from the combo by ID and from the ListView by the selected
            ' row.
            index = FindSystemIndex(sID)
            lstCharsetSystem.Items.Remove(CType(lstCharsetSystem.Items(index), Fonts.ComputerSystem))

            lstSystems.Items.RemoveAt(lstSystems.SelectedItems(0).Index)

        Else
        End If
    End Sub


    ''' <summary>
    ''' Returns True when any check FAILS, not when the data is valid; the save routine proceeds
    ''' only on False. Every field is checked even after a failure, and each passing field has its
    ''' ErrorProvider message cleared, so all errors show at once.
    ''' </summary>
    Private Function ValidateCharSetData() As Boolean
        Dim retVal As Boolean = False

        'init values
        If Me.txtCharsetFontFile.Text = "" Then
            Me.ErrorProvider1.SetError(Me.txtCharsetFontFile, "Font File is Required")
            retVal = True
        Else
            Dim wrkFullFileName As String = Me.txtCharsetFontFile.Text
            ' if there is no "Path" in the Font File name enter, then look in the CodePageFonts directory for this file
            If InStr(Me.txtCharsetFontFile.Text, "\") = 0 Then
                wrkFullFileName = IO.Path.Combine(oSettings.CodePageFontsLocation, Me.txtCharsetFontFile.Text)
            End If
            If Not System.IO.File.Exists(wrkFullFileName) Then
                Me.ErrorProvider1.SetError(Me.txtCharsetFontFile, "Font File does not exist")
                retVal = True
            Else
                Me.ErrorProvider1.SetError(Me.txtCharsetFontFile, "")
            End If
        End If
        If Me.txtCharsetName.Text = "" Then
            Me.ErrorProvider1.SetError(Me.txtCharsetName, "Name is Required")
            retVal = True
        Else
            Me.ErrorProvider1.SetError(Me.txtCharsetName, "")
        End If
        If Me.txtCharsetShortName.Text = "" Then
            Me.ErrorProvider1.SetError(Me.txtCharsetShortName, "Short Name is Required")
            retVal = True
        Else
            Me.ErrorProvider1.SetError(Me.txtCharsetShortName, "")
        End If

        ' if NEW System Font to be added, then these values are computed DURING save:
        If Mode = eMode.NewCharSet And Me.txtCharSetID.Text.ToString = "-1" Then
            ' skip
        Else
            ' Reached for edits, and for a new record once an ID exists. A new record whose ID is
            ' still -1 skips width and height, because the save reads them from the font file.
            If (Me.txtCharsetWidth.Text = "") Or (Not IsNumeric(Me.txtCharsetWidth.Text)) Then
                Me.ErrorProvider1.SetError(Me.txtCharsetWidth, "Numeric Width is Required")
                retVal = True
            Else
                Dim Width As Integer = CInt(Me.txtCharsetWidth.Text)
                ' Width must be a positive multiple of 8: 16 passes, 12 fails because 12 Mod 8 =
                ' 4, and 0 fails the lower bound.
                If Width < 8 Or (Not Width Mod 8 = 0) Then
                    Me.ErrorProvider1.SetError(Me.txtCharsetWidth, "Width must be at least 8 and also a multiple of 8 (e.g. 8,16,24 etc.)")
                    retVal = True
                Else
                    Me.ErrorProvider1.SetError(Me.txtCharsetWidth, "")
                End If
            End If

            If (Me.txtCharsetHeight.Text = "") Or (Not IsNumeric(Me.txtCharsetHeight.Text)) Then
                Me.ErrorProvider1.SetError(Me.txtCharsetHeight, "Numeric Height is Required")
                retVal = True
            Else
                Dim Height As Integer = CInt(Me.txtCharsetHeight.Text)
                ' Only a lower bound is checked here; the 4 to 64 limit applies when a new font
                ' file's header is read during save.
                If Height < 1 Then
                    Me.ErrorProvider1.SetError(Me.txtCharsetHeight, "Hight must be greater than 0")
                    retVal = True
                Else
                    Me.ErrorProvider1.SetError(Me.txtCharsetHeight, "")
                End If
            End If
        End If


        If lstCharsetSystem.SelectedIndex = -1 Then
            Me.ErrorProvider1.SetError(Me.lstCharsetSystem, "Please select a System")
            retVal = True
        Else
            Me.ErrorProvider1.SetError(Me.lstCharsetSystem, "")
        End If

        If lstCharsetSubType.SelectedIndex = -1 Then
            Me.ErrorProvider1.SetError(Me.lstCharsetSubType, "Please select a Sub Type")
            retVal = True
        Else
            Me.ErrorProvider1.SetError(Me.lstCharsetSubType, "")
        End If

        If (Me.txtCharsetHardspace.Text = "") Or (Not IsNumeric(Me.txtCharsetHardspace.Text)) Then
            Me.ErrorProvider1.SetError(Me.txtCharsetHardspace, "Hard Space is Required")
            retVal = True
        Else
            Dim HardSpace As Integer = CInt(Me.txtCharsetHardspace.Text)
            ' Both values must fit in a byte because the save converts them with CByte; for
            ' example, 256 is rejected here.
            If HardSpace < 0 Or HardSpace > 255 Then
                Me.ErrorProvider1.SetError(Me.txtCharsetHardspace, "Hard Space must be in the range 0 - 255")
                retVal = True
            Else
                Me.ErrorProvider1.SetError(Me.txtCharsetHardspace, "")
            End If
        End If

        If (Me.txtCharsetEndMarker.Text = "") Or (Not IsNumeric(Me.txtCharsetEndMarker.Text)) Then
            Me.ErrorProvider1.SetError(Me.txtCharsetEndMarker, "End Marker is Required")
            retVal = True
        Else
            Dim EndMarker As Integer = CInt(Me.txtCharsetEndMarker.Text)
            If EndMarker < 0 Or EndMarker > 255 Then
                Me.ErrorProvider1.SetError(Me.txtCharsetEndMarker, "End Marker must be in the range 0 - 255")
                retVal = True
            Else
                Me.ErrorProvider1.SetError(Me.txtCharsetEndMarker, "")
            End If
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Does nothing while the ID field reads -1, which covers an empty panel and an unsaved new
    ''' record. The optional file removal happens only after the database row is deleted.
    ''' </summary>
    Private Sub btnDeleteCharset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteCharset.Click
        ' deletes charSet record from DB.
        ' Before the deletion occurs, the user is asked if the Font_FileName should also be DELETED

        Dim id As Integer = CInt(Me.txtCharSetID.Text)
        Dim Name As String = Me.txtCharsetName.Text

        If id <> -1 Then
            Dim deletefont As Boolean = False

            If MsgBox("Are you sure that you want to delete the System Font '" & Name & "'?", MsgBoxStyle.YesNo, "Delete System Fonts") = vbYes Then
                If MsgBox("Do you want to physically delete the font file '" & Me.txtCharsetFontFile.Text & "'?", MsgBoxStyle.YesNo, "Delete Font File") = vbYes Then
                    deletefont = True
                End If

                Dim sSQL As String = "Delete [CodePageFonts] Where ID = " & CStr(id)
                Using oCon As New SqlServerCe.SqlCeConnection(CStr(My.MySettings.Default("ATE_CodePageFontsIndexConnectionString")))
                    oCon.Open()

                    Dim oCmd As New SqlServerCe.SqlCeCommand(sSQL, oCon)
                    Dim rows As Integer = oCmd.ExecuteNonQuery
                    oCmd.Dispose()

                    oCon.Close()
                    oCon.Dispose()
                End Using

                If deletefont = True Then
                    ' The file is looked up in the fonts folder by bare file name, whatever folder
                    ' the text box names. An exception from File.Delete is caught and ignored.
                    Dim wrkFullFileName As String = System.IO.Path.Combine(MainModule.oSettings.CodePageFontsLocation, System.IO.Path.GetFileName(Me.txtCharsetFontFile.Text))
                    If System.IO.File.Exists(wrkFullFileName) Then
                        Try
                            System.IO.File.Delete(wrkFullFileName)
                        Catch ex As Exception
                            Exit Try
                        End Try
                    End If
                End If

                MsgBox("System Font Deleted. Note, changes to System Fonts become active at the next program start.", , "System Font Deleted")
                ' Rebuilds the tree so the deleted font's node no longer appears.
                RefreshTreeView()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Two paths, chosen by Mode and ID. NewCharSet with ID -1 copies the font file into the fonts
    ''' folder, reads its header for width, height and character count, rejects unsupported files
    ''' and INSERTs the row. Anything else UPDATEs the row named in txtCharSetID with the typed
    ''' values. Both paths end with RefreshTreeView.
    ''' </summary>
    Private Sub btnSaveCharset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveCharset.Click
        ' saves ADDED OR EDITED SystemFonts to DB.
        ' Before the save occurs, the entered data (including the presence of the Font_File) is validated.
        ' If NOT valid, the save is aborted.

        If Not ValidateCharSetData() Then
            Dim Id As Integer = CInt(Me.txtCharSetID.Text)

            ' Validation has already required a selection in both combos, so neither SelectedIndex
            ' is -1 here.
            Dim SystemId As Integer = CType(lstCharsetSystem.Items(lstCharsetSystem.SelectedIndex), Fonts.ComputerSystem).ID
            Dim SubTypeId As Integer = CType(lstCharsetSubType.Items(lstCharsetSubType.SelectedIndex), Fonts.LineItem).ID

            Dim CharsetName As String = Me.txtCharsetName.Text
            Dim FileName As String = ""
            ' ShortName is stored with its suffix, e.g. "VGA" + "_8x16" gives "VGA_8x16".
            Dim ShortName As String = Me.txtCharsetShortName.Text & Me.txtShortNameSuf.Text

            ' For a new record these parse the -1 placeholders, which are overwritten from the
            ' font header before they are used.
            Dim Width As Integer = CInt(Me.txtCharsetWidth.Text)
            Dim Height As Integer = CInt(Me.txtCharsetHeight.Text)
            ' CByte stays in range because validation limited both values to 0-255.
            Dim Hardspace As Byte = CByte(Me.txtCharsetHardspace.Text)
            Dim EndMarker As Byte = CByte(Me.txtCharsetEndMarker.Text)

            Dim fontCharCount As Integer = -1

            If Mode = eMode.NewCharSet And Id = -1 Then
                ' ### we are adding a new record for a new system font
                ' ### the Font_FileName has to be physically copied to the DESTINATION LOCATION first
                Dim wrkFrom As String = Me.txtCharsetFontFile.Text
                ' Same bare-name rule as in ValidateCharSetData.
                If InStr(wrkFrom, "\") = 0 Then
                    wrkFrom = IO.Path.Combine(oSettings.CodePageFontsLocation, wrkFrom)
                End If
                ' The copy always goes into the fonts folder under the source's file name and
                ' overwrites any file of that name.
                Dim wrkTo As String = IO.Path.Combine(oSettings.CodePageFontsLocation, System.IO.Path.GetFileName(Me.txtCharsetFontFile.Text))

                Try
                    ' When source and destination are the same file (full paths compared
                    ' case-insensitively), the copy is skipped, because File.Copy onto itself
                    ' raises an error.
                    If Not String.Equals(IO.Path.GetFullPath(wrkFrom), IO.Path.GetFullPath(wrkTo), StringComparison.OrdinalIgnoreCase) Then
                        System.IO.File.Copy(wrkFrom, wrkTo, True)
                    End If
                Catch ex As Exception
                    MsgBox("Unable to copy System Font file '" & wrkFrom & "' to Destination at: '" & wrkTo & "'", , "Error")
                    Exit Sub
                End Try

                Dim loadok As Integer = 0

                Try
                    ' check WIDTH or HEIGHT of the font-to-be to be sure that the font is compatible with this program.
                    Dim FontFile As BinFileReader = New BinFileReader(wrkTo)
                    ' The first three words read are taken as width, height and character count,
                    ' in that order. The loadok codes are: 0 ok, 1 width, 2 height, 3 count, -1
                    ' ReadFile returned False, -2 exception. The first failing check wins, so
                    ' width 8 with height 70 gives 2.
                    If FontFile.ReadFile(-1) Then
                        Width = FontFile.ReadWordLE
                        Height = FontFile.ReadWordLE
                        fontCharCount = FontFile.ReadWordLE
                        If Width < 8 Or (Not Width Mod 8 = 0) Then
                            loadok = 1
                        ElseIf Height < 4 Or Height > 64 Then
                            loadok = 2
                        ElseIf fontCharCount <> 256 Then
                            loadok = 3
                        End If
                    Else
                        loadok = -1
                    End If
                    FontFile = Nothing
                Catch ex As Exception
                    loadok = -2
                End Try

                If loadok <> 0 Then
                    Select Case loadok
                        Case -1
                            MsgBox("Unable to load System Font file at: '" & wrkTo & "'", , "Error")
                        Case -2
                            MsgBox("Unable to Process System Font file at: '" & wrkTo & "'", , "Error")
                        Case 1
                            MsgBox("Font Width: " & Width & " is not supported. Width must be at least 8 and also a multiple of 8 (e.g. 8,16,24 etc.)", , "Error")
                        Case 2
                            MsgBox("Font Height: " & Height & " is not supported. Height must be between 4 and 64 pixels.", , "Error")
                        Case 3
                            MsgBox("Character Count: " & fontCharCount & " is not supported. Must always be = 256 characters.", , "Error")
                            ' only 256 Char Fonts are acceptable for this program.
                    End Select

                    ' A rejected file is renamed to "Error_" + its name in the same folder,
                    ' replacing an older file of that name, and failures here are ignored. When
                    ' the chosen file was already in the fonts folder no copy was made, so the
                    ' chosen file itself is renamed.
                    If System.IO.File.Exists(wrkTo) Then
                        Dim wrkErrorName As String = IO.Path.Combine(IO.Path.GetDirectoryName(wrkTo), "Error_" & System.IO.Path.GetFileName(wrkTo))
                        Try
                            If IO.File.Exists(wrkErrorName) Then
                                IO.File.Delete(wrkErrorName)
                            End If
                            IO.File.Move(wrkTo, wrkErrorName)
                        Catch ex As Exception
                        End Try
                    End If
                    Exit Sub
                End If
                ' The form now shows the values read from the file instead of the -1 placeholders.
                Me.txtCharsetHeight.Text = CStr(Height)
                Me.txtCharsetWidth.Text = CStr(Width)

                ' the Name will ALWAYS already contain the suffix prior to ENTER, but NOT take into account any changes in the Height and Width
                ' with the fonts loading. This will be corrected here and also the Short Name will be adjusted as well
                ' once all the requiste data have been eXTRACTED from the physical System Font.
                Dim addon As String = "_" & Width.ToString & "x" & Height.ToString
                Me.txtNameSuf.Text = addon.Replace("_", " ")       ' replace the underline with a space to show the start of the preset extension on the Name
                Me.txtShortNameSuf.Text = addon
                ' The rebuild uses the size read from the header; for example, a header of 8x14
                ' makes the stored short name "VGA_8x14".
                ShortName = Me.txtCharsetShortName.Text & Me.txtShortNameSuf.Text

                ' Only the bare file name is stored; the folder is always the fonts folder.
                FileName = IO.Path.GetFileName(wrkTo)

                Dim newId As Integer = -2
                Dim retVal As Object = Nothing

                ' Width, Height, the two IDs and the two bytes are numbers and are written into
                ' the SQL text; the three text values go through parameters.
                Dim sSQL As String = "Insert Into [CodePageFonts] (FileName,Name,Width,Height,System,SubType,HardSpace,EndMarker,ShortName)  " & _
                            "Values (@filename, @name," & _
                             CStr(Width) & "," & CStr(Height) & "," & _
                             CStr(SystemId) & "," & CStr(SubTypeId) & "," & _
                             CStr(Hardspace) & "," & CStr(EndMarker) & ",@shortname);"
                Using oCon As New SqlServerCe.SqlCeConnection(CStr(My.MySettings.Default("ATE_CodePageFontsIndexConnectionString")))
                    oCon.Open()

                    Dim cmd As New SqlServerCe.SqlCeCommand(sSQL, oCon)
                    cmd.Parameters.Add("@filename", FileName)
                    cmd.Parameters.Add("@name", CharsetName)
                    cmd.Parameters.Add("@shortname", ShortName)
                    Dim iRows As Integer = cmd.ExecuteNonQuery

                    ' As in btnAddSubType_Click, the new ID is read as Max(ID) after the insert.
                    ' If that fails, newId stays -2 and that value is what the ID field shows.
                    If iRows = 1 Then
                        ' get the new record ID
                        cmd = New SqlServerCe.SqlCeCommand("Select Max(ID) as NewID from [CodePageFonts]", oCon)
                        retVal = cmd.ExecuteScalar
                        If IsNumeric(retVal) Then
                            newId = CInt(retVal)
                        End If
                    End If
                    cmd.Dispose()
                    oCon.Close()
                    oCon.Dispose()
                End Using

                ' SHOW the new ID in the frame to signal unique id for this System Font... (may be needed at some time)
                Me.txtCharSetID.Text = CStr(newId)

                ' Mode remains NewCharSet, but the ID field no longer reads -1, so a second Save
                ' on the same form takes the UPDATE path for the stored row.
                MsgBox("New System Font Added. Note, changes to System Fonts become active at the next program start.", , "System Font Added")

            Else
                ' We are changing the details of a font in the database 

                FileName = IO.Path.GetFileName(Me.txtCharsetFontFile.Text)

                ' The edit path neither rereads the font file nor checks its header. Width and
                ' height are stored as typed, after ValidateCharSetData's checks, and only the
                ' file-name part of the text box is stored.
                Dim sSQL As String = "Update [CodePageFonts] " & _
                    " Set  FileName = @filename, Name = @name," & _
                    "Width = " & CStr(Width) & ",Height = " & CStr(Height) & ",System = " & CStr(SystemId) & _
                    ",SubType = " & CStr(SubTypeId) & ",HardSpace = " & CStr(Hardspace) & _
                    ",EndMarker = " & CStr(EndMarker) & _
                    ",ShortName = @shortname WHERE ID = " & CStr(Id) & ";"

                Using oCon As New SqlServerCe.SqlCeConnection(CStr(My.MySettings.Default("ATE_CodePageFontsIndexConnectionString")))
                    oCon.Open()

                    Dim cmd As New SqlServerCe.SqlCeCommand(sSQL, oCon)
                    cmd.Parameters.Add("@filename", FileName)
                    cmd.Parameters.Add("@name", CharsetName)
                    cmd.Parameters.Add("@shortname", ShortName)
                    Dim iRows As Integer = cmd.ExecuteNonQuery

                    cmd.Dispose()
                    oCon.Close()
                    oCon.Dispose()
                End Using

                MsgBox("System Font Updated. Note, changes to System Fonts become active at the next program start.", , "System Font Updated")
            End If

            ' The tree is rebuilt after either path so it shows the new or changed font.
            RefreshTreeView()
        Else
        End If
    End Sub

End Class
