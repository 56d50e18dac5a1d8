''' <summary>
''' The tab bar above the documents: one Tab per open document or Font Manager page.
''' </summary>
Public Class TabStrip
    Inherits ToolStrip

    ''' <summary>
    ''' Written only by the SelectedTab setter. RemoveTab leaves it untouched, so it can still point
    ''' at a tab no longer in Items.
    ''' </summary>
    Private _SelectedTab As Tab

    Public Sub New()
        MyBase.New()
    End Sub

    Public Event SelectedTabChanged(sender As Object, t As Tab)
    Public Event TabRemoved(sender As Object, t As Tab)

    ''' <summary>
    ''' Setting it checks that tab alone and raises SelectedTabChanged.
    ''' </summary>
    Public Property SelectedTab As Tab
        Get
            Return _SelectedTab
        End Get
        Set(value As Tab)
            ' Nothing is accepted: every tab is unchecked and SelectedTabChanged is raised with
            ' Nothing. The event is raised even when value is already the selected tab.
            _SelectedTab = value
            For Each it As ToolStripItem In Items
                If TypeOf it Is Tab Then DirectCast(it, Tab).Checked = (it Is value)
            Next
            RaiseEvent SelectedTabChanged(Me, value)
        End Set
    End Property

    Public Function TabById(id As String) As Tab
        For Each it As ToolStripItem In Items
            ' Linear search that returns the first tab with that ID. It returns Nothing when none
            ' matches, including for the ID of a removed tab.
            If TypeOf it Is Tab AndAlso DirectCast(it, Tab).ID = id Then Return DirectCast(it, Tab)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Removes the tab; the selection is left to the caller.
    ''' </summary>
    Public Sub RemoveTab(t As Tab)
        Items.Remove(t)
        ' Raised after the removal; TabPageSwitcher handles it by dropping the tab's page from its
        ' controls.
        RaiseEvent TabRemoved(Me, t)
    End Sub

End Class

''' <summary>
''' One tab of the TabStrip; clicking it selects it.
''' </summary>
Public Class Tab
    Inherits ToolStripButton

    ''' <summary>
    ''' Each new Tab gets its own GUID string, which AddTab returns and SelectTabById looks up.
    ''' </summary>
    Public Property ID As String = Guid.NewGuid.ToString
    Public Property TabStripPage As TabStripPage

    Public Sub New(text As String, img As Image)
        MyBase.New(text, img)
        DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
    End Sub

    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        Dim ts As TabStrip = TryCast(Owner, TabStrip)
        ' When the tab is not on a TabStrip, Owner casts to Nothing and the click selects nothing.
        ' The identity check keeps a click on the already selected tab from raising
        ' SelectedTabChanged again.
        If ts IsNot Nothing AndAlso ts.SelectedTab IsNot Me Then ts.SelectedTab = Me
    End Sub

End Class

''' <summary>
''' Holds the TabStripPage of every tab of its TabStrip and shows the selected one.
''' </summary>
Public Class TabPageSwitcher
    Inherits Panel

    Public Class TabPageSwitcherEventArgs
        Inherits EventArgs
        Private ReadOnly _Strip As TabStrip
        Public Sub New(strip As TabStrip, page As TabStripPage)
            _Strip = strip
            TabPage = page
        End Sub
        ''' <summary>The tab the strip has selected when this is read.</summary>
        Public ReadOnly Property Tab As Tab
            Get
                ' Read from the strip at access time. After RemoveTab, which leaves the selection
                ' alone, it can be the removed tab itself.
                Return _Strip.SelectedTab
            End Get
        End Property
        ''' <summary>The page that was removed.</summary>
        Public ReadOnly Property TabPage As TabStripPage
    End Class

    Public Event TabRemoved(sender As Object, e As TabPageSwitcherEventArgs)

    ''' <summary>
    ''' Declared WithEvents, so assigning TabStrip hooks the two handlers below to the new strip. It
    ''' must be set before AddTab or SelectTabById, which use it directly.
    ''' </summary>
    Private WithEvents _TabStrip As TabStrip
    Private _SelectedTabStripPage As TabStripPage

    Public Property TabStrip As TabStrip
        Get
            Return _TabStrip
        End Get
        Set(value As TabStrip)
            _TabStrip = value
        End Set
    End Property

    Public Property SelectedTabStripPage As TabStripPage
        Get
            Return _SelectedTabStripPage
        End Get
        Set(value As TabStripPage)
            _SelectedTabStripPage = value
            For Each c As Control In Controls
                ' Hides every child except the chosen page; Nothing hides them all.
                c.Visible = (c Is value)
            Next
            If value IsNot Nothing Then value.BringToFront()
        End Set
    End Property

    Public Function AddTab(text As String, img As Image) As String
        Return AddTab(New TabStripPage(), New Tab(text, img))
    End Function

    Public Function AddTab(text As String, typ As TabStripPage.eTabPageType) As String
        Return AddTab(New TabStripPage(typ), New Tab(text, Nothing))
    End Function

    Private Function AddTab(p As TabStripPage, t As Tab) As String
        t.TabStripPage = p
        ' Tab and page point at each other, so either side can reach the other. Adding a tab does
        ' not select it.
        p.Tab = t
        p.Dock = DockStyle.Fill
        Controls.Add(p)
        _TabStrip.Items.Add(t)
        Return t.ID
    End Function

    Public Sub SelectTabById(id As String)
        ' An unknown ID gives Nothing: the strip unchecks all tabs, the handler below ignores
        ' Nothing, and the page currently shown stays visible.
        _TabStrip.SelectedTab = _TabStrip.TabById(id)
    End Sub

    Private Sub TabStrip_SelectedTabChanged(sender As Object, t As Tab) Handles _TabStrip.SelectedTabChanged
        If t IsNot Nothing Then SelectedTabStripPage = t.TabStripPage
    End Sub

    Private Sub TabStrip_TabRemoved(sender As Object, t As Tab) Handles _TabStrip.TabRemoved
        ' Controls.Remove does not dispose the page. SelectedTabStripPage keeps pointing at it if
        ' it was the one shown.
        Controls.Remove(t.TabStripPage)
        RaiseEvent TabRemoved(Me, New TabPageSwitcherEventArgs(_TabStrip, t.TabStripPage))
    End Sub

End Class
