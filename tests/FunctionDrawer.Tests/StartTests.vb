Imports FunctionDrawer

Public Class StartTests
    <Fact>
    Public Sub StartOpensOnePlaneTabWithTheStandardSetsAndWritesTheFilesAtExit()
        Dim SetFile As String = IO.Path.Combine(Application.StartupPath, "Sets.dat")
        Dim SettingsFile As String = IO.Path.Combine(Application.StartupPath, "settings.txt")
        IO.File.Delete(SetFile)
        IO.File.Delete(SettingsFile)
        Dim Expected As String() = Nothing, Tabs As Integer, Domains As String() = Nothing
        UI.OnMain(Sub(F)
                      ' StdSets holds one set per line, and each name is the part before '='.
                      Expected = app.Resources.GetString("StdSets").Split(New String() {vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(L) L.Split("="c)(0)).ToArray()
                      Tabs = F.TabFrame.TabCount
                      Assert.True(F.txtFunction.Bounds.Width >= F.txtFunction.Size.Width)
                      Assert.Equal(Screen.PrimaryScreen.WorkingArea.Size, New Size(F.SelectedPlane.Width, F.SelectedPlane.Height))
                      Domains = F.tscDomain.Items.Cast(Of Object)().Select(Function(D) D.ToString()).ToArray()
                  End Sub)
        Assert.Equal(1, Tabs)
        Assert.Equal(Expected, Domains)
        Assert.True(IO.File.Exists(SetFile))
        Assert.True(IO.File.Exists(SettingsFile))
    End Sub
End Class
