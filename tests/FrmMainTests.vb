Imports System.IO

' Each test starts frmMain as the program does (its default instance, My.Forms.frmMain), beside
' the Logger32 stand-in (stubs/Logger32) where the test needs a logger, and pumps messages until
' it sees the result.
Public Class FrmMainTests
    Implements IDisposable
    ''' <summary>
    ''' This is a fixed temporary path. The constructor writes it again before every test, so no
    ''' test sees another test's changes.
    ''' </summary>
    Private ReadOnly friends As String = Path.Combine(Path.GetTempPath(), "CheckFriendTests.txt")
    Private ReadOnly Settings As Global.CheckFriend.My.MySettings = Global.CheckFriend.My.MySettings.Default
    Private form As frmMain
    Private logger As Logger32.Logger32Form

    ''' <summary>
    ''' xUnit creates a new instance for each test. This constructor therefore resets the shared
    ''' module state left by earlier tests. The friends file holds three forms of entry: call=name,
    ''' call and name separated by a space, and a call with no name.
    ''' </summary>
    Public Sub New()
        File.WriteAllLines(friends, {"K1ABC=John", "DL1ABCDEFGH Hans", "W1AW"})
        Connected = False
        Logger32TextBoxhWnd = IntPtr.Zero
        Settings.AutoTransfer = False
        Settings.FileName = friends
        Settings.FileTitle = "CheckFriendTests.txt"
    End Sub

    ''' <summary>
    ''' Disposing the default instance makes the next My.Forms.frmMain access create a new form, so
    ''' every test starts with a freshly loaded one.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing Then form.Dispose()
        If logger IsNot Nothing Then logger.Dispose()
    End Sub

    ''' <summary>
    ''' DoEvents pumps this thread's queue, so posted messages and timer ticks run while the loop
    ''' waits. The final done() reports the state after the deadline. The 10-second default is
    ''' longer than the 5-second Logger32 search interval.
    ''' </summary>
    Private Shared Function WaitFor(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim deadline As Date = Date.Now.AddSeconds(seconds)
        Do Until done() OrElse Date.Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return done()
    End Function

    Private Sub Start()
        form = Global.CheckFriend.My.MyProject.Forms.frmMain
        form.Show()
    End Sub

    Private Sub StartLogger(Optional ByVal refuse As Integer = 0)
        logger = New Logger32.Logger32Form(refuse)
        logger.Show()
    End Sub

    ' What the logger has listed, as "Logger32 n: wParam w, lParam l".
    Private Function Received() As List(Of String)
        Return logger.Messages.Items.Cast(Of String)().ToList()
    End Function

    ' Starts frmMain beside the logger and waits for the connection (the search runs every 5 s).
    Private Sub StartConnected()
        StartLogger()
        Start()
        ' Connected alone is not enough, because the record box handle arrives in a second message
        ' (wParam 2) after the accepted offer.
        Assert.True(WaitFor(Function() Connected AndAlso logger.recordBox <> IntPtr.Zero))
    End Sub

    ' Starts frmMain with the logger pointed at its record box, and waits until the record's call shows.
    Private Sub ShowRecord(ByVal record As String, ByVal callSign As String)
        StartLogger()
        Start()
        ' Pointing the logger straight at the form's record box avoids waiting for a connection.
        logger.recordBox = form.RichTextBox1.Handle
        logger.SendRecord(record)
        Assert.True(WaitFor(Function() form.Label6.Text = callSign))
    End Sub

    Private Sub TakeLoggerTextBox()
        ' The logger answers wParam 12 by posting wParam 3 with its TextBox handle. The form
        ' stores that handle in Logger32TextBoxhWnd.
        form.Command3.PerformClick()
        Assert.True(WaitFor(Function() Logger32TextBoxhWnd = logger.TextBox.Handle))
    End Sub

    <Fact>
    Public Sub StartShowsTheChosenFileTitleOrAsksForAFile()
        Settings.FileName = ""
        Start()
        Assert.Equal("Select Text file first", form.Label5.Text)
        Assert.Equal(Color.Red, form.Label5.ForeColor)
        ' Disposing the form makes the second Start load a new form, which picks up the restored
        ' FileName.
        form.Dispose()
        Settings.FileName = friends
        Start()
        Assert.Equal("CheckFriendTests.txt", form.Label5.Text)
        Assert.Equal(Color.Blue, form.Label5.ForeColor)
    End Sub

    <Fact>
    Public Sub DraggingTheTitleMovesTheWindowByTheMouseTravel()
        Start()
        Dim before As Point = form.Location
        ' wParam 1 is the left-button flag. lParam holds y in its high 16 bits and x in its low 16
        ' bits, so 5 << 16 Or 10 = 327690 encodes (10, 5).
        PostMessage(form.Label6.Handle, &H201, 1, New IntPtr(5 << 16 Or 10))  ' left button down at (10, 5)
        PostMessage(form.Label6.Handle, &H200, 1, New IntPtr(12 << 16 Or 25)) ' moved to (25, 12)
        Assert.True(WaitFor(Function() form.Location <> before))
        ' The mouse travelled 25 − 10 = 15 across and 12 − 5 = 7 down.
        Assert.Equal(New Point(before.X + 15, before.Y + 7), form.Location)
    End Sub

    <Fact>
    Public Sub AnAcceptedOfferConnectsAndHandsOverTheRecordBox()
        StartConnected()
        Assert.Equal(Color.LightGreen, form.Label4.BackColor)
        Assert.Equal("Connected to Logger32 using RegisteredWindowsMessage: Logger32 1", form.Label2.Text)
        ' Exactly two messages arrive: the offer carrying the form's handle, then the record box
        ' handle.
        Assert.Equal({"Logger32 1: wParam 1, lParam " & form.Handle.ToString(),
                      "Logger32 1: wParam 2, lParam " & form.RichTextBox1.Handle.ToString()}, Received())
    End Sub

    <Fact>
    Public Sub ARefusedOfferIsFollowedByTheNextName()
        ' With refuse 1, the first offer drops refusals to 0, which is still >= 0, so the logger
        ' replies with zero. The second offer drops it to −1 and gets the handle. Entry (1) is
        ' therefore the offer made under "Logger32 2".
        StartLogger(1)
        Start()
        Assert.True(WaitFor(Function() Connected))
        Assert.Equal("Connected to Logger32 using RegisteredWindowsMessage: Logger32 2", form.Label2.Text)
        Assert.Equal("Logger32 2: wParam 1, lParam " & form.Handle.ToString(), Received()(1))
    End Sub

    <Fact>
    Public Sub NoticesFromTheLoggerAreTaken()
        StartConnected()
        ' Posted messages are handled in order. Waiting for the 105 result therefore also
        ' guarantees that 99 (radio 2) has been processed.
        PostMessage(form.Handle, L32Msg, 99, 2)
        PostMessage(form.Handle, L32Msg, 105, 0)
        Assert.True(WaitFor(Function() form.Label3.Text = "Received message 105"))
        Assert.Equal("Using Radio 2", RadioInUse)
        TakeLoggerTextBox()
    End Sub

    ''' <summary>
    ''' The rows cover a call=name entry, a space-separated entry, an absent call (red "not found")
    ''' and an entry with no name (empty, blue).
    ''' </summary>
    <Theory>
    <InlineData("<CALL:5>K1ABC", "K1ABC", "John", KnownColor.Blue)>
    <InlineData("<CALL:11>DL1ABCDEFGH", "DL1ABCDEFGH", "Hans", KnownColor.Blue)>
    <InlineData("<CALL:5>K9ZZZ", "K9ZZZ", "not found", KnownColor.Red)>
    <InlineData("<CALL:4>W1AW", "W1AW", "", KnownColor.Blue)>
    Public Sub ARecordShowsTheCallAndItsNameAndAnEndOfRecordPutsBackTheTitle(ByVal record As String, ByVal callSign As String, ByVal name As String, ByVal colour As KnownColor)
        ShowRecord(record, callSign)
        Assert.Equal(name, form.Label5.Text)
        Assert.Equal(Color.FromKnownColor(colour), form.Label5.ForeColor)
        logger.SendRecord("<EOR>")
        Assert.True(WaitFor(Function() form.Label6.Text = "CheckFriend ver1.0"))
        Assert.Equal("CheckFriendTests.txt", form.Label5.Text)
        Assert.Equal(Color.Blue, form.Label5.ForeColor)
    End Sub

    <Fact>
    Public Sub ARecordAfterTheFileIsGoneAsksForAFile()
        ' This path names a file that does not exist.
        Settings.FileName = friends & ".gone"
        ShowRecord("<CALL:5>K1ABC", "K1ABC")
        Assert.Equal("Select Text file first", form.Label5.Text)
        Assert.Equal(Color.Red, form.Label5.ForeColor)
    End Sub

    <Fact>
    Public Sub OpeningATextFileShowsItsTitleAndKeepsIt()
        Settings.FileName = ""
        Settings.FileTitle = ""
        Start()
        ' once the dialog is up, the file's path goes into its focused name field and Open is pressed
        Dim user As New Timer With {.Interval = 500, .Enabled = True}
        AddHandler user.Tick, Sub()
                                  Dim dialog As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                                  If dialog Is form Then Return
                                  user.Stop()
                                  dialog.ActiveControl.Text = friends
                                  dialog.AcceptButton.PerformClick()
                              End Sub
        form.OpenTextFileToolStripMenuItem.PerformClick()
        Assert.Equal("CheckFriendTests.txt", form.Label5.Text)
        Assert.Equal(Color.Blue, form.Label5.ForeColor)
        Assert.Equal(friends, Settings.FileName)
        Assert.Equal("CheckFriendTests.txt", Settings.FileTitle)
    End Sub

    <Fact>
    Public Sub AutoTransferHandsAFoundNameToTheLogger()
        Settings.AutoTransfer = True
        StartConnected()
        TakeLoggerTextBox()
        logger.SendRecord("<CALL:5>K1ABC")
        Assert.True(WaitFor(Function() logger.TextBox.Text <> ""))
        ' 4 is the length of "John".
        Assert.Equal("<NAME: 4>John", logger.TextBox.Text)
    End Sub

    <Fact>
    Public Sub SendHandsTheTextToTheLogger()
        StartConnected()
        TakeLoggerTextBox()
        form.sndText.Text = "Tnx 599"
        form.Command1.PerformClick()
        Assert.True(WaitFor(Function() logger.TextBox.Text = "Tnx 599"))
    End Sub

    <Fact>
    Public Sub TheButtonsPostTheLoggerCommands()
        StartConnected()
        For Each button In {form.Command2, form.Command4, form.Command3, form.Command5}
            button.PerformClick()
        Next
        ' The first two entries are the connection handshake, so 8 means six command messages,
        ' listed in click order.
        Assert.True(WaitFor(Function() Received().Count = 8))
        Assert.Equal({"Logger32 1: wParam 25, lParam 1", "Logger32 1: wParam 26, lParam 1",
                      "Logger32 1: wParam 11, lParam 0", "Logger32 1: wParam 12, lParam 0",
                      "Logger32 1: wParam 25, lParam 0", "Logger32 1: wParam 26, lParam 0"}, Received().Skip(2))
    End Sub

    <Fact>
    Public Sub ClosingWhenConnectedRelinquishesTheLogger()
        StartConnected()
        form.Button1.PerformClick()
        Assert.True(WaitFor(Function() Received().Count = 3))
        ' Entry 2 is the first message after the two handshake entries.
        Assert.Equal("Logger32 1: wParam 4, lParam 0", Received()(2))
    End Sub
End Class
