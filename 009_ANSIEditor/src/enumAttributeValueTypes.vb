''' <summary>
''' Flags for value kinds, one bit each, combinable with Or.
''' </summary>
<Serializable()> _
<System.Flags()> _
Public Enum enumAttributeValueTypes
       None = 0
       SingleVal = 2 ^ 0
       Position = 2 ^ 1
       StringData = 2 ^ 2
       Attribute = 2 ^ 3
   End Enum
