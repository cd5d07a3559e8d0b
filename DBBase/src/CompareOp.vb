''' <summary>
''' Comparison operators numbered 1 to 10, including Like, In and their negations.
''' </summary>
<Serializable()> _
Public Enum CompareOp
    Equal = 1
    GreaterThan = 2
    LessThan = 3
    GreaterThanEqual = 4
    LessThanEqual = 5
    [Like] = 6
    NotEqual = 7
    [In] = 8
    NotIn = 9
    NotLike = 10
End Enum
