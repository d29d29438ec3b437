' Keeps an off-screen ARGB bitmap with the origin at its centre, draws axes, an optional grid,
' labelled ticks, function graphs and text notes onto it, and copies parts of it to a target
' Graphics. Contents holds the graphs and notes in the order they were added. Adding an item draws
' it straight onto the bitmap. Resolution and grid changes, Undo, Reset and Initialize only set
' Invalid, and the next DrawToGraphics rebuilds the whole image from Contents. ToPoint and ToCOS
' convert between pixels and plane units, with y pointing up in units.
Imports FunctionDrawer.Parsing
Imports FunctionDrawer.Sets

Namespace GUI
Class Plane
    Implements IDisposable

    ''' <summary>
    ''' Off-screen image of the whole plane; Buffer draws on it, and its size fixes the visible
    ''' range.
    ''' </summary>
    Private BufferI As Bitmap
    Private Buffer As Graphics 'den Grafikbuffer und
    ''' <summary>
    ''' Set to the bitmap centre in Initialize and used by every unit conversion.
    ''' </summary>
    Private X0, Y0 As Integer 'die beiden Koordinaten des 0-Punkts
    Private Disposed As Boolean = False
    Private Contents As New List(Of PlaneContent)
    ''' <summary>
    ''' Set whenever the image no longer matches the settings or Contents; the next DrawToGraphics
    ''' rebuilds the image and clears it.
    ''' </summary>
    Private Invalid As Boolean = False
    Private Shared ContentFont As Font = SystemFonts.CaptionFont
    Private g As Boolean = True

    ''' <summary>
    ''' Gibt an ob ein Gitternetz gezeichnet werden soll, oder nicht
    ''' </summary>
    Public Property DrawGrid() As Boolean
        Get
            Return Me.g
        End Get
        Set(ByVal value As Boolean)
            If Me.g = value Then Exit Property
            Me.g = value
            Me.Invalid = True
        End Set
    End Property
    ''' <summary>
    ''' Pixels per unit on each axis, both starting at the application's standard unit.
    ''' </summary>
    Private vres As Integer = app.StandardUnit
    Private hres As Integer = app.StandardUnit

    ''' <summary>
    ''' Legt die horizontale Auflösung fest (Pixel pro Einheit)
    ''' </summary>
    Public Property HResolution() As Integer
        Get
            Return Me.hres

        End Get
        Set(ByVal value As Integer)
            If value = Me.hres Then Exit Property
            Me.hres = value
            Me.Invalid = True
        End Set
    End Property

    ''' <summary>
    ''' Legt die vertikale Auflösung fest (Pixel pro Einheit)
    ''' </summary>
    Public Property VResolution() As Integer
        Get
            Return Me.vres


        End Get
        Set(ByVal value As Integer)
            If value = Me.vres Then Exit Property
            Me.vres = value
            Me.Invalid = True
        End Set
    End Property

    Public Sub New(ByVal Height As Integer, ByVal Width As Integer)
        Initialize(Height, Width)
    End Sub

    ''' <summary>
    ''' An empty list is left alone without invalidating, so no needless rebuild follows.
    ''' </summary>
    Public Sub Reset()
        If Me.Contents.Count = 0 Then Exit Sub
        Me.Contents.Clear()
        Me.Invalid = True
    End Sub

    ''' <summary>
    ''' Samples the term once per pixel column. The column is turned into x in units, the term value
    ''' is scaled by vres and subtracted from Y0 because pixel rows grow downward, and consecutive
    ''' samples are joined by lines. With X0 = 200, hres = vres = 20, Y0 = 150 and the term x^2,
    ''' column 240 gives x = 2, value 4 and row 150 - 80 = 70.
    ''' </summary>
    Private Sub DrawFunction(ByVal Term As MathTerm, ByVal Domain As NumberSet, _
                             ByVal Colour As Color)
        Dim XO As Integer = 0 'x-Pixelkoordinate des letzten Punkts
        Dim dict As New Dictionary(Of String, Double)
        ' Registers the names the term can refer to; x is overwritten for each column.
        dict.Add("x", (XO - Me.X0) / Me.hres)
        dict.Add("pi", Math.PI)
        dict.Add("e", Math.E)
        Dim YO, YN, X As Integer
        Try
            ' Runs to Width inclusive, one column past the last pixel. The SetPixel branch
            ' excludes that column because SetPixel throws outside the bitmap.
            For X = 0 To Me.BufferI.Width 'iterieren über die komplette Breite
                If Domain.Contains((X - Me.X0) / Me.hres) Then
                    dict("x") = ((X - Me.X0) / Me.hres)
                    YN = CInt(Me.Y0 - (Term.GetValue(dict) * Me.vres))
                    If YO = Nothing Then YO = YN
                    ' A segment is drawn when either of its ends lies within the bitmap's rows, so
                    ' steep parts that cross the visible band still show.
                    If (YN <> Nothing AndAlso (YO > 0 And YO < Me.BufferI.Height)) _
                    Or (YN > 0 And YN < Me.BufferI.Height) Then
                        'die Linie wird nur gezeichnet, wenn der letzte Wert im Definitionsbereich liegt
                        If Domain.Contains((XO - Me.X0) / Me.hres) Then
                            Using LinePen As New Pen(Colour)
                                Me.Buffer.DrawLine(LinePen, XO, YO, X, YN)
                            End Using
                        ElseIf (YN > 0 And YN < Me.BufferI.Height) And X < Me.BufferI.Width Then
                            Me.BufferI.SetPixel(X, YN, Colour)
                        End If
                    End If
                End If
                ' Kept for the next column, whether or not this one was drawn.
                YO = YN
                XO = X
            Next
        Catch ex As Exception
            ' Any failure, such as the term throwing or CInt overflowing on a huge value, is
            ' wrapped together with the last x that was tried.
            Throw New FunctionException("Error while drawing the Term!", ex, dict("x"))
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the whole image. It clears to transparent, redraws the axes, then draws every item
    ''' of Contents in list order, so later items cover earlier ones.
    ''' </summary>
    Private Sub RefreshBufferImage()
        'den Buffer zurücksetzen
        Me.Buffer.Clear(Color.Transparent)
        Me.DrawCOSystem()
        Dim c As PlaneContent
        For I As Integer = 0 To Me.Contents.Count - 1
            If I > Me.Contents.Count - 1 Then Exit For
            c = Me.Contents.Item(I)

            If TypeOf c Is StringContent Then
                With DirectCast(c, StringContent)
                    Me.DrawString(.Content, .Colour, Me.ToPoint(.Position))
                End With

            ElseIf TypeOf c Is FunctionContent Then
                With DirectCast(c, FunctionContent)
                    Try
                        Me.DrawFunction(.FunctionTerm, .Domain, .Colour)
                    Catch ex As FunctionException
                        ' A term that cannot be drawn is dropped from Contents, so later rebuilds
                        ' no longer try it. The next item has moved into its place.
                        Me.Contents.Remove(c)
                        I -= 1
                        frmMain.HandleDrawException(ex)
                    End Try
                End With
            End If
        Next
        Me.Invalid = False
    End Sub

    Private Sub DrawString(ByVal s As String, ByVal c As Color, ByVal p As Point)
        Using pen As Pen = New Pen(c), PenBrush As Brush = pen.Brush
            Me.Buffer.DrawString(s, ContentFont, PenBrush, p)
        End Using
    End Sub

    ''' <summary>
    ''' Converts units to pixels with y flipped: with X0 = 200, Y0 = 150 and both resolutions 20,
    ''' (1, 2) maps to (220, 110), and ToCOS maps it back.
    ''' </summary>
    Public Function ToPoint(ByVal COS As COSPoint) As Point
        Return New Point(Me.X0 + COS.X * Me.hres, Me.Y0 - COS.Y * Me.vres)
    End Function

    Public Function ToCOS(ByVal Point As Point) As COSPoint
        ' Dividing by -vres gives positive y for rows above Y0.
        Return New COSPoint((Point.X - Me.X0) / Me.hres, (Point.Y - Me.Y0) / -Me.vres)
    End Function

    Public Function GetBitmap() As Bitmap
        ' Returns a copy, so later drawing does not change it; the caller owns the copy.
        Return DirectCast(Me.BufferI.Clone, Bitmap)
    End Function

    Public ReadOnly Property Height() As Integer
        Get
            Return Me.BufferI.Height
        End Get
    End Property

    Public ReadOnly Property Width() As Integer
        Get
            Return Me.BufferI.Width
        End Get
    End Property

    Public Function GetColourAt(ByVal X As Integer, ByVal Y As Integer) As Color
        ' GetPixel throws for points outside the bitmap; DrawTab checks the bounds before calling.
        Return Me.BufferI.GetPixel(X, Y)
    End Function

    ''' <summary>
    ''' The note is drawn into the current image at once rather than through a rebuild, so the
    ''' caller has to repaint to show it.
    ''' </summary>
    Public Sub AddStringContent(ByVal s As String, ByVal c As Color, ByVal p As COSPoint)
        Me.Contents.Add(New StringContent(s, p, c))
        Me.DrawString(s, c, Me.ToPoint(p))

    End Sub

    Public Sub AddFunctionContent(ByVal fterm As String, ByVal d As NumberSet, ByVal c As Color)
        Dim FC As FunctionContent = Nothing
        ' The item is added before drawing and removed again if parsing or drawing throws, so
        ' Contents only keeps terms that could be drawn.
        Try
            FC = New FunctionContent(fterm, d, c)
            Me.Contents.Add(FC)
            Me.DrawFunction(FC.FunctionTerm, d, c)
        Catch ex As Exception
            frmMain.HandleDrawException(ex)
            Me.Contents.Remove(FC)
            ' Rebuilt without the part of the graph drawn before the failure.
            Me.Invalid = True
        End Try
    End Sub

    ''' <summary>
    ''' Removes the most recently added item; the image is rebuilt from the remaining items at the
    ''' next draw.
    ''' </summary>
    Public Sub Undo()
        If Me.Contents.Count > 0 Then
            Me.Contents.RemoveAt(Me.Contents.Count - 1)
            Me.Invalid = True
        End If
    End Sub

    ''' <summary>
    ''' Chooses the pixel distance between labelled ticks for a resolution in pixels per unit. (20 -
    ''' Resolution) / 3, truncated and times 5, gives the units between ticks. Below 2 it falls back
    ''' to 1 unit, or to 100 / Resolution rounded to two decimals when the resolution is above 499.
    ''' Resolution 5 gives 25 units = 125 px, 17 gives 5 units = 85 px, 18 gives 1 unit = 18 px, and
    ''' 500 gives 0.2 units = 100 px.
    ''' </summary>
    Private Function GetLabelSpace(ByVal Resolution As Integer) As Integer
        Dim Units As Double
        Units = Math.Truncate((20 - Resolution) / 3) * 5
        If Units < 2 And Resolution > 499 Then
            Units = Math.Round(100 / Resolution, 2)
        ElseIf Units < 2 Then
            Units = 1
        End If
        Return CType(Units * Resolution, Integer)
    End Function

    Private Sub DrawCOSystem()
        ' The axes pass through the origin across the full bitmap.
        Me.Buffer.DrawLine(Settings.COSPen, Me.X0, 0, Me.X0, Me.BufferI.Height)
        Me.Buffer.DrawLine(Settings.COSPen, 0, Me.Y0, Me.BufferI.Width, Me.Y0)

        Dim BL, BR, TL, TR, XDL, YDL, LS As Integer
        ' Pen.Brush makes a new brush each time, so the labels share one.
        Dim LabelBrush As Brush = Settings.COSPen.Brush

        'X
        LS = Me.GetLabelSpace(Me.hres)
        ' Ticks are placed from the origin outward, and XDL mirrors each X around X0 so the
        ' negative side is drawn in the same pass. With X0 = 200, hres = 20 and LS = 20, X = 220
        ' gives XDL = 180, labelled 1 and -1.
        For X As Integer = Me.X0 + LS To Me.BufferI.Width Step LS
            TL = Me.Y0 - 5
            BL = Me.Y0 + 5
            XDL = Me.X0 - (X - Me.X0)
            If Me.g Then
                Me.Buffer.DrawLine(Settings.GridPen, X, 0, X, Me.BufferI.Height) 'Gittermuster
                Me.Buffer.DrawLine(Settings.GridPen, XDL, 0, XDL, Me.BufferI.Height) 'Gittermuster
            End If
            Me.Buffer.DrawLine(Settings.COSPen, X, TL, X, BL)
            Me.Buffer.DrawLine(Settings.COSPen, XDL, TL, XDL, BL)

            Me.Buffer.DrawString(CStr((X - Me.X0) / Me.hres), SystemFonts.DefaultFont, LabelBrush, X - 5, Me.Y0 + 7)
            Me.Buffer.DrawString(CStr((X - Me.X0) / -Me.hres), SystemFonts.DefaultFont, LabelBrush, XDL - 5, Me.Y0 + 7)

        Next

        'Y
        LS = Me.GetLabelSpace(Me.vres)
        ' Rows below Y0 are negative in units, so the positive label goes at the mirrored row YDL
        ' above the origin and the negative label at Y.
        For Y As Integer = Me.Y0 + LS To Me.BufferI.Height Step LS
            'Markierungen an der Y-Achse zeichnen
            TR = Me.X0 - 5
            BR = Me.X0 + 5
            YDL = Me.Y0 - (Y - Me.Y0)
            If Me.g Then
                Me.Buffer.DrawLine(Settings.GridPen, 0, Y, Me.BufferI.Width, Y)
                Me.Buffer.DrawLine(Settings.GridPen, 0, YDL, Me.BufferI.Width, YDL)

            End If
            'markierungen zeichnen
            Me.Buffer.DrawLine(Settings.COSPen, TR, Y, BR, Y)
            Me.Buffer.DrawLine(Settings.COSPen, TR, YDL, BR, YDL)

            'Zahlen an Y-Achse
            Me.Buffer.DrawString(CStr((Y - Me.Y0) / Me.vres), SystemFonts.DefaultFont, LabelBrush, Me.X0 + 7, YDL - 5)
            Me.Buffer.DrawString(CStr((Y - Me.Y0) / -Me.vres), SystemFonts.DefaultFont, LabelBrush, Me.X0 + 7, Y - 5)
        Next
        ' Disposed once after both loops, since every label used it.
        LabelBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Recreates the bitmap at the new size, disposing the old Graphics before the old bitmap, and
    ''' centres the origin. Halves are rounded to even when stored in the integer fields, so a width
    ''' of 401 puts X0 at 200.
    ''' </summary>
    Public Sub Initialize(ByVal Height As Integer, ByVal Width As Integer)
        If Not Me.Buffer Is Nothing Then Me.Buffer.Dispose()
        If Not Me.BufferI Is Nothing Then Me.BufferI.Dispose()
        Me.BufferI = New Bitmap(Width, Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Me.Buffer = Graphics.FromImage(Me.BufferI)
        Me.X0 = Me.BufferI.Width / 2
        Me.Y0 = Me.BufferI.Height / 2
        Me.DrawCOSystem()
        ' Graphs and notes already held are drawn again at the next DrawToGraphics.
        Me.Invalid = True
    End Sub

    ''' <summary>
    ''' Copies a Width by Height window centred on the origin to (X, Y) on the target; Width 300
    ''' takes columns X0 - 150 to X0 + 149.
    ''' </summary>
    Public Sub DrawToGraphics(ByVal Target As Graphics, ByVal X As Integer, _
                              ByVal Y As Integer, ByVal Width As Integer, ByVal Height As Integer)
        If Me.Invalid Then Me.RefreshBufferImage()

        Target.DrawImage(Me.BufferI, X, Y, New Rectangle(Me.X0 - (Width / 2), Me.Y0 - (Height / 2), Width, Height), GraphicsUnit.Pixel)
    End Sub

    ''' <summary>
    ''' Copies any source rectangle of the bitmap, as DrawTab does for a scrolled clip region; both
    ''' overloads rebuild a stale image first.
    ''' </summary>
    Public Sub DrawToGraphics(ByVal Target As Graphics, ByVal X As Integer, ByVal Y As Integer, _
                                                         ByVal Source As Rectangle)
        If Me.Invalid Then Me.RefreshBufferImage()
        Target.DrawImage(Me.BufferI, X, Y, Source, GraphicsUnit.Pixel)
    End Sub

    ''' <summary>
    ''' Releases the Graphics before the bitmap it draws on; GC.SuppressFinalize is called in every
    ''' case.
    ''' </summary>
    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        If Not Me.Disposed Then
            Me.Buffer.Dispose()
            Me.BufferI.Dispose()
        End If
        GC.SuppressFinalize(Me)
    End Sub
End Class
End Namespace
