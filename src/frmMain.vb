' Connects to the Logger32 program through registered window messages, reads callsign text that
' then appears in RichTextBox1, and looks each callsign up in a text file chosen by the user.
' Timer_Tick finds the Logger32 window, registers a message name and posts a request carrying this
' form's handle. WndProc handles the reply: on rejection the timer tries the next of five names,
' and on acceptance it passes Logger32 the RichTextBox1 handle. Each change to that box is parsed
' for a CALL field, and Check then shows the matching name and can send it back to the Logger32
' text box handle that arrived with wParam 3.
Imports System.IO
Public Class frmMain
    ''' <summary>
    ''' posCall, lenCall and strCall hold the position, declared length and value of the CALL field
    ''' parsed in RichTextBox1_TextChanged; strCall is what Check searches for.
    ''' </summary>
    Dim posCall As Integer
    Dim lenCall As Integer
    Dim strCall As String
    Dim FileName As String
    Dim FileTitle As String
    Dim found As Boolean
    Dim strLine As String
    Dim matchedLines As String
    Dim strSplitArray() As String
    Dim strName As String
    ''' <summary>
    ''' Cursor position inside the control when the left button went down, used as the grab point
    ''' for dragging the borderless form.
    ''' </summary>
    Private mousePoint As Point

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Only the registered message is decoded here, and every message, including this one,
        ' still reaches the base procedure.
        If m.Msg = L32Msg Then
            Select Case m.WParam
                Case 0    ' Acknowledgement of registered message from Logger32
                    Label2.Text = Label2.Text & vbCrLf & "Logger32 replied with " & CInt(m.LParam)
                    If m.LParam = 0 Then ' Not accepted
                        Connected = False
                        ' Setting the interval to rejectRetry instead of lookForLogger32Interval
                        ' is what makes the next tick take the retry branch and try the next
                        ' message name.
                        Timer.Interval = rejectRetry
                        Timer.Enabled = True
                    Else
                        Connected = True
                        Label2.Text = "Connected to Logger32 using RegisteredWindowsMessage: " & L32MsgName
                        Label4.BackColor = Color.LightGreen
                        ' Once accepted, the RichTextBox1 handle is posted with wParam 2; text
                        ' that then appears in that box is parsed by RichTextBox1_TextChanged.
                        PostMessage(L32hWnd, L32Msg, 2, RichTextBox1.Handle)
                    End If
                Case 1    ' Reject return value
                    Exit Select
                Case 3     ' Return of 12 key
                    ' Handle of the Logger32 text box, the target of the message 12 sends in
                    ' Command1_Click and Check.
                    Logger32TextBoxhWnd = m.LParam
                Case 99
                    RadioInUse = "Using Radio " & CInt(m.LParam)
                ' Codes 100 and 101 are deliberately ignored.
                Case 100
                Case 101
                Case 105
                    Label3.Text = "Received message 105"
            End Select
        End If
        MyBase.WndProc(m) ' Pass all other messages through for processing
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim message As String = sndText.Text
        ' Nothing is sent until text is entered and the wParam 3 reply has supplied the target
        ' handle.
        If Len(message) > 0 And Logger32TextBoxhWnd <> 0 Then
            ' Message 12 is the standard Win32 WM_SETTEXT, so the target box's contents are
            ' replaced by the string.
            SendMessage(Logger32TextBoxhWnd, 12, 0, message) ' Lparam must be zero
        End If
        AppActivate("Logger32")
    End Sub
    ' SEND MESSAGE 25 AND 26
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        PostMessage(L32hWnd, L32Msg, 25, 1) ' must set both bits to add these frequencies
        PostMessage(L32hWnd, L32Msg, 26, 1) ' must set both bits to add these frequencies
        AppActivate("Logger32")
    End Sub
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        ' Post message 12 to get focus
        PostMessage(L32hWnd, L32Msg, 12, 0)
        AppActivate("Logger32")
    End Sub

    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        PostMessage(L32hWnd, L32Msg, 11, 0)
        AppActivate("Logger32")
    End Sub

    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        PostMessage(L32hWnd, L32Msg, 25, 0) ' must set both bits to remove these frequencies
        PostMessage(L32hWnd, L32Msg, 26, 0) ' must set both bits to remove these frequencies
        AppActivate("Logger32")
    End Sub

    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' GhW is sent as lParam with every wParam 1 connection request so Logger32 can reply to
        ' this window.
        GhW = Handle
        Timer.Enabled = False
        rejectRetry = 200           ' milli-seconds to delay before trying to reconnect
        lookForLogger32Interval = 5000      ' milli-seconds to delay before trying to connect to Logger32
        connectToLogger32()         ' Start by trying to find Logger32 and communicate with it
        ' The checked state is restored from settings here and saved back in frmMain_FormClosed.
        AutoTransferToolStripMenuItem.Checked = My.Settings.AutoTransfer
        FileName = TextBox1.Text
        FileTitle = TextBox2.Text
        ' An empty path also makes Check exit before reading anything.
        If FileName = "" Then
            Label5.Text = "Select Text file first"
            Label5.ForeColor = Color.Red
        Else
            Label5.Text = TextBox2.Text
            Label5.ForeColor = Color.Blue
        End If
    End Sub
    Private Sub frmMain_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Connected Then
            ' SendMessage, unlike PostMessage, waits until Logger32 has processed the release
            ' before the form finishes closing.
            SendMessage(L32hWnd, L32Msg, 4, 0) ' any time client exits it must relinquish command and let the logger32 owner continue
        End If
        My.Settings.AutoTransfer = AutoTransferToolStripMenuItem.Checked
    End Sub
    Private Sub RichTextBox1_TextChanged(sender As Object, e As EventArgs) Handles RichTextBox1.TextChanged
        ' Text that is exactly "<EOR>" resets the labels instead of being parsed.
        If RichTextBox1.Text = "<EOR>" Then
            Label6.Text = "CheckFriend ver1.0"
            Label5.Text = FileTitle
            Label5.ForeColor = Color.Blue
            Exit Sub
        End If

        If RichTextBox1.Text = "" Then Exit Sub
        RichTextBox1.SelectionStart = Len(RichTextBox1.Text)
        posCall = InStr(RichTextBox1.Text, "<CALL:") ' is CALL in progress
        If posCall <> 0 Then
            ' The length field has one or two digits: for "<CALL:5>K1ABC", position posCall+7 is
            ' ">", so lenCall is 5 and strCall is "K1ABC"; for "<CALL:10>", that position is "0",
            ' so two digits are read and the value starts one character later.
            If Mid(RichTextBox1.Text, posCall + 7, 1) = ">" Then
                lenCall = Val(Mid(RichTextBox1.Text, posCall + 6, 1))
                strCall = Mid(RichTextBox1.Text, posCall + 8, lenCall)
            Else
                lenCall = Val(Mid(RichTextBox1.Text, posCall + 6, 2))
                strCall = Mid(RichTextBox1.Text, posCall + 9, lenCall)
            End If
            Label6.Text = strCall
            Check()
        End If
    End Sub
    Private Sub Timer_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer.Tick
        ' The interval tells the two phases apart. lookForLogger32Interval means the Logger32
        ' window is still being looked for. Any other value means the last registered message was
        ' rejected, so the next name is tried.
        If (Timer.Interval = lookForLogger32Interval) Then
            L32hWnd = FindWindow(vbNullString, "Logger32")   ' get Logger32 window handle
            ' can only register a message with its own hwnd
            If L32hWnd = 0 Then Exit Sub ' Logger32 not there yet, do not start this timer up again
            ' The timer stops once a request is posted; only a rejection in WndProc starts it
            ' again.
            Timer.Enabled = False
            L32Msg = RegisterWindowMessage("Logger32 1")
            L32MsgName = "Logger32 1"
            PostMessage(L32hWnd, L32Msg, 1, GhW)
        Else
            ' The current attempt is identified by comparing L32Msg with freshly registered IDs,
            ' which works because RegisterWindowMessage returns the same ID for the same string;
            ' for example, a rejection of "Logger32 1" leads to "Logger32 2".
            If L32Msg = RegisterWindowMessage("Logger32 1") Then
                L32MsgName = "Logger32 2"
                L32Msg = RegisterWindowMessage("Logger32 2")
                PostMessage(L32hWnd, L32Msg, 1, GhW)
                Label2.Text = "Attempting connection with Logger32 2"
            ElseIf L32Msg = RegisterWindowMessage("Logger32 2") Then
                L32MsgName = "Logger32 3"
                L32Msg = RegisterWindowMessage("Logger32 3")
                PostMessage(L32hWnd, L32Msg, 1, GhW)
                Label2.Text = "Attempting connection with Logger32 3"
            ElseIf L32Msg = RegisterWindowMessage("Logger32 3") Then
                L32MsgName = "Logger32 4"
                L32Msg = RegisterWindowMessage("Logger32 4")
                PostMessage(L32hWnd, L32Msg, 1, GhW)
                Label2.Text = "Attempting connection with Logger32 4"
            ElseIf L32Msg = RegisterWindowMessage("Logger32 4") Then
                L32MsgName = "Logger32 5"
                L32Msg = RegisterWindowMessage("Logger32 5")
                PostMessage(L32hWnd, L32Msg, 1, GhW)
                Label2.Text = "Attempting connection with Logger32 5"
            ElseIf L32Msg = RegisterWindowMessage("Logger32 5") Then
                ' A rejection of the fifth name ends the attempts.
                Timer.Enabled = False
                MsgBox("Unable to connect to Logger32.  I tried 5 different registered messages and all were rejected", vbOKOnly, "Too busy")
                Label2.Text = "Failed to connect to Logger32"
            End If
            ' The timer is stopped after every retry, so the next one waits for another rejection
            ' reply.
            Timer.Enabled = False
        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub OpenTextFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenTextFileToolStripMenuItem.Click
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            FileName = OpenFileDialog1.FileName
            TextBox1.Text = FileName
            ' Only the name without its directory is shown in TextBox2 and Label5.
            FileTitle = Path.GetFileName(FileName)
            TextBox2.Text = FileTitle
            Label5.Text = FileTitle
            Label5.ForeColor = Color.Blue
        End If
    End Sub
    Private Sub Check()
        ' found and matchedLines are reset on every call, but strName keeps its previous value
        ' when no line matches.
        found = False
        matchedLines = ""
        If FileName = "" Then Exit Sub
        If Not File.Exists(FileName) Then
            Label5.Text = "Select Text file first"
            Label5.ForeColor = Color.Red
            Exit Sub
        End If
        Using sr As New StreamReader(FileName, System.Text.Encoding.Default)
            While sr.Peek > -1
                strLine = sr.ReadLine
                ' "=" and spaces become commas so field 0 is the callsign and field 1 the name;
                ' "K1ABC=John" splits into "K1ABC" and "John" and is stored as "K1ABC  John".
                strLine = Replace(strLine, "=", ",")
                strLine = Replace(strLine, " ", ",")
                strSplitArray = Split(strLine, ",")
                If strSplitArray(0) = strCall Then
                    found = True
                    strLine = Replace(strLine, ",", "  ")
                    matchedLines = matchedLines + strLine + vbCrLf
                    ' When several lines match, the name from the last one is kept.
                    If UBound(strSplitArray) > 0 Then strName = strSplitArray(1) Else strName = ""
                End If
            End While
            ' An empty strCall also reaches the Else branch, which shows and may send the current
            ' strName.
            If (Not found) And (strCall <> "") Then
                Label5.Text = "not found"
                Label5.ForeColor = Color.Red
            Else
                Label5.Text = strName
                Label5.ForeColor = Color.Blue
                Select Case AutoTransferToolStripMenuItem.Checked
                    Case True
                        ' Str puts a leading space before positive numbers, so the name "John"
                        ' becomes "<NAME: 4>John".
                        strName = "<NAME:" & Str(Len(strName)) & ">" & strName
                        SendMessage(Logger32TextBoxhWnd, 12, 0, strName)
                        AppActivate("Logger32")
                End Select
            End If
            sr.Close()
        End Using
        ' Logger32 is brought forward again after each completed file scan.
        AppActivate("Logger32")
    End Sub
    Private Sub AutoTransferToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutoTransferToolStripMenuItem.Click

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Label6_MouseDown(sender As Object, e As MouseEventArgs) Handles Label6.MouseDown, Me.MouseDown
        ' Only the left button starts a drag; this handler is shared by Label6 and the form.
        If (e.Button And System.Windows.Forms.MouseButtons.Left) = System.Windows.Forms.MouseButtons.Left Then
            mousePoint = New Point(e.X, e.Y)
        End If
    End Sub

    Private Sub Label6_MouseMove(sender As Object, e As MouseEventArgs) Handles Label6.MouseMove, Me.MouseMove
        If (e.Button And System.Windows.Forms.MouseButtons.Left) = System.Windows.Forms.MouseButtons.Left Then
            ' Adding the cursor's offset from the grab point to the form position moves the form
            ' by the distance the mouse travelled, so the grab point stays under the cursor.
            Me.Left = Me.Left + (e.X - mousePoint.X)
            Me.Top = Me.Top + (e.Y - mousePoint.Y)
        End If
    End Sub

End Class
