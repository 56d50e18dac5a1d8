' Shows the save and export dialogs for the canvas and sends the chosen target either to the
' canvas's own writer or to ExecExport. SaveAs offers only the formats that can hold the canvas,
' given its custom palette, custom font, page width and whether its file is an animation. It
' builds the dialog filter string alongside a dictionary that maps each extension to its 1-based
' filter index. It then preselects a filter from the current file name, and after the dialog it
' turns the chosen index back into an extension to pick the save path. ExportFile is a
' single-format dialog that goes straight to ExecExport. Both methods stop key input before their
' dialog and resume it afterwards.
Imports System.IO
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables
Imports RentaZa
Imports TorvoNor
Imports NorviVio.FileTypes
Imports ANSI_Editor.AnsiMusic
Imports ANSI_Editor.GlobalSupport
Imports Ionic.Zip

Partial Public Class AnsiEditor
    Inherits ANSI_Editor.KeyboardAndMouseV3

    ''' <summary>
    ''' oAF is the canvas being saved. bShowMsg only controls the MRU menu refresh and the success
    ''' message; settings and the MRU list are updated either way.
    ''' </summary>
    Public Sub SaveAs(ByRef oAF As ICanvas, Optional bShowMsg As Boolean = True)
        Dim ofdFilter As String = ""
        ' Each customFilters.Add must be matched by exactly one "Description|*.EXT" pair appended
        ' to ofdFilter, in the same order. If they drift apart, the FilterIndex lookups below
        ' select the wrong format.
        Dim iCount As Integer = 0

        SaveFileDialog1.AddExtension = True
        SaveFileDialog1.RestoreDirectory = False

        'build file extension filter
        Dim sSugName As String = "NEW.ANS"
        ' Dictionary keys are upper-case with a leading dot, so sSugExt is kept in that form for
        ' the ContainsKey test.
        Dim sSugExt As String = ".ANS"

        Dim customFilters As New Dictionary(Of String, Integer)

        iCount = 1
        ' The classic BBS and text formats are offered only when the canvas uses neither a custom
        ' palette nor a custom font.
        If oAF.bHasCustomPal = False AndAlso oAF.bHasCustomFnt = False Then
            'standard ansi file types
            If oAF.PageSize.Width <= 80 Then
                customFilters.Add(".ANS", iCount) : iCount += 1
                customFilters.Add(".PCB", iCount) : iCount += 1
                customFilters.Add(".WC2", iCount) : iCount += 1
                customFilters.Add(".WC3", iCount) : iCount += 1
                customFilters.Add(".AVT", iCount) : iCount += 1

                If ofdFilter <> "" Then ofdFilter = ofdFilter & "|"
                ofdFilter = ofdFilter & "Ansi File (*.ANS)|*.ANS|" &
                        "PCBoard ANSI (*.PCB)|*.PCB|" & _
                        "Wildcat 2.X Ansi (*.WC2)|*.WC2|" &
                        "Wildcat 3.X Ansi (*.WC3)|*.WC3|" &
                        "Avatar Ansi (*.AVT)|*.AVT"
            End If


            'standard text/binary Ansi file types 
            customFilters.Add(".ASC", iCount) : iCount += 1
            customFilters.Add(".BIN", iCount) : iCount += 1
            If ofdFilter <> "" Then ofdFilter = ofdFilter & "|"
            ofdFilter = ofdFilter & "ASCII File (*.ASC)|*.ASC|Binary Ansi (*.BIN)|*.BIN"
        End If
        ' When the canvas has both a custom palette and a custom font, this branch wins and the
        ' ElseIf font branch is skipped. ADF/IDF still get the height-16 check here through the
        ' combined condition.
        If oAF.bHasCustomPal = True Then
            'custom palettes only specific formats support custom fonts/palettes
            'TND/ADF/IDF/XBin does not support more than 16 colors, nor more than 256 characters so no 32 color fonts
            'xbin does not support ICE Colors as of now
            If oAF.PageSize.Width <= 80 Then
                customFilters.Add(".TND", iCount) : iCount += 1
                If ofdFilter <> "" Then ofdFilter = ofdFilter & "|"
                ofdFilter = ofdFilter & "TundraDraw (*.TND)|*.TND"

                ' ADF and IDF additionally require at most 16 palette entries and a font 16 pixels
                ' high, on top of the 80-column limit.
                If oAF.CustomPal.Length <= 16 AndAlso oAF.CustomFont.Height = 16 Then
                    customFilters.Add(".ADF", iCount) : iCount += 1
                    customFilters.Add(".IDF", iCount) : iCount += 1
                    If ofdFilter <> "" Then ofdFilter = ofdFilter & "|"
                    ofdFilter = ofdFilter & "Artworx (*.ADF)|*.ADF|" & _
                            "iCE Draw (*.IDF)|*.IDF"
                End If
            End If

            ' XBin needs only the 16-colour limit and has no width limit, so wide custom-palette
            ' canvases can still use it.
            If oAF.CustomPal.Length <= 16 Then
                customFilters.Add(".XB", iCount) : iCount += 1
                If ofdFilter <> "" Then ofdFilter = ofdFilter & "|"
                ofdFilter = ofdFilter & "XBin (*.XB)|*.XB"
            End If

            'end custom palette supported formats
        ElseIf oAF.bHasCustomFnt = True Then
            'custom fonts 
            customFilters.Add(".XB", iCount) : iCount += 1
            If ofdFilter <> "" Then ofdFilter = ofdFilter & "|"
            ofdFilter = ofdFilter & "XBin (*.XB)|*.XB"

            If oAF.CustomFont.Height = 16 AndAlso oAF.PageSize.Width <= 80 Then
                customFilters.Add(".ADF", iCount) : iCount += 1
                customFilters.Add(".IDF", iCount) : iCount += 1
                If ofdFilter <> "" Then ofdFilter = ofdFilter & "|"
                ofdFilter = ofdFilter & "Artworx (*.ADF)|*.ADF|" & _
                        "iCE Draw (*.IDF)|*.IDF"
            End If

        End If

        ' The image formats are added in every case, so customFilters is never empty and
        ' Keys.ToList(0) further down always has an entry.
        customFilters.Add(".PNG", iCount) : iCount += 1
        customFilters.Add(".GIF", iCount) : iCount += 1
        customFilters.Add(".BMP", iCount) : iCount += 1
        customFilters.Add(".JPG", iCount) : iCount += 1
        customFilters.Add(".ICO", iCount) : iCount += 1
        customFilters.Add(".TIF", iCount) : iCount += 1
        customFilters.Add(".EMF", iCount) : iCount += 1
        customFilters.Add(".WMF", iCount) : iCount += 1
        If ofdFilter <> "" Then ofdFilter = ofdFilter & "|"
        ofdFilter = ofdFilter & "PNG Bitmap (*.PNG)|*.PNG|" & _
                "GIF Bitmap (*.GIF)|*.GIF|" & _
                "BMP Bitmap (*.BMP)|*.BMP|" & _
                "Jpeg Bitmap (*.jpg)|*.jpg|" & _
                "Icon (*.ico)|*.ico|" & _
                "Tiff Bitmap (*.tif)|*.tif|" & _
                "EMF Bitmap (*.emf)|*.emf|" & _
                "WMF Bitmap (*.wmf)|*.wmf"

        ' Text and HTML export are withheld whenever a custom font is in use.
        If oAF.bHasCustomFnt = False Then
            customFilters.Add(".TXT", iCount) : iCount += 1
            customFilters.Add(".HTML", iCount) : iCount += 1
            If ofdFilter <> "" Then ofdFilter = ofdFilter & "|"
            ofdFilter = ofdFilter & "Unicode Text (*.TXT)|*.TXT|" & _
                    "Web (*.HTML)|*.HTML"
        End If

        ' Video formats appear only when the canvas's file exists on disk and
        ' FileTypeANS.isAnsiAni reports it as an animation.
        If oAF.FileName <> "" And File.Exists(oAF.FileName) AndAlso FileTypeANS.isAnsiAni(oAF.FileName) Then
            customFilters.Add(".AVI", iCount) : iCount += 1
            customFilters.Add(".MP4", iCount) : iCount += 1
            customFilters.Add(".FLV", iCount) : iCount += 1
            customFilters.Add(".WMV", iCount) : iCount += 1
            customFilters.Add(".MKV", iCount) : iCount += 1
            customFilters.Add(".MPG", iCount) : iCount += 1
            customFilters.Add(".VOB", iCount) : iCount += 1
            If ofdFilter <> "" Then ofdFilter = ofdFilter & "|"
            ofdFilter = ofdFilter & "AVI Video (*.AVI)|*.AVI|" & _
                    "MP4 Video (*.MP4)|*.MP4|" & _
                    "Flash Video (*.FLV)|*.FLV|" & _
                    "Windows Media (*.WMV)|*.WMV|" & _
                    "Matroshka (*.MKV)|*.MKV|" & _
                    "Mpeg Video (*.MPG)|*.MPG|" & _
                    "Mpeg2/VOB (*.VOB)|*.VOB"
        End If

        SaveFileDialog1.Filter = ofdFilter

        ' A remembered save directory takes priority for the starting folder, but only if it still
        ' exists.
        If GlobalSupport_Variables.oSettings.DefaultSaveDirectory <> "" And Directory.Exists(GlobalSupport_Variables.oSettings.DefaultSaveDirectory) Then SaveFileDialog1.InitialDirectory = GlobalSupport_Variables.oSettings.DefaultSaveDirectory


        ' "New" is treated like an empty name, so an unsaved canvas keeps the "NEW.ANS"
        ' suggestion.
        If oAF.FileName <> "" And oAF.FileName <> "New" Then
            ' The file's own folder is used only when no usable default save directory was applied
            ' above.
            If SaveFileDialog1.InitialDirectory = "" Then
                Try
                    If Directory.Exists(Path.GetDirectoryName(oAF.FileName)) Then
                        SaveFileDialog1.InitialDirectory = Path.GetDirectoryName(oAF.FileName)
                    End If
                Catch ex As Exception

                End Try
            End If

            ' If the name is not a valid path, the exception is swallowed and the defaults
            ' "NEW.ANS"/".ANS" remain.
            Try
                sSugName = Path.GetFileName(oAF.FileName)
                sSugExt = Path.GetExtension(oAF.FileName).ToUpper
            Catch ex As Exception

            End Try
        End If

        ' Last resort: the Documents shell folder.
        If SaveFileDialog1.InitialDirectory = "" Then SaveFileDialog1.InitialDirectory = "shell:personal"

        ' Example: a standard 80-column canvas loaded from "ART.ICE". ".ICE" is not a key, so the
        ' first key, ".ANS", is chosen and the suggestion becomes "ART.ANS". A 160-column standard
        ' canvas would fall back to ".ASC" instead.
        If customFilters.ContainsKey(sSugExt) = False Then
            'a suggestion directory was passed but to an extension filter not supported by the current file
            'just get the first filter and create a suggestion name to go with it
            sSugExt = customFilters.Keys.ToList(0)
            sSugName = Path.ChangeExtension(sSugName, sSugExt)
        End If

        SaveFileDialog1.CheckPathExists = True
        SaveFileDialog1.ValidateNames = True
        SaveFileDialog1.OverwritePrompt = True

        SaveFileDialog1.FileName = sSugName
        SaveFileDialog1.Title = "Save ANSI Text File As..."

        ' Because of the fallback above, sSugExt is a dictionary key here, and the Case matching
        ' it looks up that same key, so the index lookup finds an entry.
        Select Case sSugExt.ToUpper
            Case ".ANS",
            ".ICE", ".CIA", ".MIR", ".VOR", ".IMP", ".LGC", ".BAD",
            ".ILL", ".DRK", ".ALI", ".SDA", ".CRI", ".MFT", ".TAG", ".IND",
            ".DIE", ".CHS", ".LGO", ".IMG", ".FRM", ".ETE", ".HPE", ".TRI",
            ".LTD", ".UNI", ".CMA", ".WKD", ".GOT", ".PRI", ".HYP", ".CRP"


                SaveFileDialog1.FilterIndex = customFilters(".ANS")

            Case ".ASC", ".NFO", ".DIZ", ".ME"
                SaveFileDialog1.FilterIndex = customFilters(".ASC")
            Case ".PCB" : SaveFileDialog1.FilterIndex = customFilters(".PCB")
            Case ".WC2" : SaveFileDialog1.FilterIndex = customFilters(".WC2")
            Case ".WC3" : SaveFileDialog1.FilterIndex = customFilters(".WC3")
            Case ".AVT" : SaveFileDialog1.FilterIndex = customFilters(".AVT")
            Case ".BIN" : SaveFileDialog1.FilterIndex = customFilters(".BIN")
            Case ".XB" : SaveFileDialog1.FilterIndex = customFilters(".XB")
            Case ".ADF" : SaveFileDialog1.FilterIndex = customFilters(".ADF")
            Case ".IDF" : SaveFileDialog1.FilterIndex = customFilters(".IDF")
            Case ".TND" : SaveFileDialog1.FilterIndex = customFilters(".TND")
            Case ".PNG" : SaveFileDialog1.FilterIndex = customFilters(".PNG")
            Case ".GIF" : SaveFileDialog1.FilterIndex = customFilters(".GIF")
            Case ".BMP" : SaveFileDialog1.FilterIndex = customFilters(".BMP")
            Case ".JPG", ".JPEG" : SaveFileDialog1.FilterIndex = customFilters(".JPG")
            Case ".ICO" : SaveFileDialog1.FilterIndex = customFilters(".ICO")
            Case ".TIF" : SaveFileDialog1.FilterIndex = customFilters(".TIF")
            Case ".EMF" : SaveFileDialog1.FilterIndex = customFilters(".EMF")
            Case ".WMF" : SaveFileDialog1.FilterIndex = customFilters(".WMF")
            Case ".TXT" : SaveFileDialog1.FilterIndex = customFilters(".TXT")
            Case ".HTML", ".HTM" : SaveFileDialog1.FilterIndex = customFilters(".HTML")
            Case ".AVI" : SaveFileDialog1.FilterIndex = customFilters(".AVI")
            Case ".MP4" : SaveFileDialog1.FilterIndex = customFilters(".MP4")
            Case ".FLV" : SaveFileDialog1.FilterIndex = customFilters(".FLV")
            Case ".WMV" : SaveFileDialog1.FilterIndex = customFilters(".WMV")
            Case ".MKV" : SaveFileDialog1.FilterIndex = customFilters(".MKV")
            Case ".MPG" : SaveFileDialog1.FilterIndex = customFilters(".MPG")
            Case ".VOB" : SaveFileDialog1.FilterIndex = customFilters(".VOB")
            Case Else : SaveFileDialog1.FilterIndex = 1
        End Select


        Dim SavePath As String

        ' Keeps the editor from handling keystrokes while the modal dialog is open. ResumeKeyInput
        ' at the end runs whether or not the dialog was confirmed.
        StopKeyInput()

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SavePath = SaveFileDialog1.FileName
            ' FilterIndex is 1-based. This relies on Keys listing extensions in the order they
            ' were added, so that position FilterIndex - 1 is the same entry the user picked in
            ' the filter list.
            Select Case customFilters.Keys.ToList(SaveFileDialog1.FilterIndex - 1)
                Case ".PNG", ".BMP", ".JPG", ".ICO", ".TIF", ".EMF", ".WMF"
                    'images export to an image const
                    ExecExport(SavePath, eExportTypes.imgExport)
                ' GIF becomes an animated export only for an existing animated file; otherwise it
                ' is written as a static image like the other bitmap formats.
                Case ".GIF"
                    If oAF.FileName <> "" And File.Exists(oAF.FileName) Then
                        If FileTypeANS.isAnsiAni(oAF.FileName) Then
                            'gif render by default maximized the render, if the file is a static file exporting to a gif it does not maximize the render due to exporting in batch for an entire folder
                            ExecExport(SavePath, eExportTypes.gifExport)
                        Else
                            ExecExport(SavePath, eExportTypes.imgExport)
                        End If
                    Else
                        ExecExport(SavePath, eExportTypes.imgExport)
                    End If

                Case ".TXT"
                    ExecExport(SavePath, eExportTypes.textExport)
                Case ".HTML"
                    ExecExport(SavePath, eExportTypes.htmlExport)
                ' Video export is repeated-checked against the file on disk and ends in a fade
                ' message instead of an export when the canvas is not an animation file.
                Case ".AVI", ".WMV", ".MP4", ".MKV", ".MPG", ".FLV", ".VOB"
                    If oAF.FileName <> "" And File.Exists(oAF.FileName) Then
                        If FileTypeANS.isAnsiAni(oAF.FileName) Then
                            ExecExport(SavePath, eExportTypes.videoExport)
                        Else
                            SendFadeMessage("ANSI is No Animation. Video Export Invalid!", True)
                        End If
                    Else
                        SendFadeMessage("Video Export Options are not valid for the current Ansi Type!", True)
                    End If

                ' Every remaining key (ANS, PCB, WC2, WC3, AVT, ASC, BIN, TND, ADF, IDF, XB) is
                ' written by the canvas itself.
                Case Else
                    Dim SavePaths(2) As String
                    Windows.Forms.Application.UseWaitCursor = True
                    ' GetInputState is non-zero when mouse or keyboard messages are pending;
                    ' pumping them lets the wait cursor appear before the save blocks the UI
                    ' thread.
                    If Win32Imports.GetInputState() <> 0 Then Windows.Forms.Application.DoEvents()
                    ' The three-element array is replaced by the returned one. "-4" in element 0
                    ' means the save was cancelled, and element 1 holds the path recorded in
                    ' settings and the MRU.
                    SavePaths = oAF.SaveToFile(SavePath, 0, True)
                    Windows.Forms.Application.UseWaitCursor = False
                    If SavePaths(0) <> "-4" Then 'not canceled
                        toolmnuSave.Enabled = True

                        ' The tab shows the path typed in the dialog, while settings and the MRU
                        ' use the path returned by SaveToFile.
                        If ActiveTab IsNot Nothing Then ActiveTab.Text = SavePath
                        ' The saved file's folder becomes the starting folder for the next SaveAs
                        ' through the default-directory check above.
                        GlobalSupport_Variables.oSettings.DefaultSaveDirectory = Path.GetDirectoryName(SavePaths(1))
                        GlobalSupport_Variables.oSettings.Save()

                        ' The MRU entries are copied into settings and saved again so the
                        ' recent-file list persists.
                        oMRU.AddFile(SavePaths(1), "", True)
                        GlobalSupport_Variables.oSettings.RecentFile = oMRU.Entries
                        GlobalSupport_Variables.oSettings.Save()

                        If bShowMsg = True Then
                            MainModule.checkMRUItems()
                            SendFadeMessage("Saved Successfully at " & SavePaths(1), False)
                        End If
                    End If
            End Select
        End If

        ResumeKeyInput()
        SetFocus()
    End Sub

    ''' <summary>
    ''' T is an extension without its dot, such as "png". typ tells ExecExport which kind of output
    ''' to produce.
    ''' </summary>
    Public Sub ExportFile(ByVal T As String, Optional ByVal typ As eExportTypes = eExportTypes.imgExport)
        StopKeyInput()

        ExportFileDialog1.RestoreDirectory = False

        ' Starting folder priority: an existing default export directory, then the active canvas's
        ' folder, then whatever InitialDirectory already holds, and only if that is empty,
        ' Documents.
        If GlobalSupport_Variables.oSettings.DefaultExportDirectory <> "" AndAlso Directory.Exists(GlobalSupport_Variables.oSettings.DefaultExportDirectory) Then
            ExportFileDialog1.InitialDirectory = GlobalSupport_Variables.oSettings.DefaultExportDirectory
        ElseIf ActiveCanvas.FileName <> "" AndAlso Directory.Exists(Path.GetDirectoryName(ActiveCanvas.FileName)) Then
            ExportFileDialog1.InitialDirectory = Path.GetDirectoryName(ActiveCanvas.FileName)
        ElseIf ExportFileDialog1.InitialDirectory = "" Then
            ExportFileDialog1.InitialDirectory = "shell:personal"
        End If

        ExportFileDialog1.AddExtension = True
        ExportFileDialog1.DefaultExt = "." & T
        ' With T = "png", the filter is "*.png|*.png": one entry whose label and pattern are
        ' identical.
        ExportFileDialog1.Filter = String.Format("*.{0}|*.{0}", T)

        ' Path.GetFileName keeps the canvas's extension, so unless FileNameCleaner removes it, T
        ' is appended after it. For example, "LOGO.ANS" becomes "LOGO.ANS.png".
        ExportFileDialog1.FileName = String.Format("{0}.{1}", FileProcessing.FileNameCleaner(Path.GetFileName(ActiveCanvas.FileName)), T)

        If ExportFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim fileName As String = ExportFileDialog1.FileName
            ' Only a confirmed dialog reaches ExecExport; the export directory setting is not
            ' updated here.
            ExecExport(fileName, typ)
        End If

        ' Runs on both the OK and cancel paths, matching the StopKeyInput at the start.
        ResumeKeyInput()
        SetFocus()
    End Sub

End Class
