''' <summary>
''' Exercises playback on the main form through its own controls: picking rows with the row scroll
''' bar, stepping with the next and back buttons, timed play, the clip modes and edit boxes, the cut
''' test, artist filtering and reopening tables from history. Each test builds a fresh home folder
''' and a rank table of generated tracks, then starts the form on it. It drives controls with
''' PerformClick or by setting values, and reads results from the rank label, the text boxes and
''' private fields read by name. Timed steps are checked through Wait with a condition, so an
''' assertion holds once the form's timer has moved on rather than at a fixed moment.
''' </summary>
Public Class PlayTests
    <Fact>
    Public Sub TheRankBarAndNextMoveBetweenTracks()
        Dim Home As String = NewHome()
        Dim Main As frmMain = Start(Home, Table(Home, Track(Home, 1), Track(Home, 2), Track(Home, 3)))

        ' Scroll position 4 selects rank 3, the last of the three rows, and Next from there comes
        ' back round to rank 1.
        Scroll(Main.scrGyou, 4)
        Assert.Equal("3", Main.lblJunni.Text)
        Assert.Equal("T3", Main.txtTitle.Text)
        Main.butTugi.PerformClick()
        Assert.Equal("1", Main.lblJunni.Text)
    End Sub

    <Fact>
    Public Sub PlayGoesOnToTheNextTrackAtTheClipsEndAndStopsAfterTheLastRank()
        Dim Home As String = NewHome()
        ' With Range:=3 but only two tracks, play runs rank 1's clip, moves to rank 2 when it
        ' ends, and then stops because no rank 3 exists.
        Dim Main As frmMain = Start(Home, Table(Home, Track(Home, 1), Track(Home, 2)), Range:=3)

        Main.butPlay.PerformClick()
        ' While playing, the play button reads "停止"; it returns to "再生" once play stops.
        Assert.Equal("停止", Main.butPlay.Text)
        Assert.True(Wait(Function() Main.lblJunni.Text = "2"))
        Assert.True(Wait(Function() Main.butPlay.Text = "再生"))
        Assert.True(Main.nudNow.Value >= 15)
    End Sub

    <Fact>
    Public Sub ClipModesTakeTheRowsClipARandomOneOrTheWholeTrack()
        Dim Home As String = NewHome()
        Dim Main As frmMain = Start(Home, Table(Home, Track(Home, 1, Tenths:=60)))
        Dim OLength As Integer = CInt(Field(Main, "OLength"))

        ' Index 1 draws a random clip of length 5 whose start lies between 0 and OLength − 5, so
        ' the whole clip stays inside the track and its end is start + 5.
        Main.cmbCutmode.SelectedIndex = 1
        Assert.Equal(5D, Main.nudLength.Value)
        Assert.InRange(Main.nudStart.Value, 0D, OLength - 5)
        Assert.Equal(Main.nudStart.Value + 5, Main.nudEnd.Value)
        ' Index 2 spans the whole track, so MStart is 0 and MEnd is OLength; index 0 takes the
        ' row's clip again, and MStart and MEnd follow the boxes.
        Main.cmbCutmode.SelectedIndex = 2
        Assert.Equal({0, OLength}, {Field(Main, "MStart"), Field(Main, "MEnd")})
        Main.cmbCutmode.SelectedIndex = 0
        Assert.Equal({Main.nudStart.Value, Main.nudEnd.Value}, {CDec(Field(Main, "MStart")), CDec(Field(Main, "MEnd"))})
    End Sub

    <Fact>
    Public Sub TheClipIsEditedFromTheNowBoxAndTheSeekBar()
        Dim Home As String = NewHome()
        Dim Main As frmMain = Start(Home, Table(Home, Track(Home, 1, Tenths:=60)))

        Main.nudNow.Value = 30
        ' Sending the now value to the start keeps the length at 5 and moves the end: 30 + 5 = 35.
        Main.butSendStart.PerformClick()
        Assert.Equal({30D, 5D, 35D}, {Main.nudStart.Value, Main.nudLength.Value, Main.nudEnd.Value})
        Main.nudNow.Value = 50
        ' Sending the now value to the end keeps the start and recomputes the length: 50 − 30 =
        ' 20.
        Main.butSendEnd.PerformClick()
        Assert.Equal({30D, 20D, 50D}, {Main.nudStart.Value, Main.nudLength.Value, Main.nudEnd.Value})
        ' Jumping to the start sets both the seek bar and the now box to 30; moving the seek bar
        ' to 40 updates the now box in turn.
        Main.butToStart.PerformClick()
        Assert.Equal({30, 30D}, {Main.scrPlay.Value, Main.nudNow.Value})
        Main.butToEnd.PerformClick()
        Assert.Equal(50D, Main.nudNow.Value)
        Scroll(Main.scrPlay, 40)
        Assert.Equal(40D, Main.nudNow.Value)
        ' Play stops at MEnd: it follows the end box when the length, or a start past the end, moves it.
        Main.nudLength.Value = 10
        Assert.Equal({30D, 10D, 40D, 40D}, {Main.nudStart.Value, Main.nudLength.Value, Main.nudEnd.Value, CDec(Field(Main, "MEnd"))})
        Main.nudStart.Value = 45
        Assert.Equal({45D, 10D, 55D, 55D}, {Main.nudStart.Value, Main.nudLength.Value, Main.nudEnd.Value, CDec(Field(Main, "MEnd"))})
    End Sub

    <Fact>
    Public Sub CutTestPlaysTheFirstAndLastThreeSecondsWithTheFormLocked()
        Dim Home As String = NewHome()
        Dim Main As frmMain = Start(Home, Table(Home, Track(Home, 1, Tenths:=60, Length:=40)))

        ' The form stays disabled through both halves of the test; Testing becomes 2 for the
        ' second half, and the form is enabled again only when the test is over.
        Main.butTest.PerformClick()
        Assert.False(Main.Enabled)
        Assert.True(Wait(Function() CInt(Field(Main, "Testing")) = 2))
        Assert.InRange(Main.nudNow.Value, 20D, 29D) ' from 40, back to 30 before the end
        Assert.False(Main.Enabled)
        Assert.True(Wait(Function() Main.Enabled))
        Assert.Equal("再生", Main.butPlay.Text)
        Assert.True(Main.nudNow.Value >= 50)
    End Sub

    <Fact>
    Public Sub AnArtistFilterPlaysAmongItsRowsAndTheListsRebuild()
        Dim Home As String = NewHome()
        Dim Main As frmMain = Start(Home, Table(Home, Track(Home, 1, "A"), Track(Home, 2, "B"), Track(Home, 3, "A")), Row:=3)
        Global.Midareuchi.My.MyProject.Forms.frmConfig.chbSearchMess.Checked = True

        ' Index 1 is "A" in the list "", "A", "B", so the pick-up list holds ranks 1 and 3, and
        ' Next from rank 1 passes over B's rank 2.
        Main.cmbPicupArtist.SelectedIndex = 1
        Answer()
        Main.butPlay.PerformClick()
        Assert.Equal(2, Main.lisPicUp.Items.Count)
        Assert.Equal("1", Main.lblJunni.Text)
        Main.butTugi.PerformClick()
        Assert.Equal("3", Main.lblJunni.Text)
        Main.butPlay.PerformClick()

        ' The artist list is cleared by hand to show that butArl rebuilds it from the table,
        ' sorted, with the blank entry first.
        Main.cmbPicupArtist.Items.Clear()
        Main.butArl.PerformClick()
        Assert.Equal({"", "A", "B"}, Main.cmbPicupArtist.Items.Cast(Of String)())

        ' ｶﾃｺﾞﾘ: the desktop's opener for text/plain gets cal.txt; the lists stop at its "." line.
        Dim Cal As String = Path.Combine(Home, "cal.txt")
        File.WriteAllLines(Cal, {"Rock", "Pop", ".", "Jazz"})
        Directory.CreateDirectory(Path.Combine(Home, "applications"))
        File.WriteAllText(Path.Combine(Home, "applications", "seen.desktop"),
            "[Desktop Entry]" & vbLf & "Type=Application" & vbLf & "Name=Seen" & vbLf & "Exec=cp %f " & Cal & ".seen" & vbLf)
        File.WriteAllText(Path.Combine(Home, "mimeapps.list"), "[Default Applications]" & vbLf & "text/plain=seen.desktop" & vbLf)
        ' Both XDG variables point the desktop lookup at the home folder, so the fake application
        ' is the one chosen for text/plain; it copies cal.txt to cal.txt.seen, and that file's
        ' appearance shows the opener ran.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Home)
        Main.butCal.PerformClick()
        Assert.Equal({"Rock", "Pop"}, Main.cmbZok0.Items.Cast(Of String)())
        Assert.Equal({"Rock", "Pop"}, Main.cmbPicupZok.Items.Cast(Of String)())
        Assert.True(Wait(Function() File.Exists(Cal & ".seen")))
    End Sub

    <Fact>
    Public Sub TheRangeBoundsWhereNextWraps()
        Dim Home As String = NewHome()
        Dim Main As frmMain = Start(Home, Table(Home, Track(Home, 1), Track(Home, 2), Track(Home, 3)), Row:=3)

        ' The current rank 3 lies beyond a range of 2, so Next goes back to rank 1.
        Main.nudRange.Value = 2
        Main.butTugi.PerformClick()
        Assert.Equal("1", Main.lblJunni.Text)
    End Sub

    <Fact>
    Public Sub SpeedScalesHowFastTheClipRuns()
        Dim Home As String = NewHome()
        Dim Main As frmMain = Start(Home, Table(Home, Track(Home, 1, Tenths:=60, Length:=45)))

        Main.cmbSpeed.SelectedIndex = 0 ' 1.50
        Dim Clock As Stopwatch = Stopwatch.StartNew()
        Main.butPlay.PerformClick()
        Wait(Function() False, 2)
        Main.butPlay.PerformClick()
        ' Elapsed milliseconds / 100 gives tenths, scaled by the speed: 2000 ms gives 20 × 1.5 =
        ' 30. The now box minus the 10 it started from must fall within 5 below that.
        Dim Played As Decimal = CDec(Clock.ElapsedMilliseconds / 100) * 1.5D
        Assert.InRange(Main.nudNow.Value - 10, Played - 5, Played)
    End Sub

    <Fact>
    Public Sub HistoryGoesBackToATrackPlayedBeforeOrReopensATable()
        Dim Home As String = NewHome()
        Dim Rank As String = Table(Home, Track(Home, 1), Track(Home, 2))
        Dim Main As frmMain = Start(Home, Rank)

        Main.butPlay.PerformClick()
        ' Next is pressed while rank 1 plays, so both ranks enter the history; Back then returns
        ' to rank 1.
        Main.butTugi.PerformClick()
        Main.butPlay.PerformClick()
        Assert.Equal("2", Main.lblJunni.Text)
        Main.butMae.PerformClick()
        Assert.Equal("1", Main.lblJunni.Text)

        Dim Other As String = Path.Combine(Home, "other")
        Directory.CreateDirectory(Other)
        ' Raising OpenXl loads a second table, and picking the first table's path from cmbPath
        ' opens it again at its first track.
        Raise(Main, "OpenXl", Table(Other, Track(Other, 7)))
        Assert.Equal("T7", Main.txtTitle.Text)
        Answer()
        Main.cmbPath.SelectedIndex = Main.cmbPath.Items.IndexOf(Main.cmbPath.Items.Cast(Of Object)().First(Function(Item) Item.ToString() = Rank))
        Assert.Equal("T1", Main.txtTitle.Text)
    End Sub
End Class
