Imports System.IO

Public Class PlanTests

    ''' <summary>Opens Form2 on a new plan of two menus and two strokes, as a user enters them.</summary>
    Friend Shared Function NewPlan() As Form2
        Dim main As New Form2
        main.Show()
        Using New Dialogs(DialogResult.No)
            Run(main, "新規ToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        End Using
        Dim menus As DataTable = main.DataGridView1.DataSource
        menus.Rows.Add(1, 1, 2, 0, 30, 50, "キック")
        menus.Rows.Add(2, 2, 1, 1, 0, 100, "")
        Dim strokes As DataTable = main.DataGridView2.DataSource
        strokes.Rows.Add(1, "1", "フリー", "自由形")
        strokes.Rows.Add(2, "2", "バック", "背泳")
        Return main
    End Function

    Friend Shared Function Saved(ByVal main As Form2) As String
        Dim file As String = Path.Combine(Path.GetTempPath, "plan-" & Guid.NewGuid.ToString & ".xml")
        Using dialogs As New Dialogs(file)
            Run(main, "保存SToolStripMenuItem_Click", Nothing, EventArgs.Empty)
            Assert.Equal(0, dialogs.Left)
        End Using
        Return file
    End Function

    Friend Shared Function Opened(ByVal file As String) As Form2
        Dim main As New Form2
        main.Show()
        Using New Dialogs(file)
            Run(main, "開くLToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        End Using
        Return main
    End Function

    Friend Shared Function Rows(ByVal grid As DataGridView) As String()
        Return CType(grid.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(row) String.Join(",", row.ItemArray)).ToArray
    End Function

    <Fact>
    Public Sub SavedPlanOpensAgainWhole()
        Dim main As Form2 = NewPlan()
        SaveSetting(regName, "set", "timming9", "100")
        Dim file As String = Saved(main)
        SaveSetting(regName, "set", "timming9", "90")

        Dim opened As Form2 = PlanTests.Opened(file)
        Assert.Equal({"1,1,2,0,30,50,キック", "2,2,1,1,0,100,"}, Rows(opened.DataGridView1))
        Assert.Equal({"1,1,フリー,自由形", "2,2,バック,背泳"}, Rows(opened.DataGridView2))
        Assert.Equal("100", GetSetting(regName, "set", "timming9"))
        main.Close()
        opened.Close()
    End Sub

    <Fact>
    Public Sub SavingDropsMenusWithoutStrokeAndStrokesWithoutName()
        Dim main As Form2 = NewPlan()
        CType(main.DataGridView1.DataSource, DataTable).Rows.Add(3, 0, 1, 1, 0, 100, "")
        CType(main.DataGridView1.DataSource, DataTable).Rows.Add(4, 0, 1, 1, 0, 100, "")
        CType(main.DataGridView2.DataSource, DataTable).Rows.Add(3, "3", "", "")
        Dim opened As Form2 = PlanTests.Opened(Saved(main))
        Assert.Equal(2, Rows(opened.DataGridView1).Length)
        Assert.Equal(2, Rows(opened.DataGridView2).Length)
        main.Close()
        opened.Close()
    End Sub

    <Fact>
    Public Sub StrokeListSavedIsImportedIntoANewPlan()
        Dim main As Form2 = NewPlan()
        Run(main, "ToolStripMenuItem1_Click", Nothing, EventArgs.Empty)
        Dim imported As New Form2
        imported.Show()
        Using New Dialogs(DialogResult.Yes, Path.Combine(Application.StartupPath, "switch.xml"))
            Run(imported, "新規ToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.Equal({"1,1,フリー,自由形", "2,2,バック,背泳"}, Rows(imported.DataGridView2))
        Assert.Empty(Rows(imported.DataGridView1))
        main.Close()
        imported.Close()
    End Sub

    <Fact>
    Public Sub ValuesOutOfRangeAreRefusedWithTheirMessage()
        Dim main As Form2 = Opened(Saved(NewPlan()))
        Dim grid As DataGridView = main.DataGridView1
        For Each entry In {({"秒", "75", "秒数は59以下で入力ください"}), ({"分", "61", "分数は60以下で入力ください"}),
                           ({"回数", "0", "回数は1～50以下で入力ください"}), ({"距離", "1001", "距離は25～1000mで入力ください"}),
                           ({"秒", "45", Nothing})}
            Using dialogs As New Dialogs(DialogResult.OK)
                grid.CurrentCell = grid.Rows(0).Cells(entry(0))
                grid.BeginEdit(True)
                grid.EditingControl.Text = entry(1)
                grid.NotifyCurrentCellDirty(True)
                grid.CurrentCell = grid.Rows(1).Cells("備考")
                If entry(2) Is Nothing Then
                    Assert.Empty(dialogs.Seen)
                    Assert.Equal("備考", grid.CurrentCell.OwningColumn.Name)
                Else
                    Assert.Equal({entry(2)}, dialogs.Seen)
                    Assert.Equal(entry(0), grid.CurrentCell.OwningColumn.Name)
                    grid.CancelEdit()
                    grid.EndEdit()
                End If
            End Using
        Next
        main.Close()
    End Sub

    <Fact>
    Public Sub ControlPanelValuesAreStoredAndShownAgain()
        Dim main As New Form2
        Dim sound As String = Path.Combine(Application.StartupPath, "sound", "wav4.wav")
        Using New Dialogs(New Action(Of Form)(Sub(window)
                                                  Dim panel As frmMes = window
                                                  panel.NumericUpDown1.Value = 12
                                                  panel.NumericUpDown12.Value = 45
                                                  panel.TextBox1.Text = sound
                                                  panel.TextBox2.Text = "x.wav"
                                                  panel.TextBox7.Text = sound
                                                  panel.TextBox8.Text = sound
                                                  Run(panel, "Button8_Click", Nothing, EventArgs.Empty)
                                                  panel.Button17.PerformClick()
                                              End Sub))
            Run(main, "コントロールパネルCToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        End Using
        Dim shown As frmMes = Nothing
        Using New Dialogs(New Action(Of Form)(Sub(window)
                                                  shown = window
                                                  ' Browsing for the last two sounds is cancelled, and the panel closed without 保存.
                                                  Using New Dialogs(DialogResult.Cancel, DialogResult.Cancel)
                                                      shown.Button14.PerformClick()
                                                      shown.Button16.PerformClick()
                                                  End Using
                                                  shown.Button18.PerformClick()
                                              End Sub))
            Run(main, "コントロールパネルCToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.Equal({12D, 45D}, {shown.NumericUpDown1.Value, shown.NumericUpDown12.Value})
        Assert.Equal({sound, ""}, {shown.TextBox1.Text, shown.TextBox2.Text})
        Assert.Equal({sound, sound}, {GetSetting(regName, "file", "wav7"), GetSetting(regName, "file", "wav8")})
        Dim settings As DataTable = Form2.makemessTable
        Assert.Equal({sound, "12"}, {settings.Rows(0)("メッセージ"), settings.Rows(0)("タイミング").ToString})
        Assert.Equal("45", settings.Rows(10)("タイミング").ToString)
    End Sub

    <Fact>
    Public Sub VersionInformationShowsTheProgramsVersion()
        Dim main As New Form2
        Dim text As String = Nothing
        Using New Dialogs(New Action(Of Form)(Sub(window)
                                                  text = CType(window, frmRight).Label1.Text
                                                  window.Close()
                                              End Sub))
            Run(main, "バージョン情報VToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.Contains(GetType(Form2).Assembly.GetName.Version.ToString, text)
        Assert.StartsWith("サークルマネージャ", text)
    End Sub

    <Fact>
    Public Sub QuitClosesTheWindowAndKeepsItsPlace()
        Dim main As New Form2
        main.Show()
        main.Left = 123
        Run(main, "終了QToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Assert.True(main.IsDisposed)
        Assert.Equal("123", GetSetting(regName, "formpos2", "x"))
    End Sub

    <Fact>
    Public Sub StrokeDropDownShowsNamesAndStoresTheirIDs()
        Dim main As Form2 = Opened(Saved(NewPlan()))
        Dim grid As DataGridView = main.DataGridView1
        Assert.Equal({"フリー", "バック"}, {grid.Rows(0).Cells("種目").FormattedValue, grid.Rows(1).Cells("種目").FormattedValue})
        grid.CurrentCell = grid.Rows(1).Cells("種目")
        grid.BeginEdit(True)
        Dim combo As ComboBox = grid.EditingControl
        Assert.Equal("バック", combo.Text)
        combo.Text = "フリー"
        grid.EndEdit()
        Assert.Equal(1, CType(grid.DataSource, DataTable).Rows(1)("種目"))
        main.Close()
    End Sub

    <Fact>
    Public Sub ANewPlanReloadedInItsWindowKeepsTheStrokeDropDownAndSavesTheStrokePicked()
        Dim main As New Form2
        main.Show()
        Using New Dialogs(DialogResult.No)
            Run(main, "新規ToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        End Using
        CType(main.DataGridView2.DataSource, DataTable).Rows.Add(1, "1", "フリー", "自由形")
        Dim grid As DataGridView = main.DataGridView1
        ' The new row's drop-down is opened and closed, which gives Mono's grid a blank row.
        grid.CurrentCell = grid.Rows(grid.NewRowIndex).Cells("種目")
        grid.BeginEdit(True)
        grid.EndEdit()
        Run(main, "Button3_Click_1", Nothing, EventArgs.Empty)
        Assert.True(grid.Columns("種目").Visible)
        Assert.Equal(grid.ColumnCount, grid.Rows(grid.NewRowIndex).Cells.Count)
        grid.CurrentCell = grid.Rows(0).Cells("種目")
        grid.BeginEdit(True)
        grid.EditingControl.Text = "フリー"
        grid.EndEdit()
        Dim opened As Form2 = PlanTests.Opened(Saved(main))
        Assert.Equal(1, CType(opened.DataGridView1.DataSource, DataTable).Rows(0)("種目"))
        main.Close()
        opened.Close()
    End Sub

    <Fact>
    Public Sub OpeningAPlanAfterAClickOnTheNewRowOrWithADropDownOpenShowsItWhole()
        Dim file As String = Saved(NewPlan())
        Dim main As Form2 = Opened(file)
        Dim strokes As DataGridView = main.DataGridView2
        Dim cell As Drawing.Rectangle = strokes.GetCellDisplayRectangle(3, strokes.NewRowIndex, False)
        Run(strokes, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, cell.X + 5, cell.Y + 5, 0))
        main.DataGridView1.CurrentCell = main.DataGridView1.Rows(0).Cells("種目")
        main.DataGridView1.BeginEdit(True)
        Using dialogs As New Dialogs(file)
            Run(main, "開くLToolStripMenuItem_Click", Nothing, EventArgs.Empty)
            Assert.Equal(1, dialogs.Seen.Count)
        End Using
        Assert.Equal({3, 3}, {main.DataGridView1.Rows.Count, strokes.Rows.Count})
        main.Close()
    End Sub

    <Fact>
    Public Sub EnteringTheNewRowsStrokeCellOpensItsDropDown()
        Dim main As Form2 = Opened(Saved(NewPlan()))
        Dim grid As DataGridView = main.DataGridView1
        grid.CurrentCell = grid.Rows(grid.NewRowIndex).Cells("種目")
        grid.BeginEdit(True)
        Assert.IsAssignableFrom(Of ComboBox)(grid.EditingControl)
        main.Close()
    End Sub

    <Fact>
    Public Sub ANewRowGetsTheNextIDAndZeroDefaults()
        Dim main As Form2 = Opened(Saved(NewPlan()))
        Dim added As DataRowView = CType(main.DataGridView1.DataSource, DataTable).DefaultView.AddNew()
        added.EndEdit()
        Assert.Equal({3, 0, 0, 0, 0, 0}, {added("ID"), added("種目"), added("回数"), added("分"), added("秒"), added("距離")})
        main.Close()
    End Sub

    <Fact>
    Public Sub ARowDraggedDownLandsAfterTheTargetRow()
        Dim main As Form2 = Opened(Saved(NewPlan()))
        Assert.Equal(1, Run(main, "MoveDataValue", 0, 1, True))
        Assert.Equal({"2,2,1,1,0,100,", "1,1,2,0,30,50,キック"}, Rows(main.DataGridView1))
        main.Close()
    End Sub

    <Fact>
    Public Sub AboutOpensTheWebPageThroughTheBrowser()
        Assert.Equal({"http://www.swim-circle.example/swim/swim.html"}, Browsed(Sub() Run(New Form2, "サークルマネージャについてCToolStripMenuItem_Click", Nothing, EventArgs.Empty)))
    End Sub
End Class
