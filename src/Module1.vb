' Holds the program's shared state and helpers. Its field initializers open the program's registry
' key and derive the picture, text and log folders from its Path value and from My Documents.
' editNumber and editing tie the edit window to the note it works on. Win32 declarations support
' z-order placement and checking whether a DLL can be loaded, which IsAeroEnabled uses before it
' queries desktop composition.
Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Module Module1
    Public TextFile As System.IO.StreamReader
    Public locaX, locaY, regStart As String
    Public X, Y, formShape As Integer
    Public Const regPlace As String = "Software\dalrabex"
    ''' <summary>
    ''' The number of the note being edited, e.g. 3 gives texts\3.txt and the key
    ''' Software\dalrabex\3.
    ''' </summary>
    Public editNumber As Integer
    Private Declare Function DwmIsCompositionEnabled Lib "dwmapi" (ByRef pfEnabled As Integer) As Integer
    Private Declare Function FreeLibrary Lib "kernel32" Alias "FreeLibrary" (ByVal hLibModule As Integer) As Integer
    Private Declare Function LoadLibraryA Lib "kernel32" Alias "LoadLibraryA" (ByVal lpLibFileName As String) As Integer
    Public Declare Function LoadLibrary Lib "kernel32.dll" Alias _
     "LoadLibraryA" (ByVal lpLibFileName As String) As Integer
    Public Declare Function GetModuleHandle Lib "kernel32.dll" Alias _
     "GetModuleHandleA" (ByVal hModule As Integer, _
       ByVal lpProcName As String) As Integer
    Public Declare Function IsWindowVisible Lib "user32.dll" Alias _
     "IsWindowVisible" (ByVal hWnd As Integer) As Integer
    Public noteNumber As Integer = 100
    Public Declare Function SetWindowPos Lib "user32" _
    (ByVal hWnd As Integer, _
     ByVal hWndInsertAfter As Integer, _
     ByVal x As Integer, _
     ByVal y As Integer, _
     ByVal cx As Integer, _
     ByVal cy As Integer, _
     ByVal wFlags As Integer) As Integer

    ''' <summary>
    ''' Values for SetWindowPos; the SWP flags can be Or'ed, e.g. SWP_NOSIZE Or SWP_NOMOVE = 3
    ''' changes only the z-order.
    ''' </summary>
    Public Const HWND_TOPMOST As Integer = -1
    Public Const HWND_NOTOPMOST As Integer = -2
    Public Const HWND_BOTTOM As Integer = 1
    Public Const SWP_NOSIZE As Integer = 1
    Public Const SWP_NOMOVE As Integer = 2
    Public Const SWP_NOACTIVATE As Integer = 16
    Public regkey As Microsoft.Win32.RegistryKey = Registry. _
            CurrentUser.OpenSubKey("Software\dalrabex", False)
    Public fPath As String = regkey.GetValue("Path")
    Public texts As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\dalrabex\texts"
    Public logFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\dalrabex"
    ''' <summary>
    ''' Joined with no separator, so the registry Path value needs a trailing backslash for
    ''' picture\form1.bmp to resolve.
    ''' </summary>
    Public Pictures As String = fPath & "picture"
    ''' <summary>
    ''' Form8 sets this back to 0 when it closes.
    ''' </summary>
    Public editing As Integer = 0


    ''' <summary>
    ''' Returns False unless dwmapi can be loaded and composition is reported as enabled (nonzero).
    ''' </summary>
    Public Function IsAeroEnabled() As Boolean
        Dim AeroEnabled As Long, dwmlib As Boolean
        dwmlib = IsDLLPresent("dwmapi")
        If dwmlib = True Then
            DwmIsCompositionEnabled(AeroEnabled)
            If AeroEnabled Then
                IsAeroEnabled = True
            End If
        End If
    End Function

    Public Function IsDLLPresent(ByVal sDLL As String) As Boolean
        ' Any error jumps to the end, so the function then returns its default, False.
        On Error GoTo QuitSub
        Dim [lib] As Integer
        ' The library is loaded only to see whether it exists, then freed at once.
        [lib] = LoadLibraryA(sDLL)
        If [lib] <> 0 Then
            FreeLibrary([lib])
            IsDLLPresent = True
        End If
QuitSub:
    End Function

End Module
