#Region "Namespaces…"

Imports System.IO
Imports ANSI_Viewer.Bin
#End Region

''' <summary>
''' This class is used to read from large binary files (>4gb), it loads the data into
''' a bytearray and hence the data size that it can contain depends on the amount of memory
''' available on your system.
''' </summary>
''' <remarks></remarks>
Public Class BinFileReader

#Region "Private member variables…"

    Private m_FileName As String = ""
    ''' <summary>
    ''' Size on disk from the last GetFileSize call, independent of what is loaded.
    ''' </summary>
    Private m_Size As Long = 0
    Private m_Length As Long = 0
    Private m_CurrentPosition As Long = 0
    Private M_SavePos As Long = 0
    Private m_Data() As Byte
    ''' <summary>
    ''' Logical end of the data, equal to m_Data.Length after ReadFile or Resize. Positions run from
    ''' 0 to m_EOF.
    ''' </summary>
    Private m_EOF As Long = 0
    Private m_BookMarks As New Hashtable
#End Region

#Region "ReadFile"

    ''' <summary>
    ''' Given the string filename, get the size of the file and initiate all
    ''' parameters of the class.
    ''' </summary>
    ''' <param name="File">Filename</param>
    ''' <remarks></remarks>
    Public Sub New(Optional ByVal File As String = "")

        'Assign the filename member
        m_FileName = File

        'Attempt to get the filesize of the given file
        GetFileSize()

        'Initialise ourselves
        m_EOF = 0
        m_Length = 0
        m_CurrentPosition = 0
        M_SavePos = 0
        m_BookMarks = New Hashtable
        ' m_Data stays Nothing until ReadFile or Resize, so reads and writes before then fail on a
        ' null array.
        m_Data = Nothing

    End Sub

    ''' <summary>
    ''' Raised with Me, which is not assignable, so a handler that assigns to reader changes only
    ''' its own copy of the reference.
    ''' </summary>
    Public Delegate Sub FileRead(ByRef reader As BinFileReader)

    Public Event evFileRead As FileRead

#End Region

#Region "(public) Data property"

    Public Property Data() As Byte()
        Get
            Return m_Data
        End Get
        Set(ByVal value As Byte())
            ' Replacing the array does not touch m_EOF or m_Length. Positions and bounds still
            ' follow the previous data until Resize or ReadFile runs.
            m_Data = value
        End Set
    End Property

#End Region

#Region "(public) BookMarks property"

    Public ReadOnly Property BookMarks() As Hashtable
        Get
            ' The live table is returned, so changes made by callers affect the bookmarks. Keys
            ' are boxed Long positions, and lookups with an Integer key do not match them.
            Return m_BookMarks
        End Get
    End Property

#End Region

#Region "(public) EOF property"

    Public ReadOnly Property EOF() As Boolean
        Get
            ' Seek keeps the position at or below m_EOF, so reaching the end shows up as equality.
            Return IIf(m_CurrentPosition = m_EOF, True, False)
        End Get
    End Property

#End Region

#Region "(public) CurrentPosition property"

    Public ReadOnly Property CurrentPosition() As Long
        Get
            Return m_CurrentPosition
        End Get
    End Property

#End Region

#Region "(public) Length property"

    Public ReadOnly Property Length() As Long
        Get
            Return m_Length
        End Get
    End Property

#End Region

#Region "(public) FileName property"

    Public Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal value As String)
            ' Only m_Size is refreshed and loaded data stays as it is. A later Flush writes that
            ' data to the new name.
            m_FileName = value

            'Attempt to get the filesize of the new file
            GetFileSize()
        End Set
    End Property

#End Region

#Region "(public) FileSize property"

    Public ReadOnly Property FileSize() As Long
        Get
            Return m_Size
        End Get
    End Property

#End Region

#Region "(public) AddBookMark method…"

    ''' <summary>
    ''' Add a new bookmark at the current position
    ''' </summary>
    ''' <param name="sNote">bookmark name</param>
    ''' <remarks></remarks>
    Public Sub AddBookMark(Optional ByVal sNote As String = "Bookmark")
        ' Notes at the same position are joined with "|": adding "A" then "B" leaves "A|B".
        If m_BookMarks.ContainsKey(m_CurrentPosition) Then
            m_BookMarks(m_CurrentPosition) &= "|" & sNote
        Else
            m_BookMarks.Add(m_CurrentPosition, sNote)
        End If
    End Sub

#End Region

#Region "ReadFile(optional numbytes As long = -1)"

    ''' <summary>
    ''' Using the m_FileName variable, attempt to read the file into the class
    ''' using numbytes as the amount you want to read. If not specified or set to
    ''' -1 then attempt to read all the file into the class (if there is enough memory)
    ''' </summary>
    ''' <param name="numbytes">
    ''' Use this to specify the amount of bytes you wish to read into the class
    ''' </param>
    ''' <remarks></remarks>
    Public Function ReadFile(Optional ByVal numbytes As Long = -1) As Boolean

        Dim fi As FileInfo
        Dim fs As FileStream
        ' len is Integer, so CInt(m_Size) throws OverflowException for files over Integer.MaxValue
        ' bytes. A numbytes of zero, a negative value, or a value at or above the file size loads
        ' the whole file.
        Dim len As Integer

        'Get the file size
        GetFileSize()

        'Assume no problems
        Dim bSuccess As Boolean = True

        'Attempt a read if we have size
        If m_Size > 0 Then

            'Get a fileinfo pointer to the filename
            fi = New FileInfo(m_FileName)

            'Assume we want to read in the whole file
            len = CInt(m_Size)

            'Did the user specify a size to read?
            If numbytes > 0 And numbytes < len Then len = CInt(numbytes)

            'Create the byte array
            ReDim m_Data(len - 1)

            'Attempt to open the file
            Dim ioex As IOException = Nothing
            fs = Nothing
            Try
                ' Only IOException is caught and turned into False. Other exceptions from opening,
                ' such as UnauthorizedAccessException, propagate.
                fs = fi.OpenRead()
            Catch ioex

                'Oh dear, a problem (locked or something)
                bSuccess = False

            End Try

            'Did the open success?
            If bSuccess = True Then

                'Read in the requested amount of data

                fs.Read(m_Data, 0, len)
                ' The stream is closed before the event below, so handlers run with the file
                ' released.
                fs.Close()
                fs.Dispose()

                'Release pointers
                fi = Nothing

                'Save the length of the array (same as len)
                m_Length = m_Data.Length
                ' m_Length keeps the loaded byte count. Later Resize calls move only m_EOF, so
                ' Length and the current data size can differ.
                m_EOF = m_Length

                ''Fire an event to say we've read in the file
                m_CurrentPosition = 0
                ' The position is reset first so handlers start at byte 0.
                RaiseEvent evFileRead(Me)

            End If

        Else

            'There is no file to read
            bSuccess = False

        End If

        'Return our success flag
        Return bSuccess

    End Function

#End Region

#Region "Resize(NewSize as integer)"

    ''' <summary>
    ''' Resize the dataarray to the new size
    ''' </summary>
    ''' <param name="NewSize"></param>
    ''' <remarks></remarks>
    Public Sub Resize(ByVal NewSize As Long)

        ' lBackup keeps the old end so shrinking can be told apart from growing. When growing, the
        ' position and saved position stay as they are and the new bytes are zero. Shrinking from
        ' 200 to 100 with the position at 150 moves it to 99.
        Dim lBackup As Long

        'Trap numbers which don't make sense or are the current stream length
        If NewSize <= 0 Then Exit Sub
        ' An equal size returns early. The ReDim Preserve below also allocates when m_Data is
        ' Nothing, so Resize can create data for a reader that never loaded a file.
        If NewSize = m_EOF Then Exit Sub

        'Get the current length of the stream
        lBackup = m_EOF

        'Resize the stream
        ReDim Preserve m_Data(NewSize - 1)

        'Set the EOF pointer
        m_EOF = NewSize

        'Adjust our current length and pointer
        If NewSize < lBackup Then

            'Make sure our current position pointer is within file-size
            If m_CurrentPosition >= NewSize Then m_CurrentPosition = NewSize - 1

            'Adjust our saved position also
            If M_SavePos >= NewSize Then M_SavePos = NewSize - 1

        End If

    End Sub

#End Region

#Region "Shrink()"

    ''' <summary>
    ''' Shrink the length of the stream to the current position
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Shrink()

        'Trap silly shrinks
        If m_CurrentPosition < 0 Or m_EOF <= m_CurrentPosition Then Exit Sub

        'Resize the stream
        Me.Resize(m_CurrentPosition + 1)

    End Sub

#End Region

#Region "Flush()"

    ''' <summary>
    ''' Save the class back into the original file
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Flush()

        'Trap files without a filename
        If m_FileName = "" Then Exit Sub

        'Attempt to save the data into a file
        Try
            ' Writes the whole of m_Data, so the file ends up m_EOF bytes long and its previous
            ' contents are replaced.
            File.WriteAllBytes(m_FileName, m_Data)
        Catch IOex As IOException
            ' IOException is rethrown here. Any other exception, including the one raised
            ' when m_Data is Nothing, is rethrown below.
            Throw IOex
        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region

#Region "SetPosition(long pos)"

    ''' <summary>
    ''' Sets the current position pointer to the required position and returns the
    ''' success or failure of the function
    ''' </summary>
    ''' <param name="pos"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetPosition(ByVal pos As Long) As Boolean

        'Is requested position negative?
        If pos < 0 Then Return False

        'Is the requested position greater than the EOF?
        If pos >= m_EOF Then Return False

        'Set the new position
        m_CurrentPosition = pos

        ' Valid targets are 0 to m_EOF - 1. A False result leaves the position unchanged, and
        ' empty data (m_EOF 0) rejects every position.
        Return True

    End Function

    ''' <summary>
    ''' Saves the current position of the stream so that it can be restored later
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SavePosition()

        'Update the internal pointer
        M_SavePos = m_CurrentPosition

    End Sub

    ''' <summary>
    ''' Restores the stream to the last recorded saved position
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RestorePosition()

        'Retrieve the value
        m_CurrentPosition = M_SavePos

    End Sub

#End Region

#Region "(public) Position function"

    ''' <summary>
    ''' This function seeks a number of bytes along the data or back from current position and
    ''' returns the new current position of the datapointer
    ''' </summary>
    ''' <param name="numbytes">Can be -ve or +ve</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Seek(Optional ByVal numbytes As Long = 1) As Long

        'Adjust the current position accordingly
        m_CurrentPosition += numbytes

        'Trap eof or < 0 readings
        If m_CurrentPosition > m_EOF Then
            ' Clamps to m_EOF, one past the last byte, rather than to the last byte; this is how
            ' EOF becomes True. SetPosition rejects m_EOF as a target.
            m_CurrentPosition = m_EOF
        ElseIf m_CurrentPosition < 0 Then
            m_CurrentPosition = 0
        End If

        'Return the new position
        Return m_CurrentPosition

    End Function

#End Region

#Region "ReadByte() as byte"

    ''' <summary>
    ''' Reads one byte value at the current position and advances the current
    ''' position
    ''' </summary>
    ''' <returns>Byte value</returns>
    ''' <remarks></remarks>
    Public Function ReadByte() As Byte

        Dim lVal As Long
        ' Seek returns the position after the step, so subtracting one gives the byte just passed
        ' over. From position 10, Seek returns 11 and index 10 is read.
        lVal = Me.Seek(1) - 1

        Return m_Data(CInt(lVal))

    End Function

#End Region

#Region "ReadChar() as Char"

    ''' <summary>
    ''' Retrieves one character at the current position and advances the current
    ''' position
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadChar() As Char

        'Return the ANSI value of the ReadByte()
        Return Chr(Me.ReadByte)

    End Function

#End Region

#Region "ReadChars(numchars as integer) as String"

    ''' <summary>
    ''' Retrieves a string of length numchars from the data starting at the current position,
    ''' advancing the current position
    ''' </summary>
    ''' <param name="numchars"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadChars(ByVal numchars As Integer) As String

        Dim s As String = ""

        For i As Integer = 1 To numchars
            s &= ReadChar()
        Next

        Return s

    End Function

#End Region

#Region "ReadBytes(numbytes As int) as byte()"

    ''' <summary>
    ''' Returns a byte array starting at the current position and of length numbytes
    ''' </summary>
    ''' <param name="numbytes"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadBytes(ByVal numbytes As Integer) As Byte()

        Dim localData() As Byte
        Dim i As Integer
        Dim bte As Byte

        'Redim the output array
        i = 0
        ' A numbytes of 0 gives an empty array.
        ReDim localData(numbytes - 1)

        bte = 0

        'Read the requested number of bytes until we reach the numbytes requested or EOF
        Do While m_CurrentPosition < m_EOF And i < numbytes

            'Get the next byte
            bte = Me.ReadByte

            'Update the outputarray
            localData(i) = bte

            'Update our index
            i += 1
        Loop

        ' Short reads near the end are trimmed. Asking for four bytes with three left returns
        ' three, and none left returns an empty array.
        If i < numbytes Then
            ReDim Preserve localData(i - 1)
        End If

        'Return the output array
        Return localData

    End Function

#End Region

#Region "ReadSingle as Single"

    ''' <summary>
    ''' Reads a 4byte value stored using the Intel ordering system (little endian) and 
    ''' returns the value converted into it's Single* value 
    ''' </summary>
    ''' <returns>Single</returns>
    ''' <remarks></remarks>
    Public Function ReadSingle() As Single
        Return CSng(Me.ReadFloat32)
    End Function

    ''' <summary>
    ''' Reads a 4byte value stored using the Intel ordering system (little endian) and 
    ''' returns the value converted into it's Single* value 
    ''' </summary>
    ''' <returns>Single</returns>
    ''' <remarks></remarks>
    Public Function ReadSingleLE() As Single
        Return CSng(Me.ReadFloat32)
    End Function

#End Region

#Region "ReadDouble as Double"

    ''' <summary>
    ''' Reads a 8byte value stored using the Intel ordering system (little endian) and 
    ''' returns the value converted into it's Double* value 
    ''' </summary>
    ''' <returns>Double</returns>
    ''' <remarks></remarks>
    Public Function ReadDouble() As Double
        Return Me.ReadFloat64
    End Function

    ''' <summary>
    ''' Reads a 8byte value stored using the Intel ordering system (little endian) and 
    ''' returns the value converted into it's Double* value 
    ''' </summary>
    ''' <returns>Double</returns>
    ''' <remarks></remarks>
    Public Function ReadDoubleLE() As Double
        Return Me.ReadFloat64
    End Function

#End Region

#Region "ReadSingleRev as Single"

    ''' <summary>
    ''' Reads a 4byte value stored using the Motorola standard (big endian) and returns the 
    ''' value converted into it's Single* value
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadSingleRev() As Single
        Return CSng(Me.ReadFloat32Rev)
    End Function

    ''' <summary>
    ''' Reads a 4byte value stored using the Motorola standard (big endian) and returns the 
    ''' value converted into it's Single* value
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadSingleBE() As Single
        Return CSng(Me.ReadFloat32Rev)
    End Function

#End Region

#Region "ReadDoubleRev as Double"

    ''' <summary>
    ''' Reads a 8byte value stored using the Motorola standard (big endian) and returns the 
    ''' value converted into it's Double* value
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadDoubleRev() As Double
        Return Me.ReadFloat64Rev
    End Function

    ''' <summary>
    ''' Reads a 8byte value stored using the Motorola standard (big endian) and returns the 
    ''' value converted into it's Double* value
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadDoubleBE() As Double
        Return Me.ReadFloat64Rev
    End Function

#End Region

#Region "ReadSignedInt32LE as Integer"

    ''' <summary>
    ''' Reads a 4byte value stored using the Intel ordering system (little endian) and 
    ''' returns the value converted into it's Integer* value
    ''' <remarks>* A signed integer has a +/- range</remarks>
    ''' </summary>
    ''' <returns>Signed Integer</returns>
    ''' <remarks></remarks>
    Public Function ReadSignedInt32LE() As Integer
        Dim bytes() As Byte = Me.ReadBytes(4)
        ' BitConverter reads in host byte order. A short array from ReadBytes near the end makes
        ' ToInt32 throw ArgumentException.
        Return BitConverter.ToInt32(bytes, 0)
    End Function

#End Region

#Region "ReadSignedInt32BE as Integer"

    ''' <summary>
    ''' Reads a 4byte value stored using the Motorola standard (big endian) and returns the 
    ''' value converted into it's Integer* value
    ''' <remarks>* A signed integer has a +/- range</remarks>
    ''' </summary>
    ''' <returns>Signed Integer</returns>
    ''' <remarks></remarks>
    Public Function ReadSignedInt32BE() As Integer
        Dim bytes() As Byte = Me.ReadBytes(4)

        'Convert the hex to big endian integer
        Return BitConverter.ToInt32(ConvertHexToByteArray(FlipHex(ConvertByteArrayToHex(bytes))), 0)
    End Function

#End Region

#Region "ReadFloat32Rev as Double"

    ''' <summary>
    ''' Reads a 4byte value and returns a double*, with the byte order
    ''' read reversed
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadFloat32Rev() As Double
        Dim bytes() As Byte = Me.ReadBytes(4)
        Return BitConverter.ToSingle(ConvertHexToByteArray(FlipHex(ConvertByteArrayToHex(bytes))), 0)
    End Function

#End Region

#Region "ReadFloat64Rev as Double"

    ''' <summary>
    ''' Reads a 8byte value and returns a double*, with the byte order
    ''' read reversed
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadFloat64Rev() As Double
        Dim bytes() As Byte = Me.ReadBytes(8)
        Return BitConverter.ToDouble(ConvertHexToByteArray(FlipHex(ConvertByteArrayToHex(bytes))), 0)
    End Function

#End Region

#Region "ReadFixFlippedSingle as Double"

    ''' <summary>
    ''' Reads an integer value flipped in it's bytes and returns the 
    ''' correct single value * 100
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadFixFlippedSingle() As Double
        Dim bytes() As Byte = Me.ReadBytes(4)
        Dim hex As String = ConvertByteArrayToHex(bytes)
        ' Swaps the first two two-character groups and keeps the next four, so "AABBCCDD" becomes
        ' "BBAACCDD". The hex text must be at least eight characters long or Substring throws.
        Dim s As String = hex.Substring(2, 2) & hex.Substring(0, 2) & hex.Substring(4, 4)
        Return ConvertHexToSingle(s)
    End Function

#End Region

#Region "ReadFloat32 as Double"

    ''' <summary>
    ''' Reads a 4byte value and returns a double*, with the byte order
    ''' read non reversed (Intel style)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadFloat32() As Double
        Dim bytes() As Byte = Me.ReadBytes(4)
        ' A short array from ReadBytes near the end makes ToSingle throw ArgumentException.
        Return BitConverter.ToSingle(bytes, 0)
    End Function

#End Region

#Region "ReadFloat64 as Double"

    ''' <summary>
    ''' Reads a 8byte value and returns a double*, with the byte order
    ''' read non reversed (Intel style)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadFloat64() As Double
        Dim bytes() As Byte = Me.ReadBytes(8)
        Return BitConverter.ToDouble(bytes, 0)
    End Function

#End Region

#Region "ReadIntoByteArray(bte as byte(), startpos as long, numbytes as long)"

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="bte"></param>
    ''' <param name="startpos"></param>
    ''' <param name="numbytes"></param>
    ''' <remarks></remarks>
    Public Sub ReadIntoByteArray(ByRef bte() As Byte, ByVal startpos As Long, ByVal numbytes As Long)

        'Assuming that bte byte array has been allocated int the appropriate size
        'Read the required amount of data into the starting position specified
        For i As Long = startpos To startpos + numbytes - 1
            ' numbytes bytes are written, into bte(startpos) through
            ' bte(startpos + numbytes - 1). The array must be at least startpos + numbytes long.
            bte(i) = Me.ReadByte
        Next

    End Sub

#End Region

#Region "ReadIntoCharArray(bte as char(), startpos as long, numbytes as long)"

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="bte"></param>
    ''' <param name="startpos"></param>
    ''' <param name="numbytes"></param>
    ''' <remarks></remarks>
    Public Sub ReadIntoCharArray(ByRef bte() As Char, ByVal startpos As Long, ByVal numbytes As Long)

        'Assuming that bte char array has been allocated int the appropriate size
        'Read the required amount of data into the starting position specified
        For i As Long = startpos To startpos + numbytes - 1
            ' numbytes characters are written, into bte(startpos) through
            ' bte(startpos + numbytes - 1). The array must be at least startpos + numbytes long.
            bte(i) = Me.ReadChar()
        Next

    End Sub

#End Region

#Region "ReadDWord as UInteger"

    '''////////////////////////////////////////////////////////////////////////////
    ''' <summary>
    ''' Assumes the data stream is stored using the lowest significant byte first
    ''' </summary>
    ''' <returns>UInteger* value</returns>
    ''' <remarks></remarks>
    Public Function ReadDWord() As UInteger

        'Return the required value
        Return Me.ReadByte +
               Me.ReadByte * &H100 +
               Me.ReadByte * &H10000 +
               Me.ReadByte * &H1000000L

    End Function

    ''' <summary>
    ''' Assumes the data stream is stored using the lowest significant byte first
    ''' </summary>
    ''' <returns>UInteger* value</returns>
    ''' <remarks></remarks>
    Public Function ReadDWordLE() As UInteger
        Return Me.ReadDWord
    End Function

#End Region

#Region "ReadQWord as ULong"

    ''' <summary>
    ''' Assumes the data stream is stored using the lowest significant byte first
    ''' </summary>
    ''' <returns>ULong* value</returns>
    ''' <remarks></remarks>
    Public Function ReadQWord() As ULong

        ' VB evaluates these operands left to right, so the eight bytes are consumed lowest first.
        ' The sum is a Double, which holds integers exactly only up to 2^53, so larger values are
        ' rounded before CULng.
        Return CULng(Me.ReadByte +
               Me.ReadByte * &H100 +
               Me.ReadByte * &H10000 +
               Me.ReadByte * &H1000000L +
               Me.ReadByte * 4294967296.0 +
               Me.ReadByte * 1099511627776.0 +
               Me.ReadByte * 281474976710656.0 +
               Me.ReadByte * 72057594037927936.0)

    End Function

#End Region

#Region "ReadDWordRev as UInteger"

    ''' <summary>
    ''' Assumes the data stream is stored using the most significant byte first
    ''' </summary>
    ''' <returns>UInteger* value</returns>
    ''' <remarks></remarks>
    Public Function ReadDWordRev() As UInteger

        'Return the required value
        Return Me.ReadByte * &H1000000L +
               Me.ReadByte * &H10000 +
               Me.ReadByte * &H100 +
               Me.ReadByte

    End Function

    ''' <summary>
    ''' Assumes the data stream is stored using the most significant byte first
    ''' </summary>
    ''' <returns>UInteger* value</returns>
    ''' <remarks></remarks>
    Public Function ReadDWordBE() As UInteger
        Return Me.ReadDWordRev
    End Function

#End Region

#Region "ReadDWordRevProtected as UInteger"

    ''' <summary>
    ''' Assumes the data stream is stored using the most significant byte first
    ''' but with the high order bit removed, used by some 32bit systems such as DOOM
    ''' </summary>
    ''' <returns>UInteger* value</returns>
    ''' <remarks></remarks>
    Public Function ReadDWordRevProtected() As UInteger

        'Return the required value
        Return Me.ReadByte * &H200000 +
               Me.ReadByte * &H4000 +
               Me.ReadByte * &H80 +
               Me.ReadByte

    End Function

    ''' <summary>
    ''' Assumes the data stream is stored using the most significant byte first
    ''' but with the high order bit removed, used by some 32bit systems such as DOOM
    ''' </summary>
    ''' <returns>UInteger* value</returns>
    ''' <remarks></remarks>
    Public Function ReadDWordProtectedBE() As UInteger
        Return Me.ReadDWordRevProtected
    End Function

#End Region

#Region "ReadWord as UInteger"

    ''' <summary>
    ''' Assumes the data stream is stored using the lowest significant byte first
    ''' </summary>
    ''' <returns>UShort* value</returns>
    ''' <remarks></remarks>
    Public Function ReadWord() As UShort

        'Return the required value
        Return Me.ReadByte + (Me.ReadByte * &H100)

    End Function

    ''' <summary>
    ''' Assumes the data stream is stored using the lowest significant byte first
    ''' </summary>
    ''' <returns>UShort* value</returns>
    ''' <remarks></remarks>
    Public Function ReadWordLE() As UShort
        Return Me.ReadWord
    End Function

#End Region

#Region "ReadWordProtected as UInteger"

    ''' <summary>
    ''' Assumes the data stream is stored using the lowest significant byte first
    ''' but with the high order bit removed, used by some 16bit systems such as DOOM
    ''' </summary>
    ''' <returns>UShort* value</returns>
    ''' <remarks></remarks>
    Public Function ReadWordProtected() As UShort

        'Return the required value
        Return Me.ReadByte + (Me.ReadByte * &H80)

    End Function

    ''' <summary>
    ''' Assumes the data stream is stored using the lowest significant byte first
    ''' but with the high order bit removed, used by some 16bit systems such as DOOM
    ''' </summary>
    ''' <returns>UShort* value</returns>
    ''' <remarks></remarks>
    Public Function ReadWordProtectedLE() As UShort
        Return Me.ReadWordProtected
    End Function

#End Region

#Region "ReadWordRev as UInteger"

    ''' <summary>
    ''' Assumes the data stream is stored using the most significant byte first
    ''' </summary>
    ''' <returns>UShort* value</returns>
    ''' <remarks></remarks>
    Public Function ReadWordRev() As UShort

        ''Return the required value
        Return (Me.ReadByte * &H100) + Me.ReadByte

    End Function

    ''' <summary>
    ''' Assumes the data stream is stored using the most significant byte first
    ''' </summary>
    ''' <returns>UShort* value</returns>
    ''' <remarks></remarks>
    Public Function ReadWordBE() As UShort
        Return Me.ReadWordRev
    End Function

#End Region

#Region "ReadWordRevProtected as UInteger"

    ''' <summary>
    ''' Assumes the data stream is stored using the most significant byte first
    ''' but with the high order bit removed, used by some 16bit systems such as DOOM
    ''' </summary>
    ''' <returns>UShort* value</returns>
    ''' <remarks></remarks>
    Public Function ReadWordRevProtected() As UShort

        'Return the required value
        Return (Me.ReadByte * &H80) + Me.ReadByte

    End Function

    ''' <summary>
    ''' Assumes the data stream is stored using the most significant byte first
    ''' but with the high order bit removed, used by some 16bit systems such as DOOM
    ''' </summary>
    ''' <returns>UShort* value</returns>
    ''' <remarks></remarks>
    Public Function ReadWordProtectedBE() As UShort
        Return Me.ReadWordRevProtected
    End Function

#End Region

#Region "ReadUInt16"

    Public Function ReadUInt16() As Integer
        Dim ch1 As Integer = ReadByte()
        If ch1 = -1 Then Return -1
        Dim ch2 As Integer = ReadByte()
        If ch2 = -1 Then Return -1

        ' Low byte first: &H34 then &H12 give &H1234 (4660).
        Return ch1 + (ch2 << 8)
    End Function

#End Region

#Region "ReadUInt24"

    Public Function ReadUInt24() As Integer
        Dim ch1 As Integer = ReadByte()
        If ch1 = -1 Then Return -1
        Dim ch2 As Integer = ReadByte()
        If ch2 = -1 Then Return -1
        Dim ch3 As Integer = ReadByte()
        If ch3 = -1 Then Return -1

        ' Low byte first: &H01, &H02, &H03 give &H030201 (197121).
        Return ch1 + (ch2 << 8) + (ch3 << 16)
    End Function

#End Region

#Region "ReadUInt32"

    Public Function ReadUInt32() As Long
        Dim ch1 As Integer = ReadByte()
        If ch1 = -1 Then Return -1
        Dim ch2 As Integer = ReadByte()
        If ch2 = -1 Then Return -1
        Dim ch3 As Integer = ReadByte()
        If ch3 = -1 Then Return -1
        Dim ch4 As Integer = ReadByte()
        If ch4 = -1 Then Return -1

        ' Low byte first: &H78, &H56, &H34, &H12 give &H12345678.
        Return ch1 + (ch2 << 8) + (ch3 << 16) + (CLng(ch4) << 24)
    End Function

#End Region

#Region "WriteByte(byte)"

    Public Sub WriteByte(ByVal bte As Byte)

        Dim lVal As Long
        ' Writes in place and never grows m_Data. Seek returns the position after the step, so
        ' subtracting one gives the index being written.
        lVal = Me.Seek(1) - 1

        m_Data(CInt(lVal)) = bte

    End Sub

#End Region

#Region "WriteChar(char)"

    ''' <summary>
    ''' Asc maps through the system ANSI code page, the counterpart of Chr in ReadChar.
    ''' </summary>
    Public Sub WriteChar(ByVal c As Char)

        'Convert the char to asc and write that as a byte
        Me.WriteByte(Asc(c))

    End Sub

#End Region

#Region "WriteChars(string)"

    Public Sub WriteChars(ByVal s As String)

        For i As Integer = 1 To s.Length
            ' Mid is one-based, hence the loop from 1 to Length.
            Me.WriteChar(Mid(s, i, 1))
        Next

    End Sub

#End Region

#Region "WriteBytes(btes() as byte)"

    Public Sub WriteBytes(ByVal btes() As Byte, Optional ByVal AutoGrow As Boolean = True)

        'CHECK TO SEE IF RESIZE IS REQUIRED
        If Me.m_CurrentPosition + btes.Length >= m_EOF Then
            ' Growth targets exactly the end of this write. When the write ends at m_EOF, Resize
            ' sees no change and returns. With m_EOF 10 and the position at 8, four bytes grow the
            ' data to 12.
            If AutoGrow Then Me.Resize(Me.m_CurrentPosition + btes.Length)
        End If

        For i As Integer = 0 To btes.Length - 1
            ' With AutoGrow False, bytes past m_EOF are skipped without error. Position 8, four
            ' bytes and m_EOF 10 write two bytes and leave the position at 10.
            If Me.m_CurrentPosition < m_EOF Then Me.WriteByte(btes(i))
        Next

    End Sub

#End Region

#Region "WriteWord(word)"

    Public Sub WriteWord(ByVal num As UInt16)
        Me.WriteBytes(ConvertWordToByteLE(num))
    End Sub

    Public Sub WriteWordLE(ByVal num As UInt16)
        Me.WriteWord(num)
    End Sub

#End Region

#Region "WriteWordRev(word)"

    Public Sub WriteWordRev(ByVal num As UInt16)
        Me.WriteBytes(ConvertWordToByteBE(num))
    End Sub

    Public Sub WriteWordBE(ByVal num As UInt16)
        Me.WriteWordRev(num)
    End Sub

#End Region

#Region "WriteDWord(word)"

    Public Sub WriteDWord(ByVal num As UInt32)
        Me.WriteBytes(ConvertIntegerToByteLE(num))
    End Sub

    Public Sub WriteDWordLE(ByVal num As UInt32)
        Me.WriteDWord(num)
    End Sub

#End Region

#Region "WriteDWordRev(word)"

    Public Sub WriteDWordRev(ByVal num As UInt32)
        Me.WriteBytes(ConvertIntegerToByteBE(num))
    End Sub

    Public Sub WriteDWordBE(ByVal num As UInt32)
        Me.WriteDWordRev(num)
    End Sub

#End Region

#Region "WriteSingleLE"

    Public Sub WriteSingleLE(ByVal num As Single)
        Me.WriteBytes(ConvertSingleToByteArrayLE(num))
    End Sub

    Public Sub WriteSingle(ByVal num As Single)
        Me.WriteSingleLE(num)
    End Sub

#End Region

#Region "WriteSingleBE"

    Public Sub WriteSingleBE(ByVal num As Single)
        Me.WriteBytes(ConvertSingleToByteArrayBE(num))
    End Sub

    Public Sub WriteSingleRev(ByVal num As Single)
        Me.WriteSingleBE(num)
    End Sub

#End Region

#Region "WriteDoubleLE"

    Public Sub WriteDoubleLE(ByVal num As Double)
        Me.WriteBytes(ConvertDoubleToByteArrayLE(num))
    End Sub

    Public Sub WriteDouble(ByVal num As Double)
        Me.WriteDoubleLE(num)
    End Sub

#End Region

#Region "WriteDoubleBE"

    Public Sub WriteDoubleBE(ByVal num As Double)
        Me.WriteBytes(ConvertDoubleToByteArrayBE(num))
    End Sub

    Public Sub WriteDoubleRev(ByVal num As Double)
        Me.WriteDoubleBE(num)
    End Sub

#End Region

#Region "ProperRead(stream, buffer, offset, count) as Integer"

    Public Shared Function ProperRead(ByVal input As IO.Stream, ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer

        'This function performs a proper read on a stream rather than the virtual read() method performed
        'by the .Read function which is not gauranteed to return 'count' bytes

        Dim bytes_read As Integer = 0

        Do
            ' Each pass asks only for the bytes still missing, at the matching offset. A stream
            ' that ends early raises IOException instead of returning a short count, so a returned
            ' value always equals count.
            Dim read As Integer = input.Read(buffer, offset + bytes_read, count - bytes_read)
            If read = 0 Then Throw New IO.IOException("ran out of data")
            bytes_read += read
        Loop While bytes_read < count

        Return bytes_read

    End Function

#End Region

#Region "CopyStream(in, out, maxbytes) as Long"

    Public Shared Function CopyStream(ByVal input As IO.Stream, ByVal output As IO.Stream, ByVal maxBytes As Long) As Long

        'Copy a max of maxBytes bytes from one stream to another
        'Returns the number of bytes successfully copied

        Dim bytes As Long = 0
        ' VB declares arrays by upper bound, so this buffer holds 4097 bytes and each Read asks
        ' for that many.
        Dim buffer(4096) As Byte
        Dim read As Integer
        Dim offset As Integer

        Do
            read = input.Read(buffer, 0, buffer.Length)
            If read = 0 Then Exit Do
            ' Limit of -1 means no limit. Otherwise the last chunk is cut to what is left, which
            ' makes offset differ from read and ends the loop. With maxBytes 5000 and full
            ' 4097-byte reads, the second pass writes 903 bytes and the result is 5000. The
            ' unwritten tail of that chunk has already been taken from input and is not put back.
            offset = (If(maxBytes = -1 OrElse bytes + read <= maxBytes, read, maxBytes - bytes))
            output.Write(buffer, 0, offset)
            bytes += offset
        Loop While offset = read

        Return bytes

    End Function

#End Region

#Region "CopyStream(in, out) as Long"

    ''' <summary>
    ''' A limit of -1 means no limit in the overload above.
    ''' </summary>
    Public Shared Function CopyStream(ByVal input As IO.Stream, ByVal output As IO.Stream) As Long

        'Simply return CopyStream(in, out, -1) 
        'Copy up to the whole stream upto available memory or -1 if you prefer
        'Returns the number of bytes successfully copied.

        Return CopyStream(input, output, -1)

    End Function

#End Region

#Region "WriteUInt16(stream, word)"

    Public Shared Sub WriteUInt16(ByVal stream As IO.Stream, ByVal word As UShort)

        ' Low byte first. word >> 8 of a UShort always fits in a byte.
        stream.WriteByte(CByte(word And &HFF))
        stream.WriteByte(CByte(word >> 8))

    End Sub

#End Region

#Region "WriteUInt24(stream, uint24)"

    Public Shared Sub WriteUInt24(ByVal stream As IO.Stream, ByVal uint24 As Integer)

        stream.WriteByte(CByte(uint24 And &HFF))
        ' Shift binds tighter than And in VB, so this is (uint24 >> 8) And &HFF. Bits above the
        ' 24th are dropped: &H123456 writes &H56, &H34, &H12.
        stream.WriteByte(CByte(uint24 >> 8 And &HFF))
        stream.WriteByte(CByte(uint24 >> 16 And &HFF))

    End Sub

#End Region

#Region "WriteUInt32(stream, uint32)"

    Public Shared Sub WriteUInt32(ByVal stream As IO.Stream, ByVal uint32 As UInteger)

        ' Low byte first: &H12345678 writes &H78, &H56, &H34, &H12.
        stream.WriteByte(CByte(uint32 And &HFFUL))
        stream.WriteByte(CByte(uint32 >> 8 And &HFFUL))
        stream.WriteByte(CByte(uint32 >> 16 And &HFFUL))
        stream.WriteByte(CByte(uint32 >> 24 And &HFFUL))

    End Sub

#End Region

#Region "ReadFixLenString(len)"

    Public Function ReadFixLenString(ByVal len As Integer) As String

        Dim s As String = ""

        For i As Integer = 1 To len
            ' Chr maps each byte through the system ANSI code page, so characters for bytes above
            ' 127 depend on that page.
            s &= Chr(Me.ReadByte)
        Next

        Return s

    End Function

#End Region

#Region "ReadString(optional length) - UniCode NullTerminated String"

    Public Function ReadString(Optional ByVal I As Long = -1) As String

        'Read a UniCode null terminated sring from the file
        '(-1) = read until null terminator else read I characters

        Dim s As String = ""
        Dim Count As Integer = 0
        Dim HiByte As Byte = 0
        Dim bte As Byte = 0
        Dim WithNull As Boolean
        Dim Unicode As Boolean = False
        Dim BigEndian As Boolean = False

        'Ignore first nullterminating byte (unicode)
        bte = ReadByte() : Count += 1

        'Begin with the assumption that it isnt
        Unicode = False
        WithNull = False
        BigEndian = False

        'Check if we want all string until null( -1 ) flag passed
        If I = -1 Then WithNull = True Else I -= 1

        'Check the if the string contains Unicode characters (assume USASCII 7bit alphas/numerics)
        If bte = 0 Then Unicode = False : GoTo NoUniCodeString

        'Get the endian of the unicode string
        bte = ReadByte() : Count += 1

        'This holds our first byte value which must be 0 or 254 for legit 
        'unicode strings, use it to determine whether the string is big or little endian
        bte = ReadByte() : Count += 1

        'We have a Unicode String
        Unicode = True : I -= 2 : BigEndian = IIf(bte = &HFE, True, False)

' The leading byte picks the layout. Zero means single-byte characters follow. Nonzero means two
' more bytes are consumed, and the second of them being &HFE selects big-endian pairs; any other
' value selects little-endian.
NoUniCodeString:

        'Get the first byte value
        Do
            bte = ReadByte() : Count += 1 : HiByte = bte : I -= 1

            'Must read in it's unicode byte
            If Unicode = True Then


                ' HiByte ends up zero only when both bytes of the pair are zero. In Unicode mode a
                ' single zero byte inside a character does not end the string; only a zero pair
                ' does.
                Dim LoByte As Byte = ReadByte() : Count += 1 : HiByte = HiByte Or LoByte : I -= 1

                'Do we add a null (zero) character
                If WithNull = False Or (WithNull = True And HiByte <> 0) Then s += IIf(BigEndian = True, ChrW(bte * 256 + LoByte), ChrW(bte + LoByte * 256))

            Else

                'Do we add a null (zero) character
                If WithNull = False Or (WithNull = True And HiByte <> 0) Then s &= Chr(bte)

            End If

            'Check if we had the null terminating character
            If WithNull = True And HiByte = 0 Then Exit Do

            'Otherwise check if we have matched the length parameter value
            If WithNull = False And I <= 0 Then Exit Do

        Loop

        'Now return the string
        Return s

    End Function

#End Region

#Region "GetFileSize()"

    ''' <summary>
    ''' Attempts to get the filesize of Thefilename variable and stores it in m_Size
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetFileSize()

        'Validate the filename and attempt to set m_size
        If m_FileName <> "" Then
            ' If FileInfo throws, as for an invalid path, the catch sets m_Size to 0.
            Try
                'Attempt to set the filelength
                Dim fi As New FileInfo(m_FileName)
                ' A missing file gives size 0, which makes ReadFile return False.
                If fi.Exists Then
                    m_Size = fi.Length
                Else
                    m_Size = 0
                End If
                fi = Nothing
            Catch ex As Exception
                m_Size = 0
            End Try
        Else
            m_Size = 0
        End If

    End Sub


#End Region

End Class
