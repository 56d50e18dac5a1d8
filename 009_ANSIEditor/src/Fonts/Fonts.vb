Imports ANSI_Editor.Bin.BinFunctions

Namespace Fonts

#Region "00_FONT CLASS"
    ''' <summary>
    ''' Schriftart
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable> Public Class AnsiFonts
        Inherits List(Of Fonts.AnsiFont)

        ''' <summary>
        ''' Raised once per index load with the index path and the number of entries read, before
        ''' any font file is opened.
        ''' </summary>
        Public Event ListIndexLoaded(sLoc As String, Count As Integer)
        ''' <summary>
        ''' Raised for each index key after its file is tried, whether the font loaded or the entry
        ''' was dropped.
        ''' </summary>
        Public Event FontLoaded(Key As String)

        ''' <summary>
        ''' Maps each font ID to a file name relative to ListPath; replaced on every
        ''' LoadListFromIndex.
        ''' </summary>
        Friend ListIndex As New FontsIndex
        ''' <summary>
        ''' Folder that index file names are resolved against; set from the index path's directory
        ''' on each index load and save.
        ''' </summary>
        Private ListPath As String = "."
        ''' <summary>
        ''' Index path remembered from the last load. Single-item saves and deletes rewrite this
        ''' file, and SaveListToIndex falls back to it when given an empty name.
        ''' </summary>
        Private LoadedIndexFileName As String = ""

        ''' <summary>
        ''' Load whole List by using the Index
        ''' </summary>
        ''' <param name="sIndexFileName">Indexfile to be loaded</param>
        ''' <remarks></remarks>
        Public Sub LoadListFromIndex(sIndexFileName As String)

            ' A missing index file yields an empty index rather than an error; an unreadable one
            ' raises IOException from FontsIndex.
            ListIndex = New FontsIndex(sIndexFileName)
            RaiseEvent ListIndexLoaded(sIndexFileName, ListIndex.Count)
            ListPath = System.IO.Path.GetDirectoryName(sIndexFileName)
            LoadedIndexFileName = sIndexFileName

            Dim sFileName As String, sKey As String, aFont As AnsiFont
            If ListIndex.Count > 0 Then
                ' Iterates over a copy of the keys because entries for missing files are removed
                ' from the dictionary inside the loop.
                For Each sKey In ListIndex.Keys.ToList()
                    sFileName = ListIndex(sKey)
                    If IO.File.Exists(IO.Path.Combine(ListPath, sFileName)) Then
                        ' LoadSingleItem appends the font to this list itself. A file with the
                        ' wrong signature, or one that fails to read, adds nothing and keeps its
                        ' index entry.
                        aFont = LoadSingleItem(IO.Path.Combine(ListPath, sFileName))
                    Else
                        ' An entry whose file is gone is removed, and the index file is rewritten
                        ' at once, once for each missing file.
                        ListIndex.Remove(sKey)
                        ListIndex.SaveIndex(LoadedIndexFileName)
                    End If
                    RaiseEvent FontLoaded(sKey)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Save whole List by Building the Index
        ''' </summary>
        ''' <param name="sIndexFileName">Indexfile to be used</param>
        ''' <remarks></remarks>
        Public Sub SaveListToIndex(Optional ByVal sIndexFileName As String = "")
            If sIndexFileName = "" Then
                sIndexFileName = LoadedIndexFileName
            End If
            ListPath = System.IO.Path.GetDirectoryName(sIndexFileName)

            Dim aFont As AnsiFont, sFileName As String
            For i As Integer = 0 To Count - 1
                aFont = Me(i)
                ' Fonts already in the index keep their file. New ones get the next free
                ' FONTnnnn.AFNT name, and the index is saved before the font file is written.
                If ListIndex.ContainsKey(aFont.ID) Then
                    sFileName = ListIndex(aFont.ID)
                Else
                    sFileName = ListIndex.DetermineAvailableFileName(ListPath)
                    ListIndex.Add(aFont.ID, sFileName)
                    ListIndex.SaveIndex(sIndexFileName)
                End If
                ' The file is written here, before the next font is handled, so
                ' DetermineAvailableFileName sees it on disk and gives the next new font a
                ' different number.
                SaveSingleItem(IO.Path.Combine(ListPath, sFileName), i)
            Next
        End Sub

        ''' <summary>
        ''' Lade Schriftensammlung aus Datei
        ''' </summary>
        ''' <param name="sFileName">Dateiname</param>
        ''' <remarks></remarks>
        Public Sub LoadList(ByVal sFileName As String)
            Try
                Dim bEof As Boolean = False
                Dim btmp As Byte()
                Using f As IO.FileStream = New IO.FileStream(sFileName, IO.FileMode.Open, IO.FileAccess.Read)
                Dim binLen As New Stopwatch

                binLen.Start()

                ReDim btmp(3)
                f.Read(btmp, 0, btmp.Length)
                ' The first four bytes must be the list signature, which differs from the
                ' single-font signature checked in LoadSingleItem; on a mismatch the method
                ' returns with the list unchanged.
                If btmp(0) <> &H41 Or btmp(1) <> &H46 Or btmp(2) <> &H54 Or btmp(3) <> &H53 Then
                    f.Close()
                    f.Dispose()
                    Exit Sub
                End If

                ' The current content is cleared only after the signature matches, so a wrong file
                ' does not empty the list.
                Me.Clear()

                ' Each record is a four-byte length prefix followed by that many bytes of a
                ' compressed, binary-serialized AnsiFont; the loop stops when fewer than four
                ' bytes remain.
                Do Until bEof OrElse f.Position + 4 > f.Length
                    ReDim btmp(3)
                    f.Read(btmp, 0, btmp.Length)
                    ' The prefix bytes become hex text and then a number, the reverse of the
                    ' encoding in SaveList; for example, a prefix written for 300 bytes reads back
                    ' as hex 0000012C and gives 300.
                    Dim btmplen As Integer = ConvertHexToDec(ConvertByteArrayToHex(btmp))
                    Dim cWork(btmplen - 1) As Byte
                    f.Read(cWork, 0, btmplen)
                    Dim cDecomp() As Byte = Bin.BinFunctions.DecompressByte(cWork)
                    Dim oMemS As New System.IO.MemoryStream
                    oMemS.Write(cDecomp, 0, cDecomp.Length)
                    oMemS.Position = 0

                    Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                    ' AnsiFontBinder is installed so that type resolution during deserialization
                    ' goes through it.
                    formatter.Binder = New AnsiFontBinder
                    Dim oFont As Object = formatter.Deserialize(oMemS)
                    Me.Add(CType(oFont, AnsiFont))

                    If f.Position + 4 > New IO.FileInfo(sFileName).Length Then bEof = True
                Loop

                f.Close()
                f.Dispose()
                End Using
            Catch ex As Exception
                ' Errors, including a truncated or corrupt record, reach the caller; fonts added
                ' before the failing record stay in the list.
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' SAVE WHOLE LIST TO FILE
        ''' </summary>
        ''' <param name="sFileName">Dateiname</param>
        ''' <remarks></remarks>
        Public Sub SaveList(ByVal sFileName As String)
            Dim f As System.IO.FileStream = Nothing
            Try
                If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(sFileName)) Then
                    System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(sFileName))
                End If
                ' The list is written to a side file first, and the old file is only replaced once
                ' that write succeeds.
                f = New System.IO.FileStream(sFileName & ".tmp", System.IO.FileMode.Create, System.IO.FileAccess.Write)

                Dim lngLoc As Long = 0
                ' List signature; LoadList rejects files that do not start with these four bytes.
                Dim bTmp As Byte() = New Byte() {&H41, &H46, &H54, &H53}
                f.Write(bTmp, 0, 4) : lngLoc += 4

                For Each fnt As AnsiFont In Me
                    Dim oMemS As New System.IO.MemoryStream
                    Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                    ' Each font is serialized and compressed on its own, so each record can be
                    ' read back independently.
                    formatter.Serialize(oMemS, fnt)
                    oMemS.Position = 0
                    Dim bfnt As Byte() = Bin.BinFunctions.CompressByte(oMemS.ToArray)
                    ' The compressed length is written as eight hex digits, left-padded with
                    ' zeros, then converted to the four-byte prefix; for example, 300 bytes gives
                    ' Hex "12C" and the string "0000012C".
                    Dim lenStr As String = Right("00000000" & Hex(bfnt.Length).ToString(), 8)
                    Dim lenByTmp() As Byte = ConvertHexToByteArray(lenStr)
                    f.Write(lenByTmp, 0, 4) : lngLoc += 4
                    f.Write(bfnt, 0, bfnt.Length) : lngLoc += bfnt.Length
                Next

                f.Close()
                ' The old file is deleted first because File.Move does not overwrite an existing
                ' target.
                If System.IO.File.Exists(sFileName) Then System.IO.File.Delete(sFileName)
                System.IO.File.Move(sFileName & ".tmp", sFileName)

            Catch ex As Exception
                ' On failure the stream is closed and the exception rethrown; the partial .tmp
                ' file stays on disk, and the previous file is kept if the failure came before the
                ' delete.
                Try
                    f.Close()
                Catch
                End Try
                Try
                    f.Dispose()
                Catch
                End Try
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Delete Single Item from List
        ''' </summary>
        ''' <param name="Idx">Index of Item to be deleted</param>
        ''' <remarks></remarks>
        Public Sub DeleteSingleItem(Idx As Integer)
            Dim olD As AnsiFont = Me(Idx)

            ' Fonts with an index entry also lose their file and their entry; fonts never saved
            ' through the index are only removed from the list.
            If ListIndex.ContainsKey(olD.ID) Then
                Dim ofN As String = ListIndex(olD.ID)

                ' The steps run in the order file, index, list, and any failure among them is
                ' reported as the same generic IOException, so the caller cannot tell which steps
                ' already happened.
                Try
                    System.IO.File.Delete(IO.Path.Combine(ListPath, ofN))
                    ListIndex.Remove(olD.ID)
                    ListIndex.SaveIndex(LoadedIndexFileName)
                    Me.RemoveAt(Idx)
                Catch ex As Exception
                    Throw New IO.IOException("Unable to Delete Font from Collection")
                End Try
            Else
                Me.RemoveAt(Idx)
            End If
        End Sub
        ''' <summary>
        ''' Save single Item to List
        ''' </summary>
        ''' <param name="idx">Indexnumber of Item to be saved</param>
        ''' <remarks></remarks>
        Public Sub SaveSingleItem(idx As Integer)
            Dim sID As String = Me(idx).ID

            Dim sFileName As String
            ' An unknown ID gets a free file name in ListPath, and the index at
            ' LoadedIndexFileName is rewritten before the font is written.
            If ListIndex.ContainsKey(sID) Then
                sFileName = ListIndex(sID)
            Else
                sFileName = ListIndex.DetermineAvailableFileName(ListPath)
                ListIndex.Add(sID, sFileName)
                ListIndex.SaveIndex(LoadedIndexFileName)
            End If
            SaveSingleItem(IO.Path.Combine(ListPath, sFileName), idx)
        End Sub
        ''' <summary>
        ''' Save single Item to List by ID
        ''' </summary>
        ''' <param name="clsid">ID of Item to be saved</param>
        ''' <remarks></remarks>
        Public Sub SaveSingleItem(clsid As String)
            Dim sh As String = clsid
            Dim sFileName As String
            If ListIndex.ContainsKey(sh) Then
                sFileName = ListIndex(sh)
            Else
                sFileName = ListIndex.DetermineAvailableFileName(ListPath)
                ListIndex.Add(sh, sFileName)
                ListIndex.SaveIndex(LoadedIndexFileName)
            End If
            ' The ID must belong to a font in the list: FindIndex gives -1 otherwise, and the
            ' overload below then fails when reading Me(-1), after the index entry above has been
            ' saved.
            Dim idx As Integer = Me.FindIndex(Function(fx As AnsiFont) fx.ID.Equals(sh))
            SaveSingleItem(IO.Path.Combine(ListPath, sFileName), idx)
        End Sub

        ''' <summary>
        ''' Writes one font as the single-font signature, a length prefix and the compressed
        ''' serialized font, the layout LoadSingleItem reads. The other two overloads resolve the
        ''' path and call this one.
        ''' </summary>
        Public Sub SaveSingleItem(sFileName As String, idx As Integer)
            Dim f As System.IO.FileStream = Nothing
            Try
                If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(sFileName)) Then
                    System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(sFileName))
                End If
                ' The font is written to a side file first, and the old file is only replaced once
                ' that write succeeds.
                f = New System.IO.FileStream(sFileName & ".tmp", System.IO.FileMode.Create, System.IO.FileAccess.Write)
                Dim lngLoc As Long = 0

                ' Single-font signature checked by LoadSingleItem; it differs from the list
                ' signature in its last two bytes.
                Dim bTmp As Byte() = New Byte() {&H41, &H46, &H4E, &H54}
                f.Write(bTmp, 0, 4) : lngLoc += 4

                Dim oMemS As New System.IO.MemoryStream, formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                formatter.Serialize(oMemS, Me(idx))
                oMemS.Position = 0
                Dim bfnt As Byte() = Bin.BinFunctions.CompressByte(oMemS.ToArray)
                Dim lenStr As String = Right("00000000" & Hex(bfnt.Length).ToString(), 8)
                Dim lenByTmp() As Byte = ConvertHexToByteArray(lenStr)
                f.Write(lenByTmp, 0, 4) : lngLoc += 4
                f.Write(bfnt, 0, bfnt.Length)

                f.Close()
                If System.IO.File.Exists(sFileName) Then System.IO.File.Delete(sFileName)
                System.IO.File.Move(sFileName & ".tmp", sFileName)

            Catch ex As Exception
                Try
                    f.Close()
                Catch
                End Try
                ' Close can fail, and f is still Nothing if the temp file could not be opened, so
                ' cleanup is guarded before the exception is rethrown.
                If f IsNot Nothing Then f.Dispose()
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Speicher die Schriftenliste als XML in eine Datei
        ''' </summary>
        ''' <param name="idx">Schriftartnummer. -1 für alle Schriftarten</param>
        ''' <remarks></remarks>
        Private Sub SaveXML(Optional ByVal idx As Integer = -1)
            ' Writes a SOAP-serialized copy of one font, or of every font when idx is -1 or lower,
            ' each to its own file named from the font's index file name and its display name.
            Dim str As Byte(), clsid As String = ""
            Try
                Dim sFileName As String = ""
                If idx > -1 Then
                    Dim writer As New System.Runtime.Serialization.Formatters.Soap.SoapFormatter
                    Dim s As New System.IO.MemoryStream
                    writer.Serialize(s, Me.Item(idx))
                    s.Position = 0
                    str = s.ToArray
                    s.Close() : s.Dispose() : s = Nothing
                    writer = Nothing
                    clsid = Me.Item(idx).ID
                    ' ListIndex(clsid) needs the font to have an index entry. FileNameCleaner
                    ' turns characters from the font name that are illegal in file names into
                    ' underscores.
                    sFileName = "C:\Documents\" & FileNameCleaner("FontTest_" & System.IO.Path.GetFileName(ListIndex(clsid)) & "_" & Me.Item(idx).Name & ".XML")
                    GlobalSupport.GlobalSupport_Files.WriteFile(sFileName, str, True, 0, True, True, False, 0, 100, 1, 1)
                Else
                    For x As Integer = 0 To Me.Count - 1
                        Dim writer As New System.Runtime.Serialization.Formatters.Soap.SoapFormatter
                        Dim s As New System.IO.MemoryStream
                        writer.Serialize(s, Me.Item(x))
                        s.Position = 0
                        str = s.ToArray
                        s.Close() : s.Dispose() : s = Nothing
                        writer = Nothing
                        clsid = Me.Item(x).ID
                        sFileName = "C:\Documents\" & FileNameCleaner("FontTest_" & System.IO.Path.GetFileName(ListIndex(clsid)) & "_" & Me.Item(x).Name & ".XML")
                        GlobalSupport.GlobalSupport_Files.WriteFile(sFileName, str, True, 0, True, True, False, 0, 100, 1, 1)
                    Next
                End If
            Catch ex As Exception
                'still in Experimentalstate ;-)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Lade eine Schrifart aus Datei
        ''' </summary>
        ''' <param name="sFileName">Dateiname</param>
        ''' <remarks></remarks>
        Public Function LoadSingleItem(sFileName As String) As AnsiFont
            Try
                Using f As IO.FileStream = New IO.FileStream(sFileName, IO.FileMode.Open, IO.FileAccess.Read)
                Dim binLen As New Stopwatch
                Dim btmp As Byte()

                binLen.Start()

                ReDim btmp(3)
                f.Read(btmp, 0, btmp.Length)
                If btmp(0) <> &H41 Or btmp(1) <> &H46 Or btmp(2) <> &H4E Or btmp(3) <> &H54 Then
                    f.Close()
                    f.Dispose()
                    Return Nothing
                End If

                ReDim btmp(3)
                f.Read(btmp, 0, btmp.Length)
                ' Only one record is read, since this layout holds a single font per file.
                Dim btmplen As Integer = ConvertHexToDec(ConvertByteArrayToHex(btmp))
                Dim cWork(btmplen - 1) As Byte
                f.Read(cWork, 0, btmplen)
                Dim cDecomp() As Byte = Bin.BinFunctions.DecompressByte(cWork)
                Dim oMemS As New System.IO.MemoryStream
                oMemS.Write(cDecomp, 0, cDecomp.Length)
                oMemS.Position = 0

                Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                formatter.Binder = New AnsiFontBinder
                Dim oFont As Object = formatter.Deserialize(oMemS)
                Me.Add(CType(oFont, AnsiFont))

                f.Close()
                f.Dispose()
                Return CType(oFont, AnsiFont)
                End Using
            Catch ex As Exception
                ' Exceptions are swallowed here, so callers such as LoadListFromIndex cannot tell
                ' a corrupt file from a wrong signature.
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Replaces the characters &lt; &gt; : " / \ | ? * with underscores, then drops control
        ''' characters 0 to 31; for example, "A/B?.XML" becomes "A_B_.XML".
        ''' </summary>
        Public Function FileNameCleaner(ByVal sFname As String) As String
            Dim regEx As New System.Text.RegularExpressions.Regex("[<>:\""/\\|\?\*]")
            sFname = regEx.Replace(sFname, "_")
            regEx = New System.Text.RegularExpressions.Regex("[\x00-\x1F]")
            Return regEx.Replace(sFname, "")
        End Function

        ''' <summary>
        ''' Compresses the stream's content into a new MemoryStream positioned at 0. leaveOpen True
        ''' keeps tempStream usable after the GZipStream is disposed, and that dispose is what
        ''' writes the final compressed block.
        ''' </summary>
        Public Function CompressStream(ByVal memStream As System.IO.MemoryStream) As System.IO.MemoryStream
            ' Assumption: Stream is positioned at start of data to be compressed
            Dim tempStream As New System.IO.MemoryStream
            Dim zipStream As New System.IO.Compression.GZipStream(tempStream, IO.Compression.CompressionMode.Compress, True)
            Dim buffer(CInt(memStream.Length) - 1) As Byte
            memStream.Read(buffer, 0, buffer.Length)
            zipStream.Write(buffer, 0, buffer.Length)
            zipStream.Dispose()
            tempStream.Position = 0
            Return tempStream
        End Function

    End Class

    ''' <summary>
    ''' 2 Punkte die miteiner Linie verbunden werden können
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable> Public Class SmushPoint
        ''' <summary>
        ''' -1 marks an unset end; the parameterless constructor and the property initializers both
        ''' keep that default.
        ''' </summary>
        Public Property near() As Integer = -1
        Public Property far() As Integer = -1

        Public Sub New()
            _near = -1
            _far = -1
        End Sub

        Public Sub New(ByVal n As Integer, ByVal f As Integer)
            _near = n
            _far = f
        End Sub

        Public Function Clone() As SmushPoint
            Return New SmushPoint(_near, _far)
        End Function

        ''' <summary>
        ''' Serializes near, then far, each through ConvertSignedIntegerToByteArrayBE, joined into
        ''' one array.
        ''' </summary>
        Public Function toBytes() As Byte()
            Return MergeByteArrays(ConvertSignedIntegerToByteArrayBE(_near), ConvertSignedIntegerToByteArrayBE(_far))
        End Function
    End Class

    <Serializable> Public Class AnsiFontSorterAsc
        Implements System.Collections.Generic.IComparer(Of AnsiFont)

        ''' <summary>
        ''' Orders fonts ascending by Name using String.CompareTo, which compares by the current
        ''' culture.
        ''' </summary>
        Public Function Compare(ByVal p1 As AnsiFont, ByVal p2 As AnsiFont) As Integer Implements System.Collections.Generic.IComparer(Of AnsiFont).Compare
            Return p1.Name.CompareTo(p2.Name)
        End Function
    End Class

#End Region

    ''' <summary>
    ''' Dictionary from font ID to file name, stored on disk as one ID, tab, file name line per
    ''' entry, with lines separated by CRLF.
    ''' </summary>
    Public Class FontsIndex
        Inherits Dictionary(Of String, String)

        Public Sub New()
        End Sub

        ''' <summary>
        ''' A missing file gives an empty index. Lines without a tab are skipped and both parts are
        ''' trimmed; a repeated ID makes Add throw, which is reported as the same IOException as a
        ''' read error.
        ''' </summary>
        Public Sub New(ByVal idxfile As String)
            If System.IO.File.Exists(idxfile) Then
                Try
                    Dim ftmp As String = System.IO.File.ReadAllText(idxfile)
                    Dim sTmp() As String = Split(ftmp, vbCrLf)
                    For i As Integer = 0 To sTmp.Length - 1
                        Dim ssTmp() = Split(sTmp(i), vbTab)
                        If ssTmp.Length > 1 Then
                            Me.Add(ssTmp(0).Trim, ssTmp(1).Trim)
                        End If
                    Next
                Catch ex As Exception
                    Throw New IO.IOException("Unable to read index file at '" & idxfile & "'")
                End Try
            End If
        End Sub

        Public Sub SaveIndex(ByVal idxfile As String)
            Dim ftmp As String = ""
            For Each k As String In Me.Keys
                ' Lines are joined with CRLF and no trailing line break, matching the split in the
                ' constructor.
                If ftmp <> "" Then ftmp += vbCrLf
                ftmp += k + vbTab + Me(k)
            Next
            Try
                If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(idxfile)) Then
                    System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(idxfile))
                End If
                System.IO.File.WriteAllText(idxfile, ftmp)
            Catch ex As Exception
                Throw New IO.IOException("Unable to Save Indexfile at '" & idxfile & "'")
            End Try
        End Sub

        ''' <summary>
        ''' Ermittle Dateinamen, bis verfügbaren Namen gefunden
        ''' </summary>
        ''' <param name="sDir"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function DetermineAvailableFileName(ByVal sDir As String) As String
            ' Starts at FONT0000.AFNT and counts up until no file of that name exists in sDir; for
            ' example, with FONT0000 and FONT0001 present it returns FONT0002.AFNT. It checks only
            ' the disk, not names held in the index, and returns the bare name without the folder.
            Dim sTmp = "FONT", iVal As Integer = 0
            Dim sExt = ".AFNT"

            Dim sFn = sTmp + Right("0000" & CStr(iVal), 4) + sExt
            Dim sFl = IO.Path.Combine(sDir, sFn)
            While IO.File.Exists(sFl)
                iVal += 1
                sFn = sTmp + Right("0000" & CStr(iVal), 4) + sExt
                sFl = IO.Path.Combine(sDir, sFn)
            End While

            Return sFn
        End Function
    End Class

End Namespace
