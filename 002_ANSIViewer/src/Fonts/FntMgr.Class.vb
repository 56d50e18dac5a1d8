' Loads code-page bitmap fonts listed in a SQL Server CE index and turns the selected one into 16
' per-colour glyph strips. It then uses them to paint single characters, strings, screens and
' canvases. The constructor fills the shared lstFonts, the oSystems and oSubFonts lookups and
' CurrFont, then optionally builds a toolbar menu whose clicks replace CurrFont or switch the
' colour table. All drawing methods read the shared CurrFont and the default or alternate
' 16-colour table unless a custom font or palette is passed. A second group of shared methods
' keeps a separate index of ATE fonts in step with .ATEF files on disk and raises DBRefresh events
' as progress.
Imports ANSI_Viewer.Fonts
Imports System.Text.RegularExpressions
Imports ANSI_Viewer.Fonts.FntMgr.FontImgSet
Imports System.Data.SqlServerCe
Imports System.Data.Common
Imports System.Data
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

Namespace Fonts
    ''' <summary>
    ''' Instance members hold only the menu wiring and SelectedFontChanged; everything the renderers
    ''' read lives in Shared fields, so constructing a second FntMgr reloads lstFonts and CurrFont
    ''' for every existing instance too.
    ''' </summary>
    Public Class FntMgr
        ''' <summary>
        ''' Replaced by each constructor call with one entry per index row whose font file exists;
        ''' being a ConcurrentBag it promises no order, so lookups scan it linearly.
        ''' </summary>
        Public Shared Property lstFonts() As System.Collections.Concurrent.ConcurrentBag(Of FntMgr_FontCharSet)
        ''' <summary>
        ''' Raised only by CodePageSelectClick after a menu pick; assigning selFont in code replaces
        ''' the font without raising it.
        ''' </summary>
        Public Event SelectedFontChanged(sender As Object, e As EventArgs)
        ''' <summary>
        ''' Raised only from UseAltColorClick, and so also through UseAltColorSelect; the
        ''' UseAltColors setter changes the colours without raising it.
        ''' </summary>
        Public Shared Event UseAltColorChanged(Sender As Object, e As EventArgs)
        ''' <summary>
        ''' Sixteen opaque colours addressed by the 0–15 colour indices stored in cells; the
        ''' renderers default to foreground 7 on background 0 from this table.
        ''' </summary>
        Public Shared aDefaultColors() As System.Drawing.Color = {System.Drawing.Color.FromArgb(255, 0, 0, 0), System.Drawing.Color.FromArgb(255, 0, 0, 170), System.Drawing.Color.FromArgb(255, 0, 170, 0), System.Drawing.Color.FromArgb(255, 0, 170, 170), System.Drawing.Color.FromArgb(255, 170, 0, 0), System.Drawing.Color.FromArgb(255, 170, 0, 170), System.Drawing.Color.FromArgb(255, 170, 85, 0), System.Drawing.Color.FromArgb(255, 170, 170, 170), System.Drawing.Color.FromArgb(255, 85, 85, 85), System.Drawing.Color.FromArgb(255, 85, 85, 255), System.Drawing.Color.FromArgb(255, 85, 255, 85), System.Drawing.Color.FromArgb(255, 85, 255, 255), System.Drawing.Color.FromArgb(255, 255, 85, 85), System.Drawing.Color.FromArgb(255, 255, 85, 255), System.Drawing.Color.FromArgb(255, 255, 255, 85), System.Drawing.Color.FromArgb(255, 255, 255, 255)}
        ''' <summary>
        ''' Same 16-slot layout as aDefaultColors with different values; every colour lookup picks
        ''' it instead whenever _useAltColors is True.
        ''' </summary>
        Public Shared aAlternateColors() As System.Drawing.Color = {System.Drawing.Color.FromArgb(255, 0, 0, 0), System.Drawing.Color.FromArgb(255, 0, 0, 128), System.Drawing.Color.FromArgb(255, 0, 128, 0), System.Drawing.Color.FromArgb(255, 0, 128, 128), System.Drawing.Color.FromArgb(255, 128, 0, 0), System.Drawing.Color.FromArgb(255, 128, 0, 128), System.Drawing.Color.FromArgb(255, 128, 128, 0), System.Drawing.Color.FromArgb(255, 192, 192, 192), System.Drawing.Color.FromArgb(255, 128, 128, 128), System.Drawing.Color.FromArgb(255, 0, 0, 255), System.Drawing.Color.FromArgb(255, 0, 255, 0), System.Drawing.Color.FromArgb(255, 0, 255, 255), System.Drawing.Color.FromArgb(255, 255, 0, 0), System.Drawing.Color.FromArgb(255, 255, 0, 255), System.Drawing.Color.FromArgb(255, 255, 255, 0), System.Drawing.Color.FromArgb(255, 255, 255, 255)}
        ''' <summary>
        ''' Replaced with a new FontImgSet on every font or palette change rather than edited, so a
        ''' reference kept elsewhere keeps showing the old strips.
        ''' </summary>
        Public Shared Property CurrFont As FntMgr.FontImgSet = Nothing
        Private Shared _useAltColors As Boolean = False
        ''' <summary>
        ''' HardSpace and EndMarker bytes of CurrFont's font; every path that puts a different font
        ''' into CurrFont refreshes both.
        ''' </summary>
        Private Shared _Hardspace As Byte = 0
        Private Shared _EndMarker As Byte = 255
        ''' <summary>
        ''' -1 until the constructor or the selFont setter assigns an ID; CodePageSelectClick does
        ''' not update it.
        ''' </summary>
        Private Shared _selFont As Integer = -1
        ''' <summary>
        ''' The constructor writes its VB backing field _toolMnu directly; Nothing there means no
        ''' menu is built.
        ''' </summary>
        Private WithEvents toolMnu As ToolStripDropDownButton = Nothing
        Private WithEvents selmnuItem As ToolStripMenuItem = Nothing
        ''' <summary>
        ''' Shared so the shared UseAltColorClick can flip it; it stays Nothing until BuildToolMenu
        ''' runs.
        ''' </summary>
        Private Shared WithEvents selmnuAltCol As ToolStripMenuItem = Nothing
        ''' <summary>
        ''' Re-entry guard: 1 while UseAltColorClick is toggling, so a nested call during that time
        ''' returns without acting.
        ''' </summary>
        Private Shared AltColorSelecting As Integer = 0
        Private WithEvents mnuFont As ToolStripMenuItem = Nothing
        Public Shared Property selFont() As Integer
            Get
                Return _selFont
            End Get
            Set(value As Integer)
                ' CurrFont, HardSpace and EndMarker are rebuilt only when the ID changes, and no
                ' SelectedFontChanged is raised here.
                If Not value.Equals(_selFont) Then
                    _selFont = value
                    ' Find returns Nothing for an ID that is not loaded, and FontImgSet's
                    ' constructor reads that font's bits, so value must be the FontID of a font in
                    ' lstFonts.
                    CurrFont = New FntMgr.FontImgSet(lstFonts.ToList.Find(Function(x) x.FontID = value), _useAltColors)
                    _Hardspace = CurrFont.Font.HardSpace
                    _EndMarker = CurrFont.Font.EndMarker
                End If
            End Set
        End Property
        ''' <summary>
        ''' Cached copy of CurrFont's hard-space byte; DrawChar compares against the font object's
        ''' own value instead.
        ''' </summary>
        Public Shared ReadOnly Property HardSpace() As Byte
            Get
                Return _Hardspace
            End Get
        End Property
        Public Shared ReadOnly Property EndMarker() As Byte
            Get
                Return _EndMarker
            End Get
        End Property
        ''' <summary>
        ''' Typed form of the same choice as Colors; ScreenToImage, StringToImage, CharToImage and
        ''' DrawChar use it whenever no custom palette is given.
        ''' </summary>
        Public Shared ReadOnly Property aColors() As System.Drawing.Color()
            Get
                If _useAltColors Then
                    Return aAlternateColors
                End If
                Return aDefaultColors
            End Get
        End Property
        ''' <summary>
        ''' A ColorPalette has no public constructor, so a copy is taken from a throwaway 1×1 4-bit
        ''' bitmap and overwritten; each read returns a fresh palette with all 16 entries opaque,
        ''' unlike the glyph-strip palettes where index 0 is transparent.
        ''' </summary>
        Public Shared ReadOnly Property Palette() As Imaging.ColorPalette
            Get
                Dim bmp As New Bitmap(1, 1, Imaging.PixelFormat.Format4bppIndexed)
                Dim pal As Imaging.ColorPalette = bmp.Palette
                bmp.Dispose()
                bmp = Nothing
                For I As Integer = 0 To 15
                    If _useAltColors Then
                        pal.Entries(I) = Color.FromArgb(255, aAlternateColors(I).R, aAlternateColors(I).G, aAlternateColors(I).B)
                    Else
                        pal.Entries(I) = Color.FromArgb(255, aDefaultColors(I).R, aDefaultColors(I).G, aDefaultColors(I).B)
                    End If
                Next
                Return pal
            End Get
        End Property
        ''' <summary>
        ''' WPF counterpart of Palette: the same 16 opaque colours in index order, built as a new
        ''' BitmapPalette on every read.
        ''' </summary>
        Public Shared ReadOnly Property BitmapPalette() As System.Windows.Media.Imaging.BitmapPalette
            Get
                Dim lstCols As New List(Of System.Windows.Media.Color)
                Dim bmpPal As System.Windows.Media.Imaging.BitmapPalette
                For I As Integer = 0 To 15
                    If _useAltColors Then
                        lstCols.Add(System.Windows.Media.Color.FromArgb(255, aAlternateColors(I).R, aAlternateColors(I).G, aAlternateColors(I).B))
                    Else
                        lstCols.Add(System.Windows.Media.Color.FromArgb(255, aDefaultColors(I).R, aDefaultColors(I).G, aDefaultColors(I).B))
                    End If
                Next
                bmpPal = New System.Windows.Media.Imaging.BitmapPalette(lstCols)
                Return bmpPal
            End Get
        End Property
        Public Shared Property UseAltColors() As Boolean
            Get
                Return _useAltColors
            End Get
            Set(value As Boolean)
                ' A change syncs the menu tick when the menu exists and rebuilds CurrFont from the
                ' same font with the other table, so CurrFont must already be set; no
                ' UseAltColorChanged is raised here.
                If Not value.Equals(_useAltColors) Then
                    _useAltColors = value
                    If Not selmnuAltCol Is Nothing Then
                        selmnuAltCol.Checked = value
                    End If
                    CurrFont = New FntMgr.FontImgSet(CurrFont.Font, _useAltColors)
                End If
            End Set
        End Property
        Public Shared ReadOnly Property Colors() As System.Drawing.Color()
            Get
                ' IIf evaluates both arrays and returns Object, which is converted back to
                ' Color(); the result is the same array aColors returns.
                Return IIf(_useAltColors, aAlternateColors, aDefaultColors)
            End Get
        End Property
        ''' <summary>
        ''' Scans lstFonts and returns the first font whose FontID equals ef, or Nothing when none
        ''' does; the constructor relies on that Nothing to fall back to the first loaded font.
        ''' </summary>
        Public Function FindFontCharSet(ef As Integer) As FntMgr_FontCharSet
            Dim fntc As FntMgr_FontCharSet = Nothing
            For icnt As Integer = 0 To lstFonts.Count - 1
                If lstFonts(icnt).FontID = ef Then
                    fntc = lstFonts(icnt)
                    Exit For
                End If
            Next
            Return fntc
        End Function
        ''' <summary>
        ''' Returns every loaded font that passes all filters. A numeric argument left at -99
        ''' matches any value. The three patterns are case-insensitive regular expressions matched
        ''' anywhere in the text, so the default ".*" accepts everything. Example: width:=8,
        ''' Height:=16, NamePatt:="^thin" keeps 8×16 fonts whose name starts with thin in any case.
        ''' An invalid pattern makes the Regex constructor throw before any font is tested.
        ''' </summary>
        Public Function FinFontCharSets(Optional System As Integer = -99, Optional SubType As Integer = -99, Optional width As Integer = -99, Optional Height As Integer = -99, Optional NamePatt As String = ".*", Optional SystemNamePatt As String = ".*", Optional SubTypeNamePatt As String = ".*") As List(Of FntMgr_FontCharSet)
            Dim lstRet As New List(Of FntMgr_FontCharSet)
            Dim regName As New Regex(NamePatt, RegexOptions.IgnoreCase)
            Dim regSys As New Regex(SystemNamePatt, RegexOptions.IgnoreCase)
            Dim regSbTyp As New Regex(SubTypeNamePatt, RegexOptions.IgnoreCase)
            For Each f As FntMgr_FontCharSet In lstFonts
                Dim bGood As Boolean = True
                ' Each test runs only while bGood is still True, so the first failing filter
                ' settles the font; reordering the tests changes only the work done, not the
                ' result.
                If bGood And Not (f.System = System) And Not (System = -99) Then bGood = False
                If bGood And Not (f.SubFontID = SubType) And Not (SubType = -99) Then bGood = False
                If bGood And Not (f.FontWidth = width) And Not (width = -99) Then bGood = False
                If bGood And Not (f.FontHeight = Height) And Not (Height = -99) Then bGood = False
                If bGood And Not regName.IsMatch(f.FontName) Then bGood = False
                If bGood And Not regSys.IsMatch(f.SystemName) Then bGood = False
                If bGood And Not regSbTyp.IsMatch(f.SubTypeName) Then bGood = False
                If bGood Then lstRet.Add(f)
            Next
            Return lstRet
        End Function
        ''' <summary>
        ''' Removes only the index row and leaves the font file on disk; any error is discarded.
        ''' </summary>
        Public Shared Sub RemoveFontIndexDB(sID As String)
            Try
                DeleteAteFont(sID, False)
            Catch ex As Exception

            End Try
        End Sub
        Public Shared Sub UpdateFontIndexDB(fnt As ATEFont, Optional bForce As Boolean = False)
            ' Rewrites the font file and index row with images refreshed, discarding
            ' UpdateAteFont's result code.
            UpdateAteFont(fnt)
        End Sub
        ''' <summary>
        ''' Runs a COUNT query on every call; nothing is cached.
        ''' </summary>
        Public Shared Function FontIndexCount() As Integer
            Return AteFontsCount
        End Function
        ''' <summary>
        ''' Loads every available font and sets the active one. A value of f other than -1
        ''' preselects a font ID. On a first run with oSettings.SelFont at -1, the first row with
        ''' System 0, SubType 1 and size 8×16 replaces that choice and is saved to the settings.
        ''' Order matters: lstFonts, oSystems and oSubFonts must be filled and CurrFont set before
        ''' BuildToolMenu, which groups by them and ticks the current font.
        ''' </summary>
        Public Sub New(Optional mnu As ToolStripDropDownButton = Nothing, Optional f As Integer = -1)
            oSubFonts = New FntMgr_SubFonts
            oSystems = New FntMgr_Systems
            If Not f = -1 Then _selFont = f
            _toolMnu = mnu
            lstFonts = New System.Collections.Concurrent.ConcurrentBag(Of FntMgr_FontCharSet)
            ' @INSERTWHERE@ is replaced with nothing, so every font row is read. Rows arrive
            ' sorted descending by system name, subtype name, font name and size, which keeps each
            ' system's and subtype's rows together for the change detection below.
            Dim sSQL As String = "SELECT        CodePageFonts.id, CodePageFonts.FileName, CodePageFonts.Name, 
              CodePageFonts.Width, CodePageFonts.Height, CodePageFonts.System, 
              CodePageFonts.SubType, CodePageFonts.HardSpace,  CodePageFonts.EndMarker, 
              CodePageFonts.ShortName, SubTypes.Name AS SubTypeName, 
              Systems.Name AS SystemName, Systems.IconImage 
FROM          CodePageFonts 
INNER JOIN    SubTypes ON CodePageFonts.SubType = SubTypes.Id 
INNER JOIN    Systems ON CodePageFonts.System = Systems.Id 
@INSERTWHERE@ 
ORDER BY SystemName DESC, SubTypeName DESC, 
         CodePageFonts.Name DESC, CodePageFonts.Width DESC, CodePageFonts.Height DESC
".Replace("@INSERTWHERE@", "")
            ' The first row registers its system and subtype unless its IDs happen to equal these
            ' start values.
            Dim lastSysID As Integer = -4
            Dim lastSubTypeID As Integer = -99
            ' Uses the code-page connection string, not the ATE_FontIndex one that the ATE methods
            ' below use.
            Using SQLConn As SqlCeConnection = New SqlCeConnection(My.MySettings.Default("ATE_CodePageFontsIndexConnectionString"))
                SQLConn.Open()
                Dim cmd As New SqlCeCommand(sSQL, SQLConn)
                Using rd As SqlCeDataReader = cmd.ExecuteReader
                    While rd.Read()
                        ' A row whose font file is missing from CodePageFontsLocation is skipped
                        ' entirely: it adds no system, subtype or font.
                        If IO.File.Exists(IO.Path.Combine(oSettings.CodePageFontsLocation, rd("FileName"))) Then
                            ' A system is added only when its ID differs from the previous loaded
                            ' row's, relying on the ORDER BY to keep a system's rows adjacent.
                            If Not rd("System") = lastSysID Then
                                oSystems.AddItem(rd("System"), rd("SystemName"), MediaFiles.ByteArrayToBitmap(rd("IconImage")))
                                lastSysID = rd("System")
                            End If
                            ' The subtype tracker is not reset on a system change, so a subtype ID
                            ' that carries on from one system into the next is added only once.
                            If Not rd("SubType") = lastSubTypeID Then
                                oSubFonts.AddNew(rd("SubType"), rd("SubTypeName"))
                                lastSubTypeID = rd("SubType")
                            End If
                            ' Runs only while no font is saved in the settings; once a match sets
                            ' SelFont, later rows fail the first test, so the first matching row
                            ' in sort order wins and overrides f.
                            If oSettings.SelFont = -1 AndAlso rd("System") = 0 And rd("SubType") = 1 And rd("Width") = 8 And rd("Height") = 16 Then
                                oSettings.SelFont = rd("id")
                                _selFont = oSettings.SelFont
                                oSettings.Save()
                            End If
                            Dim fntb() As Byte = IO.File.ReadAllBytes(IO.Path.Combine(oSettings.CodePageFontsLocation, rd("FileName")))
                            ' The display name is the font name plus its size, e.g. name "Thin"
                            ' with 8 and 16 gives "Thin 8x16"; the raw file bytes are handed to
                            ' the font object.
                            Dim fntcs As New FntMgr_FontCharSet(fntb, rd("Name") & " " & rd("Width").ToString & "x" & rd("Height").ToString, rd("Width"), rd("Height"), rd("System"), rd("id"), rd("SubType"), rd("HardSpace"), rd("EndMarker"), rd("ShortName"), rd("SystemName"), rd("SubTypeName"))
                            lstFonts.Add(fntcs)
                        End If
                    End While
                    rd.Dispose()
                End Using
                cmd.Dispose()
                SQLConn.Close()
                SQLConn.Dispose()
            End Using
            aCharSets = New CharacterFKeys(Me)
            ' aCharSets is set from the ID in the settings, which can differ from _selFont when f
            ' was passed explicitly.
            aCharSets.SetChrs(oSettings.SelFont)
            ' FindFontCharSet returns Nothing when no loaded font has this ID; the first font of
            ' lstFonts is used then.
            Dim fntSel As FntMgr_FontCharSet = FindFontCharSet(_selFont)
            If fntSel Is Nothing Then fntSel = lstFonts.FirstOrDefault()
            ' With no font files loaded, FirstOrDefault also yields Nothing, so at least one font
            ' must load for FontImgSet to be built here.
            CurrFont = New FntMgr.FontImgSet(fntSel, _useAltColors)
            _Hardspace = CurrFont.Font.HardSpace
            _EndMarker = CurrFont.Font.EndMarker
            ' Menu building comes last because it compares each entry with CurrFont.Font.ID to
            ' tick the active font.
            If Not _toolMnu Is Nothing Then BuildToolMenu()
        End Sub
        ''' <summary>
        ''' Toggles the colour table from the menu or from UseAltColorSelect. The menu item's
        ''' Checked state is flipped first and then copied into _useAltColors, so selmnuAltCol must
        ''' already exist. CurrFont is rebuilt with the new colours before UseAltColorChanged fires,
        ''' so handlers that redraw already see them. The event is sent with a Nothing sender and
        ''' empty args.
        ''' </summary>
        Public Shared Sub UseAltColorClick(sender As Object, e As System.EventArgs)
            If AltColorSelecting = 0 Then
                AltColorSelecting = 1
                selmnuAltCol.Checked = Not selmnuAltCol.Checked
                _useAltColors = selmnuAltCol.Checked
                CurrFont = New FntMgr.FontImgSet(CurrFont.Font, _useAltColors)
                RaiseEvent UseAltColorChanged(Nothing, System.EventArgs.Empty)
                AltColorSelecting = 0
            End If
        End Sub
        Private Sub CodePageSelectClick(sender As Object, e As System.EventArgs)
            ' Tag holds the font ID stored by BuildToolMenu; clicking the already ticked font does
            ' nothing. The comparison is late-bound because sender is typed Object.
            If Not sender.Tag = CurrFont.Font.ID Then
                selmnuItem.Checked = False
                DirectCast(sender, ToolStripMenuItem).Checked = True
                selmnuItem = sender
                ' IDs are matched as text against Tag.ToString, so a font's ID and its menu Tag
                ' must print identically.
                Dim fntc As FntMgr_FontCharSet = lstFonts.ToList.Find(Function(x) x.ID.Equals(sender.Tag.ToString))
                mnuFont.Text = "System Font (" & Replace(fntc.ShortName, "_", " ") & ")"
                CurrFont = New FntMgr.FontImgSet(fntc, _useAltColors)
                _Hardspace = fntc.HardSpace
                _EndMarker = fntc.EndMarker
                ' Only CurrFont, the cached bytes, the menu ticks and aCharSets follow the click;
                ' _selFont and oSettings keep their earlier values.
                aCharSets.SetChrs(fntc.FontID)

                ' Raised after CurrFont is replaced, so handlers that redraw with CurrFont already
                ' get the new font.
                RaiseEvent SelectedFontChanged(Me, EventArgs.Empty)
            End If


        End Sub
        Public Shared Sub UseAltColorSelect(bOn As Boolean)
            ' Calls the click handler only when the state differs, so the menu tick, CurrFont and
            ' UseAltColorChanged all follow; an equal state does nothing.
            If Not bOn = UseAltColors Then UseAltColorClick(selmnuAltCol, EventArgs.Empty)
        End Sub
        ''' <summary>
        ''' Builds Code Page, then system, then subtype, then font submenus in lstFonts enumeration
        ''' order, and then adds the alternate-colour toggle. A new system or subtype submenu starts
        ''' whenever the ID differs from the previous font's. Each group therefore appears once only
        ''' when lstFonts yields its fonts consecutively.
        ''' </summary>
        Private Sub BuildToolMenu()
            Dim LastSysMnu As ToolStripMenuItem
            Dim iLastSysID As Integer = -1
            Dim LastSBFMnu As ToolStripMenuItem
            Dim iLastSBFID As Integer = -1
            mnuFont = _toolMnu.DropDownItems.Add("Code Page")
            mnuFont.Image = My.Resources.icoCPSel
            LastSysMnu = Nothing
            LastSBFMnu = Nothing
            Dim fntc As FntMgr_FontCharSet
            Dim mnu As ToolStripMenuItem
            Dim oSys As ComputerSystem
            For Each fntc In lstFonts
                If Not fntc.System = iLastSysID Then
                    ' oSystems is indexed with the system ID converted to a string.
                    oSys = oSystems(fntc.System.ToString)
                    ' Underscores in system names become spaces in the menu text.
                    LastSysMnu = mnuFont.DropDownItems.Add(Replace(oSys.Name, "_", " ", 1, -1, CompareMethod.Text))
                    If Not oSys.IconImage Is Nothing Then
                        LastSysMnu.Image = oSys.IconImage
                    End If
                    iLastSysID = fntc.System
                    ' Starting a system also opens its first subtype here, so the subtype check
                    ' below sees no change for this same font.
                    iLastSBFID = fntc.SubFontID
                    ' SubFontID -1 marks a font that has no subtype submenu; it is listed directly
                    ' under its system.
                    If iLastSBFID = -1 Then
                        LastSBFMnu = Nothing
                    Else
                        LastSBFMnu = LastSysMnu.DropDownItems.Add(oSubFonts(fntc.SubFontID))
                    End If
                End If
                If Not iLastSBFID = fntc.SubFontID Then
                    iLastSBFID = fntc.SubFontID
                    If iLastSBFID = -1 Then
                        LastSBFMnu = Nothing
                    Else
                        LastSBFMnu = LastSysMnu.DropDownItems.Add(oSubFonts(fntc.SubFontID))
                    End If
                End If
                mnu = Nothing
                If fntc.SubFontID = -1 Then
                    mnu = LastSysMnu.DropDownItems.Add(fntc.FontName)
                Else
                    ' Fonts with SubFontID 23 are labelled by font name; all other subtyped fonts
                    ' are labelled by size, such as "8x16".
                    If fntc.SubFontID = 23 Then
                        mnu = LastSBFMnu.DropDownItems.Add(fntc.FontName)
                    Else
                        mnu = LastSBFMnu.DropDownItems.Add(fntc.FontWidth.ToString & "x" & fntc.FontHeight.ToString)
                    End If
                End If
                ' Tag carries the ID that CodePageSelectClick matches; CheckOnClick is off because
                ' the handler sets and clears the ticks itself.
                mnu.Tag = fntc.ID
                mnu.CheckOnClick = False

                ' Ticks the entry for CurrFont and shows its short name in the Code Page item,
                ' e.g. ShortName "Thin_8" gives "System Font (Thin 8)". selmnuItem remembers the
                ' entry so the next pick can untick it.
                If fntc.ID = CurrFont.Font.ID Then
                    mnuFont.Text = "System Font (" & Replace(fntc.ShortName, "_", " ", 1, -1, CompareMethod.Text) & ")"
                    mnu.Checked = True
                    selmnuItem = mnu
                Else
                    mnu.Checked = False
                End If

                AddHandler mnu.Click, AddressOf CodePageSelectClick
            Next
            selmnuAltCol = _toolMnu.DropDownItems.Add("Use Alternate Colors")
            ' Ctrl+1 toggles the alternate colours through the shared UseAltColorClick.
            selmnuAltCol.ShortcutKeys = (CType((Keys.Control), Keys) Or Keys.D1)
            selmnuAltCol.Image = My.Resources.icoPalette
            AddHandler selmnuAltCol.Click, AddressOf UseAltColorClick

        End Sub
        ''' <summary>
        ''' Builds h rows, each an array of w new ScreenChar cells, held in an ArrayList and indexed
        ''' screen(row)(column); e.g. w=80, h=25 gives 25 arrays of 80 cells. The renderers below
        ''' read rows the same way.
        ''' </summary>
        Public Shared Function CreateNewScreen(w As Integer, h As Integer) As ArrayList
            Dim screen As ArrayList = New ArrayList(h)
            For I As Integer = 0 To h - 1
                Dim line() As ScreenChar = New ScreenChar(w - 1) {}
                screen.Add(line)
                For W1 As Integer = 0 To w - 1
                    screen(I)(W1) = New ScreenChar
                Next
            Next
            Return screen
        End Function
        ''' <summary>
        ''' Renders rows yoff to numlines-1 of scr into one bitmap, one font cell per character,
        ''' with an optional override font and palette. A numlines of -1 means all rows, and the
        ''' width comes from row 0. Example: 25 rows of 80 with yoff 5 and an 8×16 font put rows
        ''' 5–24 on a 640×320 image. Any exception is swallowed, and the bitmap as far as drawn is
        ''' returned, or Nothing if it was never created.
        ''' </summary>
        Public Function ScreenToImage(scr As ArrayList, Optional yoff As Integer = 0, Optional numlines As Long = -1, Optional ShowHardSpaces As Boolean = False, Optional CustomFont As FontImgSet = Nothing, Optional CustomPal As Color() = Nothing) As Image
            Dim bmp As Bitmap = Nothing
            Dim fi As FontImgSet = CurrFont
            Dim pal() As Color = aColors
            If Not CustomFont Is Nothing Then
                fi = CustomFont
            End If
            If Not CustomPal Is Nothing Then
                pal = CustomPal
            End If
            Try
                Dim lineswid As Integer = 0
                If numlines = -1 Then
                    numlines = scr.Count
                End If
                If numlines > 0 Then
                    lineswid = scr.Item(0).length
                End If
                ' A yoff at or past numlines gives a height of zero or less, which the Bitmap
                ' constructor rejects; the Catch then leaves the result Nothing.
                Dim linesht As Integer = numlines - yoff
                bmp = New Bitmap(lineswid * fi.Width, linesht * fi.Height, Imaging.PixelFormat.Format32bppArgb)
                Dim gr As Graphics = Graphics.FromImage(bmp)
                ' Hard-space hatch: waves in colour 7 at alpha 192 over a transparent background,
                ' created once for the whole image.
                Using brHS As HatchBrush = New HatchBrush(HatchStyle.Wave, Color.FromArgb(192, pal(7)), Color.Transparent)
                    For y As Long = yoff To numlines - 1
                        ' Each row's own upper bound is used, so a row shorter than row 0 is
                        ' simply drawn shorter, and anything beyond the bitmap width is clipped by
                        ' GDI+.
                        For x As Integer = 0 To UBound(scr(y), 1)
                            'Do Columns
                            Dim rect As New Rectangle(x * fi.Width, (y - yoff) * fi.Height, fi.Width, fi.Height)
                            ' This test uses character code 0, not the font's HardSpace byte that
                            ' DrawChar checks; such cells get background colour 0 plus the hatch
                            ' and no glyph.
                            If scr(y)(x).DosChar = 0 And ShowHardSpaces = True Then
                                Using brush As SolidBrush = New SolidBrush(pal(0))
                                    gr.FillRectangle(brush, rect)
                                End Using
                                gr.FillRectangle(brHS, rect)
                            Else
                                Using brush As SolidBrush = New SolidBrush(pal(scr(y)(x).BackColor))
                                    gr.FillRectangle(brush, rect)
                                End Using
                                ' fi(ForeColor) picks the glyph strip of that colour and
                                ' Bounds(DosChar) the glyph's rectangle within it; the strip's
                                ' background is transparent, so the fill above shows through.
                                gr.DrawImage(fi(scr(y)(x).ForeColor), rect, fi.Bounds(scr(y)(x).DosChar), GraphicsUnit.Pixel)
                            End If
                        Next
                    Next
                    brHS.Dispose()
                End Using
                gr.Dispose()
                gr = Nothing
            Catch ex As Exception

            End Try
            Return bmp
        End Function
        ''' <summary>
        ''' Renders the used part of a canvas through a per-call cache of character images keyed by
        ''' foreground, background and code, so CharToImage draws each combination once and later
        ''' cells just stamp it. The image is ColumnsUsed(True) by LinesUsed cells, e.g. 80×25 with
        ''' 8×16 gives 640×400. A flagged custom font sets the cell size and the glyphs. Colour
        ''' values must stay within 0–15 to index the cache.
        ''' </summary>
        Public Function AnsiCanvasToBitmap(scr As ICanvas, Optional nocolors As Boolean = False) As Bitmap
            Dim cellChar As Byte = 0
            Dim prevbackcolor As Byte = 0
            Dim bm As Bitmap = Nothing
            Dim fi As FntMgr.FontImgSet = CurrFont
            If scr.bHasCustomFnt = True Then
                fi = scr.CustomFont
            End If
            Dim charHt As Integer = fi.Height
            Dim charWid As Integer = fi.Width
            Dim w As Long = scr.ColumnsUsed(True)
            Dim x As Long
            Dim h As Long = scr.LinesUsed()
            Dim y As Long
            Dim lastx, lasty As Integer : lastx = 0 : lasty = 0
            Dim cellFore As Integer = 7
            Dim cellBack As Integer = 0
            Const esc As String = Chr(27)
            Dim imgw As Integer = (w * charWid)
            Dim imgh As Integer = (h * charHt)
            Dim charImages(15, 15, 255) As Bitmap        'Character images array
            Dim bmp As Bitmap = Nothing

            bm = New Bitmap(imgw, imgh, Imaging.PixelFormat.Format32bppArgb)
            Using g As Graphics = Graphics.FromImage(bm)
                g.Clear(Color.Black)
                For y = 0 To h - 1
                    For x = 0 To w - 1

                        cellChar = scr.oScreen(y)(x).DosChar
                        cellFore = scr.oScreen(y)(x).ForeColor
                        cellBack = scr.oScreen(y)(x).BackColor
                        bmp = charImages(cellFore, cellBack, cellChar)
                        If bmp Is Nothing Then
                            ' Padding 0 makes each image exactly one cell, so DrawImageUnscaled at
                            ' x*charWid, y*charHt tiles the images edge to edge.
                            bmp = CharToImage(cellChar, cellFore, cellBack, 0, If(scr.bHasCustomFnt, scr.CustomFont, Nothing), If(scr.bHasCustomPal, scr.CustomPal, Nothing))
                            charImages(cellFore, cellBack, cellChar) = bmp
                        End If
                        g.DrawImageUnscaled(bmp, New Point(x * charWid, y * charHt))
                    Next
                Next
            End Using
            ' The cached images are needed only while drawing and are disposed here; the returned
            ' bitmap already holds their pixels.
            For Each cb As Bitmap In charImages
                If Not cb Is Nothing Then cb.Dispose()
            Next
            charImages = Nothing
            Return bm
        End Function
        ''' <summary>
        ''' Same cache-and-stamp rendering as AnsiCanvasToBitmap, but always with CurrFont and the
        ''' current colour table.
        ''' </summary>
        Public Function DocumentToBitmap(scr As Document, Optional nocolors As Boolean = False) As Bitmap
            Dim cellChar As Byte = 0
            Dim prevbackcolor As Byte = 0
            Dim bm As Bitmap = Nothing
            Dim charHt As Integer = CurrFont.Height
            Dim charWid As Integer = CurrFont.Width
            Dim w As Long = scr.ColumnsUsed()
            Dim x As Integer
            Dim h As Long = scr.LinesUsed()
            Dim y As Integer
            Dim lastx, lasty As Integer : lastx = 0 : lasty = 0
            Dim cellFore As Integer = 7
            Dim cellBack As Integer = 0
            Const esc As String = Chr(27)
            Dim imgw As Integer = (w * charWid)
            Dim imgh As Integer = (h * charHt)
            Dim charImages(15, 15, 255) As Bitmap        'Character images array
            Dim bmp As Bitmap = Nothing

            ' The image measures ColumnsUsed by LinesUsed cells, while the loops walk the full
            ' Height and Width; cells that land beyond the image are clipped by GDI+.
            bm = New Bitmap(imgw, imgh, Imaging.PixelFormat.Format32bppArgb)
            Using g As Graphics = Graphics.FromImage(bm)
                g.Clear(Color.Black)
                For y = 0 To scr.Height - 1
                    For x = 0 To scr.Width - 1

                        cellChar = scr(y)(x).DosChar
                        cellFore = scr(y)(x).ForeColor
                        cellBack = scr(y)(x).BackColor
                        bmp = charImages(cellFore, cellBack, cellChar)
                        If bmp Is Nothing Then
                            bmp = CharToImage(cellChar, cellFore, cellBack, 0)
                            charImages(cellFore, cellBack, cellChar) = bmp
                        End If
                        g.DrawImageUnscaled(bmp, New Point(x * CurrFont.Width, y * CurrFont.Height))
                    Next
                Next
            End Using
            For Each cb As Bitmap In charImages
                If Not cb Is Nothing Then cb.Dispose()
            Next
            charImages = Nothing
            Return bm
        End Function
        ''' <summary>
        ''' Draws text in the current font, one cell per character, with each line below the
        ''' previous and padding pixels around the block. CR LF and lone CR are turned into LF
        ''' first. Example: "AB" &amp; vbCrLf &amp; "C" with an 8×16 font and padding 3 gives 2*8+6
        ''' = 22 by 2*16+6 = 38 pixels. Every glyph is taken from strip fc.
        ''' </summary>
        Public Function StringToImage(sText As String, Optional fc As Byte = 7, Optional bc As Byte = 0, Optional padding As Byte = 3) As Bitmap
            Dim CH As Byte
            sText = sText.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)

            Dim lstln() As String = Split(sText, vbLf)

            Dim iMaxLen As Integer = 0
            For I As Integer = 0 To lstln.Length - 1
                If lstln(I).Length > iMaxLen Then
                    iMaxLen = lstln(I).Length
                End If
            Next
            Dim oBmp As Bitmap = New Bitmap(CInt((CurrFont.Width * iMaxLen) + (padding * 2)), CInt((lstln.Length * CurrFont.Height) + (padding * 2)), Imaging.PixelFormat.Format32bppArgb)
            Dim G As Graphics = Graphics.FromImage(oBmp)
            ' Only bc 0–7 fills the background; any other bc leaves the new ARGB bitmap
            ' transparent.
            If bc < 8 Then
                G.Clear(aColors(bc))
            End If
            Dim x As Long = padding
            Dim Y As Long = padding
            Dim img As Image = CurrFont.Item(fc)
            For idx As Integer = 0 To lstln.Length - 1
                sText = lstln(idx)
                For C1 As Long = 1 To sText.Length
                    ' Asc gives the character's code in the current code page, which is used
                    ' directly as the glyph index.
                    CH = Asc(Mid(sText, C1, 1))
                    G.DrawImage(img, New RectangleF(x, Y, CurrFont.Bounds(CH).Width, CurrFont.Bounds(CH).Height), CurrFont.Bounds(CH), GraphicsUnit.Pixel)
                    x += CurrFont.Width
                Next
                x = padding
                Y += CurrFont.Height
            Next
            G.Dispose()
            G = Nothing
            Return oBmp
        End Function
        ''' <summary>
        ''' Returns one character as a bitmap of the font cell plus padding on each side, e.g. 8×16
        ''' with padding 3 gives 14×22. bc 0–15 fills with that palette colour, 255 with translucent
        ''' white and 250 with translucent black. Any other value leaves the background transparent.
        ''' </summary>
        Public Function CharToImage(cr As Byte, Optional fc As Byte = 7, Optional bc As Byte = 0, Optional padding As Byte = 3, Optional CustomFont As FontImgSet = Nothing, Optional CustomPal As Color() = Nothing) As Bitmap
            Dim fnt As FontImgSet = CurrFont
            Dim pal() As Color = aColors
            If Not CustomFont Is Nothing Then
                fnt = CustomFont
            End If
            If Not CustomPal Is Nothing Then
                pal = CustomPal
            End If
            Dim oBmp As Bitmap = New Bitmap(CInt(fnt.Width + padding * 2), CInt(fnt.Height + padding * 2), Imaging.PixelFormat.Format32bppArgb)
            Using G As Graphics = Graphics.FromImage(oBmp)
                If bc < 16 Then
                    G.Clear(pal(bc))
                ElseIf bc = 255 Then
                    G.Clear(Color.FromArgb(192, 255, 255, 255))
                ElseIf bc = 250 Then
                    G.Clear(Color.FromArgb(192, 0, 0, 0))
                End If
                ' The glyph is taken from strip fc, whose empty pixels are transparent, so the
                ' clear colour shows around it.
                G.DrawImage(fnt.Item(fc), New RectangleF(padding, padding, fnt.Bounds(cr).Width, fnt.Bounds(cr).Height), fnt.Bounds(cr), GraphicsUnit.Pixel)
            End Using
            Return oBmp
        End Function
        ''' <summary>
        ''' Paints one character at pixel x, y on the caller's Graphics, sized by the glyph's
        ''' bounds. When DrawHardSpaces is set and cr equals the font's HardSpace byte, only a grey
        ''' hatch is painted, with no background and no glyph. Otherwise the background follows the
        ''' same 0–15, 255 and 250 rules as CharToImage before the glyph of colour fc is drawn.
        ''' </summary>
        Public Sub DrawChar(ByRef g As Graphics, cr As Byte, fc As Byte, bc As Byte, x As Long, y As Long, Optional DrawHardSpaces As Boolean = False, Optional blink As Boolean = False, Optional CustomFont As FontImgSet = Nothing, Optional CustomPal As Color() = Nothing)
            Dim fnt As FontImgSet = CurrFont
            Dim pal() As Color = aColors
            If Not CustomFont Is Nothing Then
                fnt = CustomFont
            End If
            If Not CustomPal Is Nothing Then
                pal = CustomPal
            End If
            Dim rect As New Rectangle(x, y, CInt(fnt.Bounds(cr).Width), CInt(fnt.Bounds(cr).Height))
            If cr = fnt.Font.HardSpace And DrawHardSpaces = True Then
                Using brHS As HatchBrush = New HatchBrush(HatchStyle.Wave, Color.FromArgb(192, 128, 128, 128), Color.Transparent)
                    g.FillRectangle(brHS, rect)
                    brHS.Dispose()
                End Using
            Else
                If bc < 16 Then
                    Using brush As SolidBrush = New SolidBrush(pal(bc))
                        g.FillRectangle(brush, rect)
                    End Using
                ElseIf bc = 255 Then
                    Using b As SolidBrush = New SolidBrush(Color.FromArgb(192, 255, 255, 255))
                        g.FillRectangle(b, rect)
                    End Using
                ElseIf bc = 250 Then
                    Using b As SolidBrush = New SolidBrush(Color.FromArgb(192, 0, 0, 0))
                        g.FillRectangle(b, rect)
                    End Using
                End If

                g.DrawImage(fnt.Item(fc), rect, fnt.Bounds(cr), GraphicsUnit.Pixel)
            End If
        End Sub
        ''' <summary>
        ''' Progress events of RefreshFontsIndexDB; they are shared so listeners can subscribe
        ''' without an instance, and the Trigger methods below let other code raise some of them.
        ''' </summary>
        Public Shared Event DBRefresh_Started()
        Public Shared Event DBRefresh_FileCheckProcess(CurrentIndex As Integer, TotalIndex As Integer)
        Public Shared Event DBRefresh_FileCheckDeleteFont(CurrentIndex As Integer, TotalIndex As Integer, FontCLSID As String)
        Public Shared Event DBRefresh_Step1Finished()
        Public Shared Event DBRefresh_Finished()
        Public Shared Event DBRefresh_FontCheckUpdateFont(CurrentIndex As Integer, TotalIndex As Integer, FontCLSID As String, Name As String)
        Public Shared Event DBRefresh_FontCheckAddFont(CurrentIndex As Integer, TotalIndex As Integer, FontCLSID As String, Name As String)
        Public Shared Sub TriggerDBRefreshStarted()
            RaiseEvent DBRefresh_Started()
        End Sub
        Public Shared Sub TriggerDBRefreshStep1Finished()
            RaiseEvent DBRefresh_Step1Finished()
        End Sub
        Public Shared Sub TriggerDBRefreshFinished()
            RaiseEvent DBRefresh_Finished()
        End Sub
        Public Shared Sub TriggerDBRefreshFileCheckProcess(curr As Integer, total As Integer)
            RaiseEvent DBRefresh_FileCheckProcess(curr, total)
        End Sub
        ''' <summary>
        ''' Created on first read and then kept; this property never opens or closes it.
        ''' </summary>
        Private Shared _CodePageFontsConn As SqlCeConnection = Nothing
        Public Shared ReadOnly Property CodePageFontsConn() As SqlCeConnection
            Get
                If _CodePageFontsConn Is Nothing Then _CodePageFontsConn = New SqlCeConnection(My.MySettings.Default("ATE_CodePageFontsIndexConnectionString"))
                Return _CodePageFontsConn
            End Get
        End Property
        ''' <summary>
        ''' Counts index rows over its own connection; returns 0 when the query yields no row.
        ''' </summary>
        Public Shared ReadOnly Property AteFontsCount() As Integer
            Get
                Dim sSQL As String
                sSQL = "SELECT COUNT([ID]) As [NumFonts] FROM [Index]"
                Dim iVal As Integer = 0
                Using SQLConn As SqlCeConnection = New SqlCeConnection(My.MySettings.Default("ATE_FontIndexConnectionString"))
                    If SQLConn.State = ConnectionState.Closed Then
                        SQLConn.Open()
                    End If
                    Using cmd As New SqlCeCommand(sSQL, SQLConn)
                        Using rdr As SqlCeDataReader = cmd.ExecuteReader
                            While rdr.Read()
                                iVal = rdr("NumFonts")
                            End While
                            rdr.Dispose()
                        End Using
                        cmd.Dispose()
                    End Using
                    SQLConn.Close()
                    SQLConn.Dispose()
                End Using
                Return iVal
            End Get
        End Property
        ''' <summary>
        ''' The object overloads return 0 for Nothing, while the string overload returns -1 when no
        ''' row matches; UpdateAteFont tests for a value above 0, so it treats both as absent.
        ''' </summary>
        Public Shared Function AteFontExists(Fnt As AnsiFont) As Integer
            If Not Fnt Is Nothing Then
                Return AteFontExists(Fnt.ID)
            End If
            Return 0
        End Function
        Public Shared Function AteFontExists(ATE As ATEFont) As Integer
            If Not ATE Is Nothing Then
                Return AteFontExists(ATE.ID)
            End If
            Return 0
        End Function
        ''' <summary>
        ''' Returns the ID of the matching row, or of the last row read when several share the
        ''' CLSID.
        ''' </summary>
        Public Shared Function AteFontExists(sCLSID As String) As Integer
            Dim iRetVal As Integer = -1
            Dim sSQL As String
            sSQL = "SELECT [ID] FROM [Index] WHERE [CLSID] = @clsid"
            Using SQLConn As SqlCeConnection = New SqlCeConnection(My.MySettings.Default("ATE_FontIndexConnectionString"))
                If SQLConn.State = ConnectionState.Closed Then
                    SQLConn.Open()
                End If
                Using cmd As New SqlCeCommand(sSQL, SQLConn)
                    cmd.Parameters.AddWithValue("@clsid", sCLSID)
                    Using rdr As SqlCeDataReader = cmd.ExecuteReader
                        While rdr.Read()
                            iRetVal = rdr("ID")
                        End While
                        rdr.Dispose()
                    End Using
                    cmd.Dispose()
                End Using
                SQLConn.Close()
                SQLConn.Dispose()
            End Using
            Return iRetVal
        End Function
        ''' <summary>
        ''' Writes the font file, then inserts or updates its index row. It returns -4 when ATE is
        ''' Nothing, the file write fails or the database step throws. An update returns minus the
        ''' rows changed, usually -1, and a one-row insert returns the highest ID in the table. Any
        ''' other insert returns the zero or negative value AteFontExists gave. A later database
        ''' failure still leaves the written file on disk.
        ''' </summary>
        Public Shared Function UpdateAteFont(ATE As ATEFont, Optional UpdateImages As Boolean = True) As Integer
            Dim iRetVal As Integer = -4
            If Not ATE Is Nothing Then
                Dim sSql As String = ""
                Dim sSqlNoImages As String = ""
                Dim eMethod As eDBUpdateMethod = eDBUpdateMethod.Undetermined
                Dim sFN As String = ATEFont.GetFontFileName(ATE.ID)
                Try
                    ATE.WriteFontFile(sFN)
                Catch ex As Exception
                    ' A failed file write shows a message box and returns before the index is
                    ' touched.
                    MsgBox("Unable to Save ANSI Font File at '" & sFN & "'", , "Error")
                    Return -4
                End Try
                iRetVal = AteFontExists(ATE)
                If iRetVal > 0 Then
                    eMethod = eDBUpdateMethod.Update
                    sSql = "Update [Index] Set [Name] = @name, [CreatedBy] = @createdby, [DateCreated] = @datecreated, " & _
                                " [DateChanged] = @datechanged, [FontTyp] = @fonttyp, [CharList] = @charlist, " & _
                                " [SmallPreview] = @smallpreview, [PreviewImage] = @previewimage " & _
                                "WHERE [CLSID] = @clsid; "
                    sSqlNoImages = "Update [Index] Set [Name] = @name, [CreatedBy] = @createdby, [DateCreated] = @datecreated, " & _
                                " [DateChanged] = @datechanged, [FontTyp] = @fonttyp, [CharList] = @charlist " & _
                                "WHERE [CLSID] = @clsid; "
                Else
                    eMethod = eDBUpdateMethod.Insert
                    sSql = " INSERT INTO [Index] ([Name], [CreatedBy], [DateCreated], [DateChanged], [FontTyp], " & _
                " [CharList], [CLSID], [SmallPreview], [PreviewImage])" & _
                " VALUES (@name, @createdby, " & _
                " @datecreated, @datechanged, @fonttyp, @charlist, @clsid, @smallpreview, @previewimage); "
                End If
                ' The name is trimmed, inner runs of spaces are collapsed pair by pair, and the
                ' result is cut to 25 characters; e.g. "  Big   Font " becomes "Big Font".
                Dim sName As String = ATE.Name.Trim
                Do While InStr(sName, "  ") > 0
                    sName = Replace(sName, "  ", " ")
                Loop
                If sName.Length > 25 Then sName = Left(sName, 25)
                Dim bPreview() As Byte = {}
                Dim bSMPreview() As Byte = {}
                Dim bProblem As Boolean = False
                ' Images are built for every insert and for updates when UpdateImages is True; an
                ' update with UpdateImages False, or any image failure, is flagged as a problem.
                If eMethod = eDBUpdateMethod.Insert Or UpdateImages = True Then
                    Try
                        bSMPreview = MediaFiles.BitmapToByteArray(ATE.SmallPreviewImage)
                    Catch ex As Exception
                        bProblem = True
                    End Try
                    Try
                        bPreview = MediaFiles.BitmapToByteArray(ATE.CreatePreviewImage())
                    Catch ex As Exception
                        bProblem = True
                    End Try
                Else
                    bProblem = True
                End If
                ' A flagged update switches to the statement without image columns, so the stored
                ' previews stay as they were. An insert keeps its statement and binds whatever
                ' arrays it has, which are empty after a failure.
                If bProblem And eMethod = eDBUpdateMethod.Update Then sSql = sSqlNoImages
                Try
                    Using SQLConn As SqlCeConnection = New SqlCeConnection(My.MySettings.Default("ATE_FontIndexConnectionString"))
                        If SQLConn.State = ConnectionState.Closed Then
                            SQLConn.Open()
                        End If
                        Using cmd As New SqlCeCommand(sSql, SQLConn)
                            cmd.Parameters.Add("@name", sName)
                            cmd.Parameters.Add("@createdby", ATE.CreatedBy)
                            ' Dates are stored as "u" text (yyyy-MM-dd HH:mm:ssZ), which
                            ' GetATEFontFL reads back into Date fields.
                            cmd.Parameters.Add("@datecreated", ATE.DateCreated.ToString("u"))
                            cmd.Parameters.Add("@datechanged", ATE.DateChanged.ToString("u"))
                            cmd.Parameters.Add("@fonttyp", ATE.FontType.ToString.ToUpper)
                            cmd.Parameters.Add("@charlist", ATE.CharList)
                            ' Mirrors the choice of statement above, so the image parameters are
                            ' bound exactly when the statement names them.
                            If bProblem = False Or eMethod = eDBUpdateMethod.Insert Then
                                cmd.Parameters.Add("@smallpreview", bSMPreview)
                                cmd.Parameters.Add("@previewimage", bPreview)
                            End If
                            cmd.Parameters.Add("@clsid", ATE.ID)
                            cmd.CommandTimeout = 0
                            If eMethod = eDBUpdateMethod.Update Then
                                ' Negated so callers can tell an update, 0 or less, from an
                                ' insert, which returns a positive ID.
                                iRetVal = cmd.ExecuteNonQuery * -1
                            Else
                                Dim rVal As Integer = cmd.ExecuteNonQuery
                                If rVal = 1 Then
                                    ' The new row's ID is taken as the table's Max(ID), read on
                                    ' the same connection right after the insert.
                                    sSql = "Select Max(ID) as [ID] from [Index]"
                                    Dim cmd2 As New SqlCeCommand(sSql, SQLConn)
                                    iRetVal = cmd2.ExecuteScalar()
                                    cmd2.Dispose()
                                End If
                            End If
                            cmd.Dispose()
                        End Using
                        SQLConn.Close()
                        SQLConn.Dispose()
                    End Using
                Catch ex As Exception
                    iRetVal = -4
                End Try
            End If
            Return iRetVal
        End Function
        ''' <summary>
        ''' A Nothing font returns False without touching the database or the disk.
        ''' </summary>
        Public Shared Function DeleteAteFont(ATE As ATEFont, Optional DeletePhysicalFile As Boolean = True) As Boolean
            If Not ATE Is Nothing Then
                Return DeleteAteFont(ATE.ID, DeletePhysicalFile)
            End If
            Return False
        End Function
        ''' <summary>
        ''' Deletes the index row for sID and, by default, the font file. It returns True only when
        ''' exactly one row was removed; database errors are swallowed and give False. The file is
        ''' still deleted when the row delete fails, and a file delete error is ignored. An empty
        ''' sID does nothing.
        ''' </summary>
        Public Shared Function DeleteAteFont(sID As String, Optional DeletePhysicalFile As Boolean = True) As Boolean
            Dim bRetVal As Boolean = False
            If Not sID = "" Then
                Dim sSQL As String = "DELETE FROM [Index] WHERE (([CLSID] = @clsid))"
                Try
                    Using SQLConn As SqlCeConnection = New SqlCeConnection(My.MySettings.Default("ATE_FontIndexConnectionString"))
                        If SQLConn.State = ConnectionState.Closed Then
                            SQLConn.Open()
                        End If
                        Using cmd As New SqlCeCommand(sSQL, SQLConn)
                            cmd.Parameters.AddWithValue("@clsid", sID)
                            cmd.CommandTimeout = 0
                            Dim rVal As Integer = cmd.ExecuteNonQuery
                            If rVal = 1 Then
                                bRetVal = True
                            End If
                            cmd.Dispose()
                        End Using
                        SQLConn.Close()
                        SQLConn.Dispose()
                    End Using
                Catch ex As Exception

                End Try
                If DeletePhysicalFile = True Then
                    Dim sFN As String = ATEFont.GetFontFileName(sID)
                    If IO.File.Exists(sFN) Then
                        Try
                            IO.File.Delete(sFN)
                        Catch ex As Exception

                        End Try
                    End If
                End If
            End If
            Return bRetVal
        End Function
        ''' <summary>
        ''' Reads one index row into an ATEFL; returns Nothing when no row matches or the query
        ''' throws, and the last row wins if several match.
        ''' </summary>
        Public Shared Function GetATEFontFL(sID As String) As ATEFL
            Dim retFL As ATEFL = Nothing
            Dim sSQL As String = "SELECT [Name], [CreatedBy], [DateCreated], [DateChanged], [FontTyp], [CharList] FROM [Index] WHERE (([CLSID] = @clsid))"
            Try
                Using SQLConn As SqlCeConnection = New SqlCeConnection(My.MySettings.Default("ATE_FontIndexConnectionString"))
                    If SQLConn.State = ConnectionState.Closed Then
                        SQLConn.Open()
                    End If
                    Using cmd As New SqlCeCommand(sSQL, SQLConn)
                        cmd.Parameters.AddWithValue("@clsid", sID)
                        cmd.CommandTimeout = 0
                        Using rd As SqlCeDataReader = cmd.ExecuteReader
                            While rd.Read()
                                retFL = New ATEFL
                                retFL.sID = sID
                                retFL.sName = rd("Name")
                                retFL.sCreatedBy = rd("CreatedBy")
                                retFL.dCreated = rd("DateCreated")
                                retFL.dUpdated = rd("DateChanged")
                                ' FontTyp is compared in upper case, matching the upper-case text
                                ' UpdateAteFont writes; any value other than ANSIFONT maps to
                                ' FT_ANSIIMAGE.
                                retFL.eTyp = IIf(rd("FontTyp").ToString.ToUpper = "ANSIFONT", eAnsiFontTypes.FT_ANSIFONT, eAnsiFontTypes.FT_ANSIIMAGE)
                                retFL.sChars = rd("CharList")
                            End While
                            rd.Dispose()
                        End Using
                        cmd.Dispose()
                    End Using
                    SQLConn.Close()
                    SQLConn.Dispose()
                End Using
            Catch ex As Exception
                retFL = Nothing
            End Try
            Return retFL
        End Function
        ''' <summary>
        ''' Returns a font's large preview. In Default mode the settings decide, and realtime
        ''' previews skip the cache. The cache path returns the stored image when a row exists. With
        ''' no row, or when the query throws, it builds the preview from the font file and writes it
        ''' back through UpdateAteFont. A row whose image converts to Nothing returns Nothing
        ''' without a rebuild. A missing file or a failed read leaves the result Nothing.
        ''' </summary>
        Public Shared Function GetPreviewImage(sID As String, Optional usecache As eYesNoDefault = eYesNoDefault.Default) As Bitmap
            If usecache = eYesNoDefault.Default Then usecache = IIf(oSettings.RealtimeFontsPreview = True, eYesNoDefault.No, eYesNoDefault.Yes)
            Dim bmpThumb As Image = Nothing
            Dim bComputeNew As Boolean = False
            If usecache = eYesNoDefault.Yes Then
                Dim sSQL As String = "SELECT [PreviewImage] FROM [Index] WHERE (([CLSID] = @clsid))"
                Try
                    Using SQLConn As SqlCeConnection = New SqlCeConnection(My.MySettings.Default("ATE_FontIndexConnectionString"))
                        If SQLConn.State = ConnectionState.Closed Then
                            SQLConn.Open()
                        End If
                        Using cmd As New SqlCeCommand(sSQL, SQLConn)
                            cmd.Parameters.AddWithValue("@clsid", sID)
                            cmd.CommandTimeout = 0
                            Using rd As SqlCeDataReader = cmd.ExecuteReader
                                bComputeNew = True
                                While rd.Read()
                                    bmpThumb = MediaFiles.ByteArrayToBitmap(rd("PreviewImage"))
                                    bComputeNew = False
                                End While
                                rd.Dispose()
                            End Using
                            cmd.Dispose()
                        End Using
                        SQLConn.Close()
                        SQLConn.Dispose()
                    End Using
                    If Not bmpThumb Is Nothing Then
                        Return bmpThumb
                    End If
                Catch ex As Exception
                    bComputeNew = True
                End Try
            Else
                bComputeNew = True
            End If
            If bComputeNew = True Then
                Dim sFN As String = ATEFont.GetFontFileName(sID)
                If IO.File.Exists(sFN) Then
                    Dim ATE As New ATEFont
                    Try
                        ATE.ReadFontFile(sFN)
                        bmpThumb = ATE.CreatePreviewImage(False)
                        ATE.PreviewImage = bmpThumb
                        ' UpdateAteFont also rewrites the font file and stores freshly built
                        ' preview images, so the next cached read finds a row.
                        UpdateAteFont(ATE)
                    Catch ex As Exception

                    End Try
                End If
            End If
            Return bmpThumb
        End Function
        ''' <summary>
        ''' Brings the ATE index in line with the font collection in two passes and raises progress
        ''' events throughout. Pass 1 removes rows whose font file is gone. Pass 2 adds or updates
        ''' rows for .ATEF files in FontsCollectionPath. An error ends pass 1 silently, and pass 2
        ''' still runs.
        ''' </summary>
        Public Shared Sub RefreshFontsIndexDB()
            RaiseEvent DBRefresh_Started()
            Dim sClsId As String = ""
            Dim sFN As String = ""
            Dim iFNCnt As Integer = 0
            ' Counted before the scan starts, so the total stays fixed while rows are deleted
            ' during it.
            Dim iFileTotal As Integer = AteFontsCount
            Dim sSQL As String = "SELECT [CLSID], [Name] FROM [Index] Order by [Name]"
            Try
                Using SQLConn As SqlCeConnection = New SqlCeConnection(My.MySettings.Default("ATE_FontIndexConnectionString"))
                    If SQLConn.State = ConnectionState.Closed Then
                        SQLConn.Open()
                    End If
                    Using cmd As New SqlCeCommand(sSQL, SQLConn)
                        cmd.CommandTimeout = 0
                        Using rd As SqlCeDataReader = cmd.ExecuteReader
                            While rd.Read()
                                iFNCnt += 1
                                sClsId = rd("CLSID")
                                sFN = ATEFont.GetFontFileName(sClsId)
                                If Not IO.File.Exists(sFN) Then
                                    ' The delete runs as a second command on the same connection
                                    ' while the reader is still open.
                                    sSQL = "DELETE FROM [Index] WHERE (([CLSID] = @clsid))"
                                    Using cmd2 As New SqlCeCommand(sSQL, SQLConn)
                                        cmd2.Parameters.AddWithValue("@clsid", sClsId)
                                        cmd2.CommandTimeout = 0
                                        cmd2.ExecuteNonQuery()
                                        cmd2.Dispose()
                                    End Using
                                    RaiseEvent DBRefresh_FileCheckDeleteFont(iFNCnt, iFileTotal, sClsId)
                                End If
                                ' Raised for every row, whether it was deleted or not.
                                RaiseEvent DBRefresh_FileCheckProcess(iFNCnt, iFileTotal)
                            End While
                            rd.Dispose()
                        End Using
                        cmd.Dispose()
                    End Using
                    SQLConn.Close()
                    SQLConn.Dispose()
                End Using
            Catch ex As Exception

            End Try
            RaiseEvent DBRefresh_Step1Finished()
            Dim FRoot As New IO.DirectoryInfo(oSettings.FontsCollectionPath)
            iFNCnt = 0
            If FRoot.Exists Then
                Dim fis() As IO.FileInfo = FRoot.GetFiles
                ' From here the total is the count of all files in the folder, including files
                ' that are not .ATEF, and each of them raises a progress event.
                iFileTotal = fis.Length()
                For Each fi As IO.FileInfo In fis
                    iFNCnt += 1
                    If fi.Extension.ToUpper = ".ATEF" Then
                        Dim sAteFontInCollectionFile As String = fi.FullName
                        Dim sAteFontClsId As String = ""
                        ' Only names exactly 40 characters long qualify, and characters 4 to 35
                        ' are taken as the ID; e.g. a 3-character prefix, 32 ID characters and
                        ' ".atef" make 40.
                        If fi.Name.Length = 40 Then
                            sAteFontClsId = Mid(fi.Name, 4, 32)
                        End If
                        If Not sAteFontClsId = "" Then
                            Dim fntATE As New ATEFont
                            Try
                                fntATE.ReadFontFile(fi.FullName)
                            Catch ex As Exception
                                fntATE = Nothing
                            End Try
                            If Not fntATE Is Nothing Then
                                ' The index is looked up by the ID stored inside the file; the ID
                                ' taken from the file name only gates this check and labels the
                                ' events.
                                Dim flAteFont As ATEFL = GetATEFontFL(fntATE.ID)
                                Dim dbWrite As Boolean = False
                                Dim sATEFontName As String = fntATE.Name.Trim
                                If Not flAteFont Is Nothing Then
                                    ' A row is rewritten only when DateDiff reports a positive
                                    ' number of whole minutes from the indexed DateChanged to the
                                    ' file's; an equal or earlier file date leaves the row alone.
                                    Dim dMins As Long = DateDiff(DateInterval.Minute, flAteFont.dUpdated, fntATE.DateChanged)
                                    If dMins > 0 Then
                                        RaiseEvent DBRefresh_FontCheckUpdateFont(iFNCnt, iFileTotal, sAteFontClsId, sATEFontName)
                                        dbWrite = True
                                    End If
                                Else
                                    RaiseEvent DBRefresh_FontCheckAddFont(iFNCnt, iFileTotal, sAteFontClsId, sATEFontName)
                                    dbWrite = True
                                End If
                                If dbWrite Then
                                    ' UpdateAteFont also rewrites the file that was just read, to
                                    ' the path derived from its ID.
                                    UpdateAteFont(fntATE)
                                End If
                            End If
                        End If
                    End If
                    RaiseEvent DBRefresh_FileCheckProcess(iFNCnt, iFileTotal)
                Next
            End If
            RaiseEvent DBRefresh_Finished()
        End Sub
        ''' <summary>
        ''' Lists the ADO.NET provider factories known to the process: each row is written to the
        ''' console as tab-separated values, and the table is returned.
        ''' </summary>
        Public Shared Function GetProviderFactoryClasses() As DataTable
            Dim col As DataColumn
            Dim row As DataRow
            Dim table As DataTable = DbProviderFactories.GetFactoryClasses()
            Dim sRow As String = ""

            For Each row In table.Rows
                For Each col In table.Columns
                    If Not sRow = "" Then sRow &= vbTab
                    sRow &= row(col)
                Next
                Console.WriteLine(sRow)
                sRow = ""
            Next
            Return table
        End Function

        ''' <summary>
        ''' Holds one image per colour index 0–15, each a strip of every glyph placed side by side,
        ''' so Item(colour) together with Bounds(code) locates one glyph; Font keeps the source
        ''' character set.
        ''' </summary>
        Public Class FontImgSet
            Inherits List(Of Image)

            Public Property Font As FntMgr_FontCharSet = Nothing
            Public ReadOnly Property FontName() As String
                Get
                    If Not _Font Is Nothing Then
                        Return _Font.FontName
                    End If
                    Return Nothing
                End Get
            End Property
            ''' <summary>
            ''' Falls back to 16 pixels high and 8 wide when no font is set.
            ''' </summary>
            Public ReadOnly Property Height() As Byte
                Get
                    If Not _Font Is Nothing Then
                        Return _Font.FontHeight
                    End If
                    Return 16
                End Get
            End Property
            Public ReadOnly Property Width() As Byte
                Get
                    If Not _Font Is Nothing Then
                        Return _Font.FontWidth
                    End If
                    Return 8
                End Get
            End Property
            ''' <summary>
            ''' One rectangle per code 0–255 at x = code × width; e.g. code 65 in an 8-wide font is
            ''' (520, 0, 8, height).
            ''' </summary>
            Public Property Bounds As List(Of RectangleF) = New List(Of RectangleF)

            ''' <summary>
            ''' Builds the 16 strips from the font's bytes with the chosen table, or with custpal,
            ''' which takes precedence when given. f must not be Nothing, since both steps read it.
            ''' Bounds always gets 256 entries, whatever glyph count the bytes declare.
            ''' </summary>
            Public Sub New(f As FntMgr_FontCharSet, bUseAlt As Boolean, Optional custpal As Color() = Nothing)
                _Font = f
                Dim I As Integer = 0
                AddRange(ProcessFntFileSet(_Font.FontBits, bUseAlt, custpal))
                For I = 0 To 255
                    Bounds.Add(New RectangleF(I * f.FontWidth, 0, f.FontWidth, f.FontHeight))
                Next
            End Sub

            ''' <summary>
            ''' Decodes the bitmap font and paints one 4-bit strip per colour. The bytes hold width,
            ''' height and glyph count as little-endian 16-bit words, then each glyph's rows from
            ''' top to bottom, width/8 bytes per row. Example: 8×16 with 256 glyphs takes 6 + 256×16
            ''' = 4102 bytes. Reading past the end yields 0 instead of failing.
            ''' </summary>
            Private Function ProcessFntFileSet(fntBytes() As Byte, Optional usealtcol As Boolean = False, Optional custpal As Color() = Nothing) As List(Of Bitmap)
                Dim lstRet As New List(Of Bitmap)
                Dim lstChars As New List(Of Byte(,))
                Dim pal, palBlk As Imaging.ColorPalette
                ' In pal, index 0 is transparent and the rest are opaque. palBlk swaps the roles
                ' of 0 and 7, making 0 opaque and 7 transparent, so the colour-0 strip can draw
                ' its glyphs in colour 0 over a transparent index 7.
                If custpal Is Nothing Then
                    If Not usealtcol Then
                        pal = BuildMSDOSAnsiColorsPalette()
                        palBlk = BuildMSDOSAnsiColorsPalette()
                        palBlk.Entries(0) = Color.FromArgb(255, FntMgr.aDefaultColors(0))
                        palBlk.Entries(7) = Color.FromArgb(0, FntMgr.aDefaultColors(7))
                    Else
                        pal = BuildAltMSDOSAnsiColorsPalette()
                        palBlk = BuildAltMSDOSAnsiColorsPalette()
                        palBlk.Entries(0) = Color.FromArgb(255, FntMgr.aAlternateColors(0))
                        palBlk.Entries(7) = Color.FromArgb(0, FntMgr.aAlternateColors(7))
                    End If
                Else
                    pal = BuildCustomAnsiColorsPalette(custpal)
                    palBlk = BuildCustomAnsiColorsPalette(custpal)
                    palBlk.Entries(0) = Color.FromArgb(255, custpal(0))
                    palBlk.Entries(7) = Color.FromArgb(0, custpal(7))
                End If
                Dim bFore As Byte = 7
                Dim bBack As Byte = 0
                Dim lPos As Long = 0
                Dim iCharW As Integer = 0
                Dim iCharH As Integer = 0
                Dim iCharCnt As Integer = 0
                iCharW = GetWordLE(fntBytes, lPos)
                iCharH = GetWordLE(fntBytes, lPos)
                iCharCnt = GetWordLE(fntBytes, lPos)
                For iChr As Integer = 0 To iCharCnt - 1
                    ' One two-dimensional array per glyph, rows by bytes; for width 8 that is
                    ' iCharH rows of one byte.
                    Dim aChr(iCharH - 1, CInt(iCharW / 8 - 1)) As Byte
                    For iRow As Integer = 0 To iCharH - 1
                        For iCol As Integer = 0 To CInt(iCharW / 8 - 1)
                            aChr(iRow, iCol) = GetByte(fntBytes, lPos)
                        Next
                    Next
                    lstChars.Add(aChr)
                Next
                For bColor As Byte = 0 To 15
                    ' The strip is the glyph count times the glyph width wide, e.g. 256 × 8 = 2048
                    ' pixels, and one glyph high.
                    Dim bmp As New Bitmap(iCharW * lstChars.Count, iCharH, Imaging.PixelFormat.Format4bppIndexed)
                    ' Set pixels take index bFore and empty ones bBack; because bBack is
                    ' transparent in the palette chosen here, every strip ends up as coloured
                    ' glyphs over nothing.
                    If bColor = 0 Then
                        bFore = bColor
                        bBack = 7
                        bmp.Palette = palBlk
                    Else
                        bFore = bColor
                        bBack = 0
                        bmp.Palette = pal
                    End If
                    ' LockBits over the whole strip exposes the packed 4-bit rows; Stride is the
                    ' padded byte count per row, so row r starts at r × Stride.
                    Dim bmpData As Imaging.BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), Imaging.ImageLockMode.ReadWrite, bmp.PixelFormat)
                    Dim ptr As IntPtr = bmpData.Scan0
                    Dim iBytes As Integer = bmpData.Stride * bmp.Height
                    Dim aPix(iBytes) As Byte
                    Marshal.Copy(ptr, aPix, 0, iBytes)
                    For iChr As Integer = 0 To lstChars.Count - 1
                        Dim lBit As Long = 0
                        Dim iXOff As Integer = iChr * iCharW
                        Dim iYOff As Integer = 0
                        For iRow As Integer = 0 To iCharH - 1
                            For iPx As Integer = 0 To iCharW - 1
                                ' Two pixels share a byte, so the index is the row start plus half
                                ' the x position. Example: glyph 3 of an 8-wide 256-glyph font,
                                ' row 2, pixel 5, with Stride 1024, gives floor(2048 + 29/2) =
                                ' 2062.
                                Dim iIdx As Integer = CInt(Math.Floor(iRow * bmpData.Stride + (iXOff + iPx) / 2))
                                Dim iByte As Integer = CInt(Math.Floor(iPx / 8))
                                ' Pixels 0–7 of each source byte map to bit numbers 8 down to 1 as
                                ' passed to ExamineBit.
                                Dim bBit As Byte = CByte(8 - (iPx - iByte * 8))
                                Dim bCur As Byte = aPix(iIdx)
                                ' Odd pixels go into the low nibble and even pixels into the high
                                ' nibble. Example with bCur &H3A and value 5: odd gives &H3A −
                                ' &H0A + 5 = &H35, and even gives &H3A − &H30 + &H50 = &H5A.
                                If iPx Mod 2 <> 0 Then
                                    aPix(iIdx) = (bCur - ((bCur << 4) >> 4)) + IIf(Bin.BinFunctions.ExamineBit(lstChars(iChr)(iRow, iByte), bBit), bFore, bBack)
                                Else
                                    aPix(iIdx) = (bCur - (bCur >> 4) * 16) + IIf(Bin.BinFunctions.ExamineBit(lstChars(iChr)(iRow, iByte), bBit), bFore, bBack) * 16
                                End If
                            Next
                        Next
                    Next
                    ' The edited bytes must be copied back before UnlockBits commits them to the
                    ' strip.
                    Marshal.Copy(aPix, 0, ptr, iBytes)
                    bmp.UnlockBits(bmpData)
                    bmpData = Nothing
                    aPix = Nothing
                    ' The clone outlives bmp, which is disposed right after. The list index of
                    ' each strip equals its colour number, and Item(fc) relies on that. It is a
                    ' 32-bit ARGB copy read through LockBits: Mono's GDI+ draws an indexed bitmap
                    ' without the alpha of its palette, which would paint the transparent index
                    ' over the cell colour.
                    Dim rcStrip As New Rectangle(0, 0, bmp.Width, bmp.Height)
                    Dim bmpArgb As New Bitmap(bmp.Width, bmp.Height, Imaging.PixelFormat.Format32bppArgb)
                    Dim bdSrc As Imaging.BitmapData = bmp.LockBits(rcStrip, Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
                    Dim bdDst As Imaging.BitmapData = bmpArgb.LockBits(rcStrip, Imaging.ImageLockMode.WriteOnly, Imaging.PixelFormat.Format32bppArgb)
                    Dim aArgb(bdSrc.Stride * bmp.Height - 1) As Byte
                    Marshal.Copy(bdSrc.Scan0, aArgb, 0, aArgb.Length)
                    Marshal.Copy(aArgb, 0, bdDst.Scan0, aArgb.Length)
                    bmp.UnlockBits(bdSrc)
                    bmpArgb.UnlockBits(bdDst)
                    lstRet.Add(bmpArgb)
                    bmp.Dispose()
                    bmp = Nothing
                Next
                Return lstRet
            End Function

            ''' <summary>
            ''' Returns the byte at lngPos and advances it; past the end it returns 0 and leaves
            ''' lngPos unchanged.
            ''' </summary>
            Public Shared Function GetByte(arr() As Byte, ByRef lngPos As Long) As Byte
                If lngPos < arr.Length Then
                    lngPos += 1
                    Return arr(lngPos - 1)
                End If
                Return 0
            End Function

            ''' <summary>
            ''' Reads two bytes, low byte first: bytes 16, 0 give 16, and 0, 1 give 256. With fewer
            ''' than two bytes left it returns 0 and does not advance.
            ''' </summary>
            Public Shared Function GetWordLE(arr() As Byte, ByRef lngPos As Long) As UShort
                If lngPos + 1 < arr.Length Then
                    Return GetByte(arr, lngPos) + GetByte(arr, lngPos) * 256
                End If
                Return 0
            End Function

            ''' <summary>
            ''' Copies the 16 given colours into a fresh 4-bit palette, forcing index 0 to alpha 0
            ''' and the others to 255; cols needs at least 16 entries.
            ''' </summary>
            Public Shared Function BuildCustomAnsiColorsPalette(cols() As Color) As Imaging.ColorPalette
                Dim pal As Imaging.ColorPalette
                Dim bmp As New Bitmap(1, 1, Imaging.PixelFormat.Format4bppIndexed)
                pal = bmp.Palette
                For I As Byte = 0 To 15
                    pal.Entries(I) = Color.FromArgb(IIf(I = 0, 0, 255), cols(I))
                Next
                bmp.Dispose()
                bmp = Nothing
                Return pal
            End Function

            ''' <summary>
            ''' Default table with index 0 made transparent, so the strips' empty pixels let the
            ''' cell background show.
            ''' </summary>
            Public Shared Function BuildMSDOSAnsiColorsPalette() As Imaging.ColorPalette
                Dim pal As Imaging.ColorPalette
                Dim bmp As New Bitmap(1, 1, Imaging.PixelFormat.Format4bppIndexed)
                pal = bmp.Palette
                For I As Byte = 0 To 15
                    pal.Entries(I) = Color.FromArgb(IIf(I = 0, 0, 255), FntMgr.aDefaultColors(I))
                Next
                bmp.Dispose()
                bmp = Nothing
                Return pal
            End Function

            ''' <summary>
            ''' Alternate table with the same transparency rule as BuildMSDOSAnsiColorsPalette.
            ''' </summary>
            Public Shared Function BuildAltMSDOSAnsiColorsPalette() As Imaging.ColorPalette
                Dim pal As Imaging.ColorPalette
                Dim bmp As New Bitmap(1, 1, Imaging.PixelFormat.Format4bppIndexed)
                pal = bmp.Palette
                For I As Byte = 0 To 15
                    pal.Entries(I) = Color.FromArgb(IIf(I = 0, 0, 255), FntMgr.aAlternateColors(I))
                Next
                bmp.Dispose()
                bmp = Nothing
                Return pal
            End Function
        End Class
    End Class
End Namespace
