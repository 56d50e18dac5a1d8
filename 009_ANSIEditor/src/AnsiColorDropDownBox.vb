' Owner-drawn combo box that lists ANSI-style colours, each item drawn with a colour swatch beside
' its text, and raises SelectedColorChanged with the chosen index, name and Color. Fill rebuilds
' the item list and the AnsCols lookup table from three inputs: the default 16-colour foreground
' set, the 8-colour background set, or a caller-supplied palette. The drawing and selection
' handlers both map an item back to its Color through that table, so the items and the table must
' always be rebuilt together. Changing isBackColors or customPal calls Fill again.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Public Class AnsiColorDropDownBox
    Inherits ComboBox

    ''' <summary>
    ''' Selects the 8-entry background set instead of the 16-entry foreground set; ignored while a
    ''' custom palette is in use.
    ''' </summary>
    Protected _isBackColors As Boolean = False
    ''' <summary>
    ''' Lookup table from hex-digit key to Color, replaced by every Fill, so an instance assigned
    ''' through oAnsCols lasts only until the next rebuild.
    ''' </summary>
    Protected _oAnsCols As AnsCols = Nothing
    ''' <summary>
    ''' When set and non-empty, items become RGB strings from this palette instead of enum names.
    ''' </summary>
    Protected _customPal As Color() = Nothing

    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.NotifyParentProperty(True)> _
    <System.ComponentModel.DefaultValue(False)> _
    <System.ComponentModel.ParenthesizePropertyName(True)> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    Public _
    Property isBackColors As Boolean
        Set(value As Boolean)
            ' Rebuilds only on an actual change, so reassigning the same value keeps the current
            ' items.
            If value.Equals(_isBackColors) = False Then
                _isBackColors = value
                Fill()
                Invalidate()
            End If
        End Set
        Get
            Return _isBackColors
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
    <System.ComponentModel.NotifyParentProperty(True)> _
    <System.ComponentModel.ParenthesizePropertyName(False)> _
    Public _
    Property customPal As Color()
        Set(ByVal value As Color())
            ' Rebuilds on every assignment, even of the same array; Nothing or an empty array
            ' falls back to the built-in colours.
            _customPal = value
            Fill()
            Invalidate()
        End Set
        Get
            Return _customPal
        End Get
    End Property


    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Property oAnsCols As AnsCols
        Get
            Return _oAnsCols
        End Get
        Set(value As AnsCols)
            _oAnsCols = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Shadows ReadOnly Property Items As ComboBox.ObjectCollection
        Get
            ' Hidden from the designer so it does not serialize item lists that Fill generates at
            ' run time.
            Return MyBase.Items
        End Get
    End Property



    ''' <summary>
    ''' bteCol is the item index; strCol is the item text with underscores turned into spaces.
    ''' </summary>
    Public Event SelectedColorChanged(Sender As Object, bteCol As Short, strCol As String, col As Color)

    Public Sub New()
        Me.New(False, Nothing)
    End Sub

    Public Sub New(ByVal isbk As Boolean)
        Me.New(isbk, Nothing)
    End Sub

    Public Sub New(ByVal isbk As Boolean, pal As Color())
        Me.SuspendLayout()
        _isBackColors = isbk
        _customPal = pal
        ' OwnerDrawFixed is what makes DrawItem fire, and DropDownList stops free text that could
        ' not be mapped to a colour.
        Me.DrawMode = DrawMode.OwnerDrawFixed
        Me.DropDownStyle = ComboBoxStyle.DropDownList
        Me.FormattingEnabled = True
        Me.Size = New System.Drawing.Size(145, 21)
        Me.Cursor = Cursors.Hand
        Me.Sorted = False
        Me.ResumeLayout(False)
        Fill()
        Invalidate()
    End Sub

    ''' <summary>
    ''' Hashtable keyed by hex-digit strings, so the drawing code can find a colour from an enum
    ''' value or an item index.
    ''' </summary>
    Class AnsCols
        Inherits Hashtable
        Public Sub New(pal As Color())
            For i As Integer = 0 To pal.Length - 1
                ' Keys are at least two uppercase hex digits: index 10 gives "0A", and index 256
                ' gives "100".
                Dim k As String = Hex(i).ToUpper().PadLeft(2, "0"c)
                ' Stops at the first colour already present, so the table and the item list can be
                ' shorter than pal.
                If Me.ContainsValue(pal(i)) Then Exit For
                Me.Add(k, pal(i))
            Next
        End Sub

        ''' <summary>
        ''' Built-in keys are single hex digits "0" to "F", matching Hex of the AnsiColors values.
        ''' </summary>
        Public Sub New(Optional bIsBack As Boolean = False)
            Me.Add("0", Color.FromArgb(255, 0, 0, 0))
            Me.Add("1", Color.FromArgb(255, 0, 0, 170))
            Me.Add("2", Color.FromArgb(255, 0, 170, 0))
            Me.Add("3", Color.FromArgb(255, 0, 170, 170))
            Me.Add("4", Color.FromArgb(255, 170, 0, 0))
            Me.Add("5", Color.FromArgb(255, 170, 0, 170))
            Me.Add("6", Color.FromArgb(255, 170, 85, 0))
            Me.Add("7", Color.FromArgb(255, 170, 170, 170))
            ' Background mode keeps only the first eight entries, "0" to "7".
            If bIsBack = True Then Exit Sub
            Me.Add("8", Color.FromArgb(255, 85, 85, 85))
            Me.Add("9", Color.FromArgb(255, 85, 85, 255))
            Me.Add("A", Color.FromArgb(255, 85, 255, 85))
            Me.Add("B", Color.FromArgb(255, 85, 255, 255))
            Me.Add("C", Color.FromArgb(255, 255, 85, 85))
            Me.Add("D", Color.FromArgb(255, 255, 85, 255))
            Me.Add("E", Color.FromArgb(255, 255, 255, 85))
            Me.Add("F", Color.FromArgb(255, 255, 255, 255))
            Exit Sub
        End Sub

        Public Function toStringArray() As String()
            Dim oCol As Color
            Dim ls As New List(Of String)
            Dim keys As New List(Of String)
            For Each k As Object In Me.Keys
                keys.Add(CStr(k))
            Next
            ' Orders keys by length first and then ordinally, because Hashtable enumeration has no
            ' order; this gives "09" before "0A" and "FF" before "100", so item i lines up with
            ' key Hex(i).
            keys.Sort(Function(a As String, b As String) If(a.Length <> b.Length, a.Length.CompareTo(b.Length), String.CompareOrdinal(a, b)))
            For Each k As String In keys
                oCol = Me(k)
                ls.Add("R:" & oCol.R.ToString() & ", G:" & oCol.G.ToString() & ", B:" & oCol.B.ToString())
            Next
            Return ls.ToArray()
        End Function
    End Class

    ''' <summary>
    ''' Clears the items and rebuilds them with a matching AnsCols table, then attaches the event
    ''' handlers.
    ''' </summary>
    Private Sub Fill()
        Me.SuspendLayout()
        ' Handlers are detached only when items already exist, so a rebuild does not attach them a
        ' second time.
        If Me.Items.Count > 0 Then
            Try
                RemoveHandler Me.DrawItem, AddressOf comboNamedColorDrawItem
                RemoveHandler Me.SelectedIndexChanged, AddressOf comboNamedColorSelectedIndexChanged
                RemoveHandler Me.MouseHover, AddressOf me_MouseHover
                RemoveHandler Me.MouseLeave, AddressOf Me_MouseLeave
            Catch ex As Exception

            End Try
            Me.Items.Clear()
        End If
        If _customPal IsNot Nothing Then
            If (IsArray(_customPal) = False) Then
                _customPal = Nothing
            ElseIf (_customPal.Length = 0) Then
                _customPal = Nothing
            End If
        End If
        ' An empty palette was reset to Nothing above, so it falls through to the built-in table
        ' here.
        If _customPal Is Nothing Then
            _oAnsCols = New AnsiColorDropDownBox.AnsCols(_isBackColors)
        Else
            _oAnsCols = New AnsiColorDropDownBox.AnsCols(_customPal)
        End If
        If _customPal Is Nothing Then
            If _isBackColors = False Then
                ' Item text is the enum names, which the drawing code later parses back to their
                ' numeric value.
                Me.Items.AddRange([Enum].GetNames(GetType(AnsiColors)))
                If Me.SelectedIndex > 15 Then
                    Me.SelectedIndex = 7
                End If
            Else
                Me.[Items].AddRange([Enum].GetNames(GetType(AnsiColorsBack)))
                If Me.SelectedIndex > 7 Then
                    Me.SelectedIndex = 0
                End If
            End If
        Else
            ' Items come in key order, so an item's index can be turned back into its key.
            Me.[Items].AddRange(_oAnsCols.toStringArray())
            If Me.SelectedIndex > _customPal.Length - 1 Then
                Me.SelectedIndex = 0
            End If
        End If
        AddHandler Me.DrawItem, AddressOf comboNamedColorDrawItem
        AddHandler Me.SelectedIndexChanged, AddressOf comboNamedColorSelectedIndexChanged
        AddHandler Me.MouseHover, AddressOf me_MouseHover
        AddHandler Me.MouseLeave, AddressOf Me_MouseLeave
        Me.ResumeLayout(False)
    End Sub

    Private Sub me_MouseHover(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub Me_MouseLeave(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills a 16-pixel swatch inset by 2 pixels, outlines it, and then draws the item text 20
    ''' pixels to the right.
    ''' </summary>
    Private Sub comboNamedColorDrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs)
        Dim index As Integer = e.Index
        e.DrawBackground()
        sender.cursor = Cursors.Hand
        If index <> -1 Then
            Dim colorName As String = Me.Items(index).ToString()
            Dim bounds As Rectangle = e.Bounds
            Dim swatchArea As Rectangle = e.Bounds
            swatchArea.X += 2
            swatchArea.Y += 2
            swatchArea.Width = 16
            swatchArea.Height -= 4
            Dim swatchColor As Color
            If _customPal Is Nothing Then
                ' Works for both built-in sets because AnsiColorsBack names repeat the first eight
                ' AnsiColors names and values: "Dark_Cyan" parses to 3, which gives key "3".
                swatchColor = oAnsCols(Hex(CInt([System].Enum.Parse(GetType(AnsiColors), colorName))).ToString().ToUpper())
            Else
                ' Custom items have no name to parse, so the key is rebuilt from the index: index
                ' 5 gives "05".
                Dim sKey As String = Hex(index).ToUpper.PadLeft(2, "0"c)
                swatchColor = oAnsCols(sKey)
            End If
            Using b As New SolidBrush(swatchColor)
                e.Graphics.FillRectangle(b, swatchArea)
            End Using
            e.Graphics.DrawRectangle(System.Drawing.SystemPens.ControlDarkDark, swatchArea)
            bounds.X += 20
            bounds.Width -= 20
            Dim textBrush As Brush
            ' The text colour follows the selection state so that it stays readable on the
            ' highlight background drawn by DrawBackground.
            If ((e.State And System.Windows.Forms.DrawItemState.Selected) = System.Windows.Forms.DrawItemState.Selected) Then
                textBrush = System.Drawing.SystemBrushes.HighlightText
            Else
                textBrush = System.Drawing.SystemBrushes.ControlText
            End If

            e.Graphics.DrawString(colorName, e.Font, textBrush, bounds)
        End If
        ' The focus rectangle is drawn even for index -1, so the edit area still shows keyboard
        ' focus.
        If ((e.State And System.Windows.Forms.DrawItemState.Focus) = System.Windows.Forms.DrawItemState.Focus) Then
            e.DrawFocusRectangle()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the colour the same way as the drawing code and raises SelectedColorChanged only
    ''' when an item is actually selected.
    ''' </summary>
    Private Sub comboNamedColorSelectedIndexChanged(sender As Object, e As EventArgs)
        Dim ind As Integer = Me.SelectedIndex
        Dim selColor As Color
        If ind >= 0 Then
            Dim colorName As String = Me.Items(ind).ToString()
            If _customPal Is Nothing Then
                selColor = oAnsCols(Hex(CInt([System].Enum.Parse(GetType(AnsiColors), colorName))).ToString().ToUpper())
            Else
                Dim sKey As String = Hex(ind).ToUpper.PadLeft(2, "0"c)
                selColor = oAnsCols(sKey)
            End If
            ' Custom items hold no underscores, so their text passes through unchanged.
            RaiseEvent SelectedColorChanged(Me, CShort(ind), colorName.Replace("_", " "), selColor)
        End If
    End Sub

    <Serializable()>
    Public Enum AnsiColors As Integer
        ''' <summary>
        ''' Values 0 to 15 become the single-digit hex keys of the default table, for example Yellow
        ''' = 14 gives "E".
        ''' </summary>
        Black = 0
        Dark_Blue
        Dark_Green
        Dark_Cyan
        Dark_Red
        Dark_Magenta
        Brown
        Gray
        Dark_Gray
        Blue
        Green
        Cyan
        Red
        Magenta
        Yellow
        White
    End Enum

    <Serializable()>
    Public Enum AnsiColorsBack As Integer
        ''' <summary>
        ''' Declared in the same order and with the same values as the first eight AnsiColors
        ''' members.
        ''' </summary>
        Black = 0
        Dark_Blue
        Dark_Green
        Dark_Cyan
        Dark_Red
        Dark_Magenta
        Brown
        Gray
    End Enum

End Class
