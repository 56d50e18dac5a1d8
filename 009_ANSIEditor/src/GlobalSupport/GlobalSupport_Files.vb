' Writes program output to disk. WriteFile first decides what to do when the target already
' exists: overwrite, skip, ask the user, or pick a numbered name. It then writes a string, a
' Bitmap (optionally thumbnailed, with the format chosen by extension) or a byte array, and
' reports the outcome as a three-element string array. SaveFile picks a canvas export by file
' extension and always sends it through WriteFile's binary branch, and WriteFile hands .ico
' targets to SaveAsIcon. FileNameCleaner, ZIPFolder and CopyFile5 are separate helpers for
' cleaning names, zipping a folder while keeping the UI responsive, and copying with overlapped
' reads and writes.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace GlobalSupport
Public Module GlobalSupport_Files

    ''' <summary>
    ''' Size of each of the two buffers CopyFile5 alternates between; every read asks for up to this
    ''' many bytes.
    ''' </summary>
    Public Const CopyBufferSize As Integer = 65536

    ''' <summary>
    ''' GDI+ has no icon encoder: writes an icon header and one 32-bit entry (a side of 256 px or
    ''' more counts as 0) whose image, at offset 22, is img as PNG.
    ''' </summary>
    Public Sub SaveAsIcon(img As Image, sFile As String)
        ' File.Create truncates any existing file, and leaving the Using disposes the writer,
        ' which closes the output.
        Using ms As New MemoryStream, bw As New BinaryWriter(File.Create(sFile))
            ' The PNG is encoded into memory first so its byte length is known before the header,
            ' which has to state that length, is written.
            img.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
            bw.Write(New Byte() {0, 0, 1, 0, 1, 0, CByte(If(img.Width > 255, 0, img.Width)), CByte(If(img.Height > 255, 0, img.Height)), 0, 0, 1, 0, 32, 0})
            ' The 14 bytes written above plus these two 4-byte integers make up the 22 bytes that
            ' come before the PNG data.
            bw.Write(CInt(ms.Length)) : bw.Write(22) : bw.Write(ms.ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' Returns a three-element array. Slot 0 is a status code: "0" for a new file, "1" to "7" for
    ''' the existing-file decision taken, "-4" for any failure. Slot 1 is the path actually written,
    ''' or empty when skipped. Slot 2 is a readable note or the exception message. bForceOverwrite
    ''' takes precedence over iOutExists, and sStr is late-bound: text in text mode, a Bitmap or
    ''' Byte() when isBinary is set.
    ''' </summary>
    Function WriteFile(OutFileName As String, sStr As Object, Optional bForceOverwrite As Boolean = False, Optional iOutExists As Integer = 0, Optional m_NoMsg As Boolean = False, Optional isBinary As Boolean = False, Optional bCreateThumbs As Boolean = False, Optional iThumbsResOpt As Integer = 0, Optional iThumbsScale As Integer = 100, Optional iThumbsWidth As Integer = 1, Optional iThumbsHeight As Integer = 1) As String()
        Dim bDoWrite As Boolean = True
        Dim sStrPat As String = ""
        Dim sStrName As String = ""
        Dim sStrExt As String = ""
        Dim sStrNam As String = ""
        Dim iNameCnt As Integer = 1
        Dim sResFile As String = ""
        Dim sMsg As String() = New String(2) {}
        Dim sFile As String = ""
        ' Missing parent folders are created up front; a bare file name gives an empty directory,
        ' which is skipped.
        sFile = IO.Path.GetDirectoryName(OutFileName)
        If Not Directory.Exists(sFile) AndAlso sFile <> "" Then
            Directory.CreateDirectory(sFile)
        End If
        If File.Exists(OutFileName) Then 'File does exist
            ' Force overwrite deletes the old file so the write starts fresh; if the delete fails
            ' nothing is written and -4 is returned.
            If bForceOverwrite Then
                Try
                    File.Delete(OutFileName)
                    bDoWrite = True
                    sMsg(0) = "1"
                    sMsg(1) = OutFileName
                    sMsg(2) = "  - Force Overwrite enabled. " & vbCrLf & "  - Existing Output file overwritten."
                Catch ice As Exception
                    bDoWrite = False
                    sMsg(0) = "-4"
                    sMsg(1) = OutFileName
                    sMsg(2) = "  - Unable to Delete Existing Output File '" & OutFileName & "'." & vbCrLf & "  - File Skipped."
                End Try
            Else
                ' iOutExists: 0 overwrite, 1 skip, 3 ask the user, 2 and 4 rename; any other value
                ' also lands in Case Else.
                Select Case iOutExists
                    Case 0 'Overwrite
                        Try
                            File.Delete(OutFileName)
                            bDoWrite = True
                            sMsg(0) = "2"
                            sMsg(1) = OutFileName
                            sMsg(2) = "  - Program Setting 'Overwrite Existing Output Files'." & vbCrLf & "  - Existing Output file overwritten."
                        Catch ice As Exception
                            bDoWrite = False
                            sMsg(0) = "-4"
                            sMsg(1) = OutFileName
                            sMsg(2) = "  - Unable to Delete Existing Output File '" & OutFileName & "'." & vbCrLf & "  - File Skipped."
                        End Try
                    Case 1 'Skip
                        bDoWrite = False
                        sMsg(0) = "3"
                        sMsg(1) = ""
                        sMsg(2) = "  - Program Setting 'Skip Existing Output Files'." & vbCrLf & "  - Output '" & OutFileName & "' Skipped."
                    Case 3 'Manually Ask
                        ' Blocks on a modal Yes/No prompt; Yes deletes and writes with code 4, No
                        ' skips with code 5.
                        If MsgBox("Output File: " & OutFileName & " already exists." & vbCrLf & "Do you want to overwrite it?", MsgBoxStyle.YesNo, "File Exists") = MsgBoxResult.Yes Then
                            File.Delete(OutFileName)
                            bDoWrite = True
                            sMsg(0) = "4"
                            sMsg(1) = OutFileName
                            sMsg(2) = "  - Manual Decision 'Overwrite Existing Output File'." & vbCrLf & "  - Existing Output file overwritten."
                        Else
                            bDoWrite = False
                            sMsg(0) = "5"
                            sMsg(1) = ""
                            sMsg(2) = "  - Manual Decision 'Skip Existing Output File'." & vbCrLf & "  - Output '" & OutFileName & "' Skipped."
                        End If
                    Case Else
                        ' Splits the path: C:\out\pic.png gives sStrNam C:\out, sStrName pic and
                        ' sStrExt .png. For a bare pic.png, Len gives 7 - 7 - 1 = -1, and Math.Max
                        ' turns that into 0, so sStrNam is empty.
                        sStrPat = IO.Path.GetFileNameWithoutExtension(OutFileName) & IO.Path.GetExtension(OutFileName)
                        sStrNam = Left(OutFileName, Math.Max(0, Len(OutFileName) - Len(sStrPat) - 1))
                        sStrExt = IO.Path.GetExtension(OutFileName)
                        sStrName = Left(sStrPat, Len(sStrPat) - Len(sStrExt))
                        iNameCnt = 1
                        sResFile = OutFileName
                        ' The first candidate is the original name, known to exist, so numbering
                        ' starts at 2: pic(2).png, then pic(3).png, until a free name is found.
                        Do While File.Exists(sResFile)
                            iNameCnt += 1
                            sResFile = Path.Combine(sStrNam, sStrName & "(" & iNameCnt & ")" & sStrExt)
                        Loop
                        ' Mode 2 leaves the existing file alone and redirects this write to the
                        ' free numbered name.
                        If iOutExists = 2 Then
                            sMsg(0) = "6"
                            sMsg(1) = sResFile
                            sMsg(2) = "  - Program Setting 'Auto-Rename New Output Files'." & vbCrLf & "  - Original Output file name: '" & OutFileName & "'."
                            OutFileName = sResFile
                        End If
                        ' Mode 4 moves the existing file to the numbered name so the new output
                        ' can take the original path.
                        If iOutExists = 4 Then
                            sMsg(0) = "7"
                            sMsg(1) = OutFileName
                            sMsg(2) = "  - Program Setting 'Auto-Rename Existing Output Files'. " & vbCrLf & "  - Exisiting File Renamed to: '" & sResFile & "'."
                            File.Move(OutFileName, sResFile)
                        End If
                        ' Only modes 2 and 4 use the computed name; any other value reaching Case
                        ' Else still writes to the original path.
                        bDoWrite = True
                End Select
            End If
        Else 'File does not exist..
            bDoWrite = True
            sMsg(0) = "0"
            sMsg(1) = OutFileName
            sMsg(2) = ""
        End If
        If bDoWrite Then
            Try

                ' Text mode writes sStr through StreamWriter, which replaces the file's contents
                ' and encodes as UTF-8 by default.
                If Not isBinary Then
                    Using sw As New System.IO.StreamWriter(OutFileName)
                        sw.Write(sStr)
                    End Using
                Else
                    If TypeOf (sStr) Is Bitmap Then
                        Dim fte As System.Drawing.Imaging.ImageFormat = System.Drawing.Imaging.ImageFormat.Png
                        Dim img2 As System.Drawing.Image = sStr
                        Dim iThumbH, iThumbW As Integer
                        ' Default 150-pixel width keeps the aspect ratio, e.g. 600x400 gives ratio
                        ' 0.25 and 150x100; it is used only when thumbnails are on and
                        ' iThumbsResOpt is outside 0 to 3.
                        iThumbW = 150 'Default Thumb Width (Gallery)
                        Dim fRatio As Double = iThumbW / img2.Width
                        iThumbH = img2.Height * fRatio
                        If bCreateThumbs Then
                            Select Case iThumbsResOpt
                                Case 0 'Original Scale Size
                                    ' Scale is a percentage: 600x400 at iThumbsScale 50 gives 6 *
                                    ' 50 = 300 by 4 * 50 = 200, and the Double result is rounded
                                    ' on assignment to Integer.
                                    iThumbW = img2.Width / 100 * iThumbsScale
                                    iThumbH = img2.Height / 100 * iThumbsScale
                                Case 1 'Keep Width, Aspect-Ratio Height 
                                    ' Fixed width with proportional height: width 300 on 600x400
                                    ' gives ratio 0.5 and height 200.
                                    iThumbW = iThumbsWidth
                                    fRatio = iThumbW / img2.Width
                                    iThumbH = img2.Height * fRatio
                                Case 2 'Keep Height, Aspect-Ratio Width 
                                    ' Mirror of case 1: height 100 on 600x400 gives ratio 0.25 and
                                    ' width 150.
                                    iThumbH = iThumbsHeight
                                    fRatio = iThumbH / img2.Height
                                    iThumbW = img2.Width * fRatio
                                Case 3 'Use specified size
                                    iThumbW = iThumbsWidth
                                    iThumbH = iThumbsHeight
                            End Select
                            ' The thumbnail is a new image, so from here on img2 no longer refers
                            ' to the caller's Bitmap.
                            img2 = img2.GetThumbnailImage(iThumbW, iThumbH, Nothing, Nothing)
                        End If
                        ' The format comes only from the lower-cased extension; an unlisted one
                        ' such as .jpeg throws, which the outer Catch turns into -4 with the
                        ' exception message.
                        Select Case LCase(IO.Path.GetExtension(OutFileName))
                            Case ".png"
                                fte = System.Drawing.Imaging.ImageFormat.Png
                            Case ".bmp"
                                fte = System.Drawing.Imaging.ImageFormat.Bmp
                            Case ".gif"
                                fte = System.Drawing.Imaging.ImageFormat.Gif
                            Case ".ico"
                                fte = System.Drawing.Imaging.ImageFormat.Icon
                            Case ".emf"
                                fte = System.Drawing.Imaging.ImageFormat.Emf
                            Case ".jpg"
                                fte = System.Drawing.Imaging.ImageFormat.Jpeg
                            Case ".tif"
                                fte = System.Drawing.Imaging.ImageFormat.Tiff
                            Case ".wmf"
                                fte = System.Drawing.Imaging.ImageFormat.Wmf
                            Case Else
                                Throw New Exception
                        End Select
                        Try
                            ' Icon targets go through SaveAsIcon, all other formats through
                            ' Image.Save.
                            If fte.Equals(System.Drawing.Imaging.ImageFormat.Icon) Then SaveAsIcon(img2, OutFileName) Else img2.Save(OutFileName, fte)
                        Finally
                            ' Only a generated thumbnail is disposed; the original Bitmap stays
                            ' with the caller.
                            If bCreateThumbs Then img2.Dispose()
                        End Try
                    ElseIf TypeOf (sStr) Is Byte() Then
                        Dim iArrLen As Long = sStr.Length
                        ' CreateNew throws if a file is still at the path, so this branch depends
                        ' on the earlier steps having deleted or moved it.
                        Using fsOutStream As New FileStream(OutFileName, FileMode.CreateNew, FileAccess.Write)
                            fsOutStream.Write(sStr, 0, iArrLen)
                        End Using
                    Else
                        ' Any other object in binary mode is rejected here and reported as -4 by
                        ' the Catch below.
                        Throw New Exception()
                    End If
                End If
                Return sMsg
            Catch ixec As Exception
                sMsg(0) = "-4"
                sMsg(1) = OutFileName
                sMsg(2) = ixec.Message
                Return sMsg
            End Try
        Else
            ' Skipped or undeletable outputs return the message built above without touching the
            ' file.
            Return sMsg
        End If
    End Function

    ''' <summary>
    ''' Replaces each character reserved in Windows file names with an underscore, then deletes
    ''' control characters 0 to 31, e.g. a:b? plus a tab plus c.txt becomes a_b_c.txt.
    ''' </summary>
    Function FileNameCleaner(sFname As String) As String
        'Replaces special chars like " and : with _
        Dim invalidChars As New Regex("[<>:\""/\\|\?\*]")
        sFname = invalidChars.Replace(sFname, "_")
        Dim reg As New Regex("[\x00-\x1F]")
        Return reg.Replace(sFname, "")
    End Function

#Region "ZIP"

    ''' <summary>
    ''' Holds the zipper from the most recent ZIPFolder call; each call creates a new one and
    ''' attaches its own handler.
    ''' </summary>
    Private clsZip As clsZipFolder

    ''' <summary>
    ''' Returns 0 on success, 1 if an existing archive could not be deleted, and 4 if zipping
    ''' failed; both errors are also shown in a message box.
    ''' </summary>
    Function ZIPFolder(sZipFile As String, sDirPath As String) As Integer

        clsZip = New clsZipFolder
        Try
            If File.Exists(sZipFile) Then
                File.Delete(sZipFile)
            End If
        Catch ex As Exception
            MsgBox("Error accessing Backup File " & sZipFile & ".", MsgBoxStyle.Exclamation, "Error")
            Return 1
        End Try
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
    ''' Runs on each ZipEvent and pumps the message queue only when Win32Imports.GetInputState
    ''' returns nonzero, so the UI stays responsive without calling DoEvents on every event.
    ''' </summary>
    Private Sub ZipEvent(sender As Object, e As EventArgs)
        If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
    End Sub
#End Region

    ''' <summary>
    ''' Copies with two alternating buffers: while one buffer's asynchronous write is in flight, the
    ''' next read fills the other. At most one write is outstanding, and it is ended before its
    ''' buffer is read into again. An empty source leaves an empty dest, and File.Create truncates
    ''' an existing dest.
    ''' </summary>
    Public Sub CopyFile5(src As String, dest As String)
        Using destStream As FileStream = File.Create(dest)
            Using srcStream As FileStream = File.OpenRead(src)
                Dim read As Byte()
                Dim write As Byte() = New Byte(CopyBufferSize - 1) {}
                Dim spare As Byte() = New Byte(CopyBufferSize - 1) {}
                Dim bytesRead As Integer
                Dim asyncResult As IAsyncResult = Nothing
                read = write
                bytesRead = srcStream.Read(read, 0, CopyBufferSize)
                While bytesRead <> 0
                    ' Waiting for the previous write also frees the buffer that the next read will
                    ' fill.
                    If asyncResult IsNot Nothing Then
                        asyncResult.AsyncWaitHandle.WaitOne()
                        destStream.EndWrite(asyncResult)
                        asyncResult = Nothing
                    End If
                    Dim temp As Byte() = read
                    ' Swap: the filled buffer goes to BeginWrite and the other becomes the read
                    ' target, so A is written while B is read, then B while A is read.
                    read = If(read Is write, spare, write)
                    asyncResult = destStream.BeginWrite(temp, 0, bytesRead, Nothing, Nothing)
                    bytesRead = srcStream.Read(read, 0, CopyBufferSize)
                End While
                ' The last write is still pending when the loop ends and has to be completed
                ' before the streams are disposed.
                If asyncResult IsNot Nothing Then
                    asyncResult.AsyncWaitHandle.WaitOne()
                    destStream.EndWrite(asyncResult)
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Chooses an export from the extension, writes it through WriteFile in binary mode and returns
    ''' WriteFile's status array. The arguments are passed in a different order: bForceOver maps to
    ''' bForceOverwrite and iOver to iOutExists. Because bForceOver defaults to True, an existing
    ''' file is deleted unless the caller passes False.
    ''' </summary>
    Function SaveFile(ByRef scr As ICanvas, sFile As String, Optional iOver As Integer = 0, Optional bForceOver As Boolean = True) As String()
        Dim m_FileExts As New FileExtensions
        Dim m_CurrFileType As eFileTypes = eFileTypes.ANSI
        ' Built-in extension map, made case-insensitive by ToUpper; an unlisted extension keeps
        ' the ANSI default.
        Select Case IO.Path.GetExtension(sFile).ToUpper
            Case ".ANS"
                m_CurrFileType = eFileTypes.ANSI
            Case ".ASC"
                m_CurrFileType = eFileTypes.TEXT
            Case ".AVT"
                m_CurrFileType = eFileTypes.AVATAR
            Case ".WC2"
                m_CurrFileType = eFileTypes.WILDCAT2
            Case ".WC3"
                m_CurrFileType = eFileTypes.WILDCAT3
            Case ".PCB"
                m_CurrFileType = eFileTypes.PCBOARD
            Case ".BIN"
                m_CurrFileType = eFileTypes.BINARY
            Case ".ADF"
                m_CurrFileType = eFileTypes.ARTWORX
            Case ".IDF"
                m_CurrFileType = eFileTypes.ICEDRAW
            Case ".TND"
                m_CurrFileType = eFileTypes.TUNDRADRAW
            Case ".XB"
                m_CurrFileType = eFileTypes.XBINARY
        End Select
        ' An entry in FileExtensions overrides the built-in map for the same extension.
        If m_FileExts.ContainsKey(IO.Path.GetExtension(sFile).ToUpper) Then m_CurrFileType = m_FileExts(IO.Path.GetExtension(sFile).ToUpper)
        Select Case m_CurrFileType
            Case eFileTypes.ANSI
                ' isBinary is True for every format, so each to* result has to be a Byte() or
                ' Bitmap, otherwise WriteFile reports -4.
                Return WriteFile(sFile, scr.toANS(eANSIOption.None), bForceOver, iOver, False, True)
            Case eFileTypes.AVATAR
                Return WriteFile(sFile, scr.toAVT, bForceOver, iOver, False, True)
            Case eFileTypes.BINARY
                Return WriteFile(sFile, scr.toBIN, bForceOver, iOver, False, True)
            Case eFileTypes.PCBOARD
                Return WriteFile(sFile, scr.toPCB, bForceOver, iOver, False, True)
            Case eFileTypes.TEXT
                Return WriteFile(sFile, scr.toASC, bForceOver, iOver, False, True)
            Case eFileTypes.WILDCAT2
                Return WriteFile(sFile, scr.toWC2, bForceOver, iOver, False, True)
            Case eFileTypes.WILDCAT3
                Return WriteFile(sFile, scr.toWC3, bForceOver, iOver, False, True)
            Case eFileTypes.ARTWORX
                Return WriteFile(sFile, scr.toADF, bForceOver, iOver, False, True)
            Case eFileTypes.ICEDRAW
                Return WriteFile(sFile, scr.toIDF, bForceOver, iOver, False, True)
            Case eFileTypes.TUNDRADRAW
                Return WriteFile(sFile, scr.toTND, bForceOver, iOver, False, True)
            Case eFileTypes.XBINARY
                Return WriteFile(sFile, scr.toXB, bForceOver, iOver, False, True)
            ' Reached only when FileExtensions maps to a type with no case above; slot 1 then
            ' holds the message instead of a path.
            Case Else
                Dim sRes As String() = New String(2) {}
                sRes(0) = "-4"
                sRes(1) = "Unknown Format Selected"
                sRes(2) = ""
                Return sRes
        End Select
    End Function

End Module
End Namespace
