' Holds four one-byte channels in R, G, B, A field order.
Namespace Media
Public Structure structARGB
  Dim R As Byte
  Dim G As Byte
  Dim B As Byte
  Dim A As Byte
End Structure
End Namespace
