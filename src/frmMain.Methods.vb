' Helper methods of the main form for a player that plays tracks listed in an Excel ranking sheet
' through one MCI device alias, NM. In that sheet, row N + 1 holds rank N and column 13 holds the
' file path. MakeCSV builds such a sheet from a folder of MP3s and can pass it to OpenXl. OpenXl
' opens a workbook and calls MChange, which finds a playable row, colours the rank label, reopens
' NM and resizes the seek controls. GetSLE picks the clip range inside the track, and ScrSeek
' seeks within it. Escape and RecFinish unwind the shared Playing, Recording and Busy state and
' re-enable controls, and Shut enables or disables the main controls as a group.
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Text

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    'Method
        '非公開
    Private Function NTrim(ByRef Word As String) As String
        ' Cuts the text at the first null character, so a fixed-length API buffer like "abc" &
        ' vbNullChar & "xyz" becomes "abc"; text without a null is returned whole.
        If InStr(Word, vbNullChar) > 0 Then
            Return Strings.Left(Word, InStr(Word, vbNullChar) - 1)
        Else
            Return Word
        End If
    End Function

    Private Sub butConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butConfig.Click
        frmConfig.ShowDialog()
    End Sub

    Private Sub CalRefresh() 'cal.txtの更新。
        Dim CalLine As String
        Dim i, j As Short
        CalLine = AppPath & "\cal.txt"
        If Dir(CalLine) = "" Then Exit Sub
        ' FreeFile gives an unused file number for the legacy FileOpen/LineInput calls.
        Dim N As Short : N = FreeFile()
        FileOpen(N, CalLine, OpenMode.Input)
        ' All four lists are cleared and refilled together, so they always show the same entries;
        ' BeginUpdate stops each list from redrawing until EndUpdate.
        For j = 0 To 3 : cals(j).BeginUpdate() : cals(j).Items.Clear() : Next

        ' At most 256 lines are read, and a line holding only "." ends the list early without
        ' being added.
        For i = 0 To 255
            CalLine = LineInput(N)
            If CalLine = "." Then Exit For
            For j = 0 To 3 : cals(j).Items.Add(CalLine) : Next
        Next
        For j = 0 To 3 : cals(j).EndUpdate() : Next
        FileClose(N)
    End Sub

    Private Sub Escape() 'エラー時に。再生録音に関わる全てをリセット。
        ' Playing is forced to 1 before butPlay_Click, and Recording to 1 before RecFinish, so a
        ' single call ends the session; RecFinish, for example, re-enables the controls only when
        ' its decrement reaches 0.
        If Playing > 0 Then
            Playing = 1
            butPlay_Click(butPlay, New System.EventArgs())
        ElseIf Recording > 0 Then
            Recording = 1
            RecFinish()
        End If
        ' Clears the guard flags and stops the timer so the form is left usable whatever state the
        ' error hit.
        Busy = False : See = False
        Timer.Enabled = False : Me.Enabled = True
    End Sub

    Private Sub GetSLE() 'クリップモードに応じて開始終了を決める
        Dim i As Integer
        Select Case CutMode
            Case 0 'Nud
                MStart = nudStart.Value : MLength = nudLength.Value : MEnd = nudEnd.Value
            Case 1 'RND
                ' Busy is raised while the up-down values are written by code, as elsewhere in
                ' this form.
                Busy = True
                ' A clip length outside 1 to OLength - 1 is replaced by DefoLength, capped at the
                ' track length.
                If MLength >= OLength Or MLength < 1 Then _
                    MLength = IIf(DefoLength < OLength, DefoLength, OLength)
                Dim r As New System.Random
                ' Next(1, 24) gives 1 to 23, so the start falls at 4% to 92% of the free space
                ' before the clip. For example, OLength 300, MLength 60 and i = 10 give MStart 96
                ' and MEnd 156.
                i = r.Next(1, 24) 'RND
                MStart = (OLength - MLength) * 0.04 * i
                MEnd = MStart + MLength
                nudStart.Value = MStart : nudEnd.Value = MEnd : nudLength.Value = MLength
                Busy = False
            Case 2 'ALL
                MStart = 0 : MLength = OLength : MEnd = OLength
        End Select
        ' Final clamp for every mode. A clip longer than the track becomes the whole track; one
        ' that runs past the end is shifted back. For example, OLength 200, MStart 180 and MLength
        ' 50 give MStart 150 and MEnd 200.
        If MLength > OLength Then
            MStart = 0 : MLength = OLength : MEnd = MStart + MLength
        Else
            If MStart + MLength > OLength Then
                MStart = OLength - MLength : MEnd = MStart + MLength
            End If
        End If
    End Sub

    Private Sub MakeCSV(ByVal Path As String) 'ランキング表作成。
        On Error GoTo L0
        Dim ADTag(60) As Byte
        Dim CSVLine, CSVPath, FPath As String
        Dim i As Integer
        ' N counts files and becomes the rank column. It is reused later as the CSV name suffix
        ' and then as a file number.
        Dim j, N As Short : N = 0
        CSVLine = "除外,順位,曲名,アーティスト,作詞者,作曲者,カテゴリ,カテゴリ,カテゴリ,登録日,始点,長さ,FilePath" & vbCrLf
        ' NM is closed before the folder is scanned and reopened on MPath afterwards if that file
        ' still exists.
        mciSendString("close NM", "", 0, 0)
        ' Only MP3s directly inside Path are listed, in the order GetFiles returns them.
        For Each FPath In System.IO.Directory.GetFiles(Path, "*.mp3")
            N = N + 1
            ' Reads 60 bytes of the ID3v1 tag at the end of the file. Seek is 1-based, so position
            ' FileLen - 124 skips the tag's three-byte marker. Bytes 0-29 become the title and
            ' bytes 30-59 the artist.
            i = FileLen(FPath) - 124
            j = FreeFile()
            FileOpen(j, FPath, OpenMode.Binary)
            Seek(j, i)
            For i = 0 To 59
                FileGet(j, ADTag(i))
            Next
            FileClose(j)
            ' Fields are decoded with the system ANSI code page, their padding trimmed, and written
            ' in quotes so a comma stays in its column. Column 13 holds the path MChange reads
            ' back, and sheet row N + 1 holds rank N.
            CSVLine = CSVLine & "," & N & ",""" & Replace(Encoding.Default.GetString(ADTag, 0, 30).TrimEnd(Chr(0), " "c), """", """""") & """,""" _
                                  & Replace(Encoding.Default.GetString(ADTag, 30, 30).TrimEnd(Chr(0), " "c), """", """""") & """,,,,,," _
                                  & Now.ToString("yy/M/d") & "," & DefoStart & "," & DefoLength & "," & FPath & vbCrLf
        Next
        If Not MPath Is Nothing Then
            If Dir(MPath) <> "" Then
                mciSendString("open """ & MPath & """ alias NM", "", 0, 0)
            End If
        End If
        ' The sheet is named after the folder, for example D:\Music\Pops\Pops.csv. If that name
        ' exists, the first free Pops_1.csv to Pops_998.csv is used instead.
        CSVPath = Path & "\" & System.IO.Path.GetFileName(Path)
        If Dir(CSVPath & ".csv") <> "" Then
            For N = 1 To 998
                If Dir(CSVPath & "_" & N & ".csv") = "" Then Exit For
            Next
            CSVPath = CSVPath & "_" & N & ".csv"
        Else
            CSVPath = CSVPath & ".csv"
        End If
        N = FreeFile()
        FileOpen(N, CSVPath, OpenMode.Output)
        Print(N, CSVLine, TAB)
        FileClose(N)
        i = MsgBox(CSVPath & vbCrLf & "を作成しました。今すぐ開きますか？", MsgBoxStyle.YesNo, "ランキング表作成完了")
        If i = MsgBoxResult.Yes Then OpenXl(CSVPath)
        Exit Sub
' FileClose with no argument closes every file opened this way, including a half-read MP3, before
' the player state is reset.
L0:     FileClose() : Escape()
    End Sub

    Private Sub MChange(ByVal ToGyou As Short) 'トラックが変わったときにやることを纏めた。
        '再生履歴からの変更時にはここに直接行が渡される。
        On Error GoTo L1
        Dim NOTB As Boolean
        Dim Buf As String
        ' Column 13 holds the file path, as written by MakeCSV.
        Dim NewPath As String = xlSheet.Cells(ToGyou, 13).Value
        Dim Err, red, green, blue, i, JunniNo As Short

        ' Rows below 1002 are normal moves. Larger values come from the play history as row +
        ' 1000; they disable the transport buttons, and because they set Err to 1, Escape always
        ' runs for them.
        If ToGyou < 1002 Then '通常
            NOTB = True
            If NewPath Is Nothing Then
                Err = 1
            ElseIf Dir(NewPath) = "" Then
                If SearchMess And Recording = 0 Then
                    MsgBox(NewPath & "が見つかりません。")
                End If
                Err = 1
            End If
            If Err = 1 Then
                ' A missing file triggers a search by play mode. Reverse walks up and stops at row
                ' 2, the first data row. Sequential walks down to Range. Random checks up to Range
                ' - 1 rows going upward, wrapping from row 2 to Range. If it finds nothing, Err
                ' ends at Range + 1 and Escape runs.
                Select Case PlayMode
                    Case 0 '逆順
                        Do
                            ToGyou -= 1
                            NewPath = xlSheet.Cells(ToGyou, 13).Value
                            If NewPath IsNot Nothing AndAlso Dir(NewPath) <> "" Then
                                Err = 0
                                Exit Do
                            End If
                        Loop Until ToGyou = 2
                    Case 1 '順次
                        Do
                            ToGyou += 1
                            NewPath = xlSheet.Cells(ToGyou, 13).Value
                            If NewPath IsNot Nothing AndAlso Dir(NewPath) <> "" Then
                                Err = 0
                                Exit Do
                            End If
                        Loop Until ToGyou = Range
                    Case 2 'ランダム
                        For Err = 2 To Range
                            NewPath = xlSheet.Cells(ToGyou, 13).Value
                            If NewPath IsNot Nothing AndAlso Dir(NewPath) <> "" Then Exit For
                            If ToGyou = 2 Then
                                ToGyou = Range
                            Else
                                ToGyou -= 1
                            End If
                        Next : If Err <= Range Then Err = 0
                    ' In single-repeat mode a missing file leaves the current track untouched.
                    Case 3 '1曲リピート
                        Exit Sub
                End Select
            End If
            Gyou = ToGyou
        Else '再生履歴、ボタンは押せない
            NOTB = False : Err = 1 : Gyou = ToGyou - 1000 : NewPath = xlSheet.Cells(Gyou, 13).Value
        End If
        butPlay.Enabled = NOTB : butToStart.Enabled = NOTB : butToEnd.Enabled = NOTB
        frmConfig.butLetsRec.Enabled = NOTB
        ' Busy suppresses the scrollbar's own reaction while the row is set by code.
        If scrGyou.Value <> Gyou Then Busy = True : scrGyou.Value = Gyou : Busy = False
        With lblJunni
            ' Row 1 is the header, so the rank is the row minus one.
            JunniNo = Gyou - 1
            If JunniNo < 11 Then
                Select Case JunniNo
                    Case 1
                        .BackColor = Color.Gold
                    Case 2
                        .BackColor = Color.Silver
                    Case 3
                        .BackColor = Color.FromArgb(179, 107, 45)
                    Case 4
                        .BackColor = Color.DarkBlue
                    Case 5
                        .BackColor = Color.SkyBlue
                    Case 6
                        .BackColor = Color.Turquoise
                    Case 7
                        .BackColor = Color.LimeGreen
                    Case 8
                        .BackColor = Color.FromArgb(255, 163, 0)
                    Case 9
                        .BackColor = Color.Violet
                    Case 10
                        .BackColor = Color.Crimson
                End Select
                .ForeColor = Color.White
            Else
                ' For rank 11 and beyond, the position within each group of ten sets the shade. It
                ' steps down by 18, with a larger drop after the seventh, giving 245 down to 137,
                ' then 115, 97 and 79.
                i = (JunniNo - 1) Mod 10
                i = IIf(i < 7, 245 - 18 * i, 241 - 18 * i)
                ' \ binds tighter than Mod, so ranks 11-20 use palette 1, 21-30 use palette 2, and
                ' the 31 palettes repeat every 310 ranks. For rank 23: shade = 245 - 36 = 209 and
                ' palette 2 give RGB(209, 255, 209).
                Select Case 1 + ((JunniNo - 11) \ 10) Mod 31
                    Case 1
                        red = i : green = i : blue = 255
                    Case 2
                        red = i : green = 255 : blue = i
                    Case 3
                        red = 255 : green = i : blue = i
                    Case 4
                        red = i : green = 255 : blue = 255
                    Case 5
                        red = 255 : green = i : blue = 255
                    Case 6
                        red = 255 : green = 255 : blue = i
                    Case 7
                        red = 0 : green = 0 : blue = i
                    Case 8
                        red = 0 : green = i : blue = 0
                    Case 9
                        red = i : green = 0 : blue = 0
                    Case 10
                        red = 0 : green = i : blue = i
                    Case 11
                        red = i : green = 0 : blue = i
                    Case 12
                        red = i : green = i : blue = 0
                    Case 13
                        red = i : green = i : blue = i
                    Case 14
                        red = i : green = i : blue = 128
                    Case 15
                        red = i : green = 128 : blue = i
                    Case 16
                        red = 128 : green = i : blue = i
                    Case 17
                        red = i : green = 128 : blue = 255
                    Case 18
                        red = 255 : green = i : blue = 128
                    Case 19
                        red = 128 : green = 255 : blue = i
                    Case 20
                        red = i : green = 255 : blue = 128
                    Case 21
                        red = 128 : green = i : blue = 255
                    Case 22
                        red = 255 : green = 128 : blue = i
                    Case 23
                        red = i : green = 0 : blue = 128
                    Case 24
                        red = 128 : green = i : blue = 0
                    Case 25
                        red = 0 : green = 128 : blue = i
                    Case 26
                        red = i : green = 128 : blue = 0
                    Case 27
                        red = 0 : green = i : blue = 128
                    Case 28
                        red = 128 : green = 0 : blue = i
                    Case 29
                        red = 128 : green = 128 : blue = i
                    Case 30
                        red = 128 : green = i : blue = 128
                    Case 31
                        red = i : green = 128 : blue = 128
                End Select
                .BackColor = Color.FromArgb(red, green, blue)
                ' Bright backgrounds get black text. For rank 23 the sum is 673, at least 630, so
                ' the text is black; rank 17 gives (137, 137, 255), sum 529, so the text is white.
                .ForeColor = IIf(red + green + blue < 630, Color.White, Color.Black)
            End If
        End With
        If Err > 0 Then Escape()
        'ここからが本題。
        MPath = NewPath
        ' Playing = 2 marks that playback should resume once the new track is loaded.
        If Playing = 1 Then mciSendString("stop NM", "", 0, 0) : Playing = 2
        mciSendString("close NM", "", 0, 0)
        mciSendString(String.Format("open ""{0}"" alias NM", MPath), "", 0, 0)
        ' Volume is not applied while recording is in progress.
        If Recording = 0 Then _
            mciSendString("setaudio NM volume to " & 10 * trkVol.Value, "", 0, 0)
        i = cmbSpeed.SelectedIndex
        ' Index 10 is normal speed, since (30 - 10) * 50 = 1000 and MCI counts speed in
        ' thousandths of normal. Index 0 gives 1500 and index 20 gives 500.
        If i <> 10 Then mciSendString("set NM speed " & (30 - i) * 50, "", 0, 0)
        ' MCI writes its reply into this space-filled buffer. Val reads its leading number, and
        ' dividing by 100 gives the unit that ScrSeek turns back by appending "00".
        Buf = New String(" "c, 255)
        mciSendString("status NM length", Buf, Len(Buf), 0)
        OLength = Val(Buf) / 100
        '曲切り変更
        MChanged = True
        If scrPlay.Value > OLength Then scrPlay.Value = OLength : Draggen = False
        scrPlay.Maximum = OLength
        ' When the old end point lies past the new track, random cut mode restarts the clip at 0
        ' with the current length.
        If nudEnd.Value > OLength Then
            Busy = True
            If CutMode = 1 Then
                nudStart.Value = 0 : nudEnd.Value = MLength : nudNow.Value = 0
            End If
            Busy = False
        End If
        ' All four time up-downs share the new track length as their maximum.
        For i = 0 To 3 : nuds(i).Maximum = OLength : Next
        butReset_Click(butReset, New System.EventArgs())
        SetStart()
        ' Resumes playback if it was stopped for the switch; otherwise Playing ends at 0.
        If Playing = 2 Then Playing = 0 : butPlay_Click(butPlay, New System.EventArgs()) Else Playing = 0
        Exit Sub
L1:     Escape()
    End Sub

    Private Sub OpenXl(ByVal Path As String) 'エクセル表を開き記憶。
        ' A missing path falls back to First.csv beside the program. If that is missing too, the
        ' controls are disabled and nothing is opened.
        If Dir(Path) = "" Then
            Path = AppPath & "\First.csv"
            If Dir(Path) = "" Then Shut(False) : Exit Sub
        End If
        Dim i As Short
        xlBook = xlApp.Workbooks.Open(Path)
        xlSheet = xlBook.Worksheets(1)
        xlApp.Visible = True
        ' The folder of the workbook, found after treating forward slashes as backslashes.
        XlPath = Strings.Left(Path, InStrRev(Replace(Path, "/", "\"), "\") - 1)

        butHide.Text = "表を隠す"
        Shut(True)
        Me.Show()

        ' Opens at row 2 in sequential mode and at row Range in every other mode.
        If Not Busy Then MChange(IIf(PlayMode = 1, 2, Range))
        With cmbPath
            ' Drops the LastIn leading entries, then keeps the list to at most five before adding.
            ' A new path goes in at index 1, and a path already listed is not added twice.
            If LastIn > 0 Then
                For i = 0 To LastIn - 1 : .Items.RemoveAt(0) : Next
            End If
            If .Items.Count = 6 Then .Items.RemoveAt(5)
            For i = 0 To .Items.Count - 1
                If .Items(i).ToString = Path Then Exit For
            Next
            If i = .Items.Count Then .Items.Insert(1, New ListItem(Path, 1))
        End With : LastIn = 0 : butArl_Click(butArl, New System.EventArgs())
    End Sub

    Private Sub RecFinish() 'Stop_Click Stopボタン 記録終了時
        '録音は開始時にしめる=Rec_Clickで閉じる
        On Error Resume Next
        Dim Out As String = ""
        ' The WAV name starts with the workbook name minus its last four characters and an opening
        ' bracket.
        Dim WavPath As String = RecPath & "\" & Microsoft.VisualBasic.Left(xlBook.Name, Len(xlBook.Name) - 4) & "["
        Dim i As Short
        mciSendString("status file mode", "", 0, 0) 'キャプチャ中のwavステータスは何か
        mciSendString("stop wav", "", 0, 0) 'wavの録音を止める。しかしここでの録音はストック音。
        If Picup > 0 Then
            WavPath = WavPath & cmbPicupArtist.Text & cmbPicupZok.Text & "_"
            ' Right(i, 3) of 1001 to 1999 yields zero-padded 001 to 999, and the first name with
            ' no existing file is used, for example "...[ArtistGenre_001].wav".
            For i = 1001 To 1999
                Out = WavPath & Strings.Right(i, 3) & "].wav"
                If Dir(Out) = "" Then Exit For
            Next
            mciSendString("save wav """ & Out & """", "", 0, 0)
        Else
            Select Case PlayMode '0逆順 1順次 2ランダム 3リピート 4歌練習
                ' Sequential and reverse modes name the file after the span from the starting rank
                ' to the current rank (Gyou - 1).
                Case 0, 1 : mciSendString("save wav """ & WavPath & RecStJunni & "_" & Gyou - 1 & "].wav""", "", 0, 0)
                Case 2 : For i = 1001 To 1999
                        Out = WavPath & Strings.Right(i, 3) & "].wav"
                        If Dir(Out) = "" Then Exit For
                    Next : mciSendString("save wav """ & Out & """", "", 0, 0)
                Case 3 : For i = 1001 To 1999
                        Out = WavPath & txtTitle.Text & "_" & Strings.Right(i, 3) & "].wav"
                        If Dir(Out) = "" Then Exit For
                    Next : mciSendString("save wav """ & Out & """", "", 0, 0)
            End Select
        End If
        mciSendString("close wav", "", 0, 0)
        ' Recording counts nested sessions, and the controls are re-enabled only when the last one
        ' ends.
        Recording = Recording - 1
        If Recording = 0 Then
            butPlay_Click(butPlay, New System.EventArgs())
            scrGyou.Enabled = True
            scrPlay.Enabled = True
            butReset.Enabled = True
            butKousin.Enabled = True
            butOpen.Enabled = True
            cmbPath.Enabled = True
            cmbPlaymode.Enabled = True
            cmbCutmode.Enabled = True
            cmbPicupArtist.Enabled = True
            cmbPicupZok.Enabled = True
            cmbSpeed.Enabled = True
            butToStart.Enabled = True
            butToEnd.Enabled = True
            butSendStart.Enabled = True
            butSendEnd.Enabled = True
            butMae.Enabled = True
            butTugi.Enabled = True
            butConfig.Enabled = True
            butTest.Enabled = True
            butArl.Enabled = True
            butCal.Enabled = True
            For i = 0 To 3 : nuds(i).Enabled = True : Next
            nudRange.Enabled = True
            trkVol.Enabled = True
        End If
    End Sub

    Private Sub Shut(ByVal B As Boolean) 'きめうちでトランクをしめる。
        ' B = False disables these controls together, for example when no workbook could be
        ' opened; B = True enables them again.
        butRec.Enabled = B : butPlay.Enabled = B : butTest.Enabled = B : butHide.Enabled = B
        butKousin.Enabled = B : butReset.Enabled = B : butTugi.Enabled = B : butMae.Enabled = B
        cmbZok0.Enabled = B : cmbZok1.Enabled = B
        cmbZok2.Enabled = B : cmbPicupZok.Enabled = B : cmbPicupArtist.Enabled = B
        txtTitle.Enabled = B : txtArtist.Enabled = B : txtLyric.Enabled = B : txtCompo.Enabled = B
        cmbPath.Enabled = B : scrGyou.Enabled = B : scrPlay.Enabled = B : nudNow.Enabled = B
        nudLength.Enabled = B : nudEnd.Enabled = B : nudStart.Enabled = B
        butSendStart.Enabled = B : butSendEnd.Enabled = B
        butToStart.Enabled = B : butToEnd.Enabled = B
    End Sub

    Private Sub ScrSeek()
        MNow = scrPlay.Value : nudNow.Value = MNow
        Draggen = False  'timerでsee=falseに。ループを防ぐだけ。
        ' MNow is stored in the same unit as OLength, so "00" is appended to scale it back up for
        ' MCI. An MCI seek leaves the device stopped, which is why play is sent again when
        ' playing.
        mciSendString("seek NM to " & MNow & "00", "", 0, 0)
        If Playing = 1 Then mciSendString("play NM", "", 0, 0)
    End Sub

End Class
