Imports RentaZa
Imports RentaZa.Math
Imports RentaZa.Media

''' <summary>
''' RentaZa: transforms, statistics, colour routines, bitmap resize, registry settings, GUI helpers,
''' folder tree adapter and geolocation. Network drives (mpr.dll) and .lnk shortcuts (COM ShellLink)
''' need Windows and are not called here.
''' </summary>
Module RentaZaExample
    ''' <summary>
    ''' A subclass whose two public properties are kept between runs by SettingsTemplate's Load and
    ''' Save; the print below reads its Title and SubTitle.
    ''' </summary>
    Public Class ExampleSettings
        Inherits SettingsTemplate
        Public Property LastRun As String = ""
        Public Property Runs As Integer = 0
    End Class

    Sub Run()
        Dim m As New ComboTrans(New Vector3(1, 0, 0), New Vector3(0, 0, System.Math.PI / 2), New Vector3(2, 2, 2))
        Console.WriteLine("(1,0,0) scaled 2, turned 90 about Z, moved 1 along X: {0}", New Vector3(1, 0, 0) * m)
        Console.WriteLine("Orientation pitch 0.3 yaw 1.1 as direction: {0}", CType(New Orientation With {.Pitch = 0.3, .Yaw = 1.1}, Vector3))

        ' The four points lie exactly on y = 2x + 1, so a least-squares fit gives slope 2,
        ' intercept 1 and the value 21 at x = 10.
        Dim r As Stats.RegressInfo = Stats.Regression(10, {1, 2, 3, 4}, {3, 5, 7, 9})
        ' For 2, 4, 4, 4, 5, 5, 7, 9 the mean is 5 and the squared deviations sum to 32, giving a
        ' population deviation of 2 and a sample deviation of about 2.138.
        Console.WriteLine("Regression: y = {0}x + {1}, at 10: {2}; std. deviation of 2,4,4,4,5,5,7,9: {3:0.000}",
                          r.regSlope, r.regYInt, r.regValue, Stats.StandardDeviation({2, 4, 4, 4, 5, 5, 7, 9}))

        ' The hex colour has the components 255, 128 and 0.
        Dim c As ColorRGB = ColorRoutines.ColorHexToRGB("#FF8000")
        Console.WriteLine("#FF8000: R{0} G{1} B{2}, hue {3}, complement {4}", c.R, c.G, c.B,
                          ColorRoutines.ColorHue(c), ColorRoutines.ColorPrint(ColorRoutines.ColorComplement(c)))

        ' Resize is called on a new 4 × 2 bitmap, and the Using block disposes the 40 × 30 bitmap
        ' it returns.
        Using big As Bitmap = New Bitmap(4, 2).Resize(40, 30)
            Console.WriteLine("Resized bitmap: {0}", big.Size)
        End Using

        Dim s As New ExampleSettings()
        ' Load runs before the increment, so Runs counts up across program starts instead of
        ' staying at 1.
        s.Load()
        s.Runs += 1
        s.LastRun = DateTime.Now.ToString("s")
        s.Save()
        Console.WriteLine("Settings in the registry ({0}\{1}): run {2}", s.Title, s.SubTitle, s.Runs)

        Using p As New Panel With {.Size = New Size(100, 20)}
            Using bg As Bitmap = GUI.GUISupport.CreateBGImageForControl(p, Color.White, Color.Navy)
                Console.WriteLine("Gradient background {0}, bottom pixel {1}", bg.Size, bg.GetPixel(50, 18))
            End Using
        End Using
        ' 3723004 ms is 1 h, 2 min, 3 s and 4 ms.
        Console.WriteLine("3723004 ms = {0}", GUI.GUISupport.MSToString(3723004))

        ' The adapter wraps the folder the program runs from; its parent's name and its subfolder
        ' count are printed.
        Dim tree As New Data.FileSystemTreeAdapter(New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory))
        Console.WriteLine("Program folder: parent {0}, {1} subfolders", tree.Parent.Name, tree.Children().Count())

        Dim boston As New GeoLocation(42.3576, -71.0651)
        Console.WriteLine("Boston to New York: {0:0.0} km", boston.Distance(New GeoLocation(40.7506, -73.9972)))
        ' Geocoding is a network call, so a failure is caught and the example ends with a message
        ' instead of an exception.
        Try
            Console.WriteLine("Geocoded Seattle, WA: {0}", GeoLocation.GetLocation("", "Seattle", "WA", ""))
        Catch ex As Exception
            Console.WriteLine("Geocoding failed ({0}); run stubs/GeoService and set http_proxy=http://127.0.0.1:8053", ex.Message)
        End Try
    End Sub
End Module
