' Provides a labeled text box with a ">" button beside it that opens a folder browser and writes
' the chosen folder into the text. The button is a sibling added to the parent's Controls, so the
' parent, move, resize and visibility overrides keep it aligned and shown through
' setControlsPosition. A single FolderBrowserDialog lives for the control's lifetime and is
' exposed through designer properties. A click raises LabeledButtonClick with the button as
' sender, seeds the dialog from the current text when that names an existing folder, and raises
' FolderSelected only if the chosen path differs from the previous text.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports System
Imports System.IO

Public Class InputOutputDirectory
    Inherits LabeledTextBox
    '*********************************************************
    '*                   Events                              *
    '*********************************************************
    Public Delegate Sub ButtonClickDelegate(ByVal sender As Object, ByVal e As EventArgs)
    Public Shadows Event LabeledButtonClick As ButtonClickDelegate

    Public Delegate Sub FolderSelectedEventHandler(ByVal Sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised with Me as sender, after an OK close that changed Text.
    ''' </summary>
    Event FolderSelected As FolderSelectedEventHandler

    '*********************************************************
    '*               class data members                      *
    '*********************************************************
    Protected Shadows _button As Button
    Protected _buttonText As String = ">"

    ''' <summary>
    ''' One dialog is reused for every click, so the previous selection and designer settings carry
    ''' over.
    ''' </summary>
    Protected _BrowseFolder As New FolderBrowserDialog

    '*********************************************************
    '*               class constructor
    '*********************************************************
    Public Sub New()
        InitializeComponent()
        _BrowseFolder = New FolderBrowserDialog
        ' Matches the DefaultValue attributes below, so the designer omits these settings when
        ' they are unchanged.
        _BrowseFolder.Description = "Select Folder"
        _BrowseFolder.RootFolder = Environment.SpecialFolder.Desktop
        _BrowseFolder.ShowNewFolderButton = True
        _button = New Button
    End Sub
    '*********************************************************
    '*               FolderMethod Stuff                      *
    '*********************************************************
    <DefaultValue("Select Folder")> _
    <Category("Folder Dialog")> _
    Public Property Description As String
        Get
            Return _BrowseFolder.Description
        End Get
        Set(value As String)
            _BrowseFolder.Description = value
        End Set
    End Property
    <DefaultValue("Desktop")> _
    <Category("Folder Dialog")> _
    Public Property RootFolder As String
        Get
            ' Returns the enum member's name, such as "Desktop", which matches the DefaultValue
            ' string. In the setter, Enum.Parse is case-sensitive and throws ArgumentException for
            ' an unknown name, leaving the root folder unchanged.
            Return _BrowseFolder.RootFolder.ToString
        End Get
        Set(value As String)
            ' The folder is given by its Environment.SpecialFolder name, such as "Desktop".
            _BrowseFolder.RootFolder = [Enum].Parse(GetType(Environment.SpecialFolder), value)
        End Set
    End Property
    <Category("Folder Dialog")> _
    Public Property SelectedPath As String
        Get
            Return _BrowseFolder.SelectedPath
        End Get
        Set(value As String)
            _BrowseFolder.SelectedPath = value
        End Set
    End Property
    <Category("Folder Dialog")> _
    <DefaultValue(True)> _
    Public Property ShowNewFolderButton As Boolean
        Get
            Return _BrowseFolder.ShowNewFolderButton
        End Get
        Set(value As Boolean)
            _BrowseFolder.ShowNewFolderButton = value
        End Set
    End Property

    ''' <summary>
    ''' Stores data on the dialog's own Tag, separate from this control's Tag.
    ''' </summary>
    <Category("Folder Dialog")> _
    Public Shadows Property FolderTag As Object
        Get
            Return _BrowseFolder.Tag
        End Get
        Set(value As Object)
            _BrowseFolder.Tag = value
        End Set
    End Property
    '**********************************************************
    '*               Button exposed properties                *
    '**********************************************************
    <Category("Button")> _
    Public Property ButtonForeColor As Color
        Get
            ' Button properties forward to the companion button; each setter does nothing when the
            ' button is Nothing.
            Return IIf(_button Is Nothing, Nothing, _button.ForeColor)
        End Get
        Set(ByVal value As Color)
            If Not _button Is Nothing Then _button.ForeColor = value
        End Set
    End Property

    <Category("Button")> _
    Public Property ButtonBackColor As Color
        Get
            Return IIf(_button Is Nothing, Nothing, _button.BackColor)
        End Get
        Set(ByVal value As Color)
            If Not _button Is Nothing Then _button.BackColor = value
        End Set
    End Property
    <Category("Button")> _
    Public Property ButtonFont As Font
        Get
            Return IIf(_button Is Nothing, Nothing, _button.Font)
        End Get
        Set(ByVal value As Font)
            If Not _button Is Nothing Then _button.Font = value
        End Set
    End Property

    <Category("Button")> _
    Public Property ButtonFlatAppearance As FlatStyle
        Get
            Return IIf(_button Is Nothing, Nothing, _button.FlatStyle)
        End Get
        Set(ByVal value As FlatStyle)
            If Not _button Is Nothing Then _button.FlatStyle = value
        End Set
    End Property

    <Category("Button")> _
    Public Property ButtonTextAlign As ContentAlignment
        Get
            Return IIf(_button Is Nothing, Nothing, _button.TextAlign)
        End Get
        Set(ByVal value As ContentAlignment)
            If Not _button Is Nothing Then _button.TextAlign = value
        End Set
    End Property
    '****************************************************************************
    '*                 Controls functionality                                   *
    '****************************************************************************
    Protected Overrides Sub OnParentChanged(e As EventArgs)
        ' Puts the button into the new parent beside this control and wires its Click to
        ' OnButtonClick.
        If Not Parent Is Nothing Then
            Me.Parent.Controls.Add(_button)
            AddHandler _button.Click, AddressOf Me.OnButtonClick
            setControlsPosition()
        End If
        MyBase.OnParentChanged(e)
    End Sub

    Protected Overrides Sub OnLocationChanged(e As System.EventArgs)
        ' The button is a sibling, not a child, so it must be repositioned whenever this control
        ' moves or resizes.
        setControlsPosition()
        MyBase.OnLocationChanged(e)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        setControlsPosition()
        MyBase.OnResize(e)
    End Sub
    Protected Overrides Sub OnVisibleChanged(e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        ' A sibling is not hidden along with this control, so its visibility is copied explicitly.
        _button.Visible = Me.Visible
    End Sub

    ''' <summary>
    ''' Places the button _offset pixels right of this control, top-aligned and of equal height,
    ''' with its width set to the measured caption plus 15 px.
    ''' </summary>
    Protected Overrides Sub setControlsPosition()
        MyBase.setControlsPosition()
        If Not _button Is Nothing Then
            _button.Text = _buttonText
            _button.Left = Me.Left + Me.Width + _offset
            _button.Top = Me.Top
            _button.Height = Me.Height
            _button.Cursor = Cursors.Hand
            Dim graphic As Graphics = Me.CreateGraphics()
            _button.Width = CInt(graphic.MeasureString(_buttonText, _button.Font).Width) + 15
            graphic.Dispose()
            _button.Visible = Me.Visible
        End If
    End Sub
    '****************************************************************************
    '*                         Events
    '****************************************************************************
    Protected Overridable Sub OnButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Subscribers run before the dialog opens, so dialog changes they make apply to this
        ' showing.
        RaiseEvent LabeledButtonClick(sender, e)
        If Not Me.Text = "" Then
            ' An existing folder in Text becomes the dialog's starting selection; a missing folder
            ' leaves the last selection in place.
            If Directory.Exists(Me.Text) Then _
                _BrowseFolder.SelectedPath = Me.Text
        End If
        Dim rResult = _BrowseFolder.ShowDialog()
        If rResult = Windows.Forms.DialogResult.OK Then
            ' Evaluated before Text is replaced: choosing C:\Data when Text already reads C:\Data
            ' raises no event.
            Dim isSelectedPathNew As Boolean = IIf(Not Me.Text = _BrowseFolder.SelectedPath, True, False)
            Me.Text = _BrowseFolder.SelectedPath
            If isSelectedPathNew Then _
                RaiseEvent FolderSelected(Me, EventArgs.Empty)
        End If
    End Sub
End Class
