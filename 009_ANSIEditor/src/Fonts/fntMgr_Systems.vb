' Holds the font index's computer systems keyed by ID string, each carrying the name and icon used
' by the font menu.
Imports System.Collections.Concurrent
Imports System.Data.OleDb
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Xml.Serialization
Imports System.Drawing.Imaging

Namespace Fonts
Public Class ComputerSystem
    Inherits FntMgr_SubFonts

    Public Property Name As String

    Public Property IconImage As Bitmap

End Class

Public Class FntMgr_Systems
    Inherits ConcurrentDictionary(Of String, ComputerSystem)

    Public Property n As ConcurrentDictionary(Of String, ComputerSystem)

    ''' <summary>
    ''' The system also stores its own ID and name as its single entry; a repeated ID keeps the
    ''' first system.
    ''' </summary>
    Public Overloads Sub AddItem(a As Integer, c As String, d As Bitmap)

        Dim tmpCS As New ComputerSystem
        tmpCS.AddNew(a, c)
        tmpCS.Name = c
        tmpCS.IconImage = d
        TryAdd(a.ToString, tmpCS)

    End Sub

End Class


End Namespace
