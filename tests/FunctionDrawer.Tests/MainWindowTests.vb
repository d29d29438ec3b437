Imports FunctionDrawer
Imports FunctionDrawer.GUI

''' <summary>The jobs of the main window, each through its own control.</summary>
Public Class MainWindowTests
    ''' <summary>
    ''' Both ways of drawing, the Draw button and Enter in the term box, must draw the term in
    ''' tsbColour's colour. Random colour is switched off so that this colour stays fixed.
    ''' </summary>
    <Fact>
    Public Sub DrawButtonAndEnterDrawTheTermInTheChosenColour()
        UI.OnMain(Sub(F)
                      Settings.RandomColour = False
                      F.tsbColour.BackColor = Color.Blue
                      F.txtFunction.Text = "x^2-1"
                      F.tsbDraw.PerformClick()
                      ' At x = 2, x^2-1 gives 3, so a blue pixel is expected at (2, 3).
                      Assert.True(UI.Drawn(F.SelectedPlane, 2, 3, Color.Blue))
                      F.tsbColour.BackColor = Color.Green
                      F.txtFunction.Text = "sin(x)*2"
                      ' Enter is raised as a key press on the text box inside txtFunction.
                      UI.Raise(F.txtFunction.TextBox, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                      ' sin(π/2)*2 = 2, so green is expected at (π/2, 2).
                      Assert.True(UI.Drawn(F.SelectedPlane, Math.PI / 2, 2, Color.Green))
                  End Sub)
    End Sub

    ''' <summary>
    ''' Two kinds of failure show ParsingError. A term that parses but cannot be evaluated at some x
    ''' also gets the FErrorPosition text with that x. A malformed term shows ParsingError alone.
    ''' </summary>
    <Fact>
    Public Sub TermsThatCannotBeDrawnShowParsingError()
        Dim AtPosition As String = Nothing, Malformed As String = Nothing, Expected As String = Nothing
        UI.OnMain(Sub(F)
                      ' log(x) fails at the first column of the plane, left of 0.
                      Expected = app.Resources.GetString("ParsingError") & String.Format(app.Resources.GetString("FErrorPosition"), F.SelectedPlane.ToCOS(New Point(0, 0)).X)
                      F.txtFunction.Text = "log(x)"
                      UI.WithDialog(Of Form)(Sub() F.tsbDraw.PerformClick(), Sub(Box) AtPosition = CStr(UI.Field(Box, "msgbox_text")))
                      F.txtFunction.Text = "sin(x"
                      ' The missing bracket makes the term itself malformed, so no position is
                      ' added to the message.
                      UI.WithDialog(Of Form)(Sub() F.tsbDraw.PerformClick(), Sub(Box) Malformed = CStr(UI.Field(Box, "msgbox_text")))
                  End Sub)
        Assert.Equal(Expected, AtPosition)
        Assert.Equal(app.Resources.GetString("ParsingError"), Malformed)
    End Sub

    ''' <summary>
    ''' Each drawn term joins the history. The previous and next buttons step through it and stop at
    ''' its first term. A term that was never drawn must stay in the box when next is pressed.
    ''' </summary>
    <Fact>
    Public Sub TermButtonsStepThroughTheHistory()
        UI.OnMain(Sub(F)
                      For Each Term As String In {"x", "2*x", "3*x"}
                          F.txtFunction.Text = Term
                          F.tsbDraw.PerformClick()
                      Next
                      F.tsbPrevTerm.PerformClick()
                      Assert.Equal("2*x", F.txtFunction.Text)
                      ' From "2*x", two more steps back reach "x" and then stay there, because the
                      ' history stops at its first term.
                      F.tsbPrevTerm.PerformClick()
                      F.tsbPrevTerm.PerformClick()
                      Assert.Equal("x", F.txtFunction.Text)
                      F.tsbNextTerm.PerformClick()
                      Assert.Equal("2*x", F.txtFunction.Text)
                      ' The box now holds text that is not in the history, so the next button must
                      ' leave it as it is.
                      F.txtFunction.Text = "never drawn"
                      F.tsbNextTerm.PerformClick()
                      Assert.Equal("never drawn", F.txtFunction.Text)
                  End Sub)
    End Sub

    ''' <summary>
    ''' The colour dialog's choice becomes tsbColour's colour. Drawing keeps that colour when random
    ''' colour is off and changes it when random colour is on.
    ''' </summary>
    <Fact>
    Public Sub ColourButtonTakesTheDialogsColourAndRandomColourFollowsEachDraw()
        UI.OnMain(Sub(F)
                      UI.WithDialog(Of Form)(Sub() F.tsbColour.PerformClick(),
                                             Sub(D)
                                                 ' The ColorDialog's colour is set to green, and
                                                 ' setting the form's DialogResult to OK accepts the
                                                 ' dialog.
                                                 DirectCast(UI.Field(D, "owner"), ColorDialog).Color = Color.Green
                                                 D.DialogResult = DialogResult.OK
                                             End Sub)
                      Assert.Equal(Color.Green.ToArgb(), F.tsbColour.BackColor.ToArgb())
                      Settings.RandomColour = False
                      F.txtFunction.Text = "x"
                      F.tsbDraw.PerformClick()
                      Assert.Equal(Color.Green.ToArgb(), F.tsbColour.BackColor.ToArgb())
                      Settings.RandomColour = True
                      F.tsbDraw.PerformClick()
                      ' The new colour is random, so the test only checks that it is no longer
                      ' green.
                      Assert.NotEqual(Color.Green.ToArgb(), F.tsbColour.BackColor.ToArgb())
                  End Sub)
    End Sub

    ''' <summary>
    ''' The chosen domain limits the x values that are drawn: with R+ selected, y = x is expected at
    ''' x = 2 but not at x = -2.
    ''' </summary>
    <Fact>
    Public Sub ChosenDomainLimitsTheNextFunction()
        UI.OnMain(Sub(F)
                      Settings.RandomColour = False
                      F.tsbColour.BackColor = Color.Blue
                      ' The domain is looked up by name among those offered rather than by a fixed
                      ' index, so the order of the standard sets does not matter.
                      F.tscDomain.SelectedIndex = F.tscDomain.Items.Cast(Of Object)().Select(Function(D) D.ToString()).ToList().IndexOf("R+")
                      F.txtFunction.Text = "x"
                      F.tsbDraw.PerformClick()
                      Assert.True(UI.Drawn(F.SelectedPlane, 2, 2, Color.Blue))
                      Assert.False(UI.Drawn(F.SelectedPlane, -2, -2, Color.Blue))
                  End Sub)
    End Sub

    ''' <summary>
    ''' The resolution is pixels per unit. With 100 across and 25 up, (1, 1) lies 100 pixels right
    ''' of the origin and 25 pixels above it, because pixel y grows downwards.
    ''' </summary>
    <Fact>
    Public Sub ResolutionBoxesSetThePixelsPerUnit()
        UI.OnMain(Sub(F)
                      F.txtHRes.Text = "100"
                      F.txtVRes.Text = "25"
                      Dim Origin As Point = F.SelectedPlane.ToPoint(New COSPoint(0, 0))
                      Assert.Equal(New Point(Origin.X + 100, Origin.Y - 25), F.SelectedPlane.ToPoint(New COSPoint(1, 1)))
                  End Sub)
    End Sub

    ''' <summary>
    ''' Each entry holds the typed text and the text the box must show afterwards, which is also the
    ''' tab's resolution. Empty text, zero and letters give 1; values above 10000 give 10000, even
    ''' past the Integer range; leading zeros are dropped; and "12abc" gives 12.
    ''' </summary>
    <Fact>
    Public Sub ResolutionIsKeptWithin1And10000()
        UI.OnMain(Sub(F)
                      For Each Entry As String() In {({"", "1"}), ({"0", "1"}), ({"20000", "10000"}), ({"007", "7"}), ({"abc", "1"}), ({"99999999999", "10000"})}
                          F.txtHRes.Text = Entry(0)
                          Assert.Equal(Entry(1), F.txtHRes.Text)
                          Assert.Equal(CInt(Entry(1)), F.SelectedTab.HResolution)
                      Next
                      For Each Entry As String() In {({"", "1"}), ({"0", "1"}), ({"20000", "10000"}), ({"12abc", "12"})}
                          F.txtVRes.Text = Entry(0)
                          Assert.Equal(Entry(1), F.txtVRes.Text)
                          Assert.Equal(CInt(Entry(1)), F.SelectedTab.VResolution)
                      Next
                  End Sub)
    End Sub

    ''' <summary>
    ''' A new tab starts at 50 by 50. Switching tabs must reload the boxes from the selected tab,
    ''' and editing the boxes must change only the selected tab.
    ''' </summary>
    <Fact>
    Public Sub EachTabKeepsItsOwnResolution()
        UI.OnMain(Sub(F)
                      F.txtHRes.Text = "100"
                      F.txtVRes.Text = "25"
                      F.tsmNewTab.PerformClick()
                      Assert.Equal({"50", "50"}, {F.txtHRes.Text, F.txtVRes.Text})
                      F.txtVRes.Text = "80"
                      ' Back on the first tab, the boxes and VResolution must show its own 100 and
                      ' 25 again, not the second tab's 80.
                      F.TabFrame.SelectedIndex = 0
                      Assert.Equal({"100", "25"}, {F.txtHRes.Text, F.txtVRes.Text})
                      Assert.Equal(25, F.SelectedTab.VResolution)
                      F.TabFrame.SelectedIndex = 1
                      Assert.Equal({"50", "80"}, {F.txtHRes.Text, F.txtVRes.Text})
                  End Sub)
    End Sub

    ''' <summary>
    ''' The grid is drawn by default in Settings.GridPen's colour. At (1, -0.5), a pixel of that
    ''' colour is expected before the click and none after it.
    ''' </summary>
    <Fact>
    Public Sub GridButtonTurnsTheGridOff()
        UI.OnMain(Sub(F)
                      Assert.True(UI.Drawn(F.SelectedPlane, 1, -0.5, Settings.GridPen.Color))
                      F.tsbGrid.PerformClick()
                      Assert.False(F.SelectedPlane.DrawGrid)
                      Assert.False(UI.Drawn(F.SelectedPlane, 1, -0.5, Settings.GridPen.Color))
                  End Sub)
    End Sub

    ''' <summary>
    ''' Covers the life of a tab. A new tab becomes selected and gets the panel menu and the scroll
    ''' bars' position. Double-click and Properties open frmTab, where OK renames and Cancel keeps
    ''' the name. Closing removes tabs, and with no tab left the tab commands, a resolution box and
    ''' a scroll bar must run without error.
    ''' </summary>
    <Fact>
    Public Sub TabsAreAddedRenamedAndClosed()
        UI.OnMain(Sub(F)
                      F.tsmNewTab.PerformClick()
                      Assert.Equal(2, F.TabFrame.TabCount)
                      Assert.Same(F.TabFrame.TabPages(1), F.SelectedTab)
                      Assert.Same(F.cmsPanel, F.SelectedTab.ContextMenuStrip)
                      Assert.Equal(New Point(F.HSB.Value, F.VSB.Value), F.SelectedTab.DisplayPosition)
                      Dim Rename As Action = Sub() UI.Raise(F.SelectedTab, "OnDoubleClick", EventArgs.Empty)
                      Dim Dialog As frmTab = UI.WithDialog(Of frmTab)(Rename,
                                                                      Sub(T)
                                                                          T.txtName.Text = "Second"
                                                                          T.btnOK.PerformClick()
                                                                      End Sub)
                      ' The dialog's title is PropertiesOf followed by the tab's current name,
                      ' which is still the standard tab text here.
                      Assert.Equal(app.Resources.GetString("PropertiesOf") & app.Resources.GetString("StandardTabText"), Dialog.Text)
                      Assert.Equal("Second", F.SelectedTab.Text)
                      ' A plane made on a smaller screen than this one.
                      F.SelectedTab.Plane = New Plane(F.SelectedPlane.Height - 1, F.SelectedPlane.Width - 1)
                      UI.WithDialog(Of frmTab)(Sub() F.tsmProperties.PerformClick(),
                                               Sub(T)
                                                   ' nudHeight must show the height of the plane that
                                                   ' is now in the tab.
                                                   Assert.Equal(F.SelectedPlane.Height, CInt(T.nudHeight.Value))
                                                   T.txtName.Text = "Cancelled"
                                                   T.btnCancel.PerformClick()
                                               End Sub)
                      Assert.Equal("Second", F.SelectedTab.Text)
                      ' Closing the second tab leaves the first tab selected, still under its
                      ' standard name.
                      F.tsmClose.PerformClick()
                      Assert.Equal(1, F.TabFrame.TabCount)
                      Assert.Equal(app.Resources.GetString("StandardTabText"), F.SelectedTab.Text)
                      ' Once the last tab is closed, its menu still opens and the tab's commands do nothing.
                      F.tsmClose.PerformClick()
                      F.cmsPanel.Show(F.TabFrame, Point.Empty)
                      ' Each command runs with no tab present. The only check afterwards is that
                      ' the tab count stays at 0.
                      For Each Command As ToolStripItem In {F.tsmClose, F.tsmClear, F.tsmUndo, F.tsmProperties, F.tsbDraw, F.tsbGrid}
                          Command.PerformClick()
                      Next
                      F.txtHRes.Text = "20"
                      F.HSB.Value += 50
                      Assert.Equal(0, F.TabFrame.TabCount)
                  End Sub)
    End Sub

    ''' <summary>
    ''' Undo removes only the last drawn item, and Clear removes all of them. The constant 1 must
    ''' still be at x = 3 after undo while the constant 2 is gone, and after Clear neither is found.
    ''' </summary>
    <Fact>
    Public Sub UndoRemovesTheLastItemAndClearRemovesAll()
        UI.OnMain(Sub(F)
                      Settings.RandomColour = False
                      F.tsbColour.BackColor = Color.Blue
                      F.txtFunction.Text = "1"
                      F.tsbDraw.PerformClick()
                      F.txtFunction.Text = "2"
                      F.tsbDraw.PerformClick()
                      F.tsmUndo.PerformClick()
                      Assert.True(UI.Drawn(F.SelectedPlane, 3, 1, Color.Blue))
                      Assert.False(UI.Drawn(F.SelectedPlane, 3, 2, Color.Blue))
                      F.tsmClear.PerformClick()
                      Assert.False(UI.Drawn(F.SelectedPlane, 3, 1, Color.Blue))
                  End Sub)
    End Sub

    <Fact>
    Public Sub ExportSavesThePlaneAsPng()
        ' The export goes to a fixed temporary path. The file is deleted first so that an old file
        ' cannot pass; the new one must be a PNG of the plane's own size.
        Dim File As String = IO.Path.Combine(IO.Path.GetTempPath(), "FunctionDrawer-export.png")
        IO.File.Delete(File)
        Dim Size As Size
        UI.OnMain(Sub(F)
                      Size = New Size(F.SelectedPlane.Width, F.SelectedPlane.Height)
                      UI.WithDialog(Of Form)(Sub() F.tsmSave.PerformClick(),
                                             Sub(D)
                                                 ' The path is typed into the save dialog's
                                                 ' fileNameComboBox, and the accept button saves.
                                                 DirectCast(UI.Field(UI.Field(D, "owner"), "fileNameComboBox"), ComboBox).Text = File
                                                 D.AcceptButton.PerformClick()
                                             End Sub)
                  End Sub)
        Using Saved As Image = Image.FromFile(File)
            Assert.Equal(Imaging.ImageFormat.Png.Guid, Saved.RawFormat.Guid)
            Assert.Equal(Size, Saved.Size)
        End Using
    End Sub

    ''' <summary>
    ''' The function label is dragged with the real pointer onto the plane point (2, 3). The test
    ''' then checks that the blue text starts at that point.
    ''' </summary>
    <Fact>
    Public Sub DraggedFunctionLabelIsDrawnWhereItIsDropped()
        UI.OnMain(Sub(F)
                      F.tsbColour.BackColor = Color.Blue
                      F.txtFunction.Text = "x"
                      ' The drag starts 8 pixels inside the label, in screen coordinates.
                      Dim From As Point = F.tsFunction.PointToScreen(F.tslFunction.Bounds.Location + New Size(8, 8))
                      ' Plane pixels become tab client pixels by subtracting the scroll position
                      ' DisplayPosition. They are then turned into screen coordinates.
                      Dim Target As Point = F.SelectedTab.PointToScreen(F.SelectedPlane.ToPoint(New COSPoint(2, 3)) - New Size(F.SelectedTab.DisplayPosition))
                      ' A real drag with the pointer, as a user makes it (xdotool drives the X server).
                      Process.Start("xdotool", String.Format("mousemove {0} {1} mousedown 1 sleep 0.3 mousemove {2} {3} sleep 0.3 mousemove {4} {5} sleep 0.3 mousemove {6} {7} sleep 0.3 mouseup 1",
                                                             From.X, From.Y, From.X + 20, From.Y + 20, Target.X - 5, Target.Y - 5, Target.X, Target.Y))
                      ' The note's text starts at the drop point, so there is blue to its lower right only.
                      Dim At As Point = F.SelectedPlane.ToPoint(New COSPoint(2, 3))
                      ' Looks for blue in a box 40 pixels wide and 15 high whose top left corner
                      ' is the given pixel.
                      Dim BlueNear As Func(Of Integer, Integer, Boolean) =
                          Function(FromX, FromY)
                              Dim Image As Bitmap = F.SelectedPlane.GetBitmap()
                              Return Enumerable.Range(0, 40).Any(Function(DX) Enumerable.Range(0, 15).Any(Function(DY) Image.GetPixel(FromX + DX, FromY + DY).ToArgb() = Color.Blue.ToArgb()))
                          End Function
                      Dim Waited As Stopwatch = Stopwatch.StartNew()
                      ' The pointer tool runs as a separate process, so messages are pumped for up
                      ' to 10 seconds until blue appears.
                      While Not BlueNear(At.X, At.Y) AndAlso Waited.ElapsedMilliseconds < 10000
                          Application.DoEvents()
                          Threading.Thread.Sleep(20)
                      End While
                      Assert.True(BlueNear(At.X, At.Y))
                      ' This box covers pixels At.X-41 to At.X-2 and At.Y-16 to At.Y-2, just above
                      ' and to the left of the drop point. It must hold no blue, so the text does
                      ' not begin before the drop.
                      Assert.False(BlueNear(At.X - 41, At.Y - 16))
                  End Sub)
    End Sub

    ''' <summary>
    ''' Moving the pointer over the plane shows its coordinates in StatusLabel, the CMHint text in
    ''' tslQuickInfo and the colour under the pointer on lblTerm.
    ''' </summary>
    <Fact>
    Public Sub PointerShowsCoordinatesColourAndHint()
        UI.OnMain(Sub(F)
                      Dim Tab As DrawTab = F.SelectedTab
                      Dim Client As Point = F.SelectedPlane.ToPoint(New COSPoint(1, 2)) - New Size(Tab.DisplayPosition)
                      UI.Raise(Tab, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, Client.X, Client.Y, 0))
                      ' X is also shown as a multiple of π: 1/π ≈ 0.318.
                      Assert.Equal("X = 1 (0.318π)     Y = 2", F.StatusLabel.Text)
                      Assert.Equal(app.Resources.GetString("CMHint"), F.tslQuickInfo.Text)
                      ' GetColourAt takes plane pixels, so DisplayPosition is added back to the
                      ' client point.
                      Assert.Equal(F.SelectedPlane.GetColourAt(Client.X + Tab.DisplayPosition.X, Client.Y + Tab.DisplayPosition.Y), F.lblTerm.BackColor)
                      ' A drag past the tab's edge leaves the plane's bitmap.
                      Dim Outside As Point = New Point(F.SelectedPlane.Width, 0) - New Size(Tab.DisplayPosition)
                      UI.Raise(Tab, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, Outside.X, Outside.Y, 0))
                      ' With the left button down, a point at the bitmap's width, one pixel past
                      ' its last column, must still be converted, and the status text must start
                      ' with its X coordinate.
                      Assert.StartsWith("X = " & F.SelectedPlane.ToCOS(New Point(F.SelectedPlane.Width, 0)).X & " ", F.StatusLabel.Text)
                  End Sub)
    End Sub

    ''' <summary>
    ''' Each scroll bar moves the matching part of the tab's DisplayPosition by the same amount as
    ''' the bar.
    ''' </summary>
    <Fact>
    Public Sub ScrollBarsMoveTheView()
        UI.OnMain(Sub(F)
                      Dim Start As Point = F.SelectedTab.DisplayPosition
                      Assert.Equal(New Point(F.HSB.Value, F.VSB.Value), Start)
                      F.HSB.Value += 50
                      F.VSB.Value -= 30
                      Assert.Equal(New Point(Start.X + 50, Start.Y - 30), F.SelectedTab.DisplayPosition)
                  End Sub)
    End Sub

    ''' <summary>
    ''' Exiting must hide the window and write the domain sets to Sets.dat, including the set added
    ''' here.
    ''' </summary>
    <Fact>
    Public Sub ExitClosesTheWindowAndKeepsTheSets()
        Dim SetFile As String = IO.Path.Combine(Application.StartupPath, "Sets.dat")
        UI.OnMain(Sub(F)
                      Sets.SetWorker.DomainSets.Add(New Sets.NumberSet("Exit=1|[0;5]|3"))
                      F.tsmEnd.PerformClick()
                      Assert.False(F.Visible)
                  End Sub)
        Dim Lines As String() = IO.File.ReadAllLines(SetFile)
        ' The test set is taken out of the file before the assertion, so Sets.dat is cleaned up
        ' even if the check fails.
        IO.File.WriteAllLines(SetFile, Lines.Where(Function(L) Not L.StartsWith("Exit=")))
        Assert.Contains("Exit=1|[0;5]|3", Lines)
    End Sub
End Class
