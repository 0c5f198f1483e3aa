' Runs the main form's play and pause toggle, row navigation, field reset and drag-and-drop
' forwarding for a song list kept in an Excel worksheet through Office interop. A play press may
' first filter worksheet rows by artist and category into lisPicUp. It then adds the current path
' to the cmbPath history, seeks the MCI device aliased "NM" and starts it; a second press pauses
' it. Form-wide state (Playing, Recording, Busy, MChanged, PicChanged) ties these handlers to
' others on the form. Busy is raised around programmatic control changes.
Imports Microsoft.Office.Interop

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 再生
    ''' </summary>
    Private Sub butPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPlay.Click
        On Error GoTo Escape
        Dim i As Short
        Dim SearchMode As Short
        Dim Mstring As String = ""
        Dim Zok As String
        ' During a recording, a press while playing forces Recording to 1 and ends the recording
        ' through RecFinish. Otherwise, when limRec is False, the press goes to the record button
        ' handler and playback is not started.
        If Recording > 0 Then
            If Playing = 1 Then
                Recording = 1
                RecFinish()
                Exit Sub
            ElseIf limRec = False And Recording > 0 Then
                butRec_Click(sender, e)
                Exit Sub
            End If
        End If

        Select Case Playing

            Case 0 '再生

                ' Joining both combo texts tests that both are empty; if so, any earlier pickup
                ' list is discarded and the search below is skipped.
                If cmbPicupZok.Text & cmbPicupArtist.Text = "" Then
                    lisPicUp.Items.Clear()
                    PicChanged = False
                    Picup = 0
                End If

                If PicChanged > 0 Then
                    lisPicUp.Items.Clear()

                    ' SearchMode is a sum: 1 when an artist is chosen, plus 2 when a category is
                    ' chosen, so choosing both gives 3. Index 0 in either combo counts as no
                    ' choice.
                    If cmbPicupArtist.SelectedIndex > 0 Then SearchMode = 1 : Mstring = Chr(34) & cmbPicupArtist.Text
                    If cmbPicupZok.SelectedIndex > 0 Then SearchMode += 2 : Mstring &= Chr(34) & "," & Chr(34) & cmbPicupZok.Text
                    ' Mstring is only the title text here, e.g. artist A and category B show
                    ' "A","B" followed by the searching message. It is replaced by the plain combo
                    ' text before matching.
                    Me.Text = Mstring & Chr(34) & "を検索中…"
                    Me.Enabled = False

                    Me.Refresh()
                    Select Case SearchMode
                        Case 1
                            Mstring = cmbPicupArtist.Text
                            prog.Maximum = Range
                            prog.Visible = True
                            ' Rows 2 through Range are scanned. The artist is compared with column
                            ' 4, and each matching row number goes into lisPicUp. The progress
                            ' value follows the row, so it reaches Maximum on the last row.
                            For i = 2 To Range
                                If xlSheet.Cells(i, 4).Value = Mstring Then lisPicUp.Items.Add(i)
                                prog.Value = i
                            Next
                        Case 2
                            Mstring = cmbPicupZok.Text
                            prog.Maximum = Range
                            prog.Visible = True
                            For i = 2 To Range
                                ' A category matches if it equals any of columns 7, 8 or 9, the
                                ' same cells butReset loads into cmbZok0 to cmbZok2.
                                If xlSheet.Cells(i, 7).Value = Mstring Or _
                                xlSheet.Cells(i, 8).Value = Mstring Or _
                                xlSheet.Cells(i, 9).Value = Mstring Then
                                    lisPicUp.Items.Add(i)
                                End If
                                prog.Value = i
                            Next
                        Case 3
                            Mstring = cmbPicupArtist.Text
                            Zok = cmbPicupZok.Text
                            prog.Maximum = Range
                            prog.Visible = True
                            For i = 2 To Range
                                ' Mode 3 needs the artist match and at least one of the three
                                ' category columns.
                                If xlSheet.Cells(i, 4).Value = Mstring And _
                                (xlSheet.Cells(i, 7).Value = Zok Or _
                                xlSheet.Cells(i, 8).Value = Zok Or _
                                xlSheet.Cells(i, 9).Value = Zok) Then
                                    lisPicUp.Items.Add(i)
                                End If
                                prog.Value = i
                            Next
                    End Select

                    ' Picup keeps the match count. On a hit with SearchMess on, the count is shown
                    ' and butTugi_Click runs. On no hit, both combos are cleared, so the next
                    ' press takes the empty-filter branch above.
                    Picup = lisPicUp.Items.Count
                    If Picup > 0 Then
                        PicChanged = False
                        If SearchMess Then
                            MsgBox(Picup & "曲見つかりました。")
                            butTugi_Click(sender, e)
                        End If
                    Else
                        If SearchMess Then MsgBox("指定圏内に見つかりません。")
                        cmbPicupArtist.Text = ""
                        cmbPicupZok.Text = ""
                    End If
                    prog.Visible = False
                    prog.Value = 0
                    Me.Text = "みだれうち"
                    Me.Enabled = True

                End If
                PicChanged = False

                ' When the loaded track changed and See is False, MPath is pushed to the top of
                ' cmbPath together with Gyou, unless it already is the top entry. LastIn counts
                ' entries up to 30. At 30, inserting pushes the oldest entry to index 30, where it
                ' is removed, so the history stays at 30.
                If MChanged Then
                    If Not See Then
                        Select Case LastIn
                            Case 1 To 29
                                If cmbPath.Items(0).ToString <> MPath Then
                                    cmbPath.Items.Insert(0, New ListItem(MPath, Gyou))
                                    LastIn += 1
                                End If
                            Case 0
                                cmbPath.Items.Insert(0, New ListItem(MPath, Gyou))
                                LastIn += 1
                            Case 30
                                If cmbPath.Items(0).ToString <> MPath Then
                                    cmbPath.Items.Insert(0, New ListItem(MPath, Gyou))
                                    cmbPath.Items.RemoveAt(30)
                                End If
                        End Select

                        ' Busy is set while index 0 is selected so that handlers which check Busy
                        ' skip this programmatic change.
                        Busy = True
                        cmbPath.SelectedIndex = 0
                        Busy = False
                    End If
                End If


                MChanged = False
                ' MNow gets "00" appended as text, so MNow 125 sends "seek NM to 12500". Unless
                ' CutMode is 2, a position at or past MEnd restarts from SetStart instead.
                If scrPlay.Value <> MNow Then ScrSeek()
                If CutMode = 2 Or MNow < MEnd Then
                    mciSendString("seek NM to " & MNow & "00", "", 0, 0)
                Else 'カットモード以外で終端付近にいる場合は最初に戻す
                    SetStart()
                End If

                mciSendString("play NM", "", 0, 0)
                Playing = 1
                butOpen.Enabled = False
                butTest.Enabled = False
                frmConfig.butLetsRec.Enabled = False
                Timer.Enabled = True
                butPlay.Text = "停止"

            Case 1

                ' Pause rather than stop keeps the device loaded; the next play seeks to MNow
                ' again.
                mciSendString("pause NM", "", 0, 0)
                Timer.Enabled = False
                Playing = 0
                butOpen.Enabled = True
                butTest.Enabled = True
                frmConfig.butLetsRec.Enabled = True
                butPlay.Text = "再生"

        End Select
        Exit Sub

Escape:
        ' On any error, playback is paused and the buttons are restored, including butRec, before
        ' Escape runs.
        mciSendString("pause NM", "", 0, 0)
        Playing = 0
        butPlay.Text = "再生"
        Timer.Enabled = False
        butOpen.Enabled = True
        butTest.Enabled = True
        butRec.Enabled = True
        Escape()

    End Sub

    Private Sub lblJunni_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) _
    Handles lblJunni.DragDrop
        ' Drops on the label, the scrollbar and the form all go to the shared lblDrdr handlers.
        lblDrdr_DragDrop(sender, e)
    End Sub
    Private Sub lblJunni_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblJunni.MouseClick
        On Error GoTo Escape
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                ' A right click opens the font dialog capped at size 28, seeded with the label's
                ' font and color. Only the font is written back.
                With FonDia
                    .MaxSize = 28
                    .Font = lblJunni.Font
                    .Color = lblJunni.ForeColor
                    If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        lblJunni.Font = .Font
                    End If
                End With
        End Select
        Exit Sub
Escape:
        Escape()
    End Sub

    Private Sub butOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOpen.Click
        ' With Resume Next, an error inside OpenXl does not reach the user.
        On Error Resume Next
        If OpeDia.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        OpenXl(OpeDia.FileName)
    End Sub
    Private Sub scrGyou_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles scrGyou.DragDrop
        lblDrdr_DragDrop(sender, e)
    End Sub

    Private Sub scrGyou_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles scrGyou.DragEnter
        lblDrdr_DragEnter(sender, e)
    End Sub

    Private Sub scrGyou_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles scrGyou.Scroll
        ' Only the end of a scroll acts, so dragging the thumb loads just the final row.
        If e.Type <> Windows.Forms.ScrollEventType.EndScroll Then Exit Sub
        If Busy Then Exit Sub
        On Error GoTo Escape
        ' A blank column 13 makes MChange receive the row plus 1000, e.g. row 5 passes 1005, and
        ' butTest is disabled.
        If LTrim(xlSheet.Cells(scrGyou.Value, 13).Value) <> "" Then
            MChange(scrGyou.Value)
            butTest.Enabled = True
        Else
            MChange(1000 + scrGyou.Value)
            butTest.Enabled = False
        End If
        Exit Sub
Escape:
        Escape()
    End Sub

    Private Sub butReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butReset.Click

        On Error GoTo Escape
        Dim St, Le As Integer
        With xlSheet
            lblJunni.Text = .Cells(Gyou, 2).Value
            txtTitle.Text = .Cells(Gyou, 3).Value
            txtArtist.Text = .Cells(Gyou, 4).Value
            txtLyric.Text = .Cells(Gyou, 5).Value
            txtCompo.Text = .Cells(Gyou, 6).Value
            cmbZok0.Text = .Cells(Gyou, 7).Value
            cmbZok1.Text = .Cells(Gyou, 8).Value
            cmbZok2.Text = .Cells(Gyou, 9).Value
            lblDate.Text = .Cells(Gyou, 10).Value
            Busy = True
            ' In cut mode 1 the current start and length are kept. Otherwise columns 11 and 12 are
            ' clamped to OLength. With OLength 300: length 400 gives start 0 and length 300. Start
            ' 250 with length 100 gives start 200. Both 0 give start 300 and length 0.
            If CutMode <> 1 Then 'カットモードOFFの時
                St = .Cells(Gyou, 11).Value
                Le = .Cells(Gyou, 12).Value
                If Le > OLength Then
                    St = 0
                    Le = OLength
                Else
                    If St + Le > OLength Or St + Le = 0 Then St = OLength - Le
                End If
                nudStart.Value = St
                nudLength.Value = Le
                nudEnd.Value = St + Le
            End If
        End With
        ' Busy stays set until GetSLE has run after the numeric boxes change.
        GetSLE()
        Busy = False
        Exit Sub
Escape:
        Escape()
    End Sub

    Private Sub frmMain_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        lblDrdr_DragDrop(sender, e)
    End Sub

    Private Sub frmMain_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        lblDrdr_DragEnter(sender, e)
    End Sub

    ''' <summary>
    ''' Closing the form runs the same exit routine as the exit button.
    ''' </summary>
    Private Sub frmMain_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        butExi_Click(sender, e)
    End Sub

    'VisualStudio.NETが生成するコードは以下の行を必要とします

End Class
