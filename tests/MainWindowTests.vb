''' <summary>
''' Drives Form1, the main window, through Harness.Run, so each test starts with no window, no log
''' or note files, and no registry values but Path. The start-up tests first plant notes that an
''' earlier run would have left, using LeaveNote, then show Form1 and check how it reopens,
''' renumbers and stores them. The other tests press menu items, raise mouse events, or answer modal
''' windows through Answering, then read back the registry values, the Shift-JIS files and the
''' window state. The tray tests share HideToTheTray and AssertShown, which wait on the window
''' manager because minimizing, restoring and focus arrive in their own time.
''' </summary>
Public Class MainWindowTests
    ''' <summary>A note as a run before this one left it: its text file and its key.</summary>
    Private Shared Sub LeaveNote(number As Integer, text As String, formName As Integer, size As Integer)
        IO.Directory.CreateDirectory(texts)
        IO.File.WriteAllText(texts & "\" & number & ".txt", text, Sjis)
        Dim key = Registry.CurrentUser.CreateSubKey(regPlace & "\" & number)
        key.SetValue("FormName", CStr(formName))
        key.SetValue("size", CStr(size))
        ' The place is derived from the number, so note 205 sits at (205, 206), and after
        ' renumbering a window's place still shows which old note it came from.
        key.SetValue("LocationX", CStr(number))
        key.SetValue("LocationY", CStr(number + 1))
    End Sub

    <Fact>
    Public Sub StartShowsTheMainWindowAndPreparesItsFiles()
        Run(Sub()
                ' With the log switch stored as 0, the logging menu item must come up unchecked.
                SetValue("log", "0")
                Dim shown, logging As Boolean
                Dim visible As Object = Nothing
                ' My.Application.Run blocks in its own message loop until Form1 closes, so the
                ' checks run from a timer inside that loop. The timer stops itself first, so that
                ' no second tick fires while Close is being handled.
                Dim check As New Timer With {.Interval = 200}
                AddHandler check.Tick, Sub()
                                           check.Stop()
                                           shown = Main.Visible
                                           logging = Main.ログをとるToolStripMenuItem.Checked
                                           visible = Value("Visible")
                                           Main.Close()
                                       End Sub
                check.Start()
                ' Returns only after the tick has closed Form1, so the asserts below read the
                ' values the tick recorded.
                Global.dalrabex.My.MyProject.Application.Run({})
                Assert.True(shown)
                Assert.False(logging)
                Assert.Equal("1", visible)
                ' The log file and the texts folder are created at start even though logging is
                ' off.
                Assert.True(IO.File.Exists(logFolder & "/log.txt"))
                Assert.True(IO.Directory.Exists(texts))
            End Sub)
    End Sub

    <Fact>
    Public Sub StartRestoresEachNoteInItsOwnCatSizeAndPlaceRenumbered()
        Run(Sub()
                ' The notes are planted out of number order: the start sorts them, so 205, 212 and
                ' 230 become 101, 102 and 103.
                LeaveNote(230, "三番目のねこ", 5, 2)
                LeaveNote(205, "一番目のねこ", 2, 1)
                LeaveNote(212, "二番目のねこ", 3, 3)
                Main.Show()
                Pump()

                ' Each tuple holds the window type, the text, the size level, the old number
                ' (which gave the place) and the pixel size that level gives this cat. For
                ' example, FormName 3 with size 3 opens Form3 at 269 by 291.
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
                    ' FormName is what follows "Form" in the type name, so Form5 is stored as "5".
                    Assert.Equal(note.GetType().Name.Substring(4), Value("FormName", number))
                Next
                ' The old keys and the old text files are gone; only 101 to 103 remain.
                Assert.Empty(Registry.CurrentUser.OpenSubKey(regPlace).GetSubKeyNames().Intersect({"205", "212", "230"}))
                Assert.Equal(3, IO.Directory.GetFiles(texts).Length)
            End Sub)
    End Sub

    <Fact>
    Public Sub StartKeepsANoteWithoutItsKeyAndNumbersNewNotesPastIt()
        Run(Sub()
                LeaveNote(101, "ねこ", 2, 2)
                ' Note 102 has a text file but no registry key. The start leaves it untouched and
                ' still counts its number as taken, so the next note pinned gets 103.
                IO.File.WriteAllText(texts & "\102.txt", "鍵のないねこ", Sjis)
                Main.Show()
                Pump()
                Main.TextBox1.Text = "新しいねこ"
                Main.Button1.PerformClick()

                Assert.Equal("鍵のないねこ", IO.File.ReadAllText(texts & "\102.txt", Sjis))
                Assert.Equal("新しいねこ", IO.File.ReadAllText(texts & "\103.txt", Sjis))
            End Sub)
    End Sub

    <Fact>
    Public Sub StartAfterAWindowsShutDownRestoresTheNotesHiddenInTheTray()
        Run(Sub()
                ' shutdownWay 1 makes the start reopen the notes but keep Form1 minimized and out
                ' of the taskbar, unlike the 0 that quitting from the menu stores.
                SetValue("shutdownWay", "1")
                LeaveNote(150, "ねこ", 4, 2)
                IO.File.WriteAllText(texts & "\160.txt", "鍵のないねこ", Sjis)
                Main.Show()
                Pump()

                ' FormName 4 reopens the note in Form4; the keyless 160 survives here too.
                Assert.Equal("ねこ", OpenForm(Of Form4)().Label1.Text)
                Assert.Equal("鍵のないねこ", IO.File.ReadAllText(texts & "\160.txt", Sjis))
                Assert.Equal(FormWindowState.Minimized, Main.WindowState)
                Assert.False(Main.ShowInTaskbar)
            End Sub)
    End Sub

    ''' <summary>The cat at this place of the menus is the one checked, in Label4 and in a new picture.</summary>
    Private Shared Sub AssertCat(index As Integer, before As Image, size As Size)
        ' Exactly one of the six cat items is checked, the one at index, and Label4 holds index +
        ' 2. For example, index 3 shows "5".
        Assert.Equal(Enumerable.Range(0, 6).Select(Function(i) i = index), Main.編集ToolStripMenuItem.DropDownItems.Cast(Of ToolStripMenuItem)().Select(Function(i) i.Checked))
        Assert.Equal(CStr(index + 2), Main.Label4.Text)
        ' The check is NotSame rather than NotEqual: choosing a cat must load a new Image object,
        ' and the box takes that picture's size.
        Assert.NotSame(before, Main.PictureBox1.Image)
        Assert.Equal(size, Main.PictureBox1.Size)
    End Sub

    <Fact>
    Public Sub EditMenuChoosesTheCat()
        Run(Sub()
                Main.Show()
                Dim before = Main.PictureBox1.Image
                ' 寝るねこ is the fourth item, index 3, and it gives a 102 by 63 picture.
                Main.寝るねこToolStripMenuItem.PerformClick()

                AssertCat(3, before, New Size(102, 63))
            End Sub)
    End Sub

    <Fact>
    Public Sub PictureMenuChoosesTheCat()
        Run(Sub()
                Main.Show()
                Dim before = Main.PictureBox1.Image
                ' A click on the picture opens ContextMenuStrip2. Its 半ねこ item chooses the same
                ' cat as index 4 of the edit menu.
                Raise(Main.PictureBox1, "OnClick", EventArgs.Empty)
                Assert.True(Main.ContextMenuStrip2.Visible)
                Main.半ねこToolStripMenuItem1.PerformClick()

                AssertCat(4, before, New Size(77, 66))
            End Sub)
    End Sub

    <Fact>
    Public Sub LogSwitchFlipsAndIsStored()
        Run(Sub()
                ' The log switch starts at 1. Each click flips the check and writes the new state
                ' at once, with no restart.
                SetValue("log", "1")
                Main.Show()
                Main.ログをとるToolStripMenuItem.PerformClick()
                Assert.False(Main.ログをとるToolStripMenuItem.Checked)
                Assert.Equal("0", Value("log"))
                Main.ログをとるToolStripMenuItem.PerformClick()
                Assert.True(Main.ログをとるToolStripMenuItem.Checked)
                Assert.Equal("1", Value("log"))
            End Sub)
    End Sub

    <Fact>
    Public Sub ClearingTheLogAsksFirst()
        Run(Sub()
                Main.Show()
                Dim log = logFolder & "\log.txt"
                IO.File.WriteAllText(log, "ねこ", Sjis)
                ' Each clearing shows a question and then a message. "No" leaves the file as it
                ' was, and "Yes" empties it but keeps it. Answering fails the test if any answer
                ' goes unused.
                Answering(Sub() Main.ログのクリアToolStripMenuItem.PerformClick(), "No", "OK")
                Assert.Equal("ねこ", IO.File.ReadAllText(log, Sjis))
                Answering(Sub() Main.ログのクリアToolStripMenuItem.PerformClick(), "Yes", "OK")
                Assert.Equal("", IO.File.ReadAllText(log, Sjis))
            End Sub)
    End Sub

    <Fact>
    Public Sub SavingTheLogElsewhereCopiesItAndAsksBeforeOverwriting()
        Run(Sub()
                Main.Show()
                IO.File.WriteAllText(logFolder & "\log.txt", "ねこ", Sjis)
                Dim folder = IO.Path.Combine(logFolder, "elsewhere")
                IO.Directory.CreateDirectory(folder)
                ' Presetting SelectedPath makes the folder dialog's OK choose this folder.
                Main.FolderBrowserDialog1.SelectedPath = folder
                ' The first OK closes the folder dialog and the second closes the message that
                ' follows the copy.
                Answering(Sub() Main.ログを他の場所に保存ToolStripMenuItem.PerformClick(), "OK", "OK")
                Assert.Equal("ねこ", IO.File.ReadAllText(folder & "/log.txt", Sjis))

                IO.File.WriteAllText(logFolder & "\log.txt", "新しいねこ", Sjis)
                ' A log.txt is now already in the folder, so a question about overwriting comes
                ' between the two OKs. "No" keeps the earlier copy.
                Answering(Sub() Main.ログを他の場所に保存ToolStripMenuItem.PerformClick(), "OK", "No", "OK")
                Assert.Equal("ねこ", IO.File.ReadAllText(folder & "/log.txt", Sjis))
            End Sub)
    End Sub

    ''' <summary>Shows Form1 and hides it to the tray with 閉じる.</summary>
    Private Shared Sub HideToTheTray()
        Main.Show()
        Pump()
        ' 閉じる does not close Form1: it minimizes it and takes it out of the taskbar. WaitFor polls
        ' until the window manager has finished minimizing.
        Main.閉じるToolStripMenuItem.PerformClick()
        WaitFor(Function() Main.WindowState = FormWindowState.Minimized)
    End Sub

    ''' <summary>
    ''' Lets the window manager answer first. It gives the focus to a window that it shows, and none
    ''' to one that it keeps iconic, which Mono's WindowState may still read as Normal.
    ''' </summary>
    Private Shared Sub AssertShown()
        Pump(1000)
        Assert.Equal(FormWindowState.Normal, Main.WindowState)
        Assert.True(Main.ShowInTaskbar)
        Assert.Same(Main, Form.ActiveForm)
    End Sub

    <Fact>
    Public Sub CloseHidesToTheTrayAndOpenBringsItBack()
        Run(Sub()
                HideToTheTray()
                Assert.Equal(FormWindowState.Minimized, Main.WindowState)
                Assert.False(Main.ShowInTaskbar)

                ' 付箋を開く brings the window back from the tray. WaitFor gives the restore up to five
                ' seconds before AssertShown checks the focus.
                Main.付箋を開くToolStripMenuItem.PerformClick()
                WaitFor(Function() Main.WindowState = FormWindowState.Normal)
                AssertShown()
            End Sub)
    End Sub

    <Fact>
    Public Sub QuitStoresTheWayOfShutDownAndRemovesVisible()
        Run(Sub()
                Main.Show()
                ' Showing Form1 writes Visible 1. Quitting removes Visible and writes shutdownWay
                ' 0, where the shutdown start-up test plants 1.
                Assert.Equal("1", Value("Visible"))
                Main.すべて終了させるToolStripMenuItem.PerformClick()
                Assert.Equal("0", Value("shutdownWay"))
                Assert.Null(Value("Visible"))
            End Sub)
    End Sub

    <Fact>
    Public Sub ASecondLaunchsSignalBringsTheWindowBack()
        Run(Sub()
                HideToTheTray()
                ' With Form1 hidden, Visible 0 is the signal. The program answers by writing 1
                ' back and restoring the window, which happens only while messages are pumped, so
                ' WaitFor polls for both.
                SetValue("Visible", "0")
                WaitFor(Function() "1".Equals(Value("Visible")) AndAlso Main.WindowState = FormWindowState.Normal)
                Assert.Equal("1", Value("Visible"))
                AssertShown()
            End Sub)
    End Sub

    <Fact>
    Public Sub DraggingMovesTheMainWindowByTheMouse()
        Run(Sub()
                Main.Show()
                Pump()
                Dim start = Main.Location
                ' A mouse down at (10, 20) followed by a left-button move to (15, 22) moves the
                ' window by the difference, (5, 2).
                Raise(Main, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, 20, 0))
                Raise(Main, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 15, 22, 0))
                Assert.Equal(start + New Size(5, 2), Main.Location)
            End Sub)
    End Sub
End Class
