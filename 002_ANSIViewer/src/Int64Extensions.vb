' Renders an Int64 as hex: minimal-width digits via ToString, or sixteen digits in either byte
' order.
Imports System.Runtime.CompilerServices
Public Module Int64Extensions
    <Extension()> _
  Public Function ToHex(ByVal Number As Int64) As String
        ' No padding, and negative values show two's-complement digits: -1 gives FFFFFFFFFFFFFFFF,
        ' 255 gives FF.
        Return Number.ToString("X")
    End Function

    <Extension()> _
    Public Function ToHexBE(ByVal Number As Int64) As String
        Dim Bytes() As Byte = BitConverter.GetBytes(Number)
        Return BitConverter.ToString(Bytes).Replace("-", "")
    End Function

    <Extension()> _
    Public Function ToHexLE(ByVal Number As Int64) As String
        Dim Bytes() As Byte = BitConverter.GetBytes(Number)
        Return BitConverter.ToString(Bytes.Reverse.ToArray).Replace("-", "")
    End Function

End Module
