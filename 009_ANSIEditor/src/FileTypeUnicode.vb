' Converts a canvas to a Unicode text file and reads such files back. FileTypeASC does the layout
' work in both directions: on save its byte output is mapped character by character through
' aCP437, encoded as UTF-16 or UTF-8, and placed after a header array. Every GetBytes overload
' ends in the five-argument one, and SaveFile uses the canvas overload. Loading goes to
' FileTypeASC at width 80, or to LoadRaw when no canvas is given.
Imports ANSI_Editor.Bin.BinFunctions
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables
Public Class FileTypeUnicode
    Implements IFileFormat

    Private _bHasSauce As Boolean
    Private _FileName As String
    Public Event LoadFinished(sender As IFileFormat, e As EventArgs) Implements IFileFormat.LoadFinished
    Private _maxX As Integer
    Private _oSauce As ISauceMeta
    Public Event ProgressChanged(sender As IFileFormat, value As Integer) Implements IFileFormat.ProgressChanged
    Private _ScreenCanvas As IScreenCharPage
    Public Event StateChanged(sender As IFileFormat, state As eStatus) Implements IFileFormat.StateChanged
    Public Property FontWidth As Integer = -1 Implements IFileFormat.FontWidth
    Public Property FontHeight As Integer = -1 Implements IFileFormat.FontHeight
    Public ReadOnly Property State As eStatus = eStatus.NewObject Implements IFileFormat.State

    Public Property bHasSauce As Boolean Implements IFileFormat.bHasSauce
        Get
            Return _bHasSauce
        End Get
        Set(value As Boolean)
            _bHasSauce = value
        End Set
    End Property

    Public ReadOnly Property CanSave As Boolean Implements IFileFormat.CanSave
        Get
            Return True
        End Get
    End Property

    Public Property FileName As String Implements IFileFormat.FileName
        Get
            Return _FileName
        End Get
        Set(value As String)
            _FileName = value
        End Set
    End Property

    Public Function GetBytes(ByVal oCan As ICanvas, Optional ByVal opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        ' The timer state is recorded so that only a pause set here is undone at the end; a pause
        ' the caller already set stays in place.
        Dim orig = oPaintSettings.PauseTimer
        If Not oPaintSettings.PauseTimer Then
            oPaintSettings.PauseTimer = True
        End If

        ' UnsavedChanges is cleared while the page is converted and then given back its old value,
        ' so saving does not change the flag.
        Dim bChanges As Boolean
        bChanges = oCan.UnsavedChanges
        oCan.UnsavedChanges = False
        ' Uses the canvas font's hard space and end marker, with 32 as the space byte.
        GetBytes = GetBytes(oCan.Scr, oCan.CustomFont.Font.HardSpace, oCan.CustomFont.Font.EndMarker, 32, opt)
        oCan.UnsavedChanges = bChanges

        If Not orig Then
            oPaintSettings.PauseTimer = False
        End If
    End Function

    Public Function GetBytes(ByVal oScr As IScreenCharPage, ByVal hardspc As Byte, ByVal endchar As Byte, ByVal spcchar As Byte, Optional ByVal opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Dim obin = New FileTypeASC
        Dim utf16 As Boolean = True
        ' The encoding changes only when opt is a Boolean: False selects UTF-8. Nothing, or any
        ' other type, keeps the UTF-16 default.
        If Not opt Is Nothing AndAlso TypeOf (opt) Is Boolean Then utf16 = CBool(opt)

        Dim aASC() As Byte = obin.GetBytes(oScr, hardspc, endchar, spcchar, Nothing)
        Dim sString As String = ""
        ' Zero bytes from the ASC output are skipped. Every other byte indexes aCP437, and ChrW
        ' turns that entry into one character, so byte 65 becomes ChrW(aCP437(65)).
        For i = 0 To aASC.Length - 1
            If Not aASC(i) = 0 Then
                sString = sString & ChrW(aCP437(aASC(i)))
            End If
        Next

        If utf16 Then
            Dim unicode As New System.Text.UnicodeEncoding
            ' UnicodeEncoding.GetBytes writes little-endian code units without a preamble, so the
            ' only leading bytes are those of the header array merged in front.
            Return MergeByteArrays(UTF16Hdr, unicode.GetBytes(sString))
        Else
            Dim unicode2 As New System.Text.UTF8Encoding
            Return MergeByteArrays(UTF8Hdr, unicode2.GetBytes(sString))
        End If
    End Function

    Public Function GetBytes(ByVal oScr As IScreenCharPage, Optional ByVal opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        ' Takes the hard space and end marker from the page itself and uses 32 as the space byte.
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, 32, opt)
    End Function

    Public Function GetBytes(ByVal oScr As IScreenCharPage, ByVal spcchar As Byte, Optional ByVal opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, spcchar, opt)
    End Function

    ''' <summary>
    ''' The text is read by FileTypeASC, which decodes the byte-order mark GetBytes writes.
    ''' </summary>
    Public Sub Load(ocan As ICanvas, oFile As Object) Implements IFileFormat.Load
        Dim oASC As New FileTypeASC(80)
        oASC.Load(ocan, oFile)
        ScreenCanvas = ocan.Scr
    End Sub

    Public Function Load(aFile() As Byte, Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        ' With no canvas, the bytes are parsed raw at width 80 and LoadRaw's result is returned.
        ' Otherwise they are loaded into the canvas and its SAUCE data is returned.
        If canvas Is Nothing Then Return LoadRaw(Me, aFile, 80)
        Load(canvas, aFile)
        Return canvas.oSauce
    End Function

    Public Function Load(sFile As String, Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        ' The whole file is read into memory, and any exception from ReadAllBytes reaches the
        ' caller.
        Return Load(IO.File.ReadAllBytes(sFile), canvas)
    End Function

    Public Property maxX As Integer Implements IFileFormat.maxX
        Get
            Return _maxX
        End Get
        Set(value As Integer)
            _maxX = value
        End Set
    End Property

    Public Property oSauce As ISauceMeta Implements IFileFormat.oSauce
        Get
            Return _oSauce
        End Get
        Set(value As ISauceMeta)
            _oSauce = value
        End Set
    End Property

    Public Function SaveFile(ByVal ocan As ICanvas, ByVal sFile As String, Optional ByVal opt As Object = Nothing) As Boolean Implements IFileFormat.SaveFile
        ' The bytes are built outside the Try, so exceptions from the conversion propagate, and
        ' only file-system errors turn into False.
        Dim aFile() As Byte = GetBytes(ocan, opt)
        Try
            ' An existing file is deleted before the write, so if the write fails, False is
            ' returned and the old file is already gone.
            If System.IO.File.Exists(sFile) Then System.IO.File.Delete(sFile)
            System.IO.File.WriteAllBytes(sFile, aFile)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Property ScreenCanvas As IScreenCharPage Implements IFileFormat.ScreenCanvas
        Get
            Return _ScreenCanvas
        End Get
        Set(value As IScreenCharPage)
            _ScreenCanvas = value
        End Set
    End Property
End Class
