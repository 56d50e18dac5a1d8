' Offers a least-squares line fit, with residual and correlation figures, and a sample standard
' deviation as shared functions. Regression fills and returns a RegressInfo holding the running
' sums, the fitted line, its value at a given predictor and the error measures.
Namespace Math
Public Class Stats
    Public Class RegressInfo
        Public samplecount As Int32 = 0
        Public sigmaX, sigmaY, sigmaXX, sigmaXY, sigmaYY, regSlope, regYInt, regValue As Double
        Public ResidualErr As Double
        Public PearsonsR As Double
        Public Overrides Function ToString() As String
            Return "SampleSize       = " & samplecount & vbCrLf & "Formula used     =   y=" & regSlope & "x + " & regYInt & vbCrLf & "Residual Error   = " & ResidualErr & vbCrLf & "Pearsons R value = " & PearsonsR
        End Function
    End Class
    ''' <summary>
    ''' For x = 1, 2, 3 and y = 2, 4, 6 the sums are n = 3, Σxy = 28, Σx² = 14, Σx = 6 and Σy = 12.
    ''' That gives slope = (84 − 72) / (42 − 36) = 2 and intercept = (12 − 12) / 3 = 0, so regValue
    ''' is 2 × predictor.
    ''' </summary>
    Public Shared Function Regression(predictor As Double, xvalues() As Double, yvalues() As Double) As RegressInfo
        Dim out As New RegressInfo
        Dim i As Int32
        Dim residual As Double
        Dim xx As Double
        Dim yx As Double
        Dim residualx As Double
        Dim sigmaXSquared, sigmaYSquared, sigmaXY As Double

        ' Perform the necessary regression computations
        For i = LBound(xvalues) To UBound(xvalues)
            ' The y values are read at the x array's indexes, so yvalues must have at least as
            ' many entries; n below is xvalues.Length.
            out.sigmaXY = out.sigmaXY + (xvalues(i) * yvalues(i))
            out.sigmaXX = out.sigmaXX + (xvalues(i) ^ 2)
            out.sigmaYY = out.sigmaYY + (yvalues(i) ^ 2)
            out.sigmaX = out.sigmaX + xvalues(i)
            out.sigmaY = out.sigmaY + yvalues(i)
        Next
        out.regSlope = ((xvalues.Length * out.sigmaXY) - (out.sigmaX * out.sigmaY)) / ((xvalues.Length * out.sigmaXX) - (out.sigmaX ^ 2))
        out.regYInt = (out.sigmaY - out.regSlope * out.sigmaX) / xvalues.Length
        out.regValue = out.regYInt + (out.regSlope * predictor)

        ' Perform preliminary residual analysis computations

        For i = LBound(xvalues) To UBound(xvalues)
            xx = xvalues(i)
            yx = yvalues(i)
            residualx = out.regYInt + out.regSlope * xvalues(i)
            residual = yvalues(i) - residualx
            ' ResidualErr is the plain sum of squared residuals, not divided by the sample count.
            out.ResidualErr = out.ResidualErr + residual ^ 2
        Next

        sigmaXSquared = out.sigmaXX - (out.sigmaX * out.sigmaX) / xvalues.Length
        sigmaYSquared = out.sigmaYY - (out.sigmaY * out.sigmaY) / xvalues.Length
        sigmaXY = out.sigmaXY - (out.sigmaX * out.sigmaY) / xvalues.Length

        ' Double division does not throw: if all x or all y are equal the denominator is 0 and
        ' PearsonsR becomes NaN or infinite, as regSlope does for equal x.
        out.PearsonsR = sigmaXY / (System.Math.Sqrt(sigmaXSquared * sigmaYSquared))
        Return out
    End Function
    Public Shared Function StandardDeviation(Values As Double()) As Double
        Dim mean As Double = 0.0
        Dim deviation() As Double
        Dim deviationSum As Double = 0.0
        deviation = New Double(Values.Length - 1) {}
        For i = 0 To Values.Length - 1
            deviationSum += Values(i)
        Next
        mean = deviationSum / Values.Length
        deviationSum = 0F
        For i = 0 To Values.Length - 1
            deviation(i) = (Values(i) - mean) ^ 2
            deviationSum += deviation(i)
        Next
        ' Divides by n − 1, the sample form; a single value gives 0/0, which is NaN.
        Return System.Math.Sqrt((deviationSum / (deviation.Length - 1)))
    End Function
End Class
End Namespace
