' Renders an Int16 as zero-padded 16-digit binary or as four hex digits in either byte order.
Imports System.Runtime.CompilerServices

Public Module Int16Extensions
    <Extension()> _
    Public Function toBinary(ByVal Number As Int16) As String
        Return Right("0000000000000000" & Bin.BinFunctions.ConvertInteger2Binary(Number), 16)
    End Function
    <Extension()> _
       Public Function ToHexBE(ByVal Number As Int16) As String
        Dim Bytes() As Byte = BitConverter.GetBytes(Number)
        Return BitConverter.ToString(Bytes).Replace("-", "")
    End Function
    <Extension()> _
    Public Function ToHexLE(ByVal Number As Int16) As String
        Dim Bytes() As Byte = BitConverter.GetBytes(Number)
        ' On a little-endian host, 0x1234 gives 1234 here but 3412 from ToHexBE, since
        ' BitConverter emits the low byte first.
        Return BitConverter.ToString(Bytes.Reverse.ToArray).Replace("-", "")
    End Function
End Module
