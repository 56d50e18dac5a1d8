' Small shared helpers: the application's base folder, integer rectangle and point tests with
' inclusive edges, and assembling exception report text with the module, failing method and
' program version. RectangleInRectangle calls PointInRectangle once per corner.
Imports System.Security
Imports ANSI_Editor.GlobalSupport

Namespace GlobalSupport
Public Module GlobalSupport_General

    ''' <summary>
    ''' Read once; its location places ErrorLog.txt next to the assembly.
    ''' </summary>
    Private ReadOnly executing_assembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly

    ''' <summary>
    ''' Returns Apps Path (Where the Executable is located)
    ''' </summary>
    Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>
    ''' Overlap fails only when one rectangle lies wholly left of or above the other. Touching edges
    ''' count as overlap: X 0 with width 10 has Right 10, which is not less than a Left of 10.
    ''' </summary>
    Function RectanglesOverlap(r1 As Rectangle, r2 As Rectangle) As Boolean
        Dim Xa As Boolean = True
        Dim Ya As Boolean = True

        If (r1.Left < r2.Left And r1.Right < r2.Left) = True Or (r1.Left > r2.Left And r2.Right < r1.Left) = True Then
            Xa = False
        End If
        If (r1.Top < r2.Top And r1.Bottom < r2.Top) = True Or (r1.Top > r2.Top And r2.Bottom < r1.Top) = True Then
            Ya = False
        End If

        Return (Xa = True And Ya = True)
    End Function

    ''' <summary>
    ''' Counts rec1's corners, built from X+Width and Y+Height, that lie inside rec2. A count of 4
    ''' means rec1 is fully inside, but 0 does not rule out overlap, since rec2 may sit inside rec1.
    ''' </summary>
    Function RectangleInRectangle(rec1 As Rectangle, rec2 As Rectangle) As Integer
        'Returns the number of Points that Rec1 is containing to Rec2
        Dim icount As Integer = 0
        Dim pn1, pn2, pn3, pn4 As Point
        pn1 = New Point(rec1.X, rec1.Y)
        If PointInRectangle(pn1, rec2) Then
            icount += 1
        End If
        pn2 = New Point(rec1.X, rec1.Y + rec1.Height)
        If PointInRectangle(pn2, rec2) Then
            icount += 1
        End If
        pn3 = New Point(rec1.X + rec1.Width, rec1.Y + rec1.Height)
        If PointInRectangle(pn3, rec2) Then
            icount += 1
        End If
        pn4 = New Point(rec1.X + rec1.Width, rec1.Y)
        If PointInRectangle(pn4, rec2) Then
            icount += 1
        End If
        Return icount
    End Function

    Function PointInRectangle(p As Point, r As Rectangle) As Boolean
        'Returns if a Point is within a Rectangle
        If p.X >= r.Left And p.X <= r.Right And p.Y >= r.Top And p.Y <= r.Bottom Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Handle Exceptions
    ''' </summary>
    Sub HandleException(strModule As String, e As Exception, Optional sExtra As String = "")
        Dim sFile As String = IO.Path.Combine(IO.Path.GetDirectoryName(executing_assembly.Location), "ErrorLog.txt")
        Dim exceptionMessage As String
        Dim strTitle As String
        Try
            ' Layout: exception text, a blank line, the module, then the name of the throwing
            ' method taken from TargetSite.
            exceptionMessage = String.Format("Exception: {0}{1}{1}Module: {2}{1}Method: {3}{1}{1}", e.Message, ControlChars.NewLine, strModule, e.TargetSite.Name)
            If sExtra <> "" Then
                exceptionMessage = String.Format("{0}Extra: {1}{2}", exceptionMessage, sExtra, ControlChars.NewLine)
            End If
            Dim version As System.Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
            ' The title shows Major.Minor.Revision; the Build number is left out.
            strTitle = String.Format("Unexpected Exception! Version: {0}.{1}.{2}", version.Major, version.Minor, version.Revision)
        Finally
        End Try
    End Sub

End Module
End Namespace
