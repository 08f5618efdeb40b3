' Stand-in for the Logger32 logging program, no more than CheckFriend uses: it answers the
' registered messages "Logger32 1" ... "Logger32 5" (a number on its command line says how many
' offers to refuse first), lists every message it gets, sends a call or <EOR> to the record box
' with WM_SETTEXT, posts 99 and 105, and its text box shows what CheckFriend sends it.
Imports System.Runtime.InteropServices
Public Class Logger32Form
    Inherits Form
    Private Declare Function RegisterWindowMessage Lib "user32" Alias "RegisterWindowMessageA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String) As Integer
    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, <MarshalAs(UnmanagedType.LPStr)> ByVal lParam As String) As IntPtr
    Private Const WM_SETTEXT As Integer = 12

    Private ReadOnly names As New List(Of Integer)
    Private refusals As Integer
    Private client As IntPtr
    Private connection As Integer
    Friend recordBox As IntPtr
    Friend ReadOnly Messages As New ListBox With {.Dock = DockStyle.Fill}
    Friend ReadOnly TextBox As New TextBox With {.Dock = DockStyle.Top}
    Private ReadOnly CallField As New TextBox With {.Width = 90}
    Private ReadOnly Radio As New NumericUpDown With {.Width = 40, .Value = 1}
    Private WithEvents SendCall As New Button With {.Text = "Call", .AutoSize = True}
    Private WithEvents SendEor As New Button With {.Text = "<EOR>", .AutoSize = True}
    Private WithEvents Post99 As New Button With {.Text = "99", .AutoSize = True}
    Private WithEvents Post105 As New Button With {.Text = "105", .AutoSize = True}

    Public Sub New(ByVal refuse As Integer)
        refusals = refuse
        For i = 1 To 5
            names.Add(RegisterWindowMessage("Logger32 " & i))
        Next
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
        buttons.Controls.AddRange({CallField, SendCall, SendEor, Radio, Post99, Post105})
        Controls.AddRange({Messages, TextBox, buttons})
        Text = "Logger32"
        StartPosition = FormStartPosition.Manual
        Location = New Drawing.Point(240, 0)
        ClientSize = New Drawing.Size(420, 260)
    End Sub

    Shared Sub Main(ByVal args As String())
        Application.Run(New Logger32Form(If(args.Length > 0, CInt(args(0)), 0)))
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        Dim name As Integer = names.IndexOf(m.Msg) + 1
        If name > 0 Then
            Messages.Items.Add("Logger32 " & name & ": wParam " & m.WParam.ToString() & ", lParam " & m.LParam.ToString())
            Select Case m.WParam.ToInt32()
                Case 1 ' an offer: accept with a handle, or refuse with 0
                    client = m.LParam
                    connection = m.Msg
                    refusals -= 1
                    PostMessage(client, m.Msg, 0, If(refusals >= 0, IntPtr.Zero, Handle))
                Case 2
                    recordBox = m.LParam
                Case 12
                    PostMessage(client, m.Msg, 3, TextBox.Handle)
            End Select
        End If
        MyBase.WndProc(m)
    End Sub

    ' Sends text to CheckFriend's record box, as the logger does with each record.
    Friend Sub SendRecord(ByVal text As String)
        SendMessage(recordBox, WM_SETTEXT, 0, text)
    End Sub

    Private Sub SendCall_Click(sender As Object, e As EventArgs) Handles SendCall.Click
        SendRecord("<CALL:" & CallField.Text.Length & ">" & CallField.Text)
    End Sub

    Private Sub SendEor_Click(sender As Object, e As EventArgs) Handles SendEor.Click
        SendRecord("<EOR>")
    End Sub

    Private Sub Post99_Click(sender As Object, e As EventArgs) Handles Post99.Click
        PostMessage(client, connection, 99, CInt(Radio.Value))
    End Sub

    Private Sub Post105_Click(sender As Object, e As EventArgs) Handles Post105.Click
        PostMessage(client, connection, 105, 0)
    End Sub
End Class
