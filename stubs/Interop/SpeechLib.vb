' Stand-in for SpeechLib, the Windows speech API (SAPI 5) through COM, which can't be had here.
' It hands the work on to espeak-ng. The machines here have no sound device, so the one audio
' output is a WAV file, speech.wav in the temp folder.
Namespace SpeechLib

    Public Enum SpeechVoiceSpeakFlags
        SVSFPurgeBeforeSpeak = 2
        SVSFIsNotXML = 16
    End Enum

    Public Interface ISpeechObjectToken
        Function GetAttribute(ByVal AttributeName As String) As String
    End Interface

    ''' <summary>A voice (Id is its espeak-ng voice file) or an audio output (Id is a WAV file's path).</summary>
    Public Class SpObjectToken
        Implements ISpeechObjectToken

        Friend ReadOnly Id As String
        Private ReadOnly name As String

        Friend Sub New(ByVal id As String, ByVal name As String)
            Me.Id = id
            Me.name = name
        End Sub

        Public Function GetAttribute(ByVal AttributeName As String) As String Implements ISpeechObjectToken.GetAttribute
            If AttributeName = "Name" Then Return name
            Return ""
        End Function
    End Class

    Public Class SpVoice

        Public Property Voice As ISpeechObjectToken
        Public Property AudioOutput As ISpeechObjectToken
        Public Property AllowAudioOutputFormatChangesOnNextSet As Boolean

        Public Sub New()
            ' espeak-ng's default voice is the one in the file gmw/en.
            Voice = GetVoices("", "").Find(Function(t) DirectCast(t, SpObjectToken).Id = "gmw/en")
            AudioOutput = GetAudioOutputs("", "")(0)
        End Sub

        ''' <summary>Every installed voice; the filters are not used, as Form1 asks for all.</summary>
        Public Function GetVoices(ByVal RequiredAttributes As String, ByVal OptionalAttributes As String) As List(Of ISpeechObjectToken)
            Dim voices As New List(Of ISpeechObjectToken)
            ' Columns: Pty Language Age/Gender VoiceName File [Other Languages], after a header line.
            For Each line As String In Run("--voices", "").Split(ControlChars.Lf).Skip(1)
                Dim fields() As String = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                If fields.Length >= 5 Then voices.Add(New SpObjectToken(fields(4), fields(3).Replace("_", " ")))
            Next
            Return voices
        End Function

        Public Function GetAudioOutputs(ByVal RequiredAttributes As String, ByVal OptionalAttributes As String) As List(Of ISpeechObjectToken)
            Return New List(Of ISpeechObjectToken) From {New SpObjectToken(IO.Path.Combine(IO.Path.GetTempPath(), "speech.wav"), "speech.wav")}
        End Function

        ''' <summary>
        ''' Speaks the text into the audio output, overwriting it, and returns when it is done; so no
        ''' speech is ever in progress for SVSFPurgeBeforeSpeak to stop. The text is read literally, as
        ''' Form1 asks with SVSFIsNotXML. An empty text says nothing.
        ''' </summary>
        Public Sub Speak(ByVal Text As String, ByVal Flags As SpeechVoiceSpeakFlags)
            If Text = "" Then Return
            Dim args As String = String.Format("-v ""{0}"" -w ""{1}"" --stdin", DirectCast(Voice, SpObjectToken).Id, DirectCast(AudioOutput, SpObjectToken).Id)
            Run(args, Text)
        End Sub

        ''' <summary>Runs espeak-ng; it reports some failures, such as a file it can't write, only on its error output.</summary>
        Private Shared Function Run(ByVal args As String, ByVal input As String) As String
            Dim start As New ProcessStartInfo("espeak-ng", args) With {.UseShellExecute = False,
                .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True}
            Using p As Process = Process.Start(start)
                p.StandardInput.Write(input)
                p.StandardInput.Close()
                Dim output As String = p.StandardOutput.ReadToEnd()
                Dim errors As String = p.StandardError.ReadToEnd()
                p.WaitForExit()
                If p.ExitCode <> 0 OrElse errors <> "" Then Throw New InvalidOperationException("espeak-ng " + args + ": " + errors + output)
                Return output
            End Using
        End Function

    End Class

End Namespace
