' Renders an Int32 as zero-padded 32-digit binary or as eight hex digits in either byte order.
Imports System.Runtime.CompilerServices
Public Module Int32Extensions
    <Extension()> _
    Public Function toBinary(ByVal Number As Int32) As String
        Return Right("00000000000000000000000000000000" & Bin.BinFunctions.ConvertInteger2Binary(Number), 32)
    End Function
   <Extension()> _
        Public Function ToHexBE(ByVal Number As Int32) As String
        Dim Bytes() As Byte = BitConverter.GetBytes(Number)
        ' GetBytes follows host endianness, so on little-endian machines 0x01020304 prints as
        ' 04030201 here.
        Return BitConverter.ToString(Bytes).Replace("-", "")
    End Function

   <Extension()> _
        Public Function ToHexLE(ByVal Number As Int32) As String
        Dim Bytes() As Byte = BitConverter.GetBytes(Number)
        ' Reversed bytes give 01020304 on such hosts.
        Return BitConverter.ToString(Bytes.Reverse.ToArray).Replace("-", "")
    End Function

End Module
