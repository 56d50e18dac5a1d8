' Holds the page size in pixels and rows, the hard-space drawing flag and the current input mode.
Partial Public Class AnsiCanvas
    Inherits ImageBox
    Implements ANSI_Editor.ICanvas
#Region "Members"

    Public PageSizePx As Long
    Public PageSize As Int32
    Public DrawHardSpaces As Boolean
    Public CtrlType As eControlType

#End Region 'Members
End Class
