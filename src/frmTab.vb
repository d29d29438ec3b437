Friend Class frmTab
    Private ET As GUI.DrawTab

    ''' <summary>
    ''' Only the tab's Text is changed, and only when OK is clicked.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal Caption As String, ByRef EditedTab As GUI.DrawTab) As DialogResult
        ET = EditedTab
        Me.Text = Caption
        txtName.Text = ET.Text
        ' A plane made on a smaller screen keeps its own size as the minimum.
        nudHeight.Minimum = Math.Min(My.Computer.Screen.WorkingArea.Height, ET.Plane.Height)
        nudWidth.Minimum = Math.Min(My.Computer.Screen.WorkingArea.Width, ET.Plane.Width)
        ' Throws if the plane is larger than the maximum.
        nudHeight.Value = ET.Plane.Height
        nudWidth.Value = ET.Plane.Width
        Return MyBase.ShowDialog()
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ET.Text = txtName.Text
        ET.Refresh()
        Me.Close()
    End Sub
End Class
