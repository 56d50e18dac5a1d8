Option Explicit On
Imports System.Drawing
Imports System.Runtime.Serialization

''' <summary>
'''  This class is used to hold one uper kind of display ScreenChars
''' </summary>
''' <remarks></remarks>
<Serializable()> Public Class ScreenChar
    Implements IScreenChar
    Implements ISerializable
    ''' <summary>
    ''' Raised only when a value actually changed. It fires after the backup is taken and the new
    ''' values are stored.
    ''' </summary>
    Public Event Changed(ByVal sender As IScreenChar) Implements IScreenChar.Changed


#Region "Register: FC BC DC BL Rev isFG image Changed"

    Private _ForeColor As Integer = 7
    Private _BackColor As Integer = 0
    Private _DosChar As Byte = 32
    <NonSerialized()> Private _BackupDosChar As Byte = 32
    <NonSerialized()> Private _BackupForeColor As Integer = 7
    <NonSerialized()> Private _BackupBackColor As Integer = 0
    <NonSerialized()> Private _BackupBlink As Boolean = False
    <NonSerialized()> Private _hasChanged As Boolean = False

    Private _Blink As Boolean = False
    <NonSerialized()> Private _Reversed As Boolean = False
    <NonSerialized()> Private _image As Bitmap = Nothing

    Public ReadOnly Property hasChanged As Boolean Implements IScreenChar.hasChanged
        Get
            Return _hasChanged
        End Get
    End Property

    Public ReadOnly Property ForeColor(Optional ByVal blinkon As Boolean = False) As Integer Implements IScreenChar.ForeColor
        Get
            ' While blinking and blinkon is True the background colour is returned, so in the
            ' blink-off phase the glyph is drawn in its own background colour and disappears.
            If _Blink And blinkon Then Return _BackColor
            Return _ForeColor
        End Get
    End Property
    Public ReadOnly Property BackColor As Integer Implements IScreenChar.BackColor
        Get
            Return _BackColor
        End Get
    End Property
    Public ReadOnly Property DosChar As Byte Implements IScreenChar.DosChar
        Get
            Return _DosChar
        End Get
    End Property
    Public ReadOnly Property BackupDosChar As Byte Implements IScreenChar.BackupDosChar
        Get
            Return _BackupDosChar
        End Get
    End Property
    Public ReadOnly Property BackupForeColor As Integer Implements IScreenChar.BackupForeColor
        Get
            Return _BackupForeColor
        End Get
    End Property
    Public ReadOnly Property BackupBackColor As Integer Implements IScreenChar.BackupBackColor
        Get
            Return _BackupBackColor
        End Get
    End Property
    Public ReadOnly Property BackupBlink As Boolean Implements IScreenChar.BackupBlink
        Get
            Return _BackupBlink
        End Get
    End Property
    Public Property Blink As Boolean Implements IScreenChar.Blink
        Get
            Return _Blink
        End Get
        Set(ByVal value As Boolean)
            _Blink = value
        End Set
    End Property
    Public Property Reversed As Boolean Implements IScreenChar.Reversed
        Get
            Return _Reversed
        End Get
        Set(ByVal value As Boolean)
            _Reversed = value
        End Set
    End Property
    Public Property image As Bitmap Implements IScreenChar.image
        Get
            Return _image
        End Get
        Set(ByVal value As Bitmap)
            _image = value
        End Set
    End Property

#End Region

#Region "Constructors"
    Public Sub New()
        _ForeColor = 7
        _BackColor = 0
        _Blink = False
        _DosChar = 32
        _Reversed = False
        _image = Nothing
    End Sub

    ''' <summary>
    ''' This copies the visible state only. The new cell has no backup, hasChanged is False and the
    ''' image is empty.
    ''' </summary>
    Public Sub New(ByVal scr As ScreenChar)
        _DosChar = scr.DosChar
        _ForeColor = scr.ForeColor
        _BackColor = scr.BackColor
        _Blink = scr.Blink
        _Reversed = scr.Reversed
        _image = Nothing
    End Sub
    Public Sub New(ByVal c As Byte, ByVal fc As Byte, Optional ByVal bc As Byte = 0, Optional ByVal bl As Boolean = False, Optional rev As Boolean = False)
        _DosChar = c
        _ForeColor = fc
        _BackColor = bc
        _Blink = bl
        _Reversed = rev
        _image = Nothing
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Only one level of history is kept: each change overwrites the previous backup. Reversed is
    ''' not backed up, so it cannot be restored from here.
    ''' </summary>
    Private Sub Backup()
        _BackupDosChar = _DosChar
        _BackupForeColor = _ForeColor
        _BackupBackColor = _BackColor
        _BackupBlink = _Blink
        ' Stays True only until the next Update, Reset or Clone that changes nothing.
        ' ScreenCharObject relies on this flag to choose between backup and current values.
        _hasChanged = True
    End Sub

    Public Sub Update(ByVal c As Byte) Implements IScreenChar.Update
        If Not _DosChar.Equals(c) Then
            Backup()
            _DosChar = c
            ' The image is cleared on every content change so that a bitmap for the old content is
            ' not kept.
            _image = Nothing
            RaiseEvent Changed(Me)
        Else
            ' After a no-op call the backup fields are stale, and hasChanged False tells readers
            ' to ignore them.
            _hasChanged = False
        End If
    End Sub

    Public Sub Update(ByVal fc As Integer, ByVal bc As Integer) Implements IScreenChar.Update
        ' Or is not short-circuited, so every field is compared. A difference in either colour
        ' counts as a change.
        If Not _ForeColor.Equals(fc) Or Not _BackColor.Equals(bc) Then
            Backup()
            _ForeColor = fc
            _BackColor = bc
            _image = Nothing
            RaiseEvent Changed(Me)
        Else
            _hasChanged = False
        End If
    End Sub

    Public Sub Update(ByVal c As Byte, ByVal fc As Integer, ByVal bc As Integer) Implements IScreenChar.Update
        If Not _DosChar.Equals(c) Or Not _ForeColor.Equals(fc) Or Not _BackColor.Equals(bc) Then
            Backup()
            _DosChar = c
            _ForeColor = fc
            _BackColor = bc
            _image = Nothing
            RaiseEvent Changed(Me)
        Else
            _hasChanged = False
        End If
    End Sub
    Public Sub Update(c As Byte, fc As Integer, bc As Integer, bl As Boolean) Implements IScreenChar.Update
        If Not _DosChar.Equals(c) Or Not _ForeColor.Equals(fc) Or Not _BackColor.Equals(bc) Or Not _Blink.Equals(bl) Then
            Backup()
            _DosChar = c
            _ForeColor = fc
            _BackColor = bc
            _Blink = bl
            _image = Nothing
            RaiseEvent Changed(Me)
        Else
            _hasChanged = False
        End If
    End Sub
    Public Sub Reset() Implements IScreenChar.Reset
        ' The strict test is used so that a blank cell with a non-default foreground is still
        ' reset to 7 on 0.
        If Not isInit(True) Then
            Backup()
            _ForeColor = 7
            _BackColor = 0
            _Blink = False
            _DosChar = 32
            _Reversed = False
            _image = Nothing
            RaiseEvent Changed(Me)
        Else
            _hasChanged = False
        End If

    End Sub

    Public Sub Clone(ByVal sc As IScreenChar) Implements IScreenChar.Clone
        ' Reversed is not compared. A source that differs only in Reversed is treated as
        ' unchanged, and Reversed is then not copied.
        If Not _BackColor = sc.BackColor Or Not _ForeColor = sc.ForeColor Or Not _DosChar = sc.DosChar Or Not _Blink = sc.Blink Then
            Backup()
            _BackColor = sc.BackColor
            _ForeColor = sc.ForeColor
            _DosChar = sc.DosChar
            _Blink = sc.Blink
            ' Reversed is copied along with the other fields, but it is neither backed up nor
            ' serialized.
            _Reversed = sc.Reversed
            _image = Nothing
            RaiseEvent Changed(Me)
        Else
            _hasChanged = False
        End If
    End Sub

    Public Function isInit(Optional ByVal bStrict As Boolean = False) As Boolean Implements IScreenChar.isInit
        If bStrict Then
            ' The strict check also requires foreground 7, which is the exact default state.
            If (_DosChar = 32 Or _DosChar = GlobalSupport.GlobalSupport_Variables.EndMarker) And _ForeColor = 7 And _BackColor = 0 And _Blink = False And _Reversed = False Then Return True
            Return False
        End If
        ' The loose check ignores the foreground, because a space or the end marker shows no
        ' glyph. A blank cell with any foreground therefore counts as empty.
        If (_DosChar = 32 Or _DosChar = GlobalSupport.GlobalSupport_Variables.EndMarker) And _BackColor = 0 And _Blink = False And _Reversed = False Then Return True
        Return False
    End Function
    Public Function toPCB(Optional ByVal previousSC As Object = Nothing) As String Implements IScreenChar.toPCB
        Dim iTmpFC As Integer
        Dim iTmpBC As Integer
        Dim cPrevFC As Integer
        Dim cPrevBC As Integer
        Dim tempcolor As String = ""
        iTmpFC = _ForeColor
        iTmpBC = _BackColor
        ' Backgrounds 8 to 15 are folded onto 0 to 7, because an @X code carries one background
        ' digit. For example, BC 12 with FC 14 gives "@X4E".
        If iTmpBC > 7 Then iTmpBC -= 8
        cPrevFC = 7
        cPrevBC = 0

        ' A Boolean argument forces a full colour code no matter what it holds. This is used where
        ' no previous state can be assumed.
        If Not previousSC Is Nothing AndAlso TypeOf (previousSC) Is Boolean Then
            tempcolor += String.Format("@X{0}{1}", iTmpBC, Hex(iTmpFC).ToString.ToUpper)
        Else
            ' previousSC is typed Object, so the members below are late-bound. They are read only
            ' after the type check confirms a ScreenChar.
            If Not previousSC Is Nothing AndAlso TypeOf previousSC Is ScreenChar Then
                cPrevFC = previousSC.ForeColor
                cPrevBC = previousSC.BackColor
                If cPrevBC > 7 Then cPrevBC -= 8
            End If

            ' With no previous cell the comparison is against 7 on 0. A first character in default
            ' colours therefore gets no code.
            If Not iTmpBC = cPrevBC Or Not iTmpFC = cPrevFC Then
                tempcolor += String.Format("@X{0}{1}", iTmpBC, Hex(iTmpFC).ToString.ToUpper)
            End If
        End If
        tempcolor += Chr(DosChar)

        Return tempcolor
    End Function

    Public Function toANSI(Optional ByVal previousSC As Object = Nothing) As String Implements IScreenChar.toANSI

        'Add return string
        Dim colorstr As String = ""
        Dim iTmpFC, iTmpBC As Integer
        Dim Blk As Byte

        iTmpFC = _ForeColor
        iTmpBC = _BackColor
        ' A bright foreground (8 to 15) becomes SGR 1 (bold) plus the base colour 0 to 7. For
        ' example, FC 12 gives Blk 1 and colour index 4.
        Blk = CByte(IIf(iTmpFC > 7, 1, 0))
        If Blk = 1 Then iTmpFC -= 8

        Dim bl As Byte = CByte(IIf(Blink, 5, 0))

        ' A bright background is sent as SGR 5 (blink) plus base colour 0 to 7. A bright
        ' background and a real blink therefore produce the same output.
        If iTmpBC > 7 Then
            bl = 5
            iTmpBC -= 8
        End If

        Dim cPrevFC, cPrevBC As Integer
        Dim cPrevBlk As Byte
        Dim cPreBL As Byte

        cPrevFC = 7
        cPrevBC = 0
        cPrevBlk = 0
        cPreBL = 0
        Dim divider As String = ""


        If Not previousSC Is Nothing AndAlso TypeOf (previousSC) Is Boolean Then
            ' The forced full form is ESC[ then bold;blink;fg;bg then m. For example, FC 12 and BC
            ' 9 give bold 1, blink 5, and the table entries for 4 and 1.
            colorstr = String.Format("{0}{1};{2};{3};{4}m", Chr(27) & "[", Blk.ToString(), bl.ToString(), GlobalSupport.GlobalSupport_Variables.AnsiForeColors(iTmpFC).ToString(), GlobalSupport.GlobalSupport_Variables.AnsiBackColors(iTmpBC).ToString())
        Else
            If Not previousSC Is Nothing AndAlso TypeOf previousSC Is ScreenChar Then
                cPrevFC = previousSC.ForeColor
                cPrevBC = previousSC.BackColor
                ' The previous cell is normalised in the same way as this one, so the comparisons
                ' below use the same 0 to 7 colour range.
                cPrevBlk = CByte(IIf(cPrevFC > 7, 1, 0))
                If cPrevBlk = 1 Then cPrevFC -= 8
                cPreBL = CByte(IIf(previousSC.Blink, 5, 0))
                If cPrevBC > 7 Then
                    cPreBL = 5
                    cPrevBC -= 8
                End If
            End If

            ' A space on black shows no foreground. Treating the foreground as unchanged here
            ' avoids sending a colour code for invisible text.
            If DosChar = 32 And iTmpBC = 0 Then
                cPrevFC = iTmpFC
            End If

            ' Nothing is sent when colour, bold and blink all match the previous cell. Only the
            ' character follows.
            If Not iTmpFC = cPrevFC Or Not iTmpBC = cPrevBC Or Not Blk = cPrevBlk Or Not bl = cPreBL Then
                '    /* start the full string */
                colorstr = Chr(27) & "["
                ' When the target is the default 7 on 0 with no attributes, a single reset "0"
                ' replaces all the individual codes.
                If iTmpBC = 0 And iTmpFC = 7 And Blk = 0 And bl = 0 Then
                    '       /* lazy - needed because terminator.exe displays
                    '          first char in string incorrectly in "bright back" mode */
                    colorstr += divider
                    colorstr += "0"
                    divider = ";"
                Else
                    Dim bAdd As Boolean = False

                    ' SGR has no separate code to switch bold or blink off here, so turning either
                    ' off goes through a reset. A reset clears all attributes.
                    If Not Blk = cPrevBlk Or Not bl = cPreBL Then
                        If Not bl = cPreBL And Blk = cPrevBlk Then
                            '               // changed bl but not bg (can optimise by removing leading zero)
                            If bl = 0 Then
                                ' The reset comes first, so that it does not cancel the bold after
                                ' it; the colours are sent again after it.
                                colorstr += String.Format("{0}0;{1}", divider, Blk)
                                divider = ";"
                                bAdd = True
                            Else
                                colorstr += divider
                                colorstr += bl.ToString()
                                divider = ";"
                            End If
                        ElseIf (bl = cPreBL And Not Blk = cPrevBlk) Then
                            '               // changed bg but not bl (can optimise by removing leading zero)
                            colorstr += divider
                            colorstr += Blk.ToString()
                            divider = ";"

                            If Blk = 0 And Not bl = 0 Then
                                '                   // clear bg but not bl (swap them)
                                colorstr += divider
                                colorstr += bl.ToString()
                                divider = ";"
                                bAdd = True
                            ElseIf Blk = 0 AndAlso (Not iTmpFC = 7 Or Not iTmpBC = 0) Then
                                '                   // reset (sometimes clear bg if bg and bl)
                                bAdd = True
                            End If
                        ElseIf (Blk = 0 And bl = 0) Then
                            '               // clear bl and bg (sometimes clear bg if fg or bg set)
                            colorstr += divider
                            colorstr += "0"
                            divider = ";"

                            If Not iTmpFC = 7 Or Not iTmpBC = 0 Then
                                '                   // reset (clear bg if bg or fg set)
                                bAdd = True
                            End If
                        Else
                            '               // changed bg and bl
                            If Blk = 0 Or bl = 0 Then
                                ' One of them goes off: the reset comes first, then the one that
                                ' stays on (Blk + bl, as the other is 0) and the colours.
                                colorstr += String.Format("{0}0;{1}", divider, Blk + bl)
                                divider = ";"
                                bAdd = True
                            Else
                                colorstr += divider
                                colorstr += Blk.ToString()
                                divider = ";"
                                colorstr += divider
                                colorstr += bl.ToString()
                                divider = ";"
                            End If
                        End If
                    End If

                    ' A foreground code is written when the foreground changed or a reset was
                    ' issued earlier in this sequence.
                    If Not iTmpFC = cPrevFC Or bAdd Then
                        colorstr += divider
                        colorstr += GlobalSupport.GlobalSupport_Variables.AnsiForeColors(iTmpFC).ToString()
                        divider = ";"
                    End If
                    If Not iTmpBC = cPrevBC Or bAdd Then
                        colorstr += divider
                        colorstr += GlobalSupport.GlobalSupport_Variables.AnsiBackColors(iTmpBC).ToString()
                        divider = ";"
                    End If
                End If
                ' If no parameter was added, the lone ESC[ prefix is discarded and no escape
                ' sequence is emitted.
                If divider <> "" Then colorstr += "m" Else colorstr = ""
            End If
        End If

        ' The character is the code page 437 text of the byte, which the savers turn back into the
        ' same byte.
        colorstr += System.Text.Encoding.GetEncoding(437).GetString({DosChar})
        Return colorstr
    End Function

    Public Function toBytes() As Byte() Implements IScreenChar.toBytes
        ' This is a fixed 8-byte record: char, fore, back, blink, reversed, then three bytes that
        ' are always zero.
        Dim bytArr(7) As Byte
        bytArr(0) = _DosChar
        ' CByte throws an OverflowException for a colour outside 0 to 255.
        bytArr(1) = CByte(_ForeColor)
        bytArr(2) = CByte(_BackColor)
        bytArr(3) = CByte(IIf(_Blink, 1, 0))
        bytArr(4) = CByte(IIf(_Reversed, 1, 0))
        bytArr(5) = 0
        bytArr(6) = 0
        bytArr(7) = 0
        Return bytArr
    End Function

#End Region

#Region "Implements ISerializable"
    ''' <summary>
    ''' Only DC, FC, BC and BL are restored. Reversed, the image and the backup fields come back at
    ''' their defaults, and hasChanged is False.
    ''' </summary>
    Private Sub New(ByVal info As SerializationInfo, ByVal ctxt As StreamingContext)
        Me.New()
        _DosChar = info.GetByte("DC")
        _ForeColor = info.GetInt32("FC")
        _BackColor = info.GetInt32("BC")
        _Blink = info.GetBoolean("BL")
    End Sub

    <Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)> _
    Public Sub GetObjectData(ByVal info As SerializationInfo, _
    ByVal ctxt As StreamingContext) Implements ISerializable.GetObjectData
        ' These key names must match the ones read in the serialization constructor.
        info.AddValue("DC", _DosChar)
        info.AddValue("FC", _ForeColor)
        info.AddValue("BC", _BackColor)
        info.AddValue("BL", _Blink)
    End Sub
#End Region

#Region "ToString"
    Public Overrides Function ToString() As String
        Return String.Format("{0} ({1}) FC: {2} / BC: {3}{4}", Chr(DosChar), DosChar, ForeColor(), BackColor, If(Blink, " (Blink)", ""))
    End Function
#End Region

End Class

''' <summary>
'''  This class is used to hold an array or ScreenChars in structured memory
''' </summary>
''' <remarks></remarks>
<Serializable()> Public Class ScreenCharLine
    Inherits ArrayList
    Implements IDisposable
    Implements IScreenCharLine
    Implements ISerializable

    Private _ID As String = ""
    Public ReadOnly Property ID As String Implements IScreenCharLine.ID
        Get
            Return _ID
        End Get
    End Property
    ''' <summary>
    ''' Number of chars in line (Read Only Property)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property Count As Integer Implements IScreenCharLine.Count
        Get
            Return MyBase.Count
        End Get
    End Property

    ''' <summary>
    ''' The getter casts to ScreenChar, so an element of any other type throws an
    ''' InvalidCastException.
    ''' </summary>
    Public Overloads Overrides Property Item(ByVal index As Integer) As Object Implements IScreenCharLine.Item
        Get
            Return CType(MyBase.Item(index), ScreenChar)
        End Get
        Set(ByVal value As Object)
            ' Assigning into a filled slot copies the values into the existing cell through Clone.
            ' The cell keeps its identity, records a backup and raises Changed. Only an empty slot
            ' stores the given reference.
            If Not MyBase.Item(index) Is Nothing Then
                CType(MyBase.Item(index), ScreenChar).Clone(CType(value, ScreenChar))
            Else
                MyBase.Item(index) = CType(value, ScreenChar)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Get or set how many ScreenChars a line has. Setting room for storage of line chars do not increase Count.
    ''' </summary>
    ''' <value>[int32 Width] to set number of chars in line</value>
    ''' <returns>[int32 Width] is chars in line</returns>
    ''' <remarks>Setting room for storage of line chars do not increase Count.</remarks>
    Public Property Width As Integer Implements IScreenCharLine.Width
        Get
            Return MyBase.Count
        End Get
        Set(ByVal value As Integer)
            If Not value.Equals(MyBase.Count) Then
                ' Shrinking drops cells from the end. Growing appends default cells (space, 7 on
                ' 0).
                If value < MyBase.Count Then
                    MyBase.RemoveRange(value, MyBase.Count - value)
                    MyBase.TrimToSize()
                ElseIf value > MyBase.Count Then
                    ' Capacity is raised first so that the appends below do not reallocate.
                    MyBase.Capacity = value
                    For i As Integer = MyBase.Count To value - 1
                        MyBase.Add(New ScreenChar)
                    Next
                    MyBase.TrimToSize()
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setup a new ScreenChar object line of defined size
    ''' </summary>
    ''' <param name="iWidth">Size/Width/Height of table</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal iWidth As Integer)
        MyBase.New()
        _ID = Guid.NewGuid().ToString("N")
        MyBase.Capacity = iWidth
        If iWidth = 0 Then Exit Sub
        For i As Integer = 0 To iWidth - 1
            MyBase.Add(New ScreenChar)
        Next
    End Sub

    ''' <summary>
    ''' Setup a new ScreenChar object line, cloned from an array of ISceenChar
    ''' </summary>
    ''' <param name="arr"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal arr() As IScreenChar)
        MyBase.New()
        _ID = Guid.NewGuid().ToString("N")
        Dim iLen As Integer = arr.Length
        MyBase.Capacity = iLen
        If iLen = 0 Then Exit Sub
        For i As Integer = 0 To iLen - 1
            ' Each element is copied into a new ScreenChar. An IScreenChar that is not a
            ' ScreenChar makes the cast throw.
            MyBase.Add(New ScreenChar(CType(arr(i), ScreenChar)))
        Next
    End Sub

    ''' <summary>
    ''' Setup a new ScreenChar object line, cloned from an array of ScreenChar
    ''' </summary>
    ''' <param name="arr"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal arr() As ScreenChar)
        Me.New(CType(arr, IScreenChar()))
    End Sub

    ''' <summary>
    ''' Setup a new ScreenChar object line, cloned from an existing ScreenCharLine
    ''' </summary>
    ''' <param name="line"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal line As IScreenCharLine)
        MyBase.New()
        ' Unlike the other constructors, this one keeps the source ID, so the copy and its source
        ' share one ID.
        _ID = line.ID
        Dim iLen As Integer = line.Width
        MyBase.Capacity = iLen
        If iLen = 0 Then Exit Sub
        For i As Integer = 0 To iLen - 1
            MyBase.Add(New ScreenChar(CType(line(i), ScreenChar)))
        Next
    End Sub
    ''' <summary>
    ''' Setup a new ScreenChar object line, cloned from an existing ScreenCharLine
    ''' </summary>
    ''' <param name="line"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal line As ScreenCharLine)
        Me.New(CType(line, IScreenCharLine))
    End Sub

    ''' <summary>
    ''' Setup a new ScreenChar object line, cloned from a List(Of ISceenChar)
    ''' </summary>
    ''' <param name="list"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal list As List(Of IScreenChar))
        MyBase.New()
        _ID = Guid.NewGuid().ToString("N")
        Dim iLen As Integer = list.Count
        MyBase.Capacity = iLen
        If iLen = 0 Then Exit Sub
        For i As Integer = 0 To iLen - 1
            MyBase.Add(New ScreenChar(CType(list(i), ScreenChar)))
        Next
    End Sub

    ''' <summary>
    ''' Setup a new ScreenChar object line, cloned from a List(Of ScreenChar)
    ''' </summary>
    ''' <param name="list"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal list As List(Of ScreenChar))
        MyBase.New()
        _ID = Guid.NewGuid().ToString("N")
        Dim iLen As Integer = list.Count
        MyBase.Capacity = iLen
        If iLen = 0 Then Exit Sub
        For i As Integer = 0 To iLen - 1
            MyBase.Add(New ScreenChar(list(i)))
        Next
    End Sub

    ''' <summary>
    ''' Fill line with default char and color
    ''' </summary>
    ''' <param name="bc">Color 0 - 15</param>
    ''' <param name="fc">Color 0 - 15</param>
    ''' <param name="c">Byte color 0 - 255</param>
    ''' <remarks></remarks>
    Public Sub ClearLine(ByVal bc As Byte, ByVal fc As Byte, ByVal c As Byte) Implements IScreenCharLine.ClearLine
        If Count = 0 Then Exit Sub
        For i As Integer = 0 To Count - 1
            CType(Me(i), ScreenChar).Update(c, fc, bc)
        Next
    End Sub

    ''' <summary>
    ''' Reset all chars in line to default state
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ResetLine() Implements IScreenCharLine.ResetLine
        If Count = 0 Then Exit Sub
        For i As Integer = 0 To Count - 1
            CType(Me(i), ScreenChar).Reset()
        Next
    End Sub


    ''' <summary>
    ''' Setup a new ScreenCharLine that is cloned from a List(Of IScreenChar)
    ''' </summary>
    ''' <param name="s">Source to clone</param>
    ''' <remarks>NOTE: USE widely for plain undimensioned List(Of IScreenChar) and convert to permanent ScreenCharLine</remarks>
    Public Shared Narrowing Operator CType(ByVal s As List(Of IScreenChar)) As ScreenCharLine
        ' A Nothing source gives Nothing. An empty source gives an empty line.
        If s Is Nothing Then Return Nothing
        If s.Count = 0 Then Return New ScreenCharLine(0)
        Dim sc As New ScreenCharLine(s.Count)
        For i As Integer = 0 To s.Count - 1
            ' The item setter clones each value into a default cell. Cells are copied, not shared,
            ' and any cell that differs from the default ends with hasChanged True.
            sc(i) = s(i)
        Next
        Return sc
    End Operator

    ''' <summary>
    ''' Setup a new ScreenCharLine that is cloned from a List(Of ScreenChar)
    ''' </summary>
    ''' <param name="s">Source to clone</param>
    ''' <remarks>NOTE: USE widely for plain undimensioned List(Of ScreenChar) and convert to permanent ScreenCharLine</remarks>
    Public Shared Narrowing Operator CType(ByVal s As List(Of ScreenChar)) As ScreenCharLine
        If s Is Nothing Then Return Nothing
        If s.Count = 0 Then Return New ScreenCharLine(0)
        Dim sc As New ScreenCharLine(s.Count)
        For i As Integer = 0 To s.Count - 1
            sc(i) = s(i)
        Next
        Return sc
    End Operator

    ''' <summary>
    ''' Setup a new ScreenCharLine that is cloned from an array of ScreenChars
    ''' </summary>
    ''' <param name="s">Source to clone</param>
    ''' <remarks>NOTE: USE widely for plain undimensioned array of ScreenChars and convert to permanent ScreenCharLine</remarks>
    Public Shared Narrowing Operator CType(ByVal s() As ScreenChar) As ScreenCharLine
        If s Is Nothing Then Return Nothing
        If s.Length = 0 Then Return New ScreenCharLine(0)
        Dim sc As New ScreenCharLine(s.Length)
        For i As Integer = 0 To s.Length - 1
            sc(i) = s(i)
        Next
        Return sc
    End Operator

    ''' <summary>
    ''' Setup a new ScreenCharLine that is cloned from an array of IScreenChars
    ''' </summary>
    ''' <param name="s">Source to clone</param>
    ''' <remarks>NOTE: USE widely for plain undimensioned array of IScreenChars and convert to permanent ScreenCharLine</remarks>
    Public Shared Narrowing Operator CType(ByVal s() As IScreenChar) As ScreenCharLine
        If s Is Nothing Then Return Nothing
        If s.Length = 0 Then Return New ScreenCharLine(0)
        Dim sc As New ScreenCharLine(s.Length)
        For i As Integer = 0 To s.Length - 1
            sc(i) = s(i)
        Next
        Return sc
    End Operator
    ''' <summary>
    ''' Get an array of IScreenChar from a ScreenCharLine
    ''' </summary>
    ''' <param name="s">ScreenCharLine source to extract IScreenChars from</param>
    ''' <remarks>NOTE: USE widely for accessing encapsulated ScreenChars from IScreenChars</remarks>
    Public Shared Widening Operator CType(ByVal s As ScreenCharLine) As IScreenChar()
        If s Is Nothing Then Return Nothing
        If s.Count = 0 Then Return New ScreenChar() {}
        Dim sc(s.Count - 1) As IScreenChar
        For i As Integer = 0 To s.Count - 1
            ' The array holds the line's own cells, not copies. Changes made through it affect the
            ' line.
            sc(i) = CType(s(i), IScreenChar)
        Next
        Return sc
    End Operator

    ''' <summary>
    ''' Get an array of ScreenChar from a ScreenCharLine
    ''' </summary>
    ''' <param name="s">ScreenCharLine source to extract ScreenChars from</param>
    ''' <remarks>NOTE: USE widely for accessing encapsulated ScreenChars</remarks>
    Public Shared Widening Operator CType(ByVal s As ScreenCharLine) As ScreenChar()
        If s Is Nothing Then Return Nothing
        If s.Count = 0 Then Return New ScreenChar() {}
        Dim sc(s.Count - 1) As ScreenChar
        For i As Integer = 0 To s.Count - 1
            ' These are the same references as in the line, so no cell is copied.
            sc(i) = CType(s(i), ScreenChar)
        Next
        Return sc
    End Operator

    ''' <summary>
    ''' Get an List(Of IScreenChar) from a ScreenCharLine
    ''' </summary>
    ''' <param name="s">ScreenCharLine source to extract List(Of IScreenChar) from</param>
    ''' <remarks>NOTE: rarely used but rather works as intended</remarks>
    Public Shared Widening Operator CType(ByVal s As ScreenCharLine) As List(Of IScreenChar)
        If s Is Nothing Then Return Nothing
        If s.Count = 0 Then Return New List(Of IScreenChar)
        Dim sc As New List(Of IScreenChar)
        For i As Integer = 0 To s.Count - 1
            ' The list shares its cells with the line.
            sc.Add(CType(s(i), IScreenChar))
        Next
        Return sc
    End Operator
    ''' <summary>
    ''' Get an List(Of ScreenChar) from a ScreenCharLine
    ''' </summary>
    ''' <param name="s">ScreenCharLine source to extract List(Of ScreenChar) from</param>
    ''' <remarks>NOTE: rarely used but rather works as intended</remarks>
    Public Shared Widening Operator CType(ByVal s As ScreenCharLine) As List(Of ScreenChar)
        If s Is Nothing Then Return Nothing
        If s.Count = 0 Then Return New List(Of ScreenChar)
        Dim sc As New List(Of ScreenChar)
        For i As Integer = 0 To s.Count - 1
            sc.Add(CType(s(i), ScreenChar))
        Next
        Return sc
    End Operator

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If MyBase.Count > 0 Then
                    MyBase.Clear()
                End If
            End If

        End If
        ' The flag is set even when disposing is False, so a later Dispose(True) does not clear
        ' the list.
        Me.disposedValue = True
    End Sub

    ' Dieser Code wird von Visual Basic hinzugefügt, um das Dispose-Muster richtig zu implementieren.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Fügen Sie oben in Dispose(ByVal disposing As Boolean) Bereinigungscode ein.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


#Region "ISerialization"
    Private disposedValue As Boolean ' Zum Erkennen redundanter Aufrufe

    Private Sub New(ByVal info As SerializationInfo, ByVal ctxt As StreamingContext)
        MyBase.New()
        _ID = info.GetString("ID")
        ' Cells are read from keys "SC_0" to "SC_" and Count minus 1. These must match
        ' GetObjectData exactly.
        Dim iCnt As Integer = info.GetInt32("Count")
        If iCnt > 0 Then
            MyBase.Capacity = iCnt
            For i As Integer = 0 To iCnt - 1
                Dim skey As String = "SC_" & i.ToString
                ' Each cell goes through ScreenChar's own serialization constructor, so it loses
                ' its Reversed and backup state.
                Dim vsc As ScreenChar = CType(info.GetValue(skey, GetType(ScreenChar)), ScreenChar)
                MyBase.Add(vsc)
            Next
        End If
    End Sub

    <Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)> _
    Public Sub GetObjectData(ByVal info As SerializationInfo, _
        ByVal ctxt As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("ID", _ID)
        ' Count is written first so that the reader knows how many SC_ keys to expect.
        info.AddValue("Count", Count)
        If Count > 0 Then
            For i As Integer = 0 To Count - 1
                Dim skey As String = "SC_" & i.ToString
                info.AddValue(skey, MyBase.Item(i), GetType(ScreenChar))
            Next
        End If
    End Sub

#End Region

End Class

''' <summary>
''' This is an undo/redo record: a cell position with its state before and after a change. Reversed
''' is not recorded.
''' </summary>
Public Class ScreenCharObject
    Implements IScreenCharObject
    Private _X As Long
    Private _Y As Long
    Private _FC As Byte
    Private _BC As Byte
    Private _DC As Byte
    Private _BL As Boolean
    Private _newFC As Byte
    Private _newBC As Byte
    Private _newDC As Byte
    Private _newBL As Boolean

    Public Property X As Long Implements IScreenCharObject.X
        Get
            Return _X
        End Get
        Set(value As Long)
            _X = value
        End Set
    End Property
    Public Property Y As Long Implements IScreenCharObject.Y
        Get
            Return _Y
        End Get
        Set(value As Long)
            _Y = value
        End Set
    End Property
    Public Property FC As Byte Implements IScreenCharObject.FC
        Get
            Return _FC
        End Get
        Set(value As Byte)
            _FC = value
        End Set
    End Property
    Public Property BC As Byte Implements IScreenCharObject.BC
        Get
            Return _BC
        End Get
        Set(value As Byte)
            _BC = value
        End Set
    End Property
    Public Property DC As Byte Implements IScreenCharObject.DC
        Get
            Return _DC
        End Get
        Set(value As Byte)
            _DC = value
        End Set
    End Property
    Public Property BL As Boolean Implements IScreenCharObject.BL
        Get
            Return _BL
        End Get
        Set(value As Boolean)
            _BL = value
        End Set
    End Property
    Public Property newFC As Byte Implements IScreenCharObject.newFC
        Get
            Return _newFC
        End Get
        Set(value As Byte)
            _newFC = value
        End Set
    End Property
    Public Property newBC As Byte Implements IScreenCharObject.newBC
        Get
            Return _newBC
        End Get
        Set(value As Byte)
            _newBC = value
        End Set
    End Property
    Public Property newDC As Byte Implements IScreenCharObject.newDC
        Get
            Return _newDC
        End Get
        Set(value As Byte)
            _newDC = value
        End Set
    End Property
    Public Property newBL As Boolean Implements IScreenCharObject.newBL
        Get
            Return _newBL
        End Get
        Set(value As Boolean)
            _newBL = value
        End Set
    End Property

    Public Sub New(ByVal x As Long, ByVal y As Long, ByVal sc As IScreenChar)
        _X = x
        _Y = y
        ' The backup is used only when the last operation on the cell changed it. Otherwise the
        ' old and new values are the same.
        If sc.hasChanged Then
            ' CByte throws if a stored colour is above 255.
            _FC = CByte(sc.BackupForeColor)
            _BC = CByte(sc.BackupBackColor)
            _DC = sc.BackupDosChar
            _BL = sc.BackupBlink
        Else
            _FC = CByte(sc.ForeColor)
            _BC = CByte(sc.BackColor)
            _DC = sc.DosChar
            _BL = sc.Blink
        End If
        ' ForeColor is read without blinkon, so the stored foreground is the real one, not the
        ' blink-phase background.
        _newFC = CByte(sc.ForeColor)
        _newBC = CByte(sc.BackColor)
        _newDC = sc.DosChar
        _newBL = sc.Blink
    End Sub

End Class
