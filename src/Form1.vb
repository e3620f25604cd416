''' <summary>
''' The navigator. It runs the plan that Form2.makeDataset wrote to actionName, menu by menu, and
''' plays the sounds of the control panel at their moments. Label1 shows the menu, Label2 the
''' repetition, Label3 distance and cycle, Label4 the note, Label5 the seconds to the next start and
''' Label6 the last cue. Without the registration it stops after 5 minutes.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' One moment of the session, in seconds from its start. wav is the sound to play, "" for none.
    ''' menu is the row of メイン_テーブル whose repetition rep starts then, or -1.
    ''' </summary>
    Friend Structure naviEvent
        Dim at As Single
        Dim name As String
        Dim wav As String
        Dim menu As Integer
        Dim rep As Integer
    End Structure

    Friend Const trialSeconds As Single = 300

    Private plan As DataSet
    Private schedule As List(Of naviEvent)
    Private nextEvent As Integer
    Private ReadOnly watch As New Stopwatch

    ''' <summary>
    ''' Lays out the session. settings is the table of Form2.makemessTable: rows 0 to 7 hold the
    ''' sounds with their timings, row 8 the time before the first menu, rows 9 and 10 the break
    ''' between menus in minutes and seconds, row 11 the timing of the menu-start marker. Each cue
    ''' comes its timing before its moment: rows 0 and 1 one minute and 30 seconds before a menu
    ''' starts, 11, 3 and 2 before it starts, 4 before each later repetition, 5 and 6 before a menu
    ''' ends that a break follows, 7 before the last menu ends. A cue that would come before the
    ''' previous menu ends is left out. With limit above 0 the session stops at limit seconds.
    ''' </summary>
    Friend Shared Function makeSchedule(ByVal plan As DataSet, ByVal settings As DataTable, ByVal limit As Single) As List(Of naviEvent)
        Dim list As New List(Of naviEvent)
        Dim menus As DataTable = plan.Tables("メイン_テーブル")
        Dim breakTime As Single = settings.Rows(9)("タイミング") * 60 + settings.Rows(10)("タイミング")
        Dim start As Single = settings.Rows(8)("タイミング")
        Dim menuStart, previousEnd As Single

        ' A menu without repetitions has nothing to run.
        Dim running As List(Of DataRow) = menus.Rows.Cast(Of DataRow).Where(Function(row) row("回数") > 0).ToList
        For Each menu As DataRow In running
            Dim m As Integer = menus.Rows.IndexOf(menu)
            Dim cycle As Single = menu("分") * 60 + menu("秒")
            addCue(list, settings, 0, start - 60, previousEnd)
            addCue(list, settings, 1, start - 30, previousEnd)
            For Each row As Integer In New Integer() {11, 3, 2}
                addCue(list, settings, row, start, previousEnd)
            Next
            For rep As Integer = 1 To menu("回数")
                If rep > 1 Then addCue(list, settings, 4, start + (rep - 1) * cycle, start)
                list.Add(New naviEvent With {.at = start + (rep - 1) * cycle, .name = "開始", .wav = "", .menu = m, .rep = rep})
            Next
            menuStart = start
            previousEnd = start + menu("回数") * cycle
            If menu IsNot running.Last Then
                addCue(list, settings, 5, previousEnd, start)
                addCue(list, settings, 6, previousEnd, start)
            End If
            start = previousEnd + breakTime
        Next
        addCue(list, settings, 7, previousEnd, menuStart)
        list.Add(New naviEvent With {.at = previousEnd, .name = "終了", .wav = "", .menu = -1})

        ' OrderBy keeps the order of cues that fall on the same second, so the end comes last.
        list = list.OrderBy(Function(cue) cue.at).ToList
        If limit > 0 AndAlso previousEnd > limit Then
            list.RemoveAll(Function(cue) cue.at >= limit)
            list.Add(New naviEvent With {.at = limit, .name = "試用終了", .wav = "", .menu = -1})
        End If
        Return list
    End Function

    Private Shared Sub addCue(ByVal list As List(Of naviEvent), ByVal settings As DataTable, ByVal row As Integer, ByVal moment As Single, ByVal earliest As Single)
        Dim at As Single = moment - settings.Rows(row)("タイミング")
        If at < earliest Then Return
        list.Add(New naviEvent With {.at = at, .name = settings.Rows(row)("名称"), .wav = settings.Rows(row)("メッセージ"), .menu = -1})
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dataOp As New dataOperates
        plan = dataOp.getXmldata(schemaPath1, actionName)
        If plan Is Nothing Then Return

        Dim limit As Single = 0
        If GetSetting(regName, "editReg", "ID", "") <> regNo Then limit = trialSeconds
        schedule = makeSchedule(plan, Form2.makemessTable, limit)
        nextEvent = 0
        watch.Start()
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim elapsed As Single = watch.Elapsed.TotalSeconds
        Do While nextEvent < schedule.Count AndAlso schedule(nextEvent).at <= elapsed
            Dim cue As naviEvent = schedule(nextEvent)
            nextEvent += 1
            Label6.Text = cue.name
            If cue.wav <> "" Then play(cue.wav)
            If cue.menu >= 0 Then showMenu(cue)
            If nextEvent = schedule.Count Then
                Timer1.Stop()
                Label1.Text = cue.name
                Label5.Text = ""
                If cue.name = "試用終了" Then
                    MessageBox.Show("試用では5分までの動作になります", nicName, MessageBoxButtons.OK, MessageBoxIcon.None)
                End If
                Return
            End If
        Loop

        ' The seconds left to the next repetition, or to the end.
        For i As Integer = nextEvent To schedule.Count - 1
            If schedule(i).menu >= 0 Or i = schedule.Count - 1 Then
                Label5.Text = Math.Ceiling(schedule(i).at - elapsed).ToString
                Exit For
            End If
        Next
    End Sub

    Private Sub showMenu(ByVal cue As naviEvent)
        Dim menu As DataRow = plan.Tables("メイン_テーブル").Rows(cue.menu)
        Dim stroke As String = ""
        For Each item As DataRow In plan.Tables("種目_テーブル").Rows
            If item("ID") = menu("種目") Then stroke = item("泳法")
        Next
        Label1.Text = "メニュー " & (cue.menu + 1) & " / " & plan.Tables("メイン_テーブル").Rows.Count & "  " & stroke
        Label2.Text = cue.rep & " / " & menu("回数") & " 回"
        Label3.Text = menu("距離") & " m  サイクル " & menu("分") & ":" & CInt(menu("秒")).ToString("00")
        Label4.Text = menu("備考").ToString
    End Sub

    ''' <summary>
    ''' Plays a WAV file on a thread of its own. A missing or unplayable file is skipped.
    ''' </summary>
    Private Sub play(ByVal wav As String)
        If Not System.IO.File.Exists(wav) Then Return
        Dim player As New System.Threading.Thread(
            Sub()
                Try
                    Using sound As New System.Media.SoundPlayer(wav)
                        sound.PlaySync()
                    End Using
                Catch ex As Exception
                End Try
            End Sub)
        player.IsBackground = True
        player.Start()
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Stop()
        watch.Stop()
    End Sub
End Class
