' Sets the UI culture from saved settings, localizes the window, then asks the voice engine for an
' activation result before any speech setup; a failing result starts the separate activation
' program and closes the form. Otherwise installed SAPI voices are listed, sorted by name and
' bound to the combo box, whose selection sets the voice used by the Speak button. Typing,
' changing voice, opening activation and closing all purge pending speech through one shared
' helper.
Imports KSVE3Lib
Imports SpeechLib

Public Class Form1

    ' MiriLia 3 Voice Engine object
    Private KSVE As KSVE3Lib.KSVE3 = Nothing

    ' Speech object voice
    Private voice As SpeechLib.SpVoice = Nothing

    ''' <summary>
    ''' Holds each voice token with its Name attribute, in sorted order once LoadVoices runs; the
    ''' combo box selection is read back as one of these pairs.
    ''' </summary>
    Private voiceList As New List(Of KeyValuePair(Of ISpeechObjectToken, String))
    Private Shared Function CompareKVP(ByVal x As KeyValuePair(Of ISpeechObjectToken, String), _
        ByVal y As KeyValuePair(Of ISpeechObjectToken, String)) As Integer
        ' Uses culture-sensitive string comparison, so voices sort by display name under the UI
        ' culture chosen at load; names B then A end up as A, B.
        Return x.Value.CompareTo(y.Value)
    End Function

    Private Sub Form1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        KSVE = Nothing
        StopSpeak()
        voice = Nothing
    End Sub
    Private Sub RunActivationApplication()
        Dim path As String = Application.StartupPath
        System.Diagnostics.Process.Start(path + "\MiriLia 3 Activation.exe")
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Runs before Localize so the resource strings resolve in the saved culture; an
            ' invalid culture name is swallowed and the default UI culture stays.
            If My.Settings.Culture.Length > 0 Then
                System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(My.Settings.Culture)
            End If
        Catch ex As Exception
        End Try

        Localize()

        KSVE = New KSVE3

        Dim Is64Bit As Integer
        Dim key1 As UInteger
        Dim key2 As UInteger
        KSVE.Initialize(-1281006)
        KSVE.FindActivation(Is64Bit, key1, key2)
        ' Only the results 0 and 256 let the form continue; any other value, such as 1, launches
        ' activation and closes the form before voices are loaded.
        If Is64Bit <> 0 And Is64Bit <> 256 Then
            RunActivationApplication()
            Me.Close()
            Exit Sub
        End If

        LoadVoices()
    End Sub

    Friend Sub LoadVoices()
        voice = New SpVoice
        ComboBox1.Items.Clear()
        Dim voiceToken As ISpeechObjectToken
        For Each voiceToken In voice.GetVoices("", "")
            voiceList.Add(New KeyValuePair(Of ISpeechObjectToken, String)(voiceToken, voiceToken.GetAttribute("Name")))
        Next
        voiceList.Sort(AddressOf Form1.CompareKVP)
        ' Binding the data source selects the first item, which raises SelectedIndexChanged and so
        ' assigns the initial voice.
        ComboBox1.DataSource = voiceList
        ComboBox1.ValueMember = "Key"
        ComboBox1.DisplayMember = "Value"
    End Sub

    Sub Localize()
        If IntPtr.Size = 8 Then
            Me.Text += " (x64)"
        End If

        Label1.Text = My.Resources.KS3Strings.Voice + ":"
        Button1.Text = My.Resources.KS3Strings.Speak
        Button2.Text = My.Resources.KS3Strings.Activation
        TextBox1.Text = ""
        TextBox1.SelectedText = My.Resources.KS3Strings.EnterText
        TextBox1.Select()
    End Sub

#Region "Voice Control"
    Private Sub StopSpeak()
        If Not voice Is Nothing Then
            If Not voice.Voice Is Nothing Then
                Try
                    ' Speaking an empty string with the purge flag discards whatever is queued or
                    ' playing, which is how speech is stopped; errors are ignored.
                    voice.Speak("", SpeechVoiceSpeakFlags.SVSFPurgeBeforeSpeak)
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        StopSpeak()
        If Not voice Is Nothing Then
            Try
                Dim voiceToken As ISpeechObjectToken = DirectCast(ComboBox1.SelectedItem, KeyValuePair(Of ISpeechObjectToken, String)).Key
                voice.Voice = voiceToken
                ' Lets the output format adapt to the newly chosen voice when the first available
                ' audio output is assigned next; any failure leaves the earlier settings in place.
                voice.AllowAudioOutputFormatChangesOnNextSet = True
                voice.AudioOutput = voice.GetAudioOutputs("", "").Item(0)
            Catch ex As Exception
            End Try
        End If
    End Sub

#End Region

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        StopSpeak()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Not voice Is Nothing Then
            If Not voice.Voice Is Nothing Then
                Try
                    ' The not-XML flag makes the text be read literally instead of parsed as SAPI
                    ' XML control tags.
                    voice.Speak(TextBox1.Text, SpeechVoiceSpeakFlags.SVSFPurgeBeforeSpeak Or SpeechVoiceSpeakFlags.SVSFIsNotXML)
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        StopSpeak()
        Try
            RunActivationApplication()
        Catch ex As Exception
        End Try
    End Sub

End Class
