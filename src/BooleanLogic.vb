Public Enum LogicalOperatorEnum
  ''' <summary>
  ''' Values start at 1, so a field left at its default 0 is neither And nor Or.
  ''' </summary>
  [And] = 1
  [Or] = 2
End Enum
Public Enum LogicCompareMethodEnum
  Equal = 1
  NotEqual
  Greater
  GreaterOrEqual
  Less
  LessOrEqual
End Enum
'''<summary>
'''Represents a result of a boolean logic with two operands to be compared by one operator.
'''For example: "r > 3"; here the StatementA = "r", the operator is Greater, and StatementB = "3"
'''</summary>
Public Structure BooleanLogic
  Public LogicalOperator As LogicalOperatorEnum
  Public StatementA As String
  Public CompareMethod As LogicCompareMethodEnum
  Public StatementB As String
End Structure
