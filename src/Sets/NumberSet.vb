' Describes a named set of real numbers as a base set, a union of intervals and a list of excluded
' values. It converts the set to and from one text line of the form name=base|ranges|excluded.
' Ranges are joined by &, and ~ stands for an infinite bound. A [ at the start or a ] at the end
' means that bound belongs to the range. Excluded values are joined by ;. Contains applies the
' exclusions first, then the base set's integer and sign rules, then the intervals.
Namespace Sets
Public Structure NumberSet
    Implements ICloneable

    Private b As BaseSet
    Private ra As List(Of ValueRange)
    Private exv As List(Of Double)
    Private na As String
    Public Shared ReadOnly Standard As NumberSet

    ''' <summary>
    ''' A null exclusion list is replaced by an empty one so that Contains can search it.
    ''' </summary>
    Public Sub New(ByVal N As String, ByVal BaseSet As BaseSet, ByVal ValueRanges As List(Of ValueRange), ByVal ExValues As List(Of Double))
        Me.na = N
        Me.b = BaseSet
        Me.ra = ValueRanges
        Me.exv = ExValues
        If Me.exv Is Nothing Then Me.exv = New List(Of Double)
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return Me.na
        End Get
    End Property

    ''' <summary>
    ''' Source needs both | separators even when nothing is excluded, because s(2) is read. Any
    ''' parse failure becomes an ArgumentException that quotes the source.
    ''' </summary>
    Public Sub New(ByVal Source As String)
        Dim Ranges(), s() As String
        Dim RangeStart, RangeEnd As Double
        Dim RS, RE As String
        Dim SeparatorIndex As Integer

        Try
            s = Source.Split("="c)
            Me.na = s(0)

            s = s(1).Split("|"c)
            Me.b = CType(s(0), BaseSet)
            'Jetzt kommen die Ranges und Exvalues
            Ranges = s(1).Split("&"c)
            'Ranges in List(Of ValueRange) umwandeln
            Me.ra = New List(Of ValueRange)
            For I As Integer = 0 To Ranges.Length - 1
                ' The brackets around the bounds are dropped: in [0;~[ the separator is at 2, so
                ' RS is 0 and RE is ~, giving start 0 included and an infinite end.
                SeparatorIndex = Ranges(I).IndexOf(";"c)
                RS = Ranges(I).Substring(1, SeparatorIndex - 1)
                RE = Ranges(I).Substring(SeparatorIndex + 1, (Ranges(I).Length - 2) - SeparatorIndex)

                If RS = "~" Then RangeStart = Double.NegativeInfinity _
            Else RangeStart = CDbl(RS)

                If RE = "~" Then RangeEnd = Double.PositiveInfinity _
            Else RangeEnd = CDbl(RE)

                ' Inclusion is read from the bracket characters themselves, so ]0;1] excludes 0
                ' and includes 1.
                Me.ra.Add(New ValueRange(RangeStart, RangeEnd, _
                                        Ranges(I).StartsWith("["), Ranges(I).EndsWith("]")))
            Next

            'jetzt die exv:
            Me.exv = New List(Of Double)
            If s(2) = "" Then Exit Try  'keine Einträge
            For Each D As String In s(2).Split(";"c)
                ' CDbl reads the numbers in the current culture, the same culture ConvertToString
                ' writes them in.
                Me.exv.Add(CDbl(D))
            Next
        Catch ex As Exception
            Throw New ArgumentException("Der übergebene String konnte nicht als Quelle für ein NumberSet-Objekt verwendet werden: " & Source)
        End Try
    End Sub

    ''' <summary>
    ''' Only reports whether the constructor would succeed; the parsed set is discarded.
    ''' </summary>
    Public Shared Function TryParse(ByVal Source As String) As Boolean
        Dim NS As NumberSet
        Try
            NS = New NumberSet(Source)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Overrides Function ToString() As String
        Return Me.na
    End Function

    ''' <summary>
    ''' Writes the format that the constructor reads, trimming the trailing &amp; and ; separators.
    ''' </summary>
    Public Function ConvertToString() As String
        Dim Result As String = Me.na & "=" & Me.b & "|"
        For Each r As ValueRange In Me.ra
            If r.StartValueContained Then Result &= "[" Else Result &= "]"
            If r.RangeStart = Double.NegativeInfinity Then Result &= "~" Else Result &= r.RangeStart
            Result &= ";"
            If r.RangeEnd = Double.PositiveInfinity Then Result &= "~" Else Result &= r.RangeEnd
            If r.EndValueContained Then Result &= "]" Else Result &= "["
            Result &= "&"
        Next
        Result = Result.TrimEnd("&"c) & "|"
        For Each d As Double In Me.exv
            Result &= d & ";"
        Next
        Return Result.TrimEnd(";"c)
    End Function


    ''' <summary>
    ''' Exclusions are tested first, so they win over any range. With base Z, range [0;~[ and
    ''' exclusion 2: 2 gives False, 1.5 gives False, 3 gives True, and -1 matches no range. When no
    ''' range matches, the function ends without a Return and yields False.
    ''' </summary>
    Public Function Contains(ByVal Value As Double) As Boolean
        If Me.exv.Contains(Value) Then Return False
        If Value <> Math.Round(Value) AndAlso (Me.b = BaseSet.Z Or Me.b = BaseSet.N) Then Return False
        If Value < 0 AndAlso Me.b = BaseSet.N Then Return False

        For Each r As ValueRange In Me.ra
            If (Value > r.RangeStart Or (Value = r.RangeStart And r.StartValueContained)) AndAlso _
                (Value < r.RangeEnd Or (Value = r.RangeEnd And r.EndValueContained)) Then Return True
        Next
    End Function

    ''' <summary>
    ''' Copies both lists so changes to the clone do not reach the original.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Return New NumberSet(Me.na, Me.b, _
                             New List(Of ValueRange)(Me.ra), _
                             New List(Of Double)(Me.exv))
    End Function
End Structure
End Namespace
