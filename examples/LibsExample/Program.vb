''' <summary>
''' Calls the library jobs that no program of the suite reaches, and prints what comes back.
''' Run: xvfb-run -a mono examples/LibsExample/bin/Debug/net48/LibsExample.exe
''' (geocoding: start stubs/GeoService first and set http_proxy=http://127.0.0.1:8053)
''' </summary>
Module Program
    Sub Main()
        RentaZaExample.Run()
        ControlsExample.Run()
    End Sub
End Module
