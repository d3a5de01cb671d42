''' <summary>
''' Runs the tests' window work on one thread, as the program runs on one, each test from the state
''' of a first start: no window open, no notes or log under the scratch HOME, and only Path (the
''' installer's value, the test folder with the pictures the build lays there) in the registry.
''' </summary>
Module Harness
    Private ReadOnly work As New BlockingCollection(Of Action)
    ''' <summary>Code page 932, in which the program writes the notes and the log.</summary>
    Public ReadOnly Sjis As Text.Encoding = Text.Encoding.GetEncoding(932)

    Sub New()
        Registry.CurrentUser.CreateSubKey(regPlace).SetValue("Path", AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "/")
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
                             body()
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
        ' Form1 leaves Mono's list of open forms once its handle is made anew.
        Global.dalrabex.My.MyProject.Forms.Form1 = Nothing
        Pump()
        Dim key = Registry.CurrentUser.CreateSubKey(regPlace)
        For Each name In key.GetSubKeyNames()
            key.DeleteSubKeyTree(name)
        Next
        For Each name In key.GetValueNames().Where(Function(n) n <> "Path")
            key.DeleteValue(name)
        Next
        If IO.Directory.Exists(loglog) Then IO.Directory.Delete(loglog, True)
        aika = 100
        count = 0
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

    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function
End Module
