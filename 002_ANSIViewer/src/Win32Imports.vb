Imports System.Runtime.InteropServices

''' <summary>
''' The Windows calls the viewer makes. user32.dll is not to be had here, so each member does the
''' same work through .NET: GetInputState cannot see the message queue and reports no pending
''' input; the icon calls keep the icon's data in the managed ICONINFO.
''' </summary>
Public Module Win32Imports
    <StructLayout(LayoutKind.Sequential)>
    Public Structure ICONINFO
        Public fIcon As Boolean
        Public xHotspot As UInteger
        Public yHotspot As UInteger
        Public hbmMask As IntPtr
        Public hbmColor As IntPtr
    End Structure

    Public Function GetInputState() As Integer
        Return 0
    End Function

    ''' <summary>Fills piconinfo for the icon hIcon; its colour bitmap is the icon's image.</summary>
    Public Function GetIconInfo(ByVal hIcon As IntPtr, ByRef piconinfo As ICONINFO) As Boolean
        Using ico As Icon = Icon.FromHandle(hIcon)
            piconinfo.fIcon = True
            piconinfo.xHotspot = CUInt(ico.Width \ 2)
            piconinfo.yHotspot = CUInt(ico.Height \ 2)
            piconinfo.hbmColor = ico.ToBitmap().GetHbitmap()
            piconinfo.hbmMask = IntPtr.Zero
        End Using
        Return True
    End Function

    ''' <summary>Makes an icon handle from the colour bitmap of piconinfo.</summary>
    Public Function CreateIconIndirect(ByRef piconinfo As ICONINFO) As IntPtr
        Using bmp As Bitmap = Image.FromHbitmap(piconinfo.hbmColor)
            Return bmp.GetHicon()
        End Using
    End Function
End Module
