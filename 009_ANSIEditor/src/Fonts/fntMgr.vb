' Loads the code page fonts listed in CodePageFontsIndex.sdf and turns each into one coloured
' glyph strip per palette entry. It then draws cells, screens, canvases and strings as bitmaps
' with them, while a second database, ATE-FontIndex.sdf, indexes the editor's own font files. The
' constructor fills lstFonts and the global system and subtype dictionaries, then sets CurrFont,
' the global hard space and end marker, the FntChrBuffer cell cache and, when given one, the font
' menu. Drawing methods read CurrFont and the current colour table unless given a custom font or
' palette. Choosing another font replaces CurrFont and then rebuilds the cache, which holds cells
' of one font only. The ATE index methods each open their own connection, and RefreshFontsIndexDB
' aligns the index with the font files on disk, reporting progress through shared events.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Data.Common
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports ANSI_Editor.GlobalSupport

Namespace Fonts
Public Class FntMgr

    ''' <summary>
    ''' Replaced by each FntMgr construction and filled with one FntMgr_FontCharSet per index row
    ''' whose font file exists on disk.
    ''' </summary>
    Public Shared Property lstFonts As System.Collections.Concurrent.ConcurrentBag(Of FntMgr_FontCharSet)

    ''' <summary>
    ''' Cache of rendered cells for CurrFont, keyed by FontCharBuffer.CalcPosition(character,
    ''' foreground, background); InitFontCharBuffer disposes and recreates it whenever CurrFont is
    ''' replaced.
    ''' </summary>
    Public Shared FntChrBuffer As FontCharBuffer = Nothing

    ''' <summary>
    ''' Sixteen opaque text-mode colours indexed by the cells' colour numbers: 0 black, 1 blue
    ''' (0,0,170), 4 red (170,0,0), 7 light grey, and 8 to 15 the brighter versions.
    ''' </summary>
    Public Shared aDefaultColors As Color() = {Color.FromArgb(255, 0, 0, 0), Color.FromArgb(255, 0, 0, 170), Color.FromArgb(255, 0, 170, 0), Color.FromArgb(255, 0, 170, 170), Color.FromArgb(255, 170, 0, 0), Color.FromArgb(255, 170, 0, 170), Color.FromArgb(255, 170, 85, 0), Color.FromArgb(255, 170, 170, 170), Color.FromArgb(255, 85, 85, 85), Color.FromArgb(255, 85, 85, 255), Color.FromArgb(255, 85, 255, 85), Color.FromArgb(255, 85, 255, 255), Color.FromArgb(255, 255, 85, 85), Color.FromArgb(255, 255, 85, 255), Color.FromArgb(255, 255, 255, 85), Color.FromArgb(255, 255, 255, 255)}
    ''' <summary>
    ''' Same sixteen indices built from 128, 192 and 255 levels; index 6 is (128,128,0) where the
    ''' default table has (170,85,0). Used instead of aDefaultColors while _useAltColors is True.
    ''' </summary>
    Public Shared aAlternateColors As Color() = {Color.FromArgb(255, 0, 0, 0), Color.FromArgb(255, 0, 0, 128), Color.FromArgb(255, 0, 128, 0), Color.FromArgb(255, 0, 128, 128), Color.FromArgb(255, 128, 0, 0), Color.FromArgb(255, 128, 0, 128), Color.FromArgb(255, 128, 128, 0), Color.FromArgb(255, 192, 192, 192), Color.FromArgb(255, 128, 128, 128), Color.FromArgb(255, 0, 0, 255), Color.FromArgb(255, 0, 255, 0), Color.FromArgb(255, 0, 255, 255), Color.FromArgb(255, 255, 0, 0), Color.FromArgb(255, 255, 0, 255), Color.FromArgb(255, 255, 255, 0), Color.FromArgb(255, 255, 255, 255)}

    ''' <summary>
    ''' Raised only from CodePageSelectClick, after CurrFont, the globals, the character sets and
    ''' the cell cache have all been switched to the new font.
    ''' </summary>
    Public Event SelectedFontChanged(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Font used by every drawing method that gets no CustomFont; set by the constructor, the
    ''' selFont setter and CodePageSelectClick.
    ''' </summary>
    Public Shared Property CurrFont As SystemFont = Nothing

    ''' <summary>
    ''' Reads the global value, which the constructor and CodePageSelectClick copy from the chosen
    ''' font; DrawChar compares against curFnt.Font.HardSpace instead.
    ''' </summary>
    Public Shared ReadOnly Property HardSpace As Byte
        Get
            Return GlobalSupport_Variables.Hardspace
        End Get
    End Property

    Public Shared ReadOnly Property EndMarker As Byte
        Get
            Return GlobalSupport_Variables.EndMarker
        End Get
    End Property

    ''' <summary>
    ''' Chooses the colour table for aColors, Colors, Palette, BitmapPalette and for each SystemFont
    ''' built afterwards; changed through UseAltColors.
    ''' </summary>
    Private Shared _useAltColors As Boolean = False

    '### COLORS ########################################################################################################################
    Public Shared ReadOnly Property aColors As Color()
        Get
            ' Returns the shared array itself, so writing into the result changes the table for
            ' every caller.
            Return If(_useAltColors, aAlternateColors, aDefaultColors)
        End Get
    End Property


    Public Shared ReadOnly Property Palette As ColorPalette
        Get
            ' ColorPalette has no public constructor, so a palette is taken from a throwaway 1x1
            ' four-bit indexed bitmap, which comes with 16 entries.
            Dim bmp As Bitmap = New Bitmap(1, 1, PixelFormat.Format4bppIndexed)
            Dim pal As ColorPalette = bmp.Palette
            bmp.Dispose()
            bmp = Nothing

            ' Each read builds a fresh palette with alpha forced to 255, so index 0 is opaque
            ' here, unlike the glyph palettes that SystemFont builds.
            For i = 0 To 15
                If _useAltColors Then
                    pal.Entries(i) = Color.FromArgb(255, aAlternateColors(i).R, aAlternateColors(i).G, aAlternateColors(i).B)
                Else
                    pal.Entries(i) = Color.FromArgb(255, aDefaultColors(i).R, aDefaultColors(i).G, aDefaultColors(i).B)
                End If
            Next
            Return pal

        End Get
    End Property

    Public Shared ReadOnly Property BitmapPalette As System.Windows.Media.Imaging.BitmapPalette
        Get
            ' Same sixteen colours as Palette, converted to WPF colours for imaging code that
            ' needs a BitmapPalette.
            Dim mediaColors As New List(Of System.Windows.Media.Color)

            For i = 0 To 15
                If _useAltColors Then
                    mediaColors.Add(System.Windows.Media.Color.FromArgb(Byte.MaxValue, aAlternateColors(i).R, aAlternateColors(i).G, aAlternateColors(i).B))
                Else
                    mediaColors.Add(System.Windows.Media.Color.FromArgb(Byte.MaxValue, aDefaultColors(i).R, aDefaultColors(i).G, aDefaultColors(i).B))
                End If
            Next

            Dim ccBitmapPal As New System.Windows.Media.Imaging.BitmapPalette(mediaColors)
            Return ccBitmapPal

        End Get
    End Property

    Public Shared Property UseAltColors As Boolean
        Get
            Return _useAltColors
        End Get
        Set(value As Boolean)
            Console.WriteLine("fntMgr UseAltColors Property Set: " & value)
            ' The value is mirrored into oPaintSettings so the paint settings hold the same choice
            ' as this class.
            _useAltColors = value
            GlobalSupport_Variables.oPaintSettings.UseAltColors = value
        End Set
    End Property

    Public Shared ReadOnly Property Colors As Color()
        Get
            Return If(_useAltColors, aAlternateColors, aDefaultColors)
        End Get
    End Property

    ''' <summary>
    ''' Walks lstFonts by position and returns the first set whose FontID equals ef, or Nothing when
    ''' none matches.
    ''' </summary>
    Public Shared Function FindFontCharSet(ef As Integer) As FntMgr_FontCharSet
        Dim objFntChrSet As FntMgr_FontCharSet = Nothing
        For i = 0 To lstFonts.Count - 1
            If lstFonts(i).FontID = ef Then objFntChrSet = lstFonts(i) : Exit For
        Next
        Return objFntChrSet
    End Function


    '### FONT ##########################################################################################################################

    Public Function FinFontCharSets(
                           Optional System As Integer = -99,
                           Optional SubType As Integer = -99,
                           Optional width As Integer = -99,
                           Optional Height As Integer = -99,
                           Optional NamePatt As String = ".*",
                           Optional SystemNamePatt As String = ".*",
                           Optional SubTypeNamePatt As String = ".*") As List(Of FntMgr_FontCharSet)

        ' An argument left at -99, or a pattern left at ".*", applies no filter. Patterns are
        ' unanchored and case-insensitive, so NamePatt "vga" keeps "MyVGA 8x16" while "^VGA" would
        ' not; an invalid pattern throws ArgumentException from the Regex constructor before any
        ' font is examined.
        Dim qrys As New List(Of FntMgr_FontCharSet)

        Dim vrvNamePatt = New Regex(NamePatt, RegexOptions.IgnoreCase)
        Dim vrvSystemNamePatt = New Regex(SystemNamePatt, RegexOptions.IgnoreCase)
        Dim vrvSubTypeNamePatt = New Regex(SubTypeNamePatt, RegexOptions.IgnoreCase)

        For Each FontSet As FntMgr_FontCharSet In lstFonts
            Dim foundit As Boolean = True
            ' Each test runs only while foundit is still True, so a set is kept only when every
            ' active filter passes.
            If foundit And System <> -99 Then If Not FontSet.System = System Then foundit = False
            If foundit And SubType <> -99 Then If Not FontSet.SubFontID = SubType Then foundit = False
            If foundit And width <> -99 Then If FontSet.FontWidth <> width Then foundit = False
            If foundit And Height <> -99 Then If FontSet.FontHeight <> Height Then foundit = False
            If foundit Then If Not vrvNamePatt.IsMatch(FontSet.FontName) Then foundit = False
            If foundit Then If Not vrvSystemNamePatt.IsMatch(FontSet.SystemName) Then foundit = False
            If foundit Then If Not vrvSubTypeNamePatt.IsMatch(FontSet.SubTypeName) Then foundit = False

            If foundit Then qrys.Add(FontSet)
        Next

        Return qrys
    End Function

    ''' <summary>
    ''' Removes only the index row for sID; the font file stays on disk and any database error is
    ''' swallowed.
    ''' </summary>
    Public Shared Sub RemoveFontIndexDB(ByVal sID As String)
        Try
            FntMgr.DeleteAteFont(sID, False)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Always regenerates the preview images (UpdateImages True) whatever bForce holds; the record
    ''' ID returned by UpdateAteFont is discarded.
    ''' </summary>
    Public Shared Sub UpdateFontIndexDB(fnt As ATEFont, Optional bForce As Boolean = False)
        UpdateAteFont(fnt, True)
    End Sub

    ''' <summary>
    ''' Opens ATE-FontIndex.sdf on every call through AteFontsCount.
    ''' </summary>
    Public Shared Function FontIndexCount() As Integer
        Return AteFontsCount
    End Function

    ''' <summary>
    ''' mnu, when given, receives the Code Page and Use Alternate Colors items. f preselects a font
    ''' ID, but while the settings hold SelFont -1 the first 8x16 font of system 0, subtype 1
    ''' replaces it below.
    ''' </summary>
    Public Sub New(Optional mnu As ToolStripDropDownButton = Nothing, Optional f As Integer = -1)
        ' Both global dictionaries are recreated, so a second FntMgr discards the systems and
        ' subtypes gathered by the first.
        GlobalSupport_Variables.oSubFonts = New FntMgr_SubFonts
        GlobalSupport_Variables.oSystems = New FntMgr_Systems

        If f <> -1 Then _selFont = f

        _toolMnu = mnu
        lstFonts = New System.Collections.Concurrent.ConcurrentBag(Of FntMgr_FontCharSet)
        Dim OldSystem As Integer
        Dim oldSubFontid As Integer
        ' The placeholder is replaced by an empty string, so every index row is read, sorted
        ' descending by system name, subtype name, font name, width and height.
        Dim sSql As String = ("SELECT        CodePageFonts.id, CodePageFonts.FileName, CodePageFonts.Name, " & vbCrLf &
            "              CodePageFonts.Width, CodePageFonts.Height, CodePageFonts.System, " & vbCrLf &
            "              CodePageFonts.SubType, CodePageFonts.HardSpace,  CodePageFonts.EndMarker, " & vbCrLf &
            "              CodePageFonts.ShortName, SubTypes.Name AS SubTypeName, " & vbCrLf &
            "              Systems.Name AS SystemName, Systems.IconImage " & vbCrLf &
            "FROM          CodePageFonts " & vbCrLf &
            "INNER JOIN    SubTypes ON CodePageFonts.SubType = SubTypes.Id " & vbCrLf &
            "INNER JOIN    Systems ON CodePageFonts.System = Systems.Id " & vbCrLf &
            "@INSERTWHERE@ " & vbCrLf &
            "ORDER BY SystemName DESC, SubTypeName DESC, " & vbCrLf &
            "         CodePageFonts.Name DESC, CodePageFonts.Width DESC, CodePageFonts.Height DESC" & vbCrLf).Replace("@INSERTWHERE@", "")

        ' Start values that make the first row's system and subtype differ from the previous ones
        ' unless that row holds -4 or -99.
        OldSystem = -4
        oldSubFontid = -99
        ''#################################################################
        Using oConn As New SqlServerCe.SqlCeConnection("Data Source=" & IO.Path.Combine(GlobalSupport_Variables.oSettings.CodePageFontsLocation, "CodePageFontsIndex.sdf"))
            oConn.Open()
            Dim oCmd As New SqlServerCe.SqlCeCommand(sSql, oConn)

            Using oRdr As SqlServerCe.SqlCeDataReader = oCmd.ExecuteReader
                Do While oRdr.Read
                    ' Rows whose font file is missing from CodePageFontsLocation are skipped
                    ' entirely and add no system, subtype or font.
                    If IO.File.Exists(IO.Path.Combine(GlobalSupport_Variables.oSettings.CodePageFontsLocation, oRdr("FileName"))) Then
                        ' The previous-value check only skips the lookup while consecutive rows
                        ' share a system; ContainsKey still guards a system that reappears after
                        ' another one.
                        If oRdr("System") <> OldSystem Then
                            If Not GlobalSupport_Variables.oSystems.ContainsKey(oRdr("System")) Then
                                GlobalSupport_Variables.oSystems.AddItem(CInt(oRdr("System")), oRdr("SystemName"), Bin.BinFunctions.ByteArrayToBitmap(oRdr("IconImage")))
                            End If
                            OldSystem = oRdr("System")
                        End If
                        If oRdr("SubType") <> oldSubFontid Then
                            If Not GlobalSupport_Variables.oSubFonts.ContainsKey(oRdr("SubType")) Then
                                GlobalSupport_Variables.oSubFonts.AddNew(CInt(oRdr("SubType")), oRdr("SubTypeName"))
                            End If
                            oldSubFontid = oRdr("SubType")
                        End If

                        ' First-run default: while the settings hold -1, the first listed font
                        ' with System 0, SubType 1 and size 8x16 becomes SelFont, is copied to
                        ' _selFont and saved, after which SelFont is no longer -1 and later rows
                        ' stop matching.
                        If GlobalSupport_Variables.oSettings.SelFont = -1 AndAlso (oRdr("System") = 0 And oRdr("SubType") = 1 And oRdr("Width") = 8 And oRdr("Height") = 16) Then
                            GlobalSupport_Variables.oSettings.SelFont = oRdr("id")
                            _selFont = CInt(GlobalSupport_Variables.oSettings.SelFont)
                            GlobalSupport_Variables.oSettings.Save()
                        End If

                        'FntMgr_FontCharSet
                        Dim ByteData As Byte() = IO.File.ReadAllBytes(IO.Path.Combine(GlobalSupport_Variables.oSettings.CodePageFontsLocation, oRdr("FileName")))
                        ' The display name joins name and size, so Name "VGA" with Width 8 and
                        ' Height 16 gives "VGA 8x16"; the whole file content goes to the char set.
                        Dim fcs As New FntMgr_FontCharSet(ByteData, oRdr("Name") & " " & oRdr("Width").ToString & "x" & oRdr("Height").ToString, oRdr("Width"), oRdr("Height"), oRdr("System"), oRdr("id"), oRdr("SubType"), oRdr("HardSpace"), oRdr("EndMarker"), oRdr("ShortName"), oRdr("SystemName"), oRdr("SubTypeName"))
                        lstFonts.Add(fcs)
                    End If

                Loop

                oRdr.Dispose()

            End Using
            oCmd.Dispose()

            oConn.Close()
            oConn.Dispose()

        End Using

        With Me
            ' Order matters. The character sets are set first. CurrFont must exist before
            ' Hardspace, EndMarker and InitFontCharBuffer read it. SystemFont dereferences the
            ' font set it is given, so when _selFont names no loaded font the first font of
            ' lstFonts is used.
            GlobalSupport_Variables.aCharSets = New CharacterFKeys(Me)
            ' SetChrs gets the settings' SelFont, which equals _selFont unless f was passed while
            ' the settings already held a font.
            GlobalSupport_Variables.aCharSets.SetChrs(GlobalSupport_Variables.oSettings.SelFont)
            Dim fntSel As FntMgr_FontCharSet = FindFontCharSet(_selFont)
            If fntSel Is Nothing Then fntSel = lstFonts.FirstOrDefault()
            CurrFont = New SystemFont(fntSel, _useAltColors)

            ' The globals follow CurrFont, which may be the fallback first font rather than the
            ' one _selFont names.
            GlobalSupport_Variables.Hardspace = CurrFont.Font.HardSpace
            GlobalSupport_Variables.EndMarker = CurrFont.Font.EndMarker
            ' Must run after CurrFont is set, because the buffer is sized from CurrFont.Count.
            InitFontCharBuffer()

            ' The menu is built last because it checks the item whose ID equals CurrFont.Font.ID.
            If _toolMnu IsNot Nothing Then BuildToolMenu()
        End With

    End Sub

    ''' <summary>
    ''' Handler for the Use Alternate Colors item and its Ctrl+1 shortcut; it flips the flag through
    ''' the property, so the paint settings follow.
    ''' </summary>
    Public Shared Sub UseAltColorClick(sender As Object, e As EventArgs)
        Console.WriteLine("fntMgr UseAltColorClick - cur value:" & UseAltColors)
        UseAltColors = Not (UseAltColors)
    End Sub

    Private WithEvents toolMnu As ToolStripDropDownButton = Nothing
    ''' <summary>
    ''' The item currently checked; CodePageSelectClick unchecks it before checking the clicked one.
    ''' </summary>
    Private WithEvents selmnuItem As ToolStripMenuItem = Nothing
    Public Shared WithEvents selmnuAltCol As ToolStripMenuItem = Nothing
    ''' <summary>
    ''' -1 until a font is chosen; also written directly by the constructor, bypassing the setter.
    ''' </summary>
    Private Shared _selFont As Integer = -1
    Public Shared Property selFont As Integer
        Get
            Return _selFont
        End Get
        Set(value As Integer)
            ' Setting the same ID again does nothing. A new ID rebuilds CurrFont with the current
            ' colour choice and then the cell cache, but leaves Hardspace, EndMarker, the
            ' character sets and the menu check marks as they were.
            If Not value.Equals(_selFont) Then
                _selFont = value
                CurrFont = New SystemFont(FindFontCharSet(selFont), _useAltColors)
                InitFontCharBuffer()
            End If
        End Set
    End Property

    Private Shared AltColorSelecting As Integer = 0
    Private Sub CodePageSelectClick(sender As Object, e As EventArgs)
        ' Tag holds the font set's string ID set in BuildToolMenu and is compared late-bound; a
        ' click on the already active font does nothing.
        If sender.Tag <> CurrFont.Font.ID Then
            selmnuItem.Checked = False
            DirectCast(sender, ToolStripMenuItem).Checked = True
            selmnuItem = DirectCast(sender, ToolStripMenuItem)

            ' Matches by the string ID, not FontID; lstFonts is copied to a list so Find can be
            ' used.
            Dim fntSet As FntMgr_FontCharSet = lstFonts.ToList.Find(Function(x) x.ID.Equals(sender.Tag.ToString))

            ' Underscores in ShortName become spaces in the caption, so "VGA_8x16" shows as
            ' "System Font (VGA 8x16)".
            mnuFont.Text = "System Font (" & Replace(fntSet.ShortName, "_", " ", 1, -1, CompareMethod.Text) & ")"
            ' Order: CurrFont first, then the globals and character sets, then the cache, which is
            ' sized from CurrFont; handlers of SelectedFontChanged see the finished state.
            CurrFont = New SystemFont(fntSet, _useAltColors)

            GlobalSupport_Variables.Hardspace = fntSet.HardSpace
            GlobalSupport_Variables.EndMarker = fntSet.EndMarker
            GlobalSupport_Variables.aCharSets.SetChrs(fntSet.FontID)
            InitFontCharBuffer()

            RaiseEvent SelectedFontChanged(Me, EventArgs.Empty)
        End If
    End Sub
    Private WithEvents mnuFont As ToolStripMenuItem = Nothing
    Private Sub BuildToolMenu()
        ' Fonts are grouped by watching System and SubFontID change between consecutive sets of
        ' lstFonts; a system whose sets are not consecutive gets a second submenu.
        Dim oldSystemInt As Integer = -1
        Dim oldSubFontID As Integer = -1

        mnuFont = _toolMnu.DropDownItems.Add("Code Page")
        mnuFont.Image = My.Resources.icoCPSel

        Dim nSystem As ToolStripMenuItem = Nothing
        Dim nSubFnt As ToolStripMenuItem = Nothing
        For Each fntSet As FntMgr_FontCharSet In lstFonts

            Dim currsys As ComputerSystem
            If fntSet.System <> oldSystemInt Then
                ' Looks the system up by the string form of its ID, the key AddItem stored.
                currsys = GlobalSupport_Variables.oSystems(fntSet.System.ToString)
                nSystem = mnuFont.DropDownItems.Add(Replace(currsys.Name, "_", " ", 1, -1, CompareMethod.Text))
                If currsys.IconImage IsNot Nothing Then nSystem.Image = currsys.IconImage
                oldSystemInt = fntSet.System
                ' A new system always opens its first subtype submenu here, so the check below
                ' fires only when the subtype changes within the same system.
                oldSubFontID = fntSet.SubFontID
                If oldSubFontID <> -1 Then
                    ' The integer SubFontID is converted to the dictionary's string key, so the
                    ' subtype's name becomes the caption.
                    nSubFnt = nSystem.DropDownItems.Add(GlobalSupport_Variables.oSubFonts(fntSet.SubFontID))
                Else
                    nSubFnt = Nothing
                End If
            End If
            If oldSubFontID <> fntSet.SubFontID Then
                oldSubFontID = fntSet.SubFontID
                If oldSubFontID <> -1 Then
                    nSubFnt = nSystem.DropDownItems.Add(GlobalSupport_Variables.oSubFonts(fntSet.SubFontID))
                Else
                    nSubFnt = Nothing
                End If
            End If

            Dim mnuItem As ToolStripMenuItem = Nothing
            ' Placement: SubFontID -1 puts the font straight under the system, subtype 23 lists
            ' fonts by name, and other subtypes list them by size such as "8x16".
            If fntSet.SubFontID = -1 Then
                mnuItem = nSystem.DropDownItems.Add(fntSet.FontName)
            Else
                If fntSet.SubFontID = 23 Then
                    mnuItem = nSubFnt.DropDownItems.Add(fntSet.FontName)
                Else
                    mnuItem = nSubFnt.DropDownItems.Add(fntSet.FontWidth.ToString & "x" & fntSet.FontHeight.ToString)
                End If
            End If


            ' Tag carries the string ID that CodePageSelectClick matches; CheckOnClick is off so
            ' only the click handler sets check marks.
            mnuItem.Tag = fntSet.ID
            mnuItem.CheckOnClick = False

            ' The active font's item is checked, remembered in selmnuItem and names the top item's
            ' caption.
            If fntSet.ID = CurrFont.Font.ID Then
                mnuFont.Text = "System Font (" & Replace(fntSet.ShortName, "_", " ", 1, -1, CompareMethod.Text) & ")"
                mnuItem.Checked = True
                selmnuItem = mnuItem
            Else
                mnuItem.Checked = False
            End If
            AddHandler mnuItem.Click, AddressOf CodePageSelectClick
        Next

        ' Ctrl+1 toggles alternate colours through the shared handler, independent of any
        ' instance.
        selmnuAltCol = DirectCast(_toolMnu.DropDownItems.Add("Use Alternate Colors"), ToolStripMenuItem)
        selmnuAltCol.ShortcutKeys = Keys.Control Or Keys.D1
        selmnuAltCol.Image = My.Resources.icoPalette

        AddHandler selmnuAltCol.Click, AddressOf UseAltColorClick

    End Sub

    '### SCREENs ########################################################################################################################
    Public Shared Function CreateNewScreen(w As Integer, h As Integer) As ArrayList


        ' Returns h rows, each a ScreenChar array of width w filled with new cells and addressed
        ' Page(y)(x); the ArrayList argument only sets starting capacity. For w 3 and h 2 there
        ' are two rows of three default cells.
        Dim Page As New ArrayList(h)

        For y As Integer = 0 To h - 1
            Dim sc(w - 1) As ScreenChar
            Page.Add(sc)
            For x As Integer = 0 To w - 1
                Page(y)(x) = New ScreenChar
            Next
        Next

        Return Page
    End Function

#Region "Conversion to bitmap"

    ''' <summary>
    ''' Renders rows yoff to numlines - 1 of scr at one pixel per font pixel; numlines -1 means all
    ''' rows. For Height 25, yoff 2 and numlines -1 the bitmap holds 23 rows and row 2 lands at y 0.
    ''' Any exception, including the one a zero-sized bitmap raises when numlines is 0 or not above
    ''' yoff, is swallowed and the result stays Nothing.
    ''' </summary>
    Public Shared Function ScreenToImage(scr As IScreenCharPage, Optional yoff As Integer = 0, Optional numlines As Long = -1, Optional ShowHardSpaces As Boolean = False,
                                         Optional CustomFont As SystemFont = Nothing, Optional CustomPal As Color() = Nothing) As Image

        Dim bmpRet As Bitmap = Nothing
        Dim curFnt As SystemFont = CurrFont
        Dim useColors As Color() = aColors
        If CustomFont IsNot Nothing Then curFnt = CustomFont
        If CustomPal IsNot Nothing Then useColors = CustomPal

        Try
            Dim mywidth As Integer = 0
            If numlines = -1 Then numlines = scr.Height

            If numlines > 0 Then mywidth = scr.Width
            Dim myheight As Integer = numlines - yoff

            bmpRet = New Bitmap(mywidth * curFnt.Width, myheight * curFnt.Height, PixelFormat.Format32bppArgb)
            Dim g As Graphics = Graphics.FromImage(bmpRet)
            g.Clear(Color.Black)

            ' The hatch uses colour 7 at alpha 192 over a transparent background, drawn on top of
            ' colour 0 to mark hard spaces.
            Using ccb1 As New HatchBrush(HatchStyle.Wave, Color.FromArgb(192, useColors(7)), Color.Transparent)

                For y As Long = yoff To numlines - 1
                    For x As Integer = 0 To scr.Width - 1
                        Dim rec As New Rectangle(x * curFnt.Width, (y - yoff) * curFnt.Height, curFnt.Width, curFnt.Height)
                        ' Character 0 counts as a hard space only when ShowHardSpaces is set;
                        ' otherwise it is drawn like any other glyph.
                        If scr(x, y).DosChar = 0 And ShowHardSpaces Then
                            Using ccb2 As New SolidBrush(useColors(0))
                                g.FillRectangle(ccb2, rec)
                            End Using
                            g.FillRectangle(ccb1, rec)
                        Else
                            Using ccb As New SolidBrush(useColors(scr(x, y).BackColor))
                                g.FillRectangle(ccb, rec)
                            End Using
                            ' The foreground picks the strip of that colour and Bounds the glyph's
                            ' column in it; the strip's transparent background lets the fill show
                            ' through.
                            g.DrawImage(curFnt.Item(scr(x, y).ForeColor(False)), rec, curFnt.Bounds(scr(x, y).DosChar), GraphicsUnit.Pixel)
                        End If

                    Next
                Next
                ccb1.Dispose()
            End Using

            g.Dispose()
            g = Nothing

        Catch ex As Exception

        End Try

        Return bmpRet

    End Function

    '' #############################################################################################################################
    Public Function ScreenCharPageToBitmap(scr As IScreenCharPage) As Bitmap
        ' Always uses CurrFont and the current colours and both reads and fills FntChrBuffer, so
        ' the cache must belong to CurrFont.
        Dim cfont As SystemFont = CurrFont
        Dim bmp As New Bitmap(scr.Width * cfont.Width, scr.Height * cfont.Height, PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.CompositingMode = Drawing2D.CompositingMode.SourceOver
            g.SmoothingMode = Drawing2D.SmoothingMode.None
            g.PixelOffsetMode = Drawing2D.PixelOffsetMode.None
            g.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed

            Using myBrush As New SolidBrush(Color.Black)
                g.FillRectangle(myBrush, New Rectangle(0, 0, bmp.Width, bmp.Height))
            End Using
            Dim rw As New Rectangle(0, 0, cfont.Width, cfont.Height)

            For y = 0 To scr.Height - 1
                For x = 0 To scr.Width - 1
                    Dim schr As IScreenChar = scr(x, y)

                    Dim pos As Long = FontCharBuffer.CalcPosition(schr.DosChar, schr.ForeColor(False), schr.BackColor)

                    Dim myBmp As Bitmap = FntChrBuffer.BufferedChar(pos)
                    ' A cache hit is drawn directly and stays owned by the buffer; a miss draws a
                    ' fresh cell, stores a clone and disposes the fresh one after drawing, so the
                    ' buffer never holds a bitmap disposed here.
                    Dim bNew As Boolean = myBmp Is Nothing
                    If myBmp Is Nothing Then
                        myBmp = New Bitmap(cfont.Width, cfont.Height, PixelFormat.Format32bppArgb)
                        Dim gg = Graphics.FromImage(myBmp)
                        gg.CompositingMode = Drawing2D.CompositingMode.SourceOver
                        gg.SmoothingMode = Drawing2D.SmoothingMode.None
                        gg.PixelOffsetMode = Drawing2D.PixelOffsetMode.None
                        gg.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed

                        ' A background index beyond the colour table leaves the cell transparent
                        ' instead of throwing.
                        If schr.BackColor < Colors.Length Then gg.Clear(Colors(schr.BackColor))
                        gg.DrawImage(cfont.Item(schr.ForeColor(False)), rw, cfont.Bounds(schr.DosChar), GraphicsUnit.Pixel)
                        gg.Dispose()

                        FntChrBuffer.BufferedChar(pos) = DirectCast(myBmp.Clone(), Bitmap)
                    End If

                    g.DrawImage(myBmp, New Rectangle(x * cfont.Width, y * cfont.Height, cfont.Width, cfont.Height), rw, GraphicsUnit.Pixel)
                    If bNew Then myBmp.Dispose()

                Next
            Next

        End Using

        Return bmp
    End Function

    '' #############################################################################################################################
    Public Function AnsiCanvasToBitmap(scr As ICanvas, Optional nocolors As Boolean = False) As Bitmap

        ' A canvas with its own font is measured and drawn with it; the bitmap covers only
        ' ColumnsUsed(True) columns by LinesUsed(False) rows.
        Dim cfont As SystemFont = CurrFont
        If scr.bHasCustomFnt Then cfont = CType(scr.CustomFont, SystemFont)

        Dim curDosChar As Byte
        Dim ColsMax As Long = scr.ColumnsUsed(True)
        Dim RowsMax As Long = scr.LinesUsed(False)
        curDosChar = 0

        Dim curBackColor As Integer
        Dim curForeColor As Integer = 7
        curBackColor = 0

        Dim tmpw, tmph As Integer
        tmpw = CInt(ColsMax * cfont.Width)
        tmph = CInt(RowsMax * cfont.Height)

        ' Local cache indexed (foreground, background, character): 256 x 256 x 256 = 16,777,216
        ' slots, allocated per call and dropped at the end, so nothing is shared between calls.
        Dim imgCharArray(255, 255, 255) As Bitmap

        Dim imgChar As Bitmap = Nothing

        Dim pixelGraphicsImage As Bitmap = New Bitmap(tmpw, tmph, PixelFormat.Format32bppArgb)

        Using gr As Graphics = Graphics.FromImage(pixelGraphicsImage)
            gr.Clear(Color.Black)

            For y As Long = 0 To RowsMax - 1
                For x As Long = 0 To ColsMax - 1

                    curDosChar = scr.Scr(x, y).DosChar
                    curForeColor = scr.Scr(x, y).ForeColor(False)
                    curBackColor = scr.Scr(x, y).BackColor

                    imgChar = imgCharArray(curForeColor, curBackColor, curDosChar)

                    If imgChar Is Nothing Then
                        ' Padding 0 makes the image exactly one cell; the canvas's own font and
                        ' palette are passed when it has them.
                        imgChar = CharToImage(curDosChar, CType(curForeColor, Short), CType(curBackColor, Short), 0, If(scr.bHasCustomFnt, scr.CustomFont, Nothing), If(scr.bHasCustomPal, scr.CustomPal, Nothing))
                        imgCharArray(curForeColor, curBackColor, curDosChar) = imgChar
                    End If

                    ' Each cell goes to its grid position unscaled; with an 8x16 font, column 3 of
                    ' row 2 lands at (24, 32).
                    gr.DrawImageUnscaled(imgChar, New Point(x * cfont.Width, y * cfont.Height))

                Next
            Next
        End Using

        imgCharArray = Nothing

        Return pixelGraphicsImage

    End Function

    '' #############################################################################################################################
    Public Function DocumentToBitmap(scr As Document, Optional nocolors As Boolean = False) As Bitmap
        ' Works like AnsiCanvasToBitmap but always with CurrFont and the current colours, on a
        ' Document addressed scr(row)(column). The bitmap is sized from ColumnsUsed and LinesUsed
        ' while the loops cover Width by Height, so cells past the used area fall outside the
        ' bitmap and are clipped.
        Dim curDosChar As Byte
        Dim ColsMax As Long = scr.ColumnsUsed()
        Dim RowsMax As Long = scr.LinesUsed()
        curDosChar = 0

        Dim curBackColor As Integer
        Dim curForeColor As Integer = 7
        curBackColor = 0

        Dim tmpw, tmph As Integer
        tmpw = CInt(ColsMax * CurrFont.Width)
        tmph = CInt(RowsMax * CurrFont.Height)

        Dim imgCharArray(255, 255, 255) As Bitmap

        Dim imgChar As Bitmap = Nothing

        Dim pixelGraphicsImage As Bitmap = New Bitmap(tmpw, tmph, PixelFormat.Format32bppArgb)

        Using gr As Graphics = Graphics.FromImage(pixelGraphicsImage)
            gr.Clear(Color.Black)

            For y As Integer = 0 To scr.Height - 1
                For x As Integer = 0 To scr.Width - 1

                    curDosChar = scr(y)(x).DosChar
                    curForeColor = scr(y)(x).ForeColor(False)
                    curBackColor = scr(y)(x).BackColor

                    imgChar = imgCharArray(curForeColor, curBackColor, curDosChar)

                    If imgChar Is Nothing Then
                        imgChar = CharToImage(curDosChar, CType(curForeColor, Short), CType(curBackColor, Short), 0)
                        imgCharArray(curForeColor, curBackColor, curDosChar) = imgChar
                    End If

                    gr.DrawImageUnscaled(imgChar, New Point(x * CurrFont.Width, y * CurrFont.Height))

                Next
            Next
        End Using

        '' #############################################################################################################################
        imgCharArray = Nothing
        Return pixelGraphicsImage

    End Function

    '' #############################################################################################################################
    Public Function StringToImage(sText As String, Optional fc As Byte = 7, Optional bc As Byte = 0, Optional padding As Byte = 3) As Bitmap


        ' CR LF and lone CR both become LF before splitting, so any line-break style gives one row
        ' per line.
        sText = sText.Replace(vbCrLf, vbLf)
        sText = sText.Replace(vbCr, vbLf)

        Dim tmp As String() = Split(sText, vbLf)

        Dim maxLine As Integer = 0
        For i = 0 To tmp.Length - 1
            If tmp(i).Length > maxLine Then maxLine = tmp(i).Length
        Next

        ' Widest line times the font width plus padding on both sides: "AB" and "C" with an 8x16
        ' font and padding 3 give 2*8+6 = 22 by 2*16+6 = 38 pixels.
        Dim bmp As New Bitmap(CurrFont.Width * maxLine + padding * 2, tmp.Length * CurrFont.Height + padding * 2, PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(bmp)

        ' Only background indices 0 to 7 fill the bitmap; with bc 8 or above it stays transparent.
        If bc < 8 Then g.Clear(aColors(bc))

        Dim posX As Long = padding
        Dim posY As Long = padding
        ' One foreground strip serves the whole text; Asc gives each character's code in the
        ' system ANSI code page, which indexes Bounds.
        Dim img As Image = CurrFont.Item(fc)

        For i = 0 To tmp.Length - 1
            sText = tmp(i)

            For z As Long = 1 To sText.Length
                Dim x As Byte = Asc(Mid(sText, z, 1))
                g.DrawImage(img, New RectangleF(posX, posY, CurrFont.Bounds(x).Width, CurrFont.Bounds(x).Height), CurrFont.Bounds(x), GraphicsUnit.Pixel)
                posX += CurrFont.Width
            Next
            posX = padding
            posY += CurrFont.Height
        Next

        g.Dispose()
        g = Nothing

        Return bmp
    End Function


    ''' <summary>
    ''' Returns one glyph with padding pixels of background on every side; an 8x16 font with padding
    ''' 3 gives a 14x22 bitmap with the glyph at (3, 3).
    ''' </summary>
    Public Shared Function CharToImage(cr As Byte, Optional fc As Short = 7, Optional bc As Short = 0, Optional padding As Byte = 3,
                                       Optional CustomFont As SystemFont = Nothing, Optional CustomPal As Color() = Nothing) As Bitmap

        Dim curFnt As SystemFont = CurrFont
        Dim useColors As Color() = aColors
        If CustomFont IsNot Nothing Then curFnt = CustomFont
        If CustomPal IsNot Nothing Then useColors = CustomPal

        Dim bmp As New Bitmap(curFnt.Width + padding * 2, curFnt.Height + padding * 2, PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(bmp)

            ' Below 16, or any index when the palette has more than 16 colours, fills with that
            ' palette colour; &HFF gives translucent white, &HFA translucent black, and other
            ' values leave the bitmap transparent.
            If bc < 16 Or useColors.Length > 16 Then
                g.Clear(useColors(bc))
            ElseIf bc = &HFF Then
                g.Clear(Color.FromArgb(192, 255, 255, 255))
            ElseIf bc = &HFA Then
                g.Clear(Color.FromArgb(192, 0, 0, 0))
            End If

            g.DrawImage(curFnt.Item(fc), New RectangleF(padding, padding, curFnt.Bounds(cr).Width, curFnt.Bounds(cr).Height), curFnt.Bounds(cr), GraphicsUnit.Pixel)
        End Using

        Return bmp

    End Function

#End Region

    ''' <summary>
    ''' Disposes the previous cache before replacing it. CurrFont.Count is the number of colour
    ''' strips, one per palette entry, and Colors.Length fills both remaining sizes, so CurrFont
    ''' must be set first.
    ''' </summary>
    Public Shared Sub InitFontCharBuffer()
        If FntChrBuffer IsNot Nothing Then
            FntChrBuffer.Dispose()
        End If


        FntChrBuffer = New FontCharBuffer(CType(CurrFont.Count, Short), CType(Colors.Length, Short), CType(Colors.Length, Short))
    End Sub

    ''' <summary>
    ''' Draws one character at pixel (x, y) of g. When DrawHardSpaces is set and cr is the font's
    ''' hard space, only a grey wave hatch is painted, with no background and no glyph.
    ''' </summary>
    Public Sub DrawChar(ByRef g As System.Drawing.Graphics, cr As Byte, fc As Short, bc As Short, x As Long, y As Long,
                        Optional DrawHardSpaces As Boolean = False, Optional blink As Boolean = False,
                        Optional CustomFont As SystemFont = Nothing, Optional CustomPal As Color() = Nothing)

        Dim curFnt As SystemFont = CurrFont
        Dim useColors As Color() = aColors

        If CustomFont IsNot Nothing Then curFnt = CustomFont
        If CustomPal IsNot Nothing Then useColors = CustomPal

        ' The target size comes from the glyph's Bounds entry, which has the font's cell size.
        Dim rec As New Rectangle(CInt(x), CInt(y), CInt(curFnt.Bounds(cr).Width), CInt(curFnt.Bounds(cr).Height))


        If cr = curFnt.Font.HardSpace And DrawHardSpaces Then

            Using hBrush As New HatchBrush(HatchStyle.Wave, Drawing.Color.FromArgb(192, 128, 128, 128), Drawing.Color.Transparent)
                g.FillRectangle(hBrush, rec)
                hBrush.Dispose()
            End Using
        Else
            ' fc and bc above 255 throw OverflowException here. The cache key holds only character
            ' and colours, and the cache holds cells of CurrFont in the editor's colours, so a call
            ' with CustomFont or CustomPal neither reads nor fills it.
            Dim pos As Long = FontCharBuffer.CalcPosition(cr, CType(fc, Byte), CType(bc, Byte))

            Dim myBmp As Bitmap = If(CustomFont Is Nothing AndAlso CustomPal Is Nothing, FntChrBuffer.BufferedChar(pos), Nothing)
            Dim bNew As Boolean = myBmp Is Nothing
            Dim rw As New Rectangle(0, 0, curFnt.Width, curFnt.Height)

            If myBmp Is Nothing Then
                myBmp = New Bitmap(curFnt.Width, curFnt.Height, PixelFormat.Format32bppArgb)
                Dim gg = Graphics.FromImage(myBmp)
                gg.CompositingMode = Drawing2D.CompositingMode.SourceOver
                gg.SmoothingMode = Drawing2D.SmoothingMode.None
                gg.PixelOffsetMode = Drawing2D.PixelOffsetMode.None
                gg.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed

                ' A background outside the palette leaves the cell transparent.
                If bc < useColors.Length Then gg.Clear(useColors(bc))
                gg.DrawImage(curFnt.Item(fc), rw, curFnt.Bounds(cr), GraphicsUnit.Pixel)
                gg.Dispose()

                If CustomFont Is Nothing AndAlso CustomPal Is Nothing Then FntChrBuffer.BufferedChar(pos) = DirectCast(myBmp.Clone(), Bitmap)
            End If

            g.DrawImage(myBmp, rec, rw, GraphicsUnit.Pixel)
            ' Only a freshly drawn bitmap is disposed; a cached one stays with the buffer.
            If bNew Then myBmp.Dispose()

        End If

    End Sub


    '' #############################################################################################################################
    '#### Events #########################################################################################################################

    Public Shared Event DBRefresh_Started()
    ''' <summary>
    ''' Progress events for RefreshFontsIndexDB; they are shared, so handlers attach to the class
    ''' rather than to an instance.
    ''' </summary>
    Public Shared Event DBRefresh_Step1Finished()
    Public Shared Event DBRefresh_Finished()
    Public Shared Event DBRefresh_FileCheckProcess(CurrentIndex As Integer, TotalIndex As Integer)
    Public Shared Event DBRefresh_FileCheckDeleteFont(CurrentIndex As Integer, TotalIndex As Integer, FontCLSID As String)
    Public Shared Event DBRefresh_FontCheckUpdateFont(CurrentIndex As Integer, TotalIndex As Integer, FontCLSID As String, Name As String)
    Public Shared Event DBRefresh_FontCheckAddFont(CurrentIndex As Integer, TotalIndex As Integer, FontCLSID As String, Name As String)

    ''' <summary>
    ''' Let code outside the class raise the shared refresh events, since RaiseEvent works only
    ''' inside the declaring class.
    ''' </summary>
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

    '#### Font Database Functions #########################################################################################################################

    Private Shared _CodePageFontsConn As SqlServerCe.SqlCeConnection = Nothing
    ''' <summary>
    ''' Created on first read and reused afterwards; it is not opened here, and later changes to
    ''' CodePageFontsLocation do not affect it.
    ''' </summary>
    Public Shared ReadOnly Property CodePageFontsConn As SqlServerCe.SqlCeConnection
        Get
            If _CodePageFontsConn Is Nothing Then
                _CodePageFontsConn = New SqlServerCe.SqlCeConnection("Data Source=" & IO.Path.Combine(GlobalSupport_Variables.oSettings.CodePageFontsLocation, "CodePageFontsIndex.sdf"))
            End If
            Return _CodePageFontsConn
        End Get
    End Property

    ''' <summary>
    ''' Opens a new connection to ATE-FontIndex.sdf in FontsCollectionPath on each read and returns
    ''' the row count of [Index], or 0 if the query yields no row.
    ''' </summary>
    Public Shared ReadOnly Property AteFontsCount As Integer
        Get
            Dim numFnts As Integer = 0
            Dim qry As String = "SELECT COUNT([ID]) As [NumFonts] FROM [Index]"

            Using DBCmd As New SqlServerCe.SqlCeConnection("Data Source=" & IO.Path.Combine(GlobalSupport_Variables.oSettings.FontsCollectionPath, "ATE-FontIndex.sdf"))
                If DBCmd.State = ConnectionState.Closed Then DBCmd.Open()

                Using sqlCmd As New SqlServerCe.SqlCeCommand(qry, DBCmd)
                    Using sqlDR As SqlServerCe.SqlCeDataReader = sqlCmd.ExecuteReader
                        Do While sqlDR.Read
                            numFnts = CInt(sqlDR("NumFonts"))
                        Loop
                        sqlDR.Dispose()
                    End Using
                    sqlCmd.Dispose()
                End Using

                DBCmd.Close()
                DBCmd.Dispose()

            End Using

            Return numFnts
        End Get
    End Property

    ''' <summary>
    ''' Return the Recordindex from the primary Key else -1
    ''' </summary>
    ''' <param name="Fnt"></param>
    ''' <returns></returns>
    Public Shared Function AteFontExists(Fnt As AnsiFont) As Integer
        ' Nothing gives 0 and an unknown CLSID gives -1 from the string overload, so callers
        ' testing > 0, like UpdateAteFont, treat both as absent.
        If Fnt IsNot Nothing Then Return AteFontExists(Fnt.ID)
        Return 0

    End Function

    ''' <summary>
    ''' Return the Recordindex from the primary Key else -1
    ''' </summary>
    ''' <param name="ATE"></param>
    ''' <returns></returns>
    Public Shared Function AteFontExists(ATE As ATEFont) As Integer
        If ATE IsNot Nothing Then Return AteFontExists(ATE.ID)
        Return 0
    End Function

    ''' <summary>
    ''' Return the Recordindex from the primary Key else -1
    ''' </summary>
    ''' <param name="sCLSID"></param>
    ''' <returns></returns>
    Public Shared Function AteFontExists(sCLSID As String) As Integer
        ' If several rows share the CLSID the loop keeps the last ID read.
        Dim FontID As Integer = -1
        Dim qry As String = "SELECT [ID] FROM [Index] WHERE [CLSID] = @clsid"

        Using DBCmd As New SqlServerCe.SqlCeConnection("Data Source=" & IO.Path.Combine(GlobalSupport_Variables.oSettings.FontsCollectionPath, "ATE-FontIndex.sdf"))
            If DBCmd.State = ConnectionState.Closed Then DBCmd.Open()

            Using sqlCmd As New SqlServerCe.SqlCeCommand(qry, DBCmd)
                sqlCmd.Parameters.Add("@clsid", sCLSID)
                Using sqlDR As SqlServerCe.SqlCeDataReader = sqlCmd.ExecuteReader
                    Do While sqlDR.Read
                        FontID = CInt(sqlDR("ID"))
                    Loop
                    sqlDR.Dispose()
                End Using
                sqlCmd.Dispose()
            End Using

            DBCmd.Close()
            DBCmd.Dispose()

        End Using

        Return FontID
    End Function

    ''' <summary>
    ''' Returns Online_Ansi_ID or if something goes wrong = -4
    ''' </summary>
    ''' <param name="ATE"></param>
    ''' <returns></returns>
    Public Shared Function UpdateAteFont(ATE As ATEFont, Optional UpdateImages As Boolean = True) As Integer
        ' -4 marks failure; an update returns minus the affected row count (one row gives -1), an
        ' insert returns the new ID read as MAX(ID).
        Dim RecID As Integer = -4

        If ATE IsNot Nothing Then

            Dim sSql As String = ""
            Dim sSmallSql As String = ""
            Dim um As eDBUpdateMethod = eDBUpdateMethod.Undetermined

            Dim sFnt As String = ATEFont.GetFontFileName(ATE.ID)
            Try
                ' The font file is written before any database work; if writing fails the index is
                ' left untouched.
                ATE.WriteFontFile(sFnt)
            Catch ex As Exception
                MsgBox("Unable to Save ANSI Font File at '" & sFnt & "'", vbOKOnly, "Error")
                Return -4
            End Try

            ' Any ID above 0 means the CLSID is already indexed; 0 and -1 lead to an insert.
            RecID = AteFontExists(ATE)

            If RecID > 0 Then
                um = eDBUpdateMethod.Update

                sSql = "Update [Index] Set [Name] = @name, [CreatedBy] = @createdby, [DateCreated] = @datecreated, " &
                " [DateChanged] = @datechanged, [FontTyp] = @fonttyp, [CharList] = @charlist, " &
                " [SmallPreview] = @smallpreview, [PreviewImage] = @previewimage WHERE [CLSID] = @clsid; "

                sSmallSql = "Update [Index] Set [Name] = @name, [CreatedBy] = @createdby, [DateCreated] = @datecreated, " &
                " [DateChanged] = @datechanged, [FontTyp] = @fonttyp, [CharList] = @charlist WHERE [CLSID] = @clsid; "

            Else
                um = eDBUpdateMethod.Insert

                sSql = " INSERT INTO [Index] ([Name], [CreatedBy], [DateCreated], [DateChanged], [FontTyp], " &
                " [CharList], [CLSID], [SmallPreview], [PreviewImage]) VALUES (@name, @createdby, " &
                " @datecreated, @datechanged, @fonttyp, @charlist, @clsid, @smallpreview, @previewimage); "

            End If

            ' Trimmed, runs of spaces collapsed, cut to 25 characters: "  My   Font " becomes "My
            ' Font", then "My  Font", then "My Font".
            Dim sName As String = ATE.Name.Trim
            Do While InStr(sName, "  ") > 0
                sName = Replace(sName, "  ", " ")
            Loop
            If sName.Length > 25 Then sName = Left(sName, 25)

            Dim myPvwImage As Byte() = {}
            Dim mySmallImage As Byte() = {}

            Dim SmallUpdate As Boolean = False

            ' With UseICanvas4FntPreview both previews are stored as a single zero byte and the
            ' full statement is used.
            If GlobalSupport_Variables.UseICanvas4FntPreview Then
                SmallUpdate = False
                mySmallImage = {0}
                myPvwImage = {0}
            Else
                ' Previews are rendered on insert or when UpdateImages is set. A failed render, or
                ' skipping images on an update, sets SmallUpdate, which on an update switches to
                ' the statement that leaves the image columns alone; an insert still binds both
                ' images, empty for any that failed.
                If um = eDBUpdateMethod.Insert Or UpdateImages Then
                    Try
                        mySmallImage = Bin.BinFunctions.BitmapToByteArray(ATE.SmallPreviewImage)
                    Catch ex As Exception
                        SmallUpdate = True
                    End Try

                    Try
                        myPvwImage = Bin.BinFunctions.BitmapToByteArray(ATE.CreatePreviewImage("", 7, 0))
                    Catch ex As Exception
                        SmallUpdate = True
                    End Try
                Else
                    SmallUpdate = True
                End If

            End If

            ' sSmallSql is filled only on the update path; an insert always names the image
            ' columns.
            If SmallUpdate And um = eDBUpdateMethod.Update Then sSql = sSmallSql

            Try
                Using DBCmd As New SqlServerCe.SqlCeConnection("Data Source=" & IO.Path.Combine(GlobalSupport_Variables.oSettings.FontsCollectionPath, "ATE-FontIndex.sdf"))
                    If DBCmd.State = ConnectionState.Closed Then DBCmd.Open()

                    Using sqlCmd As New SqlServerCe.SqlCeCommand(sSql, DBCmd)
                        sqlCmd.Parameters.Add("@name", sName)
                        sqlCmd.Parameters.Add("@createdby", ATE.CreatedBy)
                        sqlCmd.Parameters.Add("@datecreated", ATE.DateCreated.ToString("u"))
                        sqlCmd.Parameters.Add("@datechanged", ATE.DateChanged.ToString("u"))
                        sqlCmd.Parameters.Add("@fonttyp", ATE.FontType.ToString.ToUpper)
                        sqlCmd.Parameters.Add("@charlist", ATE.CharList)
                        ' Image parameters are bound only when the chosen statement names them.
                        If Not SmallUpdate Or um = eDBUpdateMethod.Insert Then
                            sqlCmd.Parameters.Add("@smallpreview", mySmallImage)
                            sqlCmd.Parameters.Add("@previewimage", myPvwImage)
                        End If
                        sqlCmd.Parameters.Add("@clsid", ATE.ID)

                        ' 0 means wait without a time limit.
                        sqlCmd.CommandTimeout = 0
                        If um = eDBUpdateMethod.Update Then
                            RecID = sqlCmd.ExecuteNonQuery() * -1
                        Else
                            ' After a one-row insert the new key is read as MAX(ID) on the same
                            ' connection; any other count leaves RecID at the 0 or -1 from
                            ' AteFontExists.
                            Dim retVal As Integer = sqlCmd.ExecuteNonQuery()
                            If retVal = 1 Then
                                sSql = "Select Max(ID) as [ID] from [Index]"
                                Dim sqlCmd2 As New SqlServerCe.SqlCeCommand(sSql, DBCmd)
                                RecID = CInt(sqlCmd2.ExecuteScalar)
                                sqlCmd2.Dispose()
                            End If
                        End If

                        sqlCmd.Dispose()

                    End Using

                    DBCmd.Close()
                    DBCmd.Dispose()

                End Using
            Catch ex As Exception
                ' Any database error gives -4, even though the font file was already written.
                RecID = -4
            End Try

        End If

        Return RecID

    End Function


    ''' <summary>
    ''' A Nothing font returns False without touching the database or the files.
    ''' </summary>
    Public Shared Function DeleteAteFont(ATE As ATEFont, Optional DeletePhysicalFile As Boolean = True) As Boolean

        If ATE Is Nothing Then Return False
        Return DeleteAteFont(ATE.ID, DeletePhysicalFile)

    End Function


    ''' <summary>
    ''' True only when exactly one index row was removed. If requested, the file is deleted whatever
    ''' the database step did, and errors from either step are swallowed; an empty sID does nothing.
    ''' </summary>
    Public Shared Function DeleteAteFont(sID As String, Optional DeletePhysicalFile As Boolean = True) As Boolean

        Dim RecDel As Boolean = False

        If Not sID = "" Then

            Dim sSql As String = "DELETE FROM [Index] WHERE (([CLSID] = @clsid))"

            Try
                Using DBCmd As New SqlServerCe.SqlCeConnection("Data Source=" & IO.Path.Combine(GlobalSupport_Variables.oSettings.FontsCollectionPath, "ATE-FontIndex.sdf"))
                    If DBCmd.State = ConnectionState.Closed Then DBCmd.Open()

                    Using sqlCmd As New SqlServerCe.SqlCeCommand(sSql, DBCmd)
                        sqlCmd.Parameters.Add("@clsid", sID)
                        sqlCmd.CommandTimeout = 0
                        Dim retVal As Integer = sqlCmd.ExecuteNonQuery()
                        If retVal = 1 Then RecDel = True
                        sqlCmd.Dispose()
                    End Using

                    DBCmd.Close()
                    DBCmd.Dispose()

                End Using
            Catch ex As Exception

            End Try

            If DeletePhysicalFile Then
                Dim sFnt As String = ATEFont.GetFontFileName(sID)
                If IO.File.Exists(sFnt) Then
                    Try
                        IO.File.Delete(sFnt)
                    Catch ex As Exception

                    End Try

                End If
            End If

        End If
        Return RecDel

    End Function

    ''' <summary>
    ''' Returns the index metadata for sID from the last matching row, or Nothing when no row
    ''' matches or any error occurs.
    ''' </summary>
    Public Shared Function GetATEFontFL(sID As String) As ATEFL

        Dim ATE As ATEFL = Nothing

        Dim sSql As String = "SELECT [Name], [CreatedBy], [DateCreated], [DateChanged], [FontTyp], [CharList] FROM [Index] WHERE (([CLSID] = @clsid))"

        Try
            Using DBCmd As New SqlServerCe.SqlCeConnection("Data Source=" & IO.Path.Combine(GlobalSupport_Variables.oSettings.FontsCollectionPath, "ATE-FontIndex.sdf"))
                If DBCmd.State = ConnectionState.Closed Then DBCmd.Open()

                Using sqlCmd As New SqlServerCe.SqlCeCommand(sSql, DBCmd)
                    sqlCmd.Parameters.Add("@clsid", sID)
                    sqlCmd.CommandTimeout = 0
                    Using sqlDR As SqlServerCe.SqlCeDataReader = sqlCmd.ExecuteReader
                        Do While sqlDR.Read
                            ATE = New ATEFL
                            ATE.sID = sID
                            ATE.sName = sqlDR("Name")
                            ATE.sCreatedBy = sqlDR("CreatedBy")
                            ATE.dCreated = sqlDR("DateCreated")
                            ATE.dUpdated = sqlDR("DateChanged")
                            ' FontTyp is compared upper-cased to "ANSIFONT", the form
                            ' UpdateAteFont stores; any other text reads as AsciiFont.
                            ATE.eTyp = CInt(IIf(sqlDR("FontTyp").ToString.ToUpper = "ANSIFONT", eAnsiFontTypes.AnsiFont, eAnsiFontTypes.AsciiFont))
                            ATE.sChars = sqlDR("CharList")
                        Loop
                        sqlDR.Dispose()
                    End Using
                    sqlCmd.Dispose()
                End Using

                DBCmd.Close()
                DBCmd.Dispose()

            End Using
        Catch ex As Exception
            ATE = Nothing
        End Try

        Return ATE

    End Function

    ''' <summary>
    ''' Two passes: first each index row whose font file is gone is deleted, then each .ATEF file in
    ''' FontsCollectionPath is read and added, or updated when newer. An error in the first pass
    ''' ends that pass silently.
    ''' </summary>
    Public Shared Sub RefreshFontsIndexDB()

        RaiseEvent DBRefresh_Started()

        Dim sCLSID As String = ""
        Dim sFile As String = ""

        Dim curIdx As Integer = 0
        ' The row count feeds the first pass's progress events; the second pass replaces it by the
        ' folder's file count.
        Dim tblCnt As Integer = AteFontsCount
        Dim sSql As String = "SELECT [CLSID], [Name] FROM [Index] Order by [Name]"

        Try
            Using DBCmd As New SqlServerCe.SqlCeConnection("Data Source=" & IO.Path.Combine(GlobalSupport_Variables.oSettings.FontsCollectionPath, "ATE-FontIndex.sdf"))
                If DBCmd.State = ConnectionState.Closed Then DBCmd.Open()

                Using sqlCmd As New SqlServerCe.SqlCeCommand(sSql, DBCmd)
                    sqlCmd.CommandTimeout = 0
                    Using sqlDR As SqlServerCe.SqlCeDataReader = sqlCmd.ExecuteReader
                        Do While sqlDR.Read
                            curIdx += 1
                            sCLSID = sqlDR("CLSID")
                            sFile = ATEFont.GetFontFileName(sCLSID)

                            ' The delete runs on the same connection while the reader is still
                            ' open on it.
                            If Not IO.File.Exists(sFile) Then
                                sSql = "DELETE FROM [Index] WHERE (([CLSID] = @clsid))"

                                Using sqlCmd2 As New SqlServerCe.SqlCeCommand(sSql, DBCmd)
                                    sqlCmd2.Parameters.Add("@clsid", sCLSID)
                                    sqlCmd2.CommandTimeout = 0
                                    sqlCmd2.ExecuteNonQuery()
                                    sqlCmd2.Dispose()
                                End Using
                                RaiseEvent DBRefresh_FileCheckDeleteFont(curIdx, tblCnt, sCLSID)
                            End If

                            RaiseEvent DBRefresh_FileCheckProcess(curIdx, tblCnt)
                        Loop
                        sqlDR.Dispose()
                    End Using
                    sqlCmd.Dispose()
                End Using

                DBCmd.Close()
                DBCmd.Dispose()

            End Using
        Catch ex As Exception

        End Try

        RaiseEvent DBRefresh_Step1Finished()

        Dim nDStor As New IO.DirectoryInfo(GlobalSupport_Variables.oSettings.FontsCollectionPath)
        curIdx = 0


        If nDStor.Exists Then
            Dim FileList = nDStor.GetFiles()
            ' Counts all files, not only .ATEF ones, and progress is raised for each of them.
            tblCnt = FileList.Length
            For Each nFile As IO.FileInfo In FileList

                curIdx += 1
                If nFile.Extension.ToUpper = ".ATEF" Then
                    Dim sPath As String = nFile.FullName
                    Dim sSysName As String = ""
                    ' Only 40-character names are processed: a 3-character prefix, the
                    ' 32-character key taken as sSysName, and the 5-character ".ATEF" extension (3
                    ' + 32 + 5 = 40).
                    If nFile.Name.Length = 40 Then sSysName = Mid(nFile.Name, 3 + 1, 32)    '*  32 = Lenght MD5 Key 

                    If Not sSysName = "" Then


                        Dim ATF As New ATEFont
                        Try
                            ' A file that cannot be read is skipped.
                            ATF.ReadFontFile(nFile.FullName)
                        Catch ex As Exception
                            ATF = Nothing
                        End Try

                        If ATF IsNot Nothing Then

                            ' The index entry is looked up by the ID stored inside the file, not
                            ' by the file name.
                            Dim ATFL As ATEFL = GetATEFontFL(ATF.ID)
                            Dim DbChange As Boolean = False
                            Dim FntName As String = ATF.Name.Trim
                            If ATFL IsNot Nothing Then
                                ' DateDiff in minutes counts minute boundaries, so the file's
                                ' DateChanged must fall in a later clock minute than the indexed
                                ' one; changes within the same minute are not picked up.
                                If DateDiff(DateInterval.Minute, ATFL.dUpdated, ATF.DateChanged) > 0 Then

                                    ' The events report sSysName, the key taken from the file
                                    ' name, as FontCLSID, while UpdateAteFont keys the row by
                                    ' ATF.ID.
                                    RaiseEvent DBRefresh_FontCheckUpdateFont(curIdx, tblCnt, sSysName, FntName)
                                    'Write-Update-Font to Store DB
                                    DbChange = True

                                End If
                            Else
                                'Write-Add-Font to Store DB
                                RaiseEvent DBRefresh_FontCheckAddFont(curIdx, tblCnt, sSysName, FntName)
                                DbChange = True
                            End If
                            ' Adds or updates the row and regenerates the previews.
                            If DbChange Then UpdateAteFont(ATF)
                        End If

                    End If

                End If
                RaiseEvent DBRefresh_FileCheckProcess(curIdx, tblCnt)

            Next
        End If

        RaiseEvent DBRefresh_Finished()

    End Sub

    ''' <summary>
    ''' Writes each registered provider factory row to the console, columns tab-separated, and
    ''' returns the table.
    ''' </summary>
    Public Shared Function GetProviderFactoryClasses() As DataTable
        ' Retrieve the installed provider factories.
        Dim table As DataTable = DbProviderFactories.GetFactoryClasses()

        ' Display each row and column value.
        Dim curColumn As DataColumn
        Dim curRow As DataRow
        Dim rowData As String = ""

        For Each curRow In table.Rows
            For Each curColumn In table.Columns
                If rowData <> "" Then rowData &= vbTab
                rowData &= curRow(curColumn)
            Next
            Console.WriteLine(rowData)
            rowData = ""
        Next

        Return table
    End Function

    '#### SubClasses #########################################################################################################################

    Public Class SystemFont : Inherits List(Of Image) : Implements ISystemFont

        ''' <summary>
        ''' Item(i) is the strip drawn in colour i: every glyph side by side on one row, with the
        ''' glyph in colour i and the background transparent.
        ''' </summary>
        Public Overloads Property Item(idx As Integer) As Image Implements ISystemFont.Item
            Get
                Return MyBase.Item(idx)
            End Get
            Set(value As Image)
                MyBase.Item(idx) = value
            End Set
        End Property

        ''' <summary>
        ''' Source rectangle of each character within a strip; character i starts at x = i times
        ''' width, so with an 8x16 font character 65 is (520, 0, 8, 16).
        ''' </summary>
        Public Property Bounds As New List(Of RectangleF) Implements ISystemFont.Bounds

        Public Property Font As IFntMgr_FontCharSet Implements ISystemFont.Font
            Get
                Return _Font
            End Get
            Set(value As IFntMgr_FontCharSet)
                ' Only FntMgr_FontCharSet values fit; CType throws InvalidCastException for other
                ' implementations.
                _Font = CType(value, FntMgr_FontCharSet)
            End Set
        End Property
        Private _Font As FntMgr_FontCharSet = Nothing

        ''' <summary>
        ''' Can differ from [Count] that can differ from [characters in the file]
        ''' </summary>
        Private _NumChars As Short = 256

        Public ReadOnly Property ID As String Implements ISystemFont.ID
            Get
                If _Font Is Nothing Then Return Nothing
                Return _Font.ID
            End Get
        End Property

        Public ReadOnly Property FontName As String Implements ISystemFont.FontName
            Get
                If _Font Is Nothing Then Return Nothing
                Return _Font.FontName
            End Get
        End Property

        Public ReadOnly Property Height As Byte Implements ISystemFont.Height
            Get
                ' Without a font the cell is 8x16; a size above 255 throws OverflowException in
                ' the conversion to Byte.
                Dim fh As Integer = If(_Font Is Nothing, 16, _Font.FontHeight)
                Return CType(fh, Byte)
            End Get
        End Property

        Public ReadOnly Property Width As Byte Implements ISystemFont.Width
            Get
                Dim fw As Integer = If(_Font Is Nothing, 8, _Font.FontWidth)
                Return CType(fw, Byte)
            End Get
        End Property

        Public ReadOnly Property NumChars As Short Implements ISystemFont.NumChars
            Get
                Return _NumChars
            End Get
        End Property

        Public ReadOnly Property FontID As Integer Implements ISystemFont.FontID
            Get
                If _Font Is Nothing Then Return -1
                Return _Font.FontID
            End Get
        End Property

        Public ReadOnly Property ShortName As String Implements ISystemFont.ShortName
            Get
                If _Font Is Nothing Then Return Nothing
                Return _Font.ShortName
            End Get
        End Property

        Public ReadOnly Property SystemID As Integer Implements ISystemFont.SystemID
            Get
                If _Font Is Nothing Then Return -1
                Return _Font.System
            End Get
        End Property

        Public ReadOnly Property SystemName As String Implements ISystemFont.SystemName
            Get
                If _Font Is Nothing Then Return Nothing
                Return _Font.SystemName
            End Get
        End Property

        Public ReadOnly Property SubFontID As Integer Implements ISystemFont.SubFontID
            Get
                If _Font Is Nothing Then Return -1
                Return _Font.SubFontID
            End Get
        End Property

        Public ReadOnly Property SubTypeName As String Implements ISystemFont.SubTypeName
            Get
                If _Font Is Nothing Then Return Nothing
                Return _Font.SubTypeName
            End Get
        End Property

        Public ReadOnly Property HardSpace As Byte Implements ISystemFont.HardSpace
            Get
                ' Without a font the hard space is 0 and the end marker 255.
                Dim hs As Integer = If(_Font Is Nothing, 0, _Font.HardSpace)
                Return CType(hs, Byte)
            End Get
        End Property

        Public ReadOnly Property EndMarker As Byte Implements ISystemFont.EndMarker
            Get
                Dim em As Integer = If(_Font Is Nothing, 255, _Font.EndMarker)
                Return CType(em, Byte)
            End Get
        End Property

        Public ReadOnly Property FontBits As Byte() Implements ISystemFont.FontBits
            Get
                If _Font Is Nothing Then Return {}
                Return _Font.FontBits
            End Get
        End Property

        Public ReadOnly Property ForeGroundBmps As Image() Implements ISystemFont.ForeGroundBmps
            Get
                ' Copies the strips into a new array; an empty list gives an empty array.
                If Count <= 0 Then Return {}
                Return ToArray()
            End Get
        End Property

        ''' <summary>
        ''' Strips are built first because ProcessFntFileSet sets _NumChars from the file header;
        ''' Bounds then gets one rectangle per declared character. f must not be Nothing.
        ''' </summary>
        Public Sub New(f As FntMgr_FontCharSet, bUseAlt As Boolean, Optional custpal() As Color = Nothing)
            _Font = f

            Dim i As Integer = 0
            AddRange(ProcessFntFileSet(_Font.FontBits, bUseAlt, custpal))

            For i = 0 To _NumChars - 1
                Bounds.Add(New RectangleF(i * f.FontWidth, 0, f.FontWidth, f.FontHeight))
            Next

        End Sub


#Region "Font Import"

        ''' <summary>
        ''' Decodes fntBytes and returns one 32-bit strip per palette colour, 16 or custpal.Length.
        ''' Layout: three little-endian 16-bit words give width, height and character count, then
        ''' each character's rows follow at width / 8 bytes per row.
        ''' </summary>
        Private Function ProcessFntFileSet(fntBytes As Byte(), Optional usealtcol As Boolean = False, Optional custpal As Color() = Nothing) As List(Of Bitmap)
            Dim lstBmp As List(Of Bitmap) = New List(Of Bitmap)
            Dim fontpage As New List(Of Byte(,))
            Dim numc As Integer = 16

            Dim pall, palb As ColorPalette
            ' In pall index 0 is transparent and the rest opaque, used for strips 1 onward with
            ' background 0. Strip 0 needs a black foreground, so palb makes index 0 opaque and
            ' index 7 transparent, and that strip uses 7 as background.
            If custpal Is Nothing Then
                If Not usealtcol Then
                    pall = BuildMSDOSAnsiColorsPalette()
                    palb = BuildMSDOSAnsiColorsPalette()
                    palb.Entries(0) = Color.FromArgb(255, aDefaultColors(0))
                    palb.Entries(7) = Color.FromArgb(0, aDefaultColors(7))
                Else
                    pall = BuildAltMSDOSAnsiColorsPalette()
                    palb = BuildAltMSDOSAnsiColorsPalette()
                    palb.Entries(0) = Color.FromArgb(255, aAlternateColors(0))
                    palb.Entries(7) = Color.FromArgb(0, aAlternateColors(7))
                End If

            Else
                numc = custpal.Length
                pall = BuildCustomAnsiColorsPalette(custpal)
                palb = BuildCustomAnsiColorsPalette(custpal)
                palb.Entries(0) = Color.FromArgb(255, custpal(0))
                ' With a custom palette entry 7 keeps its own RGB value but gets alpha 0, like the
                ' built-in tables.
                palb.Entries(7) = Color.FromArgb(0, palb.Entries(7))
            End If

            Dim fcol As Byte = 7
            Dim bcol As Byte = 0
            Dim dp As Long = 0
            Dim wdth As Integer = 0
            Dim hght As Integer = 0
            Dim numch As Integer = 0

            ' Header example: bytes 08 00 10 00 00 01 give width 8, height 16 and 256 characters.
            wdth = GetWordLE(fntBytes, dp)
            hght = GetWordLE(fntBytes, dp)
            numch = GetWordLE(fntBytes, dp)

            _NumChars = CShort(numch)

            For i = 0 To numch - 1 'VGA & EGA
                ' One bit per pixel in rows of width / 8 bytes; for width 8 each row is one byte.
                Dim fm(0 To hght - 1, 0 To wdth / 8 - 1) As Byte
                For y = 0 To hght - 1
                    For x As Integer = 0 To wdth / 8 - 1
                        fm(y, x) = GetByte(fntBytes, dp)
                    Next
                Next
                fontpage.Add(fm)
            Next

            ' Up to 16 colours fit a four-bit indexed strip; more need eight bits.
            Dim bit As Integer = If(numc <= 16, 4, 8)

            '#####################################################################################################
            For mm As Short = 0 To CShort(numc - 1)

                ' All characters sit side by side: 256 characters of width 8 make a
                ' 2048-pixel-wide strip.
                Dim myBmp As New Bitmap(wdth * fontpage.Count, hght, If(bit = 4, PixelFormat.Format4bppIndexed, PixelFormat.Format8bppIndexed))
                If mm = 0 Then
                    fcol = CByte(mm)
                    bcol = 7
                    myBmp.Palette = palb
                Else
                    fcol = CByte(mm)
                    bcol = 0
                    myBmp.Palette = pall
                End If

                Dim bmpdata As BitmapData = myBmp.LockBits(New Rectangle(0, 0, myBmp.Width, myBmp.Height), ImageLockMode.ReadWrite, myBmp.PixelFormat)
                Dim MyScan0 As IntPtr = bmpdata.Scan0
                ' Here Stride is the total byte count of the locked image, copied out into ss and
                ' back after editing.
                Dim Stride As Integer = bmpdata.Stride * myBmp.Height
                Dim ss(0 To Stride) As Byte

                Marshal.Copy(MyScan0, ss, 0, Stride)
                Dim pos As Integer = 0

                For pg As Integer = 0 To fontpage.Count - 1
                    Dim strPos As Integer = pg * wdth

                    For y = 0 To hght - 1
                        For x = 0 To wdth - 1
                            ' Eight bits use one byte per pixel; four bits pack two pixels per
                            ' byte, so pixel 5 of character 1 in an 8-wide font sits in byte (8 +
                            ' 5) / 2 = 6 of its row.
                            If bit = 8 Then
                                pos = y * bmpdata.Stride + strPos + x
                            Else
                                pos = CInt(Int(y * bmpdata.Stride + (strPos + x) / 2))  'Int() instead of CInt() alone, because CInt() rounds
                            End If

                            ' cbLng picks the byte within the row and cbBit the bit: x 0 gives 8,
                            ' x 7 gives 1, x 9 gives byte 1 and bit 7, so the leftmost pixel maps
                            ' to the highest bit number handed to ExamineBit.
                            Dim cbLng As Integer = CInt(Math.Floor(x / 8)) 'ByteCount
                            Dim cbBit As Byte = CByte(8 - (x - cbLng * 8)) 'BitCount

                            If bit = 8 Then
                                ss(pos) = CByte(IIf(Bin.BinFunctions.ExamineBit(fontpage(pg)(y, cbLng), cbBit), fcol, bcol))
                            Else
                                Dim bb As Byte = ss(pos)
                                ' Odd x fills the low nibble, even x the high one: (bb << 4 >> 4)
                                ' is the low nibble because shifting a Byte drops the upper bits,
                                ' and (bb >> 4) * 16 is the high nibble; each is subtracted before
                                ' the new index is added.
                                If x Mod 2 Then
                                    ss(pos) = CByte(bb - (bb << 4 >> 4) + (IIf(Bin.BinFunctions.ExamineBit(fontpage(pg)(y, cbLng), cbBit), fcol, bcol)))
                                Else
                                    ss(pos) = CByte(bb - (bb >> 4) * 16 + (IIf(Bin.BinFunctions.ExamineBit(fontpage(pg)(y, cbLng), cbBit), fcol, bcol) * 16))
                                End If
                            End If
                        Next
                    Next

                Next

                Marshal.Copy(ss, 0, MyScan0, Stride)
                myBmp.UnlockBits(bmpdata)

                ' The strip is kept as a 32-bit copy of the indexed one, so the transparent palette
                ' entry stays transparent when drawn (GDI+ under Mono draws indexed bitmaps opaque).
                Dim ents As Color() = myBmp.Palette.Entries
                Dim argb(myBmp.Width * myBmp.Height - 1) As Integer
                For y = 0 To myBmp.Height - 1
                    For x As Integer = 0 To myBmp.Width - 1
                        ' Reads the index back from ss: the byte itself for eight bits, otherwise
                        ' the high nibble for even x and the low one for odd x.
                        Dim bIdx As Byte = ss(y * bmpdata.Stride + If(bit = 8, x, x \ 2))
                        argb(y * myBmp.Width + x) = ents(If(bit = 8, bIdx, If(x Mod 2 = 0, bIdx >> 4, bIdx And 15))).ToArgb
                    Next
                Next
                Dim strip As New Bitmap(myBmp.Width, myBmp.Height, PixelFormat.Format32bppArgb)
                Dim stripdata As BitmapData = strip.LockBits(New Rectangle(0, 0, strip.Width, strip.Height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
                Marshal.Copy(argb, 0, stripdata.Scan0, argb.Length)
                strip.UnlockBits(stripdata)
                bmpdata = Nothing
                ss = Nothing

                lstBmp.Add(strip)
                ' Only the 32-bit strip is kept; the indexed bitmap is disposed.
                myBmp.Dispose()
                myBmp = Nothing

            Next

            Return lstBmp
        End Function

        ''' <summary>
        ''' Returns the byte at lngPos and advances it; past the end it returns 0 without moving, so
        ''' a short file reads as zeros.
        ''' </summary>
        Public Shared Function GetByte(arr As Byte(), ByRef lngPos As Long) As Byte
            If lngPos < arr.Length Then
                lngPos += 1
                Return arr(CInt(lngPos - 1))
            End If
            Return 0
        End Function

        ''' <summary>
        ''' Low byte first, as the left operand is evaluated first: 10 00 gives 16. Returns 0 when
        ''' fewer than two bytes remain.
        ''' </summary>
        Public Shared Function GetWordLE(arr As Byte(), ByRef lngPos As Long) As UShort
            If lngPos + 1 < arr.Length Then
                Return CType(GetByte(arr, lngPos) + GetByte(arr, lngPos) * 256, UShort)
            Else
                Return 0
            End If
        End Function

        '** Palettes **

        Public Shared Function BuildCustomAnsiColorsPalette(cols As Color()) As ColorPalette

            ' The palette is taken from a throwaway indexed bitmap sized for the colour count;
            ' entry 0 gets alpha 0 so colour 0 draws transparent.
            Dim bmp As New Bitmap(1, 1, If(cols.Length <= 16, PixelFormat.Format4bppIndexed, PixelFormat.Format8bppIndexed))
            Dim pal As ColorPalette = bmp.Palette

            For i As Short = 0 To cols.Length - 1
                pal.Entries(i) = Color.FromArgb(CInt(IIf(i = 0, 0, 255)), cols(i))
            Next

            bmp.Dispose()
            bmp = Nothing

            Return pal

        End Function

        ''' <summary>
        ''' Default table with entry 0 transparent, the base palette that ProcessFntFileSet adjusts
        ''' for strip 0.
        ''' </summary>
        Public Shared Function BuildMSDOSAnsiColorsPalette() As ColorPalette

            Dim bmp As New Bitmap(1, 1, PixelFormat.Format4bppIndexed)
            Dim pal As ColorPalette = bmp.Palette

            For i As Byte = 0 To 15
                pal.Entries(i) = Color.FromArgb(CInt(IIf(i = 0, 0, 255)), aDefaultColors(i))
            Next

            bmp.Dispose()
            bmp = Nothing

            Return pal

        End Function

        ''' <summary>
        ''' Alternate table with entry 0 transparent, used the same way.
        ''' </summary>
        Public Shared Function BuildAltMSDOSAnsiColorsPalette() As ColorPalette

            Dim bmp As New Bitmap(1, 1, PixelFormat.Format4bppIndexed)
            Dim pal As ColorPalette = bmp.Palette

            For i As Byte = 0 To 15
                pal.Entries(i) = Color.FromArgb(CInt(IIf(i = 0, 0, 255)), aAlternateColors(i))
            Next

            bmp.Dispose()
            bmp = Nothing

            Return pal

        End Function

#End Region


    End Class

End Class
End Namespace
