Imports System.Text

Public Class TableTests
    <Fact>
    Public Sub AFolderDroppedOnTheWindowBecomesATableOfItsMp3sAndOpens()
        Dim Home As String = NewHome()
        Dim Main As frmMain = Start(Home)
        Dim Music As String = Path.Combine(Home, "music")
        Directory.CreateDirectory(Music)
        ' The artist is padded with NULs to the 30-character tag width, and the comma inside it
        ' tests quoting in the CSV.
        Dim Song As String = Mp3(Music, "Song", "Sing, er".PadRight(30, ChrW(0)))

        Answer(DialogResult.Yes)
        Drop(Main, Music)

        Dim Made As String = File.ReadAllText(Path.Combine(Music, "music.csv"), Encoding.Default)
        ' The written row holds rank 1, the quoted title and artist with the NULs gone, today's
        ' date as yy/M/d, a start of 800, a length of 450, and the file's path.
        Assert.StartsWith(Header & vbCrLf & ",1,""Song"",""Sing, er"",,,,,," & Now.ToString("yy/M/d") & ",800,450," & Song & vbCrLf, Made)
        Assert.Equal("1", Main.lblJunni.Text)
        Assert.Equal({"Song", "Sing, er"}, {Main.txtTitle.Text, Main.txtArtist.Text})
        Assert.Equal(Song, Field(Main, "MPath"))
        ' With No as the answer, a second drop of the same folder writes music_1.csv beside the
        ' first table.
        Answer(DialogResult.No)
        Drop(Main, Music)
        Assert.True(File.Exists(Path.Combine(Music, "music_1.csv")))
    End Sub

    <Fact>
    Public Sub OpeningATableByTheDialogOpensTheControlsLoadsATrackAndListsArtists()
        Dim Home As String = NewHome()
        Dim Rank As String = Table(Home, Track(Home, 1, "A"), Track(Home, 2, "B"), Track(Home, 3, "A"))
        Dim Main As frmMain = Show()
        ' Play stays disabled until a table is open.
        Assert.False(Main.butPlay.Enabled)

        Main.OpeDia.FileName = Rank
        Answer()
        Main.butOpen.PerformClick()

        Assert.True(Main.butPlay.Enabled)
        Assert.Equal("3", Main.lblJunni.Text) ' 下位 → 上位 starts from the lowest rank that has a file
        Assert.Equal("T3", Main.txtTitle.Text)
        Assert.Equal({"", "A", "B"}, Main.cmbPicupArtist.Items.Cast(Of String)())
        ' Opening the table also sets XlPath to the table's folder.
        Assert.Equal(Home, XlPath)
    End Sub

    <Fact>
    Public Sub Mp3sDroppedOnTheRankGoIntoTheFirstEmptyRowsWithTheirTags()
        Dim Home As String = NewHome()
        Dim Main As frmMain = Start(Home, Table(Home, Track(Home, 1), Track(Home, 2)), Range:=6)
        ' A title that fills all 30 tag characters must be kept whole.
        Dim Long30 As String = Mp3(Home, "ABCDEFGHIJKLMNOPQRSTUVWXYZ1234", "Zed")

        ' Dropped on the rank label with two rows already filled, the files go to ranks 3 and 4,
        ' and the label then shows the last one added.
        Drop(Main.lblJunni, Long30, Mp3(Home, "Short", "Yu".PadRight(30, ChrW(0))))

        Assert.Equal("4", Main.lblJunni.Text)
        Assert.Equal("Short", Main.txtTitle.Text)
        Assert.Equal("Yu", Main.txtArtist.Text)
        Assert.Equal({"", "A", "Yu", "Zed"}, Main.cmbPicupArtist.Items.Cast(Of String)())
        Scroll(Main.scrGyou, 4)
        Assert.Equal("ABCDEFGHIJKLMNOPQRSTUVWXYZ1234", Main.txtTitle.Text)
        Assert.Equal("Zed", Main.txtArtist.Text)
    End Sub

    <Fact>
    Public Sub UpdateWritesTheRowAndResetReadsItBackAndAutoUpdateWritesAtOnce()
        Dim Home As String = NewHome()
        Dim Main As frmMain = Start(Home, Table(Home, Track(Home, 1)))

        Main.txtTitle.Text = "New"
        ' butKousin writes the edited title into the row, and butReset reads the row back, so
        ' "Other" is replaced by "New".
        Main.butKousin.PerformClick()
        Main.txtTitle.Text = "Other"
        Main.butReset.PerformClick()
        Assert.Equal("New", Main.txtTitle.Text)

        ' With chbAuto checked, edits are written at once, so Reset reads back the new artist and
        ' category instead of undoing them.
        Global.Midareuchi.My.MyProject.Forms.frmConfig.chbAuto.Checked = True
        Main.txtArtist.Text = "Zed"
        Main.cmbZok0.Text = "Rock"
        Main.butReset.PerformClick()
        Assert.Equal("Zed", Main.txtArtist.Text)
        Assert.Equal("Rock", Main.cmbZok0.Text)
    End Sub

    <Fact>
    Public Sub HideTogglesTheTable()
        Dim Home As String = NewHome()
        Dim Main As frmMain = Start(Home, Table(Home, Track(Home, 1)))

        Main.butHide.PerformClick()
        Assert.Equal("表を表示", Main.butHide.Text)
        Main.butHide.PerformClick()
        Assert.Equal("表を隠す", Main.butHide.Text)
    End Sub

    <Fact>
    Public Sub SettingsSetNewRowsStartAndLengthAndTheRecordFolder()
        Dim Home As String = NewHome()
        Dim Sub1 As String = Path.Combine(Home, "sub")
        Directory.CreateDirectory(Sub1)
        ' A record folder saved in log.txt comes back as 指定 while it exists, else as the table's folder.
        Start(Home, Table(Sub1, Track(Sub1, 1)), RecordTo:=Path.Combine(Home, "gone"))
        Assert.True(Global.Midareuchi.My.MyProject.Forms.frmConfig.rad_1.Checked)
        Dim Main As frmMain = Start(Home, Table(Sub1, Track(Sub1, 1)), RecordTo:=Directory.CreateDirectory(Path.Combine(Home, "rec")).FullName)
        Dim Config As frmConfig = Global.Midareuchi.My.MyProject.Forms.frmConfig
        Assert.True(Config.rad_3.Checked)
        Assert.Equal(Path.Combine(Home, "rec"), RecPath)

        Config.nudDefoStart.Value = 123
        Config.nudDefoLength.Value = 45
        Mp3(Home, "Song", "Singer")
        Answer(DialogResult.No)
        ' The dropped folder's new table takes the settings' start of 123 and length of 45 for its
        ' rows.
        Drop(Main, Home)
        Assert.Contains(",123,45,", File.ReadAllText(Path.Combine(Home, Path.GetFileName(Home) & ".csv"), Encoding.Default))

        ' rad_2 gives the home folder and rad_1 gives Sub1, the table's folder.
        Config.rad_2.Checked = True
        Assert.Equal(Home, RecPath)
        Config.rad_1.Checked = True
        Assert.Equal(Sub1, RecPath)
        Config.rad_3.Checked = True ' 指定 keeps the folder that the box shows
        Assert.Equal({Sub1, Sub1}, {Config.txtRecPath.Text, RecPath})
    End Sub

    <Fact>
    Public Sub RightClickOnTheRankSetsItsFontFromTheDialog()
        Dim Home As String = NewHome()
        Dim Main As frmMain = Start(Home, Table(Home, Track(Home, 1)))

        ' Answer sets the dialog's font to 20 before replying, so the right-click gives the label
        ' that size.
        Answer(Before:=Sub() Main.FonDia.Font = New Drawing.Font(Drawing.FontFamily.GenericSerif, 20))
        Raise(Main.lblJunni, "OnMouseClick", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))

        Assert.Equal(20, Main.lblJunni.Font.Size)
    End Sub
End Class
