' A window titled "Logger32", made by the tests: it records each registered message that it gets
' as "Logger32 n: wParam, lParam" and answers as the logger does.
Public Class TestLogger32
    Inherits Form
    Public ReadOnly Received As New List(Of String)
    Public ReadOnly TextBox As New TextBox
    Public RecordBox As IntPtr
    Private ReadOnly names As New List(Of Integer)
    Private refusals As Integer
    Private client As IntPtr

    Public Sub New(Optional ByVal refuse As Integer = 0)
        refusals = refuse
        For i = 1 To 5
            names.Add(RegisterWindowMessage("Logger32 " & i))
        Next
        Controls.Add(TextBox)
        Text = "Logger32"
        Show()
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        If names.Contains(m.Msg) Then
            Received.Add("Logger32 " & (names.IndexOf(m.Msg) + 1) & ": " & m.WParam.ToString() & ", " & m.LParam.ToString())
            Select Case m.WParam.ToInt32()
                Case 1 ' an offer: refused (lParam 0) while refusals are left, else accepted
                    client = m.LParam
                    refusals -= 1
                    PostMessage(client, m.Msg, 0, If(refusals >= 0, IntPtr.Zero, Handle))
                Case 2
                    RecordBox = m.LParam
                Case 12
                    PostMessage(client, m.Msg, 3, TextBox.Handle)
            End Select
        End If
        MyBase.WndProc(m)
    End Sub

    ' Sends text to CheckFriend's record box, as the logger does with each record.
    Public Sub SendRecord(ByVal text As String)
        SendMessage(RecordBox, 12, 0, text)
    End Sub
End Class
