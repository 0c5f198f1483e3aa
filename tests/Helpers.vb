Imports System.Reflection
Imports System.Text
Imports System.Threading

' One form at a time: the program's globals (Modu) are shared.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a folder of their own as the program's folder, MP3s made of MPEG frames
''' with an ID3v1 tag, tables written as MakeCSV writes them, the main form made as the program
''' makes it, its handlers raised and its modal dialogs answered.
''' </summary>
Module Helpers
    Public Const Header As String = "除外,順位,曲名,アーティスト,作詞者,作曲者,カテゴリ,カテゴリ,カテゴリ,登録日,始点,長さ,FilePath"

    ''' <summary>A new empty folder, made the program's folder and record folder.</summary>
    Function NewHome() As String
        Dim Home As String = Path.Combine(Path.GetTempPath(), "midareuchi" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Home)
        Modu.AppPath = Home : Modu.RecPath = Home
        Return Home
    End Function

    ''' <summary>An MP3 of about Tenths tenths of a second: 26 ms MPEG-1 Layer III frames, then an ID3v1 tag.</summary>
    Function Mp3(ByVal Folder As String, ByVal Title As String, ByVal Artist As String, Optional ByVal Tenths As Integer = 30) As String
        Dim FilePath As String = Path.Combine(Folder, Title & ".mp3")
        Using W As New BinaryWriter(File.Create(FilePath))
            For i As Integer = 0 To Tenths * 100 \ 26
                W.Write(New Byte() {&HFF, &HFB, &H90, 0}) : W.Write(New Byte(412) {})
            Next
            W.Write(Encoding.ASCII.GetBytes("TAG" & Title.PadRight(30) & Artist.PadRight(30) & New String(" "c, 65)))
        End Using
        Return FilePath
    End Function

    ''' <summary>A table row with its MP3 (title "T" and the rank); the clip is 0.5 s from 1.0 s.</summary>
    Function Track(ByVal Folder As String, ByVal Rank As Integer, Optional ByVal Artist As String = "A",
                   Optional ByVal Category As String = "", Optional ByVal Exclude As String = "",
                   Optional ByVal Tenths As Integer = 30, Optional ByVal Length As Integer = 5) As String
        Return String.Join(",", {Exclude, Rank, "T" & Rank, Artist, "", "", Category, "", "", "26/1/1", 10, Length,
                                 Mp3(Folder, "T" & Rank, Artist, Tenths)})
    End Function

    Function Table(ByVal Folder As String, ByVal ParamArray Rows As String()) As String
        Dim FilePath As String = Path.Combine(Folder, "rank.csv")
        File.WriteAllText(FilePath, Header & vbCrLf & String.Join(vbCrLf, Rows) & vbCrLf, Encoding.Default)
        Return FilePath
    End Function

    ''' <summary>
    ''' Writes log.txt as butExi_Click writes it (no auto-update, no search messages), then makes
    ''' the main form as My.Application does (the default instance) and shows it, so frmMain_Load
    ''' reads the log back and opens the table at the given row.
    ''' </summary>
    Function Start(ByVal Home As String, Optional ByVal TablePath As String = "@", Optional ByVal PlayMode As Integer = 1,
                   Optional ByVal Range As Integer = 4, Optional ByVal CutMode As Integer = 0, Optional ByVal Row As Integer = 2,
                   Optional ByVal RecordTo As String = "2") As frmMain
        File.WriteAllText(Path.Combine(Home, "log.txt"), String.Join(vbCrLf, {PlayMode, Range, TablePath, CutMode, "Arial", 12,
            False, False, False, True, False, 80, 800, 450, 5, RecordTo, Row, "/", "."}) & vbCrLf)
        Return Show()
    End Function

    Function Show() As frmMain
        Global.Midareuchi.My.MyProject.Forms.frmMain = Nothing
        Global.Midareuchi.My.MyProject.Forms.frmConfig = Nothing
        Dim Main As frmMain = Global.Midareuchi.My.MyProject.Forms.frmMain
        Main.Show()
        Return Main
    End Function

    ''' <summary>Calls a method that the class keeps to itself: a handler, or an On… that raises an event.</summary>
    Function Raise(ByVal Target As Object, ByVal Name As String, ByVal ParamArray Args As Object()) As Object
        Return Target.GetType().GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(Target, Args)
    End Function

    Function Field(ByVal Target As Object, ByVal Name As String) As Object
        Return Target.GetType().GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Target)
    End Function

    Sub SetField(ByVal Target As Object, ByVal Name As String, ByVal Value As Object)
        Target.GetType().GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Target, Value)
    End Sub

    ''' <summary>Files dropped on a control, raising its DragDrop event.</summary>
    Sub Drop(ByVal Target As Control, ByVal ParamArray Paths As String())
        Raise(Target, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, Paths), 0, 0, 0,
                                                      DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    Sub Scroll(ByVal Bar As ScrollBar, ByVal Value As Integer)
        Bar.Value = Value
        Raise(Bar, "OnScroll", New ScrollEventArgs(ScrollEventType.EndScroll, Value))
    End Sub

    ''' <summary>Answers the next modal dialog (a MsgBox or a common dialog) with its accept button or a result.</summary>
    Sub Answer(Optional ByVal Result As DialogResult = DialogResult.OK, Optional ByVal Before As Action = Nothing)
        Dim T As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler T.Tick, Sub()
                               For Each Dialog As Form In Application.OpenForms
                                   If Not Dialog.Modal Then Continue For
                                   T.Stop()
                                   If Before IsNot Nothing Then Before()
                                   If Result = DialogResult.OK And Dialog.AcceptButton IsNot Nothing Then
                                       Dialog.AcceptButton.PerformClick()
                                   Else
                                       Dialog.DialogResult = Result
                                   End If
                                   Exit For
                               Next
                           End Sub
        T.Start()
    End Sub

    ''' <summary>Runs the message loop, so the form's Timer ticks, until Done or the time is up.</summary>
    Function Wait(ByVal Done As Func(Of Boolean), Optional ByVal Seconds As Double = 10) As Boolean
        Dim Clock As Stopwatch = Stopwatch.StartNew()
        While Not Done() And Clock.Elapsed.TotalSeconds < Seconds
            Application.DoEvents() : Thread.Sleep(10)
        End While
        Return Done()
    End Function

    ''' <summary>
    ''' Starts the built program in Home on a display of its own, as the README does, and presses
    ''' Escape (終了, the form's cancel button) once its window shows.
    ''' </summary>
    Sub RunAndExit(ByVal Home As String, Optional ByVal Args As String = "")
        For Each Built As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            If Built.EndsWith(".dll") Or Built.EndsWith("Midareuchi.exe") Then File.Copy(Built, Path.Combine(Home, Path.GetFileName(Built)))
        Next
        Dim Run As New ProcessStartInfo("xvfb-run", "-a -s ""-ac -screen 0 1280x1024x24"" sh -c 'mono Midareuchi.exe " & Args & " & xdotool key --window $(xdotool search --sync --onlyvisible --name . | head -1) Escape; wait'") With {
            .WorkingDirectory = Home, .UseShellExecute = False}
        Using Child As Process = Process.Start(Run)
            Assert.True(Child.WaitForExit(60000))
        End Using
    End Sub
End Module
