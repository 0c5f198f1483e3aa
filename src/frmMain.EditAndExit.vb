' Handles the main form's editing controls: it keeps the start, length and end up-downs
' consistent, writes song details into row Gyou of the Excel worksheet, imports dropped MP3 files
' and folders, and polls MCI playback in a timer to stop or advance at MEnd. The Busy flag stops
' the up-down handlers from re-entering each other, and SorE tells the length handler whether to
' move the end or the start. When Auto is set, edits go straight to the sheet (title col 3, artist
' col 4, start col 11, length col 12). Exiting saves the pickup list and the form settings to text
' files before ending the process.
Option Explicit On

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "ナンバーアップダウン"
    ''' <summary>
    ''' Sets End from the new Start, or Length when Start passed End. With OLength 200, Length 30
    ''' and End 50, Start 60 gives End 90; Start 190 gives End 200 and Length 10. SorE is then
    ''' reset, so later length edits move the end. In CutMode 2, MStart, MLength and MEnd keep their
    ''' values.
    ''' </summary>
    Private Sub nudStart_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudStart.ValueChanged
        If Busy Then Exit Sub
        On Error Resume Next
        Dim Start As Short, Length As Short, End_ As Short
        Start = nudStart.Value
        Length = nudLength.Value
        End_ = nudEnd.Value
        Busy = True
        If Start >= End_ Then
            If Start + Length < OLength Then
                nudEnd.Value = Start + Length
            Else
                nudEnd.Value = OLength
                nudLength.Value = OLength - Start
            End If
        Else
            nudLength.Value = End_ - Start
        End If
        Busy = False
        SorE = 0
        If Auto Then
            xlSheet.Cells(Gyou, 11).Value = Start
            xlSheet.Cells(Gyou, 12).Value = nudLength.Value
        End If
        If CutMode = 2 Then Exit Sub
        MStart = nudStart.Value
        MLength = nudLength.Value
        MEnd = nudEnd.Value
    End Sub

    ''' <summary>
    ''' When SorE is 0, Start stays fixed and End becomes Start + Length. Otherwise End stays fixed
    ''' and Start becomes End - Length. The Start written to the sheet is read back after that
    ''' adjustment.
    ''' </summary>
    Private Sub nudLength_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLength.ValueChanged
        If Busy Then Exit Sub
        On Error Resume Next
        Dim Start As Short, Length As Short, End_ As Short
        Start = nudStart.Value
        Length = nudLength.Value
        End_ = nudEnd.Value
        Busy = True
        If SorE = 0 Then
            nudEnd.Value = Start + Length
        Else
            nudStart.Value = End_ - Length
        End If
        Busy = False
        If Auto Then
            xlSheet.Cells(Gyou, 11).Value = nudStart.Value
            xlSheet.Cells(Gyou, 12).Value = Length
        End If
        If CutMode = 2 Then Exit Sub
        MStart = nudStart.Value
        MLength = nudLength.Value
        MEnd = nudEnd.Value
    End Sub

    ''' <summary>
    ''' This mirrors the Start handler. With Start 60 and Length 30, an End of 40 moves Start to 10.
    ''' An End of 20, which is no more than Length, clamps Start to 0 and Length to 20. MEnd takes
    ''' the End read on entry, which this handler never changes.
    ''' </summary>
    Private Sub nudEnd_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudEnd.ValueChanged
        If Busy Then Exit Sub
        On Error Resume Next
        Dim Start As Short, Length As Short, End_ As Short
        Start = nudStart.Value
        Length = nudLength.Value
        End_ = nudEnd.Value
        Busy = True
        If Start >= End_ Then
            If End_ > Length Then
                nudStart.Value = End_ - Length
            Else
                nudStart.Value = 0
                nudLength.Value = End_
            End If
        Else
            nudLength.Value = End_ - Start
        End If
        Busy = False
        SorE = 0
        If Auto Then
            xlSheet.Cells(Gyou, 11).Value = nudStart.Value
            xlSheet.Cells(Gyou, 12).Value = nudLength.Value
        End If
        If CutMode = 2 Then Exit Sub
        MStart = nudStart.Value
        MLength = nudLength.Value
        MEnd = End_
    End Sub
#End Region

#Region "スクロールバー"
    ''' <summary>
    ''' A drop on the playback bar is handled exactly like a drop on lblDrdr.
    ''' </summary>
    Private Sub scrPlay_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles scrPlay.DragDrop
        lblDrdr_DragDrop(sender, e)
    End Sub

    ''' <summary>
    ''' Draggen stops Timer_Tick from moving the bar while the user is dragging it.
    ''' </summary>
    Private Sub scrPlay_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles scrPlay.ValueChanged
        Draggen = True
    End Sub

    ''' <summary>
    ''' The seek happens only once, when the scroll ends, and then Draggen is cleared so the timer
    ''' can move the bar again.
    ''' </summary>
    Private Sub scrPlay_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles scrPlay.Scroll
        If Busy Then Exit Sub
        If e.Type <> ScrollEventType.EndScroll Then Exit Sub
        ScrSeek()
        Draggen = False
    End Sub
#End Region

#Region "情報処理"
    ''' <summary>
    ''' Writes every field to row Gyou even when Auto is off, and adds a new artist to the pickup
    ''' list. Any error goes to Escape.
    ''' </summary>
    Private Sub butKousin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butKousin.Click
        On Error GoTo Error_
        Dim Artist As String
        With xlSheet
            .Cells(Gyou, 3).Value = txtTitle.Text
            Artist = txtArtist.Text
            .Cells(Gyou, 4).Value = Artist
            If cmbPicupArtist.Items.Contains(Artist) = False Then cmbPicupArtist.Items.Add(Artist)
            .Cells(Gyou, 5).Value = txtLyric.Text
            .Cells(Gyou, 6).Value = txtCompo.Text
            .Cells(Gyou, 7).Value = cmbZok0.Text
            .Cells(Gyou, 8).Value = cmbZok1.Text
            .Cells(Gyou, 9).Value = cmbZok2.Text
            .Cells(Gyou, 11).Value = nudStart.Value
            .Cells(Gyou, 12).Value = nudLength.Value
        End With
        Exit Sub
Error_:
        Escape()
    End Sub

    ''' <summary>
    ''' The order of lines in log.txt is the saved settings layout. "@" stands in for no open
    ''' workbook, and a lone "." ends each file. Playback is closed first, and End terminates the
    ''' process after Excel is shown or, if chbXlEnd is checked and a workbook is open, quit.
    ''' </summary>
    Private Sub butExi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butExi.Click
        On Error Resume Next
        Escape()
        ' fnum is reused for log.txt; the number is free again once cal.txt is closed.
        Dim fnum As Short, Out As String, i As Integer
        mciSendString("close NM", "", 0, 0)
        '予選候補
        Out = ""
        With cmbPicupZok.Items()
            For i = 0 To .Count - 1
                Out = Out & .Item(i) & vbNewLine
            Next
        End With
        Out = Out & "." & vbNewLine & "↑このピリオドは消さないで！"
        fnum = FreeFile()
        FileOpen(fnum, AppPath & "\cal.txt", OpenMode.Output)
        Print(fnum, Out, TAB())
        FileClose(fnum)
        'フォーム情報
        Out = PlayMode & vbNewLine & Range & vbNewLine
        If xlBook Is Nothing Then
            Out = Out & "@"
        Else
            Out = Out & XlPath & "\" & xlBook.Name
        End If
        Out = Out & vbNewLine & CutMode & vbNewLine
        With lblJunni.Font()
            Out = Out & .Name & vbNewLine & .Size & vbNewLine & .Bold & vbNewLine & .Italic & vbNewLine
        End With
        Out = Out & Auto & vbNewLine & frmConfig.chbXlEnd.Checked & vbNewLine & SearchMess & vbNewLine & trkVol.Value & vbNewLine & DefoStart & vbNewLine & DefoLength & vbNewLine & RecCut & vbNewLine
        ' Radio 1 or 2 is saved as the digit, and any other choice saves RecPath.
        If frmConfig.rad_1.Checked Then
            Out = Out & "1" & vbNewLine
        ElseIf frmConfig.rad_2.Checked Then
            Out = Out & "2" & vbNewLine
        Else
            Out = Out & RecPath & vbNewLine
        End If
        Out = Out & Gyou & vbNewLine
        ' Items before LastIn are written, then "/", then items from LastIn + 2 on. With Count 10
        ' and LastIn 3 the output is items 0–2, "/", then 5–9, so items 3 and 4 are never saved.
        With cmbPath.Items()
            For i = 0 To LastIn - 1
                Out = Out & .Item(i).List & vbNewLine & CStr(.Item(i).ItemData) & vbNewLine
            Next
            Out = Out & "/" & vbNewLine
            If LastIn < .Count - 2 Then
                For i = LastIn + 2 To .Count - 1
                    Out = Out & .Item(i).List & vbNewLine & CStr(.Item(i).ItemData) & vbNewLine
                Next
            End If
        End With
        Out = Out & "." & vbNewLine & "↑このピリオドは消さないで！"
        FileOpen(fnum, AppPath & "\log.txt", OpenMode.Output)
        Print(fnum, Out, TAB())
        FileClose(fnum)
        xlApp.Visible = True
        If frmConfig.chbXlEnd.Checked And Not xlBook Is Nothing Then xlApp.Quit()
        End
    End Sub

    ''' <summary>
    ''' An ItemData above 1 is a sheet row, and column 13 of that row holds the file path. If that
    ''' cell no longer matches, rows 2 to Range are searched and ItemData is updated to the row
    ''' found. An ItemData of 1 offers to open the path as a workbook. A missing file exits
    ''' silently.
    ''' </summary>
    Private Sub cmbPath_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPath.SelectedIndexChanged
        On Error GoTo Error_
        If Busy Then Exit Sub
        Dim Row As Integer, Path As String
        With cmbPath.SelectedItem()
            Row = .ItemData()
            Path = .ToString
            '参照先が自由なコンボ
            Select Case Row
                Case Is > 1
                    '前後編が同じならはしょる
                    If xlSheet.Cells(Row, 13).Value = Path Then
                        If Row > Range Then GoTo Not_Found
                        If Dir(Path) = "" Then Exit Sub
                        See = True
                        MChange(Row)
                    Else
                        ' Reaching this loop means ItemData no longer points to the path's row.
                        For Row = 2 To Range
                            If xlSheet.Cells(Row, 13).Value = Path Then
                                If Dir(Path) = "" Then Exit Sub
                                See = True
                                .ItemData() = Row
                                MChange(Row)
                                Exit Sub
                            End If
                        Next
                        '無いとき
                        If See = False Then
Not_Found:
                            MsgBox("指定圏内に見つかりません。")
                        Else
                            If Playing = 0 Then
                                butReset_Click(sender, e)
                            Else
                                butPlay_Click(sender, e)
                            End If
                        End If
                    End If
                Case 1
                    ' Row is reused here to hold the message box result.
                    Row = MsgBox(Path & vbNewLine & "を開きますか？", MsgBoxStyle.OkCancel)
                    If Row = MsgBoxResult.Ok Then OpenXl(Path)
            End Select
        End With
        Exit Sub
Error_:
        Escape()
    End Sub

    ''' <summary>
    ''' The test plays the first 30 seconds of the cut with the form disabled; MEnd = Start + 30
    ''' makes Timer_Tick step in there. With Start 60 and End 240, it plays 60–90 and then 210–240.
    ''' </summary>
    Private Sub butTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butTest.Click
        If Busy Then Exit Sub
        On Error GoTo Error_
        Testing = 1 : Me.Enabled = False : MEnd = nudStart.Value + 30
        butToStart_Click(sender, e)
        If Playing = 0 Then butPlay_Click(sender, e)
        Exit Sub
Error_:
        Escape()
    End Sub

    '実はドロップ６種
    Private Sub lblDrdr_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lblDrdr.DragDrop
        On Error Resume Next
        ' ADTag receives the 60 tag bytes, and Row is where the search for an empty row begins.
        Dim ADTag(60) As Byte, FPath As String, Path() As String, w As String, fnum As Short, k As Integer, Row As Integer = 2
        Path = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
        '外
        Select Case IO.Path.GetExtension(Path(0))
            ' A workbook or CSV file is opened on its own, and any other dropped files are
            ' ignored.
            Case ".xls", ".csv", ".XLS", ".CSV"
                OpenXl(Path(0))
                Exit Sub
        End Select
        '次のList
        For Each FPath In Path
            w = IO.Path.GetExtension(FPath)
            Select Case w
                ' Each MP3 takes the first row from Row to 1001 whose path cell is empty. Because
                ' Row then moves one past it, several dropped files fill consecutive free rows.
                Case ".mp3", ".MP3"
                    '資料に名前があるか
                    For k = Row To 1001
                        If xlSheet.Cells(k, 13).Value Is Nothing Then
                            Row = k
                            Exit For
                        End If
                    Next
                    '情報読み込み
                    k = FileLen(FPath) - 124
                    fnum = FreeFile()
                    FileOpen(fnum, FPath, OpenMode.Binary)
                    Seek(fnum, k)
                    For k = 0 To 59
                        FileGet(fnum, ADTag(k))
                    Next
                    FileClose(fnum)
                    '転記
                    xlSheet.Cells(Row, 13).Value = FPath
                    xlSheet.Cells(Row, 12).Value = DefoLength
                    xlSheet.Cells(Row, 11).Value = DefoStart
                    xlSheet.Cells(Row, 10).Value = Now.ToString("yy/M/d")
                    ' The bytes are decoded with the system default code page, and trailing NULs
                    ' and spaces are trimmed.
                    w = System.Text.Encoding.Default.GetString(ADTag, 30, 30).TrimEnd(Chr(0), " "c)
                    xlSheet.Cells(Row, 4).Value = w
                    If cmbPicupArtist.Items.Contains(w) = False Then cmbPicupArtist.Items.Add(w)
                    xlSheet.Cells(Row, 3).Value = System.Text.Encoding.Default.GetString(ADTag, 0, 30).TrimEnd(Chr(0), " "c)
                    ' Column 2 holds a sequence number, so row 5 gets 4.
                    xlSheet.Cells(Row, 2).Value = Row - 1
                    Row += 1
                ' A path with no extension is treated as a folder, but only if it exists as a
                ' directory; it is then passed to MakeCSV.
                Case ""
                    If Dir(FPath & "\") = "" Then Exit Select
                    MakeCSV(FPath)
            End Select
        Next
        ' Row is past 2 only after an MP3 row was written; the last one is selected if inside
        ' Range.
        If Row <= Range + 1 And Row > 2 Then MChange(Row - 1)
    End Sub

#End Region

    'Timer' Timer Event Procedure Ver.2009.02.04
    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer.Tick
        On Error Resume Next
        ' The MCI position is divided by 100 into MNow, which is the scale used by MEnd and the
        ' up-downs.
        mciSendString("status NM position", Buffer, Len(Buffer), 0)
        MNow = Val(Buffer) / 100  '現在位置
        'ドラッグ中じゃないか
        If Not Draggen Then
            scrPlay.Value = MNow
            Draggen = False
        End If
        nudNow.Value = MNow
        ' Nothing happens until the position reaches MEnd. After that, Testing takes priority over
        ' PlayMode.
        If MNow < MEnd Then Exit Sub
        Select Case Testing
            ' Test step 1 moves MEnd to the real end and seeks 30 seconds before it. Step 2 calls
            ' butPlay_Click, runs GetSLE in CutMode 2 and re-enables the form.
            Case 1
                Testing = 2 'ラスト30秒リスニング指示
                MEnd = nudEnd.Value
                scrPlay.Value = MEnd - 30 : ScrSeek()
            Case 2
                Testing = 0 : butPlay_Click(sender, e) : If CutMode = 2 Then GetSLE()
                Me.Enabled = True
            Case Else
                Select Case PlayMode
                    ' In PlayMode 0, butPlay_Click is called at row 2 and butTugi_Click otherwise.
                    ' In PlayMode 1, butPlay_Click is called at row Range and butTugi_Click
                    ' otherwise. Every other mode always calls butTugi_Click.
                    Case 0
                        If Gyou = 2 Then
                            butPlay_Click(sender, e)
                        Else
                            butTugi_Click(sender, e)
                        End If
                    Case 1
                        If Gyou = Range Then
                            butPlay_Click(sender, e)
                        Else
                            butTugi_Click(sender, e)
                        End If
                    Case Else
                        butTugi_Click(sender, e)
                End Select
        End Select
    End Sub

    Private Sub butHide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butHide.Click
        If xlApp.Visible Then
            xlApp.Visible = False : butHide.Text = "表を表示"
        Else
            xlApp.Visible = True : butHide.Text = "表を隠す"
        End If
    End Sub

#Region "ナンバーアップダウン"
    ''' <summary>
    ''' Range is the last data row, which sits one below the count because data starts at row 2. For
    ''' example, 50 gives Range 51 and a row scrollbar Maximum of 60. A current row beyond the new
    ''' Range is pulled back to it.
    ''' </summary>
    Private Sub nudRange_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudRange.ValueChanged
        On Error Resume Next
        Range = nudRange.Value + 1
        scrGyou.Maximum = Range + 9
        If Gyou > Range Then scrGyou.Value = Range
    End Sub

    ''' <summary>
    ''' Moving the bar from the up-down is done only while Playing is not 1, so the timer's own
    ''' updates during playback don't feed back into the bar here.
    ''' </summary>
    Private Sub nudNow_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudNow.ValueChanged
        If Playing = 1 Then Exit Sub
        If Busy Then Exit Sub
        On Error Resume Next
        scrPlay.Value = nudNow.Value
        Draggen = False
    End Sub
#End Region

    Private Sub txtTitle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTitle.TextChanged
        On Error Resume Next
        ' When Auto is on, the title cell is rewritten on every keystroke.
        If Auto Then xlSheet.Cells(Gyou, 3) = txtTitle.Text
    End Sub

    ''' <summary>
    ''' An artist is added to the pickup list only on focus loss, so text typed along the way does
    ''' not become list entries.
    ''' </summary>
    Private Sub txtArtist_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtArtist.LostFocus
        '短縮入力の始まり
        If Auto = False Then Exit Sub
        On Error Resume Next
        Dim Artist As String
        Artist = txtArtist.Text
        xlSheet.Cells(Gyou, 4).Value = Artist
        If cmbPicupArtist.Items.Contains(Artist) = False Then cmbPicupArtist.Items.Add(Artist)
    End Sub

    Private Sub txtArtist_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtArtist.TextChanged
        On Error Resume Next
        ' On every keystroke only the sheet cell is updated; the pickup list waits for LostFocus.
        If Auto Then xlSheet.Cells(Gyou, 4) = txtArtist.Text
    End Sub
End Class
