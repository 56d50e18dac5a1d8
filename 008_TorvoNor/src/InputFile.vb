' Provides a labeled text box, inherited from LabeledTextBox, with a small ">" button beside it
' that opens a file picker and writes the chosen path back into the text. The button is not a
' child of this control but a sibling added to the same parent, so the parent-change, move, resize
' and visibility overrides reposition or re-show it through setControlsPosition. Most dialog
' settings are pass-through properties over one OpenFileDialog kept for the control's lifetime, so
' designer values and the last folder persist between clicks. A click raises LabeledButtonClick,
' seeds the dialog from the current text, shows it, and raises FileSelected only when the text
' actually changes. Shared helpers turn a byte count into a short size string that does not depend
' on the thread's culture.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports System
Imports System.Globalization
Imports System.IO

Public Class InputFile
    Inherits LabeledTextBox
    '*********************************************************
    '*                   Events                              *
    '*********************************************************
    Public Delegate Sub ButtonClickDelegate(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Shadows hides any base-class member named LabeledButtonClick, so code holding an InputFile
    ''' reference subscribes to this event; it is raised with the button, not this control, as
    ''' sender.
    ''' </summary>
    Public Shadows Event LabeledButtonClick As ButtonClickDelegate

    Public Delegate Sub FileSelectedEventHandler(ByVal Sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised with Me as sender, after the dialog closes with OK and the resulting text differs
    ''' from what the box held before; reselecting the same file raises nothing.
    ''' </summary>
    Event FileSelected As FileSelectedEventHandler

    '*********************************************************
    '*               class data members                      *
    '*********************************************************
    Protected Shadows _button As Button
    ''' <summary>
    ''' Caption drawn on the button; setControlsPosition measures this text to size the button's
    ''' width.
    ''' </summary>
    Protected _buttonText As String = ">"
    ''' <summary>
    ''' One dialog is reused for every click, so settings made through the properties below carry
    ''' over between openings.
    ''' </summary>
    Protected _OpenFileDialog As New OpenFileDialog
    '*********************************************************
    '*               class constructor
    '*********************************************************
    Public Sub New()
        InitializeComponent()

        _OpenFileDialog = New OpenFileDialog()
        ' These values mirror the DefaultValue attributes on the matching properties, which lets
        ' the designer skip serializing them when they are unchanged.
        _OpenFileDialog.AddExtension = True
        _OpenFileDialog.CheckFileExists = True
        _OpenFileDialog.CheckPathExists = True
        _OpenFileDialog.DefaultExt = "TXT"
        _OpenFileDialog.DereferenceLinks = True
        _OpenFileDialog.ShowHelp = False
        _OpenFileDialog.Title = "Select Input File"
        ' Filter is description|pattern pairs separated by "|", with the first pattern listing
        ' three extensions separated by ";". FilterIndex is 1-based, so 1 preselects the text-file
        ' entry.
        _OpenFileDialog.Filter = "Text Files (*.TXT;*.NFO;*.ME)|*.TXT;*.NFO;*.ME|All Files (*.*)|*.*"
        _OpenFileDialog.FilterIndex = 1
        _OpenFileDialog.RestoreDirectory = True
        ' The Desktop path differs per user and machine, so it cannot be a constant DefaultValue
        ' attribute and is handled by ShouldSerializeInitialDirectory and ResetInitialDirectory
        ' instead.
        _OpenFileDialog.InitialDirectory = Microsoft.VisualBasic.FileIO.SpecialDirectories.Desktop
        _OpenFileDialog.SupportMultiDottedExtensions = True
        _OpenFileDialog.ReadOnlyChecked = False
        _OpenFileDialog.ShowReadOnly = True

        ' Created here but only placed on a form once OnParentChanged adds it to the parent's
        ' Controls.
        _button = New Button
    End Sub
    '*********************************************************
    '*          OpenFileDialog exposed properties            *
    '*********************************************************
    <DefaultValue(True)> _
    <Category("File Dialog")> _
    Public Property AddExtension As Boolean
        Get
            Return _OpenFileDialog.AddExtension
        End Get
        Set(value As Boolean)
            _OpenFileDialog.AddExtension = value
        End Set
    End Property

    <DefaultValue(True)> _
    <Category("File Dialog")> _
    Public Property CheckFileExists As Boolean
        Get
            Return _OpenFileDialog.CheckFileExists
        End Get
        Set(value As Boolean)
            _OpenFileDialog.CheckFileExists = value
        End Set
    End Property
    <Category("File Dialog")> _
    Public Property ReadOnlyChecked As Boolean
        Get
            Return _OpenFileDialog.ReadOnlyChecked
        End Get
        Set(value As Boolean)
            _OpenFileDialog.ReadOnlyChecked = value
        End Set
    End Property

    <DefaultValue(True)> _
    <Category("File Dialog")> _
    Public Property CheckPathExists As Boolean
        Get
            Return _OpenFileDialog.CheckPathExists
        End Get
        Set(value As Boolean)
            _OpenFileDialog.CheckPathExists = value
        End Set
    End Property

    <DefaultValue("TXT")> _
    <Category("File Dialog")> _
    Public Property DefaultExt As String
        Get
            Return _OpenFileDialog.DefaultExt
        End Get
        Set(value As String)
            _OpenFileDialog.DefaultExt = value
        End Set
    End Property

    <DefaultValue(True)> _
    <Category("File Dialog")> _
    Public Property DeReferenceLinks As Boolean
        Get
            Return _OpenFileDialog.DereferenceLinks
        End Get
        Set(value As Boolean)
            _OpenFileDialog.DereferenceLinks = value
        End Set
    End Property
    ''' <summary>
    ''' Holds a single name; when several files are picked, OnButtonClick reads the dialog's
    ''' FileNames instead.
    ''' </summary>
    <Category("File Dialog")> _
    Public Property FileName As String
        Get
            Return _OpenFileDialog.FileName
        End Get
        Set(value As String)
            _OpenFileDialog.FileName = value
        End Set
    End Property

    <DefaultValue("Text Files (*.TXT;*.NFO;*.ME)|*.TXT;*.NFO;*.ME|All Files (*.*)|*.*")> _
    <Category("File Dialog")> _
    Public Property Filter As String
        Get
            Return _OpenFileDialog.Filter
        End Get
        Set(value As String)
            _OpenFileDialog.Filter = value
        End Set
    End Property
    ''' <summary>
    ''' 1-based index into the Filter pairs, as the dialog expects.
    ''' </summary>
    <DefaultValue(1)> _
    <Category("File Dialog")> _
    Public Property FilterIndex As Integer
        Get
            Return _OpenFileDialog.FilterIndex
        End Get
        Set(value As Integer)
            _OpenFileDialog.FilterIndex = value
        End Set
    End Property
    <Category("File Dialog")> _
    Public Property InitialDirectory As String
        Get
            Return _OpenFileDialog.InitialDirectory
        End Get
        Set(value As String)
            _OpenFileDialog.InitialDirectory = value
        End Set
    End Property

    ''' <summary>
    ''' Found by the designer through the ShouldSerialize-plus-property-name convention: the value
    ''' is written to the form's code only when it differs from the current user's Desktop path.
    ''' </summary>
    Private Function ShouldSerializeInitialDirectory() As Boolean
        Return InitialDirectory <> Microsoft.VisualBasic.FileIO.SpecialDirectories.Desktop
    End Function

    ''' <summary>
    ''' Paired with ShouldSerializeInitialDirectory through the same naming convention; invoked when
    ''' Reset is chosen for the property in the designer, restoring the constructor's Desktop
    ''' default.
    ''' </summary>
    Private Sub ResetInitialDirectory()
        InitialDirectory = Microsoft.VisualBasic.FileIO.SpecialDirectories.Desktop
    End Sub

    ''' <summary>
    ''' When true, OnButtonClick writes all chosen files into Text as one quoted,
    ''' semicolon-separated list.
    ''' </summary>
    <DefaultValue(False)> _
    <Category("File Dialog")> _
    Public Property MultiSelect As Boolean
        Get
            Return _OpenFileDialog.Multiselect
        End Get
        Set(value As Boolean)
            _OpenFileDialog.Multiselect = value
        End Set
    End Property

    <DefaultValue(True)> _
    <Category("File Dialog")> _
    Public Property RestoreDirectory As Boolean
        Get
            Return _OpenFileDialog.RestoreDirectory
        End Get
        Set(value As Boolean)
            _OpenFileDialog.RestoreDirectory = value
        End Set
    End Property

    <DefaultValue(False)> _
    <Category("File Dialog")> _
    Public Property ShowHelp As Boolean
        Get
            Return _OpenFileDialog.ShowHelp
        End Get
        Set(value As Boolean)
            _OpenFileDialog.ShowHelp = value
        End Set
    End Property
    <DefaultValue(True)> _
    <Category("File Dialog")> _
    Public Property ShowReadOnly As Boolean
        Get
            Return _OpenFileDialog.ShowReadOnly
        End Get
        Set(value As Boolean)
            _OpenFileDialog.ShowReadOnly = value
        End Set
    End Property

    <DefaultValue(True)> _
    <Category("File Dialog")> _
    Public Property SupportMultiDottedExtensions As Boolean
        Get
            Return _OpenFileDialog.SupportMultiDottedExtensions
        End Get
        Set(value As Boolean)
            _OpenFileDialog.SupportMultiDottedExtensions = value
        End Set
    End Property
    ''' <summary>
    ''' Stores data on the dialog's own Tag, separate from this control's Tag.
    ''' </summary>
    <Category("File Dialog")> _
    Public Shadows Property FileDialogTag As Object
        Get
            Return _OpenFileDialog.Tag
        End Get
        Set(value As Object)
            _OpenFileDialog.Tag = value
        End Set
    End Property
    <DefaultValue("Select Input File")> _
    <Category("File Dialog")> _
    Public Property Title As String
        Get
            Return _OpenFileDialog.Title
        End Get
        Set(value As String)
            _OpenFileDialog.Title = value
        End Set
    End Property

    <DefaultValue(True)> _
    <Category("File Dialog")> _
    Public Property ValidateNames As Boolean
        Get
            Return _OpenFileDialog.ValidateNames
        End Get
        Set(value As Boolean)
            _OpenFileDialog.ValidateNames = value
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
        ' Detach the button from whatever parent held it before, so moving between containers
        ' leaves no stray button behind.
        If Not _button Is Nothing AndAlso Not _button.Parent Is Nothing Then
            _button.Parent.Controls.Remove(_button)
        End If
        If Not Parent Is Nothing Then
            Me.Parent.Controls.Add(_button)
            ' Removing before adding keeps exactly one Click subscription however many times the
            ' parent changes; RemoveHandler does nothing when no handler is attached.
            RemoveHandler _button.Click, AddressOf Me.OnButtonClick
            AddHandler _button.Click, AddressOf Me.OnButtonClick
            ' Layout runs only once a parent exists, since the button's Left and Top are in the
            ' parent's coordinates.
            setControlsPosition()
        End If
        MyBase.OnParentChanged(e)
    End Sub

    Protected Overrides Sub OnLocationChanged(e As System.EventArgs)
        ' The button is a sibling, so it does not move with this control and must be repositioned
        ' on every location or size change.
        setControlsPosition()
        MyBase.OnLocationChanged(e)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        setControlsPosition()
        MyBase.OnResize(e)
    End Sub
    Protected Overrides Sub OnVisibleChanged(e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        ' Hiding this control does not hide a sibling, so its visibility is copied explicitly.
        _button.Visible = Me.Visible
    End Sub

    ''' <summary>
    ''' Lays out the base control first, then places the button _offset pixels right of this
    ''' control's right edge, top-aligned and of equal height. Width is the measured caption width
    ''' plus 15 px of padding: a caption measuring 8.6 px rounds by CInt to 9, giving a 24 px
    ''' button.
    ''' </summary>
    Protected Overrides Sub setControlsPosition()
        MyBase.setControlsPosition()
        If Not _button Is Nothing Then
            _button.Text = _buttonText
            _button.Left = Me.Left + Me.Width + _offset
            _button.Top = Me.Top
            _button.Height = Me.Height
            _button.Cursor = Cursors.Hand
            ' CreateGraphics returns a new Graphics on each call, so it is disposed right after
            ' measuring.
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
        ' Subscribers run before the dialog opens, so dialog properties they change apply to this
        ' showing.
        RaiseEvent LabeledButtonClick(sender, e)
        If Not Me.Text = "" Then
            ' Seed the dialog only when Text has no invalid path characters and its folder exists;
            ' otherwise it opens with its previous settings. Example: Text "C:\Logs\a.txt" with
            ' C:\Logs present opens in C:\Logs with a.txt prefilled.
            If Me.Text.IndexOfAny(Path.GetInvalidPathChars()) < 0 AndAlso Directory.Exists(Path.GetDirectoryName(Me.Text)) Then
                _OpenFileDialog.InitialDirectory = Path.GetDirectoryName(Me.Text)
                _OpenFileDialog.FileName = Path.GetFileName(Me.Text)
            End If
        End If
        Dim rResult = _OpenFileDialog.ShowDialog()
        If rResult = Windows.Forms.DialogResult.OK Then
            Dim filenames As String = ""
            Dim isSelectedPathNew As Boolean = False
            ' Several files become one string, each path quoted and joined by "; ": picking
            ' C:\a.txt and C:\b.txt yields "C:\a.txt"; "C:\b.txt" including the quotes.
            If _OpenFileDialog.FileNames.Length > 1 Then
                filenames = """" & Join(_OpenFileDialog.FileNames, """; """) & """"
            Else
                filenames = _OpenFileDialog.FileName
            End If

            ' Compared before Text is overwritten, so the event below fires only for a real
            ' change.
            If Not filenames = Me.Text Then _
                isSelectedPathNew = True

            Me.Text = filenames
            If isSelectedPathNew Then
                RaiseEvent FileSelected(Me, EventArgs.Empty)
            End If
        End If
    End Sub

    '****************************************************************************
    '*           Shared functions
    '****************************************************************************
    Private Shared Function SetCultureInfo(ByVal NumDigits As Integer) As System.Globalization.CultureInfo
        'SetCultureInfo sets up a custom CultureInfo object'
        'Three Properties are set:
        ' NumberDecimalDigits
        ' NumberDecimalSeparator
        ' NumberGroupSeparator

        'Define custom culture info with English-US language and region'
        SetCultureInfo = New CultureInfo("en-US")
        ' Each call builds a new en-US culture, so changing its NumberFormat affects only this
        ' instance; output then uses "." and "," regardless of the thread's culture.
        With SetCultureInfo
            'Alter properties of number format'
            .NumberFormat.NumberDecimalDigits = NumDigits
            .NumberFormat.NumberDecimalSeparator = "."
            .NumberFormat.NumberGroupSeparator = ","
        End With
    End Function

    Private Shared Function USStringRound(ByVal Value As Single, ByVal numdigits As Integer) As String
        'This function returns a string formated for the US string'
        Dim usCulture = New System.Globalization.CultureInfo("en-US", False)
        ' Formats with "F" at numdigits decimals, parses that text back under en-US, rounds again
        ' and prints under en-US. For 2.0 with 2 digits, "2.00" parses to 2 and prints as "2", so
        ' trailing zeros are dropped.
        Return Math.Round(Single.Parse(Value.ToString("F", SetCultureInfo(numdigits)), usCulture), numdigits).ToString(usCulture)
    End Function

    ''' <summary>
    ''' Picks the largest unit whose threshold the size exceeds: 1,024,000,000, then 1,024,000, then
    ''' 1024 bytes, dividing by that same number. Example: 2,500,000 exceeds 1,024,000, and
    ''' 2,500,000 / 1,024,000 = 2.44140625 becomes "2.44 MB"; 2048 gives "2 KB"; 1024 is not above
    ''' 1024 and stays "1024 B". Integer input limits sizes to about 2.1 GB.
    ''' </summary>
    Public Shared Function FormatFileSize(iSize As Integer) As String
        Dim fSize As Double = iSize
        Dim retStr As String = ""
        If fSize > 1.024E+9 Then
            retStr = USStringRound(fSize / 1.024E+9, 2) & " GB"
        ElseIf fSize > 1.024E+6 Then
            retStr = USStringRound(fSize / 1.024E+6, 2) & " MB"
        ElseIf fSize > 1024 Then
            retStr = USStringRound(fSize / 1024, 2) & " KB"
        Else
            ' Byte counts are concatenated directly, with no rounding or culture formatting.
            retStr = fSize & " B"
        End If

        Return retStr
    End Function
End Class
