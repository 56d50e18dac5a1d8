Imports System.IO.Compression
Imports System.IO
Imports ANSI_Viewer.Bin.BinFunctions
Imports System.Text.RegularExpressions
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary

Namespace Fonts

    <Serializable()> Public Class AnsiFontCharacterList
        Inherits List(Of AnsiFontCharacter)

        Public Sub New()
            For i = 0 To 93
                Me.Add(New AnsiFontCharacter)
            Next
        End Sub

        Public Sub New(l As AnsiFontCharacterList)
            For i = 0 To 93
                Dim n As New AnsiFontCharacter(l(i))
                Me.Add(n)
            Next
        End Sub

        Public Function Clone() As AnsiFontCharacterList
            Dim n As New AnsiFontCharacterList
            For i = 0 To Me.Count - 1
                n(i) = Me(i).Clone
            Next
            Return n
        End Function



        Public Function FindListIndex(sChar As String) As Integer
            If sChar.Length <> 1 Then Return -1
            Dim idx As Integer = Asc(sChar) - 33
            If idx >= 0 And idx < Me.Count Then Return idx ' We found the character index
            Return -1
        End Function

    End Class

    <Serializable()> Public Class AnsiFonts
        Inherits List(Of AnsiFont)

        Event ListIndexLoaded(sLoc As String, Count As Integer)
        Event FontLoaded(Key As String)

        Friend ListIndex As New FontsIndex
        Dim ListPath As String = "."
        Dim LoadedIndexFileName As String = ""

        Public Sub LoadListFromIndex(sIndexFileName As String)
            ListIndex = New FontsIndex(sIndexFileName)
            RaiseEvent ListIndexLoaded(sIndexFileName, ListIndex.Count)

            ListPath = Path.GetDirectoryName(sIndexFileName)
            LoadedIndexFileName = sIndexFileName
            ' now we have the path and the list of indexes loaded we can start loading the files
            Dim sFilename As String
            Dim sKey As String
            Dim f As AnsiFont
            If ListIndex.Count > 0 Then
                For Each sKey In ListIndex.Keys.ToList()
                    sFilename = ListIndex(sKey)
                    If File.Exists(Path.Combine(ListPath, sFilename)) Then
                        f = LoadSingleItem(Path.Combine(ListPath, sFilename))
                    Else
                        ' we have a missing file here.  We'll remove the key from the index file and continue
                        ListIndex.Remove(sKey)
                        ListIndex.SaveIndex(LoadedIndexFileName)
                    End If
                    RaiseEvent FontLoaded(sKey)
                Next
            End If
        End Sub

        Public Sub SaveListToIndex(Optional sIndexFileName As String = "")
            If sIndexFileName = "" Then sIndexFileName = LoadedIndexFileName

            ' make sure that the ListPath is the diectory of the sIndexName
            ListPath = Path.GetDirectoryName(sIndexFileName)

            ' Run Through the font list and saveall the fonts.
            Dim i As Integer
            Dim f As AnsiFont
            Dim sFilename As String
            For i = 0 To Count - 1
                f = Me(i)
                ' The Font has a key that is unique.  The key is the ID of the font.  When we save a font it should look and see if the ID exists in
                ' The Index file.  ( CalvinHobbes, for example, is the same name with multiple ID's )  If the ID does not exist, it needs to be assigned
                ' a new filename.  For this an algorithm is needed.  I have written a function called DetermineAvailableFilename in the ListIndex 
                ' that is enabled for this.

                If ListIndex.ContainsKey(f.ID) Then
                    ' This ID has already beena ssigned a filename.  We are going to overwrite that file 
                    ' Normally, This would add a .BAK to the old file, delete the old file and then save the new.
                    ' However, that is beyond the scope of this function 
                    sFilename = ListIndex(f.ID)
                Else
                    ' This ID does not have an assigned filename.  Create one
                    sFilename = ListIndex.DetermineAvailableFileName(ListPath)
                    ' Need to add the fiename to the index list.
                    ListIndex.Add(f.ID, sFilename)
                    ' Save the index file
                    ListIndex.SaveIndex(sIndexFileName)
                End If
                ' Now, save the font to disk
                SaveSingleItem(Path.Combine(ListPath, sFilename), i)
            Next


        End Sub


        Public Sub LoadList(sFileName As String)

            Try

                Dim bDone As Boolean = False

                Using s As New FileStream(sFileName, FileMode.Open, FileAccess.Read)

                Dim sw As New Stopwatch
                sw.Start()


                Dim bAfnt(3) As Byte
                s.Read(bAfnt, 0, 4)
                If bAfnt(0) <> Asc("A") Or bAfnt(1) <> Asc("F") Or bAfnt(2) <> Asc("T") Or bAfnt(3) <> Asc("S") Then
                    ' if the first 4 bytes aren't AFTS, then this isn't an AnsiFont List file
                    s.Close()
                    s.Dispose()
                    Exit Sub
                End If

                'First, clear the object
                Me.Clear()
                While bDone = False AndAlso s.Position + 4 <= s.Length
                    Dim bLen(3) As Byte
                    'Read in the length field
                    s.Read(bLen, 0, 4)
                    Dim bIn() As Byte

                    Dim len As Integer = ConvertHexToDec(ConvertByteArrayToHex(bLen))
                    ReDim bIn(len - 1)
                    s.Read(bIn, 0, len)
                    Dim bi() As Byte = DecompressByte(bIn)
                    ' OK, now we have a stream of bytes uncompressed, 
                    Dim newStream As New MemoryStream

                    ' We've lost the delegates because Deserialization won't persist those
                    ' We will have to rebuild the stream from the object

                    newStream.Write(bi, 0, bi.Length)
                    newStream.Position = 0
                    Dim formatter As New BinaryFormatter() With {.Binder = New AnsiFontsBinder}
                    Dim f As Object = formatter.Deserialize(newStream)

                    Me.Add(f)

                    If s.Position + 4 > New FileInfo(sFileName).Length Then bDone = True
                End While

                s.Close()
                s.Dispose()
                End Using
            Catch ex As Exception
                Throw
            End Try
        End Sub

        Public Sub SaveList(sFileName As String)
            ' Save the Array (more appropriately Linked List) into a single file.  This is going to be a compressed file

            ' Each item will need a length field
            ' And each item will be compressed

            Dim fs As FileStream = Nothing

            Try
                ' Create the Directory First
                If Not Directory.Exists(Path.GetDirectoryName(sFileName)) Then Directory.CreateDirectory(Path.GetDirectoryName(sFileName))
                ' The list is written to a side file first, and the old file is only replaced once
                ' that write succeeds.
                ' Open the file
                fs = New FileStream(sFileName & ".tmp", FileMode.Create, FileAccess.Write)
                ' Write the 4 byte header for file identification
                Dim pos As Long = 0
                Dim bID() As Byte = New Byte() {Asc("A"), Asc("F"), Asc("T"), Asc("S")}
                fs.Write(bID, 0, 4)
                pos += 4
                ' For each font in the file...
                For Each fnt As AnsiFont In Me

                    'Build length field

                    Dim m As New MemoryStream
                    Dim fm As New BinaryFormatter()
                    fm.Serialize(m, fnt)
                    m.Position = 0
                    Dim bOut() As Byte = CompressByte(m.ToArray)
                    Dim sLen As String = Right("00000000" & Hex(bOut.Length).ToString, 8)
                    ' OK, Length field
                    Dim bHex() As Byte = ConvertHexToByteArray(sLen)
                    fs.Write(bHex, 0, 4)
                    pos += 4
                    'write compressed data
                    fs.Write(bOut, 0, bOut.Length)
                    pos += bOut.Length

                Next
                fs.Close()
                If File.Exists(sFileName) Then File.Delete(sFileName)
                File.Move(sFileName & ".tmp", sFileName)
            Catch ex As Exception
                Try : fs.Close() : Catch exc2 As Exception : End Try
                Try : fs.Dispose() : Catch exc2 As Exception : End Try
                Throw
            End Try

        End Sub

        Public Sub DeleteSingleItem(Idx As Integer)
            ' kill the single font file on disk, also remove the entry in the index file and remove the item from the list

            Dim f As AnsiFont = Me(Idx)
            If ListIndex.ContainsKey(f.ID) Then
                Dim filename As String = ListIndex(f.ID)
                Try
                    File.Delete(Path.Combine(ListPath, filename))

                    ListIndex.Remove(f.ID)
                    ListIndex.SaveIndex(LoadedIndexFileName)
                    Me.RemoveAt(Idx)
                    Exit Sub
                Catch ex As Exception
                    Throw New IOException("Unable to Delete Font from Collection")
                End Try

            Else
                Me.RemoveAt(Idx)
            End If

        End Sub
        Public Sub SaveSingleItem(idx As Integer)
            ' save a single font from the array at the index location to the listpath under its indexed filename

            Dim id As String = Me(idx).ID
            Dim sFilename As String
            If ListIndex.ContainsKey(id) Then
                sFilename = ListIndex(id)

            Else
                sFilename = ListIndex.DetermineAvailableFileName(ListPath)
                ListIndex.Add(id, sFilename)
                ListIndex.SaveIndex(LoadedIndexFileName)
            End If

            SaveSingleItem(Path.Combine(ListPath, sFilename), idx)

        End Sub
        Public Sub SaveSingleItem(clsid As String)
            ' I need to find a specific item called clsid
            Dim sFilename As String
            If ListIndex.ContainsKey(clsid) Then
                sFilename = ListIndex(clsid)

            Else
                sFilename = ListIndex.DetermineAvailableFileName(ListPath)
                ListIndex.Add(clsid, sFilename)
                ListIndex.SaveIndex(LoadedIndexFileName)
            End If

            ' The IDX = the item of the clsid

            Dim idx As Integer = FindIndex(Function(fx As AnsiFont) fx.ID.Equals(clsid))


            ' Save the font to its file
            SaveSingleItem(Path.Combine(ListPath, sFilename), idx)


        End Sub

        Public Sub SaveSingleItem(sFileName As String, idx As Integer)
            ' Save a single ansifont in the list to a specific sFilename

            Dim fs As FileStream = Nothing

            Try
                ' Create the Directory First
                If Not Directory.Exists(Path.GetDirectoryName(sFileName)) Then Directory.CreateDirectory(Path.GetDirectoryName(sFileName))
                ' The font is written to a side file first, and the old file is only replaced once
                ' that write succeeds.
                ' Open the file
                fs = New FileStream(sFileName & ".tmp", FileMode.Create, FileAccess.Write)
                ' Write the 4 byte header for file identification
                Dim pos As Long = 0
                Dim bID() As Byte = New Byte() {Asc("A"), Asc("F"), Asc("N"), Asc("T")}
                fs.Write(bID, 0, 4)
                pos += 4
                Dim m As New MemoryStream
                Dim fm As New BinaryFormatter()
                fm.Serialize(m, Me(idx))
                m.Position = 0
                Dim bOut() As Byte = CompressByte(m.ToArray)
                Dim sLen As String = Right("00000000" & Hex(bOut.Length).ToString, 8)
                Dim bHex() As Byte = ConvertHexToByteArray(sLen)
                fs.Write(bHex, 0, 4)
                pos += 4

                'write compressed data
                fs.Write(bOut, 0, bOut.Length)

                fs.Close()
                If File.Exists(sFileName) Then File.Delete(sFileName)
                File.Move(sFileName & ".tmp", sFileName)
            Catch ex As Exception
                Try : fs.Close() : Catch exc2 As Exception : End Try
                If fs IsNot Nothing Then fs.Dispose()
                Throw
            End Try


        End Sub

        Private Sub SaveXML(Optional idx As Integer = -1)

            Try
                Dim bAns() As Byte

                Dim BID As String = "" ' will hold the filename
                Dim ans As SoapFormatter
                Dim sFile As String = ""
                If idx > -1 Then
                    ans = New SoapFormatter()
                    Dim m As New MemoryStream
                    ans.Serialize(m, Me(idx))
                    m.Position = 0
                    bAns = m.ToArray
                    m.Close()
                    m.Dispose()
                    ans = Nothing

                    BID = Me(idx).ID

                    sFile = "C:\Documents\" & FileNameCleaner("FontTest_" & System.IO.Path.GetFileName(ListIndex(BID)) & "_" & Me(idx).Name & ".XML")
                    FileProcessing.WriteFile(sFile, bAns, True, 0, True, True, False, 0, 100, 1, 1)

                Else

                    For i = 0 To Me.Count - 1
                        ans = New SoapFormatter()
                        Dim m As New MemoryStream
                        ans.Serialize(m, Me(i))
                        m.Position = 0
                        bAns = m.ToArray
                        m.Close()
                        m.Dispose()
                        ans = Nothing

                        BID = Me(i).ID

                        sFile = "C:\Documents\" & FileNameCleaner("FontTest_" & System.IO.Path.GetFileName(ListIndex(BID)) & "_" & Me(i).Name & ".XML")
                        FileProcessing.WriteFile(sFile, bAns, True, 0, True, True, False, 0, 100, 1, 1)

                    Next

                End If

            Catch ex As Exception
                Throw ex
            End Try

        End Sub


        Public Function LoadSingleItem(sFileName As String) As AnsiFont

            Try
                Using s As New FileStream(sFileName, FileMode.Open, FileAccess.Read)

                Dim sw As New Stopwatch
                sw.Start()


                Dim bAfnt(3) As Byte
                s.Read(bAfnt, 0, 4)
                If bAfnt(0) <> Asc("A") Or bAfnt(1) <> Asc("F") Or bAfnt(2) <> Asc("N") Or bAfnt(3) <> Asc("T") Then
                    ' if the first 4 bytes aren't AFNT, then this isn't an AnsiFont file
                    s.Close()
                    s.Dispose()
                    Return Nothing

                End If
                Dim bLen(3) As Byte
                'Read in the length field
                s.Read(bLen, 0, 4)
                Dim bIn() As Byte

                Dim len As Integer = ConvertHexToDec(ConvertByteArrayToHex(bLen))
                ReDim bIn(len - 1)
                s.Read(bIn, 0, len)
                Dim bi() As Byte = DecompressByte(bIn)
                ' OK, now we have a stream of bytes uncompressed, 

                Dim newStream As New MemoryStream
                newStream.Write(bi, 0, bi.Length)
                newStream.Position = 0
                Dim formatter As New BinaryFormatter() With {.Binder = New AnsiFontsBinder}
                Dim f As Object = formatter.Deserialize(newStream)

                Me.Add(f)
                s.Close()
                s.Dispose()

                Return f
                End Using


            Catch ex As Exception
                Return Nothing
            End Try


        End Function

        Public Function FileNameCleaner(sFname As String) As String
            ' This function gets illegal characters from a filename
            Dim illegalInFileName As Regex
            illegalInFileName = New Regex("[<>:\""/\\|\?\*]")
            sFname = illegalInFileName.Replace(sFname, "_")
            illegalInFileName = New Regex("[\x00-\x1F]")
            sFname = illegalInFileName.Replace(sFname, "")
            Return sFname
        End Function

        Public Function CompressStream(memStream As MemoryStream) As MemoryStream
            Dim bIn() As Byte
            Dim gz As GZipStream
            Dim outStream As New MemoryStream
            gz = New GZipStream(outStream, CompressionMode.Compress, True)
            ReDim bIn(CInt(memStream.Length) - 1)
            memStream.Read(bIn, 0, bIn.Length)
            gz.Write(bIn, 0, bIn.Length)
            gz.Dispose()
            outStream.Position = 0
            Return outStream
        End Function


    End Class

    <Serializable()> Public Class SmushPoint
        Property near As Integer = -1
        Property far As Integer = -1
        Public Sub New()
            _near = -1
            _far = -1
        End Sub
        Public Sub New(n As Integer, f As Integer)
            _near = n
            _far = f
        End Sub
        Public Function Clone() As SmushPoint
            Return New SmushPoint(_near, _far)
        End Function
        Public Function toBytes() As Byte()
            Return MergeByteArrays(ConvertSignedIntegerToByteArrayBE(_near), ConvertSignedIntegerToByteArrayBE(_far))

        End Function
    End Class

    <Serializable()> Public Class AnsiFontSorterAsc
        Implements IComparer(Of AnsiFont)
        Public Function Compare(ByVal p1 As AnsiFont, ByVal p2 As AnsiFont) As Integer
            Return p1.Name.CompareTo(p2.Name)
        End Function
        Public Function Compare1(ByVal x As AnsiFont, ByVal y As AnsiFont) As Integer Implements IComparer(Of AnsiFont).Compare
            Return Compare(x, y)
        End Function
    End Class

    Public Class FontsIndex
        Inherits Dictionary(Of String, String)

        Public Sub New()

        End Sub

        Public Sub New(idxfile As String)
            '[ID]\t[Filename]
            If File.Exists(idxfile) Then
                Try
                    Dim sText As String = File.ReadAllText(idxfile)
                    Dim sp1() As String = Split(sText, vbCrLf)
                    Dim i As Integer
                    For i = 0 To sp1.Length - 1
                        Dim sp2() As String = Split(sp1(i), vbTab)
                        If sp2.Length > 1 Then
                            Me.Add(sp2(0).Trim, sp2(1).Trim)
                        End If

                    Next

                Catch ex As Exception
                    Throw New IOException("Unable to read index file at '" & idxfile & "'")
                End Try

            End If
        End Sub

        Public Sub SaveIndex(idxfile As String)

            Dim s As String = ""
            Dim sKey As String
            For Each sKey In Me.Keys
                If s <> "" Then s &= vbCrLf
                s &= sKey & vbTab & Me(sKey)

            Next
            Try

                If Not Directory.Exists(Path.GetDirectoryName(idxfile)) Then Directory.CreateDirectory(Path.GetDirectoryName(idxfile))

                File.WriteAllText(idxfile, s)


            Catch ex As Exception
                Throw New IOException("Unable to Save Indexfile at '" & idxfile & "'")
            End Try

        End Sub
        Public Function DetermineAvailableFileName(sDir As String) As String

            ' FONTXXXX.AFNT - look for each iteration of existing files

            Dim sPre As String = "FONT"
            Dim iInc As Integer = 0
            Dim sExt As String = ".AFNT"

            Dim sFile As String = sPre & Right("0000" & iInc, 4) & sExt
            Dim sFullFile As String = Path.Combine(sDir, sFile)
            While File.Exists(sFullFile)
                ' do it again
                iInc += 1
                sFile = sPre & Right("0000" & iInc, 4) & sExt
                sFullFile = Path.Combine(sDir, sFile)

            End While
            Return sFile

        End Function
    End Class

    ''' <summary>
    ''' Lets a font (AFNT) or font list (AFTS) file bind only the types such a file holds: the font
    ''' with its glyph list, glyphs, edge points, cells and setting enums, the ArrayList of glyph
    ''' rows and the preview pictures. Any other type stops the read with a SerializationException.
    ''' </summary>
    Public Class AnsiFontsBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        Private Shared ReadOnly FontFileTypes As Type() = {GetType(AnsiFont), GetType(AnsiFontCharacterList), GetType(AnsiFontCharacter), GetType(SmushPoint),
            GetType(ScreenChar), GetType(eAnsiFontTypes), GetType(eLetterCase), GetType(ArrayList), GetType(Bitmap)}

        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            ' A field of a typed array (the glyph's SmushPoint() rows) comes by its array name.
            For Each t As Type In FontFileTypes
                If t.Assembly.GetName().Name = assemblyName.Split(","c)(0) Then
                    If t.FullName = typeName Then Return t
                    If t.FullName & "[]" = typeName Then Return t.MakeArrayType
                End If
            Next
            Throw New System.Runtime.Serialization.SerializationException("A font file can't hold the type " & typeName & ".")
        End Function
    End Class
End Namespace
