''' <summary>
''' Four field kinds numbered 1 to 4: string, date-time, number and columns.
''' </summary>
<Serializable()> _
Public Enum FieldDataType
    FldString = 1
    FldDateTime = 2
    FldNumber = 3
    FldColumns = 4
End Enum
