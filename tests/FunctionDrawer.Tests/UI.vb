Imports System.Collections.Concurrent
Imports FunctionDrawer

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Mono's Windows Forms pumps a window's messages only on the thread that made it, so every test
''' runs its steps on one long-lived thread.
''' </summary>
Friend Module UI
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private ReadOnly Worker As Threading.Thread = StartWorker()

    Private Function StartWorker() As Threading.Thread
        Dim T As New Threading.Thread(Sub()
                                          For Each A As Action In Work.GetConsumingEnumerable()
                                              A()
                                          Next
                                      End Sub)
        T.SetApartmentState(Threading.ApartmentState.STA)
        T.IsBackground = True
        T.Start()
        Return T
    End Function

    ''' <summary>Runs Steps on the UI thread and throws again what it throws.</summary>
    Friend Sub Run(ByVal Steps As Action)
        Dim Failure As Exception = Nothing
        Using Done As New Threading.ManualResetEventSlim()
            Work.Add(Sub()
                         Try
                             Steps()
                         Catch ex As Exception
                             Failure = ex
                         End Try
                         Done.Set()
                     End Sub)
            Done.Wait()
        End Using
        If Failure IsNot Nothing Then Throw New Exception(Failure.Message, Failure)
    End Sub

    ''' <summary>
    ''' Starts Opener, which shows a modal form; once a new form of type T is open, Handler gets it.
    ''' The form is closed after Handler, and what Handler throws is thrown again once Opener
    ''' returns. Returns the form that was handled.
    ''' </summary>
    Friend Function WithDialog(Of T As Form)(ByVal Opener As Action, ByVal Handler As Action(Of T)) As T
        Dim Before As Form() = Application.OpenForms.Cast(Of Form)().ToArray()
        Dim Found As T = Nothing
        Dim Failure As Exception = Nothing
        Dim Poll As New Timer With {.Interval = 50}
        AddHandler Poll.Tick, Sub()
                                  Dim F As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso Not Before.Contains(x))
                                  If F Is Nothing Then Exit Sub
                                  Poll.Stop()
                                  Found = F
                                  Try
                                      Handler(F)
                                  Catch ex As Exception
                                      Failure = ex
                                  End Try
                                  If F.Visible Then F.Close()
                              End Sub
        Poll.Start()
        Opener()
        Poll.Dispose()
        If Failure IsNot Nothing Then Throw New Exception(Failure.Message, Failure)
        Return Found
    End Function

    ''' <summary>
    ''' Starts the program through app.Main, with a new main window as at a real start, and runs
    ''' Steps in that window.
    ''' </summary>
    Friend Sub OnMain(ByVal Steps As Action(Of frmMain))
        Run(Sub()
                app.GUI = New frmMain()
                WithDialog(Of frmMain)(Sub() app.Main(New String() {}), Steps)
            End Sub)
    End Sub

    ''' <summary>The text of one of Mono's message boxes.</summary>
    Friend Function MessageText(ByVal Box As Form) As String
        Return CStr(Box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Box))
    End Function
End Module
