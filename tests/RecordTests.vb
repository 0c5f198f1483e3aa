''' <summary>
''' Starts recording from the settings form and checks the WAV files that result. It covers how a
''' recording is split into files, refusing a folder whose path holds a space, and how file names
''' are built from the play mode, the pick-up state, the title or the filter text.
''' </summary>
Public Class RecordTests
    <Fact>
    Public Sub RecordStartedInTheSettingsWritesAWavFileEveryRecCutTracks()
        Dim Home As String = NewHome()
        Dim Main As frmMain = Start(Home, Table(Home, Track(Home, 1), Track(Home, 2)), Range:=3)
        Dim Config As frmConfig = Global.Midareuchi.My.MyProject.Forms.frmConfig
        ' With a cut of 1, each file holds one track, so the two tracks give rank[1_1].wav and
        ' rank[2_2].wav.
        Config.nudCut.Value = 1

        Config.Show()
        Config.butLetsRec.PerformClick()

        Assert.False(Main.butOpen.Enabled)
        Assert.True(Wait(Function() Main.butOpen.Enabled))
        For Each Name As String In {"rank[1_1].wav", "rank[2_2].wav"}
            Dim Wave As Byte() = File.ReadAllBytes(Path.Combine(Home, Name))
            Assert.Equal("RIFF", Text.Encoding.ASCII.GetString(Wave, 0, 4))
            ' Each file must start with "RIFF" and be no smaller than the 44-byte header plus
            ' 176400 \ 4 bytes, and no larger than the header plus 176400.
            Assert.InRange(Wave.Length, 44 + 176400 \ 4, 44 + 176400)
        Next
    End Sub

    <Fact>
    Public Sub RecordRefusesAFolderWithASpace()
        Dim Home As String = NewHome()
        Dim Main As frmMain = Start(Home, Table(Home, Track(Home, 1)))
        RecPath = Path.Combine(Home, "a b")

        Answer()
        ' The space in the record folder makes the click refuse to record, so the open button
        ' stays enabled and play never starts.
        Main.butRec_Click(Main.butRec, EventArgs.Empty)

        Assert.True(Main.butOpen.Enabled)
        Assert.Equal("再生", Main.butPlay.Text)
    End Sub

    <Fact>
    Public Sub RecordingsAreNamedByRanksShuffleNumberTitleOrFilter()
        Dim Home As String = NewHome()
        Dim Main As frmMain = Start(Home, Table(Home, Track(Home, 1), Track(Home, 2)), Range:=3)
        Main.cmbPicupArtist.Text = "A b"
        ' Each tuple gives the play mode, the Picup value and the file name expected. Mode 2 and
        ' mode 3 each appear twice, and the second run takes the next number instead of reusing
        ' the first name.
        For Each Test As Tuple(Of Integer, Short, String) In {
                Tuple.Create(1, 0S, "rank[1_1].wav"), Tuple.Create(2, 0S, "rank[001].wav"), Tuple.Create(2, 0S, "rank[002].wav"),
                Tuple.Create(3, 0S, "rank[T1_001].wav"), Tuple.Create(3, 0S, "rank[T1_002].wav"), Tuple.Create(1, 1S, "rank[A b_001].wav")}
            Main.cmbPlaymode.SelectedIndex = Test.Item1
            SetField(Main, "Picup", Test.Item2)
            SetField(Main, "PicChanged", CByte(0))
            Main.butRec_Click(Main.butRec, EventArgs.Empty)
            ' PicChanged is cleared and Recording is set to 1 before RecFinish is raised, so the
            ' finish handler writes its file under the name built by the click.
            SetField(Main, "Recording", CByte(1))
            Raise(Main, "RecFinish")
            Assert.True(File.Exists(Path.Combine(Home, Test.Item3)), Test.Item3)
        Next
    End Sub
End Class
