' Items that a Plane keeps and redraws: text notes anchored at a point in plane units, and graphs
' made of a parsed term with its domain. The colour lives in the shared base class and is black
' until a constructor sets it. COSPoint is a pair of doubles in plane units with y pointing up,
' the form that Plane.ToPoint and ToCOS convert to and from pixels.
Imports FunctionDrawer.Parsing
Imports FunctionDrawer.Sets

Namespace GUI
MustInherit Class PlaneContent
    Protected col As System.Drawing.Color = Color.Black

    Public Property Colour() As System.Drawing.Color
        Get
            Return Me.col
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me.col = value
        End Set
    End Property

End Class

Class StringContent
    Inherits PlaneContent
    Private pos As COSPoint
    Private con As String

    Public Sub New(ByVal Content As String, ByVal Position As COSPoint, ByVal Colour As System.Drawing.Color)
        Me.con = Content
        Me.pos = Position
        Me.col = Colour
    End Sub

    Property Content() As String
        Get
            Return Me.con
        End Get
        Set(ByVal value As String)
            Me.con = value
        End Set
    End Property
    Property Position() As COSPoint
        Get
            Return Me.pos
        End Get
        Set(ByVal value As COSPoint)
            Me.pos = value
        End Set
    End Property
End Class

''' <summary>
''' Parses the term in its constructor, so a bad term throws before Plane adds the item to its list.
''' </summary>
Class FunctionContent
    Inherits PlaneContent
    Private term As MathTerm
    Private d As NumberSet = NumberSet.Standard

    Public Sub New(ByVal termstr As String, ByVal domainset As NumberSet, _
                   ByVal Colour As System.Drawing.Color)
        Me.term = New MathTerm(termstr)
        Me.col = Colour
        Me.d = domainset
    End Sub

    Public Property FunctionTerm() As MathTerm
        Get
            Return Me.term
        End Get
        Set(ByVal value As MathTerm)
            Me.term = value
        End Set
    End Property

    Public Property Domain() As NumberSet
        Get
            Return Me.d
        End Get
        Set(ByVal value As NumberSet)
            Me.d = value
        End Set
    End Property

End Class

''' <summary>
''' A structure, so assigning it copies both coordinates.
''' </summary>
Structure COSPoint
    Sub New(ByVal XCoordinate As Double, ByVal YCoordinate As Double)
        Me.xco = XCoordinate
        Me.yco = YCoordinate
    End Sub
    Private xco, yco As Double
    Property X() As Double
        Get
            Return Me.xco
        End Get
        Set(ByVal value As Double)
            Me.xco = value
        End Set
    End Property
    Property Y() As Double
        Get
            Return Me.yco
        End Get
        Set(ByVal value As Double)
            Me.yco = value
        End Set
    End Property
End Structure
End Namespace
