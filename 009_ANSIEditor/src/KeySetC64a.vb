''' <summary>
''' Defines a keys set labelled for Commodore C64 characters. The constructor fills ten tooltips,
''' one each for SHIFT+F1 through SHIFT+F10, and ten 12-byte rows in SetsInternal, where two rows
''' take character codes from Asc. The shared DefaultID and the overridden ID return the same fixed
''' string, so a lookup by DefaultID matches an instance's ID.
''' </summary>
<Serializable>
Public Class KeySetC64a
    Inherits KeysSet

    Public Shared ReadOnly Property DefaultID As String
        Get
            Return "11fdae7297344d7fb46ed2ae25762ec9"
        End Get
    End Property
    Public Overrides ReadOnly Property ID As String
        Get
            Return "11fdae7297344d7fb46ed2ae25762ec9"
        End Get
    End Property
    Public Sub New()
        ' Visual Basic does not treat \n as an escape, so each tooltip holds a literal backslash
        ' followed by n.
        Tooltips(0) = "SHIFT+F1\nFor Character Set 1"
        Tooltips(1) = "SHIFT+F2\nFor Character Set 2"
        Tooltips(2) = "SHIFT+F3\nFor Character Set 3"
        Tooltips(3) = "SHIFT+F4\nFor Character Set 4"
        Tooltips(4) = "SHIFT+F5\nFor Character Set 5"
        Tooltips(5) = "SHIFT+F6\nFor Character Set 6"
        Tooltips(6) = "SHIFT+F7\nFor Character Set 7"
        Tooltips(7) = "SHIFT+F8\nFor Character Set 8"
        Tooltips(8) = "SHIFT+F9\nFor Character Set 9"
        Tooltips(9) = "SHIFT+F10\nFor Character Set 10"
        SetsInternal = New Array() {New Byte() {17, 5, 26, 3, 14, 2, 1, 4, 24, 23, 18, 19},
                        New Byte() {22, 6, 7, 13, Asc("}"c), 8, 9, 10, 11, 12, 15, 20},
                        New Byte() {21, 25, 127, 128, 126, Asc("|"c), Asc("a"c), 0, 30, 31, 28, 29},
                        New Byte() {146, 134, 155, 132, 143, 131, 130, 133, 153, 152, 147, 148},
                        New Byte() {151, 135, 136, 142, 253, 137, 138, 139, 140, 141, 144, 149},
                        New Byte() {150, 154, 255, 255, 254, 252, 225, 129, 159, 160, 157, 158},
                        New Byte() {161, 162, 163, 164, 165, 166, 167, 168, 169, 170, 171, 172},
                        New Byte() {173, 174, 175, 176, 177, 178, 179, 180, 181, 182, 183, 184},
                        New Byte() {185, 186, 187, 188, 189, 190, 191, 192, 193, 194, 195, 196},
                        New Byte() {197, 198, 199, 200, 201, 202, 203, 204, 205, 206, 207, 208}}
        Label = "Commodore C64 Set 1 Keys Set"
    End Sub
End Class
