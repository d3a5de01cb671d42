Public Class NoteTests
    Private Shared ReadOnly Sjis As Text.Encoding = Text.Encoding.GetEncoding(932)

    Public Shared ReadOnly Property Cats As TheoryData(Of Integer, Type)
        Get
            Return New TheoryData(Of Integer, Type) From {
                {0, GetType(Form2)}, {1, GetType(Form3)}, {2, GetType(Form4)},
                {3, GetType(Form5)}, {4, GetType(Form6)}, {5, GetType(Form7)}}
        End Get
    End Property

    <Theory, MemberData(NameOf(Cats))>
    Public Sub PinOpensTheCatsNoteAndStoresIt(cat As Integer, form As Type)
        Run(Sub()
                SetValue("log", "1")
                Main.Show()
                Main.編集ToolStripMenuItem.DropDownItems(cat).PerformClick()
                Main.TextBox1.Text = "ねこのメモ"
                Main.Button1.PerformClick()
                Pump()

                Dim note = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.GetType() Is form)
                Assert.True(note.Visible)
                Assert.Equal("ねこのメモ", note.Controls("Label1").Text)
                Assert.Equal("ねこのメモ", IO.File.ReadAllText(texts & "\101.txt", Sjis))
                Assert.Equal("2", Value("size", "101"))
                Assert.Equal(CStr(cat + 2), Value("FormName", "101"))
                Assert.Equal(CStr(note.Left), Value("LocationX", "101"))
                Assert.Equal(CStr(note.Top), Value("LocationY", "101"))
                Dim log = IO.File.ReadAllText(loglog & "\log.txt", Sjis)
                Assert.Contains("開始日", log)
                Assert.Contains("ねこのメモ" & vbCrLf, log)
                Assert.Equal("", Main.TextBox1.Text)
            End Sub)
    End Sub
End Class
