Namespace Sets
''' <summary>
''' Underlying values follow declaration order (R = 0); inserting a member renumbers later ones.
''' </summary>
Public Enum BaseSet
	R		' Alle Reellen Zahlen
	Z		' Alle Ganzen Zahlen
	N		' Alle Natürlichen Zahlen
End Enum
End Namespace
