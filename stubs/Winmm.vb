' Stand-in for winmm.dll's MCI (mciSendString): there is no winmm and no sound device here. It keeps
' each alias's state; an MP3's length comes from the file (TagLibSharp) and its position runs as a
' clock; a recording is saved as a WAV file of silent samples for the time recorded.
Public Module Winmm
    Private Const MCIERR_UNRECOGNIZED_KEYWORD As Integer = 259
    Private Const MCIERR_UNRECOGNIZED_COMMAND As Integer = 261
    Private Const MCIERR_INVALID_DEVICE_NAME As Integer = 263
    Private Const MCIERR_FILE_NOT_FOUND As Integer = 275
    Private Const MCIERR_DUPLICATE_ALIAS As Integer = 289
    Private Const MCIERR_PARAM_OVERFLOW As Integer = 299

    Private Class Device
        Public Wave As Boolean            '録音用
        Public Length As Integer          'ミリ秒
        Public Position As Integer
        Public Clock As Stopwatch         '再生中・録音中だけ動く
        Public Recorded As Integer
        Public ReadOnly Settings As New Dictionary(Of String, Integer) From {
            {"speed", 1000}, {"channels", 1}, {"samplespersec", 11025}, {"bytespersec", 11025},
            {"alignment", 1}, {"bitspersample", 8}}

        ''' <summary>The position now: it runs with the clock, scaled by the speed, and stops at the length.</summary>
        Public Function Now() As Integer
            If Clock Is Nothing Or Wave Then Return Position
            Dim P As Long = Position + Clock.ElapsedMilliseconds * Settings("speed") \ 1000
            If P < Length Then Return CInt(P)
            Position = Length : Clock = Nothing
            Return Length
        End Function

        Public Sub Hold()
            If Clock Is Nothing Then Exit Sub
            If Wave Then Recorded += CInt(Clock.ElapsedMilliseconds) Else Position = Now()
            Clock = Nothing
        End Sub
    End Class

    Private ReadOnly Devices As New Dictionary(Of String, Device)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Carries out one MCI command string. Zero means success; any other value is an MCI error
    ''' code, and then nothing has changed. An answer is written into lpstrReturnString, which
    ''' keeps its length.
    ''' </summary>
    Public Function mciSendString(ByVal lpstrCommand As String, ByRef lpstrReturnString As String, ByVal uReturnLength As Integer, ByVal hwndCallback As Integer) As Integer
        Dim Words As String() = lpstrCommand.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        If Words.Length < 2 Then Return MCIERR_UNRECOGNIZED_COMMAND
        Dim Answer As String = Nothing
        Dim D As Device = Nothing
        If Words(0).ToLower() = "open" Then
            ' open "<file>" alias NM / open new type waveaudio alias wav
            Dim AliasAt As Integer = lpstrCommand.LastIndexOf(" alias ", StringComparison.OrdinalIgnoreCase)
            If AliasAt < 0 Then Return MCIERR_UNRECOGNIZED_COMMAND
            Dim Name As String = lpstrCommand.Substring(AliasAt + 7).Trim()
            If Devices.ContainsKey(Name) Then Return MCIERR_DUPLICATE_ALIAS
            D = New Device With {.Wave = Words(1).ToLower() = "new"}
            If Not D.Wave Then
                Try
                    Using Tag As TagLib.File = TagLib.File.Create(lpstrCommand.Substring(5, AliasAt - 5).Trim().Trim(""""c))
                        D.Length = CInt(Tag.Properties.Duration.TotalMilliseconds)
                    End Using
                Catch
                    Return MCIERR_FILE_NOT_FOUND
                End Try
            End If
            Devices.Add(Name, D)
            Return 0
        End If
        If Not Devices.TryGetValue(Words(1), D) Then Return MCIERR_INVALID_DEVICE_NAME
        Select Case Words(0).ToLower()
            Case "close"
                Devices.Remove(Words(1))
            Case "status"
                If Words.Length < 3 Then Return MCIERR_UNRECOGNIZED_COMMAND
                Select Case Words(2).ToLower()
                    Case "length" : Answer = CStr(D.Length)
                    Case "position" : Answer = CStr(D.Now())
                    Case Else : Return MCIERR_UNRECOGNIZED_COMMAND
                End Select
            Case "seek"
                ' seek NM to N: play stops there.
                If Words.Length < 4 Then Return MCIERR_UNRECOGNIZED_COMMAND
                D.Hold()
                D.Position = Math.Min(CInt(Words(3)), D.Length)
            Case "play", "record"
                If D.Clock Is Nothing Then D.Clock = Stopwatch.StartNew()
            Case "pause", "stop"
                D.Hold()
            Case "setaudio"
                ' setaudio NM volume to N: there is no sound to make louder.
            Case "set"
                ' set NM speed N / set wav time format milliseconds channels 2 …: word, value.
                Dim Running As Boolean = D.Clock IsNot Nothing
                D.Hold()
                Dim i As Integer = 2
                While i < Words.Length - 1
                    If Words(i).ToLower() = "time" Then
                        i += 3
                    Else
                        D.Settings(Words(i).ToLower()) = CInt(Words(i + 1))
                        i += 2
                    End If
                End While
                If Running Then D.Clock = Stopwatch.StartNew()
            Case "save"
                ' save wav <file>: a file with a space must be in quotes.
                If Words.Length < 3 Then Return MCIERR_UNRECOGNIZED_COMMAND
                Dim Target As String = lpstrCommand.Substring(lpstrCommand.IndexOf(" " & Words(1)) + Words(1).Length + 1).Trim()
                If Target.StartsWith("""") Then Target = Target.Trim(""""c) Else If Words.Length > 3 Then Return MCIERR_UNRECOGNIZED_KEYWORD
                D.Hold()
                SaveWave(D, Target)
            Case Else
                Return MCIERR_UNRECOGNIZED_COMMAND
        End Select
        If Answer IsNot Nothing Then
            If Answer.Length >= uReturnLength Then Return MCIERR_PARAM_OVERFLOW
            lpstrReturnString = Answer & vbNullChar & Mid(lpstrReturnString, Answer.Length + 2)
        End If
        Return 0
    End Function

    ''' <summary>A PCM WAV file in the format that "set" gave, silent for the time recorded.</summary>
    Private Sub SaveWave(ByVal D As Device, ByVal Path As String)
        Dim Align As Integer = D.Settings("alignment")
        Dim Size As Integer = (CInt(CLng(D.Recorded) * D.Settings("bytespersec") \ 1000) \ Align) * Align
        Using W As New BinaryWriter(File.Create(Path))
            W.Write(Text.Encoding.ASCII.GetBytes("RIFF")) : W.Write(36 + Size)
            W.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt ")) : W.Write(16)
            W.Write(CShort(1)) : W.Write(CShort(D.Settings("channels")))
            W.Write(D.Settings("samplespersec")) : W.Write(D.Settings("bytespersec"))
            W.Write(CShort(Align)) : W.Write(CShort(D.Settings("bitspersample")))
            W.Write(Text.Encoding.ASCII.GetBytes("data")) : W.Write(Size)
            W.Write(New Byte(Size - 1) {})
        End Using
    End Sub
End Module
