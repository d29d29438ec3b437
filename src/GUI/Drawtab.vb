' Shows one Plane inside a tab and passes user input on to it and to the main form. Painting
' copies only the clip rectangle from the plane's bitmap, shifted by DisplayPosition, so a scroll
' offset becomes a source offset in the bitmap. Mouse and drop coordinates are shifted the same
' way before Plane.ToCOS turns them into plane units. The mouse handlers share OX, OY and
' MouseInside with Paint to draw an optional crosshair. The system cursor is hidden while the
' pointer is inside and shown again on leave or disposal.
Imports FunctionDrawer.Sets
Imports FunctionDrawer.Parsing

Namespace GUI
Class DrawTab

    ''' <summary>
    ''' Plane that owns the bitmap; the resolution properties and all drawing go through it.
    ''' </summary>
    Private DP As Plane
    ''' <summary>
    ''' Main form that receives the status text, the pixel colour and scroll updates from this tab.
    ''' </summary>
    Private P As frmMain

    Public Sub New(ByVal Caption As String, ByVal Width As Integer, ByVal Height As Integer, _
                   ByVal Resolution As Integer, ByVal Parent As frmMain)
        Me.InitializeComponent()
        Me.Text = Caption
        Me.P = Parent
        ' Plane takes the height first, then the width.
        Me.DP = New Plane(Height, Width)
        ' Set after the plane exists because both properties store their value on DP; the one
        ' value sets both axes.
        Me.HResolution = Resolution
        Me.VResolution = Resolution
    End Sub

    ''' <summary>
    ''' Last client position of the crosshair, kept so InvalidateCross can repaint the old lines
    ''' before they move.
    ''' </summary>
    Private OX, OY As Integer

    ''' <summary>
    ''' Die Position im Anzeigebereich
    ''' </summary>
    Public Property DisplayPosition() As Point
        Get
            Return Me._DisplayPosition
        End Get
        Set(ByVal value As Point)
            ' Equal positions are skipped; otherwise Invalidate followed by Update repaints at
            ' once instead of waiting for the message queue.
            If Me._DisplayPosition = value Then Exit Property
            Me._DisplayPosition = value
            Me.Invalidate()
            Me.Update()
        End Set
    End Property
    Private _DisplayPosition As Point
    Private MouseInside As Boolean

    Public Property Plane() As Plane
        Get
            Return Me.DP
        End Get
        Set(ByVal value As Plane)
            Me.DP = value
        End Set
    End Property

    ''' <summary>
    ''' Pairs with the Cursor.Hide in MouseEnter so the pointer is not left hidden after the tab
    ''' closes. Once the pointer has left, MouseLeave has shown it already.
    ''' </summary>
    Private Sub DrawTab_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If Me.MouseInside And Settings.DrawCross Then Cursor.Show()
    End Sub

    Private Sub DrawTab_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        Dim F As frmTab = New frmTab
        ' The dialog is modal and gets this tab; it is disposed once it closes.
        F.ShowDialog(My.Resources.PropertiesOf & Me.Text, Me)
        F.Dispose()
    End Sub

    Private Sub DrawTab_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        ' The dropped text becomes a note at the drop point, coloured with the back colour of the
        ' main form's colour button. AddStringContent draws it into the bitmap directly, hence the
        ' Refresh.
        Me.DP.AddStringContent(DirectCast(e.Data.GetData(DataFormats.UnicodeText), String), Me.P.tsbColour.BackColor, Me.ScreenToCOS(e.X, e.Y))
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Drag events give screen coordinates; PointToClient and the scroll offset together turn them
    ''' into a bitmap pixel, which the plane converts to units.
    ''' </summary>
    Private Function ScreenToCOS(ByVal X As Integer, ByVal Y As Integer) As COSPoint
        Return Me.DP.ToCOS(Me.PointToClient(New Point(X + Me._DisplayPosition.X, Y + Me._DisplayPosition.Y)))
    End Function

    Private Function ClientToCOS(ByVal X As Integer, ByVal Y As Integer) As COSPoint
        Return Me.DP.ToCOS(New Point(X + Me._DisplayPosition.X, Y + Me._DisplayPosition.Y))
    End Function

    ''' <summary>
    ''' Only Unicode text may be dropped, which keeps the string cast in DragDrop valid.
    ''' </summary>
    Private Sub DrawTab_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent(DataFormats.UnicodeText) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub DrawTab_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseEnter
        If Settings.DrawCross Then Cursor.Hide()
        Me.MouseInside = True
    End Sub

    Private Sub DrawTab_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        Me.MouseInside = False
        If Settings.DrawCross Then Me.InvalidateCross() : Cursor.Show()
    End Sub


    ''' <summary>
    ''' Invalidates the one-pixel strips under the current crosshair lines. It is called before and
    ''' after OX and OY change so that both the old and the new lines get repainted.
    ''' </summary>
    Private Sub InvalidateCross()
        Me.Invalidate(New Rectangle(Me.OX, 0, 1, Me.Height))
        Me.Invalidate(New Rectangle(0, Me.OY, Me.Width, 1))
    End Sub

    Private Sub DrawTab_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Me.P.DisplayQuickInfo("CMHint")
        ' Client coordinates are shifted into the bitmap. GetPixel needs the result to lie inside
        ' the bitmap, which a drag past the tab's edge leaves.
        If New Rectangle(0, 0, Me.DP.Width, Me.DP.Height).Contains(e.X + Me._DisplayPosition.X, e.Y + Me._DisplayPosition.Y) Then _
            Me.P.lblTerm.BackColor = Me.DP.GetColourAt(e.X + Me._DisplayPosition.X, e.Y + Me._DisplayPosition.Y)
        With Me.ClientToCOS(e.X, e.Y)
            ' X is also shown as a multiple of π rounded to three places, e.g. X = 1.5707963 shows
            ' (0.5π).
            Me.P.StatusLabel.Text = "X = " & .X & " (" & Math.Round(.X / Math.PI, 3) & "π)     " & _
                                    "Y = " & .Y
        End With
        If Settings.DrawCross Then
            Me.InvalidateCross()
            Me.OX = e.X
            Me.OY = e.Y
            Me.InvalidateCross()
            ' Repaints the invalidated strips now, so the crosshair follows the pointer at once.
            Me.Update()
        End If
    End Sub

    Public Property HResolution() As Integer
        Get
            Return DP.HResolution
        End Get
        Set(ByVal value As Integer)
            DP.HResolution = value
        End Set
    End Property

    Public Property VResolution() As Integer
        Get
            Return DP.VResolution
        End Get
        Set(ByVal value As Integer)
            DP.VResolution = value
        End Set
    End Property

    ''' <summary>
    ''' Each clip rectangle is drawn at its own position, taken from the bitmap shifted by
    ''' DisplayPosition: with DisplayPosition (100, 50), a clip at (0, 0) copies bitmap pixels
    ''' starting at (100, 50).
    ''' </summary>
    Private Sub DrawTab_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If DP IsNot Nothing Then
            DP.DrawToGraphics(e.Graphics, e.ClipRectangle.X, e.ClipRectangle.Y, _
                              New Rectangle(e.ClipRectangle.X + Me._DisplayPosition.X, _
                                            e.ClipRectangle.Y + Me._DisplayPosition.Y, _
                                            e.ClipRectangle.Width, _
                                            e.ClipRectangle.Height))
        End If
        ' The crosshair is drawn after the bitmap so it lies on top; MouseInside keeps it off once
        ' the pointer has left.
        If Settings.DrawCross And Me.MouseInside Then
            e.Graphics.DrawLine(Settings.CrossPen, 0, Me.OY, Me.Width, Me.OY)
            e.Graphics.DrawLine(Settings.CrossPen, Me.OX, 0, Me.OX, Me.Height)
        End If
    End Sub

    Private Sub DrawTab_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' A new tab size changes how much of the bitmap fits, so the main form recomputes its
        ' scroll controls.
        Me.P.SetupScrollControls()
    End Sub
End Class
End Namespace
