Imports FunctionDrawer
Imports FunctionDrawer.Sets

''' <summary>The jobs that run in a dialog of their own.</summary>
Public Class DialogTests
    ''' <summary>
    ''' Checks the domain editor from start to finish. The list of domain sets is recorded first,
    ''' then edited through the dialog, compared afterwards with the expected list, and finally put
    ''' back so that later tests see the original sets.
    ''' </summary>
    <Fact>
    Public Sub DomainEditorAddsEditsAndRemovesSets()
        ' These are captured inside the lambda and checked outside it, so the assertions on the
        ' results run after the window work is done.
        Dim Before As String() = Nothing, After As String() = Nothing, Offered As String() = Nothing
        Dim EditEnabledAgain As Boolean
        UI.OnMain(Sub(F)
                      ' The sets are stored as text forms so they can be rebuilt with New
                      ' NumberSet afterwards, whatever the dialog does to the objects.
                      Before = SetWorker.DomainSets.Select(Function(S) S.ConvertToString()).ToArray()
                      UI.WithDialog(Of frmSets)(Sub() F.tsbEditDomains.PerformClick(),
                                                Sub(D)
                                                    ' While the editor is open, the toolbar button that
                                                    ' opened it is expected to be disabled.
                                                    ' EditEnabledAgain later checks that it is enabled
                                                    ' again.
                                                    Assert.False(F.tsbEditDomains.Enabled)
                                                    D.btnAdd.PerformClick()
                                                    ' A newly added set goes to the end of the list.
                                                    ' Selecting it fills the fields and txtString from
                                                    ' it.
                                                    D.lstSets.SelectedIndex = D.lstSets.Items.Count - 1
                                                    ' This is the default new set in the
                                                    ' name=base|ranges|exclusions form used throughout
                                                    ' these tests: two ranges, ]~;0[ and [0;~[, joined
                                                    ' by &.
                                                    Assert.Equal("New set=0|]~;0[&[0;~[|", D.txtString.Text)
                                                    ' By its fields...
                                                    D.txtName.Text = "Small"
                                                    ' Index 1 of the base-set list gives base 1 in the
                                                    ' text form, as the next assertion shows.
                                                    D.cboBaseSet.SelectedIndex = 1
                                                    D.txtValueRange.Text = "[-3;3]"
                                                    D.txtExcluded.Text = "0"
                                                    ' Each field change rewrites txtString at once, so
                                                    ' the text form follows the fields without any
                                                    ' commit step.
                                                    Assert.Equal("Small=1|[-3;3]|0", D.txtString.Text)
                                                    ' ...and by its text form, for the set before it.
                                                    D.lstSets.SelectedIndex = 1
                                                    ' This checks the other direction: editing the text
                                                    ' form updates the name field and the base-set
                                                    ' index, here 2.
                                                    D.txtString.Text = "Naturals=2|[0;~[|"
                                                    Assert.Equal("Naturals", D.txtName.Text)
                                                    Assert.Equal(2, D.cboBaseSet.SelectedIndex)
                                                    ' Removing the third set keeps the one after it.
                                                    D.lstSets.SelectedIndex = 2
                                                    ' The removal comes after the edit at index 1, so
                                                    ' Expected below replaces index 1 first and then
                                                    ' removes index 2. The new set, added last, stays at
                                                    ' the end.
                                                    D.btnRemove.PerformClick()
                                                    ' Closing the dialog must hand the list back and
                                                    ' free the toolbar button again.
                                                    D.btnClose.PerformClick()
                                                End Sub)
                      EditEnabledAgain = F.tsbEditDomains.Enabled
                      After = SetWorker.DomainSets.Select(Function(S) S.ConvertToString()).ToArray()
                      ' tscDomain must offer the updated sets by name, in the same order as the
                      ' names split off from After.
                      Offered = F.tscDomain.Items.Cast(Of NumberSet)().Select(Function(S) S.Name).ToArray()
                      ' Putting the recorded sets back leaves the shared DomainSets list unchanged
                      ' for the other tests.
                      SetWorker.DomainSets.Clear()
                      SetWorker.DomainSets.AddRange(Before.Select(Function(S) New NumberSet(S)))
                  End Sub)
        ' Example: with Before = {A, B, C, D}, the expected list is {A, "Naturals=2|[0;~[|", D,
        ' "Small=1|[-3;3]|0"}. Before therefore needs at least three sets.
        Dim Expected As New List(Of String)(Before)
        Expected(1) = "Naturals=2|[0;~[|"
        Expected.RemoveAt(2)
        Expected.Add("Small=1|[-3;3]|0")
        Assert.Equal(Expected, After)
        Assert.Equal(After.Select(Function(S) S.Split("="c)(0)), Offered)
        Assert.True(EditEnabledAgain)
    End Sub

    ''' <summary>
    ''' Typing a character at a time raises TextChanged for partial texts such as "[1" or "[1;",
    ''' which are not complete ranges. The dialog must get past these, and the finished text must
    ''' reach both txtString and the stored set.
    ''' </summary>
    <Fact>
    Public Sub DomainFieldsTypedKeyByKeyEndInTheTypedSet()
        Dim Stored As String = Nothing
        UI.OnMain(Sub(F)
                      UI.WithDialog(Of frmSets)(Sub() F.tsbEditDomains.PerformClick(),
                                                Sub(D)
                                                    D.btnAdd.PerformClick()
                                                    D.lstSets.SelectedIndex = D.lstSets.Items.Count - 1
                                                    ' The range is cleared first so the typed characters
                                                    ' replace the default range instead of being added
                                                    ' to it.
                                                    D.txtValueRange.Text = ""
                                                    ' One TextChanged a character, as typing gives.
                                                    For Each C As Char In "[1;3]"
                                                        D.txtValueRange.Text &= C
                                                    Next
                                                    For Each C As Char In "2;2.5"
                                                        ' Exclusions are separated by ';', so "2;2.5" gives
                                                        ' two excluded values.
                                                        D.txtExcluded.Text &= C
                                                    Next
                                                    Assert.Equal("New set=0|[1;3]|2;2.5", D.txtString.Text)
                                                    D.btnClose.PerformClick()
                                                End Sub)
                      ' The new set is the last one in DomainSets. It is read and removed here so
                      ' later tests start with the same list.
                      Stored = SetWorker.DomainSets.Last().ConvertToString()
                      SetWorker.DomainSets.RemoveAt(SetWorker.DomainSets.Count - 1)
                  End Sub)
        Assert.Equal("New set=0|[1;3]|2;2.5", Stored)
    End Sub

    ''' <summary>
    ''' Changing a control is expected to change Settings at once, without an OK button. Reset must
    ''' restore the defaults checked below, and the values left at the end must reach settings.txt
    ''' and be read back on the next run.
    ''' </summary>
    <Fact>
    Public Sub SettingsDialogChangesResetsAndKeepsTheSettings()
        Dim SettingsFile As String = IO.Path.Combine(Application.StartupPath, "settings.txt")
        UI.OnMain(Sub(F)
                      UI.WithDialog(Of frmSettings)(Sub() F.tsmSettings.PerformClick(),
                                                    Sub(D)
                                                        D.chkCCross.Checked = False
                                                        D.chkRndCol.Checked = False
                                                        D.txtUpdateURL.Text = "http://127.0.0.1:9/"
                                                        ' No button has been pressed yet, so these values
                                                        ' must have been taken over while the dialog is
                                                        ' still open.
                                                        Assert.False(Settings.DrawCross)
                                                        Assert.False(Settings.RandomColour)
                                                        Assert.Equal("http://127.0.0.1:9/", Settings.UpdateURL)
                                                        ' After a reset, the expected defaults are: cross,
                                                        ' random colour and auto update on, and the grid
                                                        ' colour gray.
                                                        D.btnReset.PerformClick()
                                                        Assert.True(D.chkCCross.Checked)
                                                        Assert.True(D.chkRndCol.Checked)
                                                        Assert.True(D.chkAutoUpdate.Checked)
                                                        Assert.Equal(Color.Gray.ToArgb(), D.btnGridColour.BackColor.ToArgb())
                                                        Assert.True(Settings.DrawCross)
                                                        ' Kept at exit, so the next start reads them back.
                                                        D.chkCCross.Checked = False
                                                        D.chkAutoUpdate.Checked = False
                                                        D.txtUpdateURL.Text = "http://127.0.0.1:9/"
                                                        ' This is set on the pen directly rather than
                                                        ' through a control, so the grid colour that is kept
                                                        ' comes from Settings itself.
                                                        Settings.GridPen.Color = Color.Olive
                                                    End Sub)
                  End Sub)
        ' These are overwritten in memory after the first run. The second run can then only show
        ' False, Olive and the URL if it reads them from settings.txt.
        Settings.DrawCross = True
        Settings.GridPen.Color = Color.Gray
        Settings.UpdateURL = Nothing
        ' The file is read before the second run, which writes it again.
        Dim Lines As String() = IO.File.ReadAllLines(SettingsFile)
        ' The body does nothing. The checks after it expect Settings to hold the values kept in
        ' settings.txt, not the ones assigned just above.
        UI.OnMain(Sub(F)
                  End Sub)
        Assert.Contains("DrawCross=False", Lines)
        Assert.False(Settings.DrawCross)
        Assert.Equal(Color.Olive.ToArgb(), Settings.GridPen.Color.ToArgb())
        Assert.Equal("http://127.0.0.1:9/", Settings.UpdateURL)
        ' This puts the defaults back in memory for the other tests.
        Settings.DrawCross = True
        Settings.GridPen.Color = Color.Gray
    End Sub

    <Fact>
    Public Sub InfoBoxShowsTheProgramsTexts()
        Dim Texts As String() = Nothing
        UI.OnMain(Sub(F)
                      UI.WithDialog(Of frmInfo)(Sub() F.tsmInfo.PerformClick(),
                                                Sub(D) Texts = {D.LabelProductName.Text, D.LabelVersion.Text, D.LabelCopyright.Text, D.TextBoxDescription.Text})
                  End Sub)
        ' The expected texts are taken from the program's assembly and resources, so the test
        ' stays correct when they change.
        Dim Program As Reflection.Assembly = GetType(app).Assembly
        Assert.Equal({"FunctionDrawer",
                      "Version " & Program.GetName().Version.ToString(),
                      Program.GetCustomAttributes(GetType(Reflection.AssemblyCopyrightAttribute), False).Cast(Of Reflection.AssemblyCopyrightAttribute)().Single().Copyright,
                      app.Resources.GetString("Description")}, Texts)
    End Sub

    ''' <summary>
    ''' Page setup, preview and printing are driven through their dialogs. Printing is judged by a
    ''' new .pdf file appearing in the PDF folder under the Personal folder.
    ''' </summary>
    <Fact>
    Public Sub PageSetupPreviewAndPrintUseThePrinter()
        Dim PdfFolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "PDF")
        ' The files are counted before printing so that a file left from an earlier run cannot
        ' pass the test.
        Dim Printed As Integer = If(IO.Directory.Exists(PdfFolder), IO.Directory.GetFiles(PdfFolder, "*.pdf").Length, 0)
        Dim Landscape As Boolean, Pages As Integer
        UI.OnMain(Sub(F)
                      UI.WithDialog(Of Form)(Sub() F.tsmPageSetup.PerformClick(),
                                             Sub(D)
                                                 ' Choosing landscape and accepting must reach the
                                                 ' default page settings of the PrintDocument, which
                                                 ' are read back from _PDocument below.
                                                 DirectCast(UI.Field(UI.Field(D, "owner"), "radio_landscape"), RadioButton).Checked = True
                                                 D.AcceptButton.PerformClick()
                                             End Sub)
                      Landscape = DirectCast(UI.Field(F, "_PDocument"), Printing.PrintDocument).DefaultPageSettings.Landscape
                      UI.WithDialog(Of PrintPreviewDialog)(Sub() F.tsmPrintPreview.PerformClick(),
                                                           Sub(D)
                                                               ' The message loop runs for a while so the preview
                                                               ' can build its pages before page_infos is read.
                                                               For I As Integer = 1 To 20
                                                                   Application.DoEvents()
                                                               Next
                                                               Pages = DirectCast(UI.Field(D.PrintPreviewControl, "page_infos"), Printing.PreviewPageInfo()).Length
                                                           End Sub)
                      UI.WithDialog(Of Form)(Sub() F.tsmPrint.PerformClick(), Sub(D) D.AcceptButton.PerformClick())
                  End Sub)
        Assert.True(Landscape)
        ' The plane is expected to fill exactly one preview page.
        Assert.Equal(1, Pages)
        ' The file appears outside this code, so the loop polls up to 100 times at 100 ms each,
        ' about 10 seconds, until the count grows.
        For I As Integer = 1 To 100
            If IO.Directory.Exists(PdfFolder) AndAlso IO.Directory.GetFiles(PdfFolder, "*.pdf").Length > Printed Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.True(IO.Directory.GetFiles(PdfFolder, "*.pdf").Length > Printed)
    End Sub
End Class
