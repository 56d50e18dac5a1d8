' Wraps a save-file dialog in a control whose Text holds the chosen path, plus a companion button
' that opens the dialog. Each "File Dialog" property forwards to the one SaveFileDialog instance.
' Each "Button" property forwards to a separate Button, which is not a child of this control but
' is placed in the same parent just to its right and kept there on every move, resize, visibility
' or parent change. Clicking the button seeds the dialog from the current Text and shows it. On OK
' it writes the result back into Text and raises FileSelected only when the path changed. A shared
' helper also formats byte counts as B, KB, MB or GB strings.
Imports System.ComponentModel

Public Class OutputFile

    ''' <summary>
    ''' Signature shared by LabeledButtonClick; handlers receive the clicked button as sender, not
    ''' this control.
    ''' </summary>
    Public Delegate Sub ButtonClickDelegate(ByVal sender As Object, ByVal e As EventArgs)

    Public Event LabeledButtonClick As ButtonClickDelegate
    Public Event FileSelected(ByVal Sender As Object, ByVal e As EventArgs)

#Region " Private Declarations "
    ''' <summary>
    ''' Sibling button that opens the dialog; it lives in Parent.Controls rather than Me.Controls,
    ''' so it has to be moved by hand whenever the parent changes.
    ''' </summary>
    Protected _button As Button
    ''' <summary>
    ''' Caption shown on the button; setControlsPosition also measures it to size the button width.
    ''' </summary>
    Protected _buttonText As String = ">"
    Protected _SaveFileDialog As New SaveFileDialog
#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Setup the fine dialog
        _SaveFileDialog = New SaveFileDialog
        ' These values match the DefaultValue attributes on the forwarding properties below, so
        ' the designer only writes out settings that differ from them.
        With _SaveFileDialog
            .AddExtension = True
            .CheckFileExists = False
            .CheckPathExists = True
            .CreatePrompt = True
            .DefaultExt = "TXT"
            .DereferenceLinks = True
            .ShowHelp = False
            .Title = "Select Output File"
            .Filter = "Text Files (*.TXT;*.NFO;*.ME)|*.TXT;*.NFO;*.ME|All Files (*.*)|*.*"
            .FilterIndex = 1
            .OverwritePrompt = True
            .RestoreDirectory = True
            .InitialDirectory = FileIO.SpecialDirectories.Desktop
            .SupportMultiDottedExtensions = True
        End With
        ' Created here but only attached to a form in OnParentChanged, once a parent exists.
        _button = New Button

    End Sub

#End Region

#Region " File dialog properties "
    <Category("File Dialog"), DefaultValue(True)>
    Property AddExtension() As Boolean
        Get
            Return _SaveFileDialog.AddExtension
        End Get
        Set(ByVal Value As Boolean)
            _SaveFileDialog.AddExtension = Value
        End Set
    End Property

    <Category("File Dialog"), DefaultValue(False)>
    Property CheckFileExists() As Boolean
        Get
            Return _SaveFileDialog.CheckFileExists
        End Get
        Set(ByVal Value As Boolean)
            _SaveFileDialog.CheckFileExists = Value
        End Set
    End Property

    <Category("File Dialog"), DefaultValue(True)>
    Property CreatePrompt() As Boolean
        Get
            Return _SaveFileDialog.CreatePrompt
        End Get
        Set(ByVal Value As Boolean)
            _SaveFileDialog.CreatePrompt = Value
        End Set
    End Property

    <Category("File Dialog"), DefaultValue(True)>
    Property CheckPathExists() As Boolean
        Get
            Return _SaveFileDialog.CheckPathExists
        End Get
        Set(ByVal Value As Boolean)
            _SaveFileDialog.CheckPathExists = Value
        End Set
    End Property

    <Category("File Dialog"), DefaultValue("TXT")>
    Property DefaultExt() As String
        Get
            Return _SaveFileDialog.DefaultExt
        End Get
        Set(ByVal Value As String)
            _SaveFileDialog.DefaultExt = Value
        End Set
    End Property

    <Category("File Dialog"), DefaultValue(True)>
    Property DeReferenceLinks() As Boolean
        Get
            Return _SaveFileDialog.DereferenceLinks
        End Get
        Set(ByVal Value As Boolean)
            _SaveFileDialog.DereferenceLinks = Value
        End Set
    End Property

    <Category("File Dialog")>
    Property FileName() As String
        Get
            Return _SaveFileDialog.FileName
        End Get
        Set(ByVal Value As String)
            _SaveFileDialog.FileName = Value
        End Set
    End Property

    <Category("File Dialog"), DefaultValue("Text Files (*.TXT;*.NFO;*.ME)|*.TXT;*.NFO;*.ME|All Files (*.*)|*.*")>
    Property Filter() As String
        Get
            Return _SaveFileDialog.Filter
        End Get
        Set(ByVal Value As String)
            _SaveFileDialog.Filter = Value
        End Set
    End Property

    <Category("File Dialog"), DefaultValue(1)>
    Property FilterIndex() As Integer
        Get
            Return _SaveFileDialog.FilterIndex
        End Get
        Set(ByVal Value As Integer)
            _SaveFileDialog.FilterIndex = Value
        End Set
    End Property

    <Category("File Dialog")>
    Property InitialDirectory() As String
        Get
            Return _SaveFileDialog.InitialDirectory
        End Get
        Set(ByVal Value As String)
            _SaveFileDialog.InitialDirectory = Value
        End Set
    End Property

    ''' <summary>
    ''' Found by the designer through the ShouldSerialize naming pattern; the Desktop default is a
    ''' runtime path and cannot be given in a DefaultValue attribute, so it is compared here
    ''' instead.
    ''' </summary>
    Private Function ShouldSerializeInitialDirectory() As Boolean
        Return InitialDirectory <> FileIO.SpecialDirectories.Desktop
    End Function

    ''' <summary>
    ''' Paired with ShouldSerializeInitialDirectory so the designer's Reset command restores the
    ''' Desktop folder.
    ''' </summary>
    Private Sub ResetInitialDirectory()
        InitialDirectory = FileIO.SpecialDirectories.Desktop
    End Sub

    <Category("File Dialog"), DefaultValue(True)>
    Property OverwritePrompt() As Boolean
        Get
            Return _SaveFileDialog.OverwritePrompt
        End Get
        Set(ByVal Value As Boolean)
            _SaveFileDialog.OverwritePrompt = Value
        End Set
    End Property

    <Category("File Dialog"), DefaultValue(True)>
    Property RestoreDirectory() As Boolean
        Get
            Return _SaveFileDialog.RestoreDirectory
        End Get
        Set(ByVal Value As Boolean)
            _SaveFileDialog.RestoreDirectory = Value
        End Set
    End Property

    <Category("File Dialog"), DefaultValue(False)>
    Property ShowHelp() As Boolean
        Get
            Return _SaveFileDialog.ShowHelp
        End Get
        Set(ByVal Value As Boolean)
            _SaveFileDialog.ShowHelp = Value
        End Set
    End Property

    <Category("File Dialog"), DefaultValue(True)>
    Property SupportMultiDottedExtensions() As Boolean
        Get
            Return _SaveFileDialog.SupportMultiDottedExtensions
        End Get

        Set(ByVal Value As Boolean)
            _SaveFileDialog.SupportMultiDottedExtensions = Value
        End Set
    End Property

    <Category("File Dialog")>
    Property FileDialogTag() As Object
        Get
            Return _SaveFileDialog.Tag
        End Get
        Set(ByVal Value As Object)
            _SaveFileDialog.Tag = Value
        End Set
    End Property

    <Category("File Dialog"), DefaultValue("Select Output File")>
    Property Title() As String
        Get
            Return _SaveFileDialog.Title
        End Get
        Set(ByVal Value As String)
            _SaveFileDialog.Title = Value
        End Set
    End Property

    <Category("File Dialog"), DefaultValue(True)>
    Property ValidateNames() As Boolean
        Get
            Return _SaveFileDialog.ValidateNames
        End Get
        Set(ByVal Value As Boolean)
            _SaveFileDialog.ValidateNames = Value
        End Set
    End Property
#End Region

#Region " Button properties "
    ''' <summary>
    ''' Each button property forwards to _button, and each setter does nothing while _button is
    ''' Nothing.
    ''' </summary>
    <Category("Button")>
    Property ButtonForeColor() As Color
        Get
            Return IIf(_button Is Nothing, Nothing, _button.ForeColor)
        End Get
        Set(ByVal Value As Color)
            If _button IsNot Nothing Then
                _button.ForeColor = Value
            End If
        End Set
    End Property
    <Category("Button")>
    Property ButtonBackColor() As Color
        Get
            Return IIf(_button Is Nothing, Nothing, _button.BackColor)
        End Get
        Set(ByVal Value As Color)
            If _button IsNot Nothing Then
                _button.BackColor = Value
            End If
        End Set
    End Property

    <Category("Button")>
    Property ButtonFont() As Font
        Get
            Return IIf(_button Is Nothing, Nothing, _button.Font)
        End Get
        Set(ByVal Value As Font)
            If _button IsNot Nothing Then
                _button.Font = Value
            End If
        End Set
    End Property

    <Category("Button")>
    Property ButtonFlatAppearance() As System.Windows.Forms.FlatStyle
        Get
            Return IIf(_button Is Nothing, Nothing, _button.FlatStyle)
        End Get
        Set(ByVal Value As System.Windows.Forms.FlatStyle)
            If _button IsNot Nothing Then
                _button.FlatStyle = Value
            End If
        End Set
    End Property

    <Category("Button")>
    Property ButtonTextAlign() As System.Drawing.ContentAlignment
        Get
            Return IIf(_button Is Nothing, Nothing, _button.TextAlign)
        End Get
        Set(ByVal Value As System.Drawing.ContentAlignment)
            If _button IsNot Nothing Then
                _button.TextAlign = Value
            End If
        End Set
    End Property
#End Region

    Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
        ' The button must be taken off the old parent first; as a sibling rather than a child it
        ' would otherwise stay on the previous container.
        If _button IsNot Nothing AndAlso _button.Parent IsNot Nothing Then
            _button.Parent.Controls.Remove(_button)
        End If
        If Parent IsNot Nothing Then
            Parent.Controls.Add(_button)
            ' Removing before adding keeps exactly one Click subscription however often the parent
            ' changes; RemoveHandler on a handler not yet attached does nothing.
            RemoveHandler _button.Click, AddressOf OnButtonClick
            AddHandler _button.Click, AddressOf OnButtonClick
            setControlsPosition()
        End If
        MyBase.OnParentChanged(e)
    End Sub

    ''' <summary>
    ''' The button is placed in parent coordinates from this control's Left, Top, Width and Height,
    ''' so any move must lay it out again.
    ''' </summary>
    Protected Overrides Sub OnLocationChanged(ByVal e As System.EventArgs)
        setControlsPosition()
        MyBase.OnLocationChanged(e)
    End Sub

    ''' <summary>
    ''' Same reason as OnLocationChanged: a change in width or height shifts the button's left edge
    ''' and height.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        setControlsPosition()
        MyBase.OnResize(e)
    End Sub

    ''' <summary>
    ''' The sibling button does not inherit this control's visibility, so it is copied across.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        _button.Visible = Visible
    End Sub

    Protected Overrides Sub setControlsPosition()
        MyBase.setControlsPosition()
        If _button IsNot Nothing Then
            _button.Text = _buttonText
            ' The button starts at this control's right edge plus _offset, top-aligned and at the
            ' same height, so the two sit in one row.
            _button.Left = Left + Width + _offset
            _button.Top = Top

            _button.Height = Height
            _button.Cursor = Cursors.Hand

            ' Width is the measured caption plus 15 pixels; for example, a caption measuring 8.4
            ' pixels is converted to 8, giving a width of 23.
            Dim g As Graphics = CreateGraphics()
            _button.Width = CType(g.MeasureString(_buttonText, _button.Font).Width, Integer) + 15
            g.Dispose()

            _button.Visible = Visible
        End If
    End Sub

    ''' <summary>
    ''' Raises LabeledButtonClick before the dialog opens, then runs the dialog and updates Text
    ''' from the result.
    ''' </summary>
    Protected Overridable Sub OnButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent LabeledButtonClick(sender, e)

        ' The invalid-character test runs before GetDirectoryName, which rejects such characters.
        ' A bare name like "out.txt" has an empty directory part and fails Directory.Exists, so
        ' the dialog keeps its previous folder. For example, Text "C:\logs\run.txt" seeds the
        ' folder "C:\logs" and the name "run.txt".
        If Text <> "" AndAlso Text.IndexOfAny(IO.Path.GetInvalidPathChars()) = -1 AndAlso IO.Directory.Exists(IO.Path.GetDirectoryName(Text)) Then
            _SaveFileDialog.InitialDirectory = IO.Path.GetDirectoryName(Text)
            _SaveFileDialog.FileName = IO.Path.GetFileName(Text)
        End If
        If _SaveFileDialog.ShowDialog = DialogResult.OK Then
            Dim FullFilename As String = ""
            Dim bFileChanged As Boolean = False

            ' Several names would be joined as quoted entries separated by "; ", for example
            ' "a.txt"; "b.txt".
            If _SaveFileDialog.FileNames.Length > 1 Then
                FullFilename = """" & Join(_SaveFileDialog.FileNames, """; """) & """"
            Else
                FullFilename = _SaveFileDialog.FileName
            End If

            ' The comparison has to happen before Text is overwritten, because afterwards the two
            ' are equal; picking the same file again therefore raises no FileSelected.
            If FullFilename <> Text Then
                bFileChanged = True
            End If

            Text = FullFilename

            If bFileChanged = True Then RaiseEvent FileSelected(Me, EventArgs.Empty)
        End If
    End Sub

#Region " FormatFileSize() - Function to convert bytes to readable file sizes with individualized units"
    ''' <summary>
    ''' Builds an en-US culture whose default decimal digit count is NumDigits; the "F" format
    ''' specifier uses that count when no precision is given.
    ''' </summary>
    Private Shared Function SetCultureInfo(ByVal NumDigits As Integer) As System.Globalization.CultureInfo


        'Set up the formating info
        Dim vUSFormat As New Globalization.CultureInfo("en-US")
        vUSFormat.NumberFormat.NumberDecimalDigits = NumDigits
        vUSFormat.NumberFormat.NumberDecimalSeparator = "."
        vUSFormat.NumberFormat.NumberGroupSeparator = ","

        Return vUSFormat

    End Function

    Private Shared Function USStringRound(ByVal Value As Single, ByVal numdigits As Integer) As String
        Dim myci As Globalization.CultureInfo = New Globalization.CultureInfo("en-US", False)

        ' Formats to NumDigits decimals, then parses back with a plain en-US culture; both use "."
        ' as the separator, so the round trip does not depend on the machine's culture.
        Dim fa As Single = Single.Parse(Value.ToString("F", SetCultureInfo(numdigits)), myci)

        ' The final ToString uses the shortest form, which drops trailing zeros; for example,
        ' "1.50" becomes "1.5".
        Return Math.Round(fa, numdigits).ToString(myci)
    End Function

    ''' <summary>
    ''' KB steps by 1,024, but MB and GB step by 1,024,000 and 1,024,000,000, and every threshold is
    ''' strictly greater-than. Examples: 1024 gives "1024 B"; 1536 gives 1536/1024 = 1.5, shown as
    ''' "1.5 KB"; 2,048,000 gives 2048000/1024000 = 2, shown as "2 MB".
    ''' </summary>
    Public Shared Function FormatFileSize(ByVal iSize As Integer) As String
        Dim sIntSize As String

        Dim fSize As Double = iSize
        sIntSize = ""

        If fSize > 1024000000.0 Then
            'Gebytes
            sIntSize = USStringRound(fSize / 1024000000.0, 2) & " GB"
        ElseIf fSize > 1024000.0 Then
            'Megabytes
            sIntSize = USStringRound(fSize / 1024000.0, 2) & " MB"
        ElseIf fSize > 1024 Then
            'Kilobytes
            sIntSize = USStringRound(fSize / (1024), 2) & " KB"
        Else
            ' Counts of 1024 or less, including zero and negative values, are printed unrounded
            ' with a " B" suffix, for example "-5 B".
            sIntSize = fSize & " B"
        End If

        Return sIntSize
    End Function
#End Region



End Class
