' Sets up the editor form and holds its state flags, with the constructor doing the work. The
' global edit and selection tool collections are created before InitializeComponent. After that,
' user painting with double buffering is turned on and the font manager is built from a designer
' menu item and the saved font setting. The constructor then lays out the docked tab strip, menu,
' split container and status bar, and prepares a stopped fade timer. Finally it wires the closing,
' tab-change, timer and keyboard-notification handlers.
Partial Public Class AnsiEditor
    Inherits KeyboardAndMouseV3

    Private bCancelZip As Boolean = False

    ''' <summary>
    ''' Fade messages waiting their turn, taken out in first-in, first-out order.
    ''' </summary>
    Private MessageQueue As New Generic.Queue(Of TorvoNor.FadeMessage)
    Private bFontIndexDBUpdated As Boolean = False
    Private bResizing As Boolean = False 'used to obviate continuously resing database


    Public AppHasFocus As Boolean = True

    Public initializing As Boolean = True
    Public bLoading As Boolean = True

    Public bFillCursorBackColor As Boolean = False

    Public bDropping As Boolean = False

    Public Sub New()

        'this doesn't need to be on a queued thread.
        GlobalSupport.GlobalSupport_Variables.oEditTools = New EditToolCollection
        GlobalSupport.GlobalSupport_Variables.oSelectionTools = New SelectionToolCollection

        ' This call is required by the designer.
        InitializeComponent()

        ' Drawing everything in WM_PAINT through an off-screen buffer avoids flicker, and
        ' ResizeRedraw repaints the whole form whenever it is resized.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.StandardDoubleClick, True)
        Me.UpdateStyles()

        ' This must follow InitializeComponent, because toolmnu_h_View is created there.
        MainModule.oFntMgr = New Fonts.FntMgr(toolmnu_h_View, GlobalSupport.GlobalSupport_Variables.oSettings.SelFont)

        Me.KeyPreview = True

        TPS.Top = 0

        TS.Dock = DockStyle.Top
        sp.Dock = DockStyle.Fill
        toolmnuMain.Dock = DockStyle.Top
        Status.Dock = DockStyle.Bottom
        sp.Location = New Point(0, 27)
        ' The top padding keeps panel content below the docked menu. For example, a 24-pixel menu
        ' with no form padding gives 24 + 0 + 4 = 28.
        sp.Panel2.Padding = New Padding(0, toolmnuMain.Height + Me.Padding.Top + 4, 0, Status.Height + Me.Padding.Bottom)
        sp.Panel1.Padding = New Padding(0, toolmnuMain.Height + Me.Padding.Top + 4, 0, Status.Height + Me.Padding.Bottom)
        sp.PerformAutoScale()

        'background On panel 1
        sp.Panel1.BackColor = Color.FromArgb(255, 240, 240, 240)

        pTextInfo.Size = New Point(250, 40)
        pTextInfo.BorderStyle = BorderStyle.FixedSingle
        pTextInfo.Visible = False

        AddHandler FormClosing, AddressOf me_Closing

        Dim msg As String = Space(30)

        '******************** timer
        FadeTimer = New Timer
        ' A 30 ms interval gives about 33 ticks per second once the timer is started.
        FadeTimer.Interval = 30
        FadeTimer.Stop()
        AddHandler FadeTimer.Tick, AddressOf MainModule.FadeTimerTick

        AddHandler TS.SelectedTabChanged, AddressOf TS_SelectedTabChanged

        AddHandler KeyBoardInputNotification, AddressOf Handle_KeyBoardInputNotification

    End Sub




    Private WithEvents oVideoPage As LightCanvas = Nothing
    Private WithEvents oAns As FileTypeANS = Nothing

    Private bVideoProcessingStarted As Boolean = False

    Private bAcknClosing As Boolean = False
End Class
