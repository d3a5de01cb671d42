' Shows one sticky note as a borderless, shaped window whose text comes from Form1.TextBox1 and
' whose numeric id sits in Label2. That id names both the registry subkey Software\dalrabex\<id>
' and the note's text file. Load picks one of three sizes and a background bitmap, then records
' the size, its position and FormName under that subkey. Dragging with the left button moves the
' window, and each move rewrites LocationX and LocationY. The close menu deletes the file and the
' subkey, while the edit actions hand the id to Form8 through editing and editNumber before
' closing this window.
Imports Microsoft.Win32
Imports System.IO
Imports System.Runtime.InteropServices
Public Class Form2
    ''' <summary>
    ''' Shared by every handler: each one opens or creates the note's subkey, writes its values and
    ''' closes it straight away, so no key stays open between events.
    ''' </summary>
    Dim reg As RegistryKey

    Public Const GW_HWNDLAST As Integer = 1

    <DllImport("USER32.DLL", EntryPoint:="FindWindow", CharSet:=CharSet.Auto)> _
    Private Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    End Function

    <DllImport("USER32.DLL", EntryPoint:="SetParent", CharSet:=CharSet.Auto)> _
    Private Shared Function SetParent(ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr) As IntPtr
    End Function

    Public Declare Function GetWindow Lib "user32.dll" (ByVal hWnd As Integer, ByVal uCmd As Integer) As Integer

    Public Sub New()
        InitializeComponent()
        ' MouseDown is wired by hand for both the form and Label1, so the grab offset is stored
        ' whichever surface is pressed; MouseMove covers the same two controls through its Handles
        ' clause.
        AddHandler Me.MouseDown, AddressOf Form2_MouseDown
        AddHandler Label1.MouseDown, AddressOf Form2_MouseDown
    End Sub

    ''' <summary>
    ''' Double-clicking the form, double-clicking the label and the edit menu item all do the same
    ''' thing: they store this note's id for Form8 and close this window.
    ''' </summary>
    Private Sub Form2_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.DoubleClick

        Dim form8 As New Form8
        editing = 1
        editNumber = CInt(Label2.Text)
        form8.Show()
        Me.Close()

    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' When editing is 1 the id comes from editNumber, which the edit handlers set to this note's
        ' id, so a reopened note reuses the same registry key and text file.
        If editing = 1 Then
            Label2.Text = editNumber
        Else
            Label2.Text = noteNumber
        End If
        Label1.Text = Form1.TextBox1.Text


        ' An empty value counts as medium. A value other than "", "1", "2" or "3" matches no
        ' branch, so no size, bitmap or size entry is set.
        If Form1.TextBox5.Text = "" Or Form1.TextBox5.Text = "2" Then
            '中（デフォルト）
            Me.Size = New Size(200, 304)
            Label1.Location = New Point(41, 149)
            Label1.Size = New Size(126, 93)

            Dim bmp As New Bitmap(Pictures & "\form2-2.bmp")
            ' The colour of the top-left pixel is treated as background; MakeTransparent clears
            ' every pixel of that colour, and TransparencyKey makes the matching form area
            ' see-through, so the window takes the bitmap's outline.
            Dim transparent As Color = bmp.GetPixel(0, 0)
            bmp.MakeTransparent(transparent)
            Me.BackgroundImage = bmp
            Me.BackColor = transparent

            Me.TransparencyKey = transparent

            ' CreateSubKey opens the key if it already exists, so reopening a note overwrites its
            ' size value instead of adding a new key.
            reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
            reg.SetValue("size", CStr(2))
            reg.Close()


        ElseIf Form1.TextBox5.Text = "1" Then
            '小
            Me.Size = New Size(156, 226)

            Label1.Size = New Size(98, 68)
            Label1.Location = New Point(31, 113)
            Dim bmp1 As New Bitmap(Pictures & "\form2-1.bmp")
            Dim transparent1 As Color = bmp1.GetPixel(0, 0)
            bmp1.MakeTransparent(transparent1)
            Me.BackgroundImage = bmp1
            Me.BackColor = transparent1
            Me.TransparencyKey = transparent1

            reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
            reg.SetValue("size", CStr(1))
            reg.Close()

        ElseIf Form1.TextBox5.Text = "3" Then
            '大
            Me.Size = New Size(248, 376)

            Label1.Size = New Size(173, 117)
            Label1.Location = New Point(43, 182)
            Dim bmp As New Bitmap(Pictures & "\form2-3.bmp")
            Dim transparent As Color = bmp.GetPixel(0, 0)
            bmp.MakeTransparent(transparent)
            Me.BackgroundImage = bmp
            Me.BackColor = transparent

            Me.TransparencyKey = transparent

            reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
            reg.SetValue("size", CStr(3))
            reg.Close()
        End If


        If Form1.TextBox2.Text = "" Then

        Else
            ' The strings are converted to integers, so TextBox3 must also hold a number whenever
            ' TextBox2 is not empty.
            ' Mono applies CenterScreen after Load, over the saved place.
            Me.StartPosition = FormStartPosition.Manual
            ' The two strings are turned into integers by implicit conversion; setting Location
            ' here also raises LocationChanged, which saves the position again.
            Me.Location = New Point(Form1.TextBox2.Text, Form1.TextBox3.Text)
        End If

        Me.ContextMenuStrip = ContextMenuStrip1

        ' FormName "2" is stored for this note under its id key.
        reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" + Label2.Text)
        reg.SetValue("FormName", "2")
        reg.Close()

        IsAeroEnabled()

        If IsAeroEnabled Then
            ' This places the window at the bottom of the z-order, keeping its size, place and focus.
            SetWindowPos(Me.Handle, HWND_BOTTOM, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOMOVE Or SWP_NOACTIVATE)
        Else
            ' Without Aero the note is made a child of the desktop's WorkerW window when that
            ' window is visible, and of the Program Manager window otherwise.
            Dim hWndMPC As IntPtr = FindWindow(Nothing, "Program Manager")
            Dim hWndWorker As IntPtr = FindWindow("WorkerW", Nothing)
            If IsWindowVisible(hWndWorker) = 0 Then
                SetParent(Me.Handle, hWndMPC)
            Else
                SetParent(Me.Handle, hWndWorker)
            End If
        End If

    End Sub

    'この付箋をとじる----------------------------------------------------------------------
    Private Sub この付箋を閉じるToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles この付箋を閉じるToolStripMenuItem.Click

        ' The text file is named after the id, for example id 7 gives "7.txt" in the texts folder.
        Dim fileName As String = texts & "\" + Label2.Text + ".txt"
        System.IO.File.Delete(fileName)

        If Form1.ログをとるToolStripMenuItem.Checked = True Then
            'ログ-------------------------------------------------------------------
            Dim path_log As String = logFolder & "\log.txt"
            ' The log is opened in append mode with code page 932 (Shift_JIS). The close date and
            ' the note text are added after a blank line.
            Dim sw As New System.IO.StreamWriter(path_log, True, System.Text.Encoding.GetEncoding(932))
            Dim endDate As Date = Date.Now
            sw.Write(vbCrLf & "終了日")
            sw.Write(endDate.ToString & vbCrLf)
            'Label1.Textはメッセージ内容
            sw.Write(Label1.Text + vbCrLf)
            sw.Close()
            'ログ-------------------------------------------------------------------
        Else

        End If

        ' DeleteSubKeyTree removes the whole subkey, with size, location and FormName.
        Registry.CurrentUser.DeleteSubKeyTree("Software\dalrabex\" & Label2.Text)


        Me.Close()

    End Sub



    ''位置-----------------------------------------------------------------------
    'レジストリ保存
    Private Sub Form2_LocationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged

        ' This fires on every drag step, so the registry is written once per mouse move; Label3
        ' and Label4 show the same coordinates.
        locaX = Me.Location.X
        Label3.Text = locaX

        locaY = Me.Location.Y
        Label4.Text = locaY

        reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)

        reg.SetValue("LocationX", locaX)
        reg.SetValue("LocationY", locaY)
        reg.Close()

    End Sub

    Private Sub Label1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.DoubleClick

        Dim form8 As New Form8
        editing = 1
        ' CInt needs Label2 to hold a number; the same id is used again when Form8 handles the
        ' edit.
        editNumber = CInt(Label2.Text)
        form8.Show()
        Me.Close()

    End Sub

    Dim mousePoint As Point

    ''' <summary>
    ''' e.X and e.Y are relative to the control under the cursor. If the grab was at (10,20) and the
    ''' cursor is now at (15,18), the form moves 5 right and 2 up, which brings the cursor back onto
    ''' the grab point.
    ''' </summary>
    Private Sub Form2_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, Label1.MouseMove
        'マウスがドラッグされているとき
        If (e.Button And Windows.Forms.MouseButtons.Left) = _
            Windows.Forms.MouseButtons.Left Then
            'フォームを移動する
            Me.Left += e.X - mousePoint.X
            Me.Top += e.Y - mousePoint.Y
        End If
    End Sub

    Private Sub Form2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Stores the grab point in the coordinates of whichever control was pressed; MouseMove
        ' compares against it in those same coordinates.
        mousePoint = New Point(e.X, e.Y)
    End Sub



    Private Sub フォントの変更ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォントの変更ToolStripMenuItem.Click

        FontDialog1.FontMustExist = True
        If FontDialog1.ShowDialog() = DialogResult.OK Then
            ' Font and colour are applied to Label1 only; this handler writes nothing to the
            ' registry.
            Me.Label1.Font = FontDialog1.Font
            Me.Label1.ForeColor = FontDialog1.Color
        End If
        FontDialog1.Dispose()

    End Sub

    ''' <summary>
    ''' Uses the same size and bitmap as Load's "3" branch, but disposes the current background
    ''' first. It therefore relies on a background having been set already.
    ''' </summary>
    Private Sub 大ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 大ToolStripMenuItem.Click
        Me.Size = New Size(248, 376)
        Label1.Size = New Size(173, 117)
        Label1.Location = New Point(43, 182)
        Dim bmp As New Bitmap(Pictures & "\form2-3.bmp")
        Dim transparent As Color = bmp.GetPixel(0, 0)
        bmp.MakeTransparent(transparent)
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = bmp
        Me.BackColor = transparent

        Me.TransparencyKey = transparent
        reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
        reg.SetValue("size", CStr(3))
        reg.Close()

    End Sub

    ''' <summary>
    ''' Matches Load's medium branch, including the saved size value of 2.
    ''' </summary>
    Private Sub 中ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 中ToolStripMenuItem.Click

        Me.Size = New Size(200, 304)
        Label1.Size = New Size(126, 93)
        Label1.Location = New Point(41, 149)
        Dim bmp As New Bitmap(Pictures & "\form2-2.bmp")
        Dim transparent As Color = bmp.GetPixel(0, 0)
        bmp.MakeTransparent(transparent)
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = bmp
        Me.BackColor = transparent

        Me.TransparencyKey = transparent

        reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
        reg.SetValue("size", CStr(2))
        reg.Close()
    End Sub

    Private Sub 小ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 小ToolStripMenuItem.Click
        ' Loads and keys the bitmap before resizing; every size ends with BackColor and
        ' TransparencyKey set to the same colour.
        Dim bmp1 As New Bitmap(Pictures & "\form2-1.bmp")
        Dim transparent1 As Color = bmp1.GetPixel(0, 0)
        bmp1.MakeTransparent(transparent1)
        Me.Size = New Size(156, 226)
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = bmp1

        Label1.Size = New Size(98, 68)
        Label1.Location = New Point(31, 113)


        Me.BackColor = transparent1
        Me.TransparencyKey = transparent1
        reg = Registry.CurrentUser.CreateSubKey("Software\dalrabex\" & Label2.Text)
        reg.SetValue("size", CStr(1))
        reg.Close()
    End Sub


    ''' <summary>
    ''' Same steps as the two double-click handlers; Form8 reads editing and editNumber when it
    ''' reopens the note.
    ''' </summary>
    Private Sub 内容の変更ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 内容の変更ToolStripMenuItem.Click

        Dim form8 As New Form8
        editing = 1
        editNumber = CInt(Label2.Text)
        form8.Show()
        Me.Close()


    End Sub
End Class
