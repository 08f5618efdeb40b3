' Stand-in for Windows' user32, the receiving side of WM_SETTEXT: libuser32.so calls Install on
' its first call in a program, and the filter then puts the text that SendMessageA left on the
' window into this program's control, on the UI thread, as Windows does.
Imports System.Runtime.InteropServices
Imports System.Text
Public Class MessageHook
    Implements IMessageFilter
    Private Const WM_SETTEXT As Integer = 12
    Private Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hWnd As IntPtr, <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As StringBuilder, ByVal nMaxCount As Integer) As Integer

    Public Shared Sub Install()
        Application.AddMessageFilter(New MessageHook())
    End Sub

    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        If m.Msg <> WM_SETTEXT Then Return False
        Dim target As Control = Control.FromHandle(m.HWnd)
        If target Is Nothing Then Return False
        Dim text As New StringBuilder(65536)
        GetWindowText(m.HWnd, text, text.Capacity)
        target.Text = text.ToString()
        Return True
    End Function
End Class
