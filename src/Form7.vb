' Shows one sticky note as a skinned, partly transparent window and keeps its state in a per-note
' subkey under HKEY_CURRENT_USER\Software. The note's key comes from editNumber or noteNumber and
' is held in Label2. Load picks a skin from Form1.TextBox5, places the window and writes size,
' location and FormName under that key. Dragging moves the form, and LocationChanged saves the
' coordinates each time. The context menu resizes the note, changes its font, hands it to Form8
' for editing, or deletes its text file and registry key.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.IO

Public Class Form7

    ''' <summary>
    ''' Auto marshals the strings as Unicode on Windows NT, and Nothing for either argument matches
    ''' any value; the result is IntPtr.Zero when no window matches.
    ''' </summary>
    Private Declare Auto Function FindWindow Lib "USER32.DLL" _
    (<MarshalAs(UnmanagedType.LPTStr)> ByVal lpClassName As String, <MarshalAs(UnmanagedType.LPTStr)> ByVal lpWindowName As String) As IntPtr
    ''' <summary>
    ''' Makes this form a child of the given window; the previous parent it returns is ignored.
    ''' </summary>
    Private Declare Auto Function SetParent Lib "USER32.DLL" _
    (ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr) As IntPtr

    ''' <summary>
    ''' Shared by every handler: each one opens the note's subkey with CreateSubKey, which creates
    ''' it if missing, and closes it before returning, so no handle is kept between events.
    ''' </summary>
    Dim reg As Microsoft.Win32.RegistryKey

    ''' <summary>
    ''' Hands this note to Form8 for editing; editNumber is copied from Label2 before Show, and this
    ''' form closes only afterwards.
    ''' </summary>
    Private Sub Form7_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyClass.DoubleClick
        Dim form8 As New Form8
        ' editing = 1 makes the next Form7 Load take its key from editNumber instead of noteNumber.
        editing = 1
        ' Label2 holds the note's key, which names both its registry subkey and its text file.
        editNumber = Label2.Text
        form8.Show()
        Me.Close()
    End Sub

    '↓起動時
    Private Sub Form7_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '↓Form8で代入されてくる時刻をラベルに挿入,↓Form1のテキストボックスの文をラベルに挿入
        If editing = 1 Then
            ' Load itself never resets editing, so the flag keeps its value for later loads unless
            ' other code clears it.
            Label2.Text = editNumber
        Else
            Label2.Text = noteNumber
        End If
        ' The note text is taken from Form1.TextBox1 as it stands when Load runs.
        Label1.Text = Form1.TextBox1.Text

        '↓個々の付箋の大きさの保存、それに基づく透過の設定
        If Form1.TextBox5.Text = "" Or Form1.TextBox5.Text = "2" Then
            Dim formpic As Bitmap = New Bitmap(Pictures + "\form7-2.bmp")
            ' The top-left pixel is the key colour. MakeTransparent clears every pixel of that
            ' colour, and using the same colour as BackColor and TransparencyKey makes those parts
            ' of the window see-through, which gives the note its shape.
            Dim colortrans As Color = formpic.GetPixel(0, 0)

            formpic.MakeTransparent(colortrans)

            ' The label fits inside the medium skin: 42+146 = 188 of 200 wide, 19+221 = 240 of 260
            ' high.
            Me.Size = New Size(200, 260)
            Me.BackgroundImage = formpic
            Label1.Size = New Size(146, 221)
            Label1.Location = New Point(42, 19)

            Me.BackColor = colortrans
            Me.TransparencyKey = colortrans

            '↓個々の付箋について、その大きさの保存
            reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\" & "dalrabex\" & Label2.Text)
            ' The size is stored as the same text code that TextBox5 uses, and the resize menus
            ' write the same codes.
            reg.SetValue("size", CStr(2))
            reg.Close()
        ElseIf Form1.TextBox5.Text = "1" Then
            Dim formpic As Bitmap = New Bitmap(Pictures + "\form7-1.bmp")
            Dim colortrans As Color = formpic.GetPixel(0, 0)

            formpic.MakeTransparent(colortrans)

            ' Small skin: 22+118 = 140 of 152 wide, 22+159 = 181 of 196 high.
            Me.Size = New Size(152, 196)
            Me.BackgroundImage = formpic
            Label1.Size = New Size(118, 159)
            Label1.Location = New Point(22, 22)

            Me.BackColor = colortrans
            Me.TransparencyKey = colortrans

            '↓個々の付箋について、その大きさの保存
            reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\" & "dalrabex\" & Label2.Text)
            reg.SetValue("size", CStr(1))
            reg.Close()
        ElseIf Form1.TextBox5.Text = "3" Then
            Dim formpic As Bitmap = New Bitmap(Pictures + "\form7-3.bmp")
            Dim colortrans As Color = formpic.GetPixel(0, 0)

            formpic.MakeTransparent(colortrans)
            ' Large skin: 32+208 = 240 of 252 wide, 23+280 = 303 of 323 high.
            Me.Size = New Size(252, 323)
            Me.BackgroundImage = formpic
            Label1.Size = New Size(208, 280)
            Label1.Location = New Point(32, 23)

            Me.BackColor = colortrans
            Me.TransparencyKey = colortrans

            '↓個々の付箋について、その大きさの保存
            reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\" & "dalrabex\" & Label2.Text)
            reg.SetValue("size", CStr(3))
            reg.Close()
        End If

        If Form1.TextBox2.Text = "" Then
        Else
            ' The texts convert to Integer implicitly, so a non-numeric value throws. TextBox3 is
            ' not checked for empty. An empty TextBox2 keeps CenterScreen.
            ' Mono applies CenterScreen after Load, over the saved place.
            Me.StartPosition = FormStartPosition.Manual
            ' Setting Location raises LocationChanged, which writes these same coordinates back to
            ' the registry.
            Me.Location = New Point(Form1.TextBox2.Text, Form1.TextBox3.Text)
        End If

        Me.ContextMenuStrip = ContextMenuStrip1

        IsAeroEnabled()
        If IsAeroEnabled() = True Then
            ' Only the z-order changes and the note goes behind other windows.
            SetWindowPos(Me.Handle, HWND_BOTTOM, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOMOVE Or SWP_NOACTIVATE)
        Else
            ' On this branch the note is re-parented into the desktop shell so it stays at desktop
            ' level: Program Manager is found by its title and the first WorkerW window by its
            ' class.
            Dim hWin As IntPtr
            Dim hParent As IntPtr

            hParent = FindWindow(Nothing, "Program Manager")
            hWin = FindWindow("WorkerW", Nothing)
            ' If WorkerW is not visible, the note is attached to Program Manager instead;
            ' IsWindowVisible also returns 0 for a zero handle when no WorkerW was found.
            If IsWindowVisible(hWin) = 0 Then
                SetParent(Me.Handle, hParent)
            Else
                SetParent(Me.Handle, hWin)
            End If
        End If

        'ここでやるべきことはRegistryに現在このFormはForm7であると記録する。
        reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\" & "dalrabex\" & Label2.Text)
        ' FormName is written last, so the subkey exists even when TextBox5 matched no branch.
        reg.SetValue("FormName", "7")
        reg.Close()

    End Sub

    ''' <summary>
    ''' Removes the note in order: text file, optional log entry, registry tree, then the window.
    ''' After this nothing keyed by Label2 remains.
    ''' </summary>
    Private Sub この付箋を閉じるToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles この付箋を閉じるToolStripMenuItem.Click
        Dim todelete As String = texts + "\" + Label2.Text + ".txt"

        'すでに書かれている関数↓
        File.Delete(todelete)

        '↓新たに加えた関数↓
        If Form1.ログをとるToolStripMenuItem.Checked = True Then
            Dim logwrite As String = logFolder + "\" + "log.txt"
            ' True appends and creates the file if it is missing; code page 932 is Shift-JIS.
            Dim sw As New StreamWriter(logwrite, True, System.Text.Encoding.GetEncoding(932))

            Dim time As DateTime = DateTime.Now
            ' Each entry is a blank line, the label followed at once by the local time, then the
            ' note text as it stands, line breaks included.
            sw.Write(vbCrLf & "終了日")
            sw.Write(time.ToString & vbCrLf)
            sw.Write(Label1.Text & vbCrLf)
            sw.Close()

        Else

        End If


        '↓Registryを削除
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\" & "dalrabex\" & Label2.Text)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every move, so each step of a drag writes both values; Label3 and Label4 mirror
    ''' them.
    ''' </summary>
    Private Sub Form7_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyClass.LocationChanged
        locaX = CStr(Me.Location.X)
        Label3.Text = locaX
        locaY = CStr(Me.Location.Y)
        Label4.Text = locaY
        reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\" & "dalrabex\" & Label2.Text)
        reg.SetValue("LocationX", locaX)
        reg.SetValue("LocationY", locaY)
        reg.Close()
    End Sub
    ''' <summary>
    ''' Same hand-off as the form's double-click, for the label that covers most of the note.
    ''' </summary>
    Private Sub Label1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.DoubleClick
        Dim form8 As New Form8
        editing = 1
        editNumber = Label2.Text
        form8.Show()
        Me.Close()
    End Sub

    '↓ドラッグの設定です。
    Private mousePoint As Point

    Private Sub Form7_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyClass.MouseMove, Label1.MouseMove
        ' e.X and e.Y are relative to the control under the press. Pressed at (10,10) and moved to
        ' (15,12), Left grows by 5 and Top by 2, which puts the cursor back at (10,10) relative to
        ' the form.
        If (e.Button And System.Windows.Forms.MouseButtons.Left) = System.Windows.Forms.MouseButtons.Left Then
            '移動量を求める
            Me.Left += e.X - Me.mousePoint.X
            Me.Top += e.Y - Me.mousePoint.Y
        End If
    End Sub

    ''' <summary>
    ''' Shared by the form and Label1, so a drag can start from either one.
    ''' </summary>
    Private Sub Form7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyClass.MouseDown, Label1.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            'マウスが押されたときのマウスの位置を記憶する
            Me.mousePoint = New Point(e.X, e.Y)
        End If
    End Sub

    ''' <summary>
    ''' The chosen font and colour go on Label1 only; this handler writes no registry value for
    ''' them.
    ''' </summary>
    Private Sub フォントの変更ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォントの変更ToolStripMenuItem.Click

        'フォントダイアログボックスのプロパティを設定

        FontDialog1.FontMustExist = True
        'ダイアログを表示する
        If FontDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            '選択されたフォントとサイズをコントロールに設定する
            Label1.Font = FontDialog1.Font
            Label1.ForeColor = FontDialog1.Color
        End If
        FontDialog1.Dispose()
    End Sub

    ''' <summary>
    ''' Same layout as Load's "3" branch; the old background bitmap is disposed before it is
    ''' replaced.
    ''' </summary>
    Private Sub 大ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 大ToolStripMenuItem.Click

        Dim formpic As Bitmap = New Bitmap(Pictures + "\form7-3.bmp")
        Dim colortrans As Color = formpic.GetPixel(0, 0)

        formpic.MakeTransparent(colortrans)


        Me.Size = New Size(252, 323)
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = formpic
        Label1.Size = New Size(208, 280)
        Label1.Location = New Point(32, 23)

        Me.BackColor = colortrans
        Me.TransparencyKey = colortrans

        '↓個々の付箋について、その大きさの保存
        reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\" & "dalrabex\" & Label2.Text)
        reg.SetValue("size", CStr(3))
        reg.Close()

    End Sub

    ''' <summary>
    ''' Label bounds: 23+165 = 188 of 200 wide, 19+221 = 240 of 260 high.
    ''' </summary>
    Private Sub 中ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 中ToolStripMenuItem.Click

        Dim formpic As Bitmap = New Bitmap(Pictures + "\form7-2.bmp")
        Dim colortrans As Color = formpic.GetPixel(0, 0)

        formpic.MakeTransparent(colortrans)

        Me.Size = New Size(200, 260)
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = formpic
        Label1.Size = New Size(165, 221)
        Label1.Location = New Point(23, 19)

        Me.BackColor = colortrans
        Me.TransparencyKey = colortrans

        '↓個々の付箋について、その大きさの保存
        reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\" & "dalrabex\" & Label2.Text)
        reg.SetValue("size", CStr(2))
        reg.Close()


    End Sub

    ''' <summary>
    ''' Same layout as Load's "1" branch, and it saves size code 1.
    ''' </summary>
    Private Sub 小ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 小ToolStripMenuItem.Click

        Dim formpic As Bitmap = New Bitmap(Pictures + "\form7-1.bmp")
        Dim colortrans As Color = formpic.GetPixel(0, 0)

        formpic.MakeTransparent(colortrans)

        Me.Size = New Size(152, 196)
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = formpic
        Label1.Size = New Size(118, 159)
        Label1.Location = New Point(22, 22)

        Me.BackColor = colortrans
        Me.TransparencyKey = colortrans

        '↓個々の付箋について、その大きさの保存
        reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\" & "dalrabex\" & Label2.Text)
        reg.SetValue("size", CStr(1))
        reg.Close()


    End Sub

    ''' <summary>
    ''' The same three steps as the double-click handlers: set the flag, copy the key, open Form8,
    ''' then close.
    ''' </summary>
    Private Sub 内容の変更ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 内容の変更ToolStripMenuItem.Click
        Dim form8 As New Form8
        editing = 1
        editNumber = Label2.Text
        form8.Show()
        Me.Close()
    End Sub
End Class
