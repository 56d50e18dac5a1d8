' Plain stand-in for BassMOD.NET: the native BassMOD library that plays tracker music (MOD, S3M,
' XM, IT, MTM, UMX) on the sound device is not to be had here. It keeps the state its callers set
' (device, loaded module, playing, volume) and produces no sound.

Public Class BASSMusic
    Public BASS_MUSIC_LOOP As Integer = 4
    Public BASS_MUSIC_FT2MOD As Integer = &H10
End Class

Public Class BassMOD
    Private Shared s_Device As Integer = 0
    Private Shared s_Music As Byte()
    Private Shared s_Playing As Boolean
    Private Shared s_Volume As Integer = 100

    Public Shared Function BASSMOD_Init(ByVal device As Integer, ByVal freq As Integer, ByVal flags As Integer) As Boolean
        s_Device = device
        Return True
    End Function

    ''' <summary>Takes the module bytes; returns a handle above zero, or zero when there are none.</summary>
    Public Shared Function BASSMOD_MusicLoad(ByVal data As Byte(), ByVal offset As Integer, ByVal length As Integer, ByVal flags As Integer) As Integer
        If data Is Nothing OrElse length <= 0 OrElse offset + length > data.Length Then Return 0
        s_Music = New Byte(length - 1) {}
        Array.Copy(data, offset, s_Music, 0, length)
        Return 1
    End Function

    Public Shared Function BASSMOD_MusicPlayEx(ByVal pos As Integer, ByVal flags As Integer, ByVal reset As Boolean) As Boolean
        s_Playing = s_Music IsNot Nothing
        Return s_Playing
    End Function

    Public Shared Function BASSMOD_MusicPlay() As Boolean
        Return BASSMOD_MusicPlayEx(0, 0, False)
    End Function

    Public Shared Function BASSMOD_MusicStop() As Boolean
        s_Playing = False
        Return True
    End Function

    Public Shared Sub BASSMOD_MusicFree(Optional ByVal handle As Integer = 0)
        s_Playing = False
        s_Music = Nothing
    End Sub

    Public Shared Function BASSMOD_MusicIsActive() As Integer
        Return If(s_Playing, 1, 0)
    End Function

    Public Shared Function BASSMOD_GetVolume() As Integer
        Return s_Volume
    End Function

    Public Shared Function BASSMOD_SetVolume(ByVal volume As Integer) As Boolean
        If volume < 0 OrElse volume > 100 Then Return False
        s_Volume = volume
        Return True
    End Function

    Public Shared Sub BASSMOD_Free()
        BASSMOD_MusicFree()
    End Sub
End Class
