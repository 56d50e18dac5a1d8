Imports System.Runtime.InteropServices

''' <summary>
''' Declarations of the native BASS audio library that BassNet calls. The library is not to be had
''' here: a call throws DllNotFoundException (nothing in the program calls BassNet).
''' </summary>
Public Module Bass_Defintion
    <DllImport("bass")> Public Function BASS_StreamFree(ByVal handle As Integer) As Boolean
    End Function
End Module
