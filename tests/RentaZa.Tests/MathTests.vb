Imports System.ComponentModel
Imports RentaZa.Math

Public Class MathTests
    ''' <summary>
    ''' Decimal places Assert.Equal uses for floating-point results.
    ''' </summary>
    Private Const Tol As Integer = 6

    <Fact>
    Public Sub TranslateTrans_MovesAVectorByItsOffset()
        ' Multiplying a vector by a transform applies it: (1, 2, 3) moved by (5, 0, 0) is (6, 2,
        ' 3).
        Dim v As Vector3 = New Vector3(1, 2, 3) * New TranslateTrans(New Vector3(5, 0, 0))
        Assert.Equal({6.0, 2.0, 3.0}, {v.X, v.Y, v.Z})
    End Sub

    <Fact>
    Public Sub ComboTrans_ScalesRotatesAndTranslatesInThatOrder()
        ' Scale by 2, turn a quarter about Z (yaw drives Z), then move by 1 along X.
        Dim m As New ComboTrans(New Vector3(1, 0, 0), New Vector3(0, 0, System.Math.PI / 2), New Vector3(2, 2, 2))
        ' Traced: (1, 0, 0) scaled by 2 is (2, 0, 0), turned a quarter about Z is (0, 2, 0), and
        ' moved by 1 along X is (1, 2, 0).
        Dim v As Vector3 = New Vector3(1, 0, 0) * m
        Assert.Equal(1.0, v.X, Tol)
        Assert.Equal(2.0, v.Y, Tol)
        Assert.Equal(0.0, v.Z, Tol)
    End Sub

    <Fact>
    Public Sub Matrix4Invert_UndoesTheTransform()
        Dim t As New TranslateTrans(New Vector3(3, -4, 5))
        ' Dividing by the transform applies its inverse: (4, -2, 8) minus (3, -4, 5) is (1, 2, 3).
        Dim back As Vector3 = Vector3.VectorMatrixDivide(New Vector3(4, -2, 8), t)
        Assert.Equal(1.0, back.X, Tol)
        Assert.Equal(2.0, back.Y, Tol)
        Assert.Equal(3.0, back.Z, Tol)
    End Sub

    <Fact>
    Public Sub VectrixDivide_DividesEachComponentByItsCounterpart()
        ' Each of the four components is divided by its counterpart, and ToString shows the fourth
        ' after "s:".
        Dim q As Object = VectrixMath.VectrixDivide(VectrixMath.VectrixInput(2, 4, 6, 8), VectrixMath.VectrixInput(2, 2, 2, 2))
        Assert.Equal("1, 2, 3, s: 4", q.ToString())
    End Sub

    <Fact>
    Public Sub OrientationToVector3_UsesPitchAndYawLikeMathSupport()
        Dim o As New Orientation With {.Pitch = 0.3, .Yaw = 1.1}
        Dim v As Vector3 = CType(o, Vector3)
        Dim w As Vector = MathSupport.OrientationToVector(o)
        Assert.Equal(w.X, v.X, Tol)
        Assert.Equal(w.Y, v.Y, Tol)
        Assert.Equal(w.Z, v.Z, Tol)
        ' Guards against both conversions agreeing only because both give zero.
        Assert.NotEqual(0.0, v.X, Tol)
    End Sub

    <Fact>
    Public Sub VectorToOrientation_RoundTripsTheDirection()
        ' Heading goes to Yaw and elevation to Pitch, so converting back gives the same direction.
        Dim n As Double = 1 / System.Math.Sqrt(3)
        ' (-1, 1, 1) has length √3, so the direction comes back scaled to length 1, each component
        ' ±1/√3, about 0.5774.
        Dim v3 As Vector3 = CType(CType(New Vector3(-1, 1, 1), Orientation), Vector3)
        Assert.Equal(-n, v3.X, 4)
        Assert.Equal(n, v3.Y, 4)
        Assert.Equal(n, v3.Z, 4)
        ' VectorInput's result converts to Orientation, and that to Vector, without casts, and the
        ' round trip gives the same unit direction.
        Dim o As Orientation = VectorMath.VectorInput(-1, 1, 1)
        Dim v As Vector = o
        Assert.Equal(-n, v.X, 4)
        Assert.Equal(n, v.Y, 4)
        Assert.Equal(n, v.Z, 4)
    End Sub

    <Fact>
    Public Sub ProjectTrans_RejectsInvalidClippingPlanes()
        ' Assert.Throws needs exactly System.Exception here, not a subclass of it.
        Assert.Throws(Of Exception)(Function() New ProjectPerspectTrans(640, 480, 1.3, 10, 1, 0.5))
        Dim p As New ProjectPerspectTrans(640, 480, 1, 1, 101, 1)
        Assert.Equal(-1.01, p.C.Z, 4)
    End Sub

    <Fact>
    Public Sub Line_LengthRotateAndIntersect()
        Dim l As New Line(0, 0, 3, 4)
        ' The line from (0, 0) to (3, 4) is the 3-4-5 triangle's long side, length 5.
        Assert.Equal(5.0, l.Length)
        ' A clone compares equal with the = operator.
        Assert.True(l = l.Clone())

        ' Rotate turns the line about its centre.
        Dim h As New Line(0, 0, 10, 0)
        ' The angle is in degrees; about the centre (5, 0) the ends (0, 0) and (10, 0) go to (5,
        ' -5) and (5, 5).
        h.Rotate(90)
        Assert.Equal(New Line(5, -5, 5, 5), h)
        ' The turned line crosses the original at their shared centre.
        Assert.Equal(New Point(5, 0), h.Intersect(New Line(0, 0, 10, 0)))
        ' Direction is P2 minus P1: (5, 5) - (5, -5) = (0, 10).
        Assert.Equal(New Point(0, 10), h.Direction)
    End Sub

    <Fact>
    Public Sub Line_PropertyChangesRecalculateTheDerivedValues()
        Dim l As New Line(2, 8, 6, 2)
        ' MinV and MaxV take the smaller and larger coordinate separately, so (2, 8) and (6, 2)
        ' give (2, 2) and (6, 8), and SizeV is their difference (4, 6).
        Assert.Equal(New Point(2, 2), l.MinV)
        Assert.Equal(New Point(6, 8), l.MaxV)
        Assert.Equal(New Point(4, 6), l.SizeV)
        ' Setting P2 updates Length and Direction: from (2, 8) to (2, 2) is 6 long, direction (0,
        ' -6).
        l.P2 = New Point(2, 2)
        Assert.Equal(6.0, l.Length)
        Assert.Equal(New Point(0, -6), l.Direction)
    End Sub

    <Fact>
    Public Sub TypeConverters_ReadTheTextForms()
        Dim lc As TypeConverter = TypeDescriptor.GetConverter(GetType(Line))
        ' Text is read with spaces around the separators and written without them.
        Assert.Equal(New Line(1, 2, 3, 4), lc.ConvertFrom("1, 2 / 3, 4"))
        Assert.Equal("1,2/3,4", lc.ConvertTo(New Line(1, 2, 3, 4), GetType(String)))

        Dim rc As TypeConverter = TypeDescriptor.GetConverter(GetType(Radius))
        ' One number sets every corner.
        Assert.Equal(5, CType(rc.ConvertFrom("5"), Radius).BottomLeft)
        Dim r As Radius = CType(rc.ConvertFrom("1,2,3,4"), Radius)
        ' Four numbers go to TopRight, TopLeft, BottomLeft and BottomRight in that order, and two
        ' numbers are refused.
        Assert.Equal({1, 2, 3, 4}, {r.TopRight, r.TopLeft, r.BottomLeft, r.BottomRight})
        Assert.Throws(Of InvalidCastException)(Function() rc.ConvertFrom("1,2"))

        Dim dc As TypeConverter = TypeDescriptor.GetConverter(GetType(Dimension))
        Dim d As Dimension = CType(dc.ConvertFrom("640, 480"), Dimension)
        ' The two numbers give an Area of 640 × 480 = 307200; a single number is refused.
        Assert.Equal(640 * 480, d.Area)
        Assert.Throws(Of InvalidCastException)(Function() dc.ConvertFrom("640"))
    End Sub

    <Fact>
    Public Sub VectorConverters_ReadBackTheirTextUnderACommaDecimalCulture()
        Dim saved As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' de-DE writes 1,5 for 1.5, so the converters must write and read text where the decimal
        ' comma is not taken for their separator.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Dim c3 As TypeConverter = TypeDescriptor.GetConverter(GetType(Vector3))
            Dim v3 As Vector3 = CType(c3.ConvertFrom(c3.ConvertToString(New Vector3(1.5, -2, 3.25))), Vector3)
            Assert.Equal({1.5, -2.0, 3.25}, {v3.X, v3.Y, v3.Z})
            Dim c2 As TypeConverter = TypeDescriptor.GetConverter(GetType(Vector2))
            Dim v2 As Vector2 = CType(c2.ConvertFrom(c2.ConvertToString(New Vector2(0.5, 2.75))), Vector2)
            Assert.Equal({0.5, 2.75}, {v2.X, v2.Y})
        Finally
            ' Restored whatever the outcome, so the culture does not leak into other tests.
            Threading.Thread.CurrentThread.CurrentCulture = saved
        End Try
    End Sub

    <Fact>
    Public Sub Vector2Angle_IsZeroForTheSameVector()
        Dim v As New Vector2(3, 4)
        ' A vector against itself gives 0 to six places, which also rules out a NaN result.
        Assert.Equal(0.0, Vector2.VectorAngle(v, v), Tol)
    End Sub

    <Fact>
    Public Sub Rect_IntersectionAndRoundedPath()
        Dim a As New Rect(0, 0, 10, 10)
        Dim b As New Rect(5, 5, 20, 20)
        ' The rectangles overlap from 5 to 10 on each axis, a 5 × 5 square at (5, 5).
        Assert.True(a.RectOverlap(b))
        Assert.Equal(New Rectangle(5, 5, 5, 5), a.Intersection(b).toRectangle())
        a.RadiusAll = 3
        a.isRounded = True
        Using p As Drawing2D.GraphicsPath = a.GetPath()
            ' With corners of radius 3 the centre is inside the path but the corner point (0, 0)
            ' is cut away.
            Assert.True(p.IsVisible(5, 5))
            Assert.False(p.IsVisible(0, 0))
        End Using
    End Sub

    <Fact>
    Public Sub Stats_RegressionAndStandardDeviation()
        Dim r As Stats.RegressInfo = Stats.Regression(10, {1, 2, 3, 4}, {3, 5, 7, 9})
        ' The points lie on y = 2x + 1, so slope 2, intercept 1 and r = 1; regValue is the line at
        ' the first argument, 2 × 10 + 1 = 21.
        Assert.Equal(2.0, r.regSlope, Tol)
        Assert.Equal(1.0, r.regYInt, Tol)
        Assert.Equal(21.0, r.regValue, Tol)
        Assert.Equal(1.0, r.PearsonsR, Tol)
        ' Mean 5, squared deviations summing to 32; the root of 32 / 7 is 2.13809, so the divisor
        ' is n - 1, not n, which would give 2.
        Assert.Equal(2.13809, Stats.StandardDeviation({2, 4, 4, 4, 5, 5, 7, 9}), 5)
    End Sub
End Class
