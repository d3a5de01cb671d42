' Runs a desktop sticky-note launcher that sits in the tray: the main window shows a cat picture
' and a text box, and Button1 saves the typed text to a numbered file under texts and opens one of
' Form2–Form7 as the note. The program's key under HKCU\Software carries shared state: "Visible"
' for single-instance signalling, "log" for the logging switch, "shutdownWay" for how the last run
' ended, and one subkey per note holding LocationX, LocationY, FormName and size. At start,
' Form1_Load stops a second instance, writes the logon Run entry and then walks the saved note
' files, renumbering each file and subkey pair from 101 upward and reopening its window. Closing
' records whether Windows itself shut the program down, and the next start uses that to decide
' between coming up hidden in the tray or showing the window. The two sets of cat menu items both
' drive the first set's check marks, which is the only state Button1_Click reads.
Imports Microsoft.Win32
Imports System.Text
Imports System.IO
Imports System.Security
Imports System.Runtime.InteropServices
Imports System.Net.Sockets
Imports System.Drawing
Imports System.Drawing.Imaging
''' <summary>
''' Main window; its fields mousePoint and loaded hold drag and start-up state, while noteNumber,
''' texts, logFolder, Pictures, regkey, fPath and regStart are used here as they stand.
''' </summary>
Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        ' MouseDown has no Handles clause, so it is wired here; without it mousePoint would stay
        ' at (0,0) and a drag would jump by the grab offset.
        AddHandler Me.MouseDown, AddressOf Form1_MouseDown
    End Sub

    ''' <summary>
    ''' Appends the names of the files in folder that match searchPattern to files, looking only in
    ''' that folder and not in its subfolders; the list passed in is extended, not replaced.
    ''' </summary>
    Public Sub GetAllFiles(ByVal folder As String, ByVal searchPattern As String, _
        ByRef files As ArrayList)
        Dim find As String()

        '指定されたフォルダにあるファイルの取得
        find = IO.Directory.GetFiles(folder, searchPattern)
        ' AddRange adds to whatever the list already holds, so calling this for several folders
        ' gathers all of them into one list.
        files.AddRange(find)
    End Sub


    ''' <summary>
    ''' Pins the typed text as a new note: numbers it, opens the window kind whose menu item is
    ''' checked, saves the text and optionally appends it to the log, then empties the box for the
    ''' next note.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        Dim date1 As DateTime
        ' One instance of every note form is built, but only the one matching the checked menu
        ' item is shown; if none of the six is checked no window opens, though the file is still
        ' written.
        Dim form2 As New Form2
        Dim form3 As New Form3
        Dim form4 As New Form4
        Dim form5 As New Form5
        Dim form6 As New Form6
        Dim form7 As New Form7
        Dim fileName As String


        ' noteNumber goes up before the file name is built, so each pinned note gets the next
        ' number. For example, 105 writes texts\105.txt.
        noteNumber = noteNumber + 1

        'メモ帳にテキストを記録する---------
        If 立つねこToolStripMenuItem.Checked = True Then    '立つねこ状態なら
            form2.Show()
        ElseIf メモねこToolStripMenuItem.Checked = True Then    'メモねこ状態なら
            form3.Show()
        ElseIf 灰色ねこToolStripMenuItem.Checked = True Then    '灰色ねこ状態なら
            form4.Show()
        ElseIf 寝るねこToolStripMenuItem.Checked = True Then    '寝るねこ状態なら
            form5.Show()
        ElseIf 半ねこToolStripMenuItem.Checked = True Then    '半ねこ状態なら
            form6.Show()
        ElseIf ねこなしToolStripMenuItem.Checked = True Then    'ねこなしならねこなし
            form7.Show()
        End If
        'ファイルパスを設定する
        fileName = texts & "\" & noteNumber & ".txt"

        '書き込むファイルが既に存在している場合は、上書きする
        'ファイルが存在しない場合は、ファイルを新規作成する
        Dim sw As New System.IO.StreamWriter(fileName, False, System.Text.Encoding.GetEncoding(932))

        ' The text is written with overwrite set to False above, so a file left over with the same
        ' number is replaced rather than appended to.
        sw.Write(TextBox1.Text)

        sw.Close()
        'メモ帳にテキストを記録する---------

        '記録の項目---------
        If ログをとるToolStripMenuItem.Checked = True Then
            Dim logName As String

            logName = logFolder & "\" & "log.txt"

            ' Passing True appends, so each pinned note adds a record to the end of log.txt and
            ' earlier records are kept.
            Dim swLog As New System.IO.StreamWriter(logName, True, System.Text.Encoding.GetEncoding(932))

            date1 = Date.Now()
            ' Each log record is a blank line, the label and timestamp on one line, and the note
            ' text on the next; for example a note "milk" adds CRLF, label+time, CRLF, "milk",
            ' CRLF.
            swLog.Write(vbCrLf & "開始日")

            swLog.Write(date1.ToString & vbCrLf)
            swLog.Write(TextBox1.Text & vbCrLf)

            swLog.Close()
        Else

        End If
        '記録の項目---------

        TextBox1.Clear()

    End Sub
    ''' <summary>
    ''' Runs on every close path, including the tray exit items; it clears the running flag and
    ''' records why the program closed so the next start can pick its mode.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim flagKey As Microsoft.Win32.RegistryKey
        Dim softkey As Microsoft.Win32.RegistryKey

        flagKey = Registry.CurrentUser.OpenSubKey("Software\dalrabex", True)
        ' Removing "Visible" tells a later instance's Load nothing is running; the False argument
        ' keeps a missing value from raising an error.
        flagKey.DeleteValue("Visible", False)

        NotifyIcon1.Dispose()
        ' The timer is stopped so Timer1_Tick cannot pop the window back up while it is closing.
        Timer1.Stop()

        softkey = Registry.CurrentUser.CreateSubKey("Software\dalrabex")

        ' Only a Windows shutdown stores 1; every other reason, listed or not, stores 0, so the
        ' next Load starts hidden in the tray only after the system shut down.
        Select Case e.CloseReason
            Case CloseReason.ApplicationExitCall
                softkey.SetValue("shutdownWay", CStr(0))

            Case CloseReason.FormOwnerClosing
                softkey.SetValue("shutdownWay", CStr(0))

            Case CloseReason.MdiFormClosing
                softkey.SetValue("shutdownWay", CStr(0))

            Case CloseReason.TaskManagerClosing
                softkey.SetValue("shutdownWay", CStr(0))

            Case CloseReason.UserClosing
                softkey.SetValue("shutdownWay", CStr(0))

            Case CloseReason.WindowsShutDown
                softkey.SetValue("shutdownWay", CStr(1))

            Case CloseReason.None
                softkey.SetValue("shutdownWay", CStr(0))

            Case Else
                softkey.SetValue("shutdownWay", CStr(0))

        End Select
    End Sub

    ''' <summary>
    ''' Moves the borderless window while the left button is held, keeping the grabbed point under
    ''' the cursor.
    ''' </summary>
    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then

            ' e.X and mousePoint are both client coordinates, so the difference is how far the
            ' cursor has moved since the last event; grabbing at (10,10) and moving to (15,12)
            ' shifts the form by 5 right and 2 down, after which the cursor is again at (10,10) in
            ' client terms.
            Me.Left = Me.Left + (e.X - mousePoint.X)
            Me.Top = Me.Top + (e.Y - mousePoint.Y)
        End If

    End Sub

    ''' <summary>
    ''' Remembers where inside the window the press happened, as the anchor Form1_MouseMove measures
    ''' against.
    ''' </summary>
    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        mousePoint = New Point(e.X, e.Y)
    End Sub

    ''' <summary>
    ''' Start-up: enforces a single instance, loads the logging switch, makes sure log.txt exists,
    ''' then restores saved notes either hidden in the tray or with the window shown, depending on
    ''' shutdownWay.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Mono raises Load again each time the window handle is made anew, as a change of
        ' ShowInTaskbar does; Windows raises it once, and the start must run once.
        If loaded Then Exit Sub
        loaded = True
        ' The tray icon shares ContextMenuStrip1, so its right-click menu offers the same items as
        ' the window.
        NotifyIcon1.ContextMenuStrip = ContextMenuStrip1
        '初期色々設定---------
        Dim shutdownWay As Integer
        Dim softKey As Microsoft.Win32.RegistryKey
        Dim processName As String
        Dim bmp As System.Drawing.Bitmap
        Dim runKey As Microsoft.Win32.RegistryKey
        Dim col As Color
        Dim fileName As String
        Dim subKeyNames() As String

        '多重起動しないようにチェック
        softKey = Registry.CurrentUser.CreateSubKey("Software\dalrabex", RegistryKeyPermissionCheck.Default)
        processName = System.Diagnostics.Process.GetCurrentProcess.ProcessName

        ' A count above one means another copy with this process name is already running; setting
        ' "Visible" to "0" is the signal that copy's Timer1_Tick picks up to show its window, and
        ' this copy then ends at once with End, so no further Load code or closing events run.
        If System.Diagnostics.Process.GetProcessesByName(processName).Length > 1 Then
            '0が起動前
            softKey.SetValue("Visible", "0")
            NotifyIcon1.Dispose()
            End  'End命令で終了する
        Else
            '1が起動中
            softKey.SetValue("Visible", "1")
        End If
        ' Polls every 500 ms for the "Visible" signal written by a second instance.
        Timer1.Interval = 500
        Timer1.Start()

        'ログを取るかどうか取得

        shutdownWay = softKey.GetValue("log")
        If shutdownWay = 0 Then
            ログをとるToolStripMenuItem.Checked = False
        Else
            ログをとるToolStripMenuItem.Checked = True
        End If

        'ログのファイル存在確認
        If System.IO.File.Exists(logFolder & "\" & "log.txt") Then
            'ファイルが存在しているときの処理
        Else
            'ファイルが存在していないときの処理
            System.IO.Directory.CreateDirectory(texts)
            ' Opening in append mode and closing at once only creates an empty log.txt, so later
            ' appends and the "view log" item have a file to work with.
            Dim sw2 As New StreamWriter(logFolder & "\" & "log.txt", True, System.Text.Encoding.GetEncoding("Shift_Jis"))
            sw2.Close()
        End If
        '正常終了でない場合shutdownway=1になる
        shutdownWay = regkey.GetValue("shutdownWay")

        ' 1 means the last run ended with a Windows shutdown, so this branch restores the notes
        ' and then hides the window to the tray; the Else branch does the same restore with the
        ' window shown.
        If shutdownWay = 1 Then
            'よーい5秒前なら
            ' fPath becomes the application folder with a trailing "\".
            fPath = My.Application.Info.DirectoryPath
            fPath = fPath & "\"
            Label2.Text = fPath

            ' The top-left pixel's color becomes the transparency key, so every pixel of that
            ' color in form1.bmp is see-through and the window takes the outline of the picture.
            bmp = New System.Drawing.Bitmap(Pictures & "\" & "form1.bmp")
            col = bmp.GetPixel(0, 0)
            bmp.MakeTransparent(col)
            Me.BackgroundImage = bmp
            Me.BackColor = col
            Me.TransparencyKey = col

            ' Writing the program's path under the per-user Run key makes Windows start it at
            ' logon; it is rewritten on each start so it follows the folder the program currently
            ' runs from.
            runKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
            regStart = fPath & "dalrabex.exe"
            'キーを設定
            runKey.SetValue("dalrabex", regStart)

            'サブキー名の配列を取得
            subKeyNames = regkey.GetSubKeyNames()

            '取得でいたサブキーをListBox2に配列格納
            For Each keyName As String In subKeyNames
                ' ListBox2 holds the note subkey names in the order GetSubKeyNames returns them;
                ' entry i is paired with file i in ListBox1 below.
                ListBox2.Items.Add(keyName)
            Next

            'リストボックスの中に入った文字列を書き出す
            If System.IO.Directory.Exists(texts) Then
                ' All files under texts, subfolders included, are taken as saved notes.
                Dim arr() As String = IO.Directory.GetFiles(texts, _
                    "*", IO.SearchOption.AllDirectories)
                ListBox1.Items.AddRange(arr)

                '終了時の状態に戻す---------
                Dim count, i As Integer
                Dim form2 As Form2
                Dim form3 As Form3
                Dim form4 As Form4
                Dim form5 As Form5
                Dim form6 As Form6
                Dim form7 As Form7
                Dim notePath As String
                Dim sr As System.IO.StreamReader
                Dim subKeyName As String
                Dim registryKey As Microsoft.Win32.RegistryKey
                count = ListBox1.Items.Count
                ' Each file is read, its paired subkey's values are copied, the old file and
                ' subkey are deleted, and both are written again under the number 100+i+1, so the
                ' notes come out numbered 101, 102, ... in list order.
                For i = 0 To count - 1

                    ' New form instances are made on every pass so each restored note gets its own
                    ' window.
                    form2 = New Form2
                    form3 = New Form3
                    form4 = New Form4
                    form5 = New Form5
                    form6 = New Form6
                    form7 = New Form7

                    '書き出していく
                    'テキストデータを書き込む
                    'textから削除してから書き込む

                    notePath = ListBox1.Items(i)

                    'ファイルが存在あるか確認
                    If Not System.IO.File.Exists(notePath) Then
                        ' A missing file ends the whole Load here, so notes later in the list are
                        ' not restored in this run.
                        Exit Sub
                    End If

                    '既に存在しているファイルは削除
                    sr = New System.IO.StreamReader(notePath, System.Text.Encoding.GetEncoding(932))

                    ' TextBox1 holds the note text between the read and the rewrite, both in code
                    ' page 932.
                    TextBox1.Text = sr.ReadToEnd()
                    sr.Close()


                    'レジストリデータを書きこむ
                    'レジストリから削除してから書き込む


                    'レジストリから削除する
                    Try
                        ' Asking for an index past the last subkey throws; the fallback name "0"
                        ' then makes OpenSubKey below return Nothing for that file, and the file
                        ' is skipped.
                        subKeyName = ListBox2.Items(i)
                    Catch ex As Exception
                        subKeyName = CStr(0)
                    End Try

                    '読み込みが可能かどうか調べる
                    registryKey = Registry.CurrentUser.OpenSubKey( _
                        "Software\dalrabex" & "\" & subKeyName, False)

                    ' The number is taken first, so a new note is numbered past one without a
                    ' subkey.
                    noteNumber = i + 1 + 100

                    'サブキーがない時は終了
                    ' A note without a subkey keeps its file and shows no window; the rest go on.
                    If registryKey Is Nothing Then
                        Continue For
                    End If

                    ' The text is already held in TextBox1, so removing the old file before
                    ' writing the new number loses nothing, even when the old and new names are
                    ' the same.
                    System.IO.File.Delete(notePath)

                    ' CInt turns the stored strings into numbers, giving 0 for a missing value and
                    ' throwing for text that is not a number; the textboxes then hold them as
                    ' digit strings.
                    TextBox2.Text = CInt(registryKey.GetValue("LocationX"))
                    TextBox3.Text = CInt(registryKey.GetValue("LocationY"))

                    ' FormName is the 2–7 number set from Label4 by the cat menu items; any other
                    ' value, such as 0 when it is missing, matches no branch below, so no window
                    ' opens but the note is still renumbered.
                    TextBox4.Text = CInt(registryKey.GetValue("FormName"))
                    TextBox5.Text = CInt(registryKey.GetValue("size"))

                    Dim lox As String
                    Dim loy As String
                    Dim form As String
                    Dim sizeControl As String

                    ' The values are copied into locals before the subkey is deleted below; with
                    ' the old and new numbers equal, say subkey "101" at i=0, the key is deleted
                    ' and rebuilt with the same four values.
                    lox = TextBox2.Text
                    loy = TextBox3.Text
                    form = TextBox4.Text
                    sizeControl = TextBox5.Text

                    'newform

                    If form = 2 Then
                        form2.Show()
                    ElseIf form = 3 Then
                        form3.Show()
                    ElseIf form = 4 Then
                        form4.Show()
                    ElseIf form = 5 Then
                        form5.Show()
                    ElseIf form = 6 Then
                        form6.Show()
                    ElseIf form = 7 Then
                        form7.Show()
                    End If

                    ' The old subkey tree is removed before the new one is created, so the note is
                    ' not left under two numbers.
                    Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree( _
                        "Software\dalrabex" & "\" & subKeyName)


                    '書き込むファイルのパスをセット
                    fileName = texts & "\" & noteNumber & ".txt"

                    '書き込むファイルが既に存在している場合は、上書き
                    'する。ファイルが存在しない場合は、ファイルを新規
                    '作成する
                    Dim sw2 As New System.IO.StreamWriter(fileName, _
                        False, System.Text.Encoding.GetEncoding(932))

                    sw2.Write(TextBox1.Text)

                    sw2.Close()

                    'レジストリ書き込みセクション
                    Dim registryKey2 As Microsoft.Win32.RegistryKey
                    ' The new subkey is named by noteNumber, matching the file name written just
                    ' above, so the file and the subkey share one number again.
                    registryKey2 = Registry.CurrentUser.CreateSubKey( _
                        "Software\dalrabex" & "\" & noteNumber, _
                        RegistryKeyPermissionCheck.Default)
                    'キーを設定
                    registryKey2.SetValue("LocationX", lox)
                    registryKey2.SetValue("LocationY", loy)
                    registryKey2.SetValue("FormName", form)
                    registryKey2.SetValue("size", sizeControl)

                    ' Clearing all five boxes keeps one note's text or position from carrying into
                    ' the next pass.
                    TextBox1.Clear()
                    TextBox2.Clear()
                    TextBox3.Clear()
                    TextBox4.Clear()
                    TextBox5.Clear()

                Next

                '終了時の状態に戻す---------

            Else
                System.IO.Directory.CreateDirectory(texts)

            End If
            'タスクトレイで消す
            Me.ShowInTaskbar = False
            ' Minimizing with ShowInTaskbar off leaves the tray icon as the only way back in.
            Me.WindowState = FormWindowState.Minimized
        Else
            'よーい52秒始まる
            fPath = My.Application.Info.DirectoryPath
            fPath = fPath & "\"
            Label2.Text = fPath

            bmp = New System.Drawing.Bitmap(Pictures & "\" & "form1.bmp")
            col = bmp.GetPixel(0, 0)
            bmp.MakeTransparent(col)
            Me.BackgroundImage = bmp
            Me.BackColor = col
            Me.TransparencyKey = col

            ' Unlike the shutdown branch, the window is shown before the notes are restored, and
            ' it stays visible afterwards.
            Me.Show()

            runKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
            regStart = fPath & "dalrabex.exe"
            'キーを設定
            runKey.SetValue("dalrabex", regStart)

            'サブキー名の配列を取得
            subKeyNames = regkey.GetSubKeyNames()

            '取得でいたサブキーをListBox2に配列格納
            For Each keyName As String In subKeyNames
                ListBox2.Items.Add(keyName)
            Next

            'リストボックスの中に入った文字列を書き出す
            If System.IO.Directory.Exists(texts) Then
                Dim arr() As String = IO.Directory.GetFiles(texts, _
                    "*", IO.SearchOption.AllDirectories)
                ' From here on the steps match the shutdown branch above: files are paired with
                ' subkeys by index and renumbered from 101.
                ListBox1.Items.AddRange(arr)

                '終了時の状態に戻す---------
                Dim count, i As Integer
                Dim form2 As Form2
                Dim form3 As Form3
                Dim form4 As Form4
                Dim form5 As Form5
                Dim form6 As Form6
                Dim form7 As Form7
                Dim notePath As String
                Dim sr As System.IO.StreamReader
                Dim subKeyName As String
                Dim registryKey As Microsoft.Win32.RegistryKey
                count = ListBox1.Items.Count
                For i = 0 To count - 1

                    '書き出していく
                    'テキストデータを書き込む
                    'textから削除してから書き込む
                    form2 = New Form2
                    form3 = New Form3
                    form4 = New Form4
                    form5 = New Form5
                    form6 = New Form6
                    form7 = New Form7

                    notePath = ListBox1.Items(i)

                    'ファイルが存在あるか確認
                    If Not System.IO.File.Exists(notePath) Then
                        Exit Sub
                    End If

                    '既に存在しているファイルは削除
                    sr = New System.IO.StreamReader(notePath, System.Text.Encoding.GetEncoding(932))

                    TextBox1.Text = sr.ReadToEnd()
                    sr.Close()


                    'レジストリデータを書きこむ
                    'レジストリから削除してから書き込む


                    'レジストリから削除する
                    Try
                        subKeyName = ListBox2.Items(i)
                    Catch ex As Exception
                        subKeyName = CStr(0)
                    End Try

                    '読み込みが可能かどうか調べる
                    registryKey = Registry.CurrentUser.OpenSubKey( _
                        "Software\dalrabex" & "\" & subKeyName, False)

                    ' Taken before the Nothing check, as in the branch above, so numbering stays
                    ' tied to the position in the list.
                    noteNumber = i + 1 + 100

                    'サブキーがない時は終了
                    If registryKey Is Nothing Then
                        Continue For
                    End If

                    System.IO.File.Delete(notePath)

                    TextBox2.Text = CInt(registryKey.GetValue("LocationX"))
                    TextBox3.Text = CInt(registryKey.GetValue("LocationY"))

                    TextBox4.Text = CInt(registryKey.GetValue("FormName"))
                    TextBox5.Text = CInt(registryKey.GetValue("size"))

                    Dim lox As String
                    Dim loy As String
                    Dim form As String
                    Dim sizeControl As String

                    lox = TextBox2.Text
                    loy = TextBox3.Text
                    form = TextBox4.Text
                    sizeControl = TextBox5.Text

                    'newform

                    If form = 2 Then
                        form2.Show()
                    ElseIf form = 3 Then
                        form3.Show()
                    ElseIf form = 4 Then
                        form4.Show()
                    ElseIf form = 5 Then
                        form5.Show()
                    ElseIf form = 6 Then
                        form6.Show()
                    ElseIf form = 7 Then
                        form7.Show()
                    End If

                    ' Same rebuild as above: old subkey removed, then recreated under the new
                    ' number with the values copied into locals.
                    Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree( _
                        "Software\dalrabex" & "\" & subKeyName)


                    '書き込むファイルのパスをセット
                    fileName = texts & "\" & noteNumber & ".txt"

                    '書き込むファイルが既に存在している場合は、上書き
                    'する。ファイルが存在しない場合は、ファイルを新規
                    '作成する
                    Dim sw2 As New System.IO.StreamWriter(fileName, _
                        False, System.Text.Encoding.GetEncoding(932))

                    sw2.Write(TextBox1.Text)

                    sw2.Close()

                    'レジストリ書き込みセクション
                    Dim registryKey2 As Microsoft.Win32.RegistryKey
                    registryKey2 = Registry.CurrentUser.CreateSubKey( _
                        "Software\dalrabex" & "\" & noteNumber, _
                        RegistryKeyPermissionCheck.Default)
                    'キーを設定
                    registryKey2.SetValue("LocationX", lox)
                    registryKey2.SetValue("LocationY", loy)
                    registryKey2.SetValue("FormName", form)
                    registryKey2.SetValue("size", sizeControl)

                    TextBox1.Clear()
                    TextBox2.Clear()
                    TextBox3.Clear()
                    TextBox4.Clear()
                    TextBox5.Clear()

                Next

            Else
                System.IO.Directory.CreateDirectory(texts)

            End If

        End If

    End Sub


    ''' <summary>
    ''' Cursor position inside the window at the last mouse press, in client coordinates; read by
    ''' Form1_MouseMove.
    ''' </summary>
    Private mousePoint As System.Drawing.Point
    ''' <summary>
    ''' Set by the first Form1_Load so any later Load event returns at once.
    ''' </summary>
    Private loaded As Boolean

    ''' <summary>
    ''' Each cat item leaves exactly one of the six first-set items checked, which is what
    ''' Button1_Click reads, and sets Label4 to the matching form number.
    ''' </summary>
    Private Sub 立つねこToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 立つねこToolStripMenuItem.Click
        立つねこToolStripMenuItem.Checked = True
        メモねこToolStripMenuItem.Checked = False
        灰色ねこToolStripMenuItem.Checked = False
        寝るねこToolStripMenuItem.Checked = False
        半ねこToolStripMenuItem.Checked = False
        ねこなしToolStripMenuItem.Checked = False

        ' The numbers 2–7 match Form2–Form7 and the "FormName" values read at restore.
        Label4.Text = CStr(2)

        ' The six pictures share a bottom-right corner: 372+52 = 424 and 178+75 = 253, as for
        ' every size/location pair in these handlers, so a cat of any size stands on the same
        ' spot.
        PictureBox1.Size = New System.Drawing.Size(52, 75)
        PictureBox1.Location = New System.Drawing.Point(372, 178)
        ' The old image is disposed before the new file is loaded so its memory and file handle
        ' are released; PictureBox1 must already hold an image, because Dispose is called on it.
        PictureBox1.Image.Dispose()
        PictureBox1.Image = System.Drawing.Image.FromFile(Pictures & "\" & "form2-1.bmp")
    End Sub

    ''' <summary>
    ''' Same pattern as the standing cat: one check, form number 3, and the 77×81 picture placed so
    ''' its corner stays at (424, 253).
    ''' </summary>
    Private Sub メモねこToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メモねこToolStripMenuItem.Click
        立つねこToolStripMenuItem.Checked = False
        メモねこToolStripMenuItem.Checked = True
        灰色ねこToolStripMenuItem.Checked = False
        寝るねこToolStripMenuItem.Checked = False
        半ねこToolStripMenuItem.Checked = False
        ねこなしToolStripMenuItem.Checked = False

        Label4.Text = CStr(3)

        PictureBox1.Size = New System.Drawing.Size(77, 81)
        PictureBox1.Location = New System.Drawing.Point(347, 172)
        PictureBox1.Image.Dispose()
        PictureBox1.Image = System.Drawing.Image.FromFile(Pictures & "\" & "form3-1.bmp")
    End Sub

    Private Sub 灰色ねこToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 灰色ねこToolStripMenuItem.Click
        立つねこToolStripMenuItem.Checked = False
        メモねこToolStripMenuItem.Checked = False
        灰色ねこToolStripMenuItem.Checked = True
        寝るねこToolStripMenuItem.Checked = False
        半ねこToolStripMenuItem.Checked = False
        ねこなしToolStripMenuItem.Checked = False

        Label4.Text = CStr(4)

        PictureBox1.Size = New System.Drawing.Size(52, 75)
        PictureBox1.Location = New System.Drawing.Point(372, 178)
        PictureBox1.Image.Dispose()
        PictureBox1.Image = System.Drawing.Image.FromFile(Pictures & "\" & "form4-1.bmp")
    End Sub

    Private Sub 寝るねこToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 寝るねこToolStripMenuItem.Click
        立つねこToolStripMenuItem.Checked = False
        メモねこToolStripMenuItem.Checked = False
        灰色ねこToolStripMenuItem.Checked = False
        寝るねこToolStripMenuItem.Checked = True
        半ねこToolStripMenuItem.Checked = False
        ねこなしToolStripMenuItem.Checked = False

        Label4.Text = CStr(5)

        PictureBox1.Size = New System.Drawing.Size(102, 63)
        PictureBox1.Location = New System.Drawing.Point(322, 190)
        PictureBox1.Image.Dispose()
        PictureBox1.Image = System.Drawing.Image.FromFile(Pictures & "\" & "form5-1.bmp")
    End Sub

    Private Sub 半ねこToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 半ねこToolStripMenuItem.Click
        立つねこToolStripMenuItem.Checked = False
        メモねこToolStripMenuItem.Checked = False
        灰色ねこToolStripMenuItem.Checked = False
        寝るねこToolStripMenuItem.Checked = False
        半ねこToolStripMenuItem.Checked = True
        ねこなしToolStripMenuItem.Checked = False

        Label4.Text = CStr(6)

        PictureBox1.Size = New System.Drawing.Size(77, 66)
        PictureBox1.Location = New System.Drawing.Point(347, 187)
        PictureBox1.Image.Dispose()
        PictureBox1.Image = System.Drawing.Image.FromFile(Pictures & "\" & "form6-1.bmp")

    End Sub

    Private Sub ねこなしToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ねこなしToolStripMenuItem.Click
        立つねこToolStripMenuItem.Checked = False
        メモねこToolStripMenuItem.Checked = False
        灰色ねこToolStripMenuItem.Checked = False
        寝るねこToolStripMenuItem.Checked = False
        半ねこToolStripMenuItem.Checked = False
        ねこなしToolStripMenuItem.Checked = True

        Label4.Text = CStr(7)

        PictureBox1.Size = New System.Drawing.Size(52, 75)
        PictureBox1.Location = New System.Drawing.Point(372, 178)
        PictureBox1.Image.Dispose()
        PictureBox1.Image = System.Drawing.Image.FromFile(Pictures & "\" & "form7-1.bmp")
    End Sub

    ''' <summary>
    ''' Disposing the tray icon first removes it from the tray; Close then runs Form1_FormClosing,
    ''' which records the shutdown reason.
    ''' </summary>
    Private Sub 付箋を終了するToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 付箋を終了するToolStripMenuItem1.Click
        NotifyIcon1.Dispose()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Restores the window from the tray; all the show and hide handlers change WindowState and
    ''' ShowInTaskbar together.
    ''' </summary>
    Private Sub 付箋を開くToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 付箋を開くToolStripMenuItem.Click

        WindowState = FormWindowState.Normal
        ShowInTaskbar = True

    End Sub

    ''' <summary>
    ''' Hides to the tray the same way start-up does after a Windows shutdown.
    ''' </summary>
    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        ShowInTaskbar = False
        WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Lets a second instance reach this one: when it finds "Visible" at 0, it shows the window and
    ''' sets the flag back to 1 so the signal acts only once.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim softKey As Microsoft.Win32.RegistryKey
        Dim visibleValue As Integer
        softKey = Registry.CurrentUser.CreateSubKey("Software\dalrabex", RegistryKeyPermissionCheck.Default)

        ' The stored "0" or "1" converts to an Integer; a missing value also becomes 0, which
        ' shows the window and re-creates the flag.
        visibleValue = softKey.GetValue("Visible")

        If visibleValue = 0 Then
            WindowState = FormWindowState.Normal
            ShowInTaskbar = True
            softKey.SetValue("Visible", "1")
        Else

        End If
        ' The key is opened on every tick, so it is closed here each time rather than left open.
        softKey.Close()

    End Sub

    ''' <summary>
    ''' A single or double click on the tray icon both bring the window back in the same way.
    ''' </summary>
    Private Sub NotifyIcon1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.Click
        WindowState = FormWindowState.Normal
        ShowInTaskbar = True
    End Sub

    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        WindowState = FormWindowState.Normal
        ShowInTaskbar = True
    End Sub

    ''' <summary>
    ''' Hides to the tray without closing; notes and the timer stay alive.
    ''' </summary>
    Private Sub 閉じるToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 閉じるToolStripMenuItem.Click
        ShowInTaskbar = False
        WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Same as the other exit item: remove the tray icon, then close, which runs Form1_FormClosing.
    ''' </summary>
    Private Sub すべて終了させるToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles すべて終了させるToolStripMenuItem.Click
        NotifyIcon1.Dispose()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Flips the logging check mark and stores "1" or "0" under "log" so the next Form1_Load starts
    ''' with the same setting; Button1_Click reads the check mark for each note.
    ''' </summary>
    Private Sub ログをとるToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ログをとるToolStripMenuItem.Click
        Dim softKey As Microsoft.Win32.RegistryKey
        softKey = Registry.CurrentUser.CreateSubKey("Software\dalrabex", RegistryKeyPermissionCheck.Default)
        '大文字小文字の違いに注意
        If ログをとるToolStripMenuItem.Checked = True Then
            ログをとるToolStripMenuItem.Checked = False
            softKey.SetValue("log", "0")
        ElseIf ログをとるToolStripMenuItem.Checked = False Then
            ログをとるToolStripMenuItem.Checked = True
            softKey.SetValue("log", "1")
        Else
            softKey.SetValue("log", "1")
        End If
    End Sub

    ''' <summary>
    ''' Hands log.txt to the shell with the "open" verb, so it opens in whatever program the system
    ''' has registered for .txt files.
    ''' </summary>
    Private Sub ログを見るToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ログを見るToolStripMenuItem1.Click
        Dim pStartInfo As New System.Diagnostics.ProcessStartInfo()
        pStartInfo.FileName = logFolder & "\" & "log.txt"
        pStartInfo.Verb = "open"

        '開く
        System.Diagnostics.Process.Start(pStartInfo)
    End Sub

    Private Sub ログのクリアToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ログのクリアToolStripMenuItem.Click
        Dim result As DialogResult = MessageBox.Show("本当にログをクリアしますか？", "dalrabex", _
                                                MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = Windows.Forms.DialogResult.Yes Then
            Dim logName As String
            logName = logFolder & "\" & "log.txt"
            'メモ帳にテキストを記録する---------
            Dim sw As New System.IO.StreamWriter(logName, False, System.Text.Encoding.GetEncoding(932))

            ' Opening with append off and writing nothing leaves log.txt empty rather than
            ' deleting it, so the file still exists for later appends.
            sw.Write("")

            sw.Close()
            MsgBox("クリアしました。")
        Else
            MsgBox("キャンセルしました。")
        End If

    End Sub

    ''' <summary>
    ''' Copies log.txt into a folder the user chooses, asking first when a log.txt is already there;
    ''' the copy overwrites only after the user agrees.
    ''' </summary>
    Private Sub ログを他の場所に保存ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ログを他の場所に保存ToolStripMenuItem.Click
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            If File.Exists(FolderBrowserDialog1.SelectedPath + "\" + "log.txt") Then
                Dim result As DialogResult = MessageBox.Show("同名のファイルが存在します。上書きしますか？", "dalrabex", _
                                                MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If result = Windows.Forms.DialogResult.Yes Then
                    File.Copy(logFolder & "\" & "log.txt", FolderBrowserDialog1.SelectedPath + "\" + "log.txt", True)
                    MsgBox("保存しました。")
                Else
                    MsgBox("キャンセルされました。")
                End If
            Else
                ' With no file of that name at the target, the overwrite flag does nothing, and
                ' the copy simply creates it.
                File.Copy(logFolder & "\" & "log.txt", FolderBrowserDialog1.SelectedPath + "\" + "log.txt", True)
                MsgBox("保存しました。")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clicking the cat opens the second cat menu beside Label5.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ContextMenuStrip2.Show(Label5, Label5.Location)
    End Sub

    ''' <summary>
    ''' Second-menu twin of the standing cat item: it sets the check marks of the first menu's
    ''' items, not its own, so Button1_Click sees the choice.
    ''' </summary>
    Private Sub 立つねこToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 立つねこToolStripMenuItem1.Click
        立つねこToolStripMenuItem.Checked = True
        メモねこToolStripMenuItem.Checked = False
        灰色ねこToolStripMenuItem.Checked = False
        寝るねこToolStripMenuItem.Checked = False
        半ねこToolStripMenuItem.Checked = False
        ねこなしToolStripMenuItem.Checked = False

        Label4.Text = CStr(2)

        PictureBox1.Size = New System.Drawing.Size(52, 75)
        PictureBox1.Location = New System.Drawing.Point(372, 178)
        PictureBox1.Image.Dispose()
        PictureBox1.Image = System.Drawing.Image.FromFile(Pictures & "\" & "form2-1.bmp")
    End Sub

    Private Sub メモネコToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メモネコToolStripMenuItem.Click
        立つねこToolStripMenuItem.Checked = False
        メモねこToolStripMenuItem.Checked = True
        灰色ねこToolStripMenuItem.Checked = False
        寝るねこToolStripMenuItem.Checked = False
        半ねこToolStripMenuItem.Checked = False
        ねこなしToolStripMenuItem.Checked = False

        Label4.Text = CStr(3)

        PictureBox1.Size = New System.Drawing.Size(77, 81)
        PictureBox1.Location = New System.Drawing.Point(347, 172)
        PictureBox1.Image.Dispose()
        PictureBox1.Image = System.Drawing.Image.FromFile(Pictures & "\" & "form3-1.bmp")
    End Sub

    Private Sub 灰色ねこToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 灰色ねこToolStripMenuItem1.Click
        立つねこToolStripMenuItem.Checked = False
        メモねこToolStripMenuItem.Checked = False
        灰色ねこToolStripMenuItem.Checked = True
        寝るねこToolStripMenuItem.Checked = False
        半ねこToolStripMenuItem.Checked = False
        ねこなしToolStripMenuItem.Checked = False

        Label4.Text = CStr(4)

        PictureBox1.Size = New System.Drawing.Size(52, 75)
        PictureBox1.Location = New System.Drawing.Point(372, 178)
        PictureBox1.Image.Dispose()
        PictureBox1.Image = System.Drawing.Image.FromFile(Pictures & "\" & "form4-1.bmp")
    End Sub

    Private Sub 寝るねこToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 寝るねこToolStripMenuItem1.Click
        立つねこToolStripMenuItem.Checked = False
        メモねこToolStripMenuItem.Checked = False
        灰色ねこToolStripMenuItem.Checked = False
        寝るねこToolStripMenuItem.Checked = True
        半ねこToolStripMenuItem.Checked = False
        ねこなしToolStripMenuItem.Checked = False

        Label4.Text = CStr(5)

        PictureBox1.Size = New System.Drawing.Size(102, 63)
        PictureBox1.Location = New System.Drawing.Point(322, 190)
        PictureBox1.Image.Dispose()
        PictureBox1.Image = System.Drawing.Image.FromFile(Pictures & "\" & "form5-1.bmp")
    End Sub

    Private Sub 半ねこToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 半ねこToolStripMenuItem1.Click
        立つねこToolStripMenuItem.Checked = False
        メモねこToolStripMenuItem.Checked = False
        灰色ねこToolStripMenuItem.Checked = False
        寝るねこToolStripMenuItem.Checked = False
        半ねこToolStripMenuItem.Checked = True
        ねこなしToolStripMenuItem.Checked = False

        Label4.Text = CStr(6)

        PictureBox1.Size = New System.Drawing.Size(77, 66)
        PictureBox1.Location = New System.Drawing.Point(347, 187)
        PictureBox1.Image.Dispose()
        PictureBox1.Image = System.Drawing.Image.FromFile(Pictures & "\" & "form6-1.bmp")
    End Sub

    Private Sub ねこなしToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ねこなしToolStripMenuItem1.Click
        立つねこToolStripMenuItem.Checked = False
        メモねこToolStripMenuItem.Checked = False
        灰色ねこToolStripMenuItem.Checked = False
        寝るねこToolStripMenuItem.Checked = False
        半ねこToolStripMenuItem.Checked = False
        ねこなしToolStripMenuItem.Checked = True

        Label4.Text = CStr(7)

        PictureBox1.Size = New System.Drawing.Size(52, 75)
        PictureBox1.Location = New System.Drawing.Point(372, 178)
        PictureBox1.Image.Dispose()
        PictureBox1.Image = System.Drawing.Image.FromFile(Pictures & "\" & "form7-1.bmp")
    End Sub

    ''' <summary>
    ''' Each of these items passes a web address to the shell, which opens it in the default
    ''' browser.
    ''' </summary>
    Private Sub 楽天ショップToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 楽天ショップToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://shop.example/")
    End Sub

    Private Sub lanvenixでその他のソフトをみるToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lanvenixでその他のソフトをみるToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://company.example/")
    End Sub

    Private Sub 作者のその他のソフトを見るToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 作者のその他のソフトを見るToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://catalog.example/")
    End Sub

    Private Sub 立山に行こうToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 立山に行こうToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://local-guide.example/")
    End Sub

    Private Sub 作者のページToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 作者のページToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://blog.example/")
    End Sub
End Class
