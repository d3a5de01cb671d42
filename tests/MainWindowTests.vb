Public Class MainWindowTests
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
End Class
