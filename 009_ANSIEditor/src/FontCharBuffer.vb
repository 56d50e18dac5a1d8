''' <summary>
''' Caches one Bitmap for each combination of character code, foreground color and background color,
''' stored under a single packed index. CalcPosition packs the three values into that index,
''' CalcValuesFromPosition unpacks it, and the constructor sizes the array so the largest packed
''' index fits. The color count that both static functions read is shared by all instances and is
''' set by whichever constructor ran last. The default property reads and writes slots without
''' throwing on a bad index, and Dispose releases every stored bitmap.
''' </summary>
Public Class FontCharBuffer
    Implements IDisposable

    Protected _Buffer() As Bitmap
    Private bUpdating As Boolean = False
    ''' <summary>
    ''' Shared by all instances. Each constructor overwrites it, and both static functions read it
    ''' to choose the packing.
    ''' </summary>
    Private Shared NumColors As Short = 16

    Public Structure CharValue
        Public Character As Byte
        Public ForeColor As Byte
        Public BackColor As Byte
        Public Overrides Function ToString() As String
            Return "c:" & Character & ",fc:" & ForeColor & ",bc:" & BackColor
        End Function
    End Structure

    Public Sub New(Optional ByVal NumChars As Short = 256, Optional ByVal NumFc As Short = 16, Optional ByVal NumBC As Short = 16)
        NumColors = NumFc
        Dim Pos As Long = 0
        ' Position is calculated as follows:
        ' - the bits 0-7 are used for the character code (0-255)
        ' - the bits 8-11 are used for the foreground color (0-15)
        ' - the bits 12-15 are used for the background color (0-15)
        If NumColors <= 16 Then
            ' With the defaults this is 255 + (15 << 8) + (15 << 12) = 65535, so the ReDim below
            ' makes 65536 slots, one for each packed index.
            Pos = (NumChars - 1) + (CLng(NumFc - 1) << 8) + (CLng(NumBC - 1) << 12)
        Else
            Pos = ((NumBC - 1) And 255) << 16 Or ((NumFc - 1) And 255) << 8 Or (NumChars - 1 And 255)
        End If
        bUpdating = True
        ReDim _Buffer(Pos)
        bUpdating = False
    End Sub

    Public Shared Function CalcPosition(ByVal c As Byte, ByVal fc As Byte, ByVal bc As Byte) As Long
        Dim Pos As Long = 0
        If NumColors <= 16 Then
            ' Four bits are used for each color: c=65, fc=14, bc=1 gives 65 + 3584 + 4096 = 7745.
            Pos = (c) + (CLng(fc) << 8) + (CLng(bc) << 12)
        Else
            Pos = ((bc) And 255) << 16 Or ((fc) And 255) << 8 Or (c And 255)
        End If
        Return Pos
    End Function

    Public Shared Function CalcValuesFromPosition(ByVal pos As Integer) As CharValue
        Dim Vals As CharValue
        If NumColors <= 16 Then
            ' Reverses the four-bit packing: 7745 gives character 7745 And 255 = 65, foreground 30
            ' And 15 = 14 and background 1.
            Vals.Character = pos And 255
            Vals.ForeColor = (pos >> 8) And 15
            Vals.BackColor = (pos >> 12) And 15
        Else
            ' Wider layout: eight bits each, with background at bit 16, foreground at bit 8 and
            ' character at bit 0.
            Vals.BackColor = (pos >> 16) And 255
            Vals.ForeColor = (pos >> 8) And 255
            Vals.Character = pos And 255
        End If
        Return Vals
    End Function

    <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Default Public Property BufferedChar(idx As Long) As Bitmap
        Get
            Try
                ' A read returns Nothing while resizing and for an out-of-range index, so a caller
                ' sees a bad index the same way as a slot that was never filled.
                If bUpdating Then Return Nothing
                Return _Buffer(idx)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
        Set(value As Bitmap)
            Try
                _Buffer(idx) = value
            Catch ex As Exception
                ' An out-of-range write is dropped after logging to the console instead of
                ' throwing.
                Console.WriteLine("BufferedChar overlow: idx=" & idx & ", bufferlen=" & _Buffer.Length)
            End Try
        End Set
    End Property

#Region "IDisposable Support"

    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Try
                    If _Buffer.Length > 0 Then
                        For i As Long = 0 To _Buffer.Length - 1 Step 1
                            If _Buffer(i) IsNot Nothing Then _Buffer(i).Dispose()
                        Next
                        ' Leaves one empty slot, so later reads return Nothing rather than
                        ' reaching the disposed bitmaps.
                        ReDim _Buffer(0)
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
