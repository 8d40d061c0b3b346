''' <summary>
''' Exercises Form1 through xUnit facts, driving it by raising its non-public event methods through
''' reflection rather than clicking a shown window. Speech is checked through the WAV file that
''' SpVoice writes to speech.wav in the temp folder, so facts delete that file first and then read
''' or compare its bytes. StartsActivation notices a launch of the activation program by swapping it
''' for a shell script that leaves a marker file. Facts share that WAV path, the activation
''' executable in the startup folder and My.MySettings.
''' </summary>
Public Class Form1Tests

    Private Shared ReadOnly Wav As String = IO.Path.Combine(IO.Path.GetTempPath(), "speech.wav")

    ''' <summary>Raises a control's own event, as a click or focus on a shown window would.</summary>
    Private Shared Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        ' Invoke wraps any exception the handler throws in TargetInvocationException, so a failing
        ' handler still fails the fact.
        control.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {e})
    End Sub

    ''' <summary>
    ''' Runs the action with the activation program in the program's folder swapped for a script
    ''' that leaves a mark, and tells whether it was started.
    ''' </summary>
    Private Shared Function StartsActivation(ByVal action As Action) As Boolean
        ' Single throws unless exactly one file in the startup folder ends with " Activation.exe",
        ' so the pattern also fixes which program is swapped.
        Dim program As String = IO.Directory.GetFiles(Application.StartupPath, "* Activation.exe").Single()
        IO.File.Move(program, program + ".real")
        Try
            ' The script, made executable by chmod, only creates "<program>.started", so a start
            ' shows as that file appearing, whatever arguments were passed; /bin/sh and chmod tie
            ' this helper to a Unix-like system.
            IO.File.WriteAllText(program, "#!/bin/sh" & vbLf & "touch ""$0.started""" & vbLf)
            Process.Start("chmod", "+x """ + program + """").WaitForExit()
            action()
            ' Polls every 50 ms for up to 5000 ms, so a start not seen within five seconds counts
            ' as none.
            Dim waited As Integer = 0
            While Not IO.File.Exists(program + ".started") AndAlso waited < 5000
                Thread.Sleep(50)
                waited += 50
            End While
            Return IO.File.Exists(program + ".started")
        Finally
            ' Runs even when the action throws, removing the marker and the script and moving the
            ' real program back for later facts.
            IO.File.Delete(program + ".started")
            IO.File.Delete(program)
            IO.File.Move(program + ".real", program)
        End Try
    End Function

    ''' <summary>Chooses the voice by name, clicks Speak and returns what was said.</summary>
    Private Shared Function Speak(ByVal form As Form1, ByVal voiceName As String) As Byte()
        ' With the old file gone, ReadAllBytes throws FileNotFoundException when the click wrote
        ' nothing, instead of returning an earlier run's speech.
        IO.File.Delete(Wav)
        ' FindStringExact returns -1 for a name not listed, which clears the selection rather than
        ' failing here.
        form.ComboBox1.SelectedIndex = form.ComboBox1.FindStringExact(voiceName)
        Raise(form.Button1, "OnClick", EventArgs.Empty)
        Return IO.File.ReadAllBytes(Wav)
    End Function

    <Fact>
    Public Sub Localize_TakesTheTextsFromKS3Strings()
        Dim form As New Form1
        form.Localize()
        Raise(form.TextBox1, "OnGotFocus", EventArgs.Empty)
        Assert.Equal("Voice:", form.Label1.Text)
        Assert.Equal("Speak", form.Button1.Text)
        Assert.Equal("Activation", form.Button2.Text)
        Assert.Equal("Enter the text which you want to speak!", form.TextBox1.SelectedText)
        ' IntPtr.Size is 8 only in a 64-bit process, so the title must end with " (x64)" exactly
        ' then.
        Assert.Equal(IntPtr.Size = 8, form.Text.EndsWith(" (x64)"))
    End Sub

    <Fact>
    Public Sub Load_SetsAValidCultureBeforeTheTexts_AndIgnoresAnInvalidOne()
        Dim original As Globalization.CultureInfo = Thread.CurrentThread.CurrentUICulture
        ' Resetting the culture first keeps the second call from inheriting de-DE; the handler
        ' records the culture in force at each change of Label1's text during Show, the last
        ' change winning.
        Dim cultureOfTexts = Function(setting As String) As String
                                 Thread.CurrentThread.CurrentUICulture = original
                                 My.MySettings.Default("Culture") = setting
                                 Dim form As New Form1
                                 Dim seen As String = Nothing
                                 AddHandler form.Label1.TextChanged, Sub() seen = Thread.CurrentThread.CurrentUICulture.Name
                                 form.Show()
                                 Return seen
                             End Function
        Try
            Assert.Equal("de-DE", cultureOfTexts("de-DE"))
            Assert.Equal(original.Name, cultureOfTexts("no such culture"))
        Finally
            Thread.CurrentThread.CurrentUICulture = original
            My.MySettings.Default("Culture") = "-"
        End Try
    End Sub

    <Fact>
    Public Sub Start_RefusedCheck_StartsTheActivationProgramAndCloses()
        Dim form As New Form1
        ' The KSVE3Lib here sets state to -1, so showing the form must start the activation
        ' program, dispose the form and leave the voice list empty.
        Assert.True(StartsActivation(AddressOf form.Show))
        Assert.True(form.IsDisposed)
        Assert.Empty(form.ComboBox1.Items)
    End Sub

    <Fact>
    Public Sub LoadVoices_ListsEveryEspeakVoiceSortedByName()
        Dim form As New Form1
        form.LoadVoices()
        Dim names As List(Of String) = form.ComboBox1.Items.Cast(Of Object).Select(AddressOf form.ComboBox1.GetItemText).ToList()
        Dim espeak As Process = Process.Start(New ProcessStartInfo("espeak-ng", "--voices") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' espeak-ng --voices prints one header line before one line per voice, hence minus one;
        ' RemoveEmptyEntries drops the trailing empty piece.
        Dim listed As Integer = espeak.StandardOutput.ReadToEnd().Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries).Length - 1
        Assert.Equal(listed, names.Count)
        Assert.Equal(names.OrderBy(Function(name) name), names)
        Assert.Contains("German", names)
    End Sub

    <Fact>
    Public Sub ChoosingAVoice_SpeaksTheTextWithIt()
        Dim form As New Form1
        form.LoadVoices()
        form.TextBox1.Text = "Good morning"
        Dim english As Byte() = Speak(form, "English (Great Britain)")
        Dim german As Byte() = Speak(form, "German")
        Assert.NotEqual(english, german)
        form.TextBox1.Text = "Good evening"
        Assert.NotEqual(german, Speak(form, "German"))
    End Sub

    <Fact>
    Public Sub EditingChoosingAndClosing_SayNothingMore()
        Dim form As New Form1
        form.LoadVoices()
        form.TextBox1.Text = "Good morning"
        Speak(form, "German")
        IO.File.Delete(Wav)
        form.TextBox1.Text = "Good evening"
        form.ComboBox1.SelectedIndex = form.ComboBox1.FindStringExact("English (Great Britain)")
        ' Neither the edit, the new selection nor this later click may write the WAV file once the
        ' form is closed.
        Raise(form, "OnFormClosed", New FormClosedEventArgs(CloseReason.UserClosing))
        Raise(form.Button1, "OnClick", EventArgs.Empty)
        Assert.False(IO.File.Exists(Wav))
    End Sub

    <Fact>
    Public Sub Button2_StartsTheActivationProgram()
        Dim form As New Form1
        form.LoadVoices()
        Assert.True(StartsActivation(Sub() Raise(form.Button2, "OnClick", EventArgs.Empty)))
    End Sub

    <Fact>
    Public Sub Speak_WhenEspeakFails_IsCaughtAndSaysNothing()
        Dim form As New Form1
        form.LoadVoices()
        IO.File.Delete(Wav)
        ' A directory at the WAV path makes espeak-ng fail, which Run turns into
        ' InvalidOperationException; the fact passes only if the click handler catches it.
        IO.Directory.CreateDirectory(Wav)
        Try
            Raise(form.Button1, "OnClick", EventArgs.Empty)
        Finally
            IO.Directory.Delete(Wav)
        End Try
    End Sub

End Class
