''' <summary>
''' Turns a numbered image sequence (Imagelist, an ffmpeg pattern such as name_%05d.GIF) into a
''' video or animated GIF by running ffmpeg. Convert returns at once; Status tells when ffmpeg has
''' finished or aborted. When no ffmpeg is found at FFMPEGPath, the one on the PATH is used.
''' </summary>
Public Class VideoConverterFFMPEG

    Public Enum OutTypes
        AVI
        GIF
        MP4
        MKV
        FLV
        VOB
        MPG
        WMV
    End Enum

    Public Enum ConvStates
        NotReady
        Ready
        Converting
        Finished
        Aborted
    End Enum

    Public Property FFMPEGPath As String = "ffmpeg"
    Public Property Imagelist As String = ""
    Public Property Output As String = ""
    Public Property FPS As Single = 30
    Public Property Numframes As Integer = 0
    Public Property VideoWidth As Integer = 640
    Public Property VideoHeight As Integer = 400
    Public Property OutFormat As OutTypes = OutTypes.AVI
    Public Property VCodec As String = ""

    Private _Status As ConvStates = ConvStates.Ready
    Private WithEvents oProc As Process = Nothing

    Public ReadOnly Property Status As ConvStates
        Get
            Return _Status
        End Get
    End Property

    ''' <summary>The ffmpeg muxer name for each output type.</summary>
    Private Shared ReadOnly aFormats As String() = {"avi", "gif", "mp4", "matroska", "flv", "vob", "mpeg", "asf"}

    Public Sub Convert()
        Dim exe As String = If(IO.File.Exists(FFMPEGPath), FFMPEGPath, "ffmpeg")
        ' The frames are read as a numbered image sequence; ffmpeg does not tell the decoder of
        ' upper-case .GIF names by itself.
        Dim args As String = String.Format(Globalization.CultureInfo.InvariantCulture, "-y -loglevel error -framerate {0} -f image2{1} -i ""{2}""{3} -s {4}x{5} -f {6} ""{7}""",
                                           FPS, If(IO.Path.GetExtension(Imagelist).ToUpper = ".GIF", " -c:v gif", ""), Imagelist,
                                           If(VCodec <> "", " -c:v " & VCodec, ""), VideoWidth, VideoHeight, aFormats(OutFormat), Output)
        Try
            oProc = New Process
            oProc.StartInfo = New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .CreateNoWindow = True}
            oProc.EnableRaisingEvents = True
            _Status = ConvStates.Converting
            oProc.Start()
        Catch ex As Exception
            _Status = ConvStates.Aborted
        End Try
    End Sub

    Private Sub oProc_Exited(sender As Object, e As EventArgs) Handles oProc.Exited
        _Status = If(oProc.ExitCode = 0, ConvStates.Finished, ConvStates.Aborted)
    End Sub

End Class
