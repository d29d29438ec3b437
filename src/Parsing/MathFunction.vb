' Parses a single function call such as sin(x+1) into a function from a fixed set and a list of
' parameter terms, and evaluates it with System.Math. Each parameter is parsed recursively as a
' MathTerm. The constructor takes the text before the first opening bracket as the name and lets
' SplitParameters break the rest at top-level semicolons. StartsWithFunctionName lets a caller
' test whether text begins with one of the names in the KnownFunctions resource.
Namespace Parsing
Class MathFunction
    Implements IMathExpression

    Public Property FunctionName() As FunctionName
        Get
            Return Me.fn
        End Get
        Set(ByVal value As FunctionName)
            Me.fn = value
        End Set
    End Property
    Private fn As FunctionName

    Public Property Parameters() As List(Of IMathExpression)
        Get
            Return Me.p
        End Get
        Set(ByVal value As List(Of IMathExpression))
            Me.p = value
        End Set
    End Property
    Private p As New List(Of IMathExpression)

    Public Shared Function StartsWithFunctionName(ByVal s As String) As Boolean
        ' The names are stored as one resource string separated by |; the match is a
        ' case-sensitive prefix test.
        Dim l() As String = app.Resources.GetString("KnownFunctions").Split("|")
        For Each f As String In l
            If s.StartsWith(f) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Splits a parameter list at semicolons outside any brackets, with O counting the bracket
    ''' depth. For a;g(b;c)) it yields a and g(b;c), because the inner semicolon sits at depth 1 and
    ''' is kept.
    ''' </summary>
    Private Shared Function SplitParameters(ByVal source As String) As String()
        Dim Result As New List(Of String)
        Dim C As Char
        Dim LI As Integer 'der letzte index, ab dem eine neue Funktion beginnt
        Dim O As Integer 'der Offesset, der momentan als Klammerebenen-Zähler fungiert
        O = 0
        LI = 0
        For I As Integer = 0 To source.Length - 1
            C = source(I)
            Select Case C
                Case "("c
                    O += 1
                Case ")"c
                    O -= 1
                Case ";"c
                    If O = 0 Then
                        Result.Add(source.Substring(LI, I - LI))
                        LI = I + 1
                    End If
            End Select
        Next

        ' source still ends with the closing bracket of the call, which the last parameter leaves
        ' out, so "x+1)" gives "x+1".
        Result.Add(source.Substring(LI, source.Length - 1 - LI))

        Return Result.ToArray
    End Function
    Public Sub New(ByVal Source As String)
        Dim s, Name As String
        ' Source must contain an opening bracket, or IndexOf returns -1 and Substring throws. The
        ' names that follow are compared case-sensitively.
        Name = Source.Substring(0, Source.IndexOf("("))
        'Funktionsname festlegen
        If Name = "sin" Then Me.fn = Parsing.FunctionName.sin _
    Else If Name = "cos" Then Me.fn = Parsing.FunctionName.cos _
    Else If Name = "tan" Then Me.fn = Parsing.FunctionName.tan _
    Else If Name = "asin" Then Me.fn = Parsing.FunctionName.asin _
    Else If Name = "acos" Then Me.fn = Parsing.FunctionName.acos _
    Else If Name = "atan" Then Me.fn = Parsing.FunctionName.atan _
    Else If Name = "log" Then Me.fn = Parsing.FunctionName.log

        ' Passes everything after the first bracket, including the closing one, which
        ' SplitParameters strips.
        For Each s In SplitParameters(Source.Substring(Source.IndexOf("(") + 1, Source.Length - Source.IndexOf("(") - 1))
            Me.p.Add(New MathTerm(s))
        Next

    End Sub
    ''' <summary>
    ''' Each case evaluates the first parameter and applies the matching System.Math function: log
    ''' is the natural logarithm, and the trigonometric functions work in radians.
    ''' </summary>
    Public Function GetValue() As Double Implements IMathExpression.GetValue
        Select Case Me.fn
            Case Parsing.FunctionName.acos : Return Math.Acos(Me.p(0).GetValue)
            Case Parsing.FunctionName.asin : Return Math.Asin(Me.p(0).GetValue)
            Case Parsing.FunctionName.atan : Return Math.Atan(Me.p(0).GetValue)
            Case Parsing.FunctionName.cos : Return Math.Cos(Me.p(0).GetValue)
            Case Parsing.FunctionName.log : Return Math.Log(Me.p(0).GetValue)
            Case Parsing.FunctionName.sin : Return Math.Sin(Me.p(0).GetValue)
            Case Parsing.FunctionName.tan : Return Math.Tan(Me.p(0).GetValue)
        End Select
    End Function


End Class
End Namespace
