''' <summary>
''' Closing-bracket counts from zero to five, where each member's value equals its count.
''' </summary>
<Serializable()> _
Public Enum RightBracketOp
    Zero = 0
    One = 1
    Two = 2
    Three = 3
    Four = 4
    Five = 5
End Enum
