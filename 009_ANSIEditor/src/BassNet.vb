' Wraps a single BASS audio channel handle and provides a lookup from file extensions to format
' categories. The channel property stores the handle that Free falls back to when no handle is
' passed, so a caller sets channel before calling Free without arguments. Filetypes is a
' standalone table and shares no state with the handle.
Imports System.Runtime.InteropServices

Public Class BassNet
    Private _channel As Long = False

    Public Enum eFileTypes
        TRACKER_MODULE = 0
        MIDI
        SAMPLE
        FLAC
        OPTIFROG
        AAC
        AC3
        WMA
        MPEG3
        APE
        ALAC
        MUSEPACK

    End Enum

    Public Class Filetypes
        Inherits Hashtable

        ''' <summary>
        ''' Keys are upper-case extensions with a leading dot, and Hashtable's default comparer is
        ''' case-sensitive, so callers must normalise an extension the same way before looking it
        ''' up; adding a key twice would throw.
        ''' </summary>
        Public Sub New()
            Add(".WAV", eFileTypes.SAMPLE)
            Add(".AIF", eFileTypes.SAMPLE)

            Add(".MP3", eFileTypes.MPEG3)
            Add(".FLAC", eFileTypes.FLAC)
            Add(".FLC", eFileTypes.FLAC)
            Add(".AC3", eFileTypes.AC3)
            Add(".AAC", eFileTypes.AAC)

            Add(".MID", eFileTypes.MIDI)
            Add(".MIDI", eFileTypes.MIDI)

            Add(".OGG", eFileTypes.OPTIFROG)
            Add(".OGA", eFileTypes.OPTIFROG)
            Add(".OGV", eFileTypes.OPTIFROG)

            Add(".WMA", eFileTypes.WMA)
            Add(".APE", eFileTypes.APE)
            Add(".MPC", eFileTypes.MUSEPACK)
            Add(".ALAC", eFileTypes.ALAC)

            Add(".MOD", eFileTypes.TRACKER_MODULE)
            Add(".S3M", eFileTypes.TRACKER_MODULE)
            Add(".IT", eFileTypes.TRACKER_MODULE)
            Add(".XM", eFileTypes.TRACKER_MODULE)
            Add(".MTM", eFileTypes.TRACKER_MODULE)
            Add(".UMX", eFileTypes.TRACKER_MODULE)
            Add(".MO3", eFileTypes.TRACKER_MODULE)

        End Sub
    End Class

    Public Property channel() As Long
        Get
            Return Me._channel
        End Get
        Set(ByVal value As Long)
            _channel = value
        End Set
    End Property


    ''' <summary>
    ''' A chan of -1 stands for the stored channel, so Free() with no argument releases the handle
    ''' held in channel.
    ''' </summary>
    Public Sub Free(Optional ByVal chan As Long = -1)
        If chan = -1 Then
            chan = _channel
        End If

        Bass_Defintion.BASS_StreamFree(chan)
    End Sub


End Class
