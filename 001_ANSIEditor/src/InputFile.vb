' Pairs the inherited labeled text box with a ">" button beside it and an open-file dialog that
' the button launches, writing the chosen path back into Text. The button is not a child of this
' control. OnParentChanged moves it into the same parent, and each move, resize or reparenting
' re-runs setControlsPosition so the button stays flush to the right edge. The File Dialog
' properties read and write the dialog directly, so designer settings persist across clicks, while
' OnButtonClick reseeds the dialog's folder and file name from Text before each showing. Callers
' learn of a new selection through FileSelected.
Imports System.IO

Public Partial Class InputFile
    Inherits ANSI_Editor.LabeledTextBox

    ''' <summary>
    ''' Raised at the start of OnButtonClick, before the dialog opens, with the button as sender; a
    ''' handler can still change Text or dialog settings and have them used for that same showing.
    ''' </summary>
    Public Event LabeledButtonClick As ButtonClickDelegate
    ''' <summary>
    ''' Raised with this control as sender, only after the dialog returns OK and only when the
    ''' resulting text differs from the previous Text.
    ''' </summary>
    Public Event FileSelected As FileSelectedEventHandler

    ''' <summary>
    ''' Sibling button that lives in the parent's Controls collection, so its Left and Top are in
    ''' the parent's coordinates rather than this control's.
    ''' </summary>
    Protected _button As Button
    ''' <summary>
    ''' Caption written by every setControlsPosition pass and also the string measured to size the
    ''' button's width.
    ''' </summary>
    Protected _buttonText As String = ">"
    ''' <summary>
    ''' Backing dialog for every File Dialog property and for OnButtonClick; the constructor gives
    ''' it its starting settings.
    ''' </summary>
    Protected _OpenFileDialog As OpenFileDialog = New OpenFileDialog()

    ''' <summary>
    ''' The dialog is configured here, before any designer-set property writes land on it; the
    ''' button is created here but only enters a parent when OnParentChanged runs.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
        _OpenFileDialog = New OpenFileDialog()
        _OpenFileDialog.AddExtension = True
        _OpenFileDialog.CheckFileExists = True
        _OpenFileDialog.CheckPathExists = True
        _OpenFileDialog.DefaultExt = "TXT"
        _OpenFileDialog.DereferenceLinks = True
        _OpenFileDialog.ShowHelp = False
        _OpenFileDialog.Title = "Select Input File"
        ' Two filter entries: entry 1 matches .TXT, .NFO and .ME, entry 2 matches everything;
        ' FilterIndex is one-based, so 1 preselects the text entry.
        _OpenFileDialog.Filter = "Text Files (*.TXT;*.NFO;*.ME)|*.TXT;*.NFO;*.ME|All Files (*.*)|*.*"
        _OpenFileDialog.FilterIndex = 1
        _OpenFileDialog.RestoreDirectory = True
        ' Starting folder only; OnButtonClick replaces it whenever Text holds a path whose folder
        ' exists.
        _OpenFileDialog.InitialDirectory = FileIO.SpecialDirectories.Desktop
        _OpenFileDialog.SupportMultiDottedExtensions = True
        _OpenFileDialog.ReadOnlyChecked = False
        _OpenFileDialog.ShowReadOnly = True
        _button = New Button()
    End Sub

#Region "OpenFileDIalogProperties"

#Region "Order"
    ''' <summary>
    ''' Each File Dialog property below forwards straight to the dialog with no storage of its own;
    ''' its DefaultValue attribute tells the designer which value needs no serializing.
    ''' </summary>
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property AddExtension() As Boolean
        Get
            Return _OpenFileDialog.AddExtension
        End Get
        Set(ByVal value As Boolean)
            _OpenFileDialog.AddExtension = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property CheckFileExists() As Boolean
        Get
            Return _OpenFileDialog.CheckFileExists
        End Get
        Set(ByVal value As Boolean)
            _OpenFileDialog.CheckFileExists = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    Public Property ReadOnlyChecked() As Boolean
        Get
            Return _OpenFileDialog.ReadOnlyChecked
        End Get
        Set(ByVal value As Boolean)
            _OpenFileDialog.ReadOnlyChecked = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property CheckPathExists() As Boolean
        Get
            Return _OpenFileDialog.CheckPathExists
        End Get
        Set(ByVal value As Boolean)
            _OpenFileDialog.CheckPathExists = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue("TXT")> _
    Public Property DefaultExt() As String
        Get
            Return _OpenFileDialog.DefaultExt
        End Get
        Set(ByVal value As String)
            _OpenFileDialog.DefaultExt = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property DeReferenceLinks() As Boolean
        Get
            Return _OpenFileDialog.DereferenceLinks
        End Get
        Set(ByVal value As Boolean)
            _OpenFileDialog.DereferenceLinks = value
        End Set
    End Property
    ''' <summary>
    ''' OnButtonClick overwrites this from Text before each showing when Text points into an
    ''' existing folder, so a value set here only shows when that test fails.
    ''' </summary>
    <System.ComponentModel.Category("File Dialog")> _
    Public Property FileName() As String
        Get
            Return _OpenFileDialog.FileName
        End Get
        Set(ByVal value As String)
            _OpenFileDialog.FileName = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue("Text Files (*.TXT;*.NFO;*.ME)|*.TXT;*.NFO;*.ME|All Files (*.*)|*.*")> _
    Public Property Filter() As String
        Get
            Return _OpenFileDialog.Filter
        End Get
        Set(ByVal value As String)
            _OpenFileDialog.Filter = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(1)> _
    Public Property FilterIndex() As Integer
        Get
            Return _OpenFileDialog.FilterIndex
        End Get
        Set(ByVal value As Integer)
            _OpenFileDialog.FilterIndex = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue("Desktop")> _
    Public Property InitialDirectory() As String
        Get
            Return _OpenFileDialog.InitialDirectory
        End Get
        Set(ByVal value As String)
            _OpenFileDialog.InitialDirectory = value
        End Set
    End Property
    ''' <summary>
    ''' With this on, OnButtonClick joins several picks into one quoted, semicolon-separated string
    ''' in Text.
    ''' </summary>
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(False)> _
    Public Property MultiSelect() As Boolean
        Get
            Return _OpenFileDialog.Multiselect
        End Get
        Set(ByVal value As Boolean)
            _OpenFileDialog.Multiselect = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property RestoreDirectory() As Boolean
        Get
            Return _OpenFileDialog.RestoreDirectory
        End Get
        Set(ByVal value As Boolean)
            _OpenFileDialog.RestoreDirectory = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(False)> _
    Public Property ShowHelp() As Boolean
        Get
            Return _OpenFileDialog.ShowHelp
        End Get
        Set(ByVal value As Boolean)
            _OpenFileDialog.ShowHelp = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property ShowReadOnly() As Boolean
        Get
            Return _OpenFileDialog.ShowReadOnly
        End Get
        Set(ByVal value As Boolean)
            _OpenFileDialog.ShowReadOnly = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property SupportMultiDottedExtensions() As Boolean
        Get
            Return _OpenFileDialog.SupportMultiDottedExtensions
        End Get
        Set(ByVal value As Boolean)
            _OpenFileDialog.SupportMultiDottedExtensions = value
        End Set
    End Property
    ''' <summary>
    ''' Stored on the dialog's Tag, separate from this control's own Tag.
    ''' </summary>
    <System.ComponentModel.Category("File Dialog")> _
    Public Property FileDialogTag() As Object
        Get
            Return _OpenFileDialog.Tag
        End Get
        Set(ByVal value As Object)
            _OpenFileDialog.Tag = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue("Select Input File")> _
    Public Property Title() As String
        Get
            Return _OpenFileDialog.Title
        End Get
        Set(ByVal value As String)
            _OpenFileDialog.Title = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property ValidateNames() As Boolean
        Get
            Return _OpenFileDialog.ValidateNames
        End Get
        Set(ByVal value As Boolean)
            _OpenFileDialog.ValidateNames = value
        End Set
    End Property

#End Region 'Order

#End Region 'OpenFileDIalogProperties

#Region "Button"
    ''' <summary>
    ''' Each Button property forwards to the sibling button, guarding against _button being Nothing;
    ''' in that case the getter yields the type's default value.
    ''' </summary>
    <System.ComponentModel.Category("Button")> _
    Public Property ButtonForeColor() As Drawing.Color
        Get
            Return IIf(_button Is Nothing, Nothing, _button.ForeColor)
        End Get
        Set(ByVal value As Drawing.Color)
            If Not _button Is Nothing Then
                _button.ForeColor = value
            End If
        End Set
    End Property
    <System.ComponentModel.Category("Button")> _
    Public Property ButtonBackColor() As Drawing.Color
        Get
            Return IIf(_button Is Nothing, Nothing, _button.BackColor)
        End Get
        Set(ByVal value As Drawing.Color)
            If Not _button Is Nothing Then
                _button.BackColor = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting the font does not resize the button here; the new width is measured on the next
    ''' setControlsPosition pass.
    ''' </summary>
    <System.ComponentModel.Category("Button")> _
    Public Property ButtonFont() As Font
        Get
            Return IIf(_button Is Nothing, Nothing, _button.Font)
        End Get
        Set(ByVal value As Font)
            If Not _button Is Nothing Then
                _button.Font = value
            End If
        End Set
    End Property
    <System.ComponentModel.Category("Button")> _
    Public Property ButtonFlatAppearance() As FlatStyle
        Get
            Return IIf(_button Is Nothing, Nothing, _button.FlatStyle)
        End Get
        Set(ByVal value As FlatStyle)
            If Not _button Is Nothing Then
                _button.FlatStyle = value
            End If
        End Set
    End Property
    <System.ComponentModel.Category("Button")> _
    Public Property ButtonTextAlign() As Drawing.ContentAlignment
        Get
            Return IIf(_button Is Nothing, Nothing, _button.TextAlign)
        End Get
        Set(ByVal value As Drawing.ContentAlignment)
            If Not _button Is Nothing Then
                _button.TextAlign = value
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Removing the button from its old parent first keeps it out of two Controls collections at
    ''' once; when the new parent is Nothing it is only removed.
    ''' </summary>
    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        If Not _button Is Nothing AndAlso Not _button.Parent Is Nothing Then
            _button.Parent.Controls.Remove(_button)
        End If
        If Not Parent Is Nothing Then
            Parent.Controls.Add(_button)
            ' Removing before adding keeps exactly one Click subscription; without it every
            ' reparenting would add another and a single click would open the dialog several
            ' times.
            RemoveHandler _button.Click, AddressOf OnButtonClick
            AddHandler _button.Click, AddressOf OnButtonClick
            setControlsPosition()
        End If
        MyBase.OnParentChanged(e)
    End Sub

    ''' <summary>
    ''' The button is placed from this control's Left and Top, so every move must lay it out again.
    ''' </summary>
    Protected Overrides Sub OnLocationChanged(ByVal e As EventArgs)
        setControlsPosition()
        MyBase.OnLocationChanged(e)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        setControlsPosition()
        MyBase.OnResize(e)
    End Sub

    ''' <summary>
    ''' The base call runs first so Me.Visible already reflects the new state when it is copied to
    ''' the button.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        _button.Visible = Me.Visible
    End Sub

    ''' <summary>
    ''' Lays out the base control first, then sets the button flush right at Me.Left + Me.Width +
    ''' _offset with matching Top and Height; for example Left 100, Width 200, _offset 4 gives a
    ''' button Left of 304.
    ''' </summary>
    Protected Overrides Sub setControlsPosition()
        MyBase.setControlsPosition()
        If Not _button Is Nothing Then
            _button.Text = _buttonText
            _button.Left = Me.Left + Me.Width + _offset
            _button.Top = Me.Top
            _button.Height = Me.Height
            _button.Cursor = Cursors.Hand
            ' Width is the measured caption rounded by CInt plus 15 pixels of padding, so a
            ' measured 7.6 becomes 8 + 15 = 23; the Graphics is disposed right after measuring.
            Dim g As Graphics = Me.CreateGraphics()
            _button.Width = CInt(g.MeasureString(_buttonText, _button.Font).Width) + 15
            g.Dispose()
            _button.Visible = Me.Visible
        End If
    End Sub

    ''' <summary>
    ''' Handles the button's Click: notifies listeners, seeds the dialog from Text, shows it, and
    ''' stores the result back into Text.
    ''' </summary>
    Protected Overridable Overloads Sub OnButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent LabeledButtonClick(sender, e)
        ' The invalid-character test runs first so GetDirectoryName only sees text free of the
        ' characters GetInvalidPathChars lists. A bare name such as "a.txt" yields an empty
        ' folder, which Directory.Exists reports as missing, so the dialog keeps its previous
        ' folder. Example: "C:\Docs\a.nfo" opens in C:\Docs with a.nfo prefilled.
        If (Text <> "" AndAlso Text.IndexOfAny(Path.GetInvalidPathChars()) < 0 AndAlso System.IO.Directory.Exists(Path.GetDirectoryName(Text))) Then
            _OpenFileDialog.InitialDirectory = Path.GetDirectoryName(Text)
            _OpenFileDialog.FileName = Path.GetFileName(Text)
        End If
        ' On Cancel nothing below runs, so Text and FileSelected are untouched.
        If (_OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK) Then

            Dim temp As String = ""
            Dim changed As Boolean = False
            ' Several picks become each path in double quotes joined by "; ", for example
            ' "C:\a.txt"; "C:\b.txt"; a single pick is stored bare.
            If _OpenFileDialog.FileNames.Length > 1 Then
                temp = """" & Join(_OpenFileDialog.FileNames, """; """) & """"
            Else
                temp = _OpenFileDialog.FileName
            End If
            ' Text is assigned even when unchanged, but FileSelected fires only on a real change,
            ' so picking the same file again raises nothing.
            If temp <> Me.Text Then
                changed = True
            End If
            Me.Text = temp
            If (changed) Then
                RaiseEvent FileSelected(Me, EventArgs.Empty)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Signatures of the two events; both follow the usual sender and EventArgs shape.
    ''' </summary>
    Public Delegate Sub ButtonClickDelegate(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub FileSelectedEventHandler(ByVal Sender As Object, ByVal e As EventArgs)
End Class
