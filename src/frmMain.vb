Option Explicit On
Option Strict On
Option Infer On
Imports System.Drawing.Drawing2D
Imports System.Text
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports FunctionDrawer.Sets
Imports FunctionDrawer.GUI

Partial Public Class frmMain

#Region "Declarations"

    Private WithEvents PDocument As PrintDocument = New PrintDocument

    Private UsedTerms As New List(Of String)
    Private init As Boolean = False

    Friend ReadOnly Property SelectedPlane() As Plane
        Get
            ' Nothing once the last tab is closed.
            If Me.SelectedTab Is Nothing Then Return Nothing
            Return Me.SelectedTab.Plane
        End Get
    End Property

#End Region

#Region "Helper Methods"


    ''' <summary>
    ''' Zeigt eine Angegebene Quick Info an.
    ''' </summary>
    ''' <param name="QuickInfoName">Der Bezeichner der in der Ressourcendatei enthalten sein muss.</param>
    Friend Sub DisplayQuickInfo(ByVal QuickInfoName As String)
        ' QuickInfoName must be a key in the resource file.
        Me.tslQuickInfo.Text = app.Resources.GetString(QuickInfoName)
    End Sub

    Friend ReadOnly Property SelectedTab() As DrawTab
        Get
            Return CType(Me.TabFrame.SelectedTab, DrawTab)
        End Get
    End Property

    Public ReadOnly Property SelectedDrawColor() As Color
        Get
            Return Me.tsbColour.BackColor
        End Get
    End Property

#End Region

#Region "Editor Logic"

    ''' <summary>
    ''' Fügt dem List Objekt "UsedTerms" wenn noch nicht vorhanden den aktuellen Textbox Inhalt hinzu.
    ''' </summary>
    Private Sub AddCurrentTermToUsedList()

        ' Entries stay unique, so IndexOf in the term buttons finds a single position. The match
        ' is exact and case-sensitive.
        If Not (UsedTerms.Contains(txtFunction.Text)) Then

            UsedTerms.Add(txtFunction.Text)

        End If

    End Sub

    ''' <summary>
    ''' Dient dazu das Dropdown der Domains neu zu zeichnen wenn sie bearbeitet wird.
    ''' </summary>
    Friend Sub RefreshDomainCombo()

        Me.tscDomain.ComboBox.ResumeLayout()
        ' Assigning the same list again would not rebind, so the source is cleared first to make
        ' the combo re-read DomainSets.
        Me.tscDomain.ComboBox.DataSource = Nothing
        Me.tscDomain.ComboBox.DataSource = SetWorker.DomainSets
        Me.tscDomain.ComboBox.PerformLayout()

    End Sub

    ''' <summary>
    ''' Initialisiert das Formular beim Laden.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Setze die Datenquelle auf SetWorker.DomainSets.
        ' Dadurch wird ein neues Dropdown erstellt das auf diesem Array basiert.
        Me.tscDomain.ComboBox.DataSource = SetWorker.DomainSets
        ' Füge ein neues Tab hinzu.
        NewTab(app.StandardUnit)
        ' Berechne wie groß die Scroll Bars sein müssen.
        SetupScrollControls()

        ' Setzte die Schrittweite bei einem Klick auf die Scroll Bar
        Me.HSB.SmallChange = 50
        Me.VSB.SmallChange = 50

        ' Mono sizes a ToolStripTextBox by its text, which would leave the empty term box no width.
        Me.txtFunction.TextBox.MinimumSize = Me.txtFunction.Size

        ' Setzt den Druckdokumentennamen.
        Me.PDocument.DocumentName = "FunctionDrawer - " & My.Resources.StandardTabText

        ' Set only after the first tab and the scroll bars exist. Until then ResolutionChanged and
        ' tsbGrid_CheckedChanged return at once, so text and check changes made while loading do
        ' not write back into a tab.
        Me.init = True

    End Sub

    ''' <summary>
    ''' Instanziiert ein neues Tab
    ''' </summary>
    ''' <param name="Resolution">Die Auflösung des Planes.</param>
    Friend Sub NewTab(ByVal Resolution As Integer)

        ' The plane is as large as the screen's working area, so the scroll range depends on the
        ' monitor.
        Me.TabFrame.TabPages.Add(New DrawTab(My.Resources.StandardTabText,
                                 My.Computer.Screen.WorkingArea.Width,
                                 My.Computer.Screen.WorkingArea.Height,
                                 Resolution,
                                 Me))

    End Sub

    ''' <summary>
    ''' Fügt ein neues Tab mit der Standartauflösung hinzu.
    ''' </summary>
    Private Sub tsmNewTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmNewTab.Click

        NewTab(app.StandardUnit)
        ' Selecting the new tab first makes SelectedTab refer to it before the context menu is
        ' attached.
        Me.TabFrame.SelectedIndex = Me.TabFrame.TabCount - 1
        Me.SelectedTab.ContextMenuStrip = Me.cmsPanel

    End Sub

    ''' <summary>
    ''' Schließt das Gewählte Tab.
    ''' </summary>
    Private Sub tsmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles tsmClose.Click
        ' Disposing a control also removes it from its parent, so the tab leaves TabFrame. The
        ' tab frame's menu still opens once the last tab is closed.
        If SelectedTab Is Nothing Then Exit Sub
        SelectedTab.Dispose()
    End Sub

    '''<summary>
    ''' Zeigt die Eigenschaften an.
    ''' </summary>
    Private Sub tsmProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmProperties.Click

        If SelectedTab Is Nothing Then Exit Sub
        Dim f As New frmTab
        f.ShowDialog(My.Resources.PropertiesOf & Me.SelectedTab.Text, Me.SelectedTab)
        f.Dispose()
        ' Berechnet die Scroll Bars neu.
        SetupScrollControls()

    End Sub

    ''' <summary>
    ''' Aufrufen des Zeichenfarbdialog setzt die neu gewählte Farbe als neue Grundeinstellung.
    ''' </summary>
    Private Sub tsbColour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbColour.Click

        Dim cd As New ColorDialog
        ' After Cancel, the dialog's Color keeps this start value, so the colour stays unchanged.
        cd.Color = Me.tsbColour.BackColor
        cd.ShowDialog()

        Me.tsbColour.BackColor = cd.Color
        If Me.SelectedTab IsNot Nothing Then Me.SelectedTab.Refresh()

    End Sub


    ''' <summary>
    ''' Aktualisiert das DrawTab wenn das Kontextmenü geschlossen wird.
    ''' </summary>
    Private Sub cmsPanel_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs) Handles cmsPanel.Closed

        If SelectedTab IsNot Nothing Then SelectedTab.Refresh()
    End Sub

    ''' <summary>
    ''' Beendet das Programm.
    ''' </summary>
    Private Sub tsmEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmEnd.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Druckt das aktuelle Tab aus.
    ''' </summary>
    Private Sub tsmPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmPrint.Click
        Dim pd As New PrintDialog
        ' One PrintDocument serves page setup, preview and printing, so page settings chosen in
        ' one apply to the others.
        pd.Document = Me.PDocument
        If pd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then PDocument.Print()

    End Sub

    ''' <summary>
    ''' Wird ausgelöst wenn das Dokument gedruckt wird.
    ''' </summary>
    Private Sub PDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PDocument.PrintPage

        If Not (Me.SelectedPlane Is Nothing) Then

            ' Drawing into MarginBounds makes the page setup margins take effect.
            Me.SelectedPlane.DrawToGraphics(
                e.Graphics,
                e.MarginBounds.X,
                e.MarginBounds.Y,
                e.MarginBounds.Width,
                e.MarginBounds.Height)

        End If

    End Sub

    ''' <summary>
    ''' Zeigt die Druckvorschau an.
    ''' </summary>
    Private Sub tsmPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmPrintPreview.Click

        Dim pp As New PrintPreviewDialog
        pp.Document = Me.PDocument
        pp.ShowDialog()
        ' Mono's preview leaves its own print controller on the document; without this reset the
        ' next Print would only preview again.
        Me.PDocument.PrintController = New StandardPrintController

    End Sub

    ''' <summary>
    ''' Zeigt das dialog an um die Einstellung der Drucks, Größe etc. zu ändern
    ''' </summary>
    Private Sub tsmPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmPageSetup.Click

        Dim psd As New PageSetupDialog
        psd.Document = Me.PDocument
        psd.ShowDialog()

    End Sub

    ''' <summary>
    ''' Exportieren des Plans als PNG.
    ''' </summary>
    Private Sub tsmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSave.Click

        If SelectedTab Is Nothing Then Exit Sub
        Dim sfd As New SaveFileDialog

        sfd.Filter = My.Resources.PNGImageFile & "|*.png|All files|*.*"
        sfd.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyPictures
        sfd.Title = My.Resources.ExportAsPNG

        If sfd.ShowDialog = System.Windows.Forms.DialogResult.OK Then

            Me.SelectedPlane.GetBitmap.Save(sfd.FileName, ImageFormat.Png)

        End If

    End Sub

    ''' <summary>
    ''' Löscht den Plan.
    ''' </summary>
    Private Sub tsmClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmClear.Click

        If SelectedTab Is Nothing Then Exit Sub
        Me.SelectedPlane.Reset()
        Me.SelectedTab.Refresh()

    End Sub

    ''' <summary>
    ''' Bereitet eine neue Mail vor.
    ''' </summary>
    Private Sub tsmMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMail.Click

        Process.Start("mailto:support@functiondrawer.example?subject=FunctionDrawer")

    End Sub

    ''' <summary>
    ''' Zeigt die Info Box an.
    ''' </summary>
    Private Sub tsmInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmInfo.Click

        Dim frmInfo As New frmInfo
        frmInfo.ShowDialog()
        frmInfo.Dispose()

    End Sub

    ''' <summary>
    ''' Berechnet die Positionen der Scroll Bars.
    ''' </summary>
    Friend Sub SetupScrollControls()

        ' No tab may be selected, e.g. after the last one was closed.
        If SelectedTab Is Nothing Then Exit Sub

        ' Setze den Kleinsten Wert auf 0. Um negative Scroll Werte zu vermeiden.
        Me.HSB.Minimum = 0
        ' Breite des Zeichenfeldes - Breite der Control Box + Toleranz
        Me.HSB.Maximum = Me.SelectedTab.Plane.Width - Me.SelectedTab.DisplayRectangle.Width + 9

        Me.VSB.Minimum = 0
        Me.VSB.Maximum = Me.SelectedTab.Plane.Height - Me.SelectedTab.DisplayRectangle.Height + 9

        ' Setzt die Scroll Bars auf die Mitte.
        Me.HSB.Value = CInt(Me.HSB.Maximum / 2)
        ' Centres the view, e.g. CInt(1129 / 2) = 564 with banker's rounding. Setting Value raises
        ' ValueChanged only when the value changes, so the tab's DisplayPosition is set here too.
        Me.VSB.Value = CInt(Me.VSB.Maximum / 2)
        Me.SelectedTab.DisplayPosition = New Point(Me.HSB.Value, Me.VSB.Value)

    End Sub

    ''' <summary>
    ''' Wird aufgerufen wenn ein neues Tab ausgewählt wurde.
    ''' </summary>
    Private Sub SelectedTabChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabFrame.SelectedIndexChanged

        If Not (Me.SelectedTab Is Nothing) Then

            ' The scroll and resolution controls are refilled from the newly selected tab.
            SetupScrollControls()
            SetupResControls()
            Me.tsbGrid.Checked = Me.SelectedPlane.DrawGrid
            ' The print job name follows the selected tab's caption.
            Me.PDocument.DocumentName = "FunctionDrawer - " & Me.SelectedTab.Text

        End If

    End Sub

    ''' <summary>
    ''' Setzt die Anzeigeposition nach den ScrollValues
    ''' </summary>
    Private Sub ScrollValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VSB.ValueChanged, HSB.ValueChanged
        If SelectedTab Is Nothing Then Exit Sub
        Me.SelectedTab.DisplayPosition = New Point(HSB.Value, VSB.Value)
    End Sub

    ''' <summary>
    ''' Bietet dem Benutzer an nach Updates zu suchen.
    ''' </summary>
    Private Sub tsmUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmUpdate.Click

        app.Update(False)

    End Sub

    ''' <summary>
    ''' Setzt die Domains als Ersetzbar.
    ''' </summary>
    Private Sub tsbEditDomains_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEditDomains.Click

        Me.tsbEditDomains.Enabled = False
        SetWorker.ShowGUI()

    End Sub

    Friend Shared Sub HandleDrawException(ByVal Ex As Exception)

        If TypeOf (Ex) Is FunctionException Then

            ' Only a FunctionException carries an XPosition to fill into the FErrorPosition text.
            ' Any other exception gets the plain message.
            MessageBox.Show(
                app.Resources.GetString("ParsingError") &
                String.Format(
                    app.Resources.GetString("FErrorPosition"),
                    DirectCast(Ex, FunctionException).XPosition), "FunctionDrawer", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Else

            MessageBox.Show(app.Resources.GetString("ParsingError"), "FunctionDrawer", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

    End Sub

    Private Sub tsbDraw_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbDraw.Click

        If SelectedTab Is Nothing Then Exit Sub
        ' Spaces are stripped only for drawing, and the history keeps the text as typed.
        SelectedPlane.AddFunctionContent(txtFunction.Text.Replace(" ", ""), CType(tscDomain.SelectedItem, NumberSet), SelectedDrawColor)

        ' The random colour is picked after drawing, so the function just drawn uses the colour
        ' shown before the click.
        If Settings.RandomColour Then Me.tsbColour.BackColor = app.GetRandomColour()
        AddCurrentTermToUsedList()
        SelectedTab.Refresh()

    End Sub

    Private Sub txtFunction_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtFunction.GotFocus

        DisplayQuickInfo("DDForPaste")

    End Sub

    Private Sub txtFunction_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtFunction.KeyDown
        If e.KeyCode = Keys.Enter Then

            tsbDraw_Click(sender, e)

        End If
    End Sub

    Private Sub tslFunction_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles tslFunction.MouseDown
        ' Dragging the label copies the term as an equation, "y = " followed by the current text.
        ' The drag starts from the hosted text box, as Mono's ToolStripItem.DoDragDrop does nothing.
        Me.txtFunction.TextBox.DoDragDrop("y = " & Me.txtFunction.Text, DragDropEffects.Copy)
    End Sub

    Private Sub tsbPrevTerm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPrevTerm.Click

        ' IndexOf gives -1 when the current text was never drawn, and then neither term button
        ' changes anything.
        Dim i As Integer = UsedTerms.IndexOf(txtFunction.Text)

        If i > 0 Then

            txtFunction.Text = UsedTerms(i - 1)

        End If

    End Sub

    Private Sub tsbNextTerm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbNextTerm.Click

        Dim i As Integer = UsedTerms.IndexOf(txtFunction.Text)

        ' The text must be in the history and not already the last entry.
        If i > -1 And i < UsedTerms.Count - 1 Then

            txtFunction.Text = UsedTerms(i + 1)

        End If

    End Sub

    Private Sub tscDomain_Click(sender As Object, e As EventArgs) Handles tscDomain.Click

        DisplayQuickInfo("DomainsInfo")

    End Sub


    Private Sub tslFunction_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles tslFunction.MouseMove

        DisplayQuickInfo("DDForPaste")

    End Sub

    Private Sub ResolutionKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtVRes.KeyPress, txtHRes.KeyPress

        ' Only digits and control keys such as Backspace reach the box, so typed input stays
        ' parseable by CInt.
        e.Handled = Not (Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar))

    End Sub

    Private Sub CorrectResolution()

        ' An empty box or a value below 1 becomes "1", and above 10000 the value is capped at
        ' 10000. Each write raises TextChanged again, but the nested call then finds a valid
        ' value. Val reads pasted text too: its leading number, or 0.
        If Me.txtHRes.Text = "" OrElse Val(txtHRes.Text) < 1 Then

            Me.txtHRes.Text = "1"

        End If

        If Val(txtHRes.Text) > 10000 Then txtHRes.Text = "10000"

        ' Round-tripping through CInt drops leading zeros, e.g. "007" becomes "7".
        txtHRes.Text = CStr(CInt(Val(txtHRes.Text)))

        If Me.txtVRes.Text = "" OrElse Val(txtVRes.Text) < 1 Then

            Me.txtVRes.Text = "1"

        End If

        If Val(txtVRes.Text) > 10000 Then txtVRes.Text = "10000"
        txtVRes.Text = CStr(CInt(Val(txtVRes.Text)))

    End Sub

    Private Sub ResolutionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtVRes.TextChanged, txtHRes.TextChanged

        ' CorrectResolution and the writes below need a selected tab and loaded controls, which
        ' only exist once init is True and while a tab is left.
        If Not Me.init OrElse SelectedTab Is Nothing Then Exit Sub

        CorrectResolution()

        SelectedTab.HResolution = CInt(txtHRes.Text)
        SelectedTab.VResolution = CInt(txtVRes.Text)

        SelectedTab.Refresh()

    End Sub

    Private Sub SetupResControls()

        ' Read first: txtHRes's TextChanged stores both boxes into the tab.
        Dim VResolution As Integer = SelectedTab.VResolution
        Me.txtHRes.Text = CStr(SelectedTab.HResolution)
        Me.txtVRes.Text = CStr(VResolution)

    End Sub

    Private Sub tsmUndo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmUndo.Click

        If SelectedTab Is Nothing Then Exit Sub
        SelectedTab.Plane.Undo()
        SelectedTab.Refresh()

    End Sub

    Private Sub tslDomain_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles tslDomain.MouseDown

        ' The selected domain is dragged as "D = " followed by its name.
        txtFunction.TextBox.DoDragDrop("D = " & DirectCast(tscDomain.SelectedItem, NumberSet).Name, DragDropEffects.Copy)

    End Sub

    Private Sub tsbGrid_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tsbGrid.CheckedChanged

        If Not Me.init OrElse SelectedTab Is Nothing Then Exit Sub

        Me.SelectedPlane.DrawGrid = Me.tsbGrid.Checked
        Me.SelectedTab.Refresh()
    End Sub

    Private Sub tsmSettings_Click(sender As Object, e As EventArgs) Handles tsmSettings.Click

        Dim fSettings As New frmSettings
        fSettings.ShowDialog()
        fSettings.Dispose()

    End Sub

#End Region

End Class
