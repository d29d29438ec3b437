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
                Try
                    WithDialog(Of frmMain)(Sub() app.Main(New String() {}), Steps)
                Finally
                    app.GUI.Dispose()
                End Try
            End Sub)
    End Sub

    ''' <summary>
    ''' A field that Windows Forms keeps to itself, such as the text of a message box
    ''' ("msgbox_text") or the dialog behind a common dialog's form ("owner").
    ''' </summary>
    Friend Function Field(ByVal Obj As Object, ByVal Name As String) As Object
        Dim T As Type = Obj.GetType()
        Do Until T.GetField(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) IsNot Nothing
            T = T.BaseType
        Loop
        Return T.GetField(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Obj)
    End Function

    ''' <summary>Raises a control's event as Windows Forms does, through its On... method.</summary>
    Friend Sub Raise(ByVal Target As Control, ByVal Method As String, ByVal Args As EventArgs)
        GetType(Control).GetMethod(Method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Target, {Args})
    End Sub

    ''' <summary>Whether the plane shows Colour within two pixels of the point (X, Y).</summary>
    Friend Function Drawn(ByVal Plane As GUI.Plane, ByVal X As Double, ByVal Y As Double, ByVal Colour As Color) As Boolean
        Dim Image As Bitmap = Plane.GetBitmap()
        Dim At As Point = Plane.ToPoint(New GUI.COSPoint(X, Y))
        For DX As Integer = -2 To 2
            For DY As Integer = -2 To 2
                If Image.GetPixel(At.X + DX, At.Y + DY).ToArgb() = Colour.ToArgb() Then Return True
            Next
        Next
        Return False
    End Function
End Module
