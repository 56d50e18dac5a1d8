' Contract for a pluggable tool that acts on a selected area of the canvas: it has a context-menu
' label, icon and priority, hooks named GlobalInit, PreWork, PerformAction, AfterWork and
' GlobalFinalize, and handlers for mouse, keyboard, paint and cancel events.
Imports System.Drawing
Imports System.Data.SqlServerCe
Imports System.Windows.Forms
Imports NorviVio.MathMod
Imports System.Media
Imports System.Drawing.Imaging

Public Interface ISelectionTool

    Property ContextMenuLabel As String
    Property ContextMenuIcon As Image

    Property Priority As Integer

    ReadOnly Property ID As String
    Property ExternalAssemblyPath As String
    Property CanProcessEmptySelection As Boolean
    Property SelectionToolProcessState As SelectionToolTemplate.enumSelectionToolProcessState

    Sub GlobalInit()
    Sub PreWork()
    Function PerformAction(a As IArea, p As ANSI_Editor.ICanvas, s As ANSI_Editor.IPaintSettings) As Boolean
    Sub AfterWork()
    Sub GlobalFinalize()
    ''' <summary>
    ''' Mouse events carry the action code as a plain Integer together with the page, settings and
    ''' area, rather than a MouseEventArgs.
    ''' </summary>
    Sub MouseEventHandler(ByVal Sender As Object, ByVal evtType As Integer, ByVal pos As System.Drawing.Point, ByVal button As System.Windows.Forms.MouseButtons, ByVal c As IScreenCharPage, ByVal s As IPaintSettings, ByVal a As IArea)
    Sub CancelEventHandler(ByVal p As ICanvas, ByVal s As IPaintSettings)


    Sub PaintEventHandler(ByVal g As System.Drawing.Graphics, ByVal visibleRec As System.Drawing.Rectangle, ByVal visibleRecAbs As System.Drawing.Rectangle)

    Sub KeyboardEventHandler(ByVal Sender As Object, ByVal evtType As Integer, ByVal e As InputEventArg, ByVal c As IScreenCharPage, ByVal s As IPaintSettings, ByVal a As IArea)
    Function EmptySelectionCheck(ByVal p As IScreenCharPage, ByVal s As IPaintSettings) As Boolean

End Interface
