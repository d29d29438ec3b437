' Edits the shared list of domain sets, each shown in a text form "name=base|range|excluded".
' Editing the separate fields rebuilds that text, and editing the text refills the fields; the
' GUIWorking flag keeps the two handlers from feeding back into each other. The text is checked by
' parsing, and its colour marks it as valid. When the selection changes, the previously selected
' set is replaced by the edited text, but only if that text is valid.
Imports System.Media
Public Class frmSets
    Dim GUIWorking As Boolean = False
    ''' <summary>
    ''' These are the keys allowed in the excluded-values box: backspace, digits, the semicolon, and
    ''' the current culture's negative sign and decimal separator.
    ''' </summary>
    Dim ExcludedValueChars As List(Of String) = New List(Of String)({vbBack, "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", ";", Application.CurrentCulture.NumberFormat.NegativeSign, Application.CurrentCulture.NumberFormat.NumberDecimalSeparator})
    Dim AdditionalRangeChars As List(Of String) = New List(Of String)({"[", "]", "~", "&"})
#Region "Опции GUI"
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Sets.SetWorker.DomainSets.Add(New Sets.NumberSet("New set=0|]~;0[&[0;~[|"))
        RefreshListBox()
    End Sub

    ''' <summary>
    ''' Setting DataSource to Nothing before reassigning the same list forces the list box to rebind
    ''' and show changes made to it.
    ''' </summary>
    Private Sub RefreshListBox()
        lstSets.ResumeLayout()
        lstSets.DataSource = Nothing
        lstSets.DataSource = Sets.SetWorker.DomainSets
        lstSets.PerformLayout()
    End Sub

    Private Sub txtExcluded_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtExcluded.KeyPress
        ' Setting Handled to True drops any key not in the allowed list.
        e.Handled = Not ExcludedValueChars.Contains(e.KeyChar.ToString)
    End Sub

    Private Sub txtValueRange_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValueRange.KeyPress
        ' The range box also accepts the bracket, tilde and ampersand characters.
        e.Handled = Not (ExcludedValueChars.Contains(e.KeyChar.ToString) Or AdditionalRangeChars.Contains(e.KeyChar.ToString))
    End Sub

    Private Sub txtName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtName.KeyPress
        ' "=" is refused because the first "=" ends the name in the text form.
        e.Handled = CStr(e.KeyChar) = "="
    End Sub

    Private Sub PropertiesChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBaseSet.SelectedValueChanged, txtName.TextChanged, txtExcluded.TextChanged, txtValueRange.TextChanged
        If GUIWorking = True Then Exit Sub
        GUIWorking = True
        txtString.Text = txtName.Text + "=" + cboBaseSet.SelectedIndex.ToString + "|" + txtValueRange.Text + "|" + txtExcluded.Text
        ' Only a valid text form is stored and listed; the guard keeps the rebind from reloading
        ' the fields being typed in.
        If PropsCorrect() Then RefreshListBox()
        GUIWorking = False
    End Sub

    ''' <summary>
    ''' The green colour it sets is what the selection handler later checks before saving, so this
    ''' doubles as the stored validity flag.
    ''' </summary>
    Private Function PropsCorrect() As Boolean
        Dim Valid As Boolean = Sets.NumberSet.TryParse(txtString.Text)
        If Valid Then
            txtString.ForeColor = Color.Green
        Else
            txtString.ForeColor = Color.Red
        End If
        Return Valid
    End Function

    Private Sub txtString_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtString.TextChanged
        ' Runs before the guard, so the colour is updated even when the text was built by
        ' PropertiesChanged.
        PropsCorrect()
        If GUIWorking = True Then Exit Sub
        GUIWorking = True
        Dim s As String = txtString.Text
        Try
            ' A text with no "=" makes IndexOf return -1, so Substring throws and the Catch beeps.
            txtName.Text = s.Substring(0, s.IndexOf("="c))

            ' Fewer than three parts after the "=", or a base that is not a number, also throw and
            ' end in a beep.
            Dim ArrStr() As String = s.Substring(s.IndexOf("="c) + 1).Split("|"c)
            Dim BaseIndex As Integer = CInt(ArrStr(0))
            ' The base index is clamped to the combo range 0 to 2, so "7" selects index 2.
            If BaseIndex < 0 Then BaseIndex = 0
            If BaseIndex > 2 Then BaseIndex = 2

            cboBaseSet.SelectedIndex = BaseIndex
            txtValueRange.Text = ArrStr(1)
            txtExcluded.Text = ArrStr(2)
        Catch
            SystemSounds.Beep.Play()
        End Try
        GUIWorking = False
    End Sub

    ''' <summary>
    ''' OI holds the index of the set whose text is in the editor, or -1 when there is none.
    ''' </summary>
    Dim OI As Integer = -1

    Private Sub lstSets_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSets.SelectedValueChanged
        If (OI > -1) And (OI < Sets.SetWorker.DomainSets.Count) And (txtString.ForeColor = Color.Green) Then 'save prev. item
            Sets.SetWorker.DomainSets(OI) = New Sets.NumberSet(txtString.Text)
        End If

        If lstSets.SelectedIndex > -1 Then
           ' Loading the text fires txtString_TextChanged, which fills the fields in turn.
           txtString.Text = CType(lstSets.SelectedValue, Sets.NumberSet).ConvertToString()
            OI = lstSets.SelectedIndex
        Else
            OI = -1
        End If
    End Sub
#End Region

    Private Sub frmSets_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Re-enables the main window's edit-domains button.
        app.GUI.tsbEditDomains.Enabled = True
    End Sub

    Private Sub frmSets_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lstSets.DataSource = Sets.SetWorker.DomainSets
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Clearing the selection raises SelectedValueChanged, which saves the item being edited
        ' before the form closes.
        lstSets.SelectedIndex = -1
        Me.Close()
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        If lstSets.SelectedValue IsNot Nothing Then Sets.SetWorker.DomainSets.Remove(CType(lstSets.SelectedValue, Sets.NumberSet))
        ' Forgets the removed item, so the rebind does not save it over the set now at its index.
        OI = -1
        RefreshListBox()
    End Sub
End Class
