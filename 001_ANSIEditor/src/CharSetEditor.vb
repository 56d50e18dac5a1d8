''' <summary>
''' A User Interface for Editing and Creating character sets for ANSI-Editor.  Includes an importer and exporter
''' as well as the utilities found within the ANSI-Editor system font manager
''' </summary>
Public Class CharSetEditor
    Private _ShowImportExport As Boolean = True
    Private _ShowEncodingSelection As Boolean = True
    Private _ShowControlButtons As Boolean = True
    ''' <summary>
    ''' Starts as an empty string, not Nothing, because the FontFileName setter calls Equals on it.
    ''' </summary>
    Private _FontFileName As String = ""
    Private _SystemFont As ISystemFont
    Private _FontForeColor As Color = Drawing.Color.White
    Private _FontBackColor As Color = Drawing.Color.Black

    ''' <summary>
    ''' Set to false To hide the Import / Export buttons used To move FNT files from disk To the CUSTOM slots
    ''' And export custom slots To disk As FNT files
    ''' </summary>
    ''' <returns>Returns if The Import/Export buttons are visible</returns>
    ''' <value>Set to true To display the Import / Export buttons used To move FNT files from disk To the CUSTOM slots 
    ''' And export custom slots To disk As FNT files</value>
    Public Property ShowImportExport As Boolean
        Get
            Return _ShowImportExport
        End Get
        Set(value As Boolean)
            ' pControls is hidden only when all three groups are hidden, and it is shown again as
            ' soon as any one of them is shown.
            If Not value.Equals(_ShowImportExport) Then
                _ShowImportExport = value
                If _ShowImportExport Then
                    pControls.Visible = True
                    btnImport.Visible = True
                    btnExport.Visible = True
                Else
                    btnImport.Visible = False
                    btnExport.Visible = False
                    If Not _ShowEncodingSelection And Not _ShowControlButtons Then
                        pControls.Visible = False
                    End If
                End If
                Me.Invalidate()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Set this To false To hide the combo box that shows the available encodings
    ''' </summary>
    ''' <value>True = Show encodging selection box.  False = Hide encoding selection box</value>
    ''' <returns>Returns if the encoding select box is visible</returns>
    Public Property ShowEncodingSelection As Boolean
        Get
            Return _ShowEncodingSelection
        End Get
        Set(value As Boolean)
            ' Same panel rule as ShowImportExport. The panel stays visible while any group is
            ' shown.
            If Not value.Equals(_ShowEncodingSelection) Then
                _ShowEncodingSelection = value
                If _ShowEncodingSelection Then
                    selEncoding.Visible = True
                    lblEncoding.Visible = True
                    pControls.Visible = True
                Else
                    selEncoding.Visible = False
                    lblEncoding.Visible = False
                    If Not _ShowControlButtons And Not _ShowImportExport Then
                        pControls.Visible = False
                    End If
                End If
                Me.Invalidate()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Set this to false to hide the Save / Retart Edit buttons.  Hiding the buttons is useful when the user
    ''' control Is embedded In a parent dialog And will be controlled by the parent.
    ''' </summary>
    ''' <value>True To show the Save / Restart Edit buttons.  False = hide</value>
    ''' <returns>Returns if the Save / Restart Edit buttons are visible</returns>
    Public Property ShowControlButtons As Boolean
        Get
            Return _ShowControlButtons
        End Get
        Set(value As Boolean)
            ' Same panel rule as ShowImportExport. The panel stays visible while any group is
            ' shown.
            If Not value.Equals(_ShowControlButtons) Then
                _ShowControlButtons = value
                If _ShowControlButtons Then
                    pControls.Visible = True
                    btnSaveFntFile.Visible = True
                    btnEndFontEdit.Visible = True
                Else
                    btnSaveFntFile.Visible = False
                    btnEndFontEdit.Visible = False
                    If Not _ShowEncodingSelection And Not _ShowImportExport Then
                        pControls.Visible = False
                    End If
                End If
                Me.Invalidate()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Sets / gets the full path of the font file to be displayed In the font previewer and/or editor
    ''' </summary>
    ''' <value>Full path To the font file To be loaded</value>
    ''' <returns>Returns the full path of the font file loaded in the previewer / editor</returns>
    Public Property FontFileName As String
        Get
            Return _FontFileName
        End Get
        Set(value As String)
            If Not _FontFileName.Equals(value) Then
                _FontFileName = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Sets / gets the color used for foreground (1 bits) in the font previewer
    ''' </summary>
    ''' <value>Drawing.Color used for the foreground color</value>
    ''' <returns>Drawing.Color used for the foreground</returns>
    Public Property FontForeColor As Color
        Set(value As Color)
            If Not _FontForeColor.Equals(value) Then
                _FontForeColor = value
                ' Builds the RRGGBB string passed to ProcessPreview. PadLeft keeps two digits per
                ' channel, since Hex(10) gives "A". For example, Color (255, 10, 0) gives
                ' "FF0A00".
                sForeColor = Hex(FontForeColor.R).ToString.PadLeft(2, "0") & Hex(FontForeColor.G).ToString.PadLeft(2, "0") & Hex(FontForeColor.B).ToString.PadLeft(2, "0")
            End If
        End Set
        Get
            Return _FontForeColor
        End Get
    End Property
    ''' <summary>
    ''' Sets / gets the color used for the background (0 bits) in the font previewer
    ''' </summary>
    ''' <value>Drawing.Color to be used for th efont previewer background</value>
    ''' <returns>Drawing.Color used for the background</returns>
    Public Property FontBackColor As Color
        Set(value As Color)
            If Not _FontBackColor.Equals(value) Then
                _FontBackColor = value
                ' Same RRGGBB form as sForeColor. For example, Color (0, 0, 128) gives "000080".
                sBackColor = Hex(FontBackColor.R).ToString.PadLeft(2, "0") & Hex(FontBackColor.G).ToString.PadLeft(2, "0") & Hex(FontBackColor.B).ToString.PadLeft(2, "0")
            End If
        End Set
        Get
            Return _FontBackColor
        End Get
    End Property
    ''' <summary>
    ''' Sets / gets the text displayed on the save font button (shown if ShowControlButtons is true)
    ''' </summary>
    ''' <value>String to be displayed on the save button</value>
    ''' <returns>String currently displayed on the save button</returns>
    Public Property SaveButtonLabel() As String
        Set(ByVal value As String)
            If Not value = btnSaveFntFile.Text Then
                btnSaveFntFile.Text = value
                btnSaveFntFile.Invalidate()
            End If
        End Set
        Get
            Return btnSaveFntFile.Text
        End Get
    End Property
    ''' <summary>
    ''' Sets / gets the text displayed on the restart edit Button (shown if ShowControlButtons is true)
    ''' </summary>
    ''' <value>String to be displayed on the restart edit button</value>
    ''' <returns>String currently displayed on the restart edit button</returns>
    Public Property EndEditButtonLabel() As String
        Set(ByVal value As String)
            If Not value = btnEndFontEdit.Text Then
                btnEndFontEdit.Text = value
                btnEndFontEdit.Invalidate()
            End If
        End Set
        Get
            Return btnEndFontEdit.Text
        End Get
    End Property
    ''' <summary>
    ''' Returns the current encoding used by the system font manager
    ''' </summary>
    ''' <returns>Encoding</returns>
    Public ReadOnly Property Encoding() As System.Text.Encoding
        Get
            Return SystemFontsManager.SystemFontsMgr.EditEncoding
        End Get
    End Property
    ''' <summary>
    ''' Returns the last font bits
    ''' </summary>
    ''' <value>ISystemFont</value>
    ''' <returns>SystemFontObject containing the bits for the font loaded into the previewer</returns>
    Public ReadOnly Property SystemFont() As ISystemFont
        Get
            Return _SystemFont
        End Get
    End Property
    ''' <summary>
    ''' Fired when a system font has been loaded into the previewer.
    ''' </summary>
    ''' <param name="sender">The control that trigger the event</param>
    ''' <param name="e">Event arguments</param>
    Public Event SystemFontLoaded(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Fired when the font has been saved
    ''' </summary>
    ''' <param name="sender">The control that trigger the event</param>
    ''' <param name="e">Event arguments</param>
    Public Event SystemFontSaved(ByVal sender As Object, ByVal e As EventArgs)
    Public Event SystemFontEditFinished(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Fired when the Encoding (codepage) to use when loading / saving is changed
    ''' </summary>
    ''' <param name="sender">The control that trigger the event</param>
    ''' <param name="e">Event arguments</param>
    Public Event SystemEncodingChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Loads the bits of a system font object into the previewer
    ''' </summary>
    ''' <param name="sysfont">System font to be previewed</param>
    Public Overloads Sub LoadFont(ByVal sysfont As ISystemFont)
        Application.UseWaitCursor = True
        ' Pumps pending messages so the wait cursor shows before the synchronous load blocks the
        ' UI thread.
        Application.DoEvents()
        _SystemFont = sysfont
        ' ProcessPreview takes a path, so the font bits go to a new temp file. That temp file
        ' becomes the file that SaveFont and Export use until another name is set.
        _FontFileName = System.IO.Path.GetTempFileName
        System.IO.File.WriteAllBytes(_FontFileName, sysfont.FontBits)
        pPreview.Visible = False
        pPreview.SuspendLayout()
        SystemFontsManager.SystemFontsMgr.ProcessPreview(pPreview, _FontFileName, sForeColor, sBackColor)
        pPreview.ResumeLayout()
        pPreview.Visible = True
        pPreview.Invalidate()
        btnEndFontEdit.Enabled = True
        btnSaveFntFile.Enabled = True
        Application.UseWaitCursor = False
        RaiseEvent SystemFontLoaded(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' An empty sFile reloads the current _FontFileName. If that file does not exist, nothing
    ''' changes and SystemFontLoaded is not raised.
    ''' </summary>
    Public Overloads Sub LoadFont(Optional ByVal sFile As String = "")
        If Not sFile = "" Then
            _FontFileName = sFile
        End If

        If System.IO.File.Exists(_FontFileName) Then
            Dim w, h, midpoint As Integer
            Application.UseWaitCursor = True
            Application.DoEvents()
            Dim fbits() As Byte = System.IO.File.ReadAllBytes(_FontFileName)
            Dim pos As Long = 0
            w = 0
            h = 0
            midpoint = 0
            ' The first three little-endian words of the file are read in this order as width,
            ' height and midpoint.
            w = Fonts.FntMgr.SystemFont.GetWordLE(fbits, pos)
            h = Fonts.FntMgr.SystemFont.GetWordLE(fbits, pos)
            midpoint = Fonts.FntMgr.SystemFont.GetWordLE(fbits, pos)
            ' Built the same way as in SaveFont. Keep the two constructions in step so a loaded
            ' font and a saved font give the same SystemFont.
            Dim sfc As New Fonts.FntMgr_FontCharSet(fbits, _FontFileName, w, h, 0, 1, -1, 0, 255, "", "", "")
            _SystemFont = New Fonts.FntMgr.SystemFont(sfc, False, Nothing)

            pPreview.Visible = False
            pPreview.SuspendLayout()
            SystemFontsManager.SystemFontsMgr.ProcessPreview(pPreview, _FontFileName, sForeColor, sBackColor)
            pPreview.ResumeLayout()
            pPreview.Visible = True
            pPreview.Invalidate()
            btnEndFontEdit.Enabled = True
            btnSaveFntFile.Enabled = True
            Application.UseWaitCursor = False
            RaiseEvent SystemFontLoaded(Me, EventArgs.Empty)
        End If
    End Sub
    ''' <summary>Save the current font in the system font manager (if no file is specified) or save the font in the file specified.</summary>
    ''' <param name="sFile">File Name to save the ansisystemfont object To disk As</param>
    Public Overloads Sub SaveFont(Optional ByVal sFile As String = "")
        If Not sFile = "" Then
            _FontFileName = sFile
        End If
        Application.UseWaitCursor = True
        Application.DoEvents()
        ' The manager writes the file first. The file is then read back so SystemFont holds the
        ' bits actually on disk.
        SystemFontsManager.SystemFontsMgr.SaveFont(_FontFileName)
        Dim w, h, midpoint As Integer
        Dim fbits() As Byte = System.IO.File.ReadAllBytes(_FontFileName)
        Dim pos As Long = 0
        w = 0
        h = 0
        midpoint = 0
        w = Fonts.FntMgr.SystemFont.GetWordLE(fbits, pos)
        h = Fonts.FntMgr.SystemFont.GetWordLE(fbits, pos)
        midpoint = Fonts.FntMgr.SystemFont.GetWordLE(fbits, pos)
        Dim sfc As New Fonts.FntMgr_FontCharSet(fbits, _FontFileName, w, h, 0, 1, -1, 0, 255, "", "", "")
        _SystemFont = New Fonts.FntMgr.SystemFont(sfc, False, Nothing)
        Application.UseWaitCursor = False
        RaiseEvent SystemFontSaved(Me, EventArgs.Empty)
    End Sub
    ''' <summary>Clear the font previewer</summary>
    Public Sub Clear()
        ' Only the preview is emptied. SystemFont and FontFileName keep their last values.
        For i As Integer = pPreview.Controls.Count - 1 To 0 Step -1
            pPreview.Controls(i).Dispose()
        Next
        pPreview.Controls.Clear()
        btnSaveFntFile.Enabled = False
    End Sub
    ''' <summary>Chages the encoding used to load / save fonts.  See the System.Text.Encoding class or the 
    ''' Encoding info class for available codepages / encodings.</summary>
    ''' <param name="codepage">Codepage used for loading / saving custom fonts</param>
    Public Sub SetEncoding(ByVal codepage As Integer)
        ' If no listed encoding has this code page, nothing changes and no event is raised.
        For i = 0 To selEncoding.Items.Count - 1
            If DirectCast(selEncoding.Items.Item(i), Text.EncodingInfo).CodePage = codepage Then
                SystemFontsManager.SystemFontsMgr.EditEncoding = DirectCast(selEncoding.Items.Item(i), Text.EncodingInfo).GetEncoding
                ' When the index actually changes, this also runs selEncodingChanged, which sets
                ' EditEncoding and raises SystemEncodingChanged itself.
                If selEncoding.SelectedIndex = i Then
                    RaiseEvent SystemEncodingChanged(Me, EventArgs.Empty)
                Else
                    selEncoding.SelectedIndex = i
                End If
                Exit For
            End If
        Next
    End Sub
    Private Sub selEncodingChanged(sender As Object, e As EventArgs)
        ' The index is -1 when nothing is selected, for example while the list is rebound. There
        ' is no EncodingInfo to read then.
        If selEncoding.SelectedIndex = -1 Then
            Exit Sub
        End If
        Dim enc As Text.EncodingInfo = DirectCast(selEncoding.Items.Item(selEncoding.SelectedIndex), Text.EncodingInfo)
        SystemFontsManager.SystemFontsMgr.EditEncoding = enc.GetEncoding
        RaiseEvent SystemEncodingChanged(Me, EventArgs.Empty)
    End Sub
    Private Sub btnSaveFntFile_Click(sender As Object, e As EventArgs) Handles btnSaveFntFile.Click
        SaveFont(_FontFileName)
    End Sub
    Private Sub btnEndFontEdit_Click(sender As Object, e As EventArgs) Handles btnEndFontEdit.Click
        Clear()
        ' Clear disables only Save, so Return is disabled here until the next LoadFont.
        btnEndFontEdit.Enabled = False
        RaiseEvent SystemFontEditFinished(Me, EventArgs.Empty)
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        selEncoding.DataSource = System.Text.Encoding.GetEncodings
        selEncoding.DisplayMember = "DisplayName"
        ' The handler is attached after binding and before SetEncoding(437), so the initial code
        ' page 437 goes through it as well.
        AddHandler selEncoding.SelectedIndexChanged, AddressOf selEncodingChanged
        SetEncoding(437)
        ' The designer leaves these hidden. They are shown here to match the default
        ' _ShowEncodingSelection = True.
        selEncoding.Visible = True
        lblEncoding.Visible = True
        ' Raises both controls to the front within pControls so the other buttons do not cover
        ' them.
        selEncoding.BringToFront()
        lblEncoding.BringToFront()
    End Sub


    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim sFile As String = ""
            sFile = SaveFileDialog1.FileName
            Try
                ' File.Copy without overwrite fails if the target exists, so the target is removed
                ' first. The delete is skipped when the target is the current font file, so the
                ' source is never deleted.
                If IO.File.Exists(sFile) And Not _FontFileName = sFile Then
                    IO.File.Delete(sFile)
                End If
                IO.File.Copy(_FontFileName, sFile)
                MsgBox("Font Saved at " & sFile, , "Saved")
            Catch ex As Exception
                MsgBox("Unable to Save Custom Font at " & sFile, , "Error Saving Font")
            End Try
        End If
    End Sub

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            If IO.File.Exists(OpenFileDialog1.FileName) Then
                Try
                    ' The font is loaded from the chosen file before the temp copy below is made.
                    LoadFont(OpenFileDialog1.FileName)
                    Dim newfn As String = System.IO.Path.GetTempFileName
                    Try
                        IO.File.Copy(OpenFileDialog1.FileName, newfn, True)
                        ' Later saves and exports then use the temp copy, not the user's original
                        ' file. If the copy fails, _FontFileName stays the chosen file.
                        _FontFileName = newfn
                    Catch ex As Exception

                    End Try

                    MsgBox("Font Imported from " & OpenFileDialog1.FileName, , "Imported")
                Catch ex As Exception
                    Application.UseWaitCursor = False
                    MsgBox("Unable to IMport Custom Font at " & OpenFileDialog1.FileName, , "Error Importing Font")

                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Must stay the hex form of _FontForeColor's initial White. The setter only rebuilds this
    ''' string when the colour changes.
    ''' </summary>
    Private sForeColor As String = "FFFFFF"
    Private sBackColor As String = "000000"
End Class
