' Restores the main window at startup, handles the record and next-track buttons, and rewinds to
' the stored start point. Loading reads log.txt line by line in a fixed order and opens a
' spreadsheet, either the logged one or one passed on the command line. It then appends any MP3
' files from the command line as new sheet rows, taking title and artist from each file's tail.
' Recording opens a new MCI wave device and sets a track count, which butTugi_Click lowers on each
' advance before choosing the next row by play mode. The procedures share form-level state such as
' Gyou, Range, Picup, Recording, limRec, Busy and xlSheet, and a blank column 1 marks a row as a
' candidate for the next track.
Imports Microsoft.Office.Interop

Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '/*フォーム類初期化ここから*/
        'デザイナ上ではアレイにできないため、フォームロード時の初期化に緊急処理として追加。
        nuds(0) = nudNow
        nuds(1) = nudStart
        nuds(2) = nudEnd
        nuds(3) = nudLength
        cals(0) = cmbZok0
        cals(1) = cmbZok1
        cals(2) = cmbZok2
        cals(3) = cmbPicupZok
        '/*　フォーム類初期化ここまで　*/

        'プログラム起動
        On Error Resume Next
        Dim i As Short
        Dim c() As Byte
        Dim fnum As Short
        Dim w As String
        ' ffnum stays 0 when there are no arguments, becomes the argument count otherwise, or -1
        ' when the first argument is a spreadsheet; it decides which sheet opens and whether files
        ' are imported.
        Dim ffnum As Short
        Dim fy As Integer
        Dim k As Integer
        Dim mnum As Short

        'コマンドラインのデータを取得、表示
        w = Command()
        ' The arguments as the shell gave them, so a quoted path with a space stays one entry.
        Dim st(My.Application.CommandLineArgs.Count - 1) As String : My.Application.CommandLineArgs.CopyTo(st, 0)

        If w <> "" Then
            ffnum = st.Length

            '無謀だけどOKにする
            Select Case IO.Path.GetExtension(st(0))
                ' Only these four spellings match, so a mixed-case extension such as .Xls falls
                ' through and the arguments are treated as files to import.
                Case Is = ".csv", ".xls", ".CSV", ".XLS"
                    ffnum = -1

            End Select
        End If


        'セットアップ
        CalRefresh()   '固定枠ドロップダウン
        w = AppPath & "\log.txt"

        ' The log is read strictly in order, one value per line, so every read below must stay in
        ' step with the order the values were written; under On Error Resume Next a failed read or
        ' conversion just moves on to the next statement.
        If Dir(w) <> "" Then
            'ファイル読み込み
            fnum = FreeFile()
            FileOpen(fnum, w, OpenMode.Input)
            cmbPlaymode.SelectedIndex = CInt(LineInput(fnum))

            w = LineInput(fnum) '出力範囲データ
            ' The logged range is ignored when a spreadsheet came from the command line.
            If ffnum > -1 Then
                nudRange.Value = CInt(w) - 1
                scrGyou.Maximum = Range + 9
            End If

            Busy = True
            w = LineInput(fnum)
            '前回のxlファイルを開く
            If ffnum = -1 Then w = st(0)
            ' Busy stays set while the sheet opens so handlers that check it do nothing meanwhile.
            OpenXl(w)
            Busy = False


            cmbCutmode.SelectedIndex = CInt(LineInput(fnum))

            'フォントデータを取得
            w = LineInput(fnum)
            k = CInt(LineInput(fnum))
            With lblJunni
                ' LineInput returns text that is converted to Boolean here; whichever branch runs,
                ' exactly one more line is read for italic, so two lines are always used for bold
                ' and italic.
                If LineInput(fnum) Then
                    If LineInput(fnum) Then
                        .Font = New Font(w, k, FontStyle.Bold Or FontStyle.Italic)
                    Else
                        .Font = New Font(w, k, FontStyle.Bold)
                    End If
                Else
                    If LineInput(fnum) Then
                        .Font = New Font(w, k, FontStyle.Italic)
                    Else
                        .Font = New Font(w, k)
                    End If
                End If
            End With

            'コンダクトウィンドウの設定
            With frmConfig
                Auto = LineInput(fnum)
                .chbAuto.Checked = Auto
                .chbXlEnd.Checked = LineInput(fnum)
                SearchMess = LineInput(fnum)
                .chbSearchMess.Checked = SearchMess
                trkVol.Value = LineInput(fnum)

                DefoStart = LineInput(fnum)
                .nudDefoStart.Value = DefoStart
                DefoLength = LineInput(fnum)
                .nudDefoLength.Value = DefoLength

                RecCut = CInt(LineInput(fnum))
                .nudCut.Value = RecCut


                ' The recording target is stored as "1", "2" or a folder path; a folder that no
                ' longer exists falls back to option 1.
                w = LineInput(fnum)
                '録音先をdefoルートファイに戻す
                Select Case w
                    Case Is = "1"

                        .rad_1.Checked = True
                    Case Is = "2"
                        .rad_2.Checked = True
                    Case Else
                        If Dir(w, FileAttribute.Directory) = "" Then
                            .rad_1.Checked = True
                        Else
                            .rad_3.Checked = True
                            .txtRecPath.Text = w
                            RecPath = w
                        End If
                End Select
            End With

            ' Without an open sheet the logged row is still read and discarded to keep the
            ' following reads aligned.
            If Not xlSheet Is Nothing Then
                MChange(LineInput(fnum))

            Else
                w = LineInput(fnum)
            End If


            ' Up to 60 name and value pairs, ended early by a "/" line, are inserted at LastIn,
            ' which advances so each lands after the previous one.
            For k = 18 To 77
                'コンボボックスへの書き込み
                w = LineInput(fnum)
                If w = "/" Then Exit For
                fy = LineInput(fnum)
                cmbPath.Items.Insert(LastIn, New ListItem(w, fy))
                LastIn = LastIn + 1
            Next k

            ' Up to 10 history pairs follow, ended by a "." line, and are appended after
            ' everything else.
            For k = 78 To 87 'ファイル履歴
                w = LineInput(fnum)
                If w = "." Then Exit For
                fy = LineInput(fnum)
                cmbPath.Items.Add(New ListItem(w, fy))
            Next k

            FileClose(fnum)
            GetSLE()
            SetStart()
        Else '新規作成
            cmbPlaymode.SelectedIndex = 0
            cmbCutmode.SelectedIndex = 0
            Shut(False)
            Busy = False
        End If

        cmbSpeed.SelectedIndex = 10

        Playing = 0


        ' Import runs only for a positive argument count, so it is skipped with no arguments or a
        ' spreadsheet argument.
        If ffnum < 1 Then Exit Sub


        'キャッシュデータを読み込み

        ReDim c(60)

        ' fy is the sheet row cursor; row 1 is left alone and rows start at 2.
        fy = 2

        For i = 0 To ffnum - 1 'データファイル読み込み


            If Dir(st(i)) <> "" Then

                w = System.IO.Path.GetExtension(st(i))
                Select Case w
                    ' Files with any other extension are passed over.
                    Case ".mp3", ".MP3"
                        '読み込み位置をシークして書き込み開始
                        For k = fy To 1001
                            ' Searches rows fy to 1001 of column 13 (the file path) for the first
                            ' empty cell; if none is empty, fy keeps its previous value.
                            If xlSheet.Cells(k, 13).Value Is Nothing Then
                                'というか、空白セルが与えられるまで探して書き込み。
                                fy = k
                                Exit For
                            End If
                        Next k

                        ' Seek positions are 1-based, so FileLen - 124 is zero-based offset
                        ' FileLen - 125, where the title field of an ID3v1 tag begins; the next 60
                        ' bytes hold the 30-byte title and the 30-byte artist.
                        k = FileLen(st(i)) - 124
                        'シフト対象から確実に外すため、ファイル自体の長さを取得
                        mnum = FreeFile()
                        'フリィのファイルナンバーを取得

                        FileOpen(mnum, st(i), OpenMode.Binary)
                        'ダメージファイルコニーで開く～
                        Seek(mnum, k)
                        For k = 0 To 59
                            'ダメージファイルからデータを取得
                            FileGet(mnum, c(k))
                        Next k
                        FileClose(mnum)

                        'Excelのデータを書き込み、追加
                        xlSheet.Cells(fy, 13).Value = st(i)

                        ' Start and length columns take the default values from the settings
                        ' window.
                        xlSheet.Cells(fy, 12).Value = DefoLength
                        xlSheet.Cells(fy, 11).Value = DefoStart


                        '日付を取得
                        xlSheet.Cells(fy, 10).Value = Now.ToString("yy/M/d")


                        ' Bytes 30-59 are the artist and bytes 0-29 the title, padded with
                        ' spaces or zero bytes.
                        w = System.Text.Encoding.Default.GetString(c, 30, 30).TrimEnd(Chr(0), " "c)

                        ' New artists are added to the pick-up list once, without duplicates.
                        If Not cmbPicupArtist.Items.Contains(w) Then cmbPicupArtist.Items.Add(w)

                        xlSheet.Cells(fy, 4).Value = w
                        xlSheet.Cells(fy, 3).Value = _
                         System.Text.Encoding.Default.GetString(c, 0, 30).TrimEnd(Chr(0), " "c)

                        ' Column 2 holds a running number one less than the row, so row 2 gets 1.
                        xlSheet.Cells(fy, 2).Value = fy - 1


                        ' Advancing fy keeps several imported files from sharing a row, since the
                        ' next search begins below this one.
                        fy = fy + 1

                End Select


            ElseIf Dir(st(i) & "\") <> "" Then

                ' When Dir finds nothing at the path as a file but finds an entry under it as a
                ' folder, the path goes to MakeCSV.
                MakeCSV(st(i))

            End If

        Next i

        ' After import, fy - 1 is the last row written; it is loaded only when it lies within the
        ' current range and at least one row was added.
        If fy <= Range + 1 And fy > 2 Then MChange(fy - 1)

    End Sub

    Public Sub butRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRec.Click

        Dim w As Integer


        ' Controls are locked and a track count set only when no recording is under way.
        If Recording = 0 Then

            ' MCI command strings are split on spaces; a folder with a space is refused.
            If InStrRev(RecPath, " ") > 0 Then
                MsgBox("半角スペースを含むパスには出力できません。" & vbCrLf & _
                 "［設定］で他の出力先を指定してください。")
                Exit Sub
            End If

            scrGyou.Enabled = False
            scrPlay.Enabled = False
            butReset.Enabled = False
            butKousin.Enabled = False
            butOpen.Enabled = False
            cmbPath.Enabled = False
            cmbPlaymode.Enabled = False
            cmbCutmode.Enabled = False
            cmbPicupArtist.Enabled = False
            cmbPicupZok.Enabled = False
            cmbSpeed.Enabled = False
            butToStart.Enabled = False
            butToEnd.Enabled = False
            butSendStart.Enabled = False
            butSendEnd.Enabled = False
            butMae.Enabled = False
            butTugi.Enabled = False
            butConfig.Enabled = False
            butTest.Enabled = False
            butArl.Enabled = False
            butCal.Enabled = False
            For w = 0 To 3
                nuds(w).Enabled = False
            Next w
            nudRange.Enabled = False
            trkVol.Enabled = False

            Select Case PlayMode
                Case 0
                    w = Gyou - 1

                    ' The count is a ceiling division of the rows left going backward by RecCut;
                    ' with Gyou = 11 and RecCut = 4, w = 10 and 10 \ 4 = 2 plus 1 for the
                    ' remainder gives 3.
                    Recording = (w \ RecCut) + IIf(w Mod RecCut = 0, 0, 1)
                Case 1

                    ' Going forward the rows left run from Gyou to Range; Range = 20 and Gyou = 11
                    ' give w = 10.
                    w = 1 + Range - Gyou

                    Recording = (w \ RecCut) + IIf(w Mod RecCut = 0, 0, 1)
                Case 2
                    Recording = 5
                Case 3
                    Recording = 1
            End Select
        End If

        ' The wave format is 16-bit stereo at 44100 Hz, so bytespersec is 44100 × 2 channels × 2
        ' bytes = 176400 and alignment is 2 × 2 = 4.
        mciSendString("setaudio NM volume to 1000", "", 0, 0)
        mciSendString("open new type waveaudio alias wav", "", 0, 0)
        mciSendString("set wav time format milliseconds channels 2 samplespersec 44100 bytespersec 176400 alignment 4 bitspersample 16", "", 0, 0)
        mciSendString("record wav", "", 0, 0)

        '録音開始としてのデータをここに！
        RecStJunni = Gyou - 1

        ' limRec is the number of tracks left before butTugi_Click calls RecFinish: one in loop
        ' mode, RecCut otherwise.
        limRec = IIf(PlayMode = 3, 1, RecCut)
        '録音終了までの残り楽曲数をセット
        butPlay_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Busy suppresses this handler while settings are being changed by code.
    ''' </summary>
    Private Sub cmbCutmode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCutmode.SelectedIndexChanged
        If Busy Then Exit Sub
        CutMode = CByte(cmbCutmode.SelectedIndex)
        GetSLE()
        ' In cut mode 1, changing the mode rewinds to the start point and resumes playback if it
        ' was playing.
        If CutMode = 1 Then
            SetStart() '巻き戻し
            If Playing = 1 Then
                mciSendString("play NM", "", 0, 0)

            End If
        End If
    End Sub

    Private Sub butSendstart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSendStart.Click
        nudStart.Value = nudNow.Value
    End Sub

    Private Sub butSendend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSendEnd.Click
        nudEnd.Value = nudNow.Value
    End Sub

    Private Sub butToStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butToStart.Click
        'シークからの移動
        scrPlay.Value = CInt(nudStart.Value)
        ScrSeek()
    End Sub

    Private Sub butToEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butToEnd.Click
        'シークからの移動
        scrPlay.Value = CInt(nudEnd.Value)
        ScrSeek()
    End Sub

    Private Sub butMae_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butMae.Click
        ' Steps to the next higher index in cmbPath and stops at the last entry.
        If cmbPath.SelectedIndex < cmbPath.Items.Count - 1 Then
            cmbPath.SelectedIndex = cmbPath.SelectedIndex + 1
        End If
    End Sub

    Private Sub butTugi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butTugi.Click

        Dim j As Short
        Dim a As Short, w As Short

        ' On any runtime error the handler jumps to Escape.
        If Busy = True Then Exit Sub

        On Error GoTo skip


        ' While recording, each advance uses up one track; when none are left RecFinish runs,
        ' otherwise playback rewinds to the start point.
        If Recording > 0 Then

            limRec = limRec - 1

            If limRec = 0 Then RecFinish() Else SetStart() '巻き戻し

            If PlayMode = 3 Then
                butPlay_Click(sender, e)
                Exit Sub
            End If

        ElseIf PicChanged > 0 Then

            ' After a pick-up change, butPlay_Click is called twice and no new row is chosen.
            butPlay_Click(sender, e)
            butPlay_Click(sender, e)
            Exit Sub
        End If


        '録音終了後の動作に追加-----

        See = False


        ' Each mode leaves a result in a: -1 when no row was found, -2 to replay the current row,
        ' or anything else to load row j.
        Select Case PlayMode

            Case 0 '前戻り

                '探し方：小さいインデックスにさかのぼっていく

                If Picup = 0 Then
                    '/*********  通常モード　**********/

                    j = Gyou

                    For a = 2 To Range

                        ' Steps back one row and wraps from row 2 to Range, checking at most Range
                        ' - 1 rows; with Gyou = 2 and Range = 10 the first row tried is 10.
                        j = IIf(j > 2, j - 1, Range)

                        If LTrim$(xlSheet.Cells(j, 1).Value) = "" Then Exit For

                    Next a

                    ' When the loop runs out, a is Range + 1, which marks that no row was found.
                    If a > Range Then a = -1


                Else

                    w = lisPicUp.SelectedIndex

                    '前へ
                    For a = 1 To Picup

                        ' The pick-up list holds row numbers; the index moves back one and wraps
                        ' from 0 to Picup - 1.
                        w = IIf(w > 0, w, Picup) - 1

                        j = CInt(lisPicUp.Items(w))

                        If LTrim$(xlSheet.Cells(j, 1).Value) = "" Then Exit For

                    Next a

                    If a > Picup Then a = -1 Else lisPicUp.SelectedIndex = w

                End If
            Case 1 '前進

                If Picup = 0 Then
                    '/*********　通常モード　**********/

                    j = Gyou

                    For a = 2 To Range
                        ' Steps forward one row and wraps from Range back to row 2.
                        j = IIf(j < Range, j + 1, 2)
                        If LTrim$(xlSheet.Cells(j, 1).Value) = "" Then Exit For
                    Next a

                    If a > Range Then a = -1

                Else

                    w = lisPicUp.SelectedIndex

                    For a = 1 To Picup

                        ' Moves forward through the pick-up list and wraps from the last entry to
                        ' 0.
                        w = IIf(w = Picup - 1, 0, w + 1)
                        j = CInt(lisPicUp.Items(w))

                        If LTrim$(xlSheet.Cells(j, 1).Value) = "" Then Exit For
                    Next a

                    If a > Picup Then a = -1 Else lisPicUp.SelectedIndex = w

                End If
            Case 2 'ランダム

                Dim rnd As New System.Random

                If Picup = 0 And Range > 2 Then

                    ' Up to Range - 1 random draws; a row qualifies only if it is not the current
                    ' row, column 1 is blank, and column 13 names a file that exists.
                    For a = 0 To Range - 2

                        ' The upper bound is exclusive, so each try draws from rows 2 to Range.
                        j = rnd.Next(2, Range + 1)

                        '再生中の曲と同一の曲が選ばれないように
                        If j <> Gyou Then
                            If LTrim$(xlSheet.Cells(j, 1).Value) = "" And xlSheet.Cells(j, 13).Value IsNot Nothing Then
                                'ファイルがあるか
                                If Dir(xlSheet.Cells(j, 13).Value) <> "" Then Exit For
                            End If
                        End If

                    Next a

                    ' Running through every draw leaves a at Range - 1, which is turned into the
                    ' not-found result.
                    If a = Range - 1 Then a = -1

                ElseIf Picup = 1 Or Range = 2 Then

                    ' With a single candidate, the current row replays only if its column 1 is
                    ' blank.
                    If xlSheet.Cells(Gyou, 1).Value = "" Then

                        If CutMode = 1 Then GetSLE()
                        SetStart() '巻き戻し
                        a = -2

                    Else

                        a = -1
                    End If

                Else

                    ' The offset is between 1 and Picup - 1, so the new index always differs from
                    ' the current one; with Picup = 5, index 3 and offset 4 the new index is 7 Mod
                    ' 5 = 2.
                    j = rnd.Next(1, Picup)

                    lisPicUp.SelectedIndex = (lisPicUp.SelectedIndex + j) Mod Picup
                    'リストにあるか？

                    j = CInt(lisPicUp.SelectedItem)

                    ' If the drawn row is excluded, the list is scanned forward for the next blank
                    ' row; otherwise a stays 0 and the drawn row is loaded.
                    If LTrim$(xlSheet.Cells(j, 1).Value) <> "" Then

                        w = lisPicUp.SelectedIndex

                        For a = 1 To Picup

                            w = IIf(w = Picup - 1, 0, w + 1)
                            j = CInt(lisPicUp.Items(w))

                            If LTrim$(xlSheet.Cells(j, 1).Value) = "" Then Exit For
                        Next a

                        If a > Picup Then a = -1 Else lisPicUp.SelectedIndex = w

                    End If


                End If

            Case 3 'ベタループ
                ' Loop mode replays the current row while its column 1 is blank and stops playback
                ' otherwise.
                If LTrim$(xlSheet.Cells(Gyou, 1).Value) = "" Then

                    If CutMode = 1 Then GetSLE()
                    SetStart() '巻き戻し
                    a = -2

                Else

                    a = -1
                End If

        End Select

        'おわり


        If a = -1 Then
            '次の曲が見つからなかった場合
            If Playing = 1 Then butPlay_Click(sender, e)

        ElseIf a = -2 Then
            'ベタループ時のループ保証
            If Playing = 1 Then
                mciSendString("play NM", "", 0, 0)
            End If
        Else
            ' Any other value of a means a row was found, and MChange loads row j.
            MChange(j)
        End If

        Exit Sub

skip:

        ' Escape is reached only through the error handler.
        Escape()

    End Sub

    Private Sub SetStart()
        'シーク開始点に移動
        MNow = MStart
        nudNow.Value = MNow
        scrPlay.Value = MNow
        Draggen = False

        ' Appending "00" to the number multiplies it by 100 in the command text, so a start of 35
        ' is sent as 3500.
        mciSendString("seek NM to " & MNow & "00", "", 0, 0)
    End Sub

End Class
