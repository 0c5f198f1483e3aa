Imports System.Drawing

Public Class RuleTests
    <Fact>
    Public Sub TheRankLabelIsColouredByRank()
        Dim Home As String = NewHome()
        Dim Song As String = Mp3(Home, "Song", "A")
        ' All 25 rows point at the same song, so every rank has a playable file and only the rank
        ' changes.
        Dim Rows As String() = Enumerable.Range(1, 25).Select(Function(Rank) "," & Rank & ",T,A,,,,,,26/1/1,10,5," & Song).ToArray()
        Dim Main As frmMain = Start(Home, Table(Home, Rows), Range:=30)

        ' Each tuple gives a rank, the label's back colour and its text colour; the text turns
        ' black on the pale backgrounds.
        For Each Test As Tuple(Of Short, Color, Color) In {
                Tuple.Create(1S, Color.Gold, Color.White), Tuple.Create(3S, Color.FromArgb(179, 107, 45), Color.White),
                Tuple.Create(11S, Color.FromArgb(245, 245, 255), Color.Black), Tuple.Create(17S, Color.FromArgb(137, 137, 255), Color.White),
                Tuple.Create(20S, Color.FromArgb(79, 79, 255), Color.White), Tuple.Create(23S, Color.FromArgb(209, 255, 209), Color.Black)}
            ' MChange receives the rank plus one.
            Raise(Main, "MChange", CShort(Test.Item1 + 1))
            Assert.Equal(Test.Item2.ToArgb(), Main.lblJunni.BackColor.ToArgb())
            Assert.Equal(Test.Item3.ToArgb(), Main.lblJunni.ForeColor.ToArgb())
        Next
    End Sub

    <Fact>
    Public Sub ClipsAreClampedToTheTrack()
        Dim Home As String = NewHome()
        Dim Main As frmMain = Start(Home, Table(Home, Track(Home, 1, Tenths:=40), Track(Home, 2, Tenths:=40, Length:=60),
                                                 "," & 3 & ",T3,A,,,,,,26/1/1,35,10," & Path.Combine(Home, "T1.mp3")))
        Dim OLength As Integer = CInt(Field(Main, "OLength"))

        Scroll(Main.scrGyou, 4) ' a clip that overruns the end moves back, its length kept
        Assert.Equal({CDec(OLength - 10), 10D}, {Main.nudStart.Value, Main.nudLength.Value})
        Scroll(Main.scrGyou, 3) ' a clip longer than the track becomes the whole track
        Assert.Equal({0D, CDec(OLength)}, {Main.nudStart.Value, Main.nudLength.Value})
        DefoLength = 12 ' ランダム takes DefoLength then, or the whole track when that is longer
        Main.cmbCutmode.SelectedIndex = 1
        Assert.Equal(12D, Main.nudLength.Value)
        Main.cmbCutmode.SelectedIndex = 0
        Scroll(Main.scrGyou, 3)
        ' 450 is longer than the track, so the random mode falls back to the whole track, starting
        ' at 0.
        DefoLength = 450
        Main.cmbCutmode.SelectedIndex = 1
        Assert.Equal({0D, CDec(OLength)}, {Main.nudStart.Value, Main.nudLength.Value})
    End Sub

    <Fact>
    Public Sub NextFollowsThePlayModeAndPassesExcludedRows()
        Dim Home As String = NewHome()
        ' Rank 2 is marked excluded and rank 3 has artist B; Range:=5 lets Next look past the four
        ' rows.
        Dim Main As frmMain = Start(Home, Table(Home, Track(Home, 1), Track(Home, 2, Exclude:="x"), Track(Home, 3, "B"), Track(Home, 4)), Range:=5)

        ' Each tuple gives the play mode, the scroll position and the rank Next should show; no
        ' mode stops on excluded rank 2.
        For Each Test As Tuple(Of Integer, Integer, String) In {
                Tuple.Create(1, 2, "3"), Tuple.Create(0, 4, "1"), Tuple.Create(0, 2, "4"), Tuple.Create(3, 4, "3")}
            Main.cmbPlaymode.SelectedIndex = Test.Item1
            Scroll(Main.scrGyou, Test.Item2)
            Main.butTugi.PerformClick()
            Assert.Equal(Test.Item3, Main.lblJunni.Text)
        Next
        ' ランダム draws among the other rows that take part, the last one too.
        Main.cmbPlaymode.SelectedIndex = 2
        Dim Drawn As New HashSet(Of String)
        ' Forty draws are taken so that every eligible rank is very likely to turn up at least
        ' once; rank 2 must never appear.
        For i As Integer = 1 To 40
            Main.butTugi.PerformClick()
            Drawn.Add(Main.lblJunni.Text)
        Next
        Assert.Equal({"1", "3", "4"}, Drawn.OrderBy(Function(Rank) Rank))

        ' Filtered by artist A: rows 2, 3 (excluded) and 5.
        Main.cmbPlaymode.SelectedIndex = 1
        Main.cmbPicupArtist.SelectedIndex = 1
        Main.butPlay.PerformClick()
        Main.butTugi.PerformClick()
        Assert.Equal("1", Main.lblJunni.Text)
        Main.butTugi.PerformClick()
        Assert.Equal("4", Main.lblJunni.Text)
        Main.butPlay.PerformClick()
    End Sub

    <Fact>
    Public Sub ARowWhoseFileIsMissingIsPassedPerPlayMode()
        Dim Home As String = NewHome()
        ' Rank 2 points at a file that is never made, and rank 5 has no path at all.
        Dim Main As frmMain = Start(Home, Table(Home, Track(Home, 1), "," & 2 & ",Gone,A,,,,,,26/1/1,10,5," & Path.Combine(Home, "Gone.mp3"),
                                                 Track(Home, 3), Track(Home, 4), ",5,Blank,A,,,,,,26/1/1,10,5,"), Range:=6, Row:=5)

        ' Scroll position 3 selects rank 2, whose file is missing, so the form passes on to the
        ' rank each play mode gives; it returns to position 5 before the next case.
        For Each Test As Tuple(Of Integer, String) In {Tuple.Create(1, "3"), Tuple.Create(0, "1"), Tuple.Create(2, "1"), Tuple.Create(3, "4")}
            Main.cmbPlaymode.SelectedIndex = Test.Item1
            Scroll(Main.scrGyou, 3)
            Assert.Equal(Test.Item2, Main.lblJunni.Text)
            Scroll(Main.scrGyou, 5)
        Next
        ' A row without a path shows its fields and opens no track, whatever lies 1000 rows below.
        Field(Main, "xlSheet").Cells(1006, 13).Value = Path.Combine(Home, "T1.mp3")
        Scroll(Main.scrGyou, 6)
        Assert.Equal("Blank", Main.txtTitle.Text)
        Assert.Null(Field(Main, "MPath"))
    End Sub
End Class
