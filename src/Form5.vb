' Shows one note as a shaped window whose outline comes from a bitmap with its top-left colour
' made see-through. Load copies the note text and placement from Form1's text boxes and picks one
' of three bitmap sizes. It then attaches the window to the desktop layer and records the size,
' position and form type under a per-note registry key named by the number in Label2. Moving the
' note and choosing a size from the menu rewrite that key, and editing passes the note number to
' Form8 through the shared editing/editNumber values. Closing the note deletes its text file and
' its registry key.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.IO

Public Class Form5
    ''' <summary>
    ''' Reused for every registry write: each use opens the note's key with CreateSubKey, which
    ''' creates the key if it is missing, and closes it right away.
    ''' </summary>
    Private reg As RegistryKey
    ''' <summary>
    ''' Cursor position at the last mouse-down, in the coordinates of the control that was pressed;
    ''' MouseMove measures drag offsets from it.
    ''' </summary>
    Private mousePoint As Point

    ''' <summary>
    ''' FindWindow and SetParent are called only in Load, to attach the note to a desktop window
    ''' when Aero is off.
    ''' </summary>
    <DllImport("USER32.DLL", EntryPoint:="FindWindow", CharSet:=CharSet.Auto)> _
    Private Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    End Function

    <DllImport("USER32.DLL", EntryPoint:="SetParent", CharSet:=CharSet.Auto)> _
    Private Shared Function SetParent(ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' MouseDown is wired here for both the form and Label1, so a drag can start on the text as
    ''' well as on the background.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler Me.MouseDown, AddressOf Form5_MouseDown
        AddHandler Label1.MouseDown, AddressOf Form5_MouseDown
    End Sub

    Private Sub Form5_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick
        Dim form8 As Form8 = New Form8
        ' editing = 1 and editNumber tell the next Load to take the note key from editNumber instead
        ' of noteNumber.
        ' Form8 is shown before this note closes.
        editing = 1
        editNumber = Label2.Text
        form8.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Label2 is set first because every registry path below, and the one in LocationChanged, is
    ''' built from it.
    ''' </summary>
    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '位置の変更
        If editing = 1 Then
            Label2.Text = editNumber
        Else
            Label2.Text = noteNumber
        End If
        'Form1で入力した内容
        Label1.Text = Form1.TextBox1.Text

        '拡大の指定
        If (Form1.TextBox5.Text = "" Or Form1.TextBox5.Text = "2") Then
            Dim btmp As New Bitmap(Pictures & "\form5-2.bmp")
            ' The top-left pixel's colour becomes the key colour. MakeTransparent clears that
            ' colour in the bitmap, and using it as both BackColor and TransparencyKey makes those
            ' parts of the window see-through, so only the drawn shape shows.
            Dim color As Color = btmp.GetPixel(0, 0)
            btmp.MakeTransparent(Color)

            Me.Size = New Size(298, 176)
            Me.BackgroundImage = btmp
            Label1.Size = New Size(91, 79)
            Label1.Location = New Point(155, 70)
            Me.BackColor = color
            Me.TransparencyKey = color

            ' Size is stored as the string "1", "2" or "3", matching the TextBox5 codes above.
            reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
            reg.SetValue("size", CStr(2))
            reg.Close()
        ElseIf (Form1.TextBox5.Text = "1") Then

            Dim btmp As New Bitmap(Pictures & "\form5-1.bmp")
            Dim color As Color = btmp.GetPixel(0, 0)
            btmp.MakeTransparent(Color)

            Me.Size = New Size(246, 146)
            Me.BackgroundImage = btmp
            Label1.Size = New Size(77, 66)
            Label1.Location = New Point(128, 57)
            Me.BackColor = color
            Me.TransparencyKey = color

            reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
            reg.SetValue("size", CStr(1))
            reg.Close()
        ElseIf (Form1.TextBox5.Text = "3") Then
            Dim btmp As New Bitmap(Pictures & "\form5-3.bmp")
            Dim color As Color = btmp.GetPixel(0, 0)
            btmp.MakeTransparent(Color)

            Me.Size = New Size(334, 198)
            Me.BackgroundImage = btmp
            Label1.Size = New Size(108, 82)
            Label1.Location = New Point(173, 85)
            Me.BackColor = color
            Me.TransparencyKey = color

            reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
            reg.SetValue("size", CStr(3))
            reg.Close()
        End If

        ' An empty TextBox2 leaves the start position to the form's own settings; a filled one
        ' requires TextBox3 to hold a number too.
        If Form1.TextBox2.Text = "" Then
        Else
            ' Setting Location raises LocationChanged, which writes LocationX/LocationY under this
            ' note's key. CInt throws if either box holds non-numeric text.
            ' Mono applies CenterScreen after Load, over the saved place.
            Me.StartPosition = FormStartPosition.Manual
            Me.Location = New Point(CInt(Form1.TextBox2.Text), CInt(Form1.TextBox3.Text))
        End If

        Me.ContextMenuStrip = ContextMenuStrip1

        IsAeroEnabled()
        If IsAeroEnabled() Then
            ' On Aero desktops the note only drops to the bottom of the z-order; its size, position
            ' and focus stay unchanged.
            SetWindowPos(Me.Handle, HWND_BOTTOM, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOMOVE Or SWP_NOACTIVATE)
        Else
            '指定窓を含むデスクトップ外の最上位親ウィンドウの取得 
            Dim hDesktop As IntPtr = FindWindow(Nothing, "Program Manager")
            Dim hWorkerW As IntPtr = FindWindow("WorkerW", Nothing)

            '親ウィンドウの設定
            If IsWindowVisible(CInt(hWorkerW)) = 0 Then
                SetParent(Me.Handle, hDesktop)
            Else
                SetParent(Me.Handle, hWorkerW)
            End If
        End If

        ' FormName "5" records which form displays this note.
        reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
        reg.SetValue("FormName", "5")
        reg.Close()

    End Sub

    ''' <summary>
    ''' The log entry reads Label1 before Close, and the registry tree is removed after the text
    ''' file. File.Delete does not throw when the file is already gone.
    ''' </summary>
    Private Sub この付箋を閉じるToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles この付箋を閉じるToolStripMenuItem.Click
        'メモの内容を削除
        Dim filename As String = texts & "\" & Label2.Text & ".txt"
        IO.File.Delete(filename)

        If Form1.ログをとるToolStripMenuItem.Checked = True Then
            'ログとる
            Dim logSavefilename As String = logFolder & "\log.txt"
            ' The log is opened for appending (second argument True) in code page 932. Each entry
            ' is a line break, the end-date label with the current time, and then the note text.
            Dim objEncd As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            Dim sw As System.IO.StreamWriter = _
                New System.IO.StreamWriter(logSavefilename, True, objEncd)
            Dim dtNow As DateTime = DateTime.Now

            sw.Write(vbCrLf & "終了日")
            sw.Write(dtNow.ToString() & vbCrLf)
            sw.Write(Label1.Text & vbCrLf)
            sw.Close()
        Else
        End If

        'レジストリの記録を消去
        Registry.CurrentUser.DeleteSubKeyTree("Software\dalrabex\" & Label2.Text)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every move, including each step of a drag and the Location assignment in Load, so
    ''' the key follows the latest position. Label3 and Label4 mirror the same numbers.
    ''' </summary>
    Private Sub Form5_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        locaX = Me.Location.X
        Label3.Text = locaX
        locaY = Me.Location.Y
        Label4.Text = locaY

        reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
        ' Passing Integers stores these values as DWORDs, unlike size, which is written as a
        ' string.
        reg.SetValue("LocationX", locaX)
        reg.SetValue("LocationY", locaY)
        reg.Close()
    End Sub


    ''' <summary>
    ''' Same hand-off to Form8 as the form double-click, so double-clicking the text also opens this
    ''' note for editing.
    ''' </summary>
    Private Sub Label1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.DoubleClick
        Dim form8 As Form8 = New Form8
        editing = 1
        editNumber = Label2.Text
        form8.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Example: press at (10,10) and move to (15,12), and the form moves by (5,2). The pointer is
    ''' then back at (10,10) relative to the moved form, so each step measures from the same grab
    ''' point.
    ''' </summary>
    Private Sub Form5_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, Label1.MouseMove
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            Me.Left += e.X - mousePoint.X
            Me.Top += e.Y - mousePoint.Y
        End If
    End Sub

    Private Sub Form5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        mousePoint = New Point(e.X, e.Y)
    End Sub

    ''' <summary>
    ''' The chosen font and colour apply to Label1 only and are not written to the registry here.
    ''' </summary>
    Private Sub フォントの変更ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォントの変更ToolStripMenuItem.Click
        '存在するフォントだけを選べるようにする
        FontDialog1.FontMustExist = True
        'ダイアログを表示する
        If FontDialog1.ShowDialog() = DialogResult.OK Then
            Label1.Font = FontDialog1.Font
            Label1.ForeColor = FontDialog1.Color
        End If
        'リソースを解放する
        FontDialog1.Dispose()
    End Sub

    ''' <summary>
    ''' Repeats the large layout from Load. The old background bitmap is disposed before the new one
    ''' is assigned, then size "3" is saved.
    ''' </summary>
    Private Sub 大ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 大ToolStripMenuItem.Click
        Dim btmp As New Bitmap(Pictures & "\form5-3.bmp")
        Dim Color As Color = btmp.GetPixel(0, 0)
        btmp.MakeTransparent(Color)

        Me.Size = New Size(334, 198)
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = btmp
        Label1.Size = New Size(108, 82)
        Label1.Location = New Point(173, 85)
        Me.BackColor = Color
        Me.TransparencyKey = Color

        reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
        reg.SetValue("size", CStr(3))
        reg.Close()
    End Sub

    ''' <summary>
    ''' Repeats the medium layout from Load and saves size "2".
    ''' </summary>
    Private Sub 中ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 中ToolStripMenuItem.Click
        Dim btmp As New Bitmap(Pictures & "\form5-2.bmp")
        Dim Color As Color = btmp.GetPixel(0, 0)
        btmp.MakeTransparent(Color)

        Me.Size = New Size(298, 176)
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = btmp
        Label1.Size = New Size(91, 79)
        Label1.Location = New Point(155, 70)
        Me.BackColor = Color
        Me.TransparencyKey = Color

        reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
        reg.SetValue("size", CStr(2))
        reg.Close()
    End Sub

    ''' <summary>
    ''' Repeats the small layout from Load and saves size "1".
    ''' </summary>
    Private Sub 小ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 小ToolStripMenuItem.Click
        Dim btmp As New Bitmap(Pictures & "\form5-1.bmp")
        Dim Color As Color = btmp.GetPixel(0, 0)
        btmp.MakeTransparent(Color)

        Me.Size = New Size(246, 146)
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = btmp
        Label1.Size = New Size(77, 66)
        Label1.Location = New Point(128, 57)
        Me.BackColor = Color
        Me.TransparencyKey = Color

        reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
        reg.SetValue("size", CStr(1))
        reg.Close()
    End Sub

    ''' <summary>
    ''' Menu route to the same Form8 edit hand-off as the double-click handlers.
    ''' </summary>
    Private Sub 内容の変更ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 内容の変更ToolStripMenuItem.Click
        Dim form8 As Form8 = New Form8
        editing = 1
        editNumber = Label2.Text
        form8.Show()
        Me.Close()
    End Sub
End Class
