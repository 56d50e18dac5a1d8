' Writes editor canvases to disk in text-art or exported formats, and settles name clashes with
' existing files. It also offers zipping and buffered copying helpers. SaveFile and ExportFile
' pick a conversion of the canvas, by extension or by export type, and hand the result to
' WriteFile. WriteFile decides whether to overwrite, skip or rename, then writes the data: a
' Bitmap is saved as an image and a Byte array as raw data. Both callers return WriteFile's three
' strings of result code, file name and message. ZIPFolder keeps its zip helper in a module field
' and routes the helper's progress events to ZipEvent, which pumps pending window messages.
Imports System.IO
Imports System.IO.Path
Imports System.Drawing.Imaging
Imports System.Reflection
Imports System.Linq
Imports System.Linq.Expressions
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices
Imports ANSI_Editor.DirectoryLister
Imports Ionic.Zip.ZipFile
Imports System.Windows.Forms
Imports ANSI_Editor.GlobalSupport
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables
Imports ANSIEditorSDK


Public Module FileProcessing

    ''' <summary>
    ''' Size of each of the two copy buffers in CopyFile5, 64 KiB; the arrays are declared with
    ''' upper bound CopyBufferSize - 1, so each holds exactly this many bytes.
    ''' </summary>
    Public Const CopyBufferSize As Integer = 65536


    ''' <summary>
    ''' Chooses the canvas conversion from the file extension, compared upper-cased so that .ans and
    ''' .ANS match. Because bForceOver defaults to True, iOver only takes effect when a caller
    ''' passes False. An extension outside the seven listed gives code -4 without touching the disk.
    ''' </summary>
    Public Function SaveFile(ByRef scr As ICanvas, ByVal sFile As String, Optional ByVal iOver As Integer = 0, Optional ByVal bForceOver As Boolean = True) As String()
        Dim sFileOut As String()
        Dim sTmp As String
        '//Ret=>
        '// 1st Stirng = Result Code (see WriteFile; -4 = Error)
        '// 2nd String = Resulting Filename
        '// 3rd String = For error codes, holds the error message.
        sTmp = Path.GetExtension(sFile).ToUpper()
        Select Case sTmp
            Case ".ANS"
                ' Every branch writes in binary mode, so WriteFile accepts the converted data only
                ' if it is a Bitmap or a Byte array; any other type ends in code -4 with the
                ' exception text.
                sFileOut = WriteFile(sFile, scr.toANS(), bForceOver, iOver, False, True)
            Case ".ASC"
                sFileOut = WriteFile(sFile, scr.toASC(), bForceOver, iOver, False, True)
            Case ".AVT"
                sFileOut = WriteFile(sFile, scr.toAVT(), bForceOver, iOver, False, True)
            Case ".WC2"
                sFileOut = WriteFile(sFile, scr.toWC2(), bForceOver, iOver, False, True)
            Case ".WC3"
                sFileOut = WriteFile(sFile, scr.toWC3(), bForceOver, iOver, False, True)
            Case ".PCB"
                sFileOut = WriteFile(sFile, scr.toPCB(), bForceOver, iOver, False, True)
            Case ".BIN"
                sFileOut = WriteFile(sFile, scr.toBIN(), bForceOver, iOver, False, True)
            Case Else
                sFileOut = New String() {"-4", "Unknown Format Selected", ""}
        End Select
        Return sFileOut
    End Function
    ''' <summary>
    ''' Builds the export data by type rather than by extension and passes it to WriteFile in binary
    ''' mode, so the same Bitmap or Byte array rule applies; for a Bitmap, the image format is then
    ''' chosen from the extension of sFile.
    ''' </summary>
    Public Function ExportFile(ByRef scr As ICanvas, ByVal sFile As String, Optional ByVal iOver As Integer = 0, Optional ByVal bForceOver As Boolean = True, Optional ByVal typ As eExportTypes = eExportTypes.Bitmap) As String()
        Dim bData As Object = Nothing
        Select Case typ
            Case eExportTypes.Bitmap
                bData = oFntMgr.AnsiCanvasToBitmap(scr, False)
            Case eExportTypes.HTML
                bData = scr.toHTML()
            Case eExportTypes.Unicode
                Dim bISUni As Boolean = True
                ' Answering Yes keeps bISUni True and asks toUni for Unicode, while No asks for
                ' UTF-8; the dialog blocks until the user answers.
                If MsgBox("Save as Unicode or UTF-8. Press 'Yes' for Unicode and 'No' for UTF-8", MsgBoxStyle.YesNo, "Format") = MsgBoxResult.No Then bISUni = False
                bData = scr.toUni(bISUni)
            Case eExportTypes.RumpusBBS
            Case eExportTypes.WildcatBBS
        End Select
        Return WriteFile(sFile, bData, bForceOver, iOver, False, True)
    End Function

    ''' <summary>
    ''' Makes a string usable as a single file name: each of &lt; &gt; : " / \ | ? * becomes an
    ''' underscore, then ASCII control characters 0 to 31 are removed. For example, a:b?.ans gives
    ''' a_b_.ans. Since colon and backslash are replaced too, a full path such as C:\x.ans turns
    ''' into C__x.ans, so pass only the name part.
    ''' </summary>
    Public Function FileNameCleaner(ByVal sFname As String) As String
        Dim r As New Regex("[<>:\""/\\|\?\*]") 'Remove Invalid Chars
        sFname = r.Replace(sFname, "_")
        r = New Regex("[\x00-\x1F]") 'remove Control Chars
        Return r.Replace(sFname, "")
    End Function

    ''' <summary>
    ''' Takes either a path or the content itself: when f names an existing file its text is read,
    ''' otherwise f itself is searched. The result is True when the first pattern is found, or when
    ''' both the second and the third are found.
    ''' </summary>
    Public Function isAnsiAni(ByVal f As String) As Boolean
        Dim sFContent As String = ""
        If File.Exists(f) Then sFContent = File.ReadAllText(f) Else sFContent = f
        isAnsiAni = ((StringExtensions.Instr(sFContent, 1, "/(\u001B\[\d*B)|(\u001B\[[us])/g", CompareMethod.Binary) > 0) Or _
                     ((StringExtensions.Instr(sFContent, 1, "/(\u001B\[\d+;\d+[Hf])/g", CompareMethod.Binary) > 0) And _
                     (StringExtensions.Instr(sFContent, 1, "/(\u001B\[\d*[ABD])/g", CompareMethod.Binary) > 0)))

    End Function

    ''' <summary>
    ''' Central writer for all saves. It first settles what to do about an existing OutFileName,
    ''' filling ret as it goes, then writes only if bDoWrite is still True. A failure during the
    ''' write replaces whatever the clash handling put in ret with -4, the file name and the
    ''' exception message.
    ''' </summary>
    Public Function WriteFile(ByVal OutFileName As String, ByVal sStr As Object, Optional ByVal bForceOverwrite As Boolean = False, Optional ByVal iOutExists As Integer = 0, Optional ByVal m_NoMsg As Boolean = False, Optional ByVal isBinary As Boolean = False, Optional ByVal bCreateThumbs As Boolean = False, Optional ByVal iThumbsResOpt As Integer = 0, Optional ByVal iThumbsScale As Integer = 100, Optional ByVal iThumbsWidth As Integer = 1, Optional ByVal iThumbsHeight As Integer = 1) As String()
        '//Writes ASCII String to File
        '//Parameters:
        '// bForceOverwrite = When true, File is automatically overwritten.
        '// iOutExists (ONLY WORKS IF bForceOverwrite = False)
        '//     -> 0 = Overwrite Silently
        '//     -> 1 = Skip Silently
        '//     -> 2 = Auto-Rename Silently
        '//     -> 3 = Overwrite Manually
        '//     -> 4 = Auto-Rename Existing File
        '//Ret=>
        '// 1st Stirng = Result Code (-4 = Error, 0 = New file written, 1 = Forced Overwrite, 2 = File Overwritten, 3 = File Skipped,
        '//              4 = Manually Overwritten, 5 = Manually Skipped, 6 = New File Autorenamed, 7 = Existing File Autorenamed)
        '// 2nd String = Resulting Filename
        '// 3rd String = For error codes, holds the error message.
        Dim bDoWrite As Boolean = True
        Dim sTmp As String = ""
        Dim sPrepend As String = ""
        Dim sFileName As String = ""
        Dim sExt As String = ""
        Dim ret As String()
        Dim cnt As Integer = 1

        Dim tmp As String = ""
        ReDim ret(2)
        '========================================

        sPrepend = System.IO.Path.GetDirectoryName(OutFileName)
        ' Creates a missing target folder. GetDirectoryName gives an empty string for a bare file
        ' name; that case is left alone, so the file goes to the current directory.
        If Not Directory.Exists(sPrepend) Then If sPrepend <> "" Then Directory.CreateDirectory(sPrepend)
        If System.IO.File.Exists(OutFileName) Then
            ' Force overwrite wins over iOutExists: the old file is deleted first, and if deletion
            ' fails nothing is written and the code is -4.
            If bForceOverwrite Then
                Try
                    System.IO.File.Delete(OutFileName)
                    bDoWrite = True
                    ret(0) = "1"
                    ret(1) = OutFileName
                    ret(2) = "  - Force Overwrite enabled. " & vbNewLine & "  - Existing Output file overwritten."
                Catch ex As Exception
                    bDoWrite = False
                    ret(0) = "-4"
                    ret(1) = OutFileName
                    ret(2) = "  - Unable to Delete Existing Output File '" & OutFileName & "'." & vbNewLine & "  - File Skipped."
                End Try
            Else
                Select Case iOutExists
                    Case 0
                        '// Overwrite Silently
                        Try
                            System.IO.File.Delete(OutFileName)
                            bDoWrite = True
                            ret(0) = "2"
                            ret(1) = OutFileName
                            ret(2) = "  - Program Setting 'Overwrite Existing Output Files'." & vbNewLine & "  - Existing Output file overwritten."
                        Catch ex As Exception
                            bDoWrite = False
                            ret(0) = "-4"
                            ret(1) = OutFileName
                            ret(2) = "  - Unable to Delete Existing Output File '" & OutFileName & "'." & vbNewLine & "  - File Skipped."
                        End Try

                    Case 1
                        '// Skip Silently
                        bDoWrite = False
                        ret(0) = "3"
                        ' No file is produced, so the file name slot is empty for both skip codes,
                        ' 3 and 5.
                        ret(1) = ""
                        ret(2) = "  - Program Setting 'Skip Existing Output Files'." & vbNewLine & "  - Output '" & OutFileName & "' Skipped."

                    Case 3
                        '// Overwrite Manually
                        If MsgBox("Output File: " & OutFileName & " already exists." & vbNewLine & "Do you want to overwrite it?", MsgBoxStyle.YesNo, "File Exists") = MsgBoxResult.Yes Then
                            System.IO.File.Delete(OutFileName)
                            bDoWrite = True
                            ret(0) = "4"
                            ret(1) = OutFileName
                            ret(2) = "  - Manual Decision 'Overwrite Existing Output File'." & vbNewLine & "  - Existing Output file overwritten."
                        Else
                            bDoWrite = False
                            ret(0) = "5"
                            ret(1) = ""
                            ret(2) = "  - Manual Decision 'Skip Existing Output File'." & vbNewLine & "  - Output '" & OutFileName & "' Skipped."
                        End If

                    ' Reached for settings 2 and 4, and for any other value. The loop probes
                    ' name(2), name(3) and so on until a free name is found. For example, with
                    ' C:\a\x.ans and C:\a\x(2).ans both present, tmp ends as C:\a\x(3).ans.
                    Case Else
                        '// Auto-Rename New or Existing File
                        sFileName = System.IO.Path.GetFileNameWithoutExtension(OutFileName) & System.IO.Path.GetExtension(OutFileName)
                        ' Takes the directory part without its trailing separator: for C:\a\x.ans,
                        ' the length 10 minus 5 minus 1 keeps 4 characters, giving C:\a. Math.Max
                        ' keeps a bare name from producing a negative length.
                        sPrepend = Left(OutFileName, Math.Max(0, Len(OutFileName) - Len(sFileName) - 1))
                        sExt = System.IO.Path.GetExtension(OutFileName)
                        sTmp = Left(sFileName, Len(sFileName) - Len(sExt))
                        cnt = 1
                        tmp = OutFileName
                        While System.IO.File.Exists(tmp)
                            cnt = cnt + 1
                            tmp = System.IO.Path.Combine(sPrepend, sTmp & "(" & cnt & ")" & sExt)
                        End While
                        ' Setting 2 writes the new content under the free name and leaves the
                        ' existing file alone.
                        If iOutExists = 2 Then
                            ret(0) = "6"
                            ret(1) = tmp
                            ret(2) = "  - Program Setting 'Auto-Rename New Output Files'." & vbNewLine & "  - Original Output file name: '" & OutFileName & "'."
                            OutFileName = tmp
                        End If
                        ' Setting 4 moves the existing file to the free name, so the new content
                        ' takes the original name.
                        If iOutExists = 4 Then
                            ret(0) = "7"
                            ret(1) = OutFileName
                            ret(2) = "  - Program Setting 'Auto-Rename Existing Output Files'. " & vbCrLf & "  - Exisiting File Renamed to: '" & tmp & "'."
                            System.IO.File.Move(OutFileName, tmp)
                        End If
                        bDoWrite = True
                End Select
            End If
        Else
            bDoWrite = True
            ret(0) = "0"
            ret(1) = OutFileName
            ret(2) = ""
        End If
        If bDoWrite Then
            Try
                Dim bFs As System.IO.FileStream
                Dim sw As System.IO.StreamWriter
                ' Text mode writes sStr through a StreamWriter, which creates or truncates the
                ' file.
                If Not isBinary Then
                    sw = New System.IO.StreamWriter(OutFileName)
                    Using (sw)
                        sw.Write(sStr)
                    End Using
                Else
                    ' For a Bitmap, a default size 150 pixels wide is computed, but it is only
                    ' used when bCreateThumbs is set; otherwise the image is saved at full size.
                    If TypeOf sStr Is Bitmap Then
                        Dim fmt As ImageFormat = ImageFormat.Png
                        Dim p_b As System.Drawing.Image = sStr
                        Dim sIScale As Double
                        Dim iX As Integer = 150
                        Dim iY As Integer
                        sIScale = 150 / p_b.Width
                        iY = CInt(p_b.Height * sIScale)
                        If bCreateThumbs Then
                            ' Thumbnail sizing works four ways. Option 0 scales both sides by a
                            ' percentage, so 640 by 400 at 50 gives 320 by 200. Option 1 fixes the
                            ' width and keeps the aspect ratio, so 300 by 200 with width 150 gives
                            ' 150 by 100. Option 2 fixes the height in the same way, and option 3
                            ' uses both given sizes as they are.
                            Select Case iThumbsResOpt
                                Case 0
                                    iX = CInt((p_b.Width / 100) * iThumbsScale)
                                    iY = CInt((p_b.Height / 100) * iThumbsScale)
                                Case 1
                                    iX = iThumbsWidth
                                    sIScale = iX / p_b.Width
                                    iY = CInt(p_b.Height * sIScale)
                                Case 2
                                    iY = iThumbsHeight
                                    sIScale = iY / p_b.Height
                                    iX = CInt(p_b.Width * sIScale)
                                Case 3
                                    iX = iThumbsWidth
                                    iY = iThumbsHeight
                            End Select
                            p_b = p_b.GetThumbnailImage(iX, iY, Nothing, Nothing)
                        End If
                        Try
                        ' The image format follows the output extension, compared
                        ' case-insensitively; any other extension throws, which the outer Catch
                        ' turns into code -4. Icons go through SaveAsIcon instead of Image.Save.
                        Select Case LCase(System.IO.Path.GetExtension(OutFileName))
                            Case ".png"
                                fmt = ImageFormat.Png
                            Case ".bmp"
                                fmt = ImageFormat.Bmp
                            Case ".gif"
                                fmt = ImageFormat.Gif
                            Case ".ico"
                                fmt = ImageFormat.Icon
                            Case ".emf"
                                fmt = ImageFormat.Emf
                            Case ".jpg"
                                fmt = ImageFormat.Jpeg
                            Case ".tif"
                                fmt = ImageFormat.Tiff
                            Case ".wmf"
                                fmt = ImageFormat.Wmf
                            Case Else
                                Throw New Exception()
                        End Select
                        If fmt.Equals(ImageFormat.Icon) Then SaveAsIcon(p_b, OutFileName) Else p_b.Save(OutFileName, fmt)
                        Finally
                            ' Only the thumbnail is disposed, because it is a new image made here;
                            ' without thumbnails, p_b is the caller's bitmap and stays open.
                            If bCreateThumbs Then p_b.Dispose()
                        End Try
                    ElseIf TypeOf sStr Is Byte() Then
                        Dim iLen As Long = sStr.Length
                        ' CreateNew throws if the file already exists; that exception, like any
                        ' other in this block, becomes code -4.
                        bFs = New System.IO.FileStream(OutFileName, System.IO.FileMode.CreateNew, System.IO.FileAccess.Write)
                        Using (bFs)
                            bFs.Write(sStr, 0, iLen)
                            bFs.Close()
                        End Using
                    Else
                        Throw New Exception()
                    End If
                End If
            Catch ex As Exception
                ret(0) = "-4"
                ret(1) = OutFileName
                ret(2) = ex.Message
            End Try
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Holds the zip helper of the latest ZIPFolder call; each call replaces it with a fresh
    ''' instance.
    ''' </summary>
    Private clsZip As clsZipFolder

    ''' <summary>
    ''' Deletes any existing zip first so the archive is built from scratch, and returns 1 if that
    ''' fails, before any zipping starts. Both failure paths show a message box as well as returning
    ''' a code.
    ''' </summary>
    Public Function ZIPFolder(ByVal sZipFile As String, ByVal sDirPath As String) As Integer
        '// Return Values
        '//============================
        '// 0 = All good
        '// 1 = Unable to Delete Existing Zip file
        '// 4 = Other Error
        '//============================
        clsZip = New clsZipFolder
        Try
            If File.Exists(sZipFile) Then File.Delete(sZipFile)
        Catch ex As Exception
            MsgBox("Error accessing Backup File " & sZipFile & ".", MsgBoxStyle.Exclamation, "Error")
            Return 1
        End Try
        ' The handler is attached to the new instance only, so the progress events of this run
        ' reach ZipEvent.
        AddHandler clsZip.ZipEvent, AddressOf ZipEvent
        Try
            clsZip.ZIPFolder(sZipFile, sDirPath)
            Return 0
        Catch ex As Exception
            MsgBox("Error Creating Backup File " & sZipFile & ".", MsgBoxStyle.Exclamation, "Error")
            Return 4
        End Try
    End Function

    ''' <summary>
    ''' Keeps the window responsive during zipping: when GetInputState reports pending mouse or
    ''' keyboard input, queued messages are processed. Because of DoEvents, other UI code can run in
    ''' the middle of the zip operation.
    ''' </summary>
    Private Sub ZipEvent(ByVal sender As Object, ByVal e As EventArgs)
        If Win32Imports.GetInputState() <> 0 Then
            Call Application.DoEvents()
        End If
        If TypeOf e Is Ionic.Zip.SaveProgressEventArgs Then
            Dim zipe As Ionic.Zip.SaveProgressEventArgs = e
        End If
    End Sub


    ''' <summary>
    ''' Copies src to dest while overlapping reading with writing: each read fills one buffer while
    ''' the previous buffer is still being written asynchronously. File.Create truncates an existing
    ''' dest, and an empty src leaves dest created but empty.
    ''' </summary>
    Public Sub CopyFile5(src As String, dest As String)
        Using output = File.Create(dest)
            using input = File.OpenRead(src)
                ' Double buffering to avoid GC problems
                Dim buffer1 = new Byte(CopyBufferSize - 1) {}
                Dim buffer2 = new Byte(CopyBufferSize - 1) {}
                Dim bytesRead As Integer
                Dim reading = buffer1
                Dim writing As Byte() = Nothing
                Dim writingTask As IAsyncResult = Nothing

                bytesRead = input.Read(reading, 0, CopyBufferSize)
                While bytesRead <> 0
                    ' At most one write is in flight at a time. It must finish before its buffer
                    ' is read into again, which happens two reads later.
                    If writingTask IsNot Nothing Then
                        writingTask.AsyncWaitHandle.WaitOne()
                        output.EndWrite(writingTask)
                        writingTask = Nothing
                    End If

                    writing = reading
                    ' Swapping buffers keeps a read from overwriting bytes the pending write has
                    ' not yet taken. For example, the first chunk is written from buffer1 while
                    ' the second chunk is read into buffer2.
                    reading = If(reading Is buffer1, buffer2, buffer1)
                    writingTask = output.BeginWrite(writing, 0, bytesRead, Nothing, Nothing)
                    bytesRead = input.Read(reading, 0, CopyBufferSize)
                End While

                ' The last chunk's write is still pending when a read returns 0, so it is awaited
                ' here before the streams are closed.
                If writingTask IsNot Nothing Then
                    writingTask.AsyncWaitHandle.WaitOne()
                    output.EndWrite(writingTask)
                End If
            End Using

        End Using
    End Sub
End Module
