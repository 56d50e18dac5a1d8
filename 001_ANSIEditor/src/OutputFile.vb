' Pairs the inherited labeled text box with a ">" button beside it and a save-file dialog that the
' button launches, copying the chosen target path into Text. The button is added to this control's
' parent rather than to the control itself. setControlsPosition, re-run on reparenting, moves and
' resizes, keeps it aligned just past the right edge. The File Dialog properties forward to the
' dialog, so their values persist between clicks, while OnButtonClick first points the dialog at
' whatever path Text already holds. FileSelected tells callers when the chosen path actually
' changed.
Imports System.IO

Public Partial Class OutputFile
    Inherits ANSI_Editor.LabeledTextBox

    ''' <summary>
    ''' Raised first thing in OnButtonClick with the button as sender, so handlers run before the
    ''' dialog appears and may still adjust Text or the dialog.
    ''' </summary>
    Public Event LabeledButtonClick As ButtonClickDelegate
    ''' <summary>
    ''' Raised with this control as sender, only when the user confirms and the resulting string
    ''' differs from the old Text.
    ''' </summary>
    Public Event FileSelected As FileSelectedEventHandler

    ''' <summary>
    ''' Button hosted in the parent's Controls, positioned in the parent's coordinate space next to
    ''' this control.
    ''' </summary>
    Protected _button As Button
    ''' <summary>
    ''' Caption set on each layout pass and measured to compute the button's width.
    ''' </summary>
    Protected _buttonText As String = ">"
    ''' <summary>
    ''' Dialog behind all File Dialog properties and OnButtonClick; the constructor sets its
    ''' starting options.
    ''' </summary>
    Protected _SaveFileDialog As SaveFileDialog = New SaveFileDialog()

    Public Sub New()
        Me.InitializeComponent()
        _SaveFileDialog = New SaveFileDialog()
        _SaveFileDialog.AddExtension = True
        ' Left off so a name that does not exist yet is accepted, which a save target needs;
        ' CreatePrompt below asks before such a name is used.
        _SaveFileDialog.CheckFileExists = False
        _SaveFileDialog.CheckPathExists = True
        _SaveFileDialog.CreatePrompt = True
        _SaveFileDialog.DefaultExt = "TXT"
        _SaveFileDialog.DereferenceLinks = True
        _SaveFileDialog.ShowHelp = False
        _SaveFileDialog.Title = "Select Output File"
        ' Entry 1 lists .TXT, .NFO and .ME, entry 2 everything; FilterIndex is one-based, so 1
        ' preselects the text entry.
        _SaveFileDialog.Filter = "Text Files (*.TXT;*.NFO;*.ME)|*.TXT;*.NFO;*.ME|All Files (*.*)|*.*"
        _SaveFileDialog.FilterIndex = 1
        ' The user is asked to confirm before an existing file is chosen as the target.
        _SaveFileDialog.OverwritePrompt = True
        _SaveFileDialog.RestoreDirectory = True
        ' Only the first folder shown; OnButtonClick replaces it once Text names a path in an
        ' existing folder.
        _SaveFileDialog.InitialDirectory = FileIO.SpecialDirectories.Desktop
        _SaveFileDialog.SupportMultiDottedExtensions = True

        _button = New Button()
    End Sub


#Region "SaveFileDialogProperties"

    ''' <summary>
    ''' Every File Dialog property below is a direct pass-through to the dialog; the DefaultValue
    ''' attributes mark the values the designer may leave out of generated code.
    ''' </summary>
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property AddExtension() As Boolean
        Get
            Return _SaveFileDialog.AddExtension
        End Get
        Set(ByVal value As Boolean)
            _SaveFileDialog.AddExtension = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(False)> _
    Public Property CheckFileExists() As Boolean
        Get
            Return _SaveFileDialog.CheckFileExists
        End Get
        Set(ByVal value As Boolean)
            _SaveFileDialog.CheckFileExists = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property CreatePrompt() As Boolean
        Get
            Return _SaveFileDialog.CreatePrompt
        End Get
        Set(ByVal value As Boolean)
            _SaveFileDialog.CreatePrompt = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property CheckPathExists() As Boolean
        Get
            Return _SaveFileDialog.CheckPathExists
        End Get
        Set(ByVal value As Boolean)
            _SaveFileDialog.CheckPathExists = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue("TXT")> _
    Public Property DefaultExt() As String
        Get
            Return _SaveFileDialog.DefaultExt
        End Get
        Set(ByVal value As String)
            _SaveFileDialog.DefaultExt = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property DeReferenceLinks() As Boolean
        Get
            Return _SaveFileDialog.DereferenceLinks
        End Get
        Set(ByVal value As Boolean)
            _SaveFileDialog.DereferenceLinks = value
        End Set
    End Property
    ''' <summary>
    ''' Replaced from Text before each showing when Text lies in an existing folder, so a value set
    ''' here matters only when it does not.
    ''' </summary>
    <System.ComponentModel.Category("File Dialog")> _
    Public Property FileName() As String
        Get
            Return _SaveFileDialog.FileName
        End Get
        Set(ByVal value As String)
            _SaveFileDialog.FileName = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue("Text Files (*.TXT;*.NFO;*.ME)|*.TXT;*.NFO;*.ME|All Files (*.*)|*.*")> _
    Public Property Filter() As String
        Get
            Return _SaveFileDialog.Filter
        End Get
        Set(ByVal value As String)
            _SaveFileDialog.Filter = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(1)> _
    Public Property FilterIndex() As Integer
        Get
            Return _SaveFileDialog.FilterIndex
        End Get
        Set(ByVal value As Integer)
            _SaveFileDialog.FilterIndex = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue("Desktop")> _
    Public Property InitialDirectory() As String
        Get
            Return _SaveFileDialog.InitialDirectory
        End Get
        Set(ByVal value As String)
            _SaveFileDialog.InitialDirectory = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property OverwritePrompt() As Boolean
        Get
            Return _SaveFileDialog.OverwritePrompt
        End Get
        Set(ByVal value As Boolean)
            _SaveFileDialog.OverwritePrompt = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property RestoreDirectory() As Boolean
        Get
            Return _SaveFileDialog.RestoreDirectory
        End Get
        Set(ByVal value As Boolean)
            _SaveFileDialog.RestoreDirectory = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(False)> _
    Public Property ShowHelp() As Boolean
        Get
            Return _SaveFileDialog.ShowHelp
        End Get
        Set(ByVal value As Boolean)
            _SaveFileDialog.ShowHelp = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property SupportMultiDottedExtensions() As Boolean
        Get
            Return _SaveFileDialog.SupportMultiDottedExtensions
        End Get
        Set(ByVal value As Boolean)
            _SaveFileDialog.SupportMultiDottedExtensions = value
        End Set
    End Property
    ''' <summary>
    ''' Kept on the dialog's Tag, independent of this control's Tag.
    ''' </summary>
    <System.ComponentModel.Category("File Dialog")> _
    Public Property FileDialogTag() As Object
        Get
            Return _SaveFileDialog.Tag
        End Get
        Set(ByVal value As Object)
            _SaveFileDialog.Tag = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue("Select Output File")> _
    Public Property Title() As String
        Get
            Return _SaveFileDialog.Title
        End Get
        Set(ByVal value As String)
            _SaveFileDialog.Title = value
        End Set
    End Property
    <System.ComponentModel.Category("File Dialog")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property ValidateNames() As Boolean
        Get
            Return _SaveFileDialog.ValidateNames
        End Get
        Set(ByVal value As Boolean)
            _SaveFileDialog.ValidateNames = value
        End Set
    End Property

#End Region 'SaveFileDialogProperties

#Region "Button"
    ''' <summary>
    ''' Button properties forward to the sibling button and skip the write when _button is Nothing;
    ''' the getter then returns the type's default value.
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
    ''' A new font takes effect on the width only at the next setControlsPosition pass, since this
    ''' setter does not lay out again.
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
    ''' Taking the button out of its old parent before adding it to the new one keeps it in a single
    ''' Controls collection; a Nothing parent just removes it.
    ''' </summary>
    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        If Not _button Is Nothing AndAlso Not _button.Parent Is Nothing Then
            _button.Parent.Controls.Remove(_button)
        End If
        If Not Parent Is Nothing Then
            Parent.Controls.Add(_button)
            ' Unsubscribing before subscribing guarantees one Click handler; repeated reparenting
            ' would otherwise stack handlers and open the dialog once per handler.
            RemoveHandler _button.Click, AddressOf OnButtonClick
            AddHandler _button.Click, AddressOf OnButtonClick
            setControlsPosition()
        End If
        MyBase.OnParentChanged(e)
    End Sub

    ''' <summary>
    ''' Button position derives from this control's Left and Top, so moves trigger a relayout.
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
    ''' Base runs first so Me.Visible holds the new value before the button copies it.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        _button.Visible = Me.Visible
    End Sub

    ''' <summary>
    ''' After the base layout, the button sits at Me.Left + Me.Width + _offset, same Top and Height;
    ''' with Left 20, Width 150 and _offset 6 its Left is 176.
    ''' </summary>
    Protected Overrides Sub setControlsPosition()
        MyBase.setControlsPosition()
        If Not _button Is Nothing Then
            _button.Text = _buttonText
            _button.Left = Me.Left + Me.Width + _offset
            _button.Top = Me.Top
            _button.Height = Me.Height
            _button.Cursor = Cursors.Hand
            ' Measured caption width is rounded by CInt and padded by 15 pixels, so 7.2 becomes 7
            ' + 15 = 22; the Graphics is released immediately.
            Dim g As Graphics = Me.CreateGraphics()
            _button.Width = CInt(g.MeasureString(_buttonText, _button.Font).Width) + 15
            g.Dispose()
            _button.Visible = Me.Visible
        End If
    End Sub

    ''' <summary>
    ''' Click handler: notifies listeners, seeds the dialog from Text, shows it and writes the
    ''' confirmed path back.
    ''' </summary>
    Protected Overridable Overloads Sub OnButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent LabeledButtonClick(sender, e)
        ' Seeds the dialog only when Text is non-empty and its folder exists; "D:\Out\r.txt" opens
        ' in D:\Out with r.txt prefilled. A bare name gives an empty folder string, which
        ' Directory.Exists treats as missing, so the previous folder stays.
        If (Text <> "" AndAlso System.IO.Directory.Exists(Path.GetDirectoryName(Text))) Then
            _SaveFileDialog.InitialDirectory = Path.GetDirectoryName(Text)
            _SaveFileDialog.FileName = Path.GetFileName(Text)
        End If
        ' Cancelling skips everything below, leaving Text unchanged and raising nothing.
        If (_SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Dim temp As String = ""
            Dim changed As Boolean = False
            ' Several returned names are each quoted and joined with "; "; a single name is stored
            ' as is.
            If _SaveFileDialog.FileNames.Length > 1 Then
                temp = """" & Join(_SaveFileDialog.FileNames, """; """) & """"
            Else
                temp = _SaveFileDialog.FileName
            End If
            ' Text is written either way, but FileSelected fires only on a real change, so
            ' confirming the same path again raises nothing.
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
    ''' Event signatures, both in the usual sender and EventArgs form.
    ''' </summary>
    Public Delegate Sub ButtonClickDelegate(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub FileSelectedEventHandler(ByVal Sender As Object, ByVal e As EventArgs)
End Class
