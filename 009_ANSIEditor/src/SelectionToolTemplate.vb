''' <summary>
''' Base class for selection tools. It supplies a fresh ID, label, icon and Priority defaults, plus
''' empty overridable versions of each ISelectionTool member for derived tools to replace.
''' GlobalInit, PreWork, PerformAction, AfterWork and GlobalFinalize each move
''' SelectionToolProcessState to the matching Started value, and Dispose moves it to ShutDown. Each
''' real change raises the protected SelectionToolProcessStateChanged event, which only derived
''' classes can handle. Deriving from MarshalByRefObject lets an instance be used through a proxy
''' across application-domain boundaries.
''' </summary>
Public MustInherit Class SelectionToolTemplate
	Inherits MarshalByRefObject
	Implements ISelectionTool
	Implements IDisposable

	Protected Delegate Sub SelectionToolProcessStateChangedEventHandler(ByVal Sender As Object, ByVal e As EventArgs)
	Protected Event SelectionToolProcessStateChanged As SelectionToolProcessStateChangedEventHandler

	Public Const PlugInType As Integer = 10 '--- ISelectionTool

	Public Enum enumSelectionToolProcessState
		'--- Commands ---
		''' <summary>
		''' Default State of Tool
		''' </summary>
		Uninitialized

		''' <summary>
		''' The Global Init is done at the start of the Application
		''' </summary>
		''' <remarks>
		''' State wich is set when the Tool and the Selection Tool settings will instantiate.
		'''  Use this command to instantiate event handler for the canvas and his pages.
		''' </remarks>
		GlobalInitStarted
		GlobalInitComplete

		PreWorkStarted
		PreWorkComplete

		ActionStarted
		ActionComplete

		AfterWorkStarted
		AfterWorkComplete

		''' <summary>
		''' The Global Finalize is done at the Exit of the Application
		''' </summary>
		GlobalFinalizeStarted
		GlobalFinalizeComplete
		''' <summary>
		''' To shutdown any instance of this Tool
		''' </summary>
		ShutDown
	End Enum

    Private _ID As String = ""
    Public ReadOnly Property ID As String Implements ISelectionTool.ID
        Get
            Return _ID
        End Get
    End Property

    ''' <summary>
    ''' Starts at Uninitialized, and only the property setter below changes it, so every change
    ''' passes through the event.
    ''' </summary>
    Private _SelectionToolProcessState As enumSelectionToolProcessState = enumSelectionToolProcessState.Uninitialized
	Public Property SelectionToolProcessState As enumSelectionToolProcessState Implements ISelectionTool.SelectionToolProcessState
		Get
			Return _SelectionToolProcessState
		End Get
		Set(ByVal value As enumSelectionToolProcessState)
			' Assigning the current value again does nothing, so two GlobalInit calls in a row
			' raise the event only once; the event runs synchronously on the assigning thread.
			If Not value.Equals(_SelectionToolProcessState) Then
				_SelectionToolProcessState = value
				RaiseEvent SelectionToolProcessStateChanged(Me, EventArgs.Empty)
			End If
		End Set
	End Property

    ''' <summary>
    ''' Stays empty for internal tools; SelectionToolCollection fills it with the plugin DLL path.
    ''' </summary>
    Private _ExternalAssemblyPath As String = ""
	Public Overridable Property ExternalAssemblyPath As String Implements ISelectionTool.ExternalAssemblyPath
		Get
			Return _ExternalAssemblyPath
		End Get
		Set(ByVal value As String)
			_ExternalAssemblyPath = value
		End Set
	End Property

    Private _CanProcessEmptySelection As Boolean = False
	Public Overridable Property CanProcessEmptySelection As Boolean Implements ISelectionTool.CanProcessEmptySelection
		Get
			Return _CanProcessEmptySelection
		End Get
		Set(ByVal value As Boolean)
			_CanProcessEmptySelection = value
		End Set
	End Property

    Private _ContextMenuIcon As Image
	Public Overridable Property ContextMenuIcon As Image Implements ISelectionTool.ContextMenuIcon
		Get
			Return _ContextMenuIcon
		End Get
		Set(ByVal value As Image)
			_ContextMenuIcon = value
		End Set
	End Property

    Private _ContextMenuLabel As String
	Public Overridable Property ContextMenuLabel As String Implements ISelectionTool.ContextMenuLabel
		Get
			Return _ContextMenuLabel
		End Get
		Set(ByVal value As String)
			_ContextMenuLabel = value
		End Set
	End Property

    ''' <summary>
    ''' Sort key for SelectionToolCollectionSorterPriority: lower values come earlier in the tool
    ''' list.
    ''' </summary>
    Private _Priority As Integer
	Public Overridable Property Priority As Integer Implements ISelectionTool.Priority
		Get
			Return _Priority
		End Get
		Set(ByVal value As Integer)
			_Priority = value
		End Set
	End Property


    Public Sub New()
        ' Format "N" gives 32 hex digits without hyphens. Each instance gets its own value, so
        ' SelectionToolCollection.Remove, which matches by ID, finds only this very instance.
        _ID = Guid.NewGuid.ToString("N")
        ContextMenuIcon = Nothing
        ' The & marks the next letter as the menu access key in Windows Forms labels.
        ContextMenuLabel = "My &Zum Zum Tool"
        Priority = 20

    End Sub
    Public Sub New(ByVal Ico As Image, ByVal lbl As String, ByVal prio As Integer)
        ' Runs the parameterless constructor first, so the ID is generated before the given icon,
        ' label and priority replace the defaults.
        Me.new()
        ContextMenuIcon = Ico
        ContextMenuLabel = lbl
        Priority = prio

    End Sub
    ''' <summary>
    ''' Plugin init
    ''' </summary>
	Public Overridable Sub GlobalInit() Implements ISelectionTool.GlobalInit
		' SelectionToolCollection calls this once per load, before adding the tool; an override
		' that skips MyBase leaves the state unchanged.
		SelectionToolProcessState = enumSelectionToolProcessState.GlobalInitStarted


	End Sub

	Public Overridable Sub PreWork() Implements ISelectionTool.PreWork
		SelectionToolProcessState = enumSelectionToolProcessState.PreWorkStarted


	End Sub

	Public Overridable Function PerformAction(ByVal a As IArea, ByVal p As ICanvas, ByVal s As IPaintSettings) As Boolean Implements ISelectionTool.PerformAction
		Dim Result As Boolean = False
		' Unless overridden, the base returns False after recording ActionStarted.
		SelectionToolProcessState = enumSelectionToolProcessState.ActionStarted

		Return Result
	End Function

	Public Overridable Function EmptySelectionCheck(ByVal p As IScreenCharPage, ByVal s As IPaintSettings) As Boolean Implements ISelectionTool.EmptySelectionCheck
		' Returns False unless a derived tool overrides it.
		Return False

	End Function
	Public Overridable Sub AfterWork() Implements ISelectionTool.AfterWork
		SelectionToolProcessState = enumSelectionToolProcessState.AfterWorkStarted

	End Sub
	Public Overridable Sub GlobalFinalize() Implements ISelectionTool.GlobalFinalize
		SelectionToolProcessState = enumSelectionToolProcessState.GlobalFinalizeStarted


	End Sub

	''' <summary>
	''' These input and paint hooks do nothing by default, so a derived tool overrides only the ones
	''' it needs.
	''' </summary>
	Public Overridable Sub MouseEventHandler(ByVal sender As Object, ByVal evtType As Integer, ByVal pos As Point, ByVal button As MouseButtons, ByVal c As IScreenCharPage, ByVal s As IPaintSettings, ByVal a As IArea) Implements ISelectionTool.MouseEventHandler

	End Sub

	Public Overridable Sub CancelEventHandler(ByVal p As ICanvas, ByVal s As IPaintSettings) Implements ISelectionTool.CancelEventHandler

	End Sub

	Public Overridable Sub PaintEventHandler(ByVal g As Graphics, ByVal visibleRec As Rectangle, ByVal visibleRecAbs As Rectangle) Implements ISelectionTool.PaintEventHandler

	End Sub

	Public Overridable Sub KeyboardEventHandler(ByVal Sender As Object, ByVal evtType As Integer, ByVal e As InputEventArg, ByVal c As IScreenCharPage, ByVal s As IPaintSettings, ByVal a As IArea) Implements ISelectionTool.KeyboardEventHandler
	End Sub

#Region "IDisposable Support"
	Private disposedValue As Boolean ' To detect redundant calls

	' IDisposable
	Protected Overridable Sub Dispose(disposing As Boolean)
		If Not Me.disposedValue Then
			If disposing Then
				' Setting ShutDown raises the state event once; disposedValue skips any further
				' Dispose call.
				SelectionToolProcessState = enumSelectionToolProcessState.ShutDown
			End If

		End If
		Me.disposedValue = True
	End Sub


	Public Sub Dispose() Implements IDisposable.Dispose
		' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
#End Region
End Class
