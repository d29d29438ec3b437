' Any parsed expression node that evaluates itself to a Double through GetValue.
Namespace Parsing
Friend Interface IMathExpression
    Function GetValue() As Double
End Interface
End Namespace
