' Holds delegate signatures for font database index update steps and for main progress bar and
' message queue calls, plus two helpers on the editor form. ResetMainProgres returns the main menu
' progress bar and its cancel button to a hidden, full, tooltip-free state. SetFocus sends
' keyboard focus to the control that the current font manager mode expects to receive input.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data.SqlServerCe
Imports ANSI_Editor.Fonts
Imports ANSI_Editor.GlobalSupport

Partial Public Class AnsiEditor
    Inherits KeyboardAndMouseV3

#Region "DB Update inside Code defined Delegates"
    Private Delegate Sub delFontDBIndexUpdateStart()
    Private Delegate Sub delFontDBIndexUpdateStep1Finished()
    Private Delegate Sub delFontDBIndexUpdate_FileCheckDeleteFont(curr As Integer, total As Integer, sID As String)
    ''' <summary>
    ''' bFirst is passed ByRef, so the target method can change the caller's flag.
    ''' </summary>
    Private Delegate Sub delFontDBIndexUpdate_FileCheckProcess(curr As Integer, total As Integer, ByRef bFirst As Boolean)
    Private Delegate Sub delFontDBIndexUpdate_FontCheckAddFont(curr As Integer, total As Integer, sID As String, sName As String)
    Private Delegate Sub delFontDBIndexUpdate_FontCheckUpdateFont(curr As Integer, total As Integer, sID As String, sName As String)
    Private Delegate Sub delFontDBIndexUpdateFinished()
#End Region

#Region "Font delegate for MainProgressbar and enqueMessage"
    Private Delegate Sub del_EnqueMessage(msg As String, isError As Boolean)
    Private Delegate Sub del_MainProgressBarStart(total As Integer)
    Private Delegate Sub del_MainProgressBarUpdate(curr As Integer)
    Private Delegate Sub del_MainProgressBarFinish()
#End Region

#Region "MainMenuProgress Methods"

    ''' <summary>
    ''' Value is set equal to Maximum so the hidden bar is left full rather than part-way. Overflow
    ''' Always keeps both items out of the main strip, and Refresh repaints the strip at once.
    ''' </summary>
    Private Sub ResetMainProgres()
        MainMenuProgressBar.Maximum = 100
        MainMenuProgressBar.Value = 100
        MainMenuProgressBar.Visible = False
        MainMenuProgressBar.Overflow = ToolStripItemOverflow.Always
        MainMenuProgressCancel.Visible = False
        MainMenuProgressCancel.Overflow = ToolStripItemOverflow.Always
        MainMenuProgressBar.ToolTipText = ""
        MainMenuProgressCancel.ToolTipText = ""
        toolmnuMain.Refresh()
    End Sub
#End Region

    ''' <summary>
    ''' With the font manager in browse mode, focus goes to the active tab's font list. In edit
    ''' mode, or with no font manager, the canvas gets focus, and with no canvas the form itself
    ''' takes it.
    ''' </summary>
    Public Sub SetFocus()
        If Not ActiveCanvas Is Nothing Then
            If oPaintSettings.FontManagerActive Then
                If oPaintSettings.FontManagerEditMode Then
                    ActiveCanvas.Focus()
                Else
                    ActiveTab.TabStripPage.FontList.Focus()
                End If
            Else
                ActiveCanvas.Focus()
            End If
        Else
            Me.Focus()
        End If
    End Sub

End Class
