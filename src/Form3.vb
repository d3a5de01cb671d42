' Shows one note in a window shaped by a bitmap whose top-left pixel color is made transparent,
' with the note's number in Label2 and its text in Label1. Load reads the number, the text, a size
' code and a saved position from global fields and Form1's text boxes. It then writes the size
' code, the position and a form marker under a registry key named by Label2. Context-menu items
' switch among three bitmap sizes, change the font, pass the note to Form8 for re-editing, or
' delete the note's text file and registry key. Every registry path uses Label2's text, so Load
' sets Label2 first.
Imports System.IO
Imports Microsoft.win32
Imports System.Runtime.InteropServices
Public Class Form3
    ''' <summary>
    ''' Each handler reuses this field for a short-lived key. It opens the key with CreateSubKey,
    ''' which also creates a missing key, and closes it right after writing.
    ''' </summary>
    Dim reg As RegistryKey

    ''' <summary>
    ''' Used only in Load's non-Aero branch, to look up desktop windows by title or by class.
    ''' </summary>
    <DllImport("USER32.DLL", EntryPoint:="FindWindow", CharSet:=CharSet.Auto)> _
    Private Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    End Function

    ''' <summary>
    ''' Makes this form a child of the desktop window that Load finds.
    ''' </summary>
    <DllImport("USER32.DLL", EntryPoint:="SetParent", CharSet:=CharSet.Auto)> _
    Private Shared Function SetParent(ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr) As IntPtr
    End Function

    Private Sub Form3_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.DoubleClick

        ' editing and editNumber are set before Show, as in the other two re-edit handlers.
        Dim form8 As New Form8
        '再編集に渡す
        editing = 1
        ' Label2 holds this note's number, and Form8 receives it through editNumber.
        editNumber = Label2.Text
        form8.Show()

        ' Closing here leaves the registry key and the text file in place; only the close-note
        ' menu item deletes them.
        Me.Close()
    End Sub

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load


        ' When editing is 1, the form keeps the number passed in editNumber instead of taking
        ' noteNumber.
        If editing = 1 Then
            Label2.Text = editNumber
        Else
            Label2.Text = noteNumber
        End If
        Label1.Text = Form1.TextBox1.Text
        ' TextBox5 holds the size code, and an empty code counts as 2. Any other value leaves the
        ' designer size and background and writes no size value.
        If Form1.TextBox5.Text = "" Or Form1.TextBox5.Text = "2" Then
            Dim bmp As Bitmap = New Bitmap(Pictures & "\form3-2.bmp")
            '左上のピクセルの色を透過色として設定する
            Dim c As Color = bmp.GetPixel(0, 0)
            bmp.MakeTransparent(c)
            ' Medium layout: a 220 x 242 form with the label at (25, 131), leaving 21 pixels on
            ' its right (25 + 174 + 21 = 220).
            Me.Size = New Size(220, 242)
            Me.BackgroundImage = bmp
            Label1.Size = New Size(174, 66)
            Label1.Location = New Point(25, 131)

            ' Using the same color for BackColor and TransparencyKey also makes any area the
            ' bitmap does not cover see-through, so only the picture's shape shows.
            Me.BackColor = c
            Me.TransparencyKey = c
            reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
            reg.SetValue("size", CStr(2))
            reg.Close()
        ElseIf Form1.TextBox5.Text = "1" Then
            Dim bmp As Bitmap = New Bitmap(Pictures & "\form3-1.bmp")
            '左上のピクセルの色を透過色として設定する
            Dim c As Color = bmp.GetPixel(0, 0)
            bmp.MakeTransparent(c)
            ' Small layout: 174 - 24 - 132 leaves 18 pixels to the right of the label.
            Me.Size = New Size(174, 188)
            Me.BackgroundImage = bmp
            Label1.Size = New Size(132, 50)
            Label1.Location = New Point(24, 102)

            Me.BackColor = c
            Me.TransparencyKey = c
            reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
            reg.SetValue("size", CStr(1))
            reg.Close()
        ElseIf Form1.TextBox5.Text = "3" Then
            Dim bmp As Bitmap = New Bitmap(Pictures & "\form3-3.bmp")
            '左上のピクセルの色を透過色として設定する
            Dim c As Color = bmp.GetPixel(0, 0)
            bmp.MakeTransparent(c)
            ' Large layout: 269 - 22 - 215 leaves 32 pixels to the right of the label.
            Me.Size = New Size(269, 291)
            Me.BackgroundImage = bmp
            Label1.Size = New Size(215, 81)
            Label1.Location = New Point(22, 160)

            Me.BackColor = c
            Me.TransparencyKey = c
            reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
            reg.SetValue("size", CStr(3))
            reg.Close()
        End If

        ' TextBox2 and TextBox3 hold the saved X and Y. Only X is tested, so Y must also convert
        ' to a number whenever X is present.
        If Form1.TextBox2.Text = "" Then

        Else
            ' With no saved X the form keeps its CenterScreen start. Setting Location raises
            ' LocationChanged, which saves the position again under Label2's key.
            ' Mono applies CenterScreen after Load, over the saved place.
            Me.StartPosition = FormStartPosition.Manual
            Me.Location = New Point(Form1.TextBox2.Text, Form1.TextBox3.Text)
        End If

        Me.ContextMenuStrip = ContextMenuStrip1
        IsAeroEnabled()
        ' With Aero on, the form drops to the bottom of the z-order without being moved, resized
        ' or activated. Otherwise it is parented to a desktop window.
        If IsAeroEnabled() Then
            SetWindowPos(Me.Handle, HWND_BOTTOM, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOMOVE Or SWP_NOACTIVATE)
        Else
            Dim hWndProgMan As IntPtr = FindWindow(Nothing, "Program Manager")
            Dim hWndDesktop As IntPtr = FindWindow("WorkerW", Nothing)
            ' A zero handle (no WorkerW found) also counts as not visible, so the form then goes
            ' under Program Manager.
            If IsWindowVisible(hWndDesktop) = 0 Then
                SetParent(Me.Handle, hWndProgMan)
            Else
                SetParent(Me.Handle, hWndDesktop)

            End If

        End If

        ' The value 3 matches this form's class and is rewritten on every load.
        reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
        reg.SetValue("FormName", "3")
        reg.Close()
    End Sub

    ''' <summary>
    ''' Removes the note for good, in this order: text file, optional log entry, registry key tree,
    ''' window.
    ''' </summary>
    Private Sub この付箋を閉じるToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles この付箋を閉じるToolStripMenuItem.Click
        'txtのデータ削除

        Dim filepath As String = texts & "\" & Label2.Text & ".txt"

        ' File.Delete does nothing when the file is missing, but it throws if the texts folder
        ' itself does not exist.
        System.IO.File.Delete(filepath)

        If Form1.ログをとるToolStripMenuItem.Checked = True Then
            'ログに出力する

            Dim file As String = logFolder & "\log.txt"

            ' True makes the writer append, creating the file if absent. Code page 932 is Shift
            ' JIS, which can hold the Japanese label text.
            Dim writer_log As New StreamWriter(file, True, System.Text.Encoding.GetEncoding(932))

            Dim dtnow As DateTime = DateTime.Now

            ' Each entry is a blank line, then 終了日 with the current time, then the note's text.
            writer_log.Write(vbNewLine & "終了日")
            writer_log.Write(dtnow.ToString & vbNewLine)

            writer_log.Write(Label1.Text & vbNewLine)

            writer_log.Close()
        Else

        End If

        'レジストリキー削除

        Registry.CurrentUser.DeleteSubKeyTree("Software\dalrabex\" & Label2.Text)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves every move under the note's key, whether it comes from dragging or from Load. Label3
    ''' and Label4 mirror the values.
    ''' </summary>
    Private Sub Form3_LocationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        locaX = Location.X
        Label3.Text = locaX
        locaY = Location.Y
        Label4.Text = locaY

        reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
        reg.SetValue("LocationX", locaX)
        reg.SetValue("LocationY", locaY)
        reg.Close()

    End Sub

    Private Sub Label1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.DoubleClick

        Dim form8 As New Form8
        '再編集に渡す
        editing = 1
        editNumber = Label2.Text
        form8.Show()

        Me.Close()
    End Sub

    ''' <summary>
    ''' Cursor position inside the form or label when the button went down, which is the drag's
    ''' reference point.
    ''' </summary>
    Private mousePoint As Point

    Private Sub Form3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, Label1.MouseMove
        If (e.Button And System.Windows.Forms.MouseButtons.Left) = _
            System.Windows.Forms.MouseButtons.Left Then
            ' Pressed at (10, 5) with the cursor now at (14, 2), the form moves 4 right and 3 up.
            ' Left and Top are set one after the other, so a step can raise LocationChanged twice.
            Me.Left += e.X - Me.mousePoint.X
            Me.Top += e.Y - Me.mousePoint.Y
        End If
    End Sub

    Private Sub Form3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, Label1.MouseDown
        Me.mousePoint = New Point(e.X, e.Y)
    End Sub

    ''' <summary>
    ''' The chosen font and color apply only to Label1 and are not written to the registry here.
    ''' </summary>
    Private Sub フォントの変更ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォントの変更ToolStripMenuItem.Click
        FontDialog1.FontMustExist = True
        If FontDialog1.ShowDialog() = _
            Windows.Forms.DialogResult.OK Then
            Me.Label1.Font = FontDialog1.Font
            Me.Label1.ForeColor = FontDialog1.Color
        End If
        FontDialog1.Dispose()
    End Sub

    ''' <summary>
    ''' Same as Load's size 3 branch, except the previous background bitmap is disposed before it is
    ''' replaced.
    ''' </summary>
    Private Sub 大ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 大ToolStripMenuItem.Click
        Dim bmp As Bitmap = New Bitmap(Pictures & "\form3-3.bmp")
        '左上のピクセルの色を透過色として設定する
        Dim c As Color = bmp.GetPixel(0, 0)
        bmp.MakeTransparent(c)
        Me.Size = New Size(269, 291)
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = bmp
        Label1.Size = New Size(215, 81)
        Label1.Location = New Point(22, 160)

        Me.BackColor = c
        Me.TransparencyKey = c
        reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
        reg.SetValue("size", CStr(3))
        reg.Close()
    End Sub

    ''' <summary>
    ''' Same as Load's size 2 branch, disposing the previous background first.
    ''' </summary>
    Private Sub 中ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 中ToolStripMenuItem.Click


        Dim bmp As Bitmap = New Bitmap(Pictures & "\form3-2.bmp")
        '左上のピクセルの色を透過色として設定する
        Dim c As Color = bmp.GetPixel(0, 0)
        bmp.MakeTransparent(c)
        Me.Size = New Size(220, 242)
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = bmp
        Label1.Size = New Size(174, 66)
        Label1.Location = New Point(25, 131)

        Me.BackColor = c
        Me.TransparencyKey = c

        reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
        reg.SetValue("size", CStr(2))
        reg.Close()
    End Sub

    ''' <summary>
    ''' Same as Load's size 1 branch, disposing the previous background first.
    ''' </summary>
    Private Sub 小ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 小ToolStripMenuItem.Click
        Dim bmp As Bitmap = New Bitmap(Pictures & "\form3-1.bmp")
        '左上のピクセルの色を透過色として設定する
        Dim c As Color = bmp.GetPixel(0, 0)
        bmp.MakeTransparent(c)
        Me.Size = New Size(174, 188)
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = bmp
        Label1.Size = New Size(132, 50)
        Label1.Location = New Point(24, 102)

        Me.BackColor = c
        Me.TransparencyKey = c
        reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
        reg.SetValue("size", CStr(1))
        reg.Close()
    End Sub

    Private Sub 内容の変更ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 内容の変更ToolStripMenuItem.Click
        Dim form8 As New Form8
        '再編集に渡す
        editing = 1
        ' Passes Label2's number through editNumber with editing set to 1, so a Form3 loaded while
        ' editing is 1 keeps that number.
        editNumber = Label2.Text
        form8.Show()
        Me.Close()

    End Sub
End Class
