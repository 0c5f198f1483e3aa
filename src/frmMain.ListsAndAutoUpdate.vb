' These frmMain handlers write form edits straight into the worksheet, rebuild the artist pick
' list from it, and drive playback. The lyric, composer and three cmbZok boxes write to columns 5
' to 9 of the current row Gyou, but only while Auto is True. The speed and volume handlers send
' MCI commands to the device opened under the alias NM. Three drop targets share one accept rule.
Option Explicit On
Imports Microsoft.Office.Interop
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "海外シーン"
    Private Sub txtLyric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLyric.TextChanged
        On Error Resume Next
        ' On Error Resume Next makes any failure of this cell write be skipped silently, leaving
        ' the form and sheet out of step.
        If Auto = True Then xlSheet.Cells(Gyou, 5) = txtLyric.Text
    End Sub

    Private Sub txtCompo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCompo.TextChanged
        On Error Resume Next
        If Auto = True Then xlSheet.Cells(Gyou, 6) = txtCompo.Text
    End Sub

    Private Sub cmbZok0_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbZok0.TextChanged
        On Error Resume Next
        If Auto = True Then xlSheet.Cells(Gyou, 7) = cmbZok0.Text
    End Sub

    Private Sub cmbZok1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbZok1.TextChanged
        On Error Resume Next
        If Auto = True Then xlSheet.Cells(Gyou, 8) = cmbZok1.Text
    End Sub

    Private Sub cmbZok2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbZok2.TextChanged
        On Error Resume Next
        If Auto = True Then xlSheet.Cells(Gyou, 9) = cmbZok2.Text
    End Sub

    Private Sub cmbPicupArtist_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPicupArtist.TextChanged
        ' PicChanged records which pickup box was edited last: 1 for cmbPicupArtist, 2 for
        ' cmbPicupZok.
        PicChanged = 1
    End Sub

    Private Sub cmbPicupZok_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPicupZok.TextChanged
        PicChanged = 2
    End Sub

    Private Sub lblDrdr_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lblDrdr.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub cmbPlaymode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPlaymode.SelectedIndexChanged
        ' The selected index itself becomes the mode number, so the item order in cmbPlaymode
        ' defines the mode values.
        PlayMode = CByte(cmbPlaymode.SelectedIndex)
    End Sub

    Private Sub trkVol_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trkVol.Scroll
        ' The slider value is scaled by 10, so a value of 50 sends "volume to 500".
        mciSendString("setaudio NM volume to " & 10 * trkVol.Value, "", 0, 0)
    End Sub

    Private Sub butArl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butArl.Click
        Dim I As Short
        Dim ErrCount As Short
        Dim Artist As String

        Me.Text = "アーティストリストを更新中…"
        With prog
            .Maximum = 1001
            .Visible = True
        End With

        With cmbPicupArtist.Items
            .Clear()
            ' Index 0 is always a blank entry, ahead of the artists.
            .Add("")
            For I = 2 To 1001
                ' The scan stops at the 21st consecutive row with an empty column 13. A row whose
                ' column 13 is filled but whose column 4 is empty neither resets nor raises the
                ' count.
                If xlSheet.Cells(I, 13).Value Is Nothing Then 'ファイル更新日欄が空欄の時
                    ErrCount += 1
                    If ErrCount > 20 Then Exit For
                ElseIf Not xlSheet.Cells(I, 4).Value Is Nothing Then 'アーティスト欄が空欄でない時
                    Artist = CStr(xlSheet.Cells(I, 4).Value)
                    ' Contains compares strings case-sensitively, so "abc" and "ABC" both get
                    ' listed.
                    If Not .Contains(Artist) Then .Add(Artist)
                    ErrCount = 0
                End If

                prog.Value = I
            Next
        End With

        prog.Visible = False
        prog.Value = 0
        Me.Text = "みだれうち"
    End Sub

    Private Sub butCal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCal.Click
        Dim proExec As Process
        ' CalRefresh runs once the opener has returned, so it reads the saved edits.
        proExec = Process.Start("xdg-open", """" & IO.Path.Combine(AppPath, "cal.txt") & """")
        proExec.WaitForExit()
        CalRefresh()
    End Sub

    Private Sub cmbSpeed_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSpeed.SelectedIndexChanged
        ' Index 0 sends speed 1500, and each later index is 50 lower. Index 29 gives 50 and index
        ' 30 gives 0.
        mciSendString("set NM speed " & 50 * (30 - cmbSpeed.SelectedIndex), "", 0, 0)
    End Sub

    Private Sub lblJunni_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lblJunni.DragEnter
        ' The drop targets share one rule: file drops get the Copy effect and anything else is
        ' refused.
        lblDrdr_DragEnter(sender, e)
    End Sub

    Private Sub scrPlay_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles scrPlay.DragEnter
        lblDrdr_DragEnter(sender, e)
    End Sub
#End Region

End Class
