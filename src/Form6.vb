' Shows one sticky note as a borderless desktop window and keeps its state in the registry key
' HKCU\Software\dalrabex\<note id>, where the id is the text of Label2. Load takes the text and
' the saved size and place from Form1's text boxes. It picks one of three bitmaps, sets up
' transparency and stores the size and form type, then sinks the window to the desktop layer.
' Moving the note or picking a size from the menu rewrites the same key, and closing the note
' deletes the key and its text file. Editing sets the shared editing flag and editNumber before
' opening Form8, so the reloaded note keeps its id.
Imports Microsoft.Win32
Public Class Form6
    ''' <summary>
    ''' Shared by every handler, but each use opens the note's key and closes it right away, so no
    ''' key stays open between events.
    ''' </summary>
    Private reg As RegistryKey
    ''' <summary>
    ''' The drag anchor in client coordinates, set on a left press and read while the mouse moves.
    ''' </summary>
    Private mousePoint As Point
#Region "Api"
    ''' <summary>
    ''' Passing vbNullString for an argument sends a null pointer, so the search ignores that
    ''' argument.
    ''' </summary>
    Private Declare Auto Function FindWindow Lib "USER32.DLL" Alias "FindWindow" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPTStr)> ByVal lpClassName As String, _
                                                    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPTStr)> ByVal lpWindowName As String) As IntPtr
    Private Declare Auto Function SetParent Lib "USER32.DLL" Alias "SetParent" (ByVal hWndChild As IntPtr, _
                                                        ByVal hWndNewParent As IntPtr) As IntPtr
#End Region

    ''' <summary>
    ''' Form8 is shown before this note closes, so the id stored in editNumber outlives the window.
    ''' </summary>
    Private Sub Form6_DoubleClick(ByVal sender As System.Object, _
                                                   ByVal e As System.EventArgs) Handles Me.DoubleClick
        '２度クリックすると内容が変更できる
        Dim f8 As New Form8()
        editing = 1
        editNumber = CInt(Label2.Text)
        f8.Show()
        Me.Close()
    End Sub

    Private Sub Form6_Load(ByVal sender As System.Object, _
                                                   ByVal e As System.EventArgs) Handles MyBase.Load
        '付箋にデータを入力する
        If editing = 1 Then
            ' The id names both the registry key and the text file, so an edited note keeps its
            ' old number while a new one takes noteNumber.
            Label2.Text = editNumber
        Else
            Label2.Text = noteNumber
        End If
        Label1.Text = Form1.TextBox1.Text
        '付箋の大きさ
        If Form1.TextBox5.Text = "" Or Form1.TextBox5.Text = "2" Then
            ' The top-left pixel's colour counts as the background of the bitmap.
            Dim bmpB As New Bitmap(Pictures + "\form6-2.bmp")
            'Color型の変数bに背景色変数を格納する
            Dim b As Color = bmpB.GetPixel(0, 0)
            'フォームを透過
            bmpB.MakeTransparent(b)
            ' Each size pairs a form size with a label box placed inside the bitmap's writing
            ' area, for example 249x197 with a 120x160 label at (117, 18) for medium.
            Me.Size = New Size(249, 197)
            Me.BackgroundImage = bmpB
            Label1.Size = New Size(120, 160)
            Label1.Location = New Point(117, 18)
            ' Using the same colour as BackColor and TransparencyKey makes every pixel of that
            ' colour see-through, which gives the note its non-rectangular outline.
            Me.BackColor = b
            Me.TransparencyKey = b
            ' CreateSubKey opens the key if it already exists, so reloading a note overwrites its
            ' size value rather than failing.
            reg = Registry.CurrentUser.CreateSubKey _
                                                                                      ("Software\dalrabex\" & Label2.Text)
            reg.SetValue("size", CStr(2))
            reg.Close()
        Else
            If Form1.TextBox5.Text = "1" Then
                Dim bmpB As New Bitmap(Pictures + "\form6-1.bmp")
                'Color型の変数bに背景色変数を格納する
                Dim b As Color = bmpB.GetPixel(0, 0)
                'フォームを透過
                bmpB.MakeTransparent(b)
                Me.Size = New Size(200, 159)
                Me.BackgroundImage = bmpB
                Label1.Size = New Size(95, 122)
                Label1.Location = New Point(93, 19)
                Me.BackColor = b
                Me.TransparencyKey = b
                reg = Registry.CurrentUser.CreateSubKey _
                                                                                         ("Software\dalrabex\" & Label2.Text)
                reg.SetValue("size", CStr(1))
                reg.Close()
            Else
                If Form1.TextBox5.Text = "3" Then
                    Dim bmpB As New Bitmap(Pictures + "\form6-3.bmp")
                    'Color型の変数bに背景色変数を格納する
                    Dim b As Color = bmpB.GetPixel(0, 0)
                    'フォームを透過
                    bmpB.MakeTransparent(b)
                    Me.Size = New Size(298, 241)
                    Me.BackgroundImage = bmpB
                    Label1.Size = New Size(149, 201)
                    Label1.Location = New Point(137, 19)
                    Me.BackColor = b
                    Me.TransparencyKey = b
                    reg = Registry.CurrentUser.CreateSubKey _
                                                                                             ("Software\dalrabex\" & Label2.Text)
                    reg.SetValue("size", CStr(3))
                    reg.Close()
                End If
            End If
        End If
        '最後にクリックした場所が残る
        If Form1.TextBox2.Text = "" Then
        Else
            ' When TextBox2 is empty the form keeps CenterScreen. Otherwise both TextBox2 and
            ' TextBox3 must hold whole numbers, or CInt throws.
            ' Mono applies CenterScreen after Load, over the saved place.
            Me.StartPosition = FormStartPosition.Manual
            Me.Location = New Point(CInt(Form1.TextBox2.Text), CInt(Form1.TextBox3.Text))
        End If
        '右クリックメニュー
        Me.ContextMenuStrip = ContextMenuStrip1
        'windowsで背面に画像を置く
        IsAeroEnabled()
        ' With Aero, the window only drops to the bottom of the z-order, without resizing, moving
        ' or being activated. Without it, the note is reparented under a desktop window.
        If IsAeroEnabled() = True Then
            SetWindowPos(Me.Handle, HWND_BOTTOM, _
                                                                     0, 0, 0, 0, SWP_NOSIZE Or _
                                                                                     SWP_NOMOVE Or SWP_NOACTIVATE)
        Else
            Dim hProgMan As IntPtr '(通常のWindows用)ProgMan　ウィンドウのハンドル
            Dim hWorkerW As IntPtr '(Windows Vista用)WorkerW  ウィンドウのハンドル
            ' Finds the desktop window by its title "Program Manager" and any window of class
            ' WorkerW.
            hProgMan = FindWindow(vbNullString, "Program Manager")
            hWorkerW = FindWindow("WorkerW", vbNullString)
            ' If the WorkerW window is not visible, the note goes under Program Manager instead.
            If IsWindowVisible(hWorkerW) = 0 Then
                SetParent(MyBase.Handle, hProgMan)
            Else
                SetParent(MyBase.Handle, hWorkerW)
            End If
        End If
        ' Marks this key as belonging to a Form6 note.
        reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
        reg.SetValue("FormName", "6")
        reg.Close()
    End Sub

    Private Sub この付箋を閉じるToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                                                              ByVal e As System.EventArgs) Handles この付箋を閉じるToolStripMenuItem.Click
        'この付箋をシャットダウンする
        Dim stPath As String = texts & "\" & Label2.Text & ".txt"
        ' File.Delete does not throw when the file is already gone, so closing a note without a
        ' text file still proceeds.
        System.IO.File.Delete(stPath)
        If Form1.ログをとるToolStripMenuItem.Checked = True Then
            Dim filepath As String = logFolder & "\log.txt"
            ' Appends to log.txt using code page 932 (Shift_JIS). Each closed note adds a blank
            ' line, the end time and the note text.
            Dim writer As New System.IO.StreamWriter _
                                              (filepath, True, System.Text.Encoding.GetEncoding(932))
            Dim dtNow As DateTime = DateTime.Now
            writer.Write(vbCrLf & "終了日")
            writer.Write(dtNow.ToString & vbCrLf)
            writer.Write(Label1.Text & vbCrLf)
            writer.Close()
        Else
        End If
        ' Removes the note's whole key with all its values, so this note is not found in the
        ' registry afterwards.
        Registry.CurrentUser.DeleteSubKeyTree _
                                  (("Software\dalrabex\") & Label2.Text)
        ' The key is deleted before Close, but the LocationChanged handler recreates it with fresh
        ' location values if the form moves before it goes away.
        Me.Close()
    End Sub

    Private Sub Form6_LocationChanged(ByVal sender As System.Object, _
                                                                   ByVal e As System.EventArgs) Handles Me.LocationChanged
        '付箋が移動した場所を記録する
        locaX = CStr(Me.Location.X)
        Label3.Text = locaX
        locaY = CStr(Me.Location.Y)
        Label4.Text = locaY
        reg = Registry.CurrentUser.CreateSubKey _
                                                                          ("Software\dalrabex\" & Label2.Text)
        reg.SetValue("LocationX", locaX)
        reg.SetValue("LocationY", locaY)
        reg.Close()
    End Sub

    Private Sub Label1_DoubleClick(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles Label1.DoubleClick
        ' Same steps as the form double-click and the menu item. Setting editing and editNumber
        ' before Close lets a note loaded afterwards keep this id. CInt throws if Label2 is not a
        ' number.
        Dim f8 As New Form8()
        editing = 1
        editNumber = CInt(Label2.Text)
        f8.Show()
        Me.Close()
    End Sub

    Private Sub Form6_MouseMove(ByVal sender As System.Object, _
                                                   ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove, Label1.MouseMove
        'フォームをドラッグする
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            ' The form moves by the cursor's offset from the anchor. For a press at (10, 10) and a
            ' move to (15, 12), the form shifts 5 right and 2 down, which puts the cursor back at
            ' (10, 10) relative to the form.
            Me.Left += e.X - mousePoint.X
            Me.Top += e.Y - mousePoint.Y
        End If
    End Sub

    Private Sub フォントの変更ToolStripMenuItem_Click(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) Handles フォントの変更ToolStripMenuItem.Click
        'フォントの変更
        Me.FontDialog1.FontMustExist = True
        Dim result As DialogResult = Me.FontDialog1.ShowDialog()
        If result = DialogResult.OK Then
            Label1.Font = Me.FontDialog1.Font
            Label1.ForeColor = Me.FontDialog1.Color
        End If
        FontDialog1.Dispose()
    End Sub

    Private Sub Form6_MouseDown(ByVal sender As System.Object, _
                                              ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown, Label1.MouseDown
        'タスクバーに出ないようにする
        If Not e.Button = MouseButtons.Left Then Return
        Me.ShowInTaskbar = False
        ' The form and Label1 share this handler and the move handler, so the anchor is relative
        ' to whichever control was pressed.
        mousePoint = New Point(e.X, e.Y)
    End Sub

    Private Sub 大ToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                            ByVal e As System.EventArgs) Handles 大ToolStripMenuItem.Click
        '付箋の大きさを大にします
        Dim bmpB As New Bitmap(Pictures + "\form6-3.bmp")
        'Color型の変数bに背景色変数を格納する
        Dim b As Color = bmpB.GetPixel(0, 0)
        'フォームを透過
        bmpB.MakeTransparent(b)
        Me.Size = New Size(298, 241)
        ' Each size change loads a new bitmap, so the previous one is disposed before it is
        ' replaced.
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = bmpB
        Label1.Size = New Size(149, 201)
        Label1.Location = New Point(137, 19)
        Me.BackColor = b
        Me.TransparencyKey = b
        reg = Registry.CurrentUser.CreateSubKey _
                                                                  ("Software\dalrabex\" & Label2.Text)
        ' Recording the size lets the note be restored at this size later.
        reg.SetValue("size", CStr(3))
        reg.Close()
    End Sub

    Private Sub 中ToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                            ByVal e As System.EventArgs) Handles 中ToolStripMenuItem.Click
        '付箋の大きさを中にする
        Dim bmpB As New Bitmap(Pictures + "\form6-2.bmp")
        'Color型の変数bに背景色変数を格納する
        Dim b As Color = bmpB.GetPixel(0, 0)
        'フォームを透過
        bmpB.MakeTransparent(b)
        Me.Size = New Size(249, 197)
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = bmpB
        Label1.Size = New Size(120, 160)
        Label1.Location = New Point(117, 18)
        Me.BackColor = b
        Me.TransparencyKey = b

        reg = Registry.CurrentUser.CreateSubKey _
                                                                  ("Software\dalrabex\" & Label2.Text)
        reg.SetValue("size", CStr(2))
        reg.Close()
    End Sub

    Private Sub 小ToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                            ByVal e As System.EventArgs) Handles 小ToolStripMenuItem.Click
        '付箋の大きさを小にする
        Dim bmpB As New Bitmap(Pictures + "\form6-1.bmp")
        'Color型の変数bに背景色変数を格納する
        Dim b As Color = bmpB.GetPixel(0, 0)
        'フォームを透過
        bmpB.MakeTransparent(b)
        Me.Size = New Size(200, 159)
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = bmpB
        Label1.Size = New Size(95, 122)
        Label1.Location = New Point(93, 19)
        Me.BackColor = b
        Me.TransparencyKey = b

        reg = Registry.CurrentUser.CreateSubKey _
                                                                  ("Software\dalrabex\" & Label2.Text)
        reg.SetValue("size", CStr(1))
        reg.Close()

    End Sub

    Private Sub 内容の変更ToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                                            ByVal e As System.EventArgs) Handles 内容の変更ToolStripMenuItem.Click
        '２度クリックすると内容が変更できる
        Dim f8 As New Form8()
        ' Same hand-off as a double-click: Form8 gets the current id through editNumber, and this
        ' note closes.
        editing = 1
        editNumber = CInt(Label2.Text)
        f8.Show()
        Me.Close()
    End Sub
End Class
