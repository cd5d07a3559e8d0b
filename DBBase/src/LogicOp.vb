''' <summary>
''' Two logical connectives: And is 1 and Or is 2.
''' </summary>
<Serializable()> _
Public Enum LogicOp
    [And] = 1
    [Or] = 2
End Enum
