Namespace GUI
Partial Class DrawTab
    Inherits TabPage

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        Me.DP.Dispose()
    End Sub

    Private Sub InitializeComponent()
        Me.BackColor = Color.White
        Me.DoubleBuffered = True
        Me.AllowDrop = True
    End Sub

End Class
End Namespace
