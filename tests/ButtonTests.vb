''' <summary>
''' One test a job: a Form1 is made and shown as the program makes it, its button clicked, and
''' what the job puts on the screen is read back. The demo pictures are solid colours of their own.
''' </summary>
Public Class ButtonTests
    Implements IDisposable

    ' 123.jpg first, then jpg_10/1.jpg to 10.jpg.
    Private Shared ReadOnly Colours() As Color = {
        Color.FromArgb(255, 0, 0), Color.FromArgb(0, 255, 0), Color.FromArgb(0, 0, 255), Color.FromArgb(255, 255, 0),
        Color.FromArgb(255, 0, 255), Color.FromArgb(0, 255, 255), Color.FromArgb(255, 128, 0), Color.FromArgb(128, 0, 255),
        Color.FromArgb(0, 128, 0), Color.FromArgb(128, 128, 128), Color.FromArgb(0, 0, 128)}

    ''' <summary>
    ''' xUnit makes a new instance of this class for each Fact and disposes it afterwards, so every
    ''' test gets its own freshly shown Form1.
    ''' </summary>
    Private ReadOnly Form As New Form1()

    Public Sub New()
        ' Beside the areas that the buttons fill, so that it covers none of the points read.
        Form.StartPosition = FormStartPosition.Manual
        Form.Location = New Point(2600, 600)
        ' The form is shown before any test clicks, because PerformClick only raises Click for a
        ' button that can be selected, and the buttons on a hidden form cannot.
        Form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Btn4 and Button4 close the picture window and the timed window, so whatever a test left
        ' open is gone before the next test reads the screen.
        Click("Btn4")
        Click("Button4")
        Form.Dispose()
    End Sub

    Private Sub Click(name As String)
        ' PerformClick runs the handler on the test thread and returns when it does, so a handler
        ' that blocks, as Button1's does, holds up this call.
        CType(Form.Controls(name), Button).PerformClick()
    End Sub

    ''' <summary>The picture on screen at x, y: 0 for 123.jpg, 1 to 10 for jpg_10, -1 for none.</summary>
    Private Shared Function Picture(x As Integer, y As Integer) As Integer
        Using shot As New Bitmap(1, 1), g = Graphics.FromImage(shot)
            ' Reads whatever window lies on top at x, y, so a window over the point hides the
            ' picture beneath it.
            g.CopyFromScreen(x, y, 0, 0, New Size(1, 1))
            Dim c = shot.GetPixel(0, 0)
            ' The first colour whose summed R, G and B difference from the pixel is below 60 is
            ' chosen. For example, pixel (250, 5, 3) against red gives 5 + 5 + 3 = 13, so the
            ' result is 0. With no colour that close, FindIndex gives -1.
            Return Array.FindIndex(Colours, Function(k) Math.Abs(CInt(k.R) - c.R) + Math.Abs(CInt(k.G) - c.G) + Math.Abs(CInt(k.B) - c.B) < 60)
        End Using
    End Function

    Friend Shared Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Dim clock = Stopwatch.StartNew()
        ' The condition is checked before the clock, so it is tried at least once. The wait gives
        ' up with False only after more than 10 seconds.
        Do Until condition()
            If clock.ElapsedMilliseconds > 10000 Then Return False
            Threading.Thread.Sleep(50)
        Loop
        Return True
    End Function

    ''' <summary>The pictures seen at x, y for ms milliseconds, each change once.</summary>
    Private Shared Function Watch(x As Integer, y As Integer, ms As Integer) As List(Of Integer)
        Dim seen As New List(Of Integer)
        Dim clock = Stopwatch.StartNew()
        Do While clock.ElapsedMilliseconds < ms
            Dim p = Picture(x, y)
            ' Readings of -1 are skipped, and a picture is added only when it differs from the
            ' last one added. For example, readings 1, 1, -1, 2, 2 give {1, 2}.
            If p >= 0 AndAlso (seen.Count = 0 OrElse seen(seen.Count - 1) <> p) Then seen.Add(p)
            Threading.Thread.Sleep(50)
        Loop
        Return seen
    End Function

    Friend Shared Function Xdotool(arguments As String) As String
        Using run = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' The output is read to its end before WaitForExit, so xdotool cannot stall on a full
            ' output pipe. An empty trimmed result means no window matched.
            Dim output = run.StandardOutput.ReadToEnd()
            run.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    ''' <summary>Answers the picker of that title as a user would: the demo folder typed in, then more.</summary>
    Private Shared Function Answer(title As String, typed As String, more As String) As Process
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "jpg_10")
        ' The "-" argument makes xdotool read its commands from standard input. The script waits
        ' with --sync for a visible window named exactly title, focuses it, and opens the location
        ' entry with ctrl+l. It then types the folder plus typed, presses Return and runs more.
        Dim script = Process.Start(New ProcessStartInfo("xdotool", "-") With {.UseShellExecute = False, .RedirectStandardInput = True})
        script.StandardInput.Write($"search --sync --onlyvisible --name ""^{title}$"" sleep 1 windowfocus --sync %1 key ctrl+l sleep 0.5
type --delay 80 ""{folder}{typed}""
key Return {more}
")
        ' Closing the input ends the script. The caller starts it before clicking and waits for it
        ' to exit.
        script.StandardInput.Close()
        Return script
    End Function

    <Fact>
    Public Sub Btn1_ShowsThePictureAtItsOwnSize()
        Click("Btn1")
        Assert.True(WaitFor(Function() Picture(100, 100) = 0))
        ' At its own size the picture does not reach (500, 400), so no demo colour is found there.
        Assert.Equal(-1, Picture(500, 400))
    End Sub

    <Fact>
    Public Sub Btn2_HidesTheWindow()
        Click("Btn1")
        Assert.True(WaitFor(Function() Picture(100, 100) = 0))
        Click("Btn2")
        ' Any change from 0 passes, whether another picture or none shows through.
        Assert.True(WaitFor(Function() Picture(100, 100) <> 0))
    End Sub

    <Fact>
    Public Sub Btn3_ShowsTheHiddenWindowAgain()
        Click("Btn1")
        Click("Btn2")
        Assert.True(WaitFor(Function() Picture(100, 100) <> 0))
        Click("Btn3")
        Assert.True(WaitFor(Function() Picture(100, 100) = 0))
    End Sub

    <Fact>
    Public Sub Btn4_ClosesTheWindowSoThatShowingFindsNone()
        Click("Btn1")
        Assert.True(WaitFor(Function() Picture(100, 100) = 0))
        Click("Btn4")
        Click("Btn3")
        ' Nothing should appear, so there is no change to wait for. The test gives the window half
        ' a second to show if it were going to.
        Threading.Thread.Sleep(500)
        Assert.Equal(-1, Picture(100, 100))
    End Sub

    <Fact>
    Public Sub Btn5_PlaysTheFolderInNameOrder()
        Click("Btn5")
        ' Plain string order would put 10.jpg second and give {1, 10, 2, 3}. The expected {1, 2,
        ' 3, 4} needs the names in numeric order.
        Assert.Equal({1, 2, 3, 4}, Watch(100, 100, 2300).Take(4))
    End Sub

    <Fact>
    Public Sub Btn6_PauseKeepsThePicture()
        Click("Btn5")
        Assert.True(WaitFor(Function() Picture(100, 100) = 2))
        Click("Btn6")
        ' A change may land just before the pause, so the held picture is read rather than taken
        ' to be 2.
        Dim held = Picture(100, 100)
        Assert.Equal({held}, Watch(100, 100, 1500))
    End Sub

    <Fact>
    Public Sub Btn7_ResumesFromWhereItStood()
        Click("Btn5")
        Assert.True(WaitFor(Function() Picture(100, 100) = 2))
        Click("Btn6")
        Dim held = Picture(100, 100)
        Threading.Thread.Sleep(1000)
        Click("Btn7")
        ' After a second paused, the held picture comes first and then the next one, which shows
        ' that playing continues rather than starting over.
        Assert.Equal({held, held + 1}, Watch(100, 100, 1000).Take(2))
    End Sub

    <Fact>
    Public Sub Btn8_StopEndsThePlayingSoResumeFindsNone()
        Click("Btn5")
        Assert.True(WaitFor(Function() Picture(100, 100) = 2))
        Click("Btn8")
        Dim held = Picture(100, 100)
        Click("Btn7")
        Assert.Equal({held}, Watch(100, 100, 1500))
    End Sub

    <Fact>
    Public Sub Btn9_PlaysTheFolderChosenInThePicker()
        Using picker = Answer("Select a folder", "", "")
            Click("Btn9")
            ' The script only exits once it has typed and confirmed, so its exit within 10 seconds
            ' shows the picker was answered.
            Assert.True(picker.WaitForExit(10000))
        End Using
        Assert.Equal({1, 2, 3}, Watch(100, 100, 1800).Take(3))
    End Sub

    <Fact>
    Public Sub Btn10_PlaysTheFilesChosenInThePicker()
        ' Into the folder, then 1.jpg and 3.jpg chosen in the file list.
        Using picker = Answer("Select files", "/", "sleep 1 mousemove --window %1 300 160 click 1 key Home ctrl+Down ctrl+Down ctrl+space Return")
            Click("Btn10")
            Assert.True(picker.WaitForExit(10000))
        End Using
        ' Only 1.jpg and 3.jpg play, and 1 comes again after 3, so the chosen files repeat.
        Assert.Equal({1, 3, 1}, Watch(100, 100, 1800).Take(3))
    End Sub

    <Fact>
    Public Sub Button1_ShowsThePictureForTwoSecondsThenCloses()
        ' Watching runs on another task because the click blocks for the whole showing.
        Dim seen = Task.Run(Function() Watch(1300, 100, 1500))
        Dim clock = Stopwatch.StartNew()
        Click("Button1")
        ' The click lasting 2 to 4 seconds shows the handler waits until the picture has closed.
        Assert.InRange(clock.ElapsedMilliseconds, 2000, 4000)
        Assert.Equal({0}, seen.Result)
        Assert.Equal(-1, Picture(1300, 100))
    End Sub

    <Fact>
    Public Sub Button2_ShowsTenPicturesStretchedTwoSecondsEachAndStaysOpen()
        ' 21 seconds covers ten pictures of two seconds each. The exact list 1 to 10 means none
        ' was skipped or shown twice.
        Dim seen = Task.Run(Function() Watch(350, 825, 21000))
        Click("Button2")
        Assert.Equal(Enumerable.Range(1, 10), seen.Result)
        ' The last picture stays. It reaches (650, 1000) only because it is stretched.
        Assert.Equal(10, Picture(650, 1000))
    End Sub

    <Fact>
    Public Sub Button3_MakesTheTimedWindowHidden()
        Click("Button3")
        ' A non-empty id list means the window exists; the next search shows it is not visible.
        Assert.NotEqual("", Xdotool("search --name ^Timeout$"))
        Assert.Equal("", Xdotool("search --onlyvisible --name ^Timeout$"))
    End Sub

    <Fact>
    Public Sub Button4_ClosesTheTimedWindow()
        Click("Button3")
        Click("Button4")
        Assert.Equal("", Xdotool("search --name ^Timeout$"))
    End Sub

    <Fact>
    Public Sub Button5_ShowsTheTimedWindow()
        Click("Button3")
        Click("Button5")
        Assert.True(WaitFor(Function() Xdotool("search --onlyvisible --name ^Timeout$") <> ""))
    End Sub

    <Fact>
    Public Sub Button6_HidesTheTimedWindow()
        Click("Button3")
        Click("Button5")
        Assert.True(WaitFor(Function() Xdotool("search --onlyvisible --name ^Timeout$") <> ""))
        Click("Button6")
        Assert.True(WaitFor(Function() Xdotool("search --onlyvisible --name ^Timeout$") = ""))
        ' Still found without --onlyvisible, so the window was hidden and not closed.
        Assert.NotEqual("", Xdotool("search --name ^Timeout$"))
    End Sub

End Class

Public Class StartTests

    <Fact>
    Public Sub ProgramOpensForm1()
        ' Starts the built program the way a user would, under mono, apart from the test's own
        ' Form1.
        Using program = Process.Start("mono", "CallDemonwindow.exe")
            Try
                Assert.True(ButtonTests.WaitFor(Function() ButtonTests.Xdotool("search --onlyvisible --name ^Form1$") <> ""))
            Finally
                ' Killing it in Finally stops the program whether or not its window was found.
                program.Kill()
            End Try
        End Using
    End Sub

End Class
