' Declares the editor panel's view/edit modes, its numbered action codes, the handler signatures
' that pass them to listeners, and the disposal of its components.
#Region "Using directives"
Imports System.ComponentModel
#End Region

#Region "AnsiFontEditPanel Class"
Partial Public Class AnsiFontEditPanel
    Inherits Panel

#Region "Variables and Constants"

#Region "Enumerators"
    ''' <summary>
    ''' Modes start at 1, so an unset eMode (value 0) matches no named member.
    ''' </summary>
    Public Enum eMode
        View = 1
        Edit = 2
    End Enum

    ''' <summary>
    ''' The numbering skips 14 to 20 and 26, so integers cast to eAction match a member only at the
    ''' listed values.
    ''' </summary>
    Public Enum eAction
        EditFont = 1
        EndEdit = 2

        SaveFont = 3
        SaveChar = 4

        AbortEdit = 5

        CopyChar = 6
        AbortCopy = 7

        AddRow = 8
        DelRow = 9
        AddCol = 10
        DelCol = 11
        HrdSpc = 12
        DelChar = 13

        Properties = 21
        Delete = 22
        ExportFont = 23
        ExportTDF = 24
        Refresh = 25

        Use = 27
        SavePreview = 28
        Duplicate = 29
        RemapColors = 30
    End Enum
#End Region

#End Region

#Region "Events"
    Public Delegate Sub AnsiFontChangedEventHandler(ByVal Sender As Object, ByVal e As EventArgs)

    Public Delegate Sub SelectedCharChangedEventHandler(ByVal Sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Passes the new mode itself instead of an EventArgs.
    ''' </summary>
    Public Delegate Sub ModeChangedEventHandler(ByVal Sender As Object, ByVal newMode As eMode)

    Public Delegate Sub ActionTriggeredEventHandler(ByVal sender As Object, ByVal action As eAction)

#End Region

    ''' <summary>
    ''' The Finally makes the base Panel disposal run even if disposing the components throws.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
#End Region
