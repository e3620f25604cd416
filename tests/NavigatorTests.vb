Public Class NavigatorTests

    <Fact>
    Public Sub Button7RunsThePlanInTheNavigatorAfterTheTrialMessage()
        Dim main As Form2 = PlanTests.NewPlan()
        Dim navigator As Form1 = Nothing
        Using dialogs As New Dialogs(DialogResult.OK, DialogResult.Cancel,
                                     New Action(Of Form)(Sub(window)
                                                             navigator = window
                                                             window.Close()
                                                         End Sub))
            Run(main, "Button7_Click", Nothing, EventArgs.Empty)
            Assert.Contains("試用では5分までの動作になります", dialogs.Seen(0))
            Assert.Equal({"登録", "ナビゲータ"}, dialogs.Seen.Skip(1))
        End Using
        Dim schedule = CType(Field(navigator, "schedule"), IEnumerable).Cast(Of Object).ToList
        Assert.Equal(3, schedule.Where(Function(cue) cue.menu >= 0).Count)
        main.Close()
    End Sub

    <Fact>
    Public Sub Button7WithoutAPlanGivesTheErrorMessage()
        Dim main As New Form2
        Using dialogs As New Dialogs(DialogResult.OK)
            Run(main, "Button7_Click", Nothing, EventArgs.Empty)
            Assert.Equal({"まず、プログラムを作成または、読込んでください"}, dialogs.Seen)
        End Using
    End Sub

    ''' <summary>90 s before the first menu, a break of 1:30, the timings frmMes starts with.</summary>
    Private Shared Function Settings(ByVal breakSeconds As Integer) As DataTable
        Dim table As DataTable = Form2.makemessTable
        Dim timings() As Single = {10, 10, 2, 10, 2, 10, 2, 0, 90, 0, breakSeconds, 30}
        For row As Integer = 0 To 11
            table.Rows(row)("メッセージ") = If(row < 8, "wav" & row, "")
            table.Rows(row)("タイミング") = timings(row)
        Next
        Return table
    End Function

    Private Shared Function Plan(ParamArray menus()() As Integer) As DataSet
        Dim data As New DataSet
        Dim table As DataTable = data.Tables.Add("メイン_テーブル")
        For Each column As String In {"ID", "種目", "回数", "分", "秒", "距離"}
            table.Columns.Add(column, GetType(Integer))
        Next
        For Each menu() As Integer In menus
            table.Rows.Add(table.Rows.Count + 1, 1, menu(0), menu(1), menu(2), 50)
        Next
        Return data
    End Function

    Private Shared Function Cues(ByVal schedule As List(Of Form1.naviEvent)) As String()
        Return schedule.Select(Function(cue) cue.at & " " & If(cue.menu >= 0, cue.menu & "." & cue.rep, cue.wav & cue.name)).ToArray
    End Function

    <Fact>
    Public Sub CuesComeBeforeEachStartAndTheEndMessageAtTheEnd()
        Dim schedule = Form1.makeSchedule(Plan({2, 0, 30}, {1, 1, 0}), Settings(90), Form1.trialSeconds)
        Assert.Equal({"20 wav0メニュー開始1分前", "50 wav1メニュー開始30秒前", "60 メニュー開始マーカーのタイミング",
                      "80 wav3メニュー開始メッセージ", "88 wav2メニュー開始前カウントダウン", "90 0.1",
                      "118 wav4メニュー開始カウントダウン", "120 0.2",
                      "140 wav5セット間開始メッセージ", "148 wav6セット間開始カウントダウン",
                      "170 wav0メニュー開始1分前", "200 wav1メニュー開始30秒前", "210 メニュー開始マーカーのタイミング",
                      "230 wav3メニュー開始メッセージ", "238 wav2メニュー開始前カウントダウン", "240 1.1",
                      "300 wav7終了メッセージ", "300 終了"}, Cues(schedule))
    End Sub

    <Fact>
    Public Sub ABreakTooShortForACueLeavesItOutAndAMenuWithoutRepetitionsIsSkipped()
        Dim schedule = Form1.makeSchedule(Plan({1, 0, 30}, {1, 0, 30}, {0, 0, 0}), Settings(30), 0)
        Assert.Equal({"110 wav5セット間開始メッセージ", "118 wav6セット間開始カウントダウン", "120 メニュー開始マーカーのタイミング",
                      "140 wav3メニュー開始メッセージ", "148 wav2メニュー開始前カウントダウン", "150 1.1"},
                     Cues(schedule).Skip(6).Take(6))
        Assert.Equal("180 終了", Cues(schedule).Last)
    End Sub

    <Fact>
    Public Sub TheTrialStopsTheSessionAfterFiveMinutes()
        Dim schedule = Form1.makeSchedule(Plan({10, 1, 0}), Settings(90), Form1.trialSeconds)
        Assert.Equal("300 試用終了", Cues(schedule).Last)
        Assert.True(schedule.All(Function(cue) cue.at <= 300))
        Assert.Equal("690 終了", Cues(Form1.makeSchedule(Plan({10, 1, 0}), Settings(90), 0)).Last)
    End Sub
End Class
