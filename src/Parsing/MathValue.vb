' Holds a constant operand, either parsed from text with the invariant culture, so '.' is the
' decimal separator whatever the locale, or built directly from a Double computed while a term is
' folded.
Imports System.Globalization
Namespace Parsing
Friend Class MathValue
    Implements IMathExpression

    Private v As Double
    Public Property Value As Double
        Get
            Return v
        End Get
        Set(ByVal value As Double)
            v = value
        End Set
    End Property
    Public Sub New(ByVal Source As String)
        v = Double.Parse(Source, NumberFormatInfo.InvariantInfo)
    End Sub

    Public Overrides Function ToString() As String
        Return v
    End Function

    Public Sub New(ByVal Source As Double)
        v = Source
    End Sub

    Public Function GetValue() As Double Implements IMathExpression.GetValue
        Return v
    End Function
End Class
End Namespace
