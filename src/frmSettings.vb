''' <summary>
''' Mirrors shared Settings values into checkboxes, a text box and colour buttons, and writes user
''' edits back into Settings. RefreshControlStates loads the controls from Settings while the
''' GUIWorking flag is raised, so the guarded checkbox handlers ignore the change events that
''' loading fires. The flag starts True, so those handlers write nothing before the form loads. The
''' three colour buttons share one handler, which picks the pen to replace by which button raised
''' the click. Reset writes default values and then reloads the controls.
''' </summary>
Public Class frmSettings
    Private GUIWorking As Boolean = True

    'Setting the grid options
    Private Sub chkCCross_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCCross.CheckedChanged
        If Not GUIWorking Then Settings.DrawCross = chkCCross.Checked
    End Sub
    Private Sub chkRndCol_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRndCol.CheckedChanged
        If Not GUIWorking Then Settings.RandomColour = chkRndCol.Checked
    End Sub

    'Display current settings
    Private Sub RefreshControlStates()
        ' Raised before Checked is set, so the guarded handlers skip these changes made by code
        ' rather than by the user.
        GUIWorking = True
        chkCCross.Checked = Settings.DrawCross
        chkRndCol.Checked = Settings.RandomColour
        chkAutoUpdate.Checked = Settings.AutoUpdate

        txtUpdateURL.Text = Settings.UpdateURL
        btnCCross.BackColor = Settings.CrossPen.Color
        btnCOSColour.BackColor = Settings.COSPen.Color
        btnGridColour.BackColor = Settings.GridPen.Color
        GUIWorking = False
    End Sub

    Private Sub ColourButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnGridColour.Click, btnCOSColour.Click, btnCCross.Click
        ' Each button in the Handles clause shows its current colour, which seeds the dialog, and
        ' then takes whatever colour the dialog returns.
        Dim ButtonToAct As Button = sender
        Dim CDlg As New ColorDialog
        With CDlg
            .Color = ButtonToAct.BackColor
            .ShowDialog()
        End With
        ButtonToAct.BackColor = CDlg.Color
        If sender Is btnCCross Then
            Settings.CrossPen = New Pen(ButtonToAct.BackColor)
            ' A new cross pen starts with a solid style, so the dash is set again here, as Reset
            ' does.
            Settings.CrossPen.DashStyle = Drawing2D.DashStyle.Dash
        ElseIf sender Is btnCOSColour Then
            Settings.COSPen = New Pen(ButtonToAct.BackColor)
        ElseIf sender Is btnGridColour Then
            Settings.GridPen = New Pen(ButtonToAct.BackColor)
        End If
    End Sub

    Private Sub chkAutoUpdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoUpdate.CheckedChanged
        Settings.AutoUpdate = chkAutoUpdate.Checked
    End Sub
    Private Sub txtUpdateURL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUpdateURL.TextChanged
        Settings.UpdateURL = txtUpdateURL.Text
    End Sub


    'Form
    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        RefreshControlStates()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        Settings.DrawCross = True
        Settings.RandomColour = True
        Settings.AutoUpdate = True
        Settings.UpdateURL = "http://updates.example/functiondrawer/"
        Settings.CrossPen = New Pen(Color.Black)
        Settings.CrossPen.DashStyle = Drawing2D.DashStyle.Dash
        Settings.COSPen = New Pen(Color.Black)
        Settings.GridPen = New Pen(Color.Gray)
        ' Reloading with GUIWorking raised shows the new defaults without the guarded handlers
        ' writing them back a second time.
        RefreshControlStates()
    End Sub
End Class
