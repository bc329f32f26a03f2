''' <summary>
''' Exposes a code template, variables, indicator collections and buy, sell and close condition
''' arrays, alongside Interpret, which returns a string.
''' </summary>
Public Interface ICodeInterpreter

  Property CodeTemplate() As String
  ReadOnly Property Variables As VariablesInfo
  Property AllIndicators() As IndicatorsCollection
  Property RequiredIndicators() As IndicatorsCollection
  Property BuyLogics() As BooleanLogic()
  Property SellLogics() As BooleanLogic()
  Property CloseLogics() As BooleanLogic()
  Function Interpret() As String
End Interface
