Imports System.Collections.Generic
Imports System.Math

Namespace Media

    ''' <summary>
    ''' Value type holding three Integer channels. Setters store values unchecked, so channels can
    ''' leave 0 to 255. Methods such as Add and Multiply cap at 255 themselves. Mutating Subs like
    ''' Invert change only the variable they are called on. On a copy returned from a property or
    ''' List indexer, the change is lost.
    ''' </summary>
    Public Structure RGB
        Implements Collections.Generic.IComparer(Of RGB)

        Implements System.Collections.IEnumerable

        Implements Collections.Generic.IEqualityComparer(Of RGB)

        ''' <summary>
        ''' Structure to handle 24 bit colour values
        ''' </summary>
        ''' <remarks>This is a structure</remarks>
        Public Sub New(r2 As Integer, g2 As Integer, b2 As Integer)
            ' Values are stored as given, with no range check.
            R = r2
            G = g2
            B = b2
        End Sub
        Public Sub New(c As Color)
            R = c.R
            G = c.G
            B = c.B
        End Sub
        Public Sub New(c As ColorRGB)
            R = c.R
            G = c.G
            B = c.B
        End Sub
        Public Sub New(h As HSL)
            R = h.Color.R
            G = h.Color.G
            B = h.Color.B
        End Sub
        ''' <summary>
        ''' Color.FromArgb(Int32) reads the top byte as alpha, which is dropped here. For example,
        ''' &amp;HFF102030 gives R=16, G=32, B=48.
        ''' </summary>
        Public Sub New(ByVal val As Int32)
            MyClass.New(System.Drawing.Color.FromArgb(val))
        End Sub

        ''' <summary>
        ''' Red
        ''' </summary>
        Private _R As Integer
        ''' <summary>
        ''' Green
        ''' </summary>
        Private _G As Integer
        ''' <summary>
        ''' Blue
        ''' </summary>
        Private _B As Integer

        Public Property R As Integer
            Get
                Return _R
            End Get
            Set(value As Integer)
                _R = value
            End Set
        End Property
        Public Property G As Integer
            Get
                Return _G
            End Get
            Set(value As Integer)
                _G = value
            End Set
        End Property
        Public Property B As Integer
            Get
                Return _B
            End Get
            Set(value As Integer)
                _B = value
            End Set
        End Property

        ''' <summary>
        ''' Gets a value from an RGB element, i must be, 0 for R, 1 for G and 2 for B
        ''' </summary>
        ''' <param name="i"></param>
        Default Public Property Item(ByVal i As UInteger) As Integer
            Get
                ' Index 0, 1, 2 maps to R, G, B. The enumerator relies on this order.
                Select Case i
                    Case 0
                        Return R
                    Case 1
                        Return G
                    Case 2
                        Return B
                    Case Else
                        Throw New IndexOutOfRangeException("Attempt to retrieve RGB element" & CStr(i))
                End Select
            End Get
            Set(value As Integer)
                Select Case i
                    Case 0
                        R = value
                    Case 1
                        G = value
                    Case 2
                        B = value
                    Case Else
                        Throw New IndexOutOfRangeException("Attempt to set RGB element" & CStr(i))
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Get's and sets the RGB colour value as an Integer
        ''' </summary>
        ''' <remarks></remarks>
        Public Property gh() As Integer
            Get
                ' Packs as &HRRGGBB with no alpha. For example, R=1, G=2, B=3 gives &H010203 =
                ' 66051. Nothing masks the channels, so a value above 255 carries into the next
                ' byte.
                Return B + G * &H100 + R * &H10000
            End Get
            Set(value As Integer)
                ' Bits above the low 24, including any alpha, are ignored.
                R = (value >> &H10) And &HFF    '3rd byte
                G = (value >> &H8) And &HFF     '2nd byte
                B = value And &HFF              '1st byte
            End Set
        End Property

        ''' <summary>
        ''' Get's the ARGB value
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ARGB() As Integer
            Get
                ' Color.FromArgb throws ArgumentException if a channel is outside 0 to 255. Alpha
                ' is 255, so the returned Integer is negative.
                Return Color.FromArgb(R, G, B).ToArgb
            End Get
            Set(value As Integer)
                ' The alpha byte of value is discarded.
                Dim temp As Color = Color.FromArgb(value)
                R = temp.R : G = temp.G : B = temp.B
            End Set
        End Property

        Public Property Hex24c() As String
            Get
                ' Hex adds no leading zero, so "0" is prefixed and the last two characters are
                ' kept. For example, R=10, G=0, B=255 gives "0x0A00FF".
                Return "0x" & Right("0" & Hex(R).ToString(), 2) & Right("0" & Hex(G).ToString(), 2) & Right("0" & Hex(B).ToString(), 2)
            End Get
            Set(value As String)
                ' The text goes through CLng after "0x" becomes "&H". Text without the prefix is
                ' read as decimal, and unparsable text throws InvalidCastException.
                R = fromRGB24bitHex(value).R
                G = fromRGB24bitHex(value).G
                B = fromRGB24bitHex(value).B
            End Set
        End Property
        Public Property Hex24Ac(Optional bNoPrefix As Boolean = False, Optional Alpha As Integer = 255) As String
            Get
                If bNoPrefix = False Then
                    ' Output is RRGGBBAA with alpha last. Alpha only shapes the text and is never
                    ' stored.
                    Return "0x" & Right("0" & Hex(R).ToString(), 2) & Right("0" & Hex(G).ToString(), 2) & Right("0" & Hex(B).ToString(), 2) & Right("0" & Hex(Alpha).ToString(), 2)
                Else
                    Return Right("0" & Hex(R).ToString(), 2) & Right("0" & Hex(G).ToString(), 2) & Right("0" & Hex(B).ToString(), 2) & Right("0" & Hex(Alpha).ToString(), 2)
                End If
            End Get
            Set(value As String)
                ' StrComp with Text is case-insensitive, so "0X" is stripped too.
                If StrComp(Left(value, 2), "0x", CompareMethod.Text) = 0 Then
                    value = value.Substring(2)
                End If

                ' Any length other than eight leaves the colour unchanged. The last two digits are
                ' never read.
                If value.Length = 8 Then    'should contain 8 characters (4 byte)
                    ' CInt parses the "&H" text as hex. Non-hex characters throw
                    ' InvalidCastException.
                    R = CInt("&H" & value.Substring(0, 2))
                    G = CInt("&H" & value.Substring(2, 2))
                    B = CInt("&H" & value.Substring(4, 2))
                End If
            End Set
        End Property

        ''' <summary>
        ''' The msb is the alpha value, this code also handles signed values (defualt)
        ''' </summary>
        ''' <remarks></remarks>
        Public Property RGBA(Optional ByVal Alpha As Integer = 255) As Long
            Get
                If Alpha > 127 Then
                    ' &H80000000 is a negative Integer literal, so for Alpha above 127 the top bit
                    ' is set and the Long result is negative. For example, Alpha 255 with black
                    ' gives -16777216. R sits in the low byte and B in the third byte.
                    Return (Alpha - 128) * &H1000000 Or &H80000000 Or R Or G * &H100L Or B * &H10000
                Else
                    Return Alpha * &H1000000 Or R Or G * &H100L Or B * &H10000
                End If
            End Get
            Set(value As Long)
                ' Reads R from the low byte, G from the second and B from the third, as the getter
                ' packs them. The top byte is ignored; shifts keep the bytes of a negative value.
                R = value And &HFF                  '1st byte
                G = (value >> &H8) And &HFF         '2nd byte
                B = (value >> &H10) And &HFF        '3rd byte
            End Set
        End Property

        'note alpha bits - can't do ALPHA value due to interpreted as colour black, I would need to update RGB edit box in ColorRoutine
        ''' <summary>
        ''' Returns just BGR value
        ''' </summary>
        ''' <value>new value</value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property BGR() As Long
            Get
                ' Swaps the low and third bytes of gh, giving &HBBGGRR. For example, R=1, G=2, B=3
                ' gives &H030201 = 197121.
                Return ((gh And &HFF) << 16) Or (gh And &HFF00) Or ((gh And &HFF0000) >> 16)
            End Get
            Set(value As Long)
                ' Values outside 0 to &HFFFFFF are replaced by &HFFFFFF, which sets white.
                If value > 16777215 Or value < 0 Then
                    value = 16777215
                End If
                R = (value \ &H1) And &HFF
                G = (value \ &H100) And &HFF
                B = (value \ &H10000) And &HFF
            End Set
        End Property

        ''' <summary>
        ''' Returns the Minimum value (0 - 255 scale) of the RGB channels
        ''' </summary>
        ''' <returns>An integer on the 0 - 255 scale</returns>
        ''' <remarks>Used to calculate Light, Sat and Hue values</remarks>
        Public ReadOnly Property Min() As Integer
            Get
                Return System.Math.Min(System.Math.Min(_R, _G), _B)
            End Get
        End Property
        ''' <summary>
        ''' Returns the Maximum value (0 - 255 scale) of the RGB channels
        ''' </summary>
        ''' <returns>An integer on the 0 - 255 scale</returns>
        ''' <remarks>Used to calculate Light, Sat and Hue values</remarks>
        Public ReadOnly Property Max() As Integer
            Get
                Return System.Math.Max(System.Math.Max(_R, _G), _B)
            End Get
        End Property
        ''' <summary>
        ''' Returns the Maximum value (0 - 255 scale) minus the minimum value (0 - 255 scale)
        ''' </summary>
        ''' <returns>An integer on the 0 - 255 scale</returns>
        ''' <remarks>Used to calculate Light, Sat and Hue values</remarks>
        Public ReadOnly Property Delta() As Integer
            Get
                Return Max - Min
            End Get
        End Property

        ''' <summary>
        ''' Calculates and returns the relative luminance
        ''' </summary>
        ''' <value>A Double</value>
        ''' <returns>Returns the relative luminance</returns>
        ''' <remarks>Complies with w3c guidelines for contrast and luminance as specified in http://www.w3.org/WAI/GL/WCAG20/
        ''' The luminance of a color is calculated according to the algorithm as stipulated in WAG  guidelines</remarks>
        Public ReadOnly Property Luminosity() As Double
            Get
                ' WCAG 2.0 relative luminance. Each channel is linearised from sRGB, then weighted
                ' 0.2126, 0.7152, 0.0722. The result runs from 0 for black to 1 for white. Grey
                ' 128 gives about 0.216.
                Dim red As Double = _R / 255.0
                Dim green As Double = _G / 255.0
                Dim blue As Double = _B / 255.0

                ' IIf evaluates both arms on every call and returns Object, which is converted
                ' back to Double.
                Dim sR As Double = IIf(red <= 0.03928, red / 12.92, System.Math.Pow((red + 0.055) / 1.055, 2.4))
                Dim sG As Double = IIf(green <= 0.03928, green / 12.92, System.Math.Pow((green + 0.055) / 1.055, 2.4))
                Dim sB As Double = IIf(blue <= 0.03928, blue / 12.92, System.Math.Pow((blue + 0.055) / 1.055, 2.4))

                Return 0.2126 * sR + 0.7152 * sG + 0.0722 * sB
            End Get
        End Property

        ''' <summary>
        ''' Uses the Max and Min values to calculate and return Saturation value
        ''' </summary>
        ''' <value>Double (0 - 100)</value>
        ''' <returns>A Double</returns>
        ''' <remarks>Requires Min and Max properties</remarks>
        Public ReadOnly Property HSVSaturation() As Double
            Get
                ' S = (max - min) / max, as a percentage to one decimal. For example,
                ' (200,100,100) gives 50 and (255,128,0) gives 100.
                Dim V As Double = Max / 255.0F
                Dim m As Double = Min / 255.0F
                Dim C As Double = V - m
                Dim S As Double

                ' Black has max 0, so 0 is returned instead of dividing by zero.
                If V = 0 Then
                    S = 0
                Else
                    S = C / V
                End If
                S = S * 100

                S = System.Math.Round(S, 1)
                Return S
            End Get
        End Property

        ''' <summary>
        ''' Uses the Max and Min values to calculate and return Saturation value
        ''' </summary>
        ''' <value>Double (0 - 100)</value>
        ''' <returns>A Double</returns>
        ''' <remarks>Requires Min and Max properties</remarks>
        Public ReadOnly Property HSLSaturation() As Double
            Get
                Dim V As Double = Max / 255.0F
                Dim m As Double = Min / 255.0F
                Dim L As Double = (V + m) / 2.0F
                Dim C As Double = V - m
                Dim S As Double

                ' C = 0 covers every grey, including black and white, where 1 - |2L - 1| can be 0.
                ' For example, (200,100,100) gives L=0.588, C=0.392, S=0.392/0.824, which is about
                ' 47.6.
                If C = 0 Then
                    S = 0
                Else
                    S = C / (1 - System.Math.Abs(2 * L - 1))
                End If
                S = S * 100

                S = System.Math.Round(S, 1)
                Return S
            End Get
        End Property
        ''' <summary>
        ''' Uses the Max and Min values to calculate and return the Lightness value
        ''' </summary>
        ''' <value>Double (0 - 100)</value>
        ''' <returns>A Double</returns>
        ''' <remarks>Requires Min and Max properties</remarks>
        Public ReadOnly Property Lightness() As Double
            Get
                Dim L As Double

                ' Mean of max and min as a percentage. For example, (200,100,100) gives 58.8.
                L = ((Min / 255.0F + Max / 255.0F) / 2.0F) * 100.0F

                Return System.Math.Round(L, 1)
            End Get
        End Property
        ''' <summary>
        ''' Uses the Max and Min values to calculate and return the Hue value
        ''' </summary>
        ''' <value>Double (0 - 360)</value>
        ''' <returns>A Double</returns>
        ''' <remarks>Requires Min and Max properties</remarks>
        Public ReadOnly Property Hue() As Double
            Get
                Dim V As Double = Max / 255.0F
                Dim m As Double = Min / 255.0F
                Dim red As Double = R / 255.0F
                Dim green As Double = G / 255.0F
                Dim blue As Double = B / 255.0F
                Dim C As Double = V - m
                Dim H As Double

                ' Greys have no hue. C is 0 here, so the branches below would divide by zero.
                If V = m Then ' Max values equals min values
                    H = 0
                ElseIf red = V Then
                    ' VB Mod keeps the dividend's sign, so a negative result stays negative until
                    ' the +360 below. For example, (255,0,128): -0.502 * 60 = -30.1, +360 = 329.9,
                    ' rounded 330.
                    H = ((green - blue) / C) Mod 6
                ElseIf green = V Then
                    H = (blue - red) / C + 2.0
                Else ' b = V
                    H = (red - green) / C + 4.0
                End If
                H = H * 60

                If H < 0 Then
                    H = H + 360
                End If

                ' Rounding can return 360 for a hue just under it.
                Return System.Math.Round(H, 0)
            End Get
        End Property
        ''' <summary>
        ''' Uses the Max value to calculate and return the Value
        ''' </summary>
        ''' <value>Double (0 - 100)</value>
        ''' <returns>A Double</returns>
        ''' <remarks>Requires Min and Max properties</remarks>
        Public ReadOnly Property Value() As Double
            Get
                ' For example, max 128 gives 50.2.
                Return System.Math.Round(Max / 255.0 * 100.0, 1)
            End Get
        End Property

        ''' <summary>
        ''' Gets Whether to use black or white as the forecolor
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>True = returns black, false returns white</remarks>
        Public ReadOnly Property blackText() As Boolean
            Get
                ' The test is luminance above 0.5. Grey 128 (about 0.216) gets white text.
                If Luminosity > 0.5 Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns a light colour
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property LightColor() As RGB
            Get
                Dim clr As New RGB
                With clr
                    .R = 254 : .G = 254 : .B = 254
                End With
                Return clr

            End Get
        End Property
        ''' <summary>
        ''' Returns a dark colour
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property DarkColor() As RGB
            Get
                Dim clr As New RGB
                With clr
                    .R = 1 : .G = 1 : .B = 1
                End With
                Return clr

            End Get
        End Property

#Region "Overloaded Operators"

        ''' <summary>
        ''' Converts another colour structure to this RGB (inline)
        ''' </summary>
        ''' <param name="r"></param>
        ''' <returns></returns>
        ''' <remarks>This method handles data loss but isn't friendly to structured exception handling
        ''' E.G.:Can't assign values within a Try block, because the compiler won't guarantee that the
        ''' value is assigned if an exception is thrown.</remarks>
        Public Shared Widening Operator CType(r As RGB) As Color
            ' Alpha is fixed at 255. Color.FromArgb throws ArgumentException if a channel is
            ' outside 0 to 255.
            Return Color.FromArgb(255, r.R, r.G, r.B)
        End Operator
        ''' <summary>
        ''' Converts another colour structure to this RGB (inline)
        ''' </summary>
        ''' <param name="r"></param>
        ''' <returns></returns>
        ''' <remarks>This method handles data no loss but isn't friendly to structured exception handling</remarks>
        Public Shared Widening Operator CType(r As RGB) As ColorRGB
            Return ColorInput(r.R, r.G, r.B)
        End Operator
        ''' <summary>
        ''' Converts another colour structure to this RGB (inline)
        ''' </summary>
        ''' <param name="r"></param>
        ''' <returns></returns>
        ''' <remarks>This method handles data loss but isn't friendly to structured exception handling</remarks>
        Public Shared Widening Operator CType(r As RGB) As Int32
            ' Alpha 255 makes the result negative. For example, pure red gives &HFFFF0000 =
            ' -65536.
            Return Color.FromArgb(255, r.R, r.G, r.B).ToArgb
        End Operator

        ''' <summary>
        ''' Converts System.Drawing.Color to RGB
        ''' </summary>
        ''' <param name="c"></param>
        ''' <returns></returns>
        ''' <remarks>This method handles data loss but isn't friendly to structured exception handling</remarks>
        Public Shared Narrowing Operator CType(c As Color) As RGB
            Return New RGB(c.R, c.G, c.B)
        End Operator
        ''' <summary>
        ''' Converts System.Int32 to RGB
        ''' </summary>
        ''' <param name="c"></param>
        ''' <returns></returns>
        ''' <remarks>This method handles data loss but isn't friendly to structured exception handling</remarks>
        Public Shared Narrowing Operator CType(c As Int32) As RGB
            ' The top (alpha) byte of c is dropped.
            Return New RGB(Color.FromArgb(c))
        End Operator
        ''' <summary>
        ''' Converts ColorRGB to RGB
        ''' </summary>
        ''' <param name="c"></param>
        ''' <returns></returns>
        ''' <remarks>This method handles data loss but isn't friendly to structured exception handling</remarks>
        Public Shared Narrowing Operator CType(c As ColorRGB) As RGB
            Return New RGB(c)
        End Operator

        ''' <summary>
        ''' converts an array of integers (0 - 255, as Byte) to RGB (inline)
        ''' </summary>
        ''' <param name="c"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Narrowing Operator CType(c() As Integer) As RGB
            Dim r As New RGB
            ' An array shorter than 3 leaves the operator without a Return, giving the default
            ' (0,0,0). Extra elements are ignored, and a Nothing array throws
            ' NullReferenceException.
            If c.Length >= 3 Then
                With r
                    .R = c(0) : .G = c(1) : .B = c(2)
                End With
                Return r
            End If
        End Operator
        ''' <summary>
        ''' converts an array of float (0 - 1) to RGB (inline)
        ''' </summary>
        ''' <param name="c"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Narrowing Operator CType(c() As Single) As RGB
            Dim r As New RGB
            If c.Length >= 3 Then
                With r
                    ' Single-to-Integer assignment rounds halves to even, so 0.5 gives 127.5,
                    ' which becomes 128. Values are not clamped.
                    .R = c(0) * 255 : .G = c(1) * 255 : .B = c(2) * 255
                End With
                Return r
            End If
        End Operator

        Public Shared Operator =(c1 As RGB, c2 As RGB) As Boolean
            'doesn't check alpha values, but can't check HSL values of b/w
            If c1.R = c2.R And c1.G = c2.G And c1.B = c2.B Then
                Return True
            Else
                Return False
            End If
        End Operator
        Public Shared Operator <>(c1 As RGB, c2 As RGB) As Boolean
            Return Not c1 = c2
        End Operator

#End Region

#Region "Shared Methods"

        Public Shared Function fromColor(c As Color) As RGB
            Return New RGB(c.R, c.G, c.B)
        End Function
        ''' <summary>
        ''' Creates a new RGB color from a Hue Saturation Value (HSV) triple
        ''' </summary>
        ''' <param name="h">Hue channel (0 - 360)</param>
        ''' <param name="s">Saturation channel (0 - 100)</param>
        ''' <param name="v">Value channel (0 - 100)</param>
        ''' <returns>A new RGB structure</returns>
        ''' <remarks></remarks>
        Public Shared Function FromHSV(h As Double, s As Double, v As Double) As RGB
            Dim clampedhue As Double
            Dim clampedsaturation As Double
            Dim clampedvalue As Double

            ' Hue 360 and above is clamped, not wrapped, so 480 does not become 120.
            If h >= 360 Then
                clampedhue = 359.99
            ElseIf h < 0 Then
                clampedhue = 0
            Else
                clampedhue = h
            End If

            If s > 100 Then
                clampedsaturation = 100
            ElseIf s < 0 Then
                clampedsaturation = 0
            Else
                clampedsaturation = s
            End If

            If v > 100 Then
                clampedvalue = 100
            ElseIf v < 0 Then
                clampedvalue = 0
            Else
                clampedvalue = v
            End If

            clampedsaturation = clampedsaturation / 100
            clampedvalue = clampedvalue / 100

            ' C is chroma, X the middle component and m the amount lifting all three to the value.
            ' For example, h=120, s=100, v=50 gives C=0.5, X=0, m=0, so the result is (0,128,0).
            Dim C As Double = clampedvalue * clampedsaturation ' Chroma
            Dim h2 As Double = clampedhue / 60
            Dim X As Double = C * (1 - System.Math.Abs((h2 Mod 2) - 1))
            Dim m As Double = clampedvalue - C
            Dim r1 As Double = 0
            Dim g1 As Double = 0
            Dim b1 As Double = 0

            ' h2 = 0 falls to the last branch. X is 0 there, so r1 = C, b1 = 0, the same result.
            If h2 > 0 And h2 < 1 Then
                r1 = C
                g1 = X
            ElseIf h2 >= 1 And h2 < 2 Then
                r1 = X
                g1 = C
            ElseIf h2 >= 2 And h2 < 3 Then
                g1 = C
                b1 = X
            ElseIf h2 >= 3 And h2 < 4 Then
                g1 = X
                b1 = C
            ElseIf h2 >= 4 And h2 < 5 Then
                r1 = X
                b1 = C
            Else 'if (h >= 5 && h < 360)
                r1 = C
                b1 = X
            End If
            r1 = r1 + m
            g1 = g1 + m
            b1 = b1 + m

            Dim clr As New RGB()
            ' System.Math.Round rounds halves to even, so 127.5 gives 128.
            clr.R = System.Math.Round(r1 * 255)
            clr.G = System.Math.Round(g1 * 255)
            clr.B = System.Math.Round(b1 * 255)

            Return clr

        End Function

        ''' <summary>
        ''' Return a RGB of a 12 bit hex value e.g. &amp;HFFF
        ''' </summary>
        ''' <param name="strHex"></param>
        ''' <returns></returns>
        ''' <remarks>http://www.siteground.com/tutorials/php-zip/rgb_hex.htm</remarks>
        Public Shared Function FromRGB12bitHext(strHex As String) As RGB
            Dim s As String = strHex
            Dim R1, G1, B1 As Integer

            If StrComp(Left(s, 2), "0x", CompareMethod.Text) = 0 Then
                ' Only the first "0x" is replaced, case-insensitively, so CLng reads the rest as
                ' hex. Without the prefix the text is read as decimal.
                s = Replace(s, "0x", "&H", 1, 1, CompareMethod.Text)
            End If

            ' Only the low 12 bits are read, and each digit d becomes d * 16. For example, "0xFFF"
            ' gives (240,240,240) and "0x123" gives (16,32,48).
            R1 = System.Math.Round(((CLng(s) \ (16 * 16) And 15) * 16.0), 0)
            G1 = System.Math.Round(((CLng(s) \ 16 And 15) * 16.0), 0)
            B1 = System.Math.Round(((CLng(s) And 15) * 16.0), 0)

            Return New RGB(R1, G1, B1)


        End Function
        ''' <summary>
        ''' Return RGB value from 24 bit hex value
        ''' </summary>
        ''' <param name="strHex">value should be formated ByteA 00 ByteR 00 ByteG 00 ByteB</param>
        ''' <returns></returns>
        ''' <remarks>function just returns data set as a ByteA 00 ByteR 00 ByteG 00 ByteB</remarks>
        Public Shared Function fromRGB24bitHex(strHex As String) As RGB
            Dim s As String = strHex
            Dim R1, G1, B1 As Integer

            If StrComp(Left(s, 2), "0x", CompareMethod.Text) = 0 Then
                s = Replace(s, "0x", "&H", 1, 1, CompareMethod.Text)
            End If


            ' The low three bytes are read as RR, GG, BB. For example, "0xFF8000" gives
            ' (255,128,0).
            R1 = (CLng(s) \ &H10000) And &HFF
            G1 = (CLng(s) \ 256) And &HFF
            B1 = (CLng(s) And &HFF)

            Return New RGB(R1, G1, B1)


        End Function
        Public Shared Function fromFloat(dR As Single, dG As Single, dB As Single) As RGB
            Dim clr As New RGB
            With clr
                ' Expects 0 to 1 per channel. There is no clamping, and assignment rounds halves
                ' to even.
                .R = dR * 255 : .G = dG * 255 : .B = dB * 255
            End With
            Return clr
        End Function
        Public Shared Function fromFloat(vals() As Single) As RGB
            Dim clr As New RGB
            ' An array shorter than 3 returns the default (0,0,0) by falling through.
            If vals.Length >= 3 Then
                With clr
                    .R = vals(0) * 255 : .G = vals(1) * 255 : .B = vals(2) * 255
                End With
                Return clr
            End If
        End Function

        Public Shared Function DetermineTextColor(c As RGB) As RGB
            ' Only green is tested: above 102 gives near-black (1,1,1), otherwise near-white
            ' (254,254,254). Red and blue never affect the choice.
            If c.G > 102 Then
                Return DarkColor
            Else
                Return LightColor
            End If
        End Function

        Public Shared Shadows Function Equals(x As Object, y As Object) As Boolean
            ' Nothing on either side, or a non-RGB, gives False. Boxed RGBs compare by channel.
            If Not x Is Nothing AndAlso Not y Is Nothing Then
                If TypeOf x Is RGB AndAlso TypeOf y Is RGB Then
                    Return DirectCast(x, RGB) = DirectCast(y, RGB)
                Else
                    Return False
                End If
            Else

                Return False
            End If
        End Function

        Public Shared Function Similar(c1 As RGB, c2 As RGB, tolerance As Byte) As Boolean
            Dim diff As New RGB()
            'gets the difference between the colors
            diff.R = CByte(System.Math.Abs(c1.R - c2.R))
            diff.G = CByte(System.Math.Abs(c1.G - c2.G))
            diff.B = CByte(System.Math.Abs(c1.B - c2.B))

            ' Tolerance is inclusive per channel. For example, (10,10,10) against (15,8,10) with
            ' tolerance 5 gives True.
            If diff.R <= tolerance AndAlso diff.G <= tolerance AndAlso diff.B <= tolerance Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Determines the contrast ratio between two colours - must be at least 4.5:1 to comply with wcag text guidlines
        ''' </summary>
        ''' <param name="color1"></param>
        ''' <param name="color"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Contrast(color1 As RGB, color As RGB) As Double
            ' WCAG ratio with the lighter colour on top, so argument order does not matter. The
            ' range is 1 to 21. Black on white gives 1.05 / 0.05 = 21.
            If color1.Luminosity > color.Luminosity Then
                Return (color1.Luminosity + 0.05) / (color.Luminosity + 0.05)
            Else
                Return (color.Luminosity + 0.05) / (color1.Luminosity + 0.05)
            End If
        End Function

        Public Shared Function goodContrast(color1 As RGB, color As RGB) As Boolean
            ' True only for a ratio above 10. Black on white (21) passes, while grey 128 on white
            ' (about 3.95) does not.
            Return color1.Contrast(color) > 10
        End Function

        ''' <summary>
        ''' Return an interpolated color
        ''' </summary>
        ''' <param name="Color1"></param>
        ''' <param name="color"></param>
        ''' <param name="Rate">Degree of transition from this to Color</param>
        ''' <remarks></remarks>
        Public Shared Function Interpolate(Color1 As RGB, color As RGB, Rate As Double) As RGB
            Dim clr As New RGB()
            ' Linear blend: Rate 0 gives Color1 and Rate 1 gives color. For example, 0 to 200 at
            ' Rate 0.25 gives 50. Abs turns a negative result positive, and nothing caps values
            ' above 255.
            clr.R = (Abs(((Color1.R) / 255 + Rate * (((color.R / 255) - (Color1.R / 255)))) * 255))
            clr.G = (Abs(((Color1.G) / 255 + Rate * (((color.G / 255) - (Color1.G / 255)))) * 255))
            clr.B = (Abs(((Color1.B) / 255 + Rate * (((color.B / 255) - (Color1.B / 255)))) * 255))
            Return clr

        End Function

        ''' <summary>
        ''' Return an inverted color
        ''' </summary>
        Public Shared Function Invert(Color1 As RGB) As RGB
            Dim clr As New RGB()
            ' For example, (10,200,255) gives (245,55,0).
            clr.R = (255 - Color1.R)
            clr.G = (255 - Color1.G)
            clr.B = (255 - Color1.B)
            Return clr

        End Function

        ''' <summary>
        ''' Return a Complementary color
        ''' </summary>
        ''' <param name="color"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Complement(color As RGB) As RGB
            ' OPT: could use a Lookup Table [not worth the trouble]
            Dim cHue As Double = IIf(color.Hue >= 180, (color.Hue - 180), (color.Hue + 180))
            Dim s As Double = color.Value * (color.HSVSaturation / 100 - 1) + 100
            Dim v As Double = color.Value * color.HSVSaturation / s
            Return FromHSV(cHue, v, s)

        End Function

        ''' <summary>
        ''' Determines if the first Color is Greather than the second Color
        ''' </summary>
        Public Shared Function gt(Color1 As RGB, Color As RGB) As Boolean
            ' Compares channel sums. (255,0,0) and (0,0,255) are neither gt nor lt of each other.
            Return ((Color1.R - Color.R) + (Color1.G - Color.G) + (Color1.B - Color.B) > 0)

        End Function

        ''' <summary>
        ''' Determines if the first Color is Less than the second Color
        ''' </summary>
        Public Shared Function lt(Color1 As RGB, Color As RGB) As Boolean
            Return ((Color1.R - Color.R) + (Color1.G - Color.G) + (Color1.B - Color.B) < 0)

        End Function

        ''' <summary>
        ''' Returns a Random color from parent color
        ''' </summary>
        Public Shared Function Random() As RGB
            Dim clr As New RGB()
            clr.R = ColorRandom.R
            clr.G = ColorRandom.G
            clr.B = ColorRandom.B
            Return clr

        End Function

        ''' <summary>
        ''' Return the difference between two colors
        ''' </summary>
        ''' <param name="Color"></param>
        ''' <remarks></remarks>
        Public Shared Function Subtract(Color1 As RGB, color As RGB) As RGB
            Dim clr As New RGB()
            ' Each channel floors at 0. For example, (100,50,0) minus (30,80,10) gives (70,0,0).
            clr.R = If(color.R >= Color1.R, 0, (Color1.R - color.R))
            clr.G = If(color.G >= Color1.G, 0, (Color1.G - color.G))
            clr.B = If(color.B >= Color1.B, 0, (Color1.B - color.B))
            Return clr

        End Function

        ''' <summary>
        ''' Return a Sum of two colors
        ''' </summary>
        ''' <param name="Color"></param>
        ''' <remarks></remarks>
        Public Shared Function Add(Color1 As RGB, color As RGB) As RGB
            Dim clr As New RGB()
            ' Each channel caps at 255.
            clr.R = If((color.R + Color1.R) >= 255, 255, (color.R + Color1.R))
            clr.G = If((color.G + Color1.G) >= 255, 255, (color.G + Color1.G))
            clr.B = If((color.B + Color1.B) >= 255, 255, (color.B + Color1.B))
            Return clr

        End Function

        ''' <summary>
        ''' Returns the maximum union color between two colors
        ''' </summary>
        ''' <param name="Color"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Union(Color1 As RGB, Color As RGB) As RGB

            Dim clr As New RGB()
            ' Per-channel maximum. A channel of Color above 255 is never taken.
            clr.R = If((Color.R > Color1.R) AndAlso (Color.R <= 255), Color.R, Color1.R)
            clr.G = If((Color.G > Color1.G) AndAlso (Color.G <= 255), Color.G, Color1.G)
            clr.B = If((Color.B > Color1.B) AndAlso (Color.B <= 255), Color.B, Color1.B)
            Return clr

        End Function

        ''' <summary>
        ''' Returns the min intersection color between two colors
        ''' </summary>
        ''' <param name="Color"></param>
        ''' <remarks></remarks>
        Public Shared Function Intersect(Color1 As RGB, Color As RGB) As RGB
            Dim clr As New RGB()
            ' Per-channel minimum. A negative channel of Color is never taken.
            clr.R = If((Color.R < Color1.R) AndAlso (Color.R >= 0), Color.R, Color1.R)
            clr.G = If((Color.G < Color1.G) AndAlso (Color.G >= 0), Color.G, Color1.G)
            clr.B = If((Color.B < Color1.B) AndAlso (Color.B >= 0), Color.B, Color1.B)

            Return clr
        End Function

        ''' <summary>
        ''' Return the Average of the two colors
        ''' </summary>
        ''' <param name="Color"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Average(Color1 As RGB, Color As RGB) As RGB
            Dim clr As New RGB()
            ' System.Math.Round rounds halves to even. For example, 1 and 2 average to 2, and 2 and 3
            ' average to 2.
            clr.R = System.Math.Round((Color.R + Color1.R) / 2, 0)
            clr.G = System.Math.Round((Color.G + Color1.G) / 2, 0)
            clr.B = System.Math.Round((Color.B + Color1.B) / 2, 0)
            Return clr

        End Function

        ''' <summary>
        ''' Returns division color from parent color
        ''' </summary>
        ''' <param name="Divisor"></param>
        ''' <remarks></remarks>
        Public Shared Function Divide(Color1 As RGB, Divisor As Double) As RGB
            Dim clr As New RGB()

            ' A zero divisor leaves the function without a Return, giving (0,0,0).
            If Divisor <> 0 Then
                clr.R = System.Math.Round(Color1.R / Divisor, 0)
                clr.G = System.Math.Round(Color1.G / Divisor, 0)
                clr.B = System.Math.Round(Color1.B / Divisor, 0)
                Return clr
            End If

        End Function
        ''' <summary>
        ''' Return a color divided by a selected color
        ''' </summary>
        ''' <param name="Color"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Divide(Color1 As RGB, color As RGB) As RGB
            Dim clr As New RGB()
            ' A zero channel in color gives 0 for that channel. For example, 200 / 3 gives 67.
            clr.R = If(color.R <> 0, CInt(System.Math.Round(Color1.R / color.R, 0)), 0)
            clr.G = If(color.G <> 0, CInt(System.Math.Round(Color1.G / color.G, 0)), 0)
            clr.B = If(color.B <> 0, CInt(System.Math.Round(Color1.B / color.B, 0)), 0)
            Return clr

        End Function

        ''' <summary>
        ''' Return a multiplication color by Factor
        ''' </summary>
        ''' <param name="Factor"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Multiply(Color1 As RGB, Factor As Double) As RGB

            ' A negative Factor returns (0,0,0) by falling through. Results cap at 255, and
            ' fractions round half to even on assignment.
            If Factor >= 0 Then
                Dim clr As New RGB()

                clr.R = If((Color1.R * Factor) >= 255, 255, (Color1.R * Factor))
                clr.G = If((Color1.G * Factor) >= 255, 255, (Color1.G * Factor))
                clr.B = If((Color1.B * Factor) >= 255, 255, (Color1.B * Factor))

                Return clr
            End If
        End Function

        ''' <summary>
        ''' Return the product of the two colors
        ''' </summary>
        ''' <param name="Color"></param>
        ''' <param name="Color1"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Multiply(Color1 As RGB, color As RGB) As RGB
            Dim clr As New RGB()
            ' Channels are multiplied without scaling, so any product of 255 or more caps. For
            ' example, 10 and 20 give 200, while 16 and 16 give 255.
            clr.R = If((Color1.R * color.R) >= 255, 255, (Color1.R * color.R))
            clr.G = If((Color1.G * color.G) >= 255, 255, (Color1.G * color.G))
            clr.B = If((Color1.B * color.B) >= 255, 255, (Color1.B * color.B))

            Return clr

        End Function

        Public Shared Function Sort(l As ICollection(Of RGB), Optional asc As Boolean = True) As ICollection(Of RGB)
            If asc Then
                ' Ordering by gh sorts by R, then G, then B. A new List is returned and l is
                ' unchanged. OrderBy is stable, so equal colours keep their input order.
                Return l.OrderBy(Function(k) k.gh).ToList()
            Else
                Return l.OrderByDescending(Function(k) k.gh).ToList()
            End If
        End Function

        Public Shared Sub Sort(ByRef l As List(Of RGB), Optional asc As Boolean = True)
            If asc Then
                ' The caller's variable is replaced by a new List. Other references to the old
                ' list keep the old order.
                l = l.OrderBy(Function(k) k.gh).ToList()
            Else
                l = l.OrderByDescending(Function(k) k.gh).ToList()
            End If
        End Sub

#End Region

#Region "Structure Interfaces"

        ''' <summary>
        ''' Determines whether the given object is an RGB with the same channel values as this instance.
        ''' </summary>
        ''' <param name="x">An object to compare with this instance.</param>
        ''' <returns>True when the channel values are equal</returns>
        ''' <remarks></remarks>
        Public Shadows Function Equals(x As Object) As Boolean
            ' Shadows hides rather than overrides, so a call through an Object reference runs
            ' ValueType.Equals instead of this.
            If Not x Is Nothing Then
                If TypeOf x Is RGB Then
                    Return (DirectCast(x, RGB) = Me)

                Else
                    Return False

                End If

            Else

                Return False
            End If
        End Function

        Public Overloads Function GetHashCode(x As RGB) As Integer Implements IEqualityComparer(Of RGB).GetHashCode
            ' Masked form of gh, so colours equal by = share a hash. For example, (1,2,3) gives
            ' 66051.
            Return ((x.R And &HFF) << 16) Or ((x.G And &HFF) << 8) Or (x.B And &HFF)

        End Function

        ''' <summary>
        ''' Determines whether two colors have the same channel values.
        ''' </summary>
        ''' <param name="x">A color to compare.</param>
        ''' <param name="y">A color to compare.</param>
        ''' <returns>True when the channel values are equal</returns>
        ''' <remarks></remarks>
        Public Shadows Function Equals(x As RGB, y As RGB) As Boolean Implements IEqualityComparer(Of RGB).Equals
            Return x = y
        End Function

        ''' <summary>
        ''' Overloaded equals method
        ''' </summary>
        ''' <param name="x"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shadows Function Equals(x As RGB) As Boolean
            Return (Me = x)

        End Function

        Public Overrides Function ToString() As String
            ' For example, "R:255,G:128,B:0".
            Return "R:" & R & ","c & "G:" & G & ","c & "B:" & B

        End Function

        ''' <summary>
        ''' Converts the RGB color structure to normal color structure
        ''' </summary>
        ''' <param name="Alpha">colour intensity</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function toColor(Optional Alpha As Integer = 255) As Color
            ' Color.FromArgb throws ArgumentException if Alpha or a channel is outside 0 to 255.
            Return System.Drawing.Color.FromArgb(Alpha, _R, _G, _B)

        End Function

        Public Function Closer(CurrNearCol As RGB, CompColor As RGB) As Boolean
            ' True when this colour is at least as near to CompColor as CurrNearCol is, by squared
            ' RGB distance. Ties return True.
            Return ((System.Math.Pow((CurrNearCol.R - CompColor.R), 2.0) + System.Math.Pow((CurrNearCol.G - CompColor.G), 2.0) _
                       + System.Math.Pow((CurrNearCol.B - CompColor.B), 2.0)) >= (System.Math.Pow((_R - CompColor.R), 2.0) _
                           + System.Math.Pow((_G - CompColor.G), 2.0) + System.Math.Pow((_B - CompColor.B), 2.0)))

        End Function

        ''' <summary>
        ''' Determines two colors' contratst function
        ''' </summary>
        ''' <param name="color"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Contrast(color As RGB) As Double

            If Luminosity > color.Luminosity Then
                Return (Luminosity + 0.05) / (color.Luminosity + 0.05)
            Else
                Return (color.Luminosity + 0.05) / (Luminosity + 0.05)
            End If

        End Function

        ''' <summary>
        ''' Good contrast - must be at least 4.5:1 to comply with wcag text guidlines
        ''' </summary>
        ''' <param name="color"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function goodContrast(color As RGB) As Boolean
            ' Same threshold of 10 as the shared goodContrast.
            Return Me.Contrast(color) > 10
        End Function

        ''' <summary>
        ''' Return an interpolated color
        ''' </summary>
        ''' <param name="color"></param>
        ''' <param name="Rate"></param>
        ''' <remarks></remarks>
        Public Sub Interpolate(color As RGB, Rate As Double)

            Dim dAbs As Integer = 255

            Dim red, green, blue As Integer
            With color
                red = Abs(((_R) / 255 + Rate * (((.R / 255) - (_R / 255)))) * dAbs)
                green = Abs(((_G) / 255 + Rate * (((.G / 255) - (_G / 255)))) * dAbs)
                blue = Abs(((_B) / 255 + Rate * (((.B / 255) - (_B / 255)))) * dAbs)

            End With
            ' A channel above 255 makes Color.FromArgb throw ArgumentException. The shared
            ' Interpolate stores such values instead.
            Dim c = System.Drawing.Color.FromArgb(255, red, green, blue)
            R = c.R : G = c.G : B = c.B
        End Sub

        ''' <summary>
        ''' Subroutine to invert current colors
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Invert()
            ' Uses the backing fields, which gives the same result as going through the
            ' properties.
            _R = 255 - _R

            _G = 255 - _G

            _B = 255 - _B

        End Sub

        ''' <summary>
        ''' Returns a complementary Color of the base color
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Complement() As RGB
            Dim h As Double = IIf((Hue >= 180), (Hue - 180), (Hue + 180))
            Dim s As Double = Value * (HSVSaturation / 100 - 1) + 100
            Dim v As Double = Value * HSVSaturation / s
            Complement = RGB.FromHSV(h, v, s)

        End Function

        ''' <summary>
        ''' Compares this instance as x against the argument as y.
        ''' </summary>
        Public Function Compare(x As RGB) As Integer
            Return Compare(Me, x)
        End Function

        ''' <summary>
        ''' Compares the current instance with another object of the same type
        ''' </summary>
        ''' <param name="x">An object to compare with this instance.</param>
        ''' <returns>An integer that indicates the relationship between this instance and the parameter x
        ''' 0=equal -1=less than 1=greater than</returns>
        ''' <remarks></remarks>
        Public Function Compare(x As RGB, y As RGB) As Integer Implements IComparer(Of RGB).Compare
            ' Returns 0 when all channels match. It orders by R, then G, then B, as Sort does: 1
            ' when x comes after y, otherwise -1.
            If x.R = y.R And x.G = y.G And x.B = y.B Then
                Return 0
            ElseIf x.R > y.R Then
                Return 1
            ElseIf x.R = y.R And x.G > y.G Then
                Return 1
            ElseIf x.R = y.R And x.G = y.G And x.B > y.B Then
                Return 1
            Else
                Return -1

            End If

        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' The enumerator holds a copy of this structure, so later changes are not seen. It
            ' yields boxed R, G, B in that order.
            Return New RGBEnumerator(Me)

        End Function

        ''' <summary>
        ''' Determines whether current color is Greather than the second Color
        ''' </summary>
        ''' <param name="Color"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function gt(Color As RGB) As Boolean
            Return ((_R - Color.R) + (_G - Color.G) + (_B - Color.B) > 0)

        End Function

        ''' <summary>
        ''' Determines whether current color is Less than the second Color
        ''' </summary>
        ''' <param name="Color"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function lt(Color As RGB) As Boolean
            Return ((_R - Color.R) + (_G - Color.G) + (_B - Color.B) < 0)

        End Function

        ''' <summary>
        ''' Sets current color with Random values
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Randomize()
            ' With no argument, Randomize reseeds from the system timer on every call.
            VBMath.Randomize()
            ' Rnd is in [0,1), so the result is 0 to 255, with 0 and 255 about half as likely as
            ' other values.
            R = System.Math.Round(255 * Rnd(), 0)
            G = System.Math.Round(255 * Rnd(), 0)
            B = System.Math.Round(255 * Rnd(), 0)

        End Sub

        ''' <summary>
        ''' Return the difference between two colors
        ''' </summary>
        ''' <param name="color"></param>
        ''' <remarks></remarks>
        Public Sub Subtract(color As RGB)
            ' Each channel floors at 0.
            R = If(color.R >= R, 0, (R - color.R))
            G = If(color.G >= G, 0, (G - color.G))
            B = If(color.B >= B, 0, (B - color.B))

        End Sub

        ''' <summary>
        ''' Return a Sum of two colors
        ''' </summary>
        ''' <param name="color"></param>
        ''' <remarks></remarks>
        Public Sub Add(color As RGB)
            ' Each channel caps at 255.
            R = If((color.R + R) >= 255, 255, (color.R + R))
            G = If((color.G + G) >= 255, 255, (color.G + G))
            B = If((color.B + B) >= 255, 255, (color.B + B))

        End Sub

        ''' <summary>
        ''' Returns the maximum union color between two colors
        ''' </summary>
        ''' <param name="Color"></param>
        ''' <remarks></remarks>
        Public Sub Union(Color As RGB)
            ' Per-channel maximum. A channel of Color above 255 is never taken.
            If (Color.R > _R) AndAlso (Color.R <= 255) Then R = Color.R
            If (Color.G > _G) AndAlso (Color.G <= 255) Then G = Color.G
            If (Color.B > _B) AndAlso (Color.B <= 255) Then B = Color.B

        End Sub

        ''' <summary>
        ''' Returns the min intersection color between two colors
        ''' </summary>
        ''' <param name="Color"></param>
        ''' <remarks></remarks>
        Public Sub Intersect(Color As RGB)
            ' Per-channel minimum. A negative channel of Color is never taken.
            If (Color.R < _R) AndAlso (Color.R >= 0) Then R = Color.R
            If (Color.G < _G) AndAlso (Color.G >= 0) Then G = Color.G
            If (Color.B < _B) AndAlso (Color.B >= 0) Then B = Color.B

        End Sub

        ''' <summary>
        ''' Return the Average of the two colors
        ''' </summary>
        ''' <param name="Color"></param>
        ''' <remarks></remarks>
        Public Sub Average(Color As RGB)
            ' Halves round to even, as in the shared Average.
            R = System.Math.Round((Color.R + _R) / 2, 0)
            G = System.Math.Round((Color.G + _G) / 2, 0)
            B = System.Math.Round((Color.B + _B) / 2, 0)

        End Sub

        ''' <summary>
        ''' Divides this colors values by Divisor 
        ''' </summary>
        ''' <param name="Divisor"></param>
        ''' <remarks></remarks>
        Public Sub Divide(Divisor As Double)
            ' A zero divisor leaves the colour unchanged, whereas the shared Divide returns
            ' (0,0,0).
            If Divisor <> 0 Then
                R = System.Math.Round(_R / Divisor, 0)
                G = System.Math.Round(_G / Divisor, 0)
                B = System.Math.Round(_B / Divisor, 0)
            End If

        End Sub

        ''' <summary>
        ''' Divides this colors values by a selected color
        ''' </summary>
        ''' <param name="Color"></param>
        ''' <remarks></remarks>
        Public Sub Divide(Color As RGB)
            ' A zero channel leaves that channel unchanged, whereas the shared Divide sets it to
            ' 0.
            If Color.R <> 0 Then R = System.Math.Round(_R / Color.R, 0)
            If Color.G <> 0 Then G = System.Math.Round(_G / Color.G, 0)
            If Color.B <> 0 Then B = System.Math.Round(_B / Color.B, 0)

        End Sub

        ''' <summary>
        ''' Return a multiplication color by Factor
        ''' </summary>
        ''' <param name="Factor"></param>
        ''' <remarks></remarks>
        Public Sub Multiply(Factor As Double)
            ' A negative Factor leaves the colour unchanged.
            If Factor >= 0 Then
                R = If((R * Factor) >= 255, 255, (R * Factor))
                G = If((G * Factor) >= 255, 255, (G * Factor))
                B = If((B * Factor) >= 255, 255, (B * Factor))
            End If

        End Sub

        ''' <summary>
        ''' Return the product of the two colors
        ''' </summary>
        ''' <param name="Color"></param>
        ''' <remarks></remarks>
        Public Sub Multiply(Color As RGB)
            ' Channels are multiplied without scaling, and any product of 255 or more caps.
            R = If((R * Color.R) >= 255, 255, (R * Color.R))
            G = If((G * Color.G) >= 255, 255, (G * Color.G))
            B = If((B * Color.B) >= 255, 255, (B * Color.B))

        End Sub

        ''' <summary>
        ''' Walks the three channels of a copied RGB. Position -1 means before the first element.
        ''' </summary>
        <Serializable()> Private Class RGBEnumerator
            Implements IEnumerator

            Private _theRGB As RGB

            Private location As Integer

            Public Sub New(theRGB As RGB)
                _theRGB = theRGB
                Me.location = -1

            End Sub

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' location keeps rising past the end. Current throws from then on until Reset.
                location += 1
                If Me.location <= 2 Then
                    Return True
                Else
                    Return False
                End If
            End Function

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    If Me.location < 0 OrElse Me.location > 2 Then
                        Throw New InvalidOperationException(
                        "The enumerator is either before the first element or after the last element of the RGB")

                    Else
                        Return _theRGB.Item(CType(Me.location, UInteger))
                    End If
                End Get

            End Property

            Public Sub Reset() Implements IEnumerator.Reset
                Me.location = -1

            End Sub

        End Class

        <Serializable()> Public Class RGBCompararByAvgAsc
            Implements System.Collections.Generic.IComparer(Of RGB)

            Public Function Compare(p1 As RGB, p2 As RGB) As Integer
                ' Returns 0 when the channel sums are equal, 1 if p1's channel sum is larger, else
                ' -1.
                If Not p1.gt(p2) AndAlso Not p1.lt(p2) Then Return 0
                If p1.gt(p2) Then Return 1
                Return -1
            End Function

            Public Function Compare1(x As RGB, y As RGB) As Integer Implements IComparer(Of RGB).Compare
                Return Compare(x, y)
            End Function

        End Class

#End Region

    End Structure

End Namespace
