' Drives the form as a person would: controls by name, buttons clicked, the message loop pumped.
Public Class MorseTests
    Implements IDisposable

    ''' <summary>
    ''' The form under test; xunit builds a new instance of the test class, and so a fresh form, for
    ''' each test.
    ''' </summary>
    Private ReadOnly Window As New Morse()
    ''' <summary>
    ''' Taken by reflection from the form's non-public PlaySound property, so tests can check IsBusy
    ''' and count completions without changing the form.
    ''' </summary>
    Private ReadOnly Worker As ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Counts every RunWorkerCompleted event, including runs the form starts again by itself, so a
    ''' test waits for a known total such as 2 or 4.
    ''' </summary>
    Private Completions As Integer

    Public Sub New()
        ' As Application.Run does, so that the worker reports back on this thread.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Window.Show()
        ' Lets the messages queued by Show run before any control is used.
        Application.DoEvents()
        Worker = CType(GetType(Morse).GetProperty("PlaySound", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Window), ComponentModel.BackgroundWorker)
        ' The handler runs on this thread through the context set above, and only while WaitFor or
        ' another message loop is pumping.
        AddHandler Worker.RunWorkerCompleted, Sub() Completions += 1
    End Sub

    ' xunit waits for a run still going when a test returns, so a test that loops ends the loop itself.
    Public Sub Dispose() Implements IDisposable.Dispose
        Window.Close()
    End Sub

    Private Function Ctl(name As String) As Control
        ' Looks up only direct children of the form by Name.
        Return Window.Controls(name)
    End Function

    Private Sub Click(name As String)
        CType(Ctl(name), Button).PerformClick()
    End Sub

    Private Sub Convert(text As String)
        Ctl("txtText").Text = text
        Click("btnConvert")
    End Sub

    ''' <summary>
    ''' Polls the condition and pumps messages between checks, so worker progress and completion
    ''' events can arrive; gives up after 20 seconds.
    ''' </summary>
    Private Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Dim waited = Stopwatch.StartNew()
        Do Until condition() OrElse waited.Elapsed.TotalSeconds > 20
            Application.DoEvents()
            Threading.Thread.Sleep(1)
        Loop
        ' Checked once more, so the caller can assert on the result whether the loop ended by
        ' success or by timeout.
        Return condition()
    End Function

    ' Clicks a button that opens a message box, closes the box and returns the texts it held.
    Private Function ClickAndCloseMessage(name As String) As String
        Dim shown As String = Nothing
        ' A Windows Forms timer ticks on this thread, and it still fires while Click is blocked
        ' inside the message box's own modal loop.
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick,
            Sub()
                For Each open As Form In Application.OpenForms
                    If open IsNot Window Then
                        ' Takes every private instance field of the dialog; fields that are not
                        ' strings become empty entries between the "|" separators.
                        shown = String.Join("|", open.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Select(Function(field) TryCast(field.GetValue(open), String)))
                        ' Stopped before closing, so a later tick cannot close another form.
                        closer.Stop()
                        open.Close()
                        Exit For
                    End If
                Next
            End Sub
        closer.Start()
        Click(name)
        closer.Dispose()
        ' Stays Nothing if no second form opened.
        Return shown
    End Function

    <Fact>
    Public Sub ConvertShowsCodeAndRejectsCharacterWithoutCode()
        Convert("SOS")
        ' The text box separates letters with " / ", while MorseText, checked next, uses "/"
        ' between letters and a space between words.
        Assert.Equal("... / --- / ...", Ctl("txtMorse").Text)
        Convert("HI YO")
        Assert.Equal("..../.. -.--/---", Window.MorseText)
        Ctl("txtText").Text = "S#"
        Assert.Contains("Invalid Input!", ClickAndCloseMessage("btnConvert"))
        ' Rejected input leaves the Morse box empty.
        Assert.Equal("", Ctl("txtMorse").Text)
    End Sub

    <Fact>
    Public Sub PlayBeforeConvertAsksForItAndStartsNothing()
        Assert.Contains("Please Convert Text", ClickAndCloseMessage("btnPlay"))
        Assert.False(Worker.IsBusy)
        Assert.False(Ctl("btnPause").Enabled)
    End Sub

    <Fact>
    Public Sub PlayRecordsTonesAtTheVolumeAndFrequencySet()
        ' Removed first, so the bytes read below come only from this run.
        IO.File.Delete("tones.raw")
        CType(Ctl("numVolume"), NumericUpDown).Value = 20
        CType(Ctl("numFreq"), NumericUpDown).Value = 1000
        ' The device writes its samples out in blocks of about half a second: the dash is longer.
        CType(Ctl("numDotTime"), NumericUpDown).Value = 250
        Convert("T")
        Click("btnPlay")
        Assert.True(WaitFor(Function() Completions = 1))
        Assert.Equal(0, Window.Counter)
        Assert.True(Ctl("btnPlay").Enabled)
        Assert.False(Ctl("btnStop").Enabled)

        Dim raw = IO.File.ReadAllBytes("tones.raw")
        ' Four bytes per frame; the first Int16 of each frame is the left sample.
        Dim left = Enumerable.Range(0, raw.Length \ 4).Select(Function(frame) BitConverter.ToInt16(raw, frame * 4)).ToArray()
        ' Volume 20 gives a peak of 200 * 32768 / 1000 - 1 = 6552.
        Assert.InRange(left.Max(), 6500, 6600)
        Dim crossings = Enumerable.Range(1, left.Length - 1).Count(Function(i) (left(i - 1) < 0) <> (left(i) < 0))
        ' Two sign changes per cycle: 44100 frames of a 1000 Hz tone give about 2000 crossings
        ' over one second, so 1000.
        Assert.InRange(crossings / 2 / (left.Length / 44100), 950, 1050)
    End Sub

    <Fact>
    Public Sub PauseThenPlayResumesWhereItStoppedAndNewCodeStartsOver()
        Convert("SOS")
        Click("btnPlay")
        WaitFor(Function() Window.Counter >= 3)
        Click("btnPause")
        Assert.True(WaitFor(Function() Not Worker.IsBusy))
        Dim kept = Window.Counter
        ' For ".../---/..." the length is 11, so the pause must have kept a position from 3 to 10
        ' rather than rewinding to 0.
        Assert.InRange(kept, 3, Window.MorseText.Length - 1)

        Click("btnPlay")
        Assert.True(Worker.IsBusy)
        ' Play after Pause keeps the counter instead of resetting it.
        Assert.True(Window.Counter >= kept)
        Assert.True(WaitFor(Function() Completions = 2))
        Assert.Equal(0, Window.Counter)

        ' Code converted during a Pause plays from its start.
        Click("btnPlay")
        WaitFor(Function() Window.Counter >= 3)
        Click("btnPause")
        Assert.True(WaitFor(Function() Not Worker.IsBusy))
        Convert("EE")
        Click("btnPlay")
        Assert.True(WaitFor(Function() Window.Counter = 1))
        ' The second run finished (2), the third was paused (3), and the run of "EE" is the
        ' fourth.
        Assert.True(WaitFor(Function() Completions = 4))
    End Sub

    <Fact>
    Public Sub StopRewindsAndEndsALoopEvenInTheLastSymbol()
        ' A 500 ms dot makes the single symbol of "E" long, so Stop lands inside the last symbol.
        CType(Ctl("numDotTime"), NumericUpDown).Value = 500
        CType(Ctl("cbLoop"), CheckBox).Checked = True
        Convert("E")
        Click("btnPlay")
        WaitFor(Function() Window.Counter = 1)
        Click("btnStop")
        Assert.True(WaitFor(Function() Completions = 1))
        Dim restarted = Worker.IsBusy
        ' Both are read before the loop is switched off, so a restart caused by the loop would
        ' still be seen.
        Dim counter = Window.Counter
        CType(Ctl("cbLoop"), CheckBox).Checked = False
        ' Any restarted run must end here, because Dispose would otherwise wait for it.
        WaitFor(Function() Not Worker.IsBusy)
        Assert.False(restarted)
        Assert.Equal(0, counter)
        Assert.True(Ctl("btnPlay").Enabled)
    End Sub

    <Fact>
    Public Sub LoopStartsTheNextRunAfterANaturalFinish()
        CType(Ctl("cbLoop"), CheckBox).Checked = True
        Convert("E")
        Click("btnPlay")
        Assert.True(WaitFor(Function() Completions = 1))
        ' The next run has already started by the time the completion is counted.
        Assert.True(Worker.IsBusy)
        CType(Ctl("cbLoop"), CheckBox).Checked = False
        Assert.True(WaitFor(Function() Completions = 2))
    End Sub

    <Fact>
    Public Sub SleepWaitsNoLongerThanAsked()
        Dim nine = Stopwatch.StartNew()
        For i = 1 To 20
            Window.Sleep(9)
        Next
        nine.Stop()
        Dim ten = Stopwatch.StartNew()
        For i = 1 To 20
            Window.Sleep(10)
        Next
        ' The ideal totals are 180 ms and 200 ms; the check fails once the nine-millisecond calls
        ' take 1.5 times as long, such as 300 ms against 200 ms.
        Assert.True(nine.ElapsedMilliseconds < ten.ElapsedMilliseconds * 1.5)
    End Sub

    <Fact>
    Public Sub GapsAreThreeDotsBetweenLettersAndSevenBetweenWords()
        CType(Ctl("numDotTime"), NumericUpDown).Value = 100
        Convert("EE E")
        ' Counter moves as each symbol of "./. ." starts.
        Dim starts As New List(Of Long)
        Dim clock = Stopwatch.StartNew()
        Click("btnPlay")
        WaitFor(Function()
                    ' A loop rather than an If, so one timestamp is still recorded for each step
                    ' when several symbols start between two polls.
                    While Window.Counter > starts.Count
                        starts.Add(clock.ElapsedMilliseconds)
                    End While
                    Return Completions = 1
                End Function)
        ' At 100 ms, dot covers the dot and its silence, about 200 ms, letterGap is about 200 ms,
        ' and wordGap is about 600 ms.
        Dim dot = starts(1) - starts(0), letterGap = starts(2) - starts(1), wordGap = starts(4) - starts(3)
        ' A dot and its one dot of silence, then 2 more dots make 3 between letters, and 6 more make 7
        ' between words.
        Assert.InRange(letterGap / dot, 0.75, 1.15)
        Assert.InRange(wordGap / letterGap, 2.7, 3.3)
    End Sub
End Class
