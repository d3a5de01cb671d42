''' <summary>
''' Pins notes through Form1 with Pin, then checks each note window, from Form2 to Form7, along with
''' the text file, registry key and log entries it leaves. Every test runs under Harness.Run, whose
''' Fresh resets noteNumber to 100, so the first note pinned in a test is number 101 and both its
''' file and its key are named 101. After pinning, the notes are driven through their own menus,
''' through mouse events on Label1 and, for the font dialog, through Answering. The stored values
''' are then read back to check that they follow the window.
''' </summary>
Public Class NoteTests

    ''' <summary>
    ''' Maps each edit-menu index n to the window Form(n + 2), and n + 2 is also the FormName stored
    ''' for the note.
    ''' </summary>
    Public Shared ReadOnly Property Cats As TheoryData(Of Integer, Type)
        Get
            Return New TheoryData(Of Integer, Type) From {
                {0, GetType(Form2)}, {1, GetType(Form3)}, {2, GetType(Form4)},
                {3, GetType(Form5)}, {4, GetType(Form6)}, {5, GetType(Form7)}}
        End Get
    End Property

    ''' <summary>Pins a note with the chosen cat through Form1 and returns its window.</summary>
    Private Shared Function Pin(Of T As Form)(cat As Integer, text As String) As T
        Main.Show()
        ' The cat is chosen by its index in the edit menu before the text is pinned, so the index
        ' must match the pairs in Cats.
        Main.編集ToolStripMenuItem.DropDownItems(cat).PerformClick()
        Main.TextBox1.Text = text
        Main.Button1.PerformClick()
        Pump()
        ' Last is used because several notes of one type can be open, and the newest window is the
        ' one just pinned.
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    <Theory, MemberData(NameOf(Cats))>
    Public Sub PinOpensTheCatsNoteAndStoresIt(cat As Integer, form As Type)
        Run(Sub()
                ' Logging is on so that pinning appends an entry holding 開始日 and the note's text
                ' followed by CRLF.
                SetValue("log", "1")
                Dim note = Pin(Of Form)(cat, "ねこのメモ")

                Assert.IsType(form, note)
                Assert.True(note.Visible)
                Assert.Equal("ねこのメモ", note.Controls("Label1").Text)
                Assert.Equal("ねこのメモ", IO.File.ReadAllText(texts & "\101.txt", Sjis))
                ' A new note starts at size level 2, and its key stores the place where its window
                ' opened.
                Assert.Equal("2", Value("size", "101"))
                Assert.Equal(CStr(cat + 2), Value("FormName", "101"))
                Assert.Equal(CStr(note.Left), Value("LocationX", "101"))
                Assert.Equal(CStr(note.Top), Value("LocationY", "101"))
                Dim log = IO.File.ReadAllText(logFolder & "\log.txt", Sjis)
                Assert.Contains("開始日", log)
                Assert.Contains("ねこのメモ" & vbCrLf, log)
                Assert.Equal("", Main.TextBox1.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub EditWritesTheNewTextUnderTheSameNumberAndReopensTheSameCat()
        Run(Sub()
                SetValue("log", "1")
                Dim first = Pin(Of Form5)(3, "寝るねこ")
                ' A second Form5 note, 102, shows that editing changes only the number being
                ' edited.
                Pin(Of Form5)(3, "ほかのねこ")
                ' Editing opens Form8 filled with the old text. Its Button1 writes the new text to
                ' the same file and logs the before and after texts. The note then reappears as a
                ' Form5 whose Label2 holds the same number, and the count of Form5 windows stays
                ' at two.
                first.内容の変更ToolStripMenuItem.PerformClick()
                Pump()
                Dim editor = OpenForm(Of Form8)()
                Assert.Equal("寝るねこ", editor.TextBox1.Text)
                editor.TextBox1.Text = "起きたねこ"
                editor.Button1.PerformClick()
                Pump()

                Assert.Equal("起きたねこ", IO.File.ReadAllText(texts & "\101.txt", Sjis))
                Assert.Equal("ほかのねこ", IO.File.ReadAllText(texts & "\102.txt", Sjis))
                Dim reopened = Application.OpenForms.OfType(Of Form5)().Single(Function(f) f.Label1.Text = "起きたねこ")
                Assert.Equal("101", reopened.Label2.Text)
                Assert.Equal(2, Application.OpenForms.OfType(Of Form5)().Count())
                Dim log = IO.File.ReadAllText(logFolder & "\log.txt", Sjis)
                Assert.Contains("変更日", log)
                Assert.Contains("（変更前）" & vbCrLf & "寝るねこ" & vbCrLf & "（変更後）" & vbCrLf & "起きたねこ", log)

                ' Closing the editor without pressing Button1 leaves the file as it was.
                reopened.内容の変更ToolStripMenuItem.PerformClick()
                OpenForm(Of Form8)().Close()
                Assert.Equal("起きたねこ", IO.File.ReadAllText(texts & "\101.txt", Sjis))
            End Sub)
    End Sub

    <Fact>
    Public Sub DraggingANoteMovesItAndStoresItsPlace()
        Run(Sub()
                Dim note = Pin(Of Form2)(0, "ねこ")
                Dim start = note.Location
                ' Dragging by Label1 from (10, 20) to (17, 23) moves the note by (7, 3), and the
                ' new place is written to its key at once.
                Raise(note.Label1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, 20, 0))
                Raise(note.Label1, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 17, 23, 0))
                Assert.Equal(start + New Size(7, 3), note.Location)
                Assert.Equal(CStr(note.Left), Value("LocationX", "101"))
                Assert.Equal(CStr(note.Top), Value("LocationY", "101"))
            End Sub)
    End Sub

    <Fact>
    Public Sub ResizingANoteSetsItsSizeAndStoresIt()
        Run(Sub()
                Dim note = Pin(Of Form4)(2, "ねこ")
                ' For Form4, 大 gives 209 by 355 (level 3), 小 gives 137 by 233 (level 1) and 中
                ' gives 178 by 300 (level 2). 中 comes last so that every click changes the stored
                ' level away from the starting 2.
                note.大ToolStripMenuItem.PerformClick()
                Assert.Equal(New Size(209, 355), note.Size)
                Assert.Equal("3", Value("size", "101"))
                note.小ToolStripMenuItem.PerformClick()
                Assert.Equal(New Size(137, 233), note.Size)
                Assert.Equal("1", Value("size", "101"))
                note.中ToolStripMenuItem.PerformClick()
                Assert.Equal(New Size(178, 300), note.Size)
                Assert.Equal("2", Value("size", "101"))
            End Sub)
    End Sub

    <Fact>
    Public Sub ChangingTheFontTakesTheDialogsChoice()
        Run(Sub()
                Dim note = Pin(Of Form6)(4, "ねこ")
                ' The dialog opens with this font, and Answering presses OK, so Label1 takes the
                ' dialog's 20-point bold.
                note.FontDialog1.Font = New Font(FontFamily.GenericSerif, 20, FontStyle.Bold)
                Answering(Sub() note.フォントの変更ToolStripMenuItem.PerformClick(), "OK")
                Assert.Equal(20, note.Label1.Font.Size)
                Assert.True(note.Label1.Font.Bold)
            End Sub)
    End Sub

    <Fact>
    Public Sub PeelingANoteRemovesItsFileAndKeyAndLogsIt()
        Run(Sub()
                SetValue("log", "1")
                Dim note = Pin(Of Form7)(5, "はがすねこ")
                ' The check is EndsWith because the peeling entry is appended after the pin's
                ' entry, so the log ends with this note's text.
                note.この付箋を閉じるToolStripMenuItem.PerformClick()

                Assert.False(IO.File.Exists(texts & "\101.txt"))
                Assert.Null(Registry.CurrentUser.OpenSubKey(regPlace & "\101"))
                Assert.True(note.IsDisposed)
                Dim log = IO.File.ReadAllText(logFolder & "\log.txt", Sjis)
                Assert.Contains("終了日", log)
                Assert.EndsWith("はがすねこ" & vbCrLf, log)
            End Sub)
    End Sub
End Class
