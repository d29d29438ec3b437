' Parses an arithmetic expression string into a flat list of operands and the operators between
' them, then evaluates that list with precedence. The constructor scans the string once: digit
' runs become MathValue, letter runs become MathParameter, recognised function calls become
' MathFunction, and each bracketed group becomes a nested MathTerm parsed recursively. Brackets
' therefore become nested operands rather than operator depth. Evaluation works on copies of both
' lists, folding exponentiation first, then multiplication and division, and finally summing
' additions and subtractions left to right.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Linq

Namespace Parsing
Friend Class MathTerm
    Implements IMathExpression

#Region "Variables"

    ''' <summary>
    ''' Liste aller Operatoren
    ''' </summary>
    ''' <remarks></remarks>
    Dim opts As New List(Of TermOperator)

    ''' <summary>
    ''' Liste aller Operanden
    ''' </summary>
    ''' <remarks></remarks>
    Dim opds As New List(Of IMathExpression)

    ''' <summary>
    ''' Zuständiges Separatorzeichen für Dezimalzahlen
    ''' </summary>
    ''' <remarks></remarks>
    Private DecimalSeparator As String = NumberFormatInfo.InvariantInfo.NumberDecimalSeparator

#End Region

    ''' <summary>
    ''' Returns the live list, not a copy. Operator k joins Operands(k) and Operands(k+1), so a
    ''' well-formed term holds one more operand than operators, and GetValue relies on that pairing.
    ''' </summary>
    Public Property Operators As List(Of TermOperator)
        Get
            Return opts
        End Get
        Set(ByVal value As List(Of TermOperator))
            opts = value
        End Set
    End Property

    ''' <summary>
    ''' Gibt die Positionen aller Operatoren in der TermString zurück, die die Hierarchieebene Null besitzen
    ''' </summary>
    ''' <param name="s"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetTopOperatorPositions(ByVal s As String) As Integer()

        Dim Result As New List(Of Integer)
        Dim Depth As Integer = 0
        Dim CurrentChar As Char

        For i As Integer = 0 To s.Length - 1

            CurrentChar = s(i)

            If CurrentChar = "(" Then
                Depth += 1
            ElseIf CurrentChar = ")" Then
                Depth -= 1
            ElseIf Depth = 0 Then
                ' Only characters that map to a non-zero TermOperator value are recorded.
                If ConvertToOperator(CurrentChar) <> 0 Then
                    Result.Add(i)
                End If
            End If
        Next

        Return Result.ToArray
    End Function


    ''' <summary>
    ''' Gibt an, ob ein Char ein zulässiges Operatorsymbol entspricht
    ''' </summary>
    ''' <param name="c"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function IsOperator(ByVal c As Char) As Boolean
        Return "+-*/^".Contains(c)
    End Function

    ''' <summary>
    ''' Wandelt einen Operatorsymbol-Char in einen TermOperator um
    ''' </summary>
    ''' <param name="c"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function ConvertToOperator(ByVal c As Char) As TermOperator
        Select Case c
            Case "+"c
                Return TermOperator.Addition
            Case "-"c
                Return TermOperator.Subtraction
            Case "*"c
                Return TermOperator.Multiplication
            Case "/"c
                Return TermOperator.Division
            Case "^"c
                Return TermOperator.Exponentiation
            Case Else
                ' Nothing is the zero value of the enum.
                Return Nothing
        End Select

    End Function


    ''' <summary>
    ''' Scans left to right. Each branch that consumes several characters leaves i on the last
    ''' character it used, so the loop's Next moves to the following one.
    ''' </summary>
    Public Sub New(ByVal TermString As String)
        Dim CurrentChar As Char

        For i As Integer = 0 To TermString.Length - 1

            CurrentChar = TermString(i)

            If CurrentChar = " "c Then
                Continue For
            End If

            Select Case CurrentChar
                Case "("c

                    ' GetBracketEnd gets the rest of the string from this "(", so its result is
                    ' relative to i. For "2*(3+4)" at i=2 it returns 4, the inner text is
                    ' Substring(3, 3) = "3+4", and i becomes 6, the closing bracket.
                    Dim ClosingBracketPos As Integer = MathTerm.GetBracketEnd(TermString.Substring(i), 0)
                    Me.AddOperand(New MathTerm(TermString.Substring(i + 1, ClosingBracketPos - 1)))
                    i = ClosingBracketPos + i

                Case Else
                    If IsOperator(CurrentChar) Then
                        opts.Add(ConvertToOperator(CurrentChar))

                        ' A minus with no operand before it is a leading sign. A zero operand is
                        ' inserted, so "-5" becomes 0 - 5 and the operand/operator pairing holds.
                        If opts(opts.Count - 1) = TermOperator.Subtraction AndAlso
                            opds.Count = 0 Then
                            opds.Add(New MathValue(0.0))
                        End If

                    ElseIf Char.IsNumber(CurrentChar) Or CurrentChar = DecimalSeparator Then

                        ' Collects a run of digits and '.' characters. MathValue parses the run
                        ' later, so a run such as "1.2.3" fails there with a FormatException.
                        Dim Value As String = ""
                        Dim j As Integer
                        For j = i To TermString.Length - 1
                            Dim c As Char = TermString(j)

                            If Char.IsNumber(c) Or c = DecimalSeparator Then
                                Value &= c
                            Else
                                Exit For
                            End If
                        Next

                        ' j is the first index after the run, or the string length, so i = j - 1
                        ' leaves the loop on the run's last character.
                        i = j - 1
                        Me.AddOperand(New MathValue(Value))

                    ElseIf MathFunction.StartsWithFunctionName(TermString.Substring(i)) Then

                        ' The function text runs from its name through the ")" that closes its
                        ' first bracket, inclusive, and is handed whole to MathFunction. i then
                        ' points at that ")".
                        Dim LastBracket As Integer = MathTerm.GetBracketEnd(TermString.Substring(i), 0)

                        Me.AddOperand(New MathFunction(TermString.Substring(i, LastBracket + 1)))
                        i = LastBracket + i

                    Else 'parameter
                        ' Any other character starts a parameter name made of letters only, and
                        ' the first non-letter ends it.
                        Dim pname As String = ""
                        Dim j As Integer
                        For j = i To TermString.Length - 1
                            Dim c As Char = TermString(j)

                            If Char.IsLetter(c) Then
                                pname &= c
                            Else
                                Exit For
                            End If
                        Next
                        ' A character that no branch takes, such as a stray ")", would otherwise be
                        ' read again and again.
                        If pname = "" Then Throw New FormatException(TermString)
                        ' Names are stored lower-cased, so ParameterSet values are found only
                        ' under lower-case keys unless the dictionary uses a case-insensitive
                        ' comparer.
                        Me.AddOperand(New MathParameter(pname.ToLower))
                        i = j - 1

                    End If

            End Select

        Next
    End Sub

    Private Sub AddOperand(ByVal NewOperand As IMathExpression)
        Me.opds.Add(NewOperand)
    End Sub


    ''' <summary>
    ''' Gibt die kleinste Position zurück, an der die geschachtelte Klammer ihr Ende besitzt
    ''' </summary>
    ''' <param name="s"></param>
    ''' <param name="Depth"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetBracketEnd(ByVal s As String, ByVal Depth As Integer) As Integer
        ' Count is the current nesting depth and pCount the number of "(" seen so far. Requiring
        ' pCount > 0 keeps text before the first bracket from ending the search. For "(a+(b))+c"
        ' the depth goes 1,1,1,2,2,1,0 and 6 is returned. A result of -1 means the brackets never
        ' balance.
        Dim Count As Integer = 0
        Dim pCount As Integer = 0

        Dim CurrentChar As Char

        For i As Integer = 0 To s.Length - 1
            CurrentChar = s(i)

            Select Case CurrentChar
                Case "("c
                    Count += 1
                    pCount += 1
                Case ")"c
                    Count -= 1
            End Select

            If Count = 0 And pCount > 0 Then
                Return i
            End If
        Next

        Return -1
    End Function
    ''' <summary>
    ''' Liste mit Operanden
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Operands As List(Of IMathExpression)
        Get
            Return opds
        End Get
        Set(ByVal value As List(Of IMathExpression))
            opds = value
        End Set
    End Property

    ''' <summary>
    ''' Verknüpft zwei Operanden mit einem Operator und liefert das Ergebnis als Double zurück
    ''' </summary>
    ''' <param name="Op"></param>
    ''' <param name="Operand1"></param>
    ''' <param name="Operand2"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function PerformOperation(ByVal Op As TermOperator, ByVal Operand1 As IMathExpression, ByVal Operand2 As IMathExpression) As Double

        ' Each operand is evaluated through its own GetValue, so nested terms, functions and
        ' parameters are resolved only when an operator reaches them. Division follows Double
        ' rules, so dividing by zero gives infinity or NaN instead of throwing.
        Select Case Op
            Case TermOperator.Addition
                Return Operand1.GetValue() + Operand2.GetValue()

            Case TermOperator.Division
                Return Operand1.GetValue() / Operand2.GetValue()

            Case TermOperator.Exponentiation
                Return Operand1.GetValue() ^ Operand2.GetValue()

            Case TermOperator.Multiplication
                Return Operand1.GetValue() * Operand2.GetValue()

            Case TermOperator.Subtraction
                Return Operand1.GetValue() + Operand2.GetValue()
        End Select

    End Function

    ''' <summary>
    ''' Führt alle Operationen mit PerformedOperator oder OtherOperator von links nach rechts aus
    ''' </summary>
    ''' <param name="PerformedOperator"></param>
    ''' <param name="OtherOperator"></param>
    ''' <param name="operators"></param>
    ''' <param name="operands"></param>
    ''' <remarks></remarks>
    Private Shared Sub PerformOperations(ByVal PerformedOperator As TermOperator, ByVal OtherOperator As TermOperator, ByRef operators As List(Of TermOperator), ByRef operands As List(Of IMathExpression))
        For i As Integer = 0 To operators.Count - 1

            ' The For bound is fixed when the loop starts, so this check stops the loop once
            ' folding has shortened the list.
            If i >= operators.Count Then
                Exit For
            End If

            ' Folds the pair around operator i into one MathValue, removes the operator, then
            ' steps i back so the operator that moved into index i is examined too. For 2*3/4, the
            ' operands [2,3,4] become [6,4], then [1.5].
            If operators(i) = PerformedOperator OrElse operators(i) = OtherOperator Then
                Dim NewValue As New MathValue(PerformOperation(operators(i), operands(i), operands(i + 1)))
                operators.RemoveAt(i)
                operands.RemoveAt(i)
                operands.RemoveAt(i)
                operands.Insert(i, NewValue)
                i -= 1
            End If

        Next
    End Sub

    ''' <summary>
    ''' Berechnet denn Wert des Terms. Setzt dabei die globalen Variablenwerte auf die Werte
    ''' des ParameterSet-Dictionaries.
    ''' </summary>
    ''' <param name="ParameterSet"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function GetValue(ByVal ParameterSet As Dictionary(Of String, Double)) _
       As Double
        ' Replaces the dictionary shared by every MathParameter. It stays assigned after the call,
        ' so later plain GetValue calls on any term also use it.
        MathParameter.ParameterSet = ParameterSet
        Return GetValue()
    End Function


    Public Overloads Function GetValue() As Double Implements IMathExpression.GetValue
        ' A term with one operand returns that operand's value. An empty term, such as the inside
        ' of "()", has no operands, so opds(0) throws ArgumentOutOfRangeException.
        If opds.Count < 2 Then Return opds(0).GetValue

        ' Folding works on copies, so the parsed lists stay intact and the same term can be
        ' evaluated again with other parameter values.
        Dim operators As New List(Of TermOperator)(opts)
        Dim operands As New List(Of IMathExpression)(opds)

        Dim Result As Double

        ' For "2+3*4", the lists [+,*] and [2,3,4] become [+] and [2,12], and the final sum gives
        ' 14.
        PerformOperations(TermOperator.Exponentiation, TermOperator.Exponentiation, operators, operands)
        PerformOperations(TermOperator.Multiplication, TermOperator.Division, operators, operands)

        Result = operands(0).GetValue

        ' Only + and - remain at this point, applied left to right, so "10-4+1" gives 7.
        For i As Integer = 0 To operators.Count - 1
            Select Case operators(i)
                Case TermOperator.Addition
                    Result += operands(i + 1).GetValue

                Case TermOperator.Subtraction
                    Result -= operands(i + 1).GetValue
            End Select

        Next

        Return Result

    End Function

End Class
End Namespace
