''' <summary>
''' A scrollable list container and an abstract base for the item controls it hosts. AddItemToList
''' stacks items top to bottom by a running Y offset, gives each its position as its index, and adds
''' it to both ItemControls and the child Controls collection, so the two share positions. Key
''' events reach ProcessKey, which moves the hovered current item and, with InstantSelect, also
''' selects it; mouse entry and clicks on an item update the same CurrentIndex and CtrlType on the
''' parent. Selection runs from an item's SelectThisItem into the container's SelectedIndex setter,
''' which unmarks the old item, marks the new one and raises ItemSelectionChanged. Items paint
''' through an abstract Draw_me into a back buffer that is rebuilt on each resize.
''' </summary>
Public Class ControlListTemplate
  Inherits ContainerControl
  Implements IContainerControl

#Region "Properties"
  ''' <summary>
  ''' Records whether the last interaction came from the mouse or the keyboard; OnMouseEnter only
  ''' moves hover while it is Mouse, and SelectThisItem only calls ScrollItemIntoView while it is
  ''' Keyboard.
  ''' </summary>
  Private _CtrlType As eControlType = eControlType.Mouse
  ''' <summary>
  ''' -1 means no current item. Both indexes address ItemControls and Controls by the same position,
  ''' which holds while every child is added through AddItemToList.
  ''' </summary>
  Private _CurrentIndex As Integer = -1
  Private _SelectedIndex As Integer = -1
  ''' <summary>
  ''' Step used by PageUp and PageDown in ProcessKey; with 10 and 25 items, PageDown from index 20
  ''' gives 30, which is clamped to 24.
  ''' </summary>
  Private _PageSize As Integer = 10
  Private _ItemControls As New System.Collections.Generic.List(Of IItemControl)
  Private _KeyProcessed As Boolean = False
  ''' <summary>
  ''' Top of the next item to be added; AddItemToList advances it by that item's height plus
  ''' _YMargin. Changing it later does not move items already placed.
  ''' </summary>
  Private _YOffset As Integer = 0
  Private _YMargin As Integer = 1
  ''' <summary>
  ''' When true, KeyPressed follows each navigation key with a Space, so moving the current item
  ''' also selects it; the constructor turns it on.
  ''' </summary>
  Private _InstantSelect As Boolean

  Public Property PageSize() As Integer
    Get
      Return _PageSize
    End Get
    Set(ByVal value As Integer)
      _PageSize = value
    End Set
  End Property

  Public Property InstantSelect() As Boolean
    Get
      Return _InstantSelect
    End Get
    Set(ByVal value As Boolean)
      _InstantSelect = value
    End Set
  End Property

  Public ReadOnly Property Count() As Integer
    Get
      ' Zero when the list has been replaced with Nothing through ItemControls.
      If ItemControls Is Nothing Then Return 0
      Return ItemControls.Count
    End Get
  End Property

  Public Property YOffset() As Integer
    Get
      Return _YOffset
    End Get
    Set(ByVal value As Integer)
      _YOffset = value
    End Set
  End Property

  Public Property YMargin() As Integer
    Get
      Return _YMargin
    End Get
    Set(ByVal value As Integer)
      _YMargin = value
    End Set
  End Property
  Public Sub AddedToForm(ByRef f As Form) Implements IContainerControl.AddedToForm
  End Sub

  Public Sub RemovedFromForm(ByRef f As Form) Implements IContainerControl.RemovedFromForm
  End Sub

  Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
    MyBase.OnParentChanged(e)
    Dim f As Form = Me.FindForm
    Dim P As Control = Me.Parent
  End Sub

  'Gets or sets the ctrltype
  Public Property CtrlType() As eControlType Implements IContainerControl.CtrlType
    Get
      Return _CtrlType
    End Get
    Set(ByVal value As eControlType)
      _CtrlType = value
    End Set
  End Property

  'Gets or sets the index of the current item.
  Public Property CurrentIndex() As Integer Implements IContainerControl.CurrentIndex
    Get
      Return _CurrentIndex
    End Get

    Set(ByVal value As Integer)
      ' The setter focuses and scrolls to the child at that position, so the value must be a valid
      ' index into Controls; -1 throws at the lookup.
      _CurrentIndex = value
      Me.Controls(CurrentIndex).Focus()
      Me.ScrollControlIntoView(Me.Controls(CurrentIndex))
    End Set
  End Property

  'Gets or sets the items controls.

  Public Property ItemControls() As System.Collections.Generic.List(Of IItemControl) Implements IContainerControl.ItemControls
    Get
      Return _ItemControls
    End Get
    Set(ByVal value As System.Collections.Generic.List(Of IItemControl))
      _ItemControls = value
    End Set
  End Property

  'Raised when the selected item changes.
  Public Event ItemSelectionChanged(ByVal sender As IContainerControl, ByVal index As Integer) Implements IContainerControl.ItemSelectionChanged

  'Gets or sets the selected index.
  Public Property SelectedIndex() As Integer Implements IContainerControl.SelectedIndex
    Get
      Return _SelectedIndex
    End Get
    Set(ByVal value As Integer)
      ' An unchanged value does nothing, so the event fires only on a real change. Otherwise the
      ' old item is unmarked before the field moves, the new one is marked, the current item
      ' follows the selection, and the event reports the new index, which is -1 when the selection
      ' is cleared.
      If Not _SelectedIndex.Equals(value) = True Then
        If _SelectedIndex <> -1 Then
          ItemControls(_SelectedIndex).isSelected = False
        End If
        _SelectedIndex = value
        If _SelectedIndex <> -1 Then
          ItemControls(_SelectedIndex).isSelected = True
        End If

        If _SelectedIndex <> -1 Then CurrentIndex = _SelectedIndex
        RaiseEvent ItemSelectionChanged(Me, _SelectedIndex)
      End If
    End Set
  End Property

#End Region
  Overloads Sub Invalidate()
    MyBase.Invalidate()
  End Sub
  ''' <summary>
  ''' With YOffset 0, margin 1 and items 20 high, the first item sits at 0, the second at 21 and the
  ''' third at 42. The index is taken from Count before the append, so it equals the item's
  ''' position, which is also the return value.
  ''' </summary>
  Public Function AddItemToList(ByRef item As IItemControl) As Integer
    item.Top = _YOffset
    _YOffset += (item.Height + _YMargin)
    item.Index = Count
    Dim lItem As IItemControl = item
    ' Rec has a fixed width of 100 and covers the item plus its margin, so adjoining Rec values
    ' touch without overlapping.
    lItem.Rec = New Rectangle(0, item.Top, 100, item.Height + _YMargin)
    ItemControls.Add(item)
    ' The item must also be a Control or this cast throws.
    Me.Controls.Add(CType(item, Control))
    Return Count - 1
  End Function

  Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
    Return MyBase.ProcessCmdKey(msg, keyData)
  End Function
  Friend Sub KeyPressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    ' Ignores keys whose sender is itself an IContainerControl, and all keys while
    ' oMain.isFontManagerListMode is true. Space only selects; the other keys navigate and then,
    ' with InstantSelect, select as a second call.
    If Not (TypeOf (sender) Is IContainerControl) AndAlso Not (oMain.isFontManagerListMode) Then
      If e.KeyCode = Keys.PageDown Then
        ProcessKey(eControlKeys.PageDown)
        If InstantSelect Then
          ProcessKey(eControlKeys.Space)
        End If
      ElseIf e.KeyCode = Keys.PageUp Then
        ProcessKey(eControlKeys.PageUp)
        If InstantSelect Then
          ProcessKey(eControlKeys.Space)
        End If
      ElseIf e.KeyCode = Keys.Home Then
        ProcessKey(eControlKeys.Home)
        If InstantSelect Then
          ProcessKey(eControlKeys.Space)
        End If
      ElseIf e.KeyCode = Keys.End Then
        ProcessKey(eControlKeys.End)
        If InstantSelect Then
          ProcessKey(eControlKeys.Space)
        End If
      ElseIf e.KeyCode = Keys.Space Then
        ProcessKey(eControlKeys.Space)
      ElseIf e.KeyCode = Keys.Up Then
        ProcessKey(eControlKeys.Up)
        If InstantSelect Then
          ProcessKey(eControlKeys.Space)
        End If
      ElseIf e.KeyCode = Keys.Down Then
        ProcessKey(eControlKeys.Down)
        If InstantSelect Then
          ProcessKey(eControlKeys.Space)
        End If
      End If
    End If
  End Sub
  ''' <summary>
  ''' Computes a target index from the current one, clamped to 0 through Count - 1; from -1, both Up
  ''' and Down give 0. Space leaves the target equal to the current index, so it always falls to the
  ''' selection branch and never combines with movement in one call.
  ''' </summary>
  Public Sub ProcessKey(ByVal key As eControlKeys)
    Dim nIndex As Integer = CurrentIndex

    Select Case key

      Case eControlKeys.Down
        nIndex += 1

        If nIndex > Count - 1 Then
          nIndex = Count - 1
        End If

      Case eControlKeys.End
        nIndex = Count - 1

      Case eControlKeys.Home
        nIndex = 0

      Case eControlKeys.PageUp
        ' From index 5 with a page of 10, the target is -5, clamped to 0.
        nIndex -= _PageSize

        If nIndex < 0 Then
          nIndex = 0
        End If

      Case eControlKeys.PageDown
        nIndex += _PageSize

        If nIndex > Count - 1 Then
          nIndex = Count - 1
        End If

      Case eControlKeys.Up
        nIndex -= 1

        If nIndex < 0 Then
          nIndex = 0
        End If

    End Select

    ' Count > 0 guards the empty list: Home yields 0, which differs from the initial -1, and
    ' without the check ItemControls(0) would be read.
    If nIndex <> CurrentIndex AndAlso Count > 0 Then
      ' Keyboard mode makes OnMouseEnter ignore items the pointer crosses until a mouse move
      ' switches back.
      CtrlType = eControlType.Keyboard
      'return the current item to the normal state
      If CurrentIndex <> -1 Then ItemControls(CurrentIndex).Mode = eItemMode.Normal

      'hover the new item
      ItemControls(nIndex).Mode = eItemMode.Hover

      'make the item the current item
      CurrentIndex = nIndex

      'make sure it's in view
      Me.Controls(CurrentIndex).Focus()
      Me.ScrollControlIntoView(Me.Controls(CurrentIndex))
      Me.Invalidate()
    Else

      Select Case key

        Case eControlKeys.Space
          ' SelectThisItem goes through the SelectedIndex setter, which clears the previous
          ' selection and raises ItemSelectionChanged. Down on the last item also reaches this
          ' branch but matches no case.
          If CurrentIndex <> -1 Then
            CtrlType = eControlType.Keyboard
            'Select this item
            ItemControls(CurrentIndex).SelectThisItem()

            'make sure it's in view
            Me.Controls(CurrentIndex).Focus()
            Me.ScrollControlIntoView(Me.Controls(CurrentIndex))

            Me.Invalidate()
          End If


      End Select

    End If
  End Sub

  Public Sub ScrollItemIntoView(ByVal idx As Integer) Implements IContainerControl.ScrollItemIntoView
    Dim myt As Integer = 0
    Dim myb As Integer = 0


  End Sub

#Region "Constructor"

  Public Sub New()
    InstantSelect = True
    ' AutoScroll lets ScrollControlIntoView scroll the stacked items.
    AutoScroll = True
  End Sub
#End Region


  ''' <summary>
  ''' Walks a control tree depth first and calls AddedToForm on each IContainerControl, passing its
  ''' form. It does not descend into a container, so containers nested below one are not reached.
  ''' </summary>
  Public Shared Sub AddForm(ByRef ctrls As Control.ControlCollection)
    Dim s As Object
    For Each s In ctrls
      If TypeOf (s) Is IContainerControl Then
        DirectCast(s, IContainerControl).AddedToForm(CType(s, Control).FindForm)
      Else 'If it's not a container, then go down the chain and find its descendant containers.
        If CType(s, Control).Controls.Count > 0 Then
          AddForm(CType(s, Control).Controls)
        End If
      End If
    Next
  End Sub
  ''' <summary>
  ''' Same walk as AddForm, calling RemovedFromForm instead.
  ''' </summary>
  Public Shared Sub RemoveForm(ByRef ctrls As Control.ControlCollection)
    Dim s As Object
    For Each s In ctrls
      If TypeOf (s) Is IContainerControl Then
        DirectCast(s, IContainerControl).RemovedFromForm(CType(s, Control).FindForm)
      Else 'If it's not a container, then go down the chain and find its descendant containers.
        If CType(s, Control).Controls.Count > 0 Then
          RemoveForm(CType(s, Control).Controls)
        End If
      End If
    Next
  End Sub
End Class

''' <summary>
''' Base for list items: subclasses supply Draw_me, while this class keeps the index, mode and
''' selected flag, forwards mouse entry and clicks to the parent container, and paints through a
''' back buffer.
''' </summary>
Public MustInherit Class ControlItemTemplate
  Inherits Control
  Implements IItemControl

#Region "Members"
  Private _Index As Integer = 0
  ''' <summary>
  ''' Selected is driven only by isSelected; the Mode setter rejects changes while the item is
  ''' selected.
  ''' </summary>
  Private _Mode As eItemMode = eItemMode.Normal
  Private _isSelected As Boolean = False
  ''' <summary>
  ''' Set by AddItemToList and otherwise only stored.
  ''' </summary>
  Private _Rec As Rectangle
#End Region

#Region "Non-Inherited Properties"
  Public Property Rec() As Rectangle Implements IItemControl.Rec
    Get
      Return _Rec
    End Get
    Set(ByVal value As Rectangle)
      _Rec = value
    End Set
  End Property

#End Region

  MustOverride Sub Draw_me(ByRef g As Graphics, ByVal e As PaintEventArgs)

#Region "Constructor"
  Public Sub New()
    ' At least 100 by 20, matching the width AddItemToList gives Rec.
    Me.MinimumSize = New Point(100, 20)
    AutoSize = False
    ' With user painting, all painting in WM_PAINT and redraw on resize, OnPaint is responsible
    ' for drawing the whole item.
    SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or _
             ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    SetStyle(ControlStyles.StandardDoubleClick, False)
    UpdateStyles()
    DoubleBuffered = True
    Me.Margin = New Padding(0)
    Padding = Margin
  End Sub
#End Region

#Region "Properties"
  Public Property isSelected() As Boolean Implements IItemControl.isSelected
    Get
      Return _isSelected
    End Get
    Set(ByVal value As Boolean)
      ' Setting the flag writes _Mode directly, to Selected or back to Normal, because the Mode
      ' setter would refuse the change while the item is selected.
      If Not value.Equals(_isSelected) Then
        _isSelected = value
        If _isSelected Then
          _Mode = eItemMode.Selected
        Else
          _Mode = eItemMode.Normal
        End If
        Invalidate()
      End If
    End Set
  End Property

  Public Property Index() As Integer Implements IItemControl.Index
    Get
      Return _Index
    End Get
    Set(ByVal value As Integer)
      _Index = value
    End Set
  End Property

  'Gets or sets the mode of this item
  Public Property Mode() As eItemMode Implements IItemControl.Mode
    Get
      Return _Mode
    End Get
    Set(ByVal value As eItemMode)
      ' A selected item keeps Selected here, so ProcessKey resetting the old current item to
      ' Normal leaves a selected item unchanged.
      If Not value.Equals(_Mode) AndAlso _isSelected = False Then
        _Mode = value
        Invalidate()
      End If
    End Set
  End Property

  'Selects this item.
  Public Sub SelectThisItem() Implements IItemControl.SelectThisItem
    ' Does nothing without a parent. The item marks itself first and then sets the container's
    ' SelectedIndex; the setter unmarks the previous item, and re-marking this one has no effect
    ' because isSelected ignores unchanged values.
    If Not (Me.Parent Is Nothing) Then
      If Not CType(Me.Parent, IContainerControl).SelectedIndex = Me._Index And Not Me.isSelected Then

        'select the item
        Me.isSelected = True

        'set the SelectedIndex property in the container (the container clears the 'IsSelected' property of the previously selected item)
        CType(Me.Parent, IContainerControl).SelectedIndex = Me._Index
      End If

      If CType(Me.Parent, IContainerControl).CtrlType = eControlType.Keyboard Then CType(Me.Parent, IContainerControl).ScrollItemIntoView(Me._Index)
    End If
  End Sub
  'Select this item when the mouse is clicked over it
  Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
    ' A click claims mouse mode, moves the container's current item here, which focuses and
    ' scrolls to it through the CurrentIndex setter, and selects the item unless it is already
    ' selected.
    MyBase.OnMouseClick(e)

    If Not (Me.Parent Is Nothing) Then
      'set the container's CtrlType to mouse
      CType(Me.Parent, IContainerControl).CtrlType = eControlType.Mouse

      'set the container's current item index to this item's index
      If CType(Me.Parent, IContainerControl).CurrentIndex <> Me.Index Then CType(Me.Parent, IContainerControl).CurrentIndex = Me.Index

      'Select this item if it's not already selected
      If Not Me.isSelected Then Me.SelectThisItem()

    End If
  End Sub

#End Region


#Region "Mouse Events"

  'Set the container's control type to mouse
  Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
    MyBase.OnMouseMove(e)
    Me.Cursor = Cursors.Hand

    If Not (Me.Parent Is Nothing) Then
      ' Any pointer movement over an item returns control to the mouse, so hover tracking in
      ' OnMouseEnter resumes after keyboard navigation.
      CType(Me.Parent, IContainerControl).CtrlType = eControlType.Mouse
    End If
  End Sub

  'Set the current item in the container to this one
  Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
    MyBase.OnMouseEnter(e)

    Me.Cursor = Cursors.Hand


    If Not (Me.Parent Is Nothing) Then

      ' Hover follows the pointer only in mouse mode; during keyboard navigation the hovered item
      ' stays where ProcessKey put it.
      If CType(Me.Parent, IContainerControl).CtrlType = eControlType.Mouse Then

        'make the previously current item normal (if there was one)
        If CType(Me.Parent, IContainerControl).CurrentIndex <> -1 Then CType(Me.Parent, IContainerControl).ItemControls(CType(Me.Parent, IContainerControl).CurrentIndex).Mode = eItemMode.Normal


        'Set the current index of the container to this item's index
        CType(Me.Parent, IContainerControl).CurrentIndex = Me.Index


        'if the item is not selected, set it to hover mode
        If Not Me._Mode = eItemMode.Selected Then
          ' The Selected check above keeps a selected item from showing hover.
          Me._Mode = eItemMode.Hover
          Invalidate()
        End If
      End If

    End If

  End Sub
#End Region

  ''' <summary>
  ''' Any parent that does not implement IContainerControl throws. Having no parent at all is
  ''' allowed, so an item can be removed from its container.
  ''' </summary>
  Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)

    MyBase.OnParentChanged(e)

    'Make sure the parent implements IContainerControl.
    If Me.Parent IsNot Nothing AndAlso Not TypeOf (Me.Parent) Is IContainerControl Then Throw New System.InvalidCastException("Parent Control Must Implement IContainerControl")

  End Sub
  ''' <summary>
  ''' Nothing, used as the marker for no buffer in the Is comparisons below.
  ''' </summary>
  Const NO_MANAGED_BACK_BUFFER As Object = Nothing

  Dim GraphicManager As BufferedGraphicsContext
  Dim ManagedBackBuffer As BufferedGraphics

  Private Sub MemoryCleanup(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Releases the back buffer if one has been allocated.
    If Not Me.ManagedBackBuffer Is NO_MANAGED_BACK_BUFFER Then
      Me.ManagedBackBuffer.Dispose()
    End If
  End Sub

  Private Sub DoubleBufferedControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    ' Each resize disposes the old buffer and allocates one the size of the client area from the
    ' application's shared buffer context, first raising its MaximumBuffer to one pixel beyond the
    ' control; Refresh then repaints at once.
    If Not Me.ManagedBackBuffer Is NO_MANAGED_BACK_BUFFER Then
      Me.ManagedBackBuffer.Dispose()
    End If

    'Building a separate managed back buffer on resize operations
    Me.GraphicManager = System.Drawing.BufferedGraphicsManager.Current
    Me.GraphicManager.MaximumBuffer = New System.Drawing.Size(Me.Width + 1, Me.Height + 1)
    Using g As Graphics = Me.CreateGraphics
      Me.ManagedBackBuffer = Me.GraphicManager.Allocate(g, Me.ClientRectangle)
    End Using

    Me.Refresh()
  End Sub
  Overloads Sub Invalidate()
    MyBase.Invalidate()
  End Sub

  Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

    ' Draw_me paints into the back buffer, which is then copied to the screen in one step. The
    ' buffer is created only in the Resize handler, so painting relies on that handler having run.
    Draw_me(Me.ManagedBackBuffer.Graphics, e)
    Me.ManagedBackBuffer.Render(e.Graphics)

  End Sub
  ''' <summary>
  ''' Height and Top shadow the Control members so IItemControl can read and set them; both pass
  ''' straight through to the base control.
  ''' </summary>
  Public Overloads Property Height() As Integer Implements IItemControl.Height
    Get
      Return MyBase.Height
    End Get
    Set(ByVal value As Integer)
      MyBase.Height = value
    End Set
  End Property
  Public Overloads Property Top() As Integer Implements IItemControl.Top
    Get
      Return MyBase.Top
    End Get
    Set(ByVal value As Integer)
      MyBase.Top = value
    End Set
  End Property


End Class
