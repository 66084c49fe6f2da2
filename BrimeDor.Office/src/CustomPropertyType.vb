''' <summary>
''' Value kinds for custom properties; NotDefined, the first member, is zero.
''' </summary>
Public Enum CustomPropertyType
    NotDefined
    [Integer]
    [Boolean]
    [Date]
    [String]
    [Float]
End Enum
