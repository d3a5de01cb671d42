''' <summary>
''' Runs the tests' window work on one thread, as the program runs on one, each test from the state
''' of a first start: no window open, no notes or log under the scratch HOME, and only Path (the
''' installer's value, the test folder with the pictures the build lays there) in the registry.
''' </summary>
Module Harness
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private thrown As Exception
    ''' <summary>Code page 932, in which the program writes the notes and the log.</summary>
    Public ReadOnly Sjis As Text.Encoding = Text.Encoding.GetEncoding(932)

    Sub New()
        Registry.CurrentUser.CreateSubKey(regPlace).SetValue("Path", AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "/")
        ' What a window's handler throws goes to the test, not to Mono's default, which closes every
        ' window. Messages still queued for the windows that an earlier test disposed are let go.
        AddHandler Application.ThreadException, Sub(sender, e) If Not TypeOf e.Exception Is ObjectDisposedException Then thrown = If(thrown, e.Exception)
        Dim ui As New Threading.Thread(Sub()
                                 For Each job In work.GetConsumingEnumerable()
                                     job()
                                 Next
                             End Sub)
        ui.IsBackground = True
        ui.SetApartmentState(Threading.ApartmentState.STA)
        ui.Start()
    End Sub

    ''' <summary>Runs a test's body on the window thread from a fresh state, and rethrows what it throws.</summary>
    Public Sub Run(body As Action)
        Dim failure As ExceptionDispatchInfo = Nothing
        Using done As New Threading.ManualResetEventSlim()
            work.Add(Sub()
                         Try
                             Fresh()
                             thrown = Nothing
                             body()
                             If thrown IsNot Nothing Then ExceptionDispatchInfo.Capture(thrown).Throw()
                         Catch ex As Exception
                             failure = ExceptionDispatchInfo.Capture(ex)
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    Private Sub Fresh()
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        Global.dalrabex.My.MyProject.Forms.Form1 = Nothing
        Pump()
        Dim key = Registry.CurrentUser.CreateSubKey(regPlace)
        For Each name In key.GetSubKeyNames()
            key.DeleteSubKeyTree(name)
        Next
        For Each name In key.GetValueNames().Where(Function(n) n <> "Path")
            key.DeleteValue(name)
        Next
        If IO.Directory.Exists(logFolder) Then IO.Directory.Delete(logFolder, True)
        noteNumber = 100
        editing = 0
    End Sub

    ''' <summary>Form1's default instance, the one that My.Application shows and the notes reach.</summary>
    Public ReadOnly Property Main As Form1
        Get
            Return Global.dalrabex.My.MyProject.Forms.Form1
        End Get
    End Property

    ''' <summary>The registry value as the program stores it, or Nothing.</summary>
    Public Function Value(name As String, Optional subKey As String = "") As Object
        ' Not closed: Mono's registry closes every open handle of a key with any one of them.
        Dim key = Registry.CurrentUser.OpenSubKey(regPlace & If(subKey = "", "", "\" & subKey))
        Return If(key Is Nothing, Nothing, key.GetValue(name))
    End Function

    Public Sub SetValue(name As String, data As String)
        Registry.CurrentUser.CreateSubKey(regPlace).SetValue(name, data)
    End Sub

    ''' <summary>Lets the forms handle what is waiting, such as timer ticks, for the given time.</summary>
    Public Sub Pump(Optional milliseconds As Integer = 100)
        Dim until = DateTime.Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While DateTime.Now < until
    End Sub

    ''' <summary>Raises a protected event method such as OnMouseDown, as a real press would.</summary>
    Public Sub Raise(target As Control, method As String, e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    ''' <summary>Pumps until the condition holds, as the window manager answers in its own time.</summary>
    Public Sub WaitFor(condition As Func(Of Boolean))
        Dim until = DateTime.Now.AddSeconds(5)
        Do Until condition() OrElse DateTime.Now > until
            Pump(20)
        Loop
    End Sub

    ''' <summary>
    ''' Runs an action that opens modal windows (a question, a dialog) and answers them in turn, as a
    ''' person would: presses the button of the topmost one that is labelled with the next answer.
    ''' </summary>
    Public Sub Answering(action As Action, ParamArray answers() As String)
        Dim pending As New Queue(Of String)(answers)
        Dim clicker As New Timer With {.Interval = 100}
        AddHandler clicker.Tick, Sub()
                                     Dim dialog = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal)
                                     If dialog Is Nothing OrElse pending.Count = 0 Then Return
                                     Dim button = Buttons(dialog).FirstOrDefault(Function(b) b.Text.Replace("&", "") = pending.Peek())
                                     If button Is Nothing Then Return
                                     pending.Dequeue()
                                     button.PerformClick()
                                 End Sub
        clicker.Start()
        Try
            action()
        Finally
            clicker.Dispose()
        End Try
        Assert.Empty(pending)
    End Sub

    Private Function Buttons(parent As Control) As IEnumerable(Of Button)
        Return parent.Controls.OfType(Of Button)().Concat(parent.Controls.Cast(Of Control)().SelectMany(AddressOf Buttons))
    End Function

    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function
End Module
