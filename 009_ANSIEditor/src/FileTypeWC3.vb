' Implements the WC3 file format by handing nearly every operation to an inner FileTypePCB created
' in the constructor. Loading records the file name and keeps the SAUCE metadata that the PCB
' loader returns. Canvas width, screen page and byte export all go through the same inner object.
' Saving asks GetBytes for the encoded bytes and then writes them to disk.
Imports System.Drawing
Imports System.IO
Imports System.Text

Public Class FileTypeWC3
    Implements IFileFormat

    ''' <summary>
    ''' Both constructors set this, so the getters' fallbacks of 0 and Nothing only apply if it is
    ''' never created.
    ''' </summary>
    Dim oPCB As FileTypePCB

    Event ProgressChanged(sender As IFileFormat, value As Integer) Implements IFileFormat.ProgressChanged

    Event LoadFinished(sender As IFileFormat, e As EventArgs) Implements IFileFormat.LoadFinished

    Event StateChanged(sender As IFileFormat, state As eStatus) Implements IFileFormat.StateChanged

    Property FontWidth As Integer = -1 Implements IFileFormat.FontWidth
    Property FontHeight As Integer = -1 Implements IFileFormat.FontHeight
    ReadOnly Property State As eStatus = eStatus.NewObject Implements IFileFormat.State

    Property maxX As Integer Implements IFileFormat.maxX
        Get
            If oPCB IsNot Nothing Then
                Return oPCB.maxX
            End If
            Return 0
        End Get
        Set(value As Integer)
            If oPCB IsNot Nothing Then
                oPCB.maxX = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' True whenever oSauce holds an object. Because _oSauce starts as a new SauceMeta, this stays
    ''' True until a Load assigns Nothing. The setter ignores its value.
    ''' </summary>
    Property bHasSauce As Boolean Implements IFileFormat.bHasSauce
        Get
            If oSauce IsNot Nothing Then
                Return True
            End If
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property

    Property ScreenCanvas As IScreenCharPage Implements IFileFormat.ScreenCanvas
        Get
            If oPCB IsNot Nothing Then
                Return oPCB.ScreenCanvas
            End If
            Return Nothing
        End Get
        Set(ByVal value As IScreenCharPage)
            If oPCB IsNot Nothing Then
                oPCB.ScreenCanvas = value
            End If
        End Set
    End Property

    Property FileName As String = "" Implements IFileFormat.FileName

    Private WithEvents _oSauce As New SauceMeta
    Property oSauce As ISauceMeta Implements IFileFormat.oSauce
        Get
            Return _oSauce
        End Get
        Set(ByVal value As ISauceMeta)
            ' A value that is not a SauceMeta throws InvalidCastException here, while Nothing is
            ' stored as is.
            _oSauce = CType(value, SauceMeta)
        End Set
    End Property


    Sub New()
        oPCB = New FileTypePCB


    End Sub

    Sub New(w As Integer)
        oPCB = New FileTypePCB(w)
    End Sub


#Region "Import"

    ''' <summary>
    ''' The canvas argument is passed on to oPCB.Load.
    ''' </summary>
    Public Function Load(sFile As String, Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        ' Writing the backing field has the same effect as setting FileName.
        _FileName = sFile
        oSauce = oPCB.Load(sFile, canvas)

        Return oSauce
    End Function

    Public Function Load(aFile As Byte(), Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        ' A byte array has no path, so a default name with the WC3 extension is recorded.
        FileName = "New.WC3"
        oSauce = oPCB.Load(aFile, canvas)
        Return oSauce
    End Function


    Sub Load(ocan As ICanvas, oFile As Object) Implements IFileFormat.Load
        oPCB.Load(ocan, oFile)
    End Sub

#End Region


    Sub toAnsiCanvas(ByRef scr As ICanvas)
        oPCB.toAnsiCanvas(scr)
    End Sub


#Region "Export"
    Public ReadOnly Property CanSave As Boolean = True Implements IFileFormat.CanSave

    Public Overloads Function GetBytes(oCan As ICanvas, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return oPCB.GetBytes(oCan, opt)
    End Function

    Public Overloads Function GetBytes(oScr As IScreenCharPage, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        ' Uses the page's own hard space and end marker, with byte 32 (ASCII space) as the space
        ' character.
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, CByte(32), opt)
    End Function
    Public Overloads Function GetBytes(oScr As IScreenCharPage, spcchar As Byte, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, spcchar, opt)
    End Function
    Public Overloads Function GetBytes(oScr As IScreenCharPage, hardspc As Byte, endchar As Byte, spcchar As Byte, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return oPCB.GetBytes(oScr, hardspc, endchar, spcchar, opt)
    End Function

    Public Function SaveFile(ocan As ICanvas, sFile As String, Optional opt As Object = Nothing) As Boolean Implements IFileFormat.SaveFile
        ' This call sits outside the Try block, so encoding exceptions reach the caller. Only file
        ' system errors are turned into a False result.
        Dim arFile As Byte() = GetBytes(ocan, opt)
        Try
            ' Any existing file is removed first, and then the new bytes are written to the same
            ' path.
            If IO.File.Exists(sFile) Then
                IO.File.Delete(sFile)
            End If
            IO.File.WriteAllBytes(sFile, arFile)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

End Class
