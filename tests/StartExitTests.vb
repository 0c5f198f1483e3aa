Imports System.Text

Public Class StartExitTests
    <Fact>
    Public Sub StartReadsLogAndCalAndCommandLineMp3sThenExitWritesThemBack()
        Dim Home As String = NewHome()
        Dim Rank As String = Table(Home, Track(Home, 1), Track(Home, 2))
        ' The log's lines are read back by index below, where the table path sits at index 2 and
        ' index 16 holds the last rank.
        Dim Log As String() = {"2", "6", Rank, "2", "Arial", "12", "False", "False", "True", "False", "False", "60",
                               "100", "50", "3", "1", "3", Rank, "1", "/", "."}
        File.WriteAllLines(Path.Combine(Home, "log.txt"), Log)
        File.WriteAllLines(Path.Combine(Home, "cal.txt"), {"Rock", "Pop", ".", "Jazz"})

        ' The second MP3 lies in a folder with a space, so it is quoted to reach the program as
        ' one argument.
        RunAndExit(Home, Mp3(Home, "N1", "Zed") & " """ & Mp3(Directory.CreateDirectory(Path.Combine(Home, "a b")).FullName, "N2", "Zed") & """")

        Dim Written As String() = File.ReadAllLines(Path.Combine(Home, "log.txt"), Encoding.Default)
        ' The path is written back joined with a backslash to the home folder.
        Log(2) = Home & "\rank.csv"
        Log(16) = "5" ' the last MP3 given on the command line, added as row 5
        ' Indices 4 to 7 are left out of the comparison.
        For Each i As Integer In {0, 1, 2, 3, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20}
            Assert.Equal(Log(i), Written(i))
        Next
        ' cal.txt is written back with the lines up to and including its "." line.
        Assert.Equal({"Rock", "Pop", "."}, File.ReadAllLines(Path.Combine(Home, "cal.txt")).Take(3))
    End Sub

    <Fact>
    Public Sub ExitOnAFirstRunWritesLogAndCalBesideTheProgram()
        Dim Home As String = NewHome()

        RunAndExit(Home)

        Dim Written As String() = File.ReadAllLines(Path.Combine(Home, "log.txt"))
        ' With no log.txt at start, the written log begins "0", "101", "@", "0", and cal.txt holds
        ' just its "." line first.
        Assert.Equal({"0", "101", "@", "0"}, Written.Take(4))
        Assert.Equal(".", File.ReadAllLines(Path.Combine(Home, "cal.txt"))(0))
    End Sub
End Class
