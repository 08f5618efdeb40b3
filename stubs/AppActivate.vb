' Stand-in for Microsoft.VisualBasic's AppActivate, whose Mono version looks only at this
' program's own forms: it raises the window titled Title through user32, and throws as Windows
' does when there is none. Compiled into CheckFriend, where it is found before Mono's.
Module AppActivateStub
    Private Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As IntPtr) As Boolean

    Public Sub AppActivate(ByVal Title As String)
        Dim hWnd As IntPtr = FindWindow(vbNullString, Title)
        If hWnd = IntPtr.Zero Then Throw New ArgumentException("Process '" & Title & "' was not found.")
        SetForegroundWindow(hWnd)
    End Sub
End Module
