''' <summary>
''' Binary term operators, numbered from 1 for addition up to 5 for exponentiation.
''' </summary>
Public Enum TermOperator
	Exponentiation = 5
	Multiplication = 4
	Division = 3
	Subtraction = 2
	Addition = 1
End Enum
