Imports System.IO

''' <summary>Writing files for the font classes.</summary>
Public Module FileProcessing
    ''' <summary>
    ''' Writes data (a Byte array or a Bitmap, saved as PNG) to sFile. An existing file is replaced
    ''' only when bForceOver is set. Returns {result code, file name, message}: "0" when written,
    ''' "-1" when the file exists and is kept, "-4" on an error. The further arguments are taken
    ''' as the callers pass them.
    ''' </summary>
    Public Function WriteFile(ByVal sFile As String, ByVal data As Object, Optional ByVal bForceOver As Boolean = True, Optional ByVal iOver As Integer = 0,
                              Optional ByVal bAsk As Boolean = False, Optional ByVal isBinary As Boolean = True, Optional ByVal bAppend As Boolean = False,
                              Optional ByVal iStart As Integer = 0, Optional ByVal iQuality As Integer = 100, Optional ByVal iScaleX As Integer = 1,
                              Optional ByVal iScaleY As Integer = 1) As String()
        Try
            If File.Exists(sFile) AndAlso Not bForceOver Then Return New String() {"-1", sFile, "File exists"}
            If TypeOf data Is Bitmap Then
                CType(data, Bitmap).Save(sFile, Imaging.ImageFormat.Png)
            ElseIf TypeOf data Is Byte() Then
                File.WriteAllBytes(sFile, CType(data, Byte()))
            Else
                Return New String() {"-4", sFile, "Nothing to write"}
            End If
            Return New String() {"0", sFile, ""}
        Catch ex As Exception
            Return New String() {"-4", sFile, ex.Message}
        End Try
    End Function
End Module
