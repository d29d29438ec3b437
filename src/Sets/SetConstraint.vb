' Restrictions that narrow a number set: positive only, negative only, or zero excluded.
Namespace Sets
Public Enum SetConstraint
	Positive
	Negative
	WithoutZero
End Enum
End Namespace
