''' <summary>
''' Loads WC3 data by delegating to a private FileTypePCB instance created in the constructor: maxX,
''' Screen, both Load overloads and toAnsiCanvas all forward to it. The wrapper itself keeps only
''' its file name and the SAUCE result returned by each load.
''' </summary>
Public Class FileTypeWC3
    Implements IFileFormat

    Private oPCB As FileTypePCB

    Public Property maxX As Integer Implements IFileFormat.maxX
        Get
            If Not oPCB Is Nothing Then
                Return oPCB.maxX
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If Not oPCB Is Nothing Then
                oPCB.maxX = value
            End If
        End Set
    End Property
    Public Property bHasSauce As Boolean Implements IFileFormat.bHasSauce
        Get
            ' Derived from oSauce alone, and the setter ignores its value. Because oSauce starts
            ' as a new SauceMeta, this is True before any load, and it becomes False after a load
            ' that returns Nothing.
            If Not oSauce Is Nothing Then Return True Else Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property
    Public Property Screen As System.Collections.ArrayList Implements IFileFormat.Screen
        Get
            If Not oPCB Is Nothing Then
                Return oPCB.Screen
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Collections.ArrayList)
            If Not oPCB Is Nothing Then
                oPCB.Screen = value
            End If
        End Set
    End Property
    Public Property FileName As String = "" Implements IFileFormat.FileName

    Public Property oSauce As New SauceMeta Implements IFileFormat.oSauce

    Sub New()
        MyBase.New()

        oPCB = New FileTypePCB
    End Sub

    Sub New(w As Integer)
        MyBase.New()

        oPCB = New FileTypePCB(w)
    End Sub

    Public Function Load(ByVal sFile As String, Optional ByVal canvas As ICanvas = Nothing) As SauceMeta Implements IFileFormat.Load
        ' Sets the auto-property's backing field directly, which has the same effect as assigning
        ' FileName.
        _FileName = sFile
        oSauce = oPCB.Load(sFile, canvas)

        Return oSauce
    End Function

    Public Function Load(ByVal aFile As Byte(), Optional canvas As ICanvas = Nothing) As SauceMeta Implements IFileFormat.Load
        FileName = "New.WC3"
        oSauce = oPCB.Load(aFile, canvas)

        Return oSauce
    End Function

    Public Sub toAnsiCanvas(ByRef scr As ICanvas)
        oPCB.toAnsiCanvas(scr)
    End Sub
End Class
