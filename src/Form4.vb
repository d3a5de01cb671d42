' Shows one note as a window shaped by a bitmap and attached to the desktop, and keeps its state
' in a registry subkey under the current user named after the note's id. Load picks the id, copies
' the text from Form1, applies one of three sizes, restores the saved position and attaches the
' window to the desktop. Dragging, resizing and loading write size, position and form kind to that
' subkey. Deleting removes the note's text file and the whole subkey. Editing passes the id to
' Form8 through shared variables and closes this note.
Imports System.Runtime.InteropServices

Public Class Form4

    ''' <summary>
    ''' Each handler opens this key with CreateSubKey and closes it before returning, so no key
    ''' stays open between events.
    ''' </summary>
    Private reg As Microsoft.Win32.RegistryKey

    ''' <summary>
    ''' Win32 lookup of a top-level window by class name or title; passing Nothing for one argument
    ''' matches on the other alone.
    ''' </summary>
    <DllImport("USER32.DLL", EntryPoint:="FindWindow", CharSet:=CharSet.Auto)>
    Private Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    End Function

    ''' <summary>
    ''' Reparents this window so it becomes a child of hWndNewParent and is drawn inside it; Load
    ''' uses it to embed the note in a desktop window.
    ''' </summary>
    <DllImport("USER32.DLL", EntryPoint:="SetParent", CharSet:=CharSet.Auto)>
    Private Shared Function SetParent(ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr) As IntPtr
    End Function

    '付箋編集
    Private Sub Form4_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick

        ' editing = 1 and editNumber carry this note's id to the editor. The note closes right after
        ' the editor opens.
        Dim frm As New Form8()
        editing = 1
        editNumber = Label2.Text
        frm.Show()
        Me.Close()

    End Sub

    '付箋ロード
    Private Sub Form4_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' editing is 1 when coming back from editing, so the note keeps the id held in editNumber;
        ' otherwise it takes the id in noteNumber. Label2 must be set before anything else, because
        ' the registry key and the text file are both named after it.
        If editing = 1 Then
            Label2.Text = editNumber
        Else
            Label2.Text = noteNumber
        End If

        ' The text is copied from Form1's TextBox1, so that box must hold this note's text before
        ' the form is shown.
        Label1.Text = Form1.TextBox1.Text


        'レジストリ作成
        If Form1.TextBox5.Text = "" Or Form1.TextBox5.Text = "2" Then
            ' An empty size value or "2" gives the medium note, "1" the small one and "3" the
            ' large one. Any other value keeps the designer image and size and writes no size
            ' value.
            Dim bmp As New Bitmap(Pictures + "\form4-2.bmp")
            ' The top-left pixel is taken as the backdrop colour. Using it as both BackColor and
            ' TransparencyKey makes that area see-through, so only the note shape shows and clicks
            ' there pass through.
            Dim ck As Color = bmp.GetPixel(0, 0)
            bmp.MakeTransparent(ck)
            Me.Size = New Size(178, 300)
            Me.BackgroundImage = bmp
            Label1.Size = New Size(89, 97)
            Label1.Location = New Point(34, 132)
            Me.BackColor = ck
            Me.TransparencyKey = ck

            ' CreateSubKey opens the subkey if it already exists, so reloading a note just
            ' rewrites its size value.
            reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\dalrabex\" &
                                         Label2.Text)

            reg.SetValue("size", "2")
            reg.Close()

        ElseIf Form1.TextBox5.Text = "1" Then
            Dim bmp As New Bitmap(Pictures + "\form4-1.bmp")
            Dim ck As Color = bmp.GetPixel(0, 0)
            bmp.MakeTransparent(ck)
            Me.Size = New Size(137, 233)
            Me.BackgroundImage = bmp
            Label1.Size = New Size(68, 77)
            Label1.Location = New Point(27, 102)
            Me.BackColor = ck
            Me.TransparencyKey = ck

            reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\dalrabex\" &
                                         Label2.Text)


            reg.SetValue("size", "1")
            reg.Close()

        ElseIf Form1.TextBox5.Text = "3" Then
            Dim bmp As New Bitmap(Pictures + "\form4-3.bmp")
            Dim ck As Color = bmp.GetPixel(0, 0)
            bmp.MakeTransparent(ck)
            Me.Size = New Size(209, 355)
            Me.BackgroundImage = bmp
            Label1.Size = New Size(108, 119)
            Label1.Location = New Point(37, 148)
            Me.BackColor = ck
            Me.TransparencyKey = ck

            reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\dalrabex\" &
                                         Label2.Text)
            reg.SetValue("size", "3")
            reg.Close()

        Else
        End If

        If Form1.TextBox2.Text = "" Then
        Else
            ' An empty X keeps the CenterScreen position. Setting Location also fires
            ' LocationChanged, which saves the coordinates.
            ' Mono applies CenterScreen after Load, over the saved place.
            Me.StartPosition = FormStartPosition.Manual
            ' Point takes integer arguments, so the strings are converted implicitly and
            ' non-numeric text in TextBox2 or TextBox3 throws here.
            Me.Location = New Point(Form1.TextBox2.Text, Form1.TextBox3.Text)
        End If

        Me.ContextMenuStrip = ContextMenuStrip1

        'デスクトップの上に表示
        IsAeroEnabled()
        If IsAeroEnabled() = True Then
            ' When IsAeroEnabled returns True, the window is only sent to the bottom of the
            ' z-order, without being moved, resized or activated.
            SetWindowPos(Me.Handle, HWND_BOTTOM, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOMOVE Or SWP_NOACTIVATE)
        Else
            Dim hProgMan As IntPtr
            Dim hWorkerW As IntPtr
            hProgMan = FindWindow(Nothing, "Program Manager")
            hWorkerW = FindWindow("WorkerW", Nothing)

            ' FindWindow by class returns the first WorkerW it finds. If that window is hidden, or
            ' none exists and the handle is zero, the note is parented to Program Manager instead.
            If IsWindowVisible(CInt(hWorkerW)) = 0 Then
                'デスクトップの上に表示
                SetParent(Me.Handle, hProgMan)
            Else
                SetParent(Me.Handle, hWorkerW)
            End If
        End If

        reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\dalrabex\" &
                                         Label2.Text)

        ' FormName "4" is written on every load, after the size value, and records which form
        ' shows this note.
        reg.SetValue("FormName", "4")
        reg.Close()

    End Sub

    '付箋削除
    Private Sub この付箋を閉じるToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles この付箋を閉じるToolStripMenuItem.Click
        Dim noteFile As String

        ' The text file is named after the id, for example id 7 gives 7.txt inside the folder in
        ' texts.
        noteFile = texts + "\" + Label2.Text + ".txt"

        ' File.Delete does not fail when the file is already gone.
        System.IO.File.Delete(noteFile)

        If Form1.ログをとるToolStripMenuItem.Checked = True Then
            Dim logPath As String = logFolder + "\log.txt" 'ログのパスを定義
            ' Appends to the log in code page 932: a line break, the end-date label with the
            ' current time, then the note text.
            Dim sw As New System.IO.StreamWriter(logPath, True, System.Text.Encoding.GetEncoding(932))  'ログファイルに書き込み
            Dim dt As DateTime = DateTime.Now  '現在の日時を取得
            sw.Write(vbCrLf & "終了日")
            sw.Write(dt.ToString & vbNewLine)
            sw.Write(Label1.Text & vbNewLine)
            sw.Close()
        Else

        End If

        'レジストリ削除
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\dalrabex\" &
                                         Label2.Text)

        ' Closing comes last, after the text file, the log entry and the registry subkey have been
        ' handled.
        Me.Close()

    End Sub

    '付箋編集
    Private Sub Label1_DoubleClick(sender As Object, e As EventArgs) Handles Label1.DoubleClick

        ' Same hand-off as the form's own double-click, so double-clicking the text opens the
        ' editor as well.
        Dim frm As New Form8()
        editing = 1
        editNumber = Label2.Text
        frm.Show()
        Me.Close()

    End Sub

    '付箋移動
    Private mousePoint As Point
    ''' <summary>
    ''' The form moves by the pointer's offset from the press point. For example, pressed at (10,
    ''' 20) and now at (15, 18), Left grows by 5 and Top shrinks by 2.
    ''' </summary>
    Private Sub Form4_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, Label1.MouseMove

        'マウスの左ボタンが押されているか調べる
        If (e.Button And System.Windows.Forms.MouseButtons.Left) = System.Windows.Forms.MouseButtons.Left Then
            '位置を修正する
            Me.Left += e.X - mousePoint.X
            Me.Top += e.Y - mousePoint.Y
        End If
    End Sub

    Private Sub Form4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, Label1.MouseDown
        ' The press point is in the coordinates of the control that was pressed. MouseMove on that
        ' same control reports matching coordinates, so the offset stays consistent while
        ' dragging.
        mousePoint = New Point(e.X, e.Y)
    End Sub

    '付箋フォント変更
    Private Sub フォントの変更ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles フォントの変更ToolStripMenuItem.Click

        FontDialog1.FontMustExist = True

        If FontDialog1.ShowDialog() = DialogResult.OK Then
            ' Only the label's font and colour change, and none of the shown handlers write them
            ' to the registry.
            Label1.Font = FontDialog1.Font
            Label1.ForeColor = FontDialog1.Color

        End If

        FontDialog1.Dispose()

    End Sub

    '付箋大
    Private Sub 大ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 大ToolStripMenuItem.Click
        ' Mirrors the "3" branch of Load, so a menu resize looks the same as a reloaded large
        ' note.
        Dim bmp As New Bitmap(Pictures + "\form4-3.bmp")
        Dim ck As Color = bmp.GetPixel(0, 0)
        bmp.MakeTransparent(ck)
        Me.Size = New Size(209, 355)
        ' The old background bitmap is disposed before the new one replaces it, so repeated size
        ' changes do not keep old images alive.
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = bmp
        Label1.Size = New Size(108, 119)
        Label1.Location = New Point(37, 148)
        Me.BackColor = ck
        Me.TransparencyKey = ck

        reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\dalrabex\" &
                                         Label2.Text)
        reg.SetValue("size", "3")
        reg.Close()
    End Sub

    '付箋中
    Private Sub 中ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 中ToolStripMenuItem.Click
        ' Mirrors the medium branch of Load and stores "2".
        Dim bmp As New Bitmap(Pictures + "\form4-2.bmp")
        Dim ck As Color = bmp.GetPixel(0, 0)
        bmp.MakeTransparent(ck)
        Me.Size = New Size(178, 300)
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = bmp
        Label1.Size = New Size(89, 97)
        Label1.Location = New Point(34, 132)
        Me.BackColor = ck
        Me.TransparencyKey = ck

        reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\dalrabex\" &
                                         Label2.Text)

        reg.SetValue("size", "2")
        reg.Close()
    End Sub

    '付箋小
    Private Sub 小ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 小ToolStripMenuItem.Click
        ' Mirrors the "1" branch of Load and stores "1".
        Dim bmp As New Bitmap(Pictures + "\form4-1.bmp")
        Dim ck As Color = bmp.GetPixel(0, 0)
        bmp.MakeTransparent(ck)
        Me.Size = New Size(137, 233)
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = bmp
        Label1.Size = New Size(68, 77)
        Label1.Location = New Point(27, 102)
        Me.BackColor = ck
        Me.TransparencyKey = ck

        reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\dalrabex\" &
                                         Label2.Text)


        reg.SetValue("size", "1")
        reg.Close()
    End Sub

    '付箋座標取得
    Private Sub Form4_LocationChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LocationChanged
        ' Runs on every drag step and when Load sets Location, so the subkey holds the latest
        ' position. Label3 and Label4 show the same values.
        locaX = Me.Location.X
        Label3.Text = locaX
        locaY = Me.Location.Y
        Label4.Text = locaY

        reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\dalrabex\" &
                                         Label2.Text)


        reg.SetValue("LocationX", locaX)
        reg.SetValue("LocationY", locaY)

        reg.Close()
    End Sub

    '付箋編集
    Private Sub 内容の変更ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 内容の変更ToolStripMenuItem.Click

        ' The context-menu route to the editor, with the same hand-off as a double-click.
        Dim frm As New Form8()
        editing = 1
        editNumber = Label2.Text
        frm.Show()
        Me.Close()

    End Sub

End Class
