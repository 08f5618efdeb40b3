Imports System.Runtime.InteropServices
Module Module1
    ' Windows window messaging, from the library "user32". The strings are passed in only.
    Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpClassName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpWindowName As String) As IntPtr
    Public Declare Function RegisterWindowMessage Lib "user32" Alias "RegisterWindowMessageA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String) As Integer
    Public Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean
    ' wParam and a number lParam are Longs (64-bit, as WPARAM and LPARAM), so that each call picks its form.
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Long, ByVal lParam As Long) As IntPtr
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Long, <MarshalAs(UnmanagedType.LPStr)> ByVal lParam As String) As IntPtr

    Public L32hWnd As IntPtr              ' Logger32's window
    Public L32Msg As Integer              ' the registered message in use
    Public GhW As IntPtr                  ' this program's window
    Public Logger32TextBoxhWnd As IntPtr  ' Logger32's text box, target of WM_SETTEXT
    Public Connected As Boolean
    Public rejectRetry As Integer         ' milli-seconds between the registered messages tried
    Public lookForLogger32Interval As Integer ' milli-seconds between looks for Logger32
    Public L32MsgName As String           ' the name of the registered message in use
    Public RadioInUse As String

    ' The timer looks for Logger32 every lookForLogger32Interval milli-seconds until it is found.
    Public Sub connectToLogger32()
        frmMain.Timer.Interval = lookForLogger32Interval
        frmMain.Timer.Enabled = True
    End Sub
End Module
