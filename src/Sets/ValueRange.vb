' Holds an interval's two bounds and whether each bound value itself belongs to it; the fields are
' read-only, so a range is fixed once built.
Namespace Sets
Public Structure ValueRange
    Sub New(ByVal RStart As Double, ByVal REnd As Double, ByVal SValueContained As Boolean, ByVal EValueContained As Boolean)
        Me.RangeStart = RStart
        Me.RangeEnd = REnd
        Me.StartValueContained = SValueContained
        Me.EndValueContained = EValueContained
    End Sub
    Public ReadOnly RangeStart, RangeEnd As Double
    Public ReadOnly StartValueContained, EndValueContained As Boolean
End Structure
End Namespace
