' Collects stand-alone math helpers in one module: overlap and containment tests for rectangles,
' checksum tests for nine-digit routing numbers and card numbers, parsing of digit strings in
' bases up to 36, 4x4 transformation matrices built from Vectrix rows, conversions between Vector,
' Vectrix, Point and Orientation, guarded trigonometric inverses, and a seedable pseudo-random
' generator. The transformation builders put translation in the fourth row, so points are treated
' as row vectors with S = 1, which VectorToVectrix and POINTAPIToVectrix supply. The random
' functions share one module-level seed, rndSeed: MyRandomize rewrites part of it and each MyRnd
' call advances it, so call order decides the sequence. Matrix stores its four rows as Vectrix
' fields A to D and converts to and from Matrix4.
#Region " Imports "

Imports System.Drawing

#End Region

Namespace Math

    Public Module MathSupport

#Region " Enumerations "

        ''' <summary>
        ''' Describes the type of basic matrices.
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum BaseMatrix
            ''' <summary>
            ''' This the 3D identity matrix composed with a 4x4 array.
            ''' </summary>
            ''' <remarks>
            ''' D.O.M: 04/11/2013 (corrected description)
            ''' </remarks>
            Identity
            Unit
            Null
            [Random]
        End Enum

        ''' <summary>
        ''' Describes the type of basic vectors.
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum BaseVector
            Unit
            Null
            [Random]
            Forward
            Left
            Up
        End Enum

        ''' <summary>
        ''' Values 1 and 2 are matched by TransformScaleRotation; a value outside them leaves that
        ''' function's rotation at identity.
        ''' </summary>
        Public Enum RotationDirection
            LeftHand = 1
            RightHand = 2
        End Enum

        ''' <summary>
        ''' The Axis argument of TransformationRotate: pitch turns about X, yaw about Y.
        ''' </summary>
        Public Enum TransformRotate
            ''' <summary>
            ''' Pitch and Yaw equal the Case 1 and Case 2 labels in TransformationRotate, which
            ''' takes a plain Integer; Case 3 (about Z) has no member here and must be passed as 3.
            ''' </summary>
            Pitch = 1
            Yaw = 2
        End Enum

#End Region

#Region " Constants "

        ''' <summary>
        ''' Pi is written to 15 significant digits; Sec, Csc and Cot compare their input against
        ''' exact multiples of this constant, and the degree/radian conversions divide by it.
        ''' </summary>
        Public Const Pi As Double = 3.14159265358979
        Public Const CNear As Single = 0.01F
        Public Const CFar As Single = 5000.0F
        Public Const BIG_NUMBER As Long = 65535L
        Public Const EPSILON As Single = 0.0001F

        ''' <summary>
        ''' Seed of the generator in the Random Numbers region; as a module field it is one value
        ''' shared by every caller. MyRnd reads and replaces it on each call and the MyRandomize
        ''' overloads rewrite its middle bits, so without reseeding the sequence repeats from this
        ''' start value on every run.
        ''' </summary>
        Friend rndSeed As Integer = 327680

#End Region

#Region " Rectangles "

        Public Function RectanglesOverlap(r1 As Rectangle, r2 As Rectangle) As Boolean
            Dim horizontalOverlap As Boolean = True
            Dim verticalOverlap As Boolean = True
            ' And binds tighter than Or, so this reads as (r1 wholly left of r2) Or (r2 wholly
            ' left of r1); edges that touch still count as overlapping. Example: r1 spanning X 0
            ' to 10 and r2 starting at X 20 gives 0 < 20 And 10 < 20, so horizontalOverlap becomes
            ' False.
            If r1.Left < r2.Left And r1.Right < r2.Left Or r1.Left > r2.Left And r2.Right < r1.Left Then
                horizontalOverlap = False
            End If
            If r1.Top < r2.Top And r1.Bottom < r2.Top Or r1.Top > r2.Top And r2.Bottom < r1.Top Then
                verticalOverlap = False
            End If
            Return horizontalOverlap And verticalOverlap
        End Function

        ''' <summary>
        ''' Counts how many of rec1's four corners lie in rec2, edges included, giving 0 to 4;
        ''' corners are taken at X+Width and Y+Height, on Right and Bottom. A count of 4 means rec1
        ''' sits within rec2, but 0 does not mean they are apart, since rec2 may lie inside rec1.
        ''' Example: rec1 (0,0,10,10) and rec2 (5,5,10,10) share only corner (10,10), so the count
        ''' is 1.
        ''' </summary>
        Public Function RectangleInRectangle(rec1 As Rectangle, rec2 As Rectangle) As Integer
            Dim count As Integer = 0
            Dim corner As Point = New Point(rec1.X, rec1.Y)
            If PointInRectangle(corner, rec2) Then
                count += 1
            End If
            corner = New Point(rec1.X, rec1.Y + rec1.Height)
            If PointInRectangle(corner, rec2) Then
                count += 1
            End If
            corner = New Point(rec1.X + rec1.Width, rec1.Y + rec1.Height)
            If PointInRectangle(corner, rec2) Then
                count += 1
            End If
            corner = New Point(rec1.X + rec1.Width, rec1.Y)
            If PointInRectangle(corner, rec2) Then
                count += 1
            End If
            Return count
        End Function

        ''' <summary>
        ''' Inclusive on all four edges, unlike Rectangle.Contains, which leaves Right and Bottom
        ''' out; RectangleInRectangle relies on this to count corners lying exactly on rec2's Right
        ''' or Bottom.
        ''' </summary>
        Public Function PointInRectangle(p As Point, r As Rectangle) As Boolean
            If p.X >= r.Left And p.X <= r.Right And p.Y >= r.Top And p.Y <= r.Bottom Then
                Return True
            End If
            Return False
        End Function

#End Region

#Region " Validation "

        ''' <summary>
        ''' Weights the nine digits 3, 7, 1, 3, 7, 1, 3, 7, 1 and accepts when the weighted sum is a
        ''' multiple of 10. Example: "100000007" gives 3*1 + 1*7 = 10, so True. Input not nine
        ''' characters long or rejected by IsNumeric returns False without summing.
        ''' </summary>
        Public Function ValidateRoutingNumberDigits(RoutingNumber As String) As Boolean
            If RoutingNumber.Length = 9 AndAlso IsNumeric(RoutingNumber) Then
                Dim checksum As Long = CLng(3 * Val(Mid(RoutingNumber, 1, 1)) + 7 * Val(Mid(RoutingNumber, 2, 1)) + Val(Mid(RoutingNumber, 3, 1)) +
                                            3 * Val(Mid(RoutingNumber, 4, 1)) + 7 * Val(Mid(RoutingNumber, 5, 1)) + Val(Mid(RoutingNumber, 6, 1)) +
                                            3 * Val(Mid(RoutingNumber, 7, 1)) + 7 * Val(Mid(RoutingNumber, 8, 1)) + Val(Mid(RoutingNumber, 9, 1)))
                Return checksum Mod 10 = 0
            End If
            Return False
        End Function

        ''' <summary>
        ''' Card check for 13 to 19 characters: digits are read from the right, every second one is
        ''' doubled, each product is reduced to its digit sum, and the total must be a multiple of
        ''' 10.
        ''' </summary>
        Public Function ValidateCreditCardNumber(ccnum As String) As Boolean
            Dim digits(), weighted() As Integer
            Dim total As Integer
            If ccnum.Length > 12 AndAlso ccnum.Length < 20 AndAlso IsNumeric(ccnum) Then
                ReDim digits(19)
                ReDim weighted(19)
                Dim sums() As Integer
                Dim padded As String
                Dim index As Integer = 0
                ' Format with a 20-zero pattern is relied on to yield a zero-padded digit string,
                ' so Mid can address digits by their distance from the right end whatever the
                ' input length.
                padded = Format(ccnum, "00000000000000000000")
                ' Index 0 is the rightmost digit, read at position padded.Length - index; odd
                ' indexes get multiplier 2, even ones 1. The loop stops at 19, so the 19 rightmost
                ' characters take part, which covers the longest accepted input.
                Do While index <> 19
                    Dim multiplier As Integer = If((index + 1) Mod 2 <> 0, 1, 2)
                    weighted(index) = CInt(CDbl(Mid(padded, padded.Length - index, 1)) * multiplier)
                    index += 1
                Loop
                ReDim sums(19)
                index = 0
                ' Folds each product into its digit sum; products reach at most 18, so a two-digit
                ' product is 1 plus its last digit. Weighted / 10 is a Double that CInt rounds,
                ' hence two branches: for 16, 1.6 rounds to 2 and the first branch gives 6 + (2 -
                ' 1) = 7; for 12, 1.2 rounds to 1 and the second gives CInt(2 + 1.2) = 3.
                Do While index <> 19
                    Try
                        If weighted(index) < 10 Then
                            sums(index) = weighted(index)
                        Else
                            sums(index) = weighted(index) Mod 10
                            If weighted(index) / 10 < CInt(weighted(index) / 10) Then
                                sums(index) += CInt(weighted(index) / 10) - 1
                            Else
                                sums(index) = CInt(sums(index) + weighted(index) / 10)
                            End If
                        End If
                    Catch ex As Exception
                        ' Any exception while folding counts that position as 0 and the loop
                        ' continues.
                        sums(index) = 0
                    End Try
                    total += sums(index)
                    index += 1
                Loop
                Return total Mod 10 = 0
            End If
            Return False
        End Function

#End Region

#Region " Number Bases "

        ''' <summary>
        ''' Reads the string right to left, multiplying each digit by the next power of radix.
        ''' Letters are lowercased first and map a to 10 through z to 35, so bases up to 36 are
        ''' expressible. Example: "1F" in radix 16 gives 15 * 1 + 1 * 16 = 31. An empty string
        ''' returns 0; any other character, or a digit not below radix, throws.
        ''' </summary>
        Public Function ConvertFromBase(input As String, radix As Integer) As Long
            input = input.ToLower()
            Dim charCode As Integer
            Dim digit As Short
            Dim result As Long = 0
            digit = 0
            charCode = 0
            Dim power As Integer = 0
            For position As Integer = input.Length - 1 To 0 Step -1
                charCode = Asc(input.Substring(position, 1))
                If charCode <= 57 AndAlso charCode >= 48 Then
                    Short.TryParse(input.Substring(position, 1), digit)
                ElseIf charCode <= 122 AndAlso charCode >= 97 Then
                    digit = CShort(10 + (charCode - 97))
                Else
                    Throw New Exception("Invalid digit.")
                End If
                If digit >= radix Then
                    Throw New Exception("Digit values must be less that the base value.")
                End If
                result += digit * CLng(System.Math.Pow(radix, power))
                power += 1
            Next
            Return result
        End Function

#End Region

#Region " Transformations "

        ''' <summary>
        ''' Builds a rotation by Angle radians about X (Axis 1), Y (Axis 2) or Z (Axis 3), one
        ''' Vectrix per row. Example: Axis 3 with Angle π/2 makes row A about (0, 1, 0, 0) and row B
        ''' about (-1, 0, 0, 0), so row vector (1, 0, 0, 1) times this matrix gives (0, 1, 0, 1).
        ''' Any other Axis leaves result as a zero-filled Matrix.
        ''' </summary>
        Public Function TransformationRotate(Axis As Integer, Angle As Single) As Matrix
            Dim result As Matrix
            Select Case Axis
                Case 1
                    result = MatrixMath.MatrixInput(VectrixMath.VectrixInput(1, 0, 0, 0),
                                                    VectrixMath.VectrixInput(0, CSng(System.Math.Cos(Angle)), CSng(System.Math.Sin(Angle)), 0),
                                                    VectrixMath.VectrixInput(0, CSng(-System.Math.Sin(Angle)), CSng(System.Math.Cos(Angle)), 0),
                                                    VectrixMath.VectrixInput(0, 0, 0, 1))
                Case 2
                    result = MatrixMath.MatrixInput(VectrixMath.VectrixInput(CSng(System.Math.Cos(Angle)), 0, CSng(-System.Math.Sin(Angle)), 0),
                                                    VectrixMath.VectrixInput(0, 1, 0, 0),
                                                    VectrixMath.VectrixInput(CSng(System.Math.Sin(Angle)), 0, CSng(System.Math.Cos(Angle)), 0),
                                                    VectrixMath.VectrixInput(0, 0, 0, 1))
                Case 3
                    result = MatrixMath.MatrixInput(VectrixMath.VectrixInput(CSng(System.Math.Cos(Angle)), CSng(System.Math.Sin(Angle)), 0, 0),
                                                    VectrixMath.VectrixInput(CSng(-System.Math.Sin(Angle)), CSng(System.Math.Cos(Angle)), 0, 0),
                                                    VectrixMath.VectrixInput(0, 0, 1, 0),
                                                    VectrixMath.VectrixInput(0, 0, 0, 1))
            End Select
            Return result
        End Function

        ''' <summary>
        ''' Puts Factor's components on the diagonal and 1 in the S slot, so S is unchanged; a zero
        ''' component flattens that axis.
        ''' </summary>
        Public Function TransformationScale(Factor As Vector) As Matrix
            Dim result As Matrix = MatrixMath.MatrixInput(VectrixMath.VectrixInput(CSng(Factor.X), 0, 0, 0),
                                                          VectrixMath.VectrixInput(0, CSng(Factor.Y), 0, 0),
                                                          VectrixMath.VectrixInput(0, 0, CSng(Factor.Z), 0),
                                                          VectrixMath.VectrixInput(0, 0, 0, 1))
            Return result
        End Function

        ''' <summary>
        ''' Places Distance in row D, which a row vector picks up S times: (2, 3, 4, 1) with
        ''' Distance (1, 0, 0) becomes (3, 3, 4, 1), while S = 0 leaves a direction untranslated.
        ''' </summary>
        Public Function TransformationTranslate(Distance As Vector) As Matrix
            Dim result As Matrix = MatrixMath.MatrixInput(VectrixMath.VectrixInput(1, 0, 0, 0),
                                                          VectrixMath.VectrixInput(0, 1, 0, 0),
                                                          VectrixMath.VectrixInput(0, 0, 1, 0),
                                                          VectrixMath.VectrixInput(CSng(Distance.X), CSng(Distance.Y), CSng(Distance.Z), 1))
            Return result
        End Function

        ''' <summary>
        ''' Fills rows A to C from the cosine and sine of Angle (radians) and AxV's components: each
        ''' diagonal entry is cos(Angle) * (1 - component squared), and sine terms sit off the
        ''' diagonal with opposite signs in mirrored positions. Row D is (0, 0, 0, 1), so no
        ''' translation is added.
        ''' </summary>
        Public Function TransformationRightHandRotateArbitraryAxis(AxV As Vector, Angle As Double) As Matrix
            Dim result As Matrix
            result.A = VectrixMath.VectrixInput(CSng(-System.Math.Cos(Angle) * AxV.X ^ 2 + System.Math.Cos(Angle)),
                                                CSng(-System.Math.Cos(Angle) * AxV.X * AxV.Y + System.Math.Sin(Angle) * AxV.Z),
                                                CSng(-System.Math.Cos(Angle) * AxV.X * AxV.Z - System.Math.Sin(Angle) * AxV.Y),
                                                0)
            result.B = VectrixMath.VectrixInput(CSng(-System.Math.Cos(Angle) * AxV.X * AxV.Y - System.Math.Sin(Angle) * AxV.Z),
                                                CSng(-System.Math.Cos(Angle) * AxV.Y ^ 2 + System.Math.Cos(Angle)),
                                                CSng(-System.Math.Cos(Angle) * AxV.Y * AxV.Z + System.Math.Sin(Angle) * AxV.X),
                                                0)
            result.C = VectrixMath.VectrixInput(CSng(-System.Math.Cos(Angle) * AxV.X * AxV.Z + System.Math.Sin(Angle) * AxV.Y),
                                                CSng(-System.Math.Cos(Angle) * AxV.Y * AxV.Z - System.Math.Sin(Angle) * AxV.X),
                                                CSng(-System.Math.Cos(Angle) * AxV.Z ^ 2 + System.Math.Cos(Angle)),
                                                0)
            result.D = VectrixMath.VectrixInput(0, 0, 0, 1)
            Return result
        End Function

        ''' <summary>
        ''' Same entries as the right-hand version with every sine term's sign flipped; since cosine
        ''' is even and sine odd, this equals TransformationRightHandRotateArbitraryAxis(AxV,
        ''' -Angle).
        ''' </summary>
        Public Function TransformationLeftHandRotateArbitraryAxis(AxV As Vector, Angle As Double) As Matrix
            Dim result As Matrix
            result.A = VectrixMath.VectrixInput(CSng(-System.Math.Cos(Angle) * AxV.X ^ 2 + System.Math.Cos(Angle)),
                                                CSng(-System.Math.Cos(Angle) * AxV.X * AxV.Y - System.Math.Sin(Angle) * AxV.Z),
                                                CSng(-System.Math.Cos(Angle) * AxV.X * AxV.Z + System.Math.Sin(Angle) * AxV.Y),
                                                0)
            result.B = VectrixMath.VectrixInput(CSng(-System.Math.Cos(Angle) * AxV.X * AxV.Y + System.Math.Sin(Angle) * AxV.Z),
                                                CSng(-System.Math.Cos(Angle) * AxV.Y ^ 2 + System.Math.Cos(Angle)),
                                                CSng(-System.Math.Cos(Angle) * AxV.Y * AxV.Z - System.Math.Sin(Angle) * AxV.X),
                                                0)
            result.C = VectrixMath.VectrixInput(CSng(-System.Math.Cos(Angle) * AxV.X * AxV.Z - System.Math.Sin(Angle) * AxV.Y),
                                                CSng(-System.Math.Cos(Angle) * AxV.Y * AxV.Z + System.Math.Sin(Angle) * AxV.X),
                                                CSng(-System.Math.Cos(Angle) * AxV.Z ^ 2 + System.Math.Cos(Angle)),
                                                0)
            result.D = VectrixMath.VectrixInput(0, 0, 0, 1)
            Return result
        End Function

        ''' <summary>
        ''' Picks the left- or right-hand matrix about ScaleOrientation by Angle, then runs Scale
        ''' through it with VectorMath.VectorMatrixDotProductToVector. A Direction outside the two
        ''' enum values keeps the identity matrix.
        ''' </summary>
        Public Function TransformScaleRotation(Scale As Vector, ScaleOrientation As Vector, Angle As Double, Optional Direction As RotationDirection = RotationDirection.RightHand) As Vector
            Dim rotation As Matrix = MatrixMath.MatrixIdentity()
            Select Case Direction
                Case RotationDirection.LeftHand
                    rotation = TransformationLeftHandRotateArbitraryAxis(ScaleOrientation, Angle)
                Case RotationDirection.RightHand
                    rotation = TransformationRightHandRotateArbitraryAxis(ScaleOrientation, Angle)
            End Select
            Return VectorMath.VectorMatrixDotProductToVector(Scale, rotation)
        End Function

#End Region

#Region " Conversions "

        ''' <summary>
        ''' S is set to 1 so a matrix from TransformationTranslate moves the point.
        ''' </summary>
        Public Function VectorToVectrix(A As Vector) As Vectrix
            Dim result As Vectrix
            result.X = A.X
            result.Y = A.Y
            result.Z = A.Z
            result.S = 1
            Return result
        End Function

        ''' <summary>
        ''' CInt rounds to nearest with ties to even, so 2.5 maps to 2 and 3.5 to 4; Z is dropped.
        ''' </summary>
        Public Function VectorToPOINTAPI(A As Vector) As Point
            Dim result As Point
            result.X = CInt(A.X)
            result.Y = CInt(A.Y)
            Return result
        End Function

        ''' <summary>
        ''' Z is never assigned and keeps the structure's default.
        ''' </summary>
        Public Function POINTAPIToVector(A As Point) As Vector
            Dim result As Vector
            result.X = A.X
            result.Y = A.Y
            Return result
        End Function

        ''' <summary>
        ''' Z keeps its default and S is 1, marking a point that translation applies to.
        ''' </summary>
        Public Function POINTAPIToVectrix(A As Point) As Vectrix
            Dim result As Vectrix
            result.X = A.X
            result.Y = A.Y
            result.S = 1
            Return result
        End Function

        ''' <summary>
        ''' Drops S; X, Y and Z are not divided by it.
        ''' </summary>
        Public Function VectrixToVector(A As Vectrix) As Vector
            Dim result As Vector
            result.X = A.X
            result.Y = A.Y
            result.Z = A.Z
            Return result
        End Function

        ''' <summary>
        ''' Z and S are ignored; rounding works as in VectorToPOINTAPI.
        ''' </summary>
        Public Function VectrixToPOINTAPI(A As Vectrix) As Point
            Dim result As Point
            result.X = CInt(A.X)
            result.Y = CInt(A.Y)
            Return result
        End Function

        ''' <summary>
        ''' Turns forward (0, 0, 1) by a pitch matrix combined before a yaw matrix; swapping the two
        ''' MatrixDotProduct calls changes the result, since rotations about different axes do not
        ''' commute. Pitch and Yaw are narrowed to Single and used as radians.
        ''' </summary>
        Public Function OrientationToVector(A As Orientation) As Vector
            Dim transform As Matrix = MatrixMath.MatrixIdentity()
            transform = MatrixMath.MatrixDotProduct(transform, TransformationRotate(TransformRotate.Pitch, CSng(A.Pitch)))
            transform = MatrixMath.MatrixDotProduct(transform, TransformationRotate(TransformRotate.Yaw, CSng(A.Yaw)))
            Return VectorMath.VectorMatrixDotProductToVector(VectorMath.VectorInput(0, 0, 1), transform)
        End Function

        ''' <summary>
        ''' Yaw comes from the vector's shadow on the X-Z plane against forward (0, 0, 1), pitch
        ''' from the angle between the vector and that shadow; VectorAngle's result goes through
        ''' ArcCos, so it is used as a cosine and each angle starts in 0 to π. Signs are then set:
        ''' negative X makes yaw negative, positive Y makes pitch negative.
        ''' </summary>
        Public Function VectorToOrientation(A As Vector) As Orientation
            Dim result As Orientation
            result.Yaw = ArcCos(VectorMath.VectorAngle(VectorMath.VectorInput(CSng(A.X), 0, CSng(A.Z)), VectorMath.VectorInput(0, 0, 1)))
            result.Pitch = ArcCos(VectorMath.VectorAngle(VectorMath.VectorInput(CSng(A.X), CSng(A.Y), CSng(A.Z)), VectorMath.VectorInput(CSng(A.X), 0, CSng(A.Z))))
            If A.X < 0 Then
                result.Yaw = -result.Yaw
            End If
            If A.Y > 0 Then
                result.Pitch = -result.Pitch
            End If
            Return result
        End Function

        ''' <summary>
        ''' Same computation as toDeg; DegreeToRadian matches toRad.
        ''' </summary>
        Public Function RadianToDegree(AngleRadian As Single) As Single
            Return CSng(AngleRadian * 180.0F / Pi)
        End Function

        Public Function DegreeToRadian(AngleDegree As Single) As Single
            Return CSng(AngleDegree * Pi / 180)
        End Function

#End Region

#Region " Trigonometry "

        ''' <summary>
        ''' Change of base through natural logs. Base 1 would divide by Log(1) = 0, so it returns 0
        ''' instead; a zero or negative Number yields the infinity or NaN that System.Math.Log
        ''' gives.
        ''' </summary>
        Public Function LogN(Number As Double, Base As Double) As Double
            Dim result As Double
            If Base <> 1 Then
                result = System.Math.Log(Number) / System.Math.Log(Base)
            End If
            Return result
        End Function

        ''' <summary>
        ''' Returns 0, not a secant, when Number equals exactly ±Pi/2 of the Pi constant; inputs
        ''' merely close to those still divide and give very large results.
        ''' </summary>
        Public Function Sec(Number As Double) As Double
            Dim result As Double
            If Not (Number = Pi / 2) And Not (Number = -Pi / 2) Then
                result = 1 / System.Math.Cos(Number)
            End If
            Return result
        End Function

        ''' <summary>
        ''' Returns 0 at exactly 0 or Pi; other multiples of π, such as 2 * Pi or -Pi, are not
        ''' caught.
        ''' </summary>
        Public Function Csc(Number As Double) As Double
            Dim result As Double
            If Not (Number = 0) And Not (Number = Pi) Then
                result = 1 / System.Math.Sin(Number)
            End If
            Return result
        End Function

        ''' <summary>
        ''' Uses 1 / Tan with the same guard and the same 0 result as Csc.
        ''' </summary>
        Public Function Cot(Number As Double) As Double
            Dim result As Double
            If Not (Number = 0) And Not (Number = Pi) Then
                result = 1 / System.Math.Tan(Number)
            End If
            Return result
        End Function

        ''' <summary>
        ''' Exact ±1 return ±π/2 directly, since the formula would divide by Sqrt(0). For |Number|
        ''' &lt; 1 it uses Atan(x / Sqrt(1 - x²)); inputs outside [-1, 1] return 0,
        ''' indistinguishable from ArcSin(0).
        ''' </summary>
        Public Function ArcSin(Number As Double) As Double
            Dim result As Double
            Select Case Number
                Case 1
                    result = Pi / 2
                Case -1
                    result = -Pi / 2
                Case Else
                    If System.Math.Abs(Number) < 1 Then
                        result = System.Math.Atan(Number / System.Math.Sqrt(-Number ^ 2 + 1))
                    End If
            End Select
            Return result
        End Function

        ''' <summary>
        ''' Computes π/2 minus the arcsine through Atan, with 2 * Atan(1) standing for π/2. Example:
        ''' 0.5 gives Atan(-0.5 / 0.866) = -π/6, plus π/2, which is π/3. Out-of-range input returns
        ''' 0, the same as ArcCos(1), and VectorToOrientation receives that silently.
        ''' </summary>
        Public Function ArcCos(Number As Double) As Double
            Dim result As Double
            Select Case Number
                Case 1
                    result = 0
                Case -1
                    result = Pi
                Case Else
                    If System.Math.Abs(Number) < 1 Then
                        result = System.Math.Atan(-Number / System.Math.Sqrt(-Number ^ 2 + 1)) + 2 * System.Math.Atan(1)
                    End If
            End Select
            Return result
        End Function

        ''' <summary>
        ''' For |Number| &gt; 1 the result is π/2 - Atan(Sign(x) / Sqrt(x² - 1)): 2 gives π/2 - π/6
        ''' = π/3 and -2 gives π/2 + π/6 = 2π/3. Values strictly between -1 and 1 return 0.
        ''' </summary>
        Public Function ArcSec(Number As Double) As Double
            Dim result As Double
            Select Case Number
                Case 1
                    result = 0
                Case -1
                    result = Pi
                Case Else
                    If System.Math.Abs(Number) > 1 Then
                        result = 2 * System.Math.Atan(1) - System.Math.Atan(System.Math.Sign(Number) / System.Math.Sqrt(Number ^ 2 - 1))
                    End If
            End Select
            Return result
        End Function

        ''' <summary>
        ''' Same guard as ArcSec: 2 gives Atan(1 / √3) = π/6 and -2 gives -π/6; inputs strictly
        ''' between -1 and 1 return 0.
        ''' </summary>
        Public Function ArcCsc(Number As Double) As Double
            Dim result As Double
            Select Case Number
                Case 1
                    result = Pi / 2
                Case -1
                    result = -Pi / 2
                Case Else
                    If System.Math.Abs(Number) > 1 Then
                        result = System.Math.Atan(System.Math.Sign(Number) / System.Math.Sqrt(Number ^ 2 - 1))
                    End If
            End Select
            Return result
        End Function

        ''' <summary>
        ''' Adds π/2 to Atan(Number), so results lie strictly between 0 and π; Number 0 gives π/2.
        ''' </summary>
        Public Function ArcCot(Number As Double) As Double
            Return System.Math.Atan(Number) + 2 * System.Math.Atan(1)
        End Function

        ''' <summary>
        ''' Acos of a value pushed past ±1 by rounding would give NaN, so anything beyond 0.9999 in
        ''' magnitude returns 0 or π. The clamp also snaps 0.99995 to 0 rather than its small true
        ''' angle.
        ''' </summary>
        Public Function acosEx(x As Single) As Single
            If System.Math.Abs(x) > 0.9999F Then
                Return If(x > 0, 0.0F, toRad(180))
            End If
            Return CSng(System.Math.Acos(x))
        End Function

        ''' <summary>
        ''' Pi is Double, so the product is computed in Double and then narrowed to Single.
        ''' </summary>
        Public Function toRad(x As Single) As Single
            Return CSng(x * Pi / 180)
        End Function

        Public Function toDeg(x As Single) As Single
            Return CSng(x * 180.0F / Pi)
        End Function

#End Region

#Region " Random Numbers "

        ''' <summary>
        ''' Seconds since local midnight with a millisecond fraction: 01:02:03.500 gives (60 + 2) *
        ''' 60 + 3 + 0.5 = 3723.5. A Single keeps about seven significant digits, so late in the day
        ''' part of the millisecond fraction is rounded away.
        ''' </summary>
        Public Function GetTimer() As Single
            Dim current As DateTime = DateTime.Now
            Return CSng((60 * current.Hour + current.Minute) * 60 + current.Second + current.Millisecond / 1000)
        End Function

        ''' <summary>
        ''' Advances the generator once, as MyRnd(1) does.
        ''' </summary>
        Public Function MyRnd() As Single
            Return MyRnd(1)
        End Function

        ''' <summary>
        ''' Number &gt; 0 advances the seed one step; Number = 0 skips both branches and returns the
        ''' previous value again; Number &lt; 0 first replaces the seed with one derived from
        ''' Number's Single bit pattern, so the same negative argument always yields the same value.
        ''' The result is seed / 2^24, in [0, 1).
        ''' </summary>
        Public Function MyRnd(Number As Single) As Single
            Dim seed As Integer = rndSeed
            If Number <> 0 Then
                If Number < 0 Then
                    seed = BitConverter.ToInt32(BitConverter.GetBytes(Number), 0)
                    Dim bits As Long = seed
                    ' The bit pattern is widened to Long and masked to 32 unsigned bits, then its
                    ' top byte is added and the sum is cut to 24 bits, the generator's state
                    ' width.
                    bits = bits And 4294967295L
                    seed = CInt((bits + (bits >> 24)) And 16777215L)
                End If
                ' Long arithmetic keeps any Integer seed times a multiplier under 2^31 in range,
                ' and the And mask leaves 24 nonnegative bits even when the seed is negative.
                seed = CInt((seed * 1140671485L + 12820163L) And 16777215L)
            End If
            ' Stored even for Number = 0, which leaves rndSeed unchanged.
            rndSeed = seed
            Return seed / 16777216.0F
        End Function

        ''' <summary>
        ''' Mixes the current time into the seed: GetTimer's Single bit pattern has its two 16-bit
        ''' halves XORed and shifted left 8, then ORed into the seed after &amp;HFF0000FF keeps only
        ''' its low and top bytes. The next MyRnd call starts from this state.
        ''' </summary>
        Public Sub MyRandomize()
            Dim bits, seed As Integer
            Dim timerValue As Single = GetTimer()
            seed = rndSeed
            bits = BitConverter.ToInt32(BitConverter.GetBytes(timerValue), 0)
            bits = ((bits And &HFFFF) Xor (bits >> 16)) << 8
            seed = (seed And &HFF0000FF) Or bits
            rndSeed = seed
        End Sub

        ''' <summary>
        ''' Seeds from the Double's high 32 bits (sign, exponent and top of the mantissa): byte
        ''' offset 4 on little-endian hardware and 0 on big-endian select that same word. Mixing
        ''' then matches the parameterless overload, so doubles differing only in their low 32 bits
        ''' give the same seed.
        ''' </summary>
        Public Sub MyRandomize(Number As Double)
            Dim bits As Integer
            Dim seed As Integer = rndSeed
            If BitConverter.IsLittleEndian Then
                bits = BitConverter.ToInt32(BitConverter.GetBytes(Number), 4)
            Else
                bits = BitConverter.ToInt32(BitConverter.GetBytes(Number), 0)
            End If
            bits = ((bits And &HFFFF) Xor (bits >> 16)) << 8
            seed = (seed And &HFF0000FF) Or bits
            rndSeed = seed
        End Sub

#End Region

    End Module

    ''' <summary>
    ''' Describes a matrix composed by four Vectrix.
    ''' </summary>
    ''' <remarks>
    ''' When declaring a matrix, you MUST assume that it will contain vecTRIX. As an example
    ''' of the syntax, your declaration for the left-right top-bottom unit vector should look
    ''' like this:
    ''' <code>
    ''' Dim Matrix as Matrix
    ''' Matrix.A.X = 1
    ''' Matrix.A.Y = 0
    ''' Matrix.A.Z = 0
    ''' Matrix.A.S = 0
    ''' Matrix.B ...
    ''' </code>
    ''' The code above describes this matrix:
    ''' <value>
    ''' {1,0,0,0},
    ''' {...,...,...,...},
    ''' {...,...,...,...},
    ''' {...,...,...,...}
    ''' </value>
    ''' And corresponds to this matrix when expressed in Vectrix formatting:
    ''' <value>
    ''' {XAxisVector},
    ''' {YAxisVector},
    ''' {ZAxisVector},
    ''' {SAxisVector}
    ''' </value>
    ''' To draw special matrices, use the method ...MatrixInput(...).
    ''' </remarks>
    Public Structure Matrix
        ''' <summary>
        ''' Describes the X-Axis in a matrix (row no. 1)
        ''' </summary>
        Public A As Vectrix

        ''' <summary>
        ''' Describes the Y-Axis in a matrix (row no. 2)
        ''' </summary>
        Public B As Vectrix

        ''' <summary>
        ''' Describes the Z-Axis in a matrix (row no. 3)
        ''' </summary>
        Public C As Vectrix

        ''' <summary>
        ''' Describes the S-Axis in a matrix (row no. 4)
        ''' </summary>
        Public D As Vectrix

        ''' <summary>
        ''' Joins the four rows with " | " in order A, B, C, D, each shown by Vectrix's own
        ''' ToString.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return String.Format("{0} | {1} | {2} | {3}", A, B, C, D)
        End Function

        ''' <summary>
        ''' Widening, so a Matrix can go wherever a Matrix4 is expected without a cast; the Matrix4
        ''' constructor taking a Matrix builds the result.
        ''' </summary>
        Public Shared Widening Operator CType(m As Matrix) As Matrix4
            Return New Matrix4(m)
        End Operator

        ''' <summary>
        ''' Narrowing, so converting from Matrix4 needs an explicit CType; MatrixMath.MatrixInput
        ''' rebuilds the rows.
        ''' </summary>
        Public Shared Narrowing Operator CType(m As Matrix4) As Matrix
            Return MatrixMath.MatrixInput(m)
        End Operator
    End Structure

End Namespace
