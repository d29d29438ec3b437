''' <summary>
''' An exception that carries, along with its message and inner cause, the x position supplied at
''' construction.
''' </summary>
Public Class FunctionException : Inherits System.Exception
    Private xp As Double
    ReadOnly Property XPosition() As Double
        Get
            Return xp
        End Get
    End Property
    Public Sub New(ByVal message As String, ByVal innerException As Exception, ByVal XPos As Double)
        MyBase.New(message, innerException)
        xp = XPos
    End Sub
End Class
