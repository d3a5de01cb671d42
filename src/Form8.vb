''' <summary>
''' A borderless, skinned editor window for one note. On load it takes its shape from form1.bmp,
''' minimizes Form1, reads the note file named by editNumber into TextBox1 and Label1, and copies
''' the note's registry settings into its own text boxes and Form1's. MouseDown stores an anchor
''' point that MouseMove uses to drag the window. Button1 shows the form chosen by formName,
''' overwrites the note file, logs the change when logging is on and the text differs, clears
''' Form1's boxes and closes. Closing resets the module's editing flag to 0.
''' </summary>
Public Class Form8
    Private locationX As String
    Private locationY As String
    Private formName As String
    Private sizeName As String
    Private fileName As String
    ''' <summary>
    ''' True when the text being saved differs from the text loaded; only then is a log entry
    ''' written.
    ''' </summary>
    Private newmemo As Boolean
    ''' <summary>
    ''' Where the left button was pressed, in client coordinates; it is the anchor for dragging.
    ''' </summary>
    Private mousePoint As System.Drawing.Point

    Public Sub New()
        InitializeComponent()
        ' Wired here rather than with Handles, so mousePoint is set by each press before MouseMove
        ' reads it.
        AddHandler Me.MouseDown, AddressOf Form8_MouseDown
    End Sub

    Private Sub Form8_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        editing = 0
    End Sub
    Private Sub Form8_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then

            ' Moving by the offset from the anchor keeps the cursor on the same spot of the
            ' window: press at (10,5), move to (14,8), and the window shifts 4 right and 3 down.
            Me.Left += e.X - mousePoint.X
            Me.Top += e.Y - mousePoint.Y

        End If

    End Sub

    Private Sub Form8_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        mousePoint = New Point(e.X, e.Y)
    End Sub
    Private Sub Form8_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim LoadBmp As New Bitmap(Pictures & "\form1.bmp")
        ' The top-left pixel's colour is taken as the background, and it becomes the transparency
        ' key so the bitmap's outline sets the window's visible shape.
        Dim ctColor As Color = LoadBmp.GetPixel(0, 0)
        LoadBmp.MakeTransparent(ctColor)
        Me.BackgroundImage = LoadBmp
        Me.BackColor = ctColor
        Me.TransparencyKey = ctColor

        Form1.ShowInTaskbar = False
        Form1.WindowState = FormWindowState.Minimized

        fileName = texts & "\" & editNumber & ".txt"
        '開く。
        TextFile = New System.IO.StreamReader(fileName, System.Text.Encoding.GetEncoding(932))
        TextBox1.Text = TextFile.ReadToEnd
        ' Label1 keeps the text as loaded; Button1 compares against it and logs it as the before
        ' text.
        Label1.Text = TextBox1.Text
        TextFile.Close()
        Dim regkey2 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\dalrabex\" & editNumber, _
            False)
        If regkey2 Is Nothing Then


        Else
            ' CInt then CStr turns each stored value into plain integer text; a value that is not
            ' numeric makes CInt throw.
            TextBox2.Text = CStr(CInt(regkey2.GetValue("LocationX")))
            TextBox3.Text = CStr(CInt(regkey2.GetValue("LocationY")))
            TextBox4.Text = CStr(CInt(regkey2.GetValue("FormName")))
            TextBox5.Text = CStr(CInt(regkey2.GetValue("size")))
            locationX = TextBox2.Text
            locationY = TextBox3.Text
            formName = TextBox4.Text
            sizeName = TextBox5.Text
            ' Form1 gets the same settings, and Button1 clears them again before closing.
            Form1.TextBox2.Text = CStr(CInt(regkey2.GetValue("LocationX")))
            Form1.TextBox3.Text = CStr(CInt(regkey2.GetValue("LocationY")))
            Form1.TextBox4.Text = CStr(CInt(regkey2.GetValue("FormName")))
            Form1.TextBox5.Text = CStr(CInt(regkey2.GetValue("size")))
            regkey2.Close()
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim Form2 As New Form2
        Dim Form3 As New Form3
        Dim Form4 As New Form4
        Dim Form5 As New Form5
        Dim Form6 As New Form6
        Dim Form7 As New Form7


        Form1.TextBox1.Text = TextBox1.Text
        If TextBox1.Text = Label1.Text Then
            newmemo = False

        Else
            newmemo = True
        End If

        ' formName is a string compared with an integer, so VB compares them as numbers: "2" opens
        ' Form2, and a value outside 2 to 7 opens none of them.
        If formName = 2 Then
            Form2.Show()

        ElseIf formName = 3 Then
            Form3.Show()

        ElseIf formName = 4 Then
            Form4.Show()

        ElseIf formName = 5 Then
            Form5.Show()

        ElseIf formName = 6 Then
            Form6.Show()

        ElseIf formName = 7 Then
            Form7.Show()

        End If

        'ファイルに保存。
        fileName = texts & "\" & editNumber & ".txt"
        ' The old file goes only when the new text is saved, so closing without saving keeps it.
        IO.File.Delete(fileName)
        ' Code page 932 is used for writing, matching the encoding used when the file is read on
        ' load.
        Dim writer As New System.IO.StreamWriter(fileName, False, System.Text.Encoding.GetEncoding(932))
        writer.Write(TextBox1.Text)
        writer.Close()
        ' Entries are appended to log.txt in logFolder, each with the time and the note's text
        ' before and after the change.
        If Form1.ログをとるToolStripMenuItem.Checked = True And newmemo = True Then


            Dim logName As String
            Dim dt As DateTime
            logName = logFolder & "\log.txt"
            Dim writer1 As New System.IO.StreamWriter(logName, True, System.Text.Encoding.GetEncoding(932))
            dt = DateTime.Now
            writer1.Write(vbCrLf & "変更日")
            writer1.Write(dt.ToString & vbCrLf)
            writer1.Write("（変更前）" & vbCrLf & Label1.Text)
            writer1.Write(vbCrLf & "（変更後）" & vbCrLf & TextBox1.Text & vbCrLf)
            writer1.Close()
        Else


        End If

        ' Clears the note text and settings copied into Form1 on load, so they do not stay there
        ' after this window closes.
        Form1.TextBox1.Text = ""

        Form1.TextBox2.Text = ""
        Form1.TextBox3.Text = ""
        Form1.TextBox4.Text = ""
        Form1.TextBox5.Text = ""
        Me.Close()
    End Sub
End Class
