''' <summary>
''' Holds the parts of one filter condition: opening and closing brackets, a field name and data
''' type, a comparison operator, a value and a logic operator. The class only stores these values.
''' It does no checking and builds no text, so the code that reads a ConditionItem decides how the
''' parts are combined.
''' </summary>
<Serializable()> _
Public Class ConditionItem

    Private m_leftBracket As LeftBracketOp
    Private m_fldName As String
    Private m_fldDataType As FieldDataType
    Private m_compareOp As CompareOp
    ''' <summary>
    ''' The value is always kept as a string, whatever FldDataType says. Turning it into the right
    ''' type is left to the code that reads it.
    ''' </summary>
    Private m_fldValue As String
    Private m_rightBracket As RightBracketOp
    Private m_logicOp As LogicOp

    ''' <summary>
    ''' Only the two bracket fields get an explicit starting value, Zero. The operator and data type
    ''' fields keep the default enum value 0, and the name and value start as Nothing.
    ''' </summary>
    Public Sub New()
        m_leftBracket = LeftBracketOp.Zero
        m_rightBracket = RightBracketOp.Zero
    End Sub

    Public Property LeftBracket() As LeftBracketOp
        Get
            Return m_leftBracket
        End Get
        Set(ByVal Value As LeftBracketOp)
            m_leftBracket = Value
        End Set
    End Property

    Public Property RightBracket() As RightBracketOp
        Get
            Return m_rightBracket
        End Get
        Set(ByVal Value As RightBracketOp)
            m_rightBracket = Value
        End Set
    End Property

    Public Property FldName() As String
        Get
            Return m_fldName
        End Get
        Set(ByVal Value As String)
            m_fldName = Value
        End Set
    End Property

    Public Property FldValue() As String
        Get
            Return m_fldValue
        End Get
        Set(ByVal Value As String)
            m_fldValue = Value
        End Set
    End Property

    Public Property FldDataType() As FieldDataType
        Get
            Return m_fldDataType
        End Get
        Set(ByVal Value As FieldDataType)
            m_fldDataType = Value
        End Set
    End Property

    Public Property CompareOp() As CompareOp
        Get
            Return m_compareOp
        End Get
        Set(ByVal Value As CompareOp)
            m_compareOp = Value
        End Set
    End Property

    Public Property LogicOp() As LogicOp
        Get
            Return m_logicOp
        End Get
        Set(ByVal Value As LogicOp)
            m_logicOp = Value
        End Set
    End Property

End Class
