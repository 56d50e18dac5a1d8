' Contract for the SAUCE metadata record that can trail an art file. Its properties hold the
' record's fields from ID and Version through the four TInfo values, comment count, Flags and
' Filler, and aComments holds the comment lines. Records are detected with HasSauce, read from a
' file or byte array, written back by AddToFile or toByteArray, and removed by RemoveFromFile or
' StripOffSauceTag. DataType and FileType codes get display names through DataTable lookups that
' can be bound to combo boxes.
Imports System.Windows.Forms
Imports ANSI_Editor.SauceMetaTags

Public Interface ISauceMeta
    ''' <summary>
    ''' SauceParseError passes sender ByRef while SauceFound passes it ByVal, so each handler must
    ''' copy its own event's signature.
    ''' </summary>
    Event SauceParseError(ByRef sender As Object, ByVal e As EventArgs)
    Event SauceFound(ByVal sender As Object, ByVal e As EventArgs)

    Property ID As String
    Property Version As Byte()
    Property Title As String
    Property Author As String
    Property Group As String
    Property CreatedDate As String
    Property FileSize As Integer
    Property DataType As Byte
    Property FileType As Byte
    Property TInfo1 As Short
    Property TInfo2 As Short
    Property TInfo3 As Short
    Property TInfo4 As Short
    ''' <summary>
    ''' One byte, so at most 255 comment lines can be counted; the text of those lines lives in
    ''' aComments.
    ''' </summary>
    Property Comments As Byte
    Property Flags As Byte
    Property Filler As Byte()
    Property aComments As String()
    ReadOnly Property ErrorStatus As Integer
    ReadOnly Property DataTypeName As String
    ReadOnly Property FileTypeName As String
    Property Exists As Boolean

    ''' <summary>
    ''' Offset and length of the record as found, the same pair StripOffSauceTag takes as start and
    ''' length.
    ''' </summary>
    ReadOnly Property SauceStart As Integer
    ReadOnly Property SauceLength As Integer

    ReadOnly Property FileTypesRecordset As DataTable
    ReadOnly Property DataTypesRecordset As DataTable

    Sub AddRecord(ByRef DS As DataTable, ByVal d As Integer, ByVal f As Integer, ByVal n As String)
    Sub AddFRecord(ByRef DS As DataTable, ByVal d As Integer, ByVal n As String)
    Sub BuildFTab()
    Sub BuildDataTab()
    Sub BindDataTypesToComboBox(ByRef cb As ComboBox)
    Function BindFileTypesToComboBox(ByRef Cb As ComboBox, ByVal DT As Byte) As Boolean
    Function GetFiletypeEnum(Optional ByVal DT As Byte = DataTypes.Character) As Type
    Sub SetComments(ByVal iNum As Integer)
    Sub AddComment(ByVal sComment As String)
    Sub AddToFile(ByVal sFile As String)
    Function AppendToByteArray(ByVal bte As Byte()) As Byte()
    Function toByteArray() As Byte()
    Function RemoveFromFile(ByVal sFile As String, Optional ByVal iLoop As Integer = 0) As Boolean
    Function GetFromByteArray(ByVal aArray As Byte(), ByVal Offset As Integer) As Integer
    Function GetFromFile(ByVal sFile As String, Optional ByVal iLoop As Integer = 0) As Boolean
    Function HasSauce(ByVal sFile As String) As Boolean
    Function HasSauce(ByVal bte As Byte(), Optional ByVal iSize As Integer = -1, Optional ByVal iReadOff As Integer = 0) As Boolean
    Function StripOffSauceTag(ByVal sStr As String, ByVal start As Integer, ByVal lngt As Integer) As String
    Function StripOffSauceTag(ByVal bte As Byte(), ByVal start As Integer, ByVal Lngt As Integer) As Byte()
    Function BuildHTML(Optional ByVal bGenCmts As Boolean = True) As String
    ''' <summary>
    ''' iPos is ByRef, so a call can move the caller's read position past the bytes it consumed.
    ''' </summary>
    Function ReadByteArray(ByRef Arr As Byte(), ByVal iLen As Integer, ByVal DtaType As String, ByRef iPos As Integer) As String
    Function ExamineBit(ByVal MyByte As Byte, ByVal MyBit As Byte) As Boolean
    ''' <summary>
    ''' SetBit and ClearBit change the caller's byte in place through ByRef, while ExamineBit only
    ''' reads it.
    ''' </summary>
    Sub SetBit(ByRef MyByte As Byte, ByVal MyBit As Byte)
    Sub ClearBit(ByRef MyByte As Byte, ByVal MyBit As Byte)
    Function FlipHexVal(ByVal sHexStr As String) As String
    Function Hex2Int64(ByVal strHex As String) As Long
    Function HexStringToByteArray(ByVal sHexStr As String) As Byte()
    Function StringToBytearray(ByVal sStr As String, Optional ByVal fixlength As Integer = 0) As Byte()
    Function ByteArrayToString(ByVal ByteArray As Byte(), Optional ByVal NullByte As String = "") As String
    Function MergeByteArrays(ByVal bArr1 As Byte(), ByVal bArr2 As Byte()) As Byte()
End Interface
