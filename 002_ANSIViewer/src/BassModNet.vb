''' <summary>
''' Tracker-music player of the viewer: it loads the BassMOD.NET assembly kept in the resources
''' (My.Resources.BassMOD_Net) and drives it, with a volume that fades in and out.
''' </summary>
Public Class BassModNet
    Public Enum e_BASSInit
        BASS_DEVICE_DEFAULT = 0
    End Enum

    Public Enum e_BASSMusic
        BASS_MUSIC_RAMP = 1
        BASS_MUSIC_LOOP = 4
        BASS_MUSIC_FT2MOD = &H10
    End Enum

    Private Shared asmBass As Reflection.Assembly
    Private oBassMOD As Object
    Private iVolume As Integer = 100
    Private iFadeID As Integer

    ''' <summary>Loads the BassMOD.NET assembly from the resources, once per run.</summary>
    Public Sub ExportAndLoadAssembly()
        If asmBass Is Nothing Then asmBass = Reflection.Assembly.Load(My.Resources.BassMOD_Net)
        oBassMOD = asmBass.CreateInstance("Un4seen.BassMOD.BassMOD")
    End Sub

    Public Function Init(ByVal device As Integer, ByVal freq As Integer, ByVal flags As e_BASSInit) As Boolean
        If oBassMOD Is Nothing Then ExportAndLoadAssembly()
        Return oBassMOD.BASSMOD_Init(device, freq, CInt(flags))
    End Function

    Public Function LoadModule(ByVal data As Byte(), ByVal offset As Integer, ByVal length As Integer, ByVal flags As e_BASSMusic) As Integer
        Return oBassMOD.BASSMOD_MusicLoad(data, offset, length, CInt(flags))
    End Function

    Public Function Play(ByVal pos As Integer) As Boolean
        Return oBassMOD.BASSMOD_MusicPlayEx(pos, CInt(e_BASSMusic.BASS_MUSIC_LOOP), True)
    End Function

    Public Sub [Stop](ByVal bFree As Boolean)
        iFadeID += 1
        oBassMOD.BASSMOD_MusicStop()
        If bFree Then oBassMOD.BASSMOD_MusicFree(0)
    End Sub

    Public Property Volume As Integer
        Get
            Return oBassMOD.BASSMOD_GetVolume()
        End Get
        Set(value As Integer)
            oBassMOD.BASSMOD_SetVolume(Math.Max(0, Math.Min(100, value)))
        End Set
    End Property

    ''' <summary>Raises the volume step by step from 0 to iTo (0-100) over about one second.</summary>
    Public Sub FadeInMusic(ByVal iTo As Integer)
        iVolume = iTo
        Fade(0, iTo)
    End Sub

    ''' <summary>Lowers the volume to 0 over about one second; bStop stops the music at the end.</summary>
    Public Sub FadeOutMusic(ByVal bStop As Boolean)
        Fade(Volume, 0, bStop)
    End Sub

    Private Sub Fade(ByVal iFrom As Integer, ByVal iTo As Integer, Optional ByVal bStop As Boolean = False)
        iFadeID += 1
        Dim id As Integer = iFadeID
        Threading.ThreadPool.QueueUserWorkItem(
            Sub()
                For i As Integer = 0 To 10
                    If id <> iFadeID Then Exit Sub
                    Volume = iFrom + (iTo - iFrom) * i \ 10
                    Threading.Thread.Sleep(100)
                Next
                If bStop AndAlso id = iFadeID Then oBassMOD.BASSMOD_MusicStop()
            End Sub)
    End Sub
End Class
