' Stands for a named variable in a parsed term and reads its value by name from one dictionary
' that every instance shares. MathTerm.GetValue(ParameterSet) replaces that dictionary, so it must
' be filled before any parameter is evaluated.
Imports System.Collections.Generic

Namespace Parsing
Friend Class MathParameter
    Implements IMathExpression

    Private Shared ps As New Dictionary(Of String, Double)
    Public Shared Property ParameterSet As Dictionary(Of String, Double)
        Get
            Return ps
        End Get
        Set(ByVal value As Dictionary(Of String, Double))
            ps = value
        End Set
    End Property
    Private n As String
    Public Property Name As String
        Get
            Return n
        End Get
        Set(ByVal value As String)
            n = value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return n
    End Function
    ''' <summary>
    ''' Erstellt eine neue Parameter-Instanz
    ''' </summary>
    ''' <param name="Source"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Source As String)
        n = Source
    End Sub

    ''' <summary>
    ''' Liefert den Wert der zugeordneten Parametervariable aus
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function GetValue() As Double Implements IMathExpression.GetValue
        ' A name missing from the shared dictionary makes the Dictionary indexer throw
        ' KeyNotFoundException.
        Return ps(n)
    End Function
End Class
End Namespace
