Public Class Morse
    Public MorseCodes As Dictionary(Of Integer, String)
    Public MorseText As String
    Public DotTime As Integer
    Public Frequency As Integer
    Public Volume As Integer
    Public Counter As Integer = 0
    Public SP As New System.Media.SoundPlayer()

    ''' <summary>
    ''' ValueChanged fires only when a value changes, so the three settings are read once here to
    ''' start from the controls' initial values. MorseCodes is then filled with keys that Convert
    ''' compares against Asc of each input character, so only characters whose codes appear below
    ''' can be converted. Add throws on a repeated key.
    ''' </summary>
    Private Sub Morse_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DotTime = CInt(numDotTime.Value)
        Frequency = CInt(numFreq.Value)
        Volume = CInt(numVolume.Value)
        MorseCodes = New Dictionary(Of Integer, String)()
        MorseCodes.Add(48, "-----")
        MorseCodes.Add(49, ".----")
        MorseCodes.Add(50, "..---")
        MorseCodes.Add(51, "...--")
        MorseCodes.Add(52, "....-")
        MorseCodes.Add(53, ".....")
        MorseCodes.Add(54, "-....")
        MorseCodes.Add(55, "--...")
        MorseCodes.Add(56, "---..")
        MorseCodes.Add(57, "----.")
        MorseCodes.Add(65, ".-")
        MorseCodes.Add(66, "-...")
        MorseCodes.Add(67, "-.-.")
        MorseCodes.Add(68, "-..")
        MorseCodes.Add(69, ".")
        MorseCodes.Add(70, "..-.")
        MorseCodes.Add(71, "--.")
        MorseCodes.Add(72, "....")
        MorseCodes.Add(73, "..")
        MorseCodes.Add(74, ".---")
        MorseCodes.Add(75, "-.-")
        MorseCodes.Add(76, ".-..")
        MorseCodes.Add(77, "--")
        MorseCodes.Add(78, "-.")
        MorseCodes.Add(79, "---")
        MorseCodes.Add(80, ".--.")
        MorseCodes.Add(81, "--.-")
        MorseCodes.Add(82, ".-.")
        MorseCodes.Add(83, "...")
        MorseCodes.Add(84, "-")
        MorseCodes.Add(85, "..-")
        MorseCodes.Add(86, "...-")
        MorseCodes.Add(87, ".--")
        MorseCodes.Add(88, "-..-")
        MorseCodes.Add(89, "-.--")
        MorseCodes.Add(90, "--..")
        MorseCodes.Add(97, ".-")
        MorseCodes.Add(98, "-...")
        MorseCodes.Add(99, "-.-.")
        MorseCodes.Add(100, "-..")
        MorseCodes.Add(101, ".")
        MorseCodes.Add(102, "..-.")
        MorseCodes.Add(103, "--.")
        MorseCodes.Add(104, "....")
        MorseCodes.Add(105, "..")
        MorseCodes.Add(106, ".---")
        MorseCodes.Add(107, "-.-")
        MorseCodes.Add(108, ".-..")
        MorseCodes.Add(109, "--")
        MorseCodes.Add(110, "-.")
        MorseCodes.Add(111, "---")
        MorseCodes.Add(112, ".--.")
        MorseCodes.Add(113, "--.-")
        MorseCodes.Add(114, ".-.")
        MorseCodes.Add(115, "...")
        MorseCodes.Add(116, "-")
        MorseCodes.Add(117, "..-")
        MorseCodes.Add(118, "...-")
        MorseCodes.Add(119, ".--")
        MorseCodes.Add(120, "-..-")
        MorseCodes.Add(121, "-.--")
        MorseCodes.Add(122, "--..")

        MorseCodes.Add(46, ".-.-.-")
        MorseCodes.Add(44, "--..--")
        MorseCodes.Add(63, "..--..")
        MorseCodes.Add(39, ".----.")
        MorseCodes.Add(33, "-.-.--")
        MorseCodes.Add(47, "-..-.")
        MorseCodes.Add(40, "-.--.")
        MorseCodes.Add(41, "-.--.-")
        MorseCodes.Add(38, ".-...")
        MorseCodes.Add(58, "---...")
        MorseCodes.Add(59, "-.-.-.")
        MorseCodes.Add(61, "-...-")
        MorseCodes.Add(43, ".-.-.")
        MorseCodes.Add(45, "-....-")
        MorseCodes.Add(95, "..--.-")
        MorseCodes.Add(34, ".-..-.")
        MorseCodes.Add(36, "...-..-")
        MorseCodes.Add(64, ".--.-.")
        MorseCodes.Add(32, " ")
        ' A line break in the text becomes CrLf in MorseText. The worker's Select has no case for
        ' these characters, so they add no time; only the "/" after them does.
        MorseCodes.Add(10, ControlChars.CrLf)
        MorseCodes.Add(13, ControlChars.CrLf)

    End Sub

    'Numeric Up Down Value Changed
    Private Sub numFreq_ValueChanged(sender As Object, e As EventArgs) Handles numFreq.ValueChanged
        Frequency = CInt(numFreq.Value)
    End Sub

    Private Sub numDotTime_ValueChanged(sender As Object, e As EventArgs) Handles numDotTime.ValueChanged
        DotTime = CInt(numDotTime.Value)
    End Sub

    Private Sub numVolume_ValueChanged(sender As Object, e As EventArgs) Handles numVolume.ValueChanged
        Volume = CInt(numVolume.Value)
    End Sub

    'Convert Text to Morse Code
    Private Sub btnConvert_Click(sender As Object, e As EventArgs) Handles btnConvert.Click
        ' Convert also stores the compact code in MorseText and resets Counter, so Play uses
        ' whatever was converted last.
        txtMorse.Text = Convert(txtText.Text)
    End Sub

    'Button Play Sound
    Private Sub btnPlay_Click(sender As Object, e As EventArgs) Handles btnPlay.Click
        If MorseText Is Nothing Then
            MessageBox.Show("Please Convert Text", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The worker loop starts at Counter, so it picks up where a Pause left off, or at the
            ' start after Stop or a new conversion.
            If PlaySound.CancellationPending = False Then
                btnPause.Enabled = True
                btnStop.Enabled = True
                btnPlay.Enabled = False
                PlaySound.RunWorkerAsync()
            End If
        End If
    End Sub

    'Button Pause Sound
    Private Sub btnPause_Click(sender As Object, e As EventArgs) Handles btnPause.Click
        btnPlay.Enabled = True
        btnPause.Enabled = False
        btnStop.Enabled = True
        PlaySound.CancelAsync()
    End Sub

    'Button Stop Sound
    Private Sub btnStop_Click(sender As Object, e As EventArgs) Handles btnStop.Click
        btnPause.Enabled = False
        btnStop.Enabled = False
        btnPlay.Enabled = True
        PlaySound.CancelAsync()
        Counter = 0
    End Sub

    'Sound Background Thread
    Private Sub PlaySound_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles PlaySound.DoWork
        ' Runs on the worker thread. Counter, MorseText and the settings fields are read here
        ' while the UI thread can change them.
        Dim i As Integer
        For i = Counter To MorseText.Length - 1
            If PlaySound.CancellationPending = False Then
                ' Counter is advanced before the symbol sounds. A symbol cut short by Pause is
                ' therefore not replayed on resume; playback continues with the next one.
                Counter += 1
                Select Case MorseText(i)
                    Case "."
                        ' Volume is scaled by 10 because Beep treats its amplitude as parts of
                        ' 1000.
                        Beep(Volume * 10, Frequency, DotTime)
                        ' Every dot and dash is followed by one dot of silence. "/" and " " add 2
                        ' and 6 dots on top of it, making 3 between letters and 7 between words.
                        Sleep(DotTime)
                    Case "-"
                        Beep(Volume * 10, Frequency, DotTime * 3)
                        Sleep(DotTime)
                    Case "/"
                        Sleep(DotTime * 2)
                    Case " "
                        Sleep(DotTime * 6)
                End Select
            Else
                e.Cancel = True
                Exit For
            End If
        Next
        ' A Pause or Stop during the last symbol is a cancel too, not a natural finish.
        e.Cancel = PlaySound.CancellationPending
    End Sub

    'Reset Button Status
    Private Sub PlaySound_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles PlaySound.RunWorkerCompleted
        btnPause.Enabled = False
        btnStop.Enabled = False
        btnPlay.Enabled = True

        ' e.Cancelled reflects the e.Cancel set in DoWork. A paused run keeps Counter so the next
        ' Play resumes, while a completed run rewinds to the start.
        If e.Cancelled = False Then
            Counter = 0
        End If

        If cbLoop.Checked = True AndAlso e.Cancelled = False Then
            ' Gives a one-second gap before the whole message repeats. Looping happens only after
            ' a full, uncancelled pass.
            System.Threading.Thread.Sleep(1000)
            btnPause.Enabled = True
            btnStop.Enabled = True
            btnPlay.Enabled = False
            PlaySound.RunWorkerAsync()
        End If
    End Sub

    'Function convert text to Morse Code
    Private Function Convert(text As String) As String
        ' Letters are joined with "/" and words with " ". Example: two characters coded ".." and
        ' "-", a space, then ".-". This builds "../-/", the space trims it to "../-" and appends "
        ' ", and the final trim gives "../- .-".
        Dim Morse As String = ""
        Dim Character As Char
        For Each Character In text
            Try
                If Character = " "c Then
                    ' The trim turns the letter separator before a word gap into the gap itself.
                    ' Repeated spaces each add their own " ".
                    Morse = Morse.TrimEnd("/"c)
                    Morse &= " "
                Else
                    Morse &= MorseCodes(Asc(Character))
                    Morse &= "/"
                End If

            Catch ex As Exception
                ' A character with no entry in MorseCodes ends conversion. The earlier code is dropped
                ' too, so Play asks for a new conversion.
                MorseText = Nothing
                MessageBox.Show("Invalid Input!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ""
            End Try
        Next
        ' With empty input, MorseText becomes an empty string rather than Nothing, so Play is
        ' allowed and finishes at once.
        Morse = Morse.TrimEnd("/"c)
        MorseText = Morse
        ' New code plays from its start, even after a Pause.
        Counter = 0
        ' This formatting is for display only; MorseText keeps the compact form the worker times.
        ' The example above shows as ".. / -    .-".
        Morse = Morse.Replace(" ", "    ")
        Morse = Morse.Replace("/", " / ")
        Return Morse
    End Function

    'Function Play Beep Sound
    Private Sub Beep(Amplitude As Integer, Frequency As Integer, Duration As Integer)
        ' With Amplitude 1000 (Volume 100) the peak is 32767, the largest Short. Volume 50 gives
        ' 16383. Above Volume 100, CShort on the samples throws an OverflowException.
        Dim peak As Double = Amplitude * 32768.0 / 1000 - 1
        Dim twopi As Double = 2 * Math.PI
        ' At 600 Hz the phase step per sample is about 0.0855 rad.
        Dim phaseStep As Double = twopi * Frequency / 44100
        Dim x As Integer
        ' 44.1 samples per millisecond. For example, Duration 60 gives 2646 samples and a
        ' chunkSize of 10584 bytes.
        Dim samples As Integer = 441 * Duration \ 10
        ' Each sample is written twice as a 2-byte Short, so every sample frame is 4 bytes.
        Dim chunkSize As Integer = samples * 4
        ' The eleven Int32 values are written as a 44-byte header ahead of the samples. Only 36 +
        ' chunkSize and chunkSize vary with the tone length.
        Dim data() As Integer = New Integer() {&H46464952, 36 + chunkSize, &H45564157, &H20746D66, &H10, &H20001, 44100, 44100 * 4, &H100004, &H61746164, chunkSize}
        Using stream As New IO.MemoryStream(44 + chunkSize)
            Using wtr As New IO.BinaryWriter(stream)
                For x = 0 To data.Length - 1
                    wtr.Write(data(x))
                Next
                For i As Integer = 0 To samples - 1
                    Dim sample As Short = CShort(peak * Math.Sin(phaseStep * i))
                    wtr.Write(sample)
                    wtr.Write(sample)
                Next
                wtr.Flush()
                ' Rewinds the stream so the player reads the header and samples from the beginning
                ' rather than from the end left by the writer.
                stream.Seek(0, IO.SeekOrigin.Begin)

                SP.Stream = stream
                SP.Load()
                ' Play returns at once while the sound plays. Sleep holds the worker for the
                ' tone's length before the Using blocks dispose the stream.
                SP.Play()
                Sleep(Duration)
            End Using
        End Using
    End Sub

    'Sub Sleep in Loop
    Public Sub Sleep(duration As Integer)
        Dim sleepfor As Integer
        ' The wait is split into 10 ms slices so that Pause or Stop is noticed within about 10 ms.
        ' For example, 65 ms is six slices followed by a final 5 ms.
        Dim overAllCycles As Integer = duration \ 10
        sleepfor = duration Mod 10
        For i As Integer = 1 To overAllCycles
            If PlaySound.CancellationPending = False Then
                System.Threading.Thread.Sleep(10)
            Else
                ' On cancel, the rest of the wait is skipped and the player's stream is cleared
                ' before returning.
                SP.Stream = Nothing
                Exit Sub
            End If
        Next
        If sleepfor <> 0 Then
            System.Threading.Thread.Sleep(sleepfor)
        End If
    End Sub
End Class
