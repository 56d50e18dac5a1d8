Imports ANSI_Editor.SauceMetaTags

''' <summary>
''' A SAUCE record: read from the end of a file or byte array, held, edited and written back.
''' Layout: EOF (26), optional "COMNT" block of 64-byte lines, then the 128-byte record "SAUCE",
''' version "00", title 35, author 20, group 20, date CCYYMMDD 8, file size 4 (LE), data type 1,
''' file type 1, TInfo1-4 2 each (LE), comment count 1, flags 1, filler 22.
''' </summary>
Public Class SauceMeta
    Implements ISauceMeta

    ''' <summary>
    ''' Size of the fixed record that starts at "SAUCE": 5 + 2 + 35 + 20 + 20 + 8 + 4 + 1 + 1 + 4 ×
    ''' 2 + 1 + 1 + 22 = 128. This is the total toByteArray writes and the distance HasSauce steps
    ''' back from the end of the data.
    ''' </summary>
    Public Const RecordLength As Integer = 128
    ''' <summary>
    ''' Each comment line takes exactly this many bytes after the five-byte "COMNT" mark.
    ''' toByteArray pads or cuts the text to it, and HasSauce reads the block in steps of it.
    ''' </summary>
    Public Const CommentLineLength As Integer = 64

    ''' <summary>
    ''' Raised by GetFromByteArray when the bytes at the given offset cannot be a record;
    ''' ErrorStatus is already 1 when handlers run.
    ''' </summary>
    Public Event SauceParseError(ByRef sender As Object, ByVal e As EventArgs) Implements ISauceMeta.SauceParseError
    ''' <summary>
    ''' Raised by GetFromByteArray once every record field is read but before HasSauce looks for the
    ''' comment block, so a handler sees aComments sized to the count with its entries not yet
    ''' filled.
    ''' </summary>
    Public Event SauceFound(ByVal sender As Object, ByVal e As EventArgs) Implements ISauceMeta.SauceFound

    ''' <summary>
    ''' 0 after a successful parse and 1 after a failed one; HasSauce checks it right after calling
    ''' GetFromByteArray.
    ''' </summary>
    Private _ErrorStatus As Integer = 0
    ''' <summary>
    ''' Stays -1 until HasSauce finds a record; from then on it is an index into the array that call
    ''' examined.
    ''' </summary>
    Private _SauceStart As Integer = -1
    Private _SauceLength As Integer = 0
    ''' <summary>
    ''' Both tables are built on first use by the recordset properties and then kept for the life of
    ''' the instance.
    ''' </summary>
    Private _FileTypes As DataTable = Nothing
    Private _DataTypes As DataTable = Nothing

    ''' <summary>
    ''' A new instance describes a fresh record: today's date as yyyyMMdd, character data of file
    ''' type ANSI, a zeroed 22-byte filler and no comments. FileSize, the TInfo fields and Flags
    ''' stay 0.
    ''' </summary>
    Public Sub New()
        ID = "SAUCE"
        Version = New Byte() {48, 48}
        Title = ""
        Author = ""
        Group = ""
        CreatedDate = Format(Now, "yyyyMMdd")
        DataType = DataTypes.Character
        FileType = CharacterFileTypes.ANSI
        Filler = New Byte(21) {}
        ' An empty array rather than Nothing, so SetComments and toByteArray can use it at once.
        aComments = New String() {}
    End Sub

#Region "Properties"
    Public Property ID As String Implements ISauceMeta.ID
    Public Property Version As Byte() Implements ISauceMeta.Version
    Public Property Title As String Implements ISauceMeta.Title
    Public Property Author As String Implements ISauceMeta.Author
    Public Property Group As String Implements ISauceMeta.Group
    Public Property CreatedDate As String Implements ISauceMeta.CreatedDate
    Public Property FileSize As Integer Implements ISauceMeta.FileSize
    Public Property DataType As Byte Implements ISauceMeta.DataType
    Public Property FileType As Byte Implements ISauceMeta.FileType
    Public Property TInfo1 As Short Implements ISauceMeta.TInfo1
    Public Property TInfo2 As Short Implements ISauceMeta.TInfo2
    Public Property TInfo3 As Short Implements ISauceMeta.TInfo3
    Public Property TInfo4 As Short Implements ISauceMeta.TInfo4
    Public Property Comments As Byte Implements ISauceMeta.Comments
    Public Property Flags As Byte Implements ISauceMeta.Flags
    Public Property Filler As Byte() Implements ISauceMeta.Filler
    Public Property aComments As String() Implements ISauceMeta.aComments
    Public Property Exists As Boolean Implements ISauceMeta.Exists

    Public ReadOnly Property ErrorStatus As Integer Implements ISauceMeta.ErrorStatus
        Get
            Return _ErrorStatus
        End Get
    End Property
    ''' <summary>
    ''' Enum.GetName gives Nothing for a byte that is no member of DataTypes, so an unknown data
    ''' type yields Nothing rather than text.
    ''' </summary>
    Public ReadOnly Property DataTypeName As String Implements ISauceMeta.DataTypeName
        Get
            Return [Enum].GetName(GetType(DataTypes), CInt(DataType))
        End Get
    End Property
    ''' <summary>
    ''' A file type number only means something together with its data type, so FileType is looked
    ''' up in the enum GetFiletypeEnum picks for DataType. Data types without such an enum give "",
    ''' and numbers outside the enum give Nothing.
    ''' </summary>
    Public ReadOnly Property FileTypeName As String Implements ISauceMeta.FileTypeName
        Get
            Dim t As Type = GetFiletypeEnum(DataType)
            If t Is Nothing Then Return ""
            Return [Enum].GetName(t, CInt(FileType))
        End Get
    End Property
    ''' <summary>Index of the first SAUCE byte (EOF mark, comment block or record) found by HasSauce.</summary>
    Public ReadOnly Property SauceStart As Integer Implements ISauceMeta.SauceStart
        Get
            Return _SauceStart
        End Get
    End Property
    ''' <summary>Bytes from SauceStart to the end of the record.</summary>
    Public ReadOnly Property SauceLength As Integer Implements ISauceMeta.SauceLength
        Get
            Return _SauceLength
        End Get
    End Property
    Public ReadOnly Property FileTypesRecordset As DataTable Implements ISauceMeta.FileTypesRecordset
        Get
            If _FileTypes Is Nothing Then BuildFTab()
            Return _FileTypes
        End Get
    End Property
    Public ReadOnly Property DataTypesRecordset As DataTable Implements ISauceMeta.DataTypesRecordset
        Get
            If _DataTypes Is Nothing Then BuildDataTab()
            Return _DataTypes
        End Get
    End Property
#End Region

#Region "Type tables"
    ''' <summary>
    ''' d and f pass through CByte, so values outside 0 to 255 throw an overflow. The argument order
    ''' must match the DT, FT, Name columns that BuildFTab adds.
    ''' </summary>
    Public Sub AddRecord(ByRef DS As DataTable, ByVal d As Integer, ByVal f As Integer, ByVal n As String) Implements ISauceMeta.AddRecord
        DS.Rows.Add(CByte(d), CByte(f), n)
    End Sub
    Public Sub AddFRecord(ByRef DS As DataTable, ByVal d As Integer, ByVal n As String) Implements ISauceMeta.AddFRecord
        DS.Rows.Add(CByte(d), n)
    End Sub
    ''' <summary>
    ''' Adds one row for each data type / file type pair whose data type has an enum in
    ''' GetFiletypeEnum. Data types without one add no rows, so filtering on them finds nothing.
    ''' </summary>
    Public Sub BuildFTab() Implements ISauceMeta.BuildFTab
        _FileTypes = New DataTable("FileTypes")
        _FileTypes.Columns.Add("DT", GetType(Byte))
        _FileTypes.Columns.Add("FT", GetType(Byte))
        _FileTypes.Columns.Add("Name", GetType(String))
        For Each d As Integer In [Enum].GetValues(GetType(DataTypes))
            Dim t As Type = GetFiletypeEnum(CByte(d))
            If t IsNot Nothing Then
                For Each f As Integer In [Enum].GetValues(t)
                    AddRecord(_FileTypes, d, f, [Enum].GetName(t, f))
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' One row per member of DataTypes, the list a data type selector shows.
    ''' </summary>
    Public Sub BuildDataTab() Implements ISauceMeta.BuildDataTab
        _DataTypes = New DataTable("DataTypes")
        _DataTypes.Columns.Add("DT", GetType(Byte))
        _DataTypes.Columns.Add("Name", GetType(String))
        For Each d As Integer In [Enum].GetValues(GetType(DataTypes))
            AddFRecord(_DataTypes, d, [Enum].GetName(GetType(DataTypes), d))
        Next
    End Sub
    ''' <summary>
    ''' The combo box keeps the DT byte as its value and shows the enum name.
    ''' </summary>
    Public Sub BindDataTypesToComboBox(ByRef cb As ComboBox) Implements ISauceMeta.BindDataTypesToComboBox
        cb.DataSource = DataTypesRecordset
        cb.ValueMember = "DT"
        cb.DisplayMember = "Name"
    End Sub
    ''' <summary>
    ''' Filters the shared file type table to one data type's rows, sorted by name, and binds that
    ''' view. The result is False when the data type has no file types, and the combo box is then
    ''' empty. Example: DT = Character lists the members of CharacterFileTypes.
    ''' </summary>
    Public Function BindFileTypesToComboBox(ByRef Cb As ComboBox, ByVal DT As Byte) As Boolean Implements ISauceMeta.BindFileTypesToComboBox
        Dim dv As New DataView(FileTypesRecordset, "DT = " & DT.ToString, "Name", DataViewRowState.CurrentRows)
        Cb.DataSource = dv
        Cb.ValueMember = "FT"
        Cb.DisplayMember = "Name"
        Return dv.Count > 0
    End Function
    ''' <summary>
    ''' Maps a data type to the enum that numbers its file types. Any other data type, BinaryText
    ''' and XBIN included, gives Nothing, which FileTypeName and BuildFTab treat as having no file
    ''' types.
    ''' </summary>
    Public Function GetFiletypeEnum(Optional ByVal DT As Byte = DataTypes.Character) As Type Implements ISauceMeta.GetFiletypeEnum
        Select Case DT
            Case DataTypes.Character : Return GetType(CharacterFileTypes)
            Case DataTypes.Graphics : Return GetType(GraphicsFileType)
            Case DataTypes.Vector : Return GetType(VectorFileTypes)
            Case DataTypes.Sound : Return GetType(SoundFileTypes)
            Case DataTypes.Archive : Return GetType(ArchiveFileTypes)
        End Select
        Return Nothing
    End Function
    ''' <summary>
    ''' The captions of the TInfo fields and flags for a data type / file type pair, as the SAUCE
    ''' standard assigns them. Nothing when the type uses none of them.
    ''' </summary>
    Public Function SaucePropsLabels(ByVal d As Byte, ByVal f As Byte) As SauceProp
        ' Captions are chosen by data type first, and for character data then by file type. A
        ' character file type not named below, a sound type outside SMP8 to PATCH16, and any data
        ' type not listed all fall through to Nothing.
        Select Case d
            Case DataTypes.Character
                Select Case f
                    Case CharacterFileTypes.ASCII, CharacterFileTypes.ANSI, CharacterFileTypes.ANSIMation
                        Return New SauceProp(d, f, "Width", "Lines", "", "iCE Colors")
                    Case CharacterFileTypes.RIP
                        Return New SauceProp(d, f, "Width", "Height", "Colors", "")
                    Case CharacterFileTypes.PcBoard, CharacterFileTypes.AVATAR
                        Return New SauceProp(d, f, "Width", "Lines", "", "")
                End Select
            Case DataTypes.Graphics
                Return New SauceProp(d, f, "Width", "Height", "Bits per Pixel", "")
            Case DataTypes.Sound
                ' Relies on the enum order: only sound file types numbered from SMP8 to PATCH16
                ' get a sample rate caption.
                If f >= SoundFileTypes.SMP8 AndAlso f <= SoundFileTypes.PATCH16 Then Return New SauceProp(d, f, "Sample Rate", "", "", "")
            Case DataTypes.BinaryText
                Return New SauceProp(d, f, "", "", "", "iCE Colors")
            Case DataTypes.XBIN
                Return New SauceProp(d, f, "Width", "Lines", "", "")
        End Select
        Return Nothing
    End Function
#End Region

#Region "Comments"
    ''' <summary>
    ''' Resizes aComments to iNum entries, keeping existing text, filling new slots with "" and
    ''' setting Comments to match so the count and array stay in step. Example: with two comments,
    ''' iNum = 3 keeps both and adds one empty line; iNum = 0 leaves an empty array. iNum must be 0
    ''' to 255 because Comments is a byte.
    ''' </summary>
    Public Sub SetComments(ByVal iNum As Integer) Implements ISauceMeta.SetComments
        Dim a As String() = If(aComments, New String() {})
        ReDim Preserve a(iNum - 1)
        For i As Integer = 0 To iNum - 1
            If a(i) Is Nothing Then a(i) = ""
        Next
        aComments = a
        Comments = CByte(iNum)
    End Sub
    ''' <summary>
    ''' Grows the list by one and writes the text into the new last slot. The text is not cut here;
    ''' toByteArray cuts it to 64 bytes when writing.
    ''' </summary>
    Public Sub AddComment(ByVal sComment As String) Implements ISauceMeta.AddComment
        SetComments(Comments + 1)
        aComments(Comments - 1) = sComment
    End Sub
#End Region

#Region "Write"
    ''' <summary>
    ''' The EOF mark (26), the comment block (when there are comments) and the 128-byte record, as
    ''' the savers append them to their data.
    ''' </summary>
    Public Function toByteArray() As Byte() Implements ISauceMeta.toByteArray
        ' Built in a list because the length depends on the comment count: 1 + 128 bytes without
        ' comments, 1 + 5 + 64 × Comments + 128 with them, e.g. 262 bytes for two comments.
        Dim l As New List(Of Byte)
        l.Add(26)
        ' The "COMNT" block is written only for a nonzero count, so a record with Comments = 0 is
        ' just the EOF mark and 128 bytes.
        If Comments > 0 Then
            l.AddRange(StringToBytearray("COMNT"))
            ' Comments drives the loop, so aComments needs at least that many entries.
            For i As Integer = 0 To Comments - 1
                l.AddRange(StringToBytearray(aComments(i), CommentLineLength))
            Next
        End If
        l.AddRange(StringToBytearray("SAUCE"))
        ' A version that is not exactly two bytes is replaced by the default, keeping the record
        ' at 128 bytes.
        l.AddRange(If(Version IsNot Nothing AndAlso Version.Length = 2, Version, New Byte() {48, 48}))
        l.AddRange(StringToBytearray(Title, 35))
        l.AddRange(StringToBytearray(Author, 20))
        l.AddRange(StringToBytearray(Group, 20))
        l.AddRange(StringToBytearray(CreatedDate, 8))
        ' BitConverter writes in machine byte order; on little-endian machines this matches the
        ' little-endian order ReadByteArray reads back, and the same holds for the TInfo fields
        ' below.
        l.AddRange(BitConverter.GetBytes(FileSize))
        l.Add(DataType)
        l.Add(FileType)
        l.AddRange(BitConverter.GetBytes(TInfo1))
        l.AddRange(BitConverter.GetBytes(TInfo2))
        l.AddRange(BitConverter.GetBytes(TInfo3))
        l.AddRange(BitConverter.GetBytes(TInfo4))
        l.Add(Comments)
        l.Add(Flags)
        ' The filler is always written as 22 bytes: a shorter Filler is padded with zeros and a
        ' longer one is cut.
        Dim fil(21) As Byte
        If Filler IsNot Nothing Then Array.Copy(Filler, fil, Math.Min(22, Filler.Length))
        l.AddRange(fil)
        Return l.ToArray
    End Function
    ''' <summary>
    ''' Returns a new array with the data first and the SAUCE bytes after it; the input array is
    ''' left as it was.
    ''' </summary>
    Public Function AppendToByteArray(ByVal bte As Byte()) As Byte() Implements ISauceMeta.AppendToByteArray
        Return MergeByteArrays(bte, toByteArray())
    End Function
    ''' <summary>Replaces a SAUCE record the file may have with this one.</summary>
    Public Sub AddToFile(ByVal sFile As String) Implements ISauceMeta.AddToFile
        ' A separate instance does the detection so that this instance's fields, which are the
        ' record to be written, are not overwritten by the one read from the file.
        Dim a As Byte() = IO.File.ReadAllBytes(sFile)
        Dim o As New SauceMeta
        If o.HasSauce(a) Then a = StripOffSauceTag(a, o.SauceStart, o.SauceLength)
        ' FileSize records the size of the data without any old SAUCE bytes, which is what the
        ' appended record describes.
        FileSize = a.Length
        IO.File.WriteAllBytes(sFile, AppendToByteArray(a))
    End Sub
    ''' <summary>
    ''' Returns False and leaves the file untouched when it is missing or has no record. Otherwise
    ''' the file is rewritten without the EOF mark, comment block and record that were found.
    ''' </summary>
    Public Function RemoveFromFile(ByVal sFile As String, Optional ByVal iLoop As Integer = 0) As Boolean Implements ISauceMeta.RemoveFromFile
        If Not IO.File.Exists(sFile) Then Return False
        Dim a As Byte() = IO.File.ReadAllBytes(sFile)
        Dim o As New SauceMeta
        If Not o.HasSauce(a) Then Return False
        IO.File.WriteAllBytes(sFile, StripOffSauceTag(a, o.SauceStart, o.SauceLength))
        Return True
    End Function
#End Region

#Region "Read"
    ''' <summary>
    ''' A missing file counts as having no record; otherwise the whole file is read and parsed into
    ''' this instance.
    ''' </summary>
    Public Function HasSauce(ByVal sFile As String) As Boolean Implements ISauceMeta.HasSauce
        If Not IO.File.Exists(sFile) Then Return False
        Return HasSauce(IO.File.ReadAllBytes(sFile))
    End Function
    ''' <summary>
    ''' Looks for a record in the last 128 bytes of the part of bte that starts at iReadOff and is
    ''' iSize long (-1: to the end) and reads it when found. SauceStart and SauceLength then cover
    ''' the EOF mark and comment block before it as well.
    ''' </summary>
    Public Function HasSauce(ByVal bte As Byte(), Optional ByVal iSize As Integer = -1, Optional ByVal iReadOff As Integer = 0) As Boolean Implements ISauceMeta.HasSauce
        ' Exists is cleared first, so every early False below leaves it False, even after an
        ' earlier successful read.
        Exists = False
        If bte Is Nothing Then Return False
        ' iEnd is the end of the examined part, capped at the array length. Example: for 1000
        ' bytes and default arguments, iEnd = 1000 and the record is looked for at 872.
        Dim iEnd As Integer = If(iSize < 0, bte.Length, Math.Min(bte.Length, iReadOff + iSize))
        Dim iRec As Integer = iEnd - RecordLength
        ' Data or a part shorter than a record cannot hold one.
        If iRec < iReadOff Then Return False
        If ByteArrayToString(GetSection(bte, iRec, 5)) <> "SAUCE" Then Return False
        ' Fills every field from the record, including Comments and an aComments array of that
        ' size whose entries are still empty.
        GetFromByteArray(bte, iRec)
        If _ErrorStatus <> 0 Then Return False
        Dim iStart As Integer = iRec
        ' The comment block sits directly before the record. With two comments in the 1000-byte
        ' example it starts at 872 − 5 − 128 = 739.
        Dim iCmt As Integer = iRec - 5 - Comments * CommentLineLength
        ' The stated count is trusted only if "COMNT" is found where the count puts it and the
        ' block lies inside the examined part. The lines are then read with trailing blanks
        ' trimmed.
        If Comments > 0 AndAlso iCmt >= iReadOff AndAlso ByteArrayToString(GetSection(bte, iCmt, 5)) = "COMNT" Then
            iStart = iCmt
            For i As Integer = 0 To Comments - 1
                aComments(i) = ByteArrayToString(GetSection(bte, iCmt + 5 + i * CommentLineLength, CommentLineLength)).TrimEnd
            Next
        Else
            ' Without a matching block the count is reset to 0, so the object never claims
            ' comments it could not read and writes back a record consistent with its array.
            SetComments(0)
        End If
        ' The EOF byte is counted only when it sits directly before the block or record and still
        ' inside the part. In the example, byte 738 holds 26, so SauceStart = 738 and SauceLength
        ' = 1000 − 738 = 262.
        If iStart > iReadOff AndAlso bte(iStart - 1) = 26 Then iStart -= 1
        _SauceStart = iStart
        _SauceLength = iEnd - iStart
        Return True
    End Function
    ''' <summary>
    ''' Reads the record whose "S" is at Offset and returns the index of its last byte, so a parser
    ''' that steps on by one continues after it. A record that does not fit or does not start with
    ''' "SAUCE" sets ErrorStatus, raises SauceParseError and returns the end of the array.
    ''' </summary>
    Public Function GetFromByteArray(ByVal aArray As Byte(), ByVal Offset As Integer) As Integer Implements ISauceMeta.GetFromByteArray
        Dim iPos As Integer = Offset
        ' The checks short-circuit in order: a null array, a negative offset, or fewer than 128
        ' bytes from Offset fail before anything is read. ReadByteArray is reached only when the
        ' record fits, and it moves iPos past the five ID bytes.
        If aArray Is Nothing OrElse Offset < 0 OrElse aArray.Length < Offset + RecordLength OrElse ReadByteArray(aArray, 5, "C", iPos) <> "SAUCE" Then
            _ErrorStatus = 1
            Exists = False
            RaiseEvent SauceParseError(Me, EventArgs.Empty)
            ' Returning the last index on failure lets a parser that steps by one stop at the end
            ' of the array.
            Return If(aArray Is Nothing, 0, aArray.Length - 1)
        End If
        _ErrorStatus = 0
        ID = "SAUCE"
        ' GetSection does not move the position, so it is advanced by hand here to keep the
        ' offsets of the following fields right.
        Version = GetSection(aArray, iPos, 2) : iPos += 2
        Title = ReadByteArray(aArray, 35, "C", iPos)
        Author = ReadByteArray(aArray, 20, "C", iPos)
        Group = ReadByteArray(aArray, 20, "C", iPos)
        CreatedDate = ReadByteArray(aArray, 8, "C", iPos)
        ' Numbers come back as text and are converted here. "N" reads little-endian, e.g. bytes
        ' 16, 39, 0, 0 give 39 × 256 + 16 = 10000.
        FileSize = CInt(ReadByteArray(aArray, 4, "N", iPos))
        DataType = CByte(ReadByteArray(aArray, 1, "N", iPos))
        FileType = CByte(ReadByteArray(aArray, 1, "N", iPos))
        ' "S" reads two bytes as a signed short, so stored values above 32767 come back negative,
        ' which fits the Short type of the TInfo fields.
        TInfo1 = CShort(ReadByteArray(aArray, 2, "S", iPos))
        TInfo2 = CShort(ReadByteArray(aArray, 2, "S", iPos))
        TInfo3 = CShort(ReadByteArray(aArray, 2, "S", iPos))
        TInfo4 = CShort(ReadByteArray(aArray, 2, "S", iPos))
        Comments = CByte(ReadByteArray(aArray, 1, "N", iPos))
        Flags = CByte(ReadByteArray(aArray, 1, "N", iPos))
        Filler = GetSection(aArray, iPos, 22)
        ' Sized to the stated count with empty entries, and an empty array for a count of 0.
        ' HasSauce fills it or discards it once it has looked for the comment block.
        aComments = New String(Comments - 1) {}
        Exists = True
        RaiseEvent SauceFound(Me, EventArgs.Empty)
        ' Offset + 127 is the index of the record's last filler byte.
        Return Offset + RecordLength - 1
    End Function
    ''' <summary>
    ''' Reads the whole file and loads its record into this instance, exactly as HasSauce on the
    ''' file name does.
    ''' </summary>
    Public Function GetFromFile(ByVal sFile As String, Optional ByVal iLoop As Integer = 0) As Boolean Implements ISauceMeta.GetFromFile
        Return HasSauce(sFile)
    End Function
    ''' <summary>
    ''' Reads iLen bytes at iPos and moves iPos past them: "C" text (trailing blanks and NULs
    ''' dropped), "N" unsigned and "S" signed little-endian number, as text.
    ''' </summary>
    Public Function ReadByteArray(ByRef Arr As Byte(), ByVal iLen As Integer, ByVal DtaType As String, ByRef iPos As Integer) As String Implements ISauceMeta.ReadByteArray
        ' The position moves by iLen even when the array ends early; GetSection pads the missing
        ' bytes with zeros.
        Dim b As Byte() = GetSection(Arr, iPos, iLen)
        iPos += iLen
        Select Case DtaType
            Case "N"
                Dim v As Long = 0
                ' Walks from the last byte down, so the first byte ends up least significant,
                ' which is little-endian order.
                For i As Integer = b.Length - 1 To 0 Step -1
                    v = v * 256 + b(i)
                Next
                Return v.ToString
            Case "S"
                Return BitConverter.ToInt16(b, 0).ToString
            Case Else
                Return ByteArrayToString(b).TrimEnd(" "c, Chr(0))
        End Select
    End Function
#End Region

#Region "Byte helpers"
    ''' <summary>
    ''' The length is capped at what remains after start, so a stated length past the end removes
    ''' only up to the end.
    ''' </summary>
    Public Function StripOffSauceTag(ByVal sStr As String, ByVal start As Integer, ByVal lngt As Integer) As String Implements ISauceMeta.StripOffSauceTag
        Return sStr.Remove(start, Math.Min(lngt, sStr.Length - start))
    End Function
    ''' <summary>
    ''' Works on a copy and returns a new, shorter array; the input stays as it was.
    ''' </summary>
    Public Function StripOffSauceTag(ByVal bte As Byte(), ByVal start As Integer, ByVal Lngt As Integer) As Byte() Implements ISauceMeta.StripOffSauceTag
        Dim l As New List(Of Byte)(bte)
        l.RemoveRange(start, Math.Min(Lngt, bte.Length - start))
        Return l.ToArray
    End Function
    ''' <summary>
    ''' Builds six caption/value rows with the values HTML-encoded, then, when bGenCmts is set, one
    ''' row per comment with an empty caption. The table carries the class SAUCE for styling.
    ''' </summary>
    Public Function BuildHTML(Optional ByVal bGenCmts As Boolean = True) As String Implements ISauceMeta.BuildHTML
        Dim s As String = "<TABLE CLASS=""SAUCE"">" & vbNewLine
        For Each p As String() In New String()() {New String() {"Title", Title}, New String() {"Author", Author}, New String() {"Group", Group},
                                                   New String() {"Date", CreatedDate}, New String() {"Data Type", DataTypeName}, New String() {"File Type", FileTypeName}}
            s &= "<TR><TD>" & p(0) & "</TD><TD>" & Net.WebUtility.HtmlEncode(p(1)) & "</TD></TR>" & vbNewLine
        Next
        If bGenCmts Then
            For i As Integer = 0 To Comments - 1
                s &= "<TR><TD></TD><TD>" & Net.WebUtility.HtmlEncode(aComments(i)) & "</TD></TR>" & vbNewLine
            Next
        End If
        Return s & "</TABLE>" & vbNewLine
    End Function
    ''' <summary>
    ''' Bits count from the lowest: MyBit 0 tests the value 1, and MyBit 3 tests 8.
    ''' </summary>
    Public Function ExamineBit(ByVal MyByte As Byte, ByVal MyBit As Byte) As Boolean Implements ISauceMeta.ExamineBit
        Return (MyByte And CByte(1 << MyBit)) <> 0
    End Function
    Public Sub SetBit(ByRef MyByte As Byte, ByVal MyBit As Byte) Implements ISauceMeta.SetBit
        MyByte = MyByte Or CByte(1 << MyBit)
    End Sub
    Public Sub ClearBit(ByRef MyByte As Byte, ByVal MyBit As Byte) Implements ISauceMeta.ClearBit
        ' Masking with the inverted bit leaves every other bit as it was: clearing bit 3 of 15
        ' gives 7.
        MyByte = MyByte And Not CByte(1 << MyBit)
    End Sub
    ''' <summary>
    ''' Flags is copied to a local, changed through the ByRef helpers, and stored back.
    ''' </summary>
    Public Sub SetFlagBit(ByVal MyBit As Byte, ByVal bOn As Boolean)
        Dim f As Byte = Flags
        If bOn Then SetBit(f, MyBit) Else ClearBit(f, MyBit)
        Flags = f
    End Sub
    ''' <summary>Reverses the byte order of a hex string: "1234" gives "3412".</summary>
    Public Function FlipHexVal(ByVal sHexStr As String) As String Implements ISauceMeta.FlipHexVal
        Dim s As String = ""
        ' Steps two characters at a time from the end, so a string of even length is reversed pair
        ' by pair.
        For i As Integer = sHexStr.Length - 2 To 0 Step -2
            s &= sHexStr.Substring(i, 2)
        Next
        Return s
    End Function
    Public Function Hex2Int64(ByVal strHex As String) As Long Implements ISauceMeta.Hex2Int64
        Return Convert.ToInt64(strHex, 16)
    End Function
    ''' <summary>
    ''' Two hex digits make one byte: "0A10" gives {10, 16}.
    ''' </summary>
    Public Function HexStringToByteArray(ByVal sHexStr As String) As Byte() Implements ISauceMeta.HexStringToByteArray
        Dim b(sHexStr.Length \ 2 - 1) As Byte
        For i As Integer = 0 To b.Length - 1
            b(i) = Convert.ToByte(sHexStr.Substring(i * 2, 2), 16)
        Next
        Return b
    End Function
    ''' <summary>Code page 437 bytes; with fixlength the text is cut or padded with blanks to it.</summary>
    Public Function StringToBytearray(ByVal sStr As String, Optional ByVal fixlength As Integer = 0) As Byte() Implements ISauceMeta.StringToBytearray
        ' Nothing is treated as "".
        Dim s As String = If(sStr, "")
        ' The text is cut first and then padded, so it is exactly fixlength characters long. Code
        ' page 437 has one byte per character, so the result is exactly fixlength bytes: "Sunset"
        ' with 8 becomes "Sunset" plus two blanks.
        If fixlength > 0 Then s = Left(s, fixlength).PadRight(fixlength)
        Return Text.Encoding.GetEncoding(437).GetBytes(s)
    End Function
    Public Function ByteArrayToString(ByVal ByteArray As Byte(), Optional ByVal NullByte As String = "") As String Implements ISauceMeta.ByteArrayToString
        Dim s As String = Text.Encoding.GetEncoding(437).GetString(ByteArray)
        ' When NullByte is given, each NUL character is replaced by it, e.g. to show padded
        ' fields.
        If NullByte <> "" Then s = s.Replace(Chr(0), NullByte)
        Return s
    End Function
    Public Function MergeByteArrays(ByVal bArr1 As Byte(), ByVal bArr2 As Byte()) As Byte() Implements ISauceMeta.MergeByteArrays
        ' Both arrays must be non-null; the result is bArr1 followed by bArr2.
        Dim r(bArr1.Length + bArr2.Length - 1) As Byte
        bArr1.CopyTo(r, 0)
        bArr2.CopyTo(r, bArr1.Length)
        Return r
    End Function
    ''' <summary>
    ''' Always returns iLen bytes. Where the array ends before iStart + iLen, the missing bytes stay
    ''' zero.
    ''' </summary>
    Private Function GetSection(ByVal a As Byte(), ByVal iStart As Integer, ByVal iLen As Integer) As Byte()
        Dim b(iLen - 1) As Byte
        Array.Copy(a, iStart, b, 0, Math.Max(0, Math.Min(iLen, a.Length - iStart)))
        Return b
    End Function
#End Region

End Class
