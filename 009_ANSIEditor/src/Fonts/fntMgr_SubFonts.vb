' Maps subtype IDs, stored as strings, to their names; the FntMgr constructor fills it.
Imports System.Collections.Concurrent
Imports System.Data.OleDb
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Xml.Serialization
Imports System.Drawing.Imaging
Namespace Fonts
Public Class FntMgr_SubFonts
    Inherits ConcurrentDictionary(Of String, String)

    Public Property System As FntMgr_Systems

    Public Property n As ConcurrentDictionary(Of String, String)

    ''' <summary>
    ''' A repeated ID keeps its first name.
    ''' </summary>
    Public Sub AddNew(a As Integer, c As String)

        TryAdd(a.ToString, c)

    End Sub


End Class


End Namespace
