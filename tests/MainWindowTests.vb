Public Class MainWindowTests
    ''' <summary>A note as a run before this one left it: its text file and its key.</summary>
    Private Shared Sub LeaveNote(number As Integer, text As String, formName As Integer, size As Integer)
        IO.Directory.CreateDirectory(texts)
        IO.File.WriteAllText(texts & "\" & number & ".txt", text, Sjis)
        Dim key = Registry.CurrentUser.CreateSubKey(regPlace & "\" & number)
        key.SetValue("FormName", CStr(formName))
        key.SetValue("size", CStr(size))
        key.SetValue("LocationX", CStr(number))
        key.SetValue("LocationY", CStr(number + 1))
    End Sub

    <Fact>
    Public Sub StartShowsTheMainWindowAndPreparesItsFiles()
        Run(Sub()
                SetValue("log", "0")
                Dim shown, logging As Boolean
                Dim visible As Object = Nothing
                Dim check As New Timer With {.Interval = 200}
                AddHandler check.Tick, Sub()
                                           check.Stop()
                                           shown = Main.Visible
                                           logging = Main.ログをとるToolStripMenuItem.Checked
                                           visible = Value("Visible")
                                           Main.Close()
                                       End Sub
                check.Start()
                Global.dalrabex.My.MyProject.Application.Run({})
                Assert.True(shown)
                Assert.False(logging)
                Assert.Equal("1", visible)
                Assert.True(IO.File.Exists(loglog & "/log.txt"))
                Assert.True(IO.Directory.Exists(texts))
            End Sub)
    End Sub

    <Fact>
    Public Sub StartRestoresEachNoteInItsOwnCatSizeAndPlaceRenumbered()
        Run(Sub()
                LeaveNote(230, "三番目のねこ", 5, 2)
                LeaveNote(205, "一番目のねこ", 2, 1)
                LeaveNote(212, "二番目のねこ", 3, 3)
                Main.Show()
                Pump()

                Dim expected = {(GetType(Form2), "一番目のねこ", 1, 205, New Size(156, 226)),
                                (GetType(Form3), "二番目のねこ", 3, 212, New Size(269, 291)),
                                (GetType(Form5), "三番目のねこ", 2, 230, New Size(298, 176))}
                For i = 0 To 2
                    Dim number = CStr(101 + i)
                    Dim e = expected(i)
                    Dim note = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.GetType() Is e.Item1)
                    Assert.Equal(e.Item2, note.Controls("Label1").Text)
                    Assert.Equal(e.Item5, note.Size)
                    Assert.Equal(New Point(e.Item4, e.Item4 + 1), note.Location)
                    Assert.Equal(e.Item2, IO.File.ReadAllText(texts & "\" & number & ".txt", Sjis))
                    Assert.Equal(CStr(e.Item3), Value("size", number))
                    Assert.Equal(CStr(e.Item4), Value("LocationX", number))
                    Assert.Equal(CStr(e.Item4 + 1), Value("LocationY", number))
                    Assert.Equal(note.GetType().Name.Substring(4), Value("FormName", number))
                Next
                Assert.Empty(Registry.CurrentUser.OpenSubKey(regPlace).GetSubKeyNames().Intersect({"205", "212", "230"}))
                Assert.Equal(3, IO.Directory.GetFiles(texts).Length)
            End Sub)
    End Sub

    <Fact>
    Public Sub StartAfterAWindowsShutDownRestoresTheNotesHiddenInTheTray()
        Run(Sub()
                SetValue("shutdownWay", "1")
                LeaveNote(150, "ねこ", 4, 2)
                Main.Show()
                Pump()

                Assert.Equal("ねこ", OpenForm(Of Form4)().Label1.Text)
                Assert.Equal(FormWindowState.Minimized, Main.WindowState)
                Assert.False(Main.ShowInTaskbar)
            End Sub)
    End Sub
End Class
