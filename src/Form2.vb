''' <summary>
''' Lets the user build a list of training rows in DataGridView1, whose 種目 column is a combo fed
''' from the stroke table shown in DataGridView2, move those rows by dragging, and load or save both
''' tables with a settings table as one XML data set. A drag starts on a row header in MouseDown.
''' DragOver and DragLeave keep the target row in three fields, which RowPostPaint reads to draw a
''' blue caret line, and DragDrop moves the DataTable row through DecideDropDestinationRowIndex and
''' MoveDataValue. loadFile binds fresh copies of the loaded tables and then calls controlDisplay to
''' build the combo, so the grids are bound before the combo column exists. Saving first commits
''' pending row edits, then builds the settings table with makemessTable from settings stored by
''' GetSetting, which writeReg fills from a loaded file by fixed row positions. Cell validation
''' keeps minutes, seconds, repetitions and distance in range, and DefaultValuesNeeded gives each
''' new row the next ID.
''' </summary>
Public Class Form2


    ''' <summary>
    ''' Row where the current drag began. MouseDown resets it to -1 on every press, and DragOver
    ''' selects this row on each move.
    ''' </summary>
    Private OwnBeginGrabRowIndex As Integer
    ''' <summary>
    ''' Row the caret was last drawn on, kept so DragOver can repaint the old row when the target
    ''' moves.
    ''' </summary>
    Private DropDestinationRowIndex As Integer
    ''' <summary>
    ''' True while a caret should be shown. RowPostPaint draws only when this is set, and DragLeave
    ''' and DragDrop clear it.
    ''' </summary>
    Private DropDestinationIsValid As Boolean
    ''' <summary>
    ''' When True the caret goes at the bottom edge of DropDestinationRowIndex, otherwise at its top
    ''' edge.
    ''' </summary>
    Private DropDestinationIsNextRow As Boolean

    ''' <summary>
    ''' Starts a row drag. DoDragDrop does not return until the drop ends, and the data it carries
    ''' is the source row index as a boxed Integer, which DragOver and DecideDropDestinationRowIndex
    ''' read back with GetType(Integer).
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown

        '']対象行を初期化
        OwnBeginGrabRowIndex = -1
        ' Only the left button starts a drag. The index is reset before this test, so a right
        ' press leaves no stale source row.
        If e.Button <> MouseButtons.Left Then Exit Sub

        '']ヒットテスト
        Dim ht As DataGridView.HitTestInfo
        ' MouseEventArgs already gives grid client coordinates, which is what HitTest expects.
        ht = DataGridView1.HitTest(e.X, e.Y)

        '']見出し列はチェック対象外
        ' A press below the rows or on the top-left corner hits no row, and starts no drag.
        If ht.ColumnIndex >= 0 Or ht.RowIndex < 0 Then Exit Sub

        '']開始行インデックス、掴んでドラッグする
        OwnBeginGrabRowIndex = ht.RowIndex
        ' Only a press on a row header (column index -1, row index 0 or more) gets here. Presses
        ' on cells exit above, so cell editing and selection work as usual.
        DataGridView1.DoDragDrop(OwnBeginGrabRowIndex, DragDropEffects.Move)

    End Sub

    ''' <summary>
    ''' Runs again and again while the pointer moves over the grid. It sets the allowed effect,
    ''' works out the target again and repaints only the rows whose caret changes.
    ''' </summary>
    Private Sub DataGridView1_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragOver

        '']本来のドラッグアンドドロップの可否
        If e.Data.GetDataPresent(GetType(Integer)) Then
            ' Only data carrying an Integer, as MouseDown supplies, is accepted as a move, and
            ' anything else is refused.
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If

        ' Keeps the dragged row selected during the drag, using the index that MouseDown stored.
        DataGridView1.Rows(OwnBeginGrabRowIndex).Selected = True

        ' 移動先を取得
        Dim fromRowIndex As Integer
        Dim valid As Boolean
        Dim newRowIndex As Integer
        Dim nextRow As Boolean
        ' fromRowIndex is read back from the drag data, and newRowIndex and nextRow give the
        ' caret's row and edge. valid is False when the target equals the source or the drag began
        ' on the new-row placeholder.
        valid = DecideDropDestinationRowIndex( _
                                              DataGridView1, e, fromRowIndex, newRowIndex, nextRow)

        ' 移動先が変わっていたら、新たな移動先にキャレットを描画
        Dim drawCare As Boolean = (valid <> DropDestinationIsValid)
        ' A change of row or edge matters only when the new target is valid. A change in validity
        ' alone has already set drawCare.
        If valid Then
            drawCare = drawCare _
               Or (newRowIndex <> DropDestinationRowIndex) _
                          Or (nextRow <> DropDestinationIsNextRow)
        End If

        ' InvalidateRow only queues painting, so RowPostPaint runs after the fields below are
        ' updated. The old row then repaints without a caret and the new row repaints with one.
        If drawCare Then
            ' The old row needs repainting only if a caret was drawn there.
            If DropDestinationIsValid Then
                DataGridView1.InvalidateRow(DropDestinationRowIndex)
            End If

            If valid Then
                DataGridView1.InvalidateRow(newRowIndex)
            End If
        End If

        ' 前回の状態の更新
        DropDestinationIsValid = valid
        ' Stored even when the target is invalid, so the next DragOver compares against the latest
        ' result.
        DropDestinationRowIndex = newRowIndex
        DropDestinationIsNextRow = nextRow
    End Sub
    ''' <summary>
    ''' When the pointer leaves the grid during a drag, the caret is hidden by clearing its flag and
    ''' repainting its row.
    ''' </summary>
    Private Sub DataGridView1_DragLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.DragLeave

        ' ドロップ禁止になったら、キャレット消去
        If DropDestinationIsValid Then
            ' Cleared before invalidating so the queued repaint finds no caret to draw.
            DropDestinationIsValid = False
            DataGridView1.InvalidateRow(DropDestinationRowIndex)
        End If
    End Sub
    ''' <summary>
    ''' Completes the move. It works out the target again from the drop point, moves the DataTable
    ''' row and puts the current cell on the moved row.
    ''' </summary>
    Private Sub DataGridView1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragDrop

        ' 移動先を取得
        Dim newRowIndex As Integer
        Dim nextRow As Boolean
        Dim fromRowIndex As Integer
        ' A drop onto the source row itself, or from the new-row placeholder, makes the function
        ' return False, and nothing is moved.
        If Not DecideDropDestinationRowIndex( _
                                             DataGridView1, e, fromRowIndex, newRowIndex, nextRow) Then Exit Sub

        ' Cleared before the move so the full repaint below draws no caret.
        DropDestinationIsValid = False

        ' MoveDataValue returns the row's index after removal and insertion, and that index
        ' replaces the caret target. Example: moving row 3 up onto row 1 gives target 1 and
        ' nextRow False, so the row ends at index 1, just above the former row 1.
        newRowIndex = MoveDataValue(fromRowIndex, newRowIndex, nextRow)

        ' Keeps the current column and moves the current cell to the moved row's new index.
        DataGridView1.CurrentCell = DataGridView1( _
                                    DataGridView1.CurrentCell.ColumnIndex, newRowIndex)

        ' Repaints the whole grid so no caret from the last DragOver remains.
        DataGridView1.Invalidate() ' 再描画
    End Sub
    Private Sub DataGridView1_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint
        '']キャレットの描画
        If DropDestinationIsValid And e.RowIndex = DropDestinationRowIndex Then
            Using pn As Pen = New System.Drawing.Pen(Color.Blue, 2)
                ' The line sits 2 pixels inside the row, at the top when the drop lands before the
                ' row and at the bottom when it lands after. For a row at Y 100 with height 22
                ' that gives y 102 or y 120.
                Dim y As Integer = _
                     IIf(DropDestinationIsNextRow = False, _
                         e.RowBounds.Y + 2, e.RowBounds.Bottom - 2)
                e.Graphics.DrawLine(pn, _
                                    e.RowBounds.X, y, e.RowBounds.X + 50, y)
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Works out the drag's source row (kara), target row (made) and whether the caret and the
    ''' insert go after the target (tugi). Returns True only when target and source differ.
    ''' </summary>
    Private Function DecideDropDestinationRowIndex( _
          ByVal grid As DataGridView, _
          ByVal e As System.Windows.Forms.DragEventArgs, _
          ByRef kara As Integer, _
          ByRef made As Integer, _
          ByRef tugi As Boolean) _
                                   As Boolean

        '']はじめにクライアント座標に変換
        kara = e.Data.GetData(GetType(Integer))

        ' A drag begun from the grid's new-row placeholder is refused, since that row has no
        ' DataTable row behind it. NewRowIndex is -1 when the grid shows no such row, so the first
        ' test keeps -1 from matching.
        If grid.NewRowIndex <> -1 And grid.NewRowIndex = kara Then
            made = 0
            tugi = False
            Return False
        End If


        Dim gridpt As Point = grid.PointToClient(New Point(e.X, e.Y))

        ' Fixing X at 1 tests the far left of the grid, so the target depends only on the
        ' pointer's height, and a drop over any column picks the same row.
        gridpt.X = 1

        '']ヒットテストを行う、間の罫線は、ヒットするように、行の半分まで、
        '']見出し列は無視
        Dim ht As DataGridView.HitTestInfo = grid.HitTest(gridpt.X, gridpt.Y)

        '']クリックした行が降ってこれる場合のみ、インデックスを返す
        '']初期化する
        made = ht.RowIndex
        ' -1 means the point hit no row. A point in the column header band targets the first
        ' displayed row, and any other point (below the last row) targets the last row.
        If made = -1 Then
            Dim infow As Integer
            ' The header band height plus one is the cut-off. With visible headers 23 pixels high,
            ' y 10 targets the first displayed row, while y 400 below the rows targets the last
            ' row.
            infow = CInt(IIf(grid.ColumnHeadersVisible, grid.ColumnHeadersHeight, 0))
            infow = infow + 1
            If infow > gridpt.Y Then
                made = grid.FirstDisplayedCell.RowIndex
            Else
                made = grid.Rows.Count - 1
            End If


        End If
        If CInt(tugi) = grid.NewRowIndex Then
            made = made - made
        End If

        ' tugi is True when the target lies below the source, so the caret and the insert go after
        ' the target row. A move upward puts them before it.
        tugi = made > kara

        ' Equal source and target means no move, and DragOver then shows no caret.
        Return kara <> made
    End Function
    ''' <summary>
    ''' Moves one DataTable row from kara to a place given by made and tugi, and returns where it
    ''' ended up. A new row is filled with the old row's values before the old row is removed, so
    ''' every column value is carried over.
    ''' </summary>
    Private Function MoveDataValue(ByVal kara As Integer, ByVal made As Integer, ByVal tugi As Boolean) As Integer

        ' DataGridView1 must be bound directly to a DataTable, because the conversion fails for
        ' any other data source.
        Dim dtblLocal As DataTable = DataGridView1.DataSource
        Dim value As Object() = dtblLocal.Rows(kara).ItemArray

        Dim row = dtblLocal.NewRow
        row.ItemArray = value

        ' Removing first shifts every later index down by one, and the next step allows for that.
        dtblLocal.Rows.RemoveAt(kara)

        ' A target below the source moved up by one with the removal. For example, source 1 and
        ' target 3 become target 2.
        If made > kara Then
            made = made - 1
        End If
        ' Dropping after the target adds one, so in that example the row is inserted at 3, just
        ' below the former row 3.
        If tugi Then
            made = made + 1
        End If
        ' InsertAt accepts an index up to Rows.Count, which appends. A larger index goes through
        ' Add, so the row is still appended.
        If made <= dtblLocal.Rows.Count Then
            dtblLocal.Rows.InsertAt(row, made)
        Else
            dtblLocal.Rows.Add(row)
        End If

        ' IndexOf gives the final position, which DragDrop uses for the current cell.
        Return dtblLocal.Rows.IndexOf(row)

    End Function

    ''' <summary>
    ''' Builds the settings table from stored settings: twelve rows with IDs and positions 1 to 12,
    ''' each holding a name, a sound file path and a timing value. writeReg reads the same rows back
    ''' by position, so the row order here and there must match.
    ''' </summary>
    Friend Shared Function makemessTable() As DataTable
        ' The message column takes the file settings in the order wav1, wav2, wav7, wav8, then
        ' wav3 to wav6, which follows the row order below rather than the key numbers.
        Dim mes1 As String = GetSetting(regName, "file", "wav1", wav1Defolt)
        Dim mes2 As String = GetSetting(regName, "file", "wav2", wav2Defolt)
        Dim mes3 As String = GetSetting(regName, "file", "wav7", wav7Defolt)
        Dim mes4 As String = GetSetting(regName, "file", "wav8", wav8Defolt)

        Dim mes5 As String = GetSetting(regName, "file", "wav3", wav3Defolt)
        Dim mes6 As String = GetSetting(regName, "file", "wav4", wav4Defolt)
        Dim mes7 As String = GetSetting(regName, "file", "wav5", wav5Defolt)
        Dim mes8 As String = GetSetting(regName, "file", "wav6", wav6Defolt)


        ' Stored settings come back as strings and are converted to Single by late binding, so a
        ' stored value that is not a number throws here.
        Dim tmn1 As Single = GetSetting(regName, "set", "timming1", timming1Defolt)
        Dim tmn2 As Single = GetSetting(regName, "set", "timming2", timming2Defolt)
        Dim tmn7 As Single = GetSetting(regName, "set", "timming7", timming7Defolt)
        Dim tmn8 As Single = GetSetting(regName, "set", "timming8", timming8Defolt)

        Dim tmn3 As Single = GetSetting(regName, "set", "timming3", timming3Defolt)
        Dim tmn4 As Single = GetSetting(regName, "set", "timming4", timming4Defolt)
        Dim tmn5 As Single = GetSetting(regName, "set", "timming5", timming5Defolt)
        Dim tmn6 As Single = GetSetting(regName, "set", "timming6", timming6Defolt)
        Dim tmn9 As Single = GetSetting(regName, "set", "timming9", timming9Defolt)

        ' Minutes and seconds are stored as separate settings and are written below as separate
        ' rows, 10 and 11.
        Dim tmn10_m As Integer = GetSetting(regName, "set", "timming10_m", timming10_mDefolt)
        Dim tmn10_s As Integer = GetSetting(regName, "set", "timming10_s", timming10_sDefolt)
        Dim tmn10 As Single = tmn10_m * 60 + tmn10_s
        Dim tmn11 As Single = GetSetting(regName, "set", "timming11", timming11Defolt)

        Dim makeTable As DataTable
        Dim row As DataRow

        makeTable = New DataTable
        Dim column As DataColumn
        ' ID is the primary key, so each ID below must be distinct or Rows.Add throws.
        column = makeTable.Columns.Add("ID", Type.GetType("System.Int32"))

        makeTable.Columns.Add("インデックス", Type.GetType("System.Int32"))
        makeTable.Columns.Add("名称", Type.GetType("System.String"))
        makeTable.Columns.Add("メッセージ", Type.GetType("System.String"))
        makeTable.Columns.Add("タイミング", Type.GetType("System.Single"))
        makeTable.Columns.Add("備考", Type.GetType("System.String"))
        makeTable.PrimaryKey = New DataColumn() {column}

        row = makeTable.NewRow()
        row.Item("ID") = 1
        row.Item("インデックス") = 1
        row.Item("名称") = "メニュー開始1分前"
        row.Item("メッセージ") = mes1
        row.Item("タイミング") = tmn1
        row.Item("備考") = ""
        makeTable.Rows.Add(row)

        row = makeTable.NewRow()
        row.Item("ID") = 2
        row.Item("インデックス") = 2
        row.Item("名称") = "メニュー開始30秒前"
        row.Item("メッセージ") = mes2
        row.Item("タイミング") = tmn2
        row.Item("備考") = ""
        makeTable.Rows.Add(row)

        row = makeTable.NewRow()
        row.Item("ID") = 3
        row.Item("インデックス") = 3
        row.Item("名称") = "メニュー開始前カウントダウン"
        row.Item("メッセージ") = mes3
        row.Item("タイミング") = tmn7
        row.Item("備考") = ""
        makeTable.Rows.Add(row)

        row = makeTable.NewRow()
        row.Item("ID") = 4
        row.Item("インデックス") = 4
        row.Item("名称") = "メニュー開始メッセージ"
        row.Item("メッセージ") = mes4
        row.Item("タイミング") = tmn8
        row.Item("備考") = ""
        makeTable.Rows.Add(row)

        row = makeTable.NewRow()
        row.Item("ID") = 5
        row.Item("インデックス") = 5
        row.Item("名称") = "メニュー開始カウントダウン"
        row.Item("メッセージ") = mes5
        row.Item("タイミング") = tmn3
        row.Item("備考") = ""
        makeTable.Rows.Add(row)

        row = makeTable.NewRow()
        row.Item("ID") = 6
        row.Item("インデックス") = 6
        row.Item("名称") = "セット間開始メッセージ"
        row.Item("メッセージ") = mes6
        row.Item("タイミング") = tmn4
        row.Item("備考") = ""
        makeTable.Rows.Add(row)

        row = makeTable.NewRow()
        row.Item("ID") = 7
        row.Item("インデックス") = 7
        row.Item("名称") = "セット間開始カウントダウン"
        row.Item("メッセージ") = mes7
        row.Item("タイミング") = tmn5
        row.Item("備考") = ""
        makeTable.Rows.Add(row)

        row = makeTable.NewRow()
        row.Item("ID") = 8
        row.Item("インデックス") = 8
        row.Item("名称") = "終了メッセージ"
        row.Item("メッセージ") = mes8
        row.Item("タイミング") = tmn6
        row.Item("備考") = ""
        makeTable.Rows.Add(row)

        ' The last four rows carry only a timing value and an empty message.
        row = makeTable.NewRow()
        row.Item("ID") = 9
        row.Item("インデックス") = 9
        row.Item("名称") = "メニュー開始前時間時間"
        row.Item("メッセージ") = ""
        row.Item("タイミング") = tmn9
        row.Item("備考") = ""
        makeTable.Rows.Add(row)

        row = makeTable.NewRow()
        row.Item("ID") = 10
        row.Item("インデックス") = 10
        row.Item("名称") = "セット間時間分"
        row.Item("メッセージ") = ""
        row.Item("タイミング") = tmn10_m
        row.Item("備考") = ""
        makeTable.Rows.Add(row)

        row = makeTable.NewRow()
        row.Item("ID") = 11
        row.Item("インデックス") = 11
        row.Item("名称") = "セット間時間秒"
        row.Item("メッセージ") = ""
        row.Item("タイミング") = tmn10_s
        row.Item("備考") = ""
        makeTable.Rows.Add(row)

        row = makeTable.NewRow()
        row.Item("ID") = 12
        row.Item("インデックス") = 12
        row.Item("名称") = "メニュー開始マーカーのタイミング"
        row.Item("メッセージ") = ""
        row.Item("タイミング") = tmn11
        row.Item("備考") = ""
        makeTable.Rows.Add(row)

        ' Returns a copy, which callers rename to 設定_テーブル and add to their own DataSet.
        Return makeTable.Copy

    End Function

    Private Sub makeinitTable()
        ' Lays out the main table and the stroke table inside one DataSet. The main table's 種目
        ' column holds an ID from the stroke table, as the printing code looks it up.
        Dim dSet As New DataSet("サークル管理")

        Dim dTbl As DataTable
        dTbl = dSet.Tables.Add("メイン_テーブル")

        Dim column As DataColumn
        column = dTbl.Columns.Add("ID", Type.GetType("System.Int32"))

        dTbl.Columns.Add("種目", Type.GetType("System.Int32"))
        dTbl.Columns.Add("回数", Type.GetType("System.Int32"))
        dTbl.Columns.Add("分", Type.GetType("System.Int32"))
        dTbl.Columns.Add("秒", Type.GetType("System.Int32"))
        dTbl.Columns.Add("距離", Type.GetType("System.Int32"))
        dTbl.Columns.Add("備考", Type.GetType("System.String"))

        dTbl.PrimaryKey = New DataColumn() {column}

        Dim dTbl2 As DataTable
        dTbl2 = dSet.Tables.Add("種目_テーブル")

        column = dTbl2.Columns.Add("ID", Type.GetType("System.Int32"))
        dTbl2.Columns.Add("インデックス", Type.GetType("System.String"))
        dTbl2.Columns.Add("泳法", Type.GetType("System.String"))
        dTbl2.Columns.Add("説明", Type.GetType("System.String"))
        dTbl2.PrimaryKey = New DataColumn() {column}

        Dim row As DataRow
        row = dTbl2.NewRow()
        row.Item("ID") = 1
        row.Item("インデックス") = 1
        row.Item("呼称") = "バタフライ"
        row.Item("読み") = "バタフライ"
        row.Item("説明") = "バタフライ"
        dTbl2.Rows.Add(row)

        row = dTbl2.NewRow()
        row.Item("ID") = 2
        row.Item("インデックス") = 2
        row.Item("呼称") = "バック"
        row.Item("読み") = "バック"
        row.Item("説明") = "背泳"
        dTbl2.Rows.Add(row)

        row = dTbl2.NewRow()
        row.Item("ID") = 3
        row.Item("インデックス") = 3
        row.Item("呼称") = "ブレスト"
        row.Item("読み") = "ブレスト"
        row.Item("説明") = "平泳ぎ"
        dTbl2.Rows.Add(row)

        row = dTbl2.NewRow()
        row.Item("ID") = 4
        row.Item("インデックス") = 4
        row.Item("呼称") = "フリー"
        row.Item("読み") = "フリー"
        row.Item("説明") = "自由形"
        dTbl2.Rows.Add(row)

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim exdir As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory) + "\"
        Dim ds As DataSet
        ds.ReadXmlSchema(exdir & "XMLSchema.xml")
        ds.ReadXml(exdir & "XMLData.xml")

        Dim dTbl2 As DataTable
        DataGridView1.DataSource = ds.Tables("種目_テーブル")
        Dim row As DataRow

        Dim column As DataColumn

    End Sub
    Private Sub makeMain()
        Dim ds As DataSet
        Dim dTbl As DataTable
        Dim row As DataRow

        row = dTbl.NewRow()
        row.Item("ID") = 1
        row.Item("種目") = 2
        row.Item("回数") = 10
        row.Item("時間") = 0
        row.Item("分") = 2
        row.Item("秒") = 20
        row.Item("距離") = 100
        row.Item("備考") = ""
        dTbl.Rows.Add(row)

        DataGridView2.DataSource = dTbl

        Dim exdir As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory) + "\"
        ds.WriteXml(exdir & "XMLData.xml")

        Dim fName2 As String = System.IO.Path.ChangeExtension("XMLData.xml", "xmls")
        ds.WriteXmlSchema(exdir & fName2)

    End Sub

    ''' <summary>
    ''' Loads a data set file and binds its tables. loadMode keeps the main table's rows. When
    ''' loadMode is False, impMode decides whether the stroke table's rows are kept, and with both
    ''' False only the columns remain, which gives an empty program. The settings table goes to
    ''' stored settings only when loadMode is True.
    ''' </summary>
    Private Sub loadFile(ByVal loadMode As Boolean, ByVal impMode As Boolean, ByVal fileName As String)
        '----------------------------------ファイルが読込まれたとき
        '----------------------------------新規作成、または読込み中
        '----------------------------------したファイルですが、読込む内容が
        '----------------------------------違う
        Dim dSet As New DataSet
        Dim dataOp As New dataOperates
        ' Copy gives this method its own data set to take tables from.
        dSet = dataOp.getXmldata(schemaPath1, fileName).Copy

        Dim arList As New ArrayList
        arList.Add("ID ASC")

        Dim shList As New ArrayList
        shList.Add("種目_テーブル")

        Dim sortSet As DataSet = dataOp.soatedSet(dSet, arList, shList).Copy
        Dim dSet2 As DataSet = sortSet.Clone
        dSet2 = sortSet.Copy
        Dim sKey As Object = dSet.DataSetName

        Dim dTbl1 As DataTable
        Dim dTbl1Copy As DataTable
        Dim dTbl2 As DataTable
        Dim dTbl2Copy As DataTable
        Dim dTbl3 As DataTable

        ' Each table is copied again so that the grids edit tables apart from the loaded set.
        dTbl1 = dSet2.Tables.Item("メイン_テーブル").Copy
        If loadMode Then
            dTbl1Copy = dTbl1.Clone
            dTbl1Copy = dTbl1.Copy
        Else
            dTbl1Copy = dTbl1.Clone
        End If

        ' An edit left open would be committed into the columns of the next table. Mono's grid also
        ' keeps its flag for a new row being entered (new_row_editing) across a new data source,
        ' and then makes no new row and shows the last row as the new one. No public member clears
        ' it without entering the new row again, so it is cleared here.
        Dim newRowEditing As System.Reflection.FieldInfo = GetType(DataGridView).GetField("new_row_editing", _
            System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance)
        For Each grid As DataGridView In New DataGridView() {DataGridView1, DataGridView2}
            grid.CancelEdit()
            If newRowEditing IsNot Nothing Then newRowEditing.SetValue(grid, False)
        Next

        ' The 種目 combo of an earlier load is not generated from the table, so rebinding keeps it.
        ' Mono's grid keeps its new row through the column changes and leaves it a cell short, so
        ' the new row is dropped until the combo is made.
        DataGridView1.AllowUserToAddRows = False
        ' Removing the old combo lets controlDisplay add a fresh one built from the newly loaded
        ' file.
        If DataGridView1.Columns.Contains("種目") Then DataGridView1.Columns.Remove("種目")
        DataGridView1.DataSource = dTbl1Copy

        ' EndEdit can throw if a cell value does not convert, and any such error is ignored so
        ' loading goes on.
        Try
            DataGridView1.EndEdit()
        Catch ex As Exception
        End Try

        dTbl2 = dSet2.Tables("種目_テーブル").Copy

        If loadMode = True Then
            dTbl2Copy = dTbl2.Copy
        ElseIf loadMode = False And impMode = True Then
            dTbl2Copy = dTbl2.Copy
        ElseIf loadMode = False And impMode = False Then
            dTbl2Copy = dTbl2.Clone
        End If
        ' controlDisplay builds the 種目 combo from the stroke table that getXmltable returns for
        ' fileName, not from DataGridView2.
        DataGridView2.DataSource = dTbl2Copy
        Call controlDisplay(fileName)
        ' Turned back on only once the combo column exists, so the new row gets a cell for every
        ' column.
        DataGridView1.AllowUserToAddRows = True

        ' The file must contain 設定_テーブル, because writeReg reads its twelve rows by position.
        dTbl3 = dSet2.Tables("設定_テーブル").Copy

        If loadMode Then
            Call writeReg(dTbl3)
        End If

        ' Sorting is turned off because a sorted view would make the grid row indexes used by drag
        ' and drop differ from DataTable positions.
        For Each DataGridViewColumn As DataGridViewColumn In DataGridView1.Columns
            DataGridViewColumn.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' AllowDrop lets the grid raise DragOver and DragDrop for row moves.
        DataGridView1.AllowDrop = True
    End Sub

    ''' <summary>
    ''' Copies the settings table into stored settings by fixed row position. Column 4 holds the
    ''' timing and column 3 the sound file path, and a path whose file does not exist is replaced by
    ''' that sound's default. The table needs at least twelve rows.
    ''' </summary>
    Private Sub writeReg(ByVal readTable As DataTable)

        ' Row positions follow makemessTable's order, so rows 2 and 3 feed timming7 and timming8,
        ' and rows 4 to 7 feed timming3 to timming6.
        SaveSetting(regName, "set", "timming1", readTable.Rows(0).Item(4))
        SaveSetting(regName, "set", "timming2", readTable.Rows(1).Item(4))
        SaveSetting(regName, "set", "timming3", readTable.Rows(4).Item(4))
        SaveSetting(regName, "set", "timming4", readTable.Rows(5).Item(4))
        SaveSetting(regName, "set", "timming5", readTable.Rows(6).Item(4))
        SaveSetting(regName, "set", "timming6", readTable.Rows(7).Item(4))
        SaveSetting(regName, "set", "timming7", readTable.Rows(2).Item(4))
        SaveSetting(regName, "set", "timming8", readTable.Rows(3).Item(4))

        SaveSetting(regName, "set", "timming9", readTable.Rows(8).Item(4))
        SaveSetting(regName, "set", "timming10_m", readTable.Rows(9).Item(4))
        SaveSetting(regName, "set", "timming10_s", readTable.Rows(10).Item(4))
        SaveSetting(regName, "set", "timming11", readTable.Rows(11).Item(4))


        Dim wFile As String

        wFile = readTable.Rows(0).Item(3)
        ' File.Exists returns False for an empty or missing path, so such a row falls back to the
        ' default sound.
        If Not System.IO.File.Exists(wFile) Then wFile = wav1Defolt
        SaveSetting(regName, "file", "wav1", wFile)

        wFile = readTable.Rows(1).Item(3)
        If Not System.IO.File.Exists(wFile) Then wFile = wav2Defolt
        SaveSetting(regName, "file", "wav2", wFile)

        wFile = readTable.Rows(4).Item(3)
        If Not System.IO.File.Exists(wFile) Then wFile = wav3Defolt
        SaveSetting(regName, "file", "wav3", wFile)

        wFile = readTable.Rows(5).Item(3)
        If Not System.IO.File.Exists(wFile) Then wFile = wav4Defolt
        SaveSetting(regName, "file", "wav4", wFile)

        wFile = readTable.Rows(6).Item(3)
        If Not System.IO.File.Exists(wFile) Then wFile = wav5Defolt
        SaveSetting(regName, "file", "wav5", wFile)

        wFile = readTable.Rows(7).Item(3)
        If Not System.IO.File.Exists(wFile) Then wFile = wav6Defolt
        SaveSetting(regName, "file", "wav6", wFile)

        wFile = readTable.Rows(2).Item(3)
        If Not System.IO.File.Exists(wFile) Then wFile = wav7Defolt
        SaveSetting(regName, "file", "wav7", wFile)

        wFile = readTable.Rows(3).Item(3)
        If Not System.IO.File.Exists(wFile) Then wFile = wav8Defolt
        SaveSetting(regName, "file", "wav8", wFile)
    End Sub
    ''' <summary>
    ''' Asks whether to import a stroke table. Yes binds the chosen file's stroke table, and No
    ''' reads with an empty file name. Returns False after No, and returns True at once, binding
    ''' nothing, when the file choice is cancelled.
    ''' </summary>
    Private Function newFile() As Boolean
        Dim impFlg As Boolean = True
        Dim es As DialogResult = MessageBox.Show("種目テーブルを取得しますか？", "インポート", _
            MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

        Dim dataOp As New dataOperates
        Dim fileName As String = ""

        If es = System.Windows.Forms.DialogResult.Yes Then

            Dim arList As New ArrayList
            arList.Add("XMLファイル/xml")
            arList.Add("すべてのファイル/*")
            Dim impFile As String = dataOp.getfileName(arList, Application.StartupPath & "\")
            If impFile = "" Then
                Return impFlg
            Else
                fileName = impFile
            End If

        ElseIf es = System.Windows.Forms.DialogResult.No Then
            'Noボタンがクリックされたとき
            Console.WriteLine("「いいえ」が選択されました")
            impFlg = False
            fileName = ""

        End If

        Dim dSet As New DataSet
        dSet = dataOp.getXmldata(schemaPath1, fileName).Copy
        Dim dTbl As DataTable
        ' Clone keeps only the main table's columns, so the program starts with no rows.
        dTbl = dSet.Tables.Item("メイン_テーブル").Clone

        DataGridView1.DataSource = dTbl

        Try
            DataGridView1.EndEdit()
        Catch ex As Exception
        End Try

        DataGridView2.DataSource = dSet.Tables("種目_テーブル")
        Call controlDisplay("")

        For Each DataGridViewColumn As DataGridViewColumn In DataGridView1.Columns
            DataGridViewColumn.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        DataGridView1.AllowDrop = True
        Return impFlg
    End Function
    ''' <summary>
    ''' Picks a file and loads it in full, keeping both tables and writing its settings.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim arList As New ArrayList
        arList.Add("XMLファイル/xml")
        arList.Add("すべてのファイル/*")
        Dim dataOp As New dataOperates
        Dim impFile As String = dataOp.getfileName(arList, Application.StartupPath & "\")
        If impFile = "" Then
            Exit Sub
        End If

        Call loadFile(True, True, impFile)

    End Sub
    ''' <summary>
    ''' Reads the stroke table for fileName and has createCombo put the 種目 combo into DataGridView1.
    ''' It then shortens every header to three characters plus "..." and keeps the full text as the
    ''' tooltip. Returns False, since sflag is 0.
    ''' </summary>
    Private Function controlDisplay(ByVal fileName As String) As Boolean
        Dim targName As String = "種目"
        ''----データテーブルの取得

        Dim tName As New ArrayList
        Dim orName As ArrayList = New ArrayList
        tName.Add("種目_テーブル")
        Dim hName As String = "インデックス"
        orName.Add("ID ASC")

        Dim dataOp As New dataOperates
        Dim ds As DataSet = dataOp.getXmltable(orName, tName, fileName, schemaPath1, True)
        Dim sflag As Integer = 0        ''0昇順 1降順
        Dim col As Integer = 2           ''列
        Dim wid As Integer = 120        ''幅
        dataOp.createCombo(DataGridView1, ds.Tables(tName(0)), wid, targName, sflag, col, 2)

        sflag = 0
        With DataGridView1

            For cnt As Integer = 0 To DataGridView1.Columns.Count - 1
                ' The tooltip is set before shortening, so it keeps the full header text. Headers
                ' of three characters or fewer stay as they are: 距離 is kept, while インデックス becomes
                ' インデ....
                DataGridView1.Columns.Item(cnt).ToolTipText = .Columns.Item(cnt).HeaderCell.Value
                If .Columns.Item(cnt).HeaderCell.Value.ToString.Length > 3 Then
                    .Columns.Item(cnt).HeaderCell.Value = .Columns.Item(cnt).HeaderCell.Value.ToString.Substring(0, 3) & "..."
                End If

            Next cnt
        End With
        Return sflag
    End Function

    ''' <summary>
    ''' When the 種目 combo starts editing, its editing control is kept in dataGridViewComboBox and
    ''' its SelectedIndexChanged is hooked. CellEndEdit unhooks it.
    ''' </summary>
    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        '']編集中にコントロールが表示された時に発生するイベント
        If TypeOf e.Control Is DataGridViewComboBoxEditingControl Then
            Dim dgv As DataGridView = CType(sender, DataGridView)

            '']編集中のコントロールがComboBoxだった時
            If dgv.CurrentCell.OwningColumn.Name = "種目" Then
                '']特定のセルの時
                dataGridViewComboBox = CType(e.Control, DataGridViewComboBoxEditingControl)

                ' The grid reuses its editing control, so without the RemoveHandler in CellEndEdit
                ' each edit would add one more handler to the same control.
                AddHandler dataGridViewComboBox.SelectedIndexChanged, AddressOf dataGridViewComboBox_SelectedIndexChanged

            End If
        End If
    End Sub
    'フィールドにComboBoxEditingControlを格納する変数を追加
    Private dataGridViewComboBox As DataGridViewComboBoxEditingControl = Nothing

    '']セル編集が終了した時に発生するイベント
    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        ' Unhooks and forgets the combo whenever any cell edit ends, so the next
        ' EditingControlShowing adds exactly one handler.
        If Not dataGridViewComboBox Is Nothing Then

            RemoveHandler dataGridViewComboBox.SelectedIndexChanged, AddressOf dataGridViewComboBox_SelectedIndexChanged
            dataGridViewComboBox = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Writes the chosen stroke to the console.
    ''' </summary>
    Private Sub dataGridViewComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim cmb = CType(sender, DataGridViewComboBoxEditingControl)

        Console.WriteLine(cmb.SelectedItem)

        Dim itemstr
        If cmb.SelectedIndex = 0 Then
            itemstr = cmb.Items.Count
            itemstr = cmb.Items(cmb.Items.Count - 1).ToString
        ElseIf cmb.SelectedIndex = 1 Then
            itemstr = cmb.SelectedItem
        End If
    End Sub


    ''' <summary>
    ''' Commits pending row edits, checks that both grids are bound to tables, and writes them under
    ''' fixed names to the file named by actionName. Returns False and writes nothing when either
    ''' grid has no table.
    ''' </summary>
    Private Function makeDataset() As Boolean
        Dim exdir As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory) + "\"

        Dim flag As Boolean = True
        '-----------------------------------------------------
        '---------未保存のデータがある場合、現在の編集データを反映させる
        '-----------------------------------------------------
        Try
            ' DataBoundItem is the current row's DataRowView, and EndEdit pushes its pending
            ' values into the DataTable. With no current row the call throws, and the empty Catch
            ' skips it.
            Dim rv As DataRowView = _
                    DataGridView1.CurrentRow.DataBoundItem
            rv.EndEdit()
        Catch ex As Exception
        End Try
        '-----------------------------------------------------
        '-------種目データがある場合、現在の編集データを反映させる
        '-----------------------------------------------------
        Try
            Dim irv As DataRowView = _
                    DataGridView2.CurrentRow.DataBoundItem
            irv.EndEdit()

            Dim mrv As DataRowView = _
                    DataGridView1.CurrentRow.DataBoundItem
            mrv.EndEdit()
        Catch ex As Exception
        End Try

        Dim mainTable As DataTable = DataGridView1.DataSource
        Dim itemTable As DataTable = DataGridView2.DataSource

        If mainTable Is Nothing Or itemTable Is Nothing Then Return False

        ' Renaming the bound tables gives the written XML the table names that loadFile looks up.
        mainTable.TableName = "メイン_テーブル"
        itemTable.TableName = "種目_テーブル"

        Dim dSet As New DataSet("サークル管理")
        Dim dTbl1 As DataTable
        Dim dTbl2 As DataTable


        ' Copies are added because a DataTable can belong to only one DataSet at a time.
        dTbl1 = mainTable.Clone
        dTbl1 = mainTable.Copy

        dTbl2 = itemTable.Clone
        dTbl2 = itemTable.Copy

        dSet.Tables.Add(dTbl1)
        dSet.Tables.Add(dTbl2)


        Dim arList As New ArrayList
        arList.Add("XMLファイル/xml")
        arList.Add("すべてのファイル/*")

        Dim dataOp As New dataOperates
        dSet.WriteXml(actionName)
        Return flag
    End Function

    ''' <summary>
    ''' Commits pending edits and drops blank rows. It then asks for a file name and writes the
    ''' main, stroke and settings tables as one XML data set.
    ''' </summary>
    Private Sub dataSave()
        Dim exdir As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory) + "\"

        Try
            Dim rv As DataRowView = DataGridView1.CurrentRow.DataBoundItem
            rv.EndEdit()
        Catch ex As Exception
        End Try

        Try
            Dim irv As DataRowView = _
                    DataGridView1.CurrentRow.DataBoundItem
            irv.EndEdit()
        Catch ex As Exception
        End Try
        Try
            Dim irv As DataRowView = _
                    DataGridView2.CurrentRow.DataBoundItem
            irv.EndEdit()
        Catch ex As Exception
        End Try

        Dim mainTable As DataTable = DataGridView1.DataSource
        Dim itemTable As DataTable = DataGridView2.DataSource


        If mainTable Is Nothing Or itemTable Is Nothing Then Return


        ' Under Mono a grid adds its pending new row to the table when the table changes.
        DataGridView1.AllowUserToAddRows = False
        DataGridView2.AllowUserToAddRows = False
        Dim i As Integer
        For i = mainTable.Rows.Count - 1 To 0 Step -1
            ' A main row whose column 1 (種目) is 0, the value DefaultValuesNeeded gives a new row,
            ' counts as blank.
            If mainTable.Rows(i).Item(1) = 0 Then
                ' Delete removes a row added since the last save at once, so the loop runs from
                ' the last row down. AcceptChanges then removes the rows it only marked.
                mainTable.Rows(i).Delete()
            End If
        Next
        mainTable.AcceptChanges()

        For i = itemTable.Rows.Count - 1 To 0 Step -1
            ' A stroke row whose column 2 (泳法) is empty counts as blank.
            If itemTable.Rows(i).Item(2) = "" Then
                itemTable.Rows(i).Delete()
            End If
        Next
        itemTable.AcceptChanges()
        DataGridView1.AllowUserToAddRows = True
        DataGridView2.AllowUserToAddRows = True

        mainTable.TableName = "メイン_テーブル"
        itemTable.TableName = "種目_テーブル"

        Dim dSet As New DataSet("サークル管理")
        Dim dTbl1 As DataTable
        Dim dTbl2 As DataTable
        Dim dTbl3 As DataTable

        dTbl1 = mainTable.Clone
        dTbl1 = mainTable.Copy

        dTbl2 = itemTable.Clone
        dTbl2 = itemTable.Copy

        ' Each makemessTable call reads the stored settings again, so the saved settings are those
        ' stored now, which writeReg last updated when a file was loaded.
        dTbl3 = makemessTable.Clone
        dTbl3 = makemessTable.Copy
        dTbl3.TableName = "設定_テーブル"

        dSet.Tables.Add(dTbl1)
        dSet.Tables.Add(dTbl2)
        dSet.Tables.Add(dTbl3)

        Dim arList As New ArrayList
        arList.Add("XMLファイル/xml")
        arList.Add("すべてのファイル/*")

        Dim dataOp As New dataOperates
        Dim fName As String = Application.StartupPath & "\"
        ' An empty name from saveFile is treated as no file chosen, and nothing is written.
        Dim saveName As String = dataOp.saveFile(arList, "無題", fName)
        If saveName = "" Then
            MessageBox.Show("保存するファイル名を指定ください", "保存できません", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' WriteXml with no mode writes the data without an inline schema.
        dSet.WriteXml(saveName)

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call dataSave()
    End Sub

    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' A minimized form stands off screen, so the bounds it had before are stored.
        Dim place As Rectangle = IIf(Me.WindowState = FormWindowState.Minimized, Me.RestoreBounds, Me.Bounds)
        ' Stored under formpos2 and read back by Form2_Load.
        SaveSetting(regName, "formpos2", "x", place.Left)
        SaveSetting(regName, "formpos2", "y", place.Top)
        SaveSetting(regName, "formpos2", "w", place.Width)
        SaveSetting(regName, "formpos2", "h", place.Height)
    End Sub

    ''' <summary>
    ''' Splits the form: DataGridView1 takes half the height, and DataGridView2 fills the rest below
    ''' a 40-pixel gap, with Button3 and Label2 following it. For a form 600 high with DataGridView1
    ''' at top 30, DataGridView1 is 300 high, and DataGridView2 starts at 370 and is 600 - 330 - 90
    ''' = 180 high.
    ''' </summary>
    Private Sub Form2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        DataGridView1.Height = Me.Height * 0.5 '270
        DataGridView1.Width = Me.Width - 40 '946
        DataGridView2.Height = Me.Height - (DataGridView1.Top + DataGridView1.Height) - 90
        DataGridView2.Top = DataGridView1.Top + DataGridView1.Height + 40
        DataGridView2.Width = Me.Width - 200
        Button3.Top = DataGridView2.Top
        Button3.Left = DataGridView2.Left + DataGridView2.Width + 20

        Label2.Top = DataGridView2.Top - 17


    End Sub

    ''' <summary>
    ''' A right click on the form itself with Ctrl and Shift both held, and no other modifier key,
    ''' opens Editor as a dialog.
    ''' </summary>
    Private Sub Form1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then

            If Control.ModifierKeys = (Keys.Control Or Keys.Shift) Then

                Dim frmE As New Editor
                Me.Refresh()
                frmE.ShowDialog(Me)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores the bounds saved by FormClosing, using 100 for the position and 500 for the size
    ''' when none is stored.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim makeDay As Date = #12/30/2014#

        Dim date1 As Date = #1/12/2005#
        Dim date2 As Date = #12/25/2004#
        'TimeSpanオブジェクトを作成する
        Dim ts As System.TimeSpan = date1 - date2
        Dim compRen As Integer = ts.Days

        compRen = DateDiff(DateInterval.Day, Now, makeDay)

        Me.Top = GetSetting(regName, "formpos2", "y", CStr(100))
        Me.Left = GetSetting(regName, "formpos2", "x", CStr(100))
        Me.Width = GetSetting(regName, "formpos2", "w", CStr(500))
        Me.Height = GetSetting(regName, "formpos2", "h", CStr(500))

    End Sub

    ''' <summary>
    ''' Entering a cell of the 種目 combo column sends F4, the grid's key for opening a combo cell's
    ''' list, so entering the cell also shows the strokes.
    ''' </summary>
    Private Sub DataGridView1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter

        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        '列の型がDataGridViewComboBoxColumnの場合
        If dgv.Columns(e.ColumnIndex).Name = "種目" AndAlso _
                TypeOf dgv.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumn Then

            'ドロップダウンリストを表示する
            SendKeys.Send("{F4}")
        End If

    End Sub


    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub

    ''' <summary>
    ''' Writes the current program through makeDataset and shows the registration form when the
    ''' stored ID differs from regNo. It then opens Form1 as a dialog, which also happens after the
    ''' registration form closes.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If makeDataset() = False Then
            MessageBox.Show("まず、プログラムを作成または、読込んでください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim regStr As String = GetSetting(regName, "editReg", "ID", "")
        If regStr <> regNo Then
            MessageBox.Show("IDの確認ができません" & vbCrLf & vbCrLf & " 試用では5分までの動作になります" & vbCrLf & "  　　　　お気に召しましたら是非ご登録ください", nicName, MessageBoxButtons.OK, MessageBoxIcon.None)
            Dim frmR As New frmReg
            Me.Refresh()
            frmR.ShowDialog(Me)
        End If

        Dim frmE As New Form1
        Me.Refresh()
        frmE.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Shows the failing cell as a 1-based row and column with the exception text, so an error in
    ''' the first row's third column reads (1行の3列目).
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) _
                    Handles DataGridView1.DataError
        If Not (e.Exception Is Nothing) Then
            MessageBox.Show(Me, String.Format( _
                    "({0}行の{1}列目) のセルでエラーが発生しました。" & vbCrLf & vbCrLf & "説明: {2}", _
                                         e.RowIndex + 1, e.ColumnIndex + 1, e.Exception.Message), _
                               "エラーが発生しました", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        e.Cancel = False

    End Sub

    ''' <summary>
    ''' Rejects out-of-range edits: 秒 up to 59, 分 up to 60, 回数 from 1 to 50 and 距離 from 25 to 1000.
    ''' Cancel keeps the cursor in the cell, and the row's ErrorText shows the rule until
    ''' CellValidated clears it.
    ''' </summary>
    Private Sub DataGridView1_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) _
                    Handles DataGridView1.CellValidating
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)

        ' Mono never sets IsCurrentCellDirty, so the editing control tells whether the value changed.
        If e.RowIndex = dgv.NewRowIndex OrElse dgv.EditingControl Is Nothing OrElse _
            Not CType(dgv.EditingControl, IDataGridViewEditingControl).EditingControlValueChanged Then
            ' The new row and cells left unchanged are not checked, so the 0 defaults from
            ' DefaultValuesNeeded can stand until they are edited.
            Return
        End If

        ' Val reads the leading number and gives 0 for text without one, so 75s counts as 75 and
        ' abc as 0. For 回数 and 距離 that 0 is rejected.
        If dgv.Columns(e.ColumnIndex).Name = "秒" AndAlso _
            Val(e.FormattedValue) > 59 Then
            dgv.Rows(e.RowIndex).ErrorText = _
                    "59秒以下で入力ください"
            MessageBox.Show("秒数は59以下で入力ください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True

        ElseIf dgv.Columns(e.ColumnIndex).Name = "分" AndAlso _
            Val(e.FormattedValue) > 60 Then
            dgv.Rows(e.RowIndex).ErrorText = _
                    "60分以下で入力ください"
            MessageBox.Show("分数は60以下で入力ください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True

        ElseIf (dgv.Columns(e.ColumnIndex).Name = "回数") AndAlso _
            (Val(e.FormattedValue) > 50 Or Val(e.FormattedValue) < 1) Then

            dgv.Rows(e.RowIndex).ErrorText = _
                    "1～50回以下で入力ください(" & """" & ")"
            MessageBox.Show("回数は1～50以下で入力ください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        ElseIf (dgv.Columns(e.ColumnIndex).Name = "距離") AndAlso _
            (Val(e.FormattedValue) > 1000 Or Val(e.FormattedValue) < 25) Then
            dgv.Rows(e.RowIndex).ErrorText = _
                    "25～1000mで入力ください"
            MessageBox.Show("距離は25～1000mで入力ください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True


        End If
    End Sub

    ''' <summary>
    ''' Runs after a cell passes validation and clears the message set there.
    ''' </summary>
    Private Sub DataGridView1_CellValidated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
            Handles DataGridView1.CellValidated
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)

        dgv.Rows(e.RowIndex).ErrorText = Nothing
    End Sub

    ''' <summary>
    ''' Fills a new row with the next ID from maxNum and zeros. A 種目 of 0 marks the row as blank,
    ''' and dataSave removes it unless a stroke has been picked.
    ''' </summary>
    Private Sub DataGridView1_DefaultValuesNeeded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView1.DefaultValuesNeeded

        Dim currentTable As DataTable

        currentTable = DataGridView1.DataSource

        e.Row.Cells("ID").Value = maxNum("ID", currentTable)
        e.Row.Cells("回数").Value = 0
        e.Row.Cells("距離").Value = 0
        e.Row.Cells("種目").Value = 0
        e.Row.Cells("分").Value = 0
        e.Row.Cells("秒").Value = 0

    End Sub

    ''' <summary>
    ''' A new stroke gets the next ID as both ID and インデックス, with empty text, so dataSave drops it
    ''' if 泳法 stays empty.
    ''' </summary>
    Private Sub DataGridView2_DefaultValuesNeeded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView2.DefaultValuesNeeded
        Dim currentTable As DataTable

        currentTable = DataGridView2.DataSource
        Dim Num As Integer = maxNum("ID", currentTable)
        e.Row.Cells("ID").Value = Num
        e.Row.Cells("インデックス").Value = Num
        e.Row.Cells("泳法").Value = ""
        e.Row.Cells("説明").Value = ""

    End Sub

    ''' <summary>
    ''' The result is one more than the largest value in localTable's first column, or 1 when the
    ''' table is empty. For example, IDs 1, 4 and 2 give 5.
    ''' </summary>
    Private Function maxNum(ByVal keyCol As String, ByVal localTable As DataTable) As Integer
        Dim rtc As Integer = 0

        If DataGridView1.Rows.Count = 0 Then
            rtc = 0
        Else
            Dim intary(DataGridView1.Rows.Count - 1) As Integer
            For i As Integer = 0 To intary.Length - 1
                intary(i) = CInt(DataGridView1(0, i).Value)
            Next
            Array.Reverse(intary)
            rtc = intary(0) + 1
        End If

        Dim checkStr As String = localTable.Columns(0).Caption()

        ' The filter compares the first column's caption with MAX(ID), so the first column must be
        ' the ID column, as it is in both tables here.
        Dim dr As DataRow() = localTable.Select(checkStr & " = MAX(ID) ", "")
        Dim cnt As Integer
        ' With no rows the Select result is empty, so indexing it throws and cnt becomes 0.
        Try
            cnt = dr(0)(checkStr)
        Catch ex As Exception
            cnt = 0
        End Try

        cnt = cnt + 1
        rtc = cnt


        Dim intCnt As Integer = cnt


        Dim row As DataRow = localTable.NewRow
        Dim dColList As New ArrayList
        Dim dTypeList As New ArrayList
        For i As Integer = 0 To localTable.Columns.Count - 1
            dColList.Add(localTable.Columns(i).Caption())
            dTypeList.Add(localTable.Columns(i).DataType.ToString)
        Next

        Return intCnt

    End Function
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    End Sub

    ''' <summary>
    ''' Sets fixed column widths and hides the ID column of DataGridView1 and the ID and インデックス
    ''' columns of DataGridView2. Columns are indexed by position, so the grids need at least seven
    ''' and four columns.
    ''' </summary>
    Private Sub gridContorol()
        With DataGridView1
            .ColumnHeadersDefaultCellStyle.Font = New Font("MS UI Gothic", 10)
            .Columns.Item(0).Width = 60
            .Columns.Item(2).Width = 60
            .Columns.Item(3).Width = 60
            .Columns.Item(4).Width = 60
            .Columns.Item(5).Width = 60
            .Columns.Item(6).Width = DataGridView1.Width - .Columns.Item(1).Width - .Columns.Item(2).Width - .Columns.Item(3).Width - .Columns.Item(4).Width - .Columns.Item(6).Width - 3

            .Columns.Item(0).Visible = False
        End With
        With DataGridView2
            .ColumnHeadersDefaultCellStyle.Font = New Font("MS UI Gothic", 10)
            .Columns.Item(0).Width = 60
            .Columns.Item(1).Width = 80
            .Columns.Item(2).Width = 100
            ' The last stroke column takes the grid width less column 2 and three pixels, since
            ' the hidden columns take no space.
            .Columns.Item(3).Width = DataGridView2.Width - .Columns.Item(2).Width - 3
            .Columns.Item(0).Visible = False
            .Columns.Item(1).Visible = False
        End With
    End Sub
    ''' <summary>
    ''' Loads a file in full and then lays out the columns. gridContorol must run after loadFile
    ''' because it indexes the newly bound columns.
    ''' </summary>
    Private Sub 開くLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 開くLToolStripMenuItem.Click
        Dim arList As New ArrayList
        arList.Add("XMLファイル/xml")
        arList.Add("すべてのファイル/*")
        Dim dataOp As New dataOperates
        Dim impFile As String = dataOp.getfileName(arList, Application.StartupPath & "\")
        If impFile = "" Then
            Exit Sub
        End If
        Call loadFile(True, True, impFile)
        Call gridContorol()
    End Sub

    ''' <summary>
    ''' Starts a new program: loadFile with loadMode False keeps no main rows, and the stroke table
    ''' is kept only when an import file is chosen. Cancelling the file choice stops here without
    ''' touching the grids.
    ''' </summary>
    Private Sub 新規ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 新規ToolStripMenuItem.Click
        Dim importFlg As Boolean
        Dim es As DialogResult = MessageBox.Show("種目テーブルを取得しますか？", "インポート", _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

        Dim dataOp As New dataOperates

        Dim filename As String = ""
        Dim arList As New ArrayList
        If es = System.Windows.Forms.DialogResult.Yes Then

            arList.Add("XMLファイル/xml")
            arList.Add("すべてのファイル/*")
            Dim impFile As String = dataOp.getfileName(arList, Application.StartupPath & "\")
            If impFile = "" Then
                Exit Sub
            End If
            filename = impFile
            importFlg = True

        ElseIf es = System.Windows.Forms.DialogResult.No Then
            'Noボタンがクリックされたとき
            Console.WriteLine("「いいえ」が選択されました")
            importFlg = False
        End If

        ' After No, filename stays empty and importFlg False, so only the table columns are bound.
        Call loadFile(False, importFlg, filename)
        Call gridContorol()

    End Sub

    Private Sub 保存SToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 保存SToolStripMenuItem.Click
        dataSave()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView2_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellEndEdit

    End Sub

    ''' <summary>
    ''' Same steps as Button7: write the program, check registration, then open Form1.
    ''' </summary>
    Private Sub メッセージ設定MToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メッセージ設定MToolStripMenuItem.Click
        If makeDataset() = False Then
            MessageBox.Show("まず、プログラムを作成または、読込んでください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim regStr As String = GetSetting(regName, "editReg", "ID", "")
        If regStr <> regNo Then
            MessageBox.Show("IDの確認ができません" & vbCrLf & vbCrLf & " 試用では5分までの動作になります" & vbCrLf & "  　　　　お気に召しましたら是非ご登録ください", nicName, MessageBoxButtons.OK, MessageBoxIcon.None)
            Dim frmR As New frmReg
            Me.Refresh()
            frmR.ShowDialog(Me)
        End If


        Dim frmE As New Form1
        Me.Refresh()
        frmE.ShowDialog(Me)

    End Sub

    Private Sub コントロールパネルCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles コントロールパネルCToolStripMenuItem.Click

        Dim frmE As New frmMes
        Me.Refresh()
        frmE.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Commits edits, then fills the shared avtiontable with one row per main row for Form14 to
    ''' show. The stroke ID is looked up to its 泳法 text, and each row gets a total distance and
    ''' total seconds.
    ''' </summary>
    Private Sub 印刷PToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 印刷PToolStripMenuItem.Click
        Dim flg As DialogResult

        Try
            Dim rv As DataRowView = _
                    DataGridView1.CurrentRow.DataBoundItem
            rv.EndEdit()
        Catch ex As Exception
        End Try
        '-----------------------------------------------------
        '-------種目データがある場合、現在の編集データを反映させる
        '-----------------------------------------------------
        Try
            Dim irv As DataRowView = _
                    DataGridView2.CurrentRow.DataBoundItem
            irv.EndEdit()

        Catch ex As Exception
        End Try


        Dim mainTable As DataTable = DataGridView1.DataSource
        Dim itemTable As DataTable = DataGridView2.DataSource

        ' Without both tables the user may still open an empty Form14.
        If mainTable Is Nothing Or itemTable Is Nothing Then

            flg = MessageBox.Show("白紙の印刷フォームを表示しますか？", "印刷データがありません", MessageBoxButtons.YesNo)
            If flg = Windows.Forms.DialogResult.Yes Then
                Dim frm As New Form14
                Me.Refresh()
                frm.ShowDialog(Me)
            Else
                Exit Sub
            End If
            Exit Sub
        End If
        ' Clear empties the rows but keeps the columns, so on later calls adding the columns
        ' throws, and the empty Catch keeps the existing ones.
        avtiontable.Clear()

        Dim column As DataColumn
        Dim row As DataRow
        Try
            column = avtiontable.Columns.Add("ID", Type.GetType("System.Int32"))
            avtiontable.Columns.Add("種目", Type.GetType("System.String"))
            avtiontable.Columns.Add("回数", Type.GetType("System.Int32"))
            avtiontable.Columns.Add("分", Type.GetType("System.Int32"))
            avtiontable.Columns.Add("秒", Type.GetType("System.Int32"))
            avtiontable.Columns.Add("距離", Type.GetType("System.Int32"))
            avtiontable.Columns.Add("距離合計", Type.GetType("System.Int32"))
            avtiontable.Columns.Add("時間合計", Type.GetType("System.Int32"))
            avtiontable.Columns.Add("備考", Type.GetType("System.String"))
            avtiontable.PrimaryKey = New DataColumn() {column}
        Catch ex As Exception
        End Try
        Dim i As Integer
        For i = 0 To mainTable.Rows.Count - 1
            row = avtiontable.NewRow
            ' IDs are numbered from 1 in table order, not taken from the main table.
            row.Item("ID") = i + 1
            Dim j As Integer
            For j = 0 To itemTable.Rows.Count - 1
                ' A main row whose 種目 matches no stroke ID leaves 種目 empty.
                If itemTable.Rows(j).Item("ID") = mainTable.Rows(i).Item("種目") Then
                    row.Item("種目") = itemTable.Rows(j).Item("泳法")
                    Exit For
                End If
            Next
            row.Item("回数") = mainTable.Rows(i).Item("回数")
            row.Item("分") = mainTable.Rows(i).Item("分")
            row.Item("秒") = mainTable.Rows(i).Item("秒")
            row.Item("距離") = mainTable.Rows(i).Item("距離")
            row.Item("備考") = mainTable.Rows(i).Item("備考")
            ' Example: 100 m at 10 repetitions gives 1000, and 2 minutes 20 seconds at 10
            ' repetitions gives (2 × 60 + 20) × 10 = 1400 seconds.
            row.Item("距離合計") = mainTable.Rows(i).Item("距離") * mainTable.Rows(i).Item("回数")
            row.Item("時間合計") = (mainTable.Rows(i).Item("分") * 60 + mainTable.Rows(i).Item("秒")) * mainTable.Rows(i).Item("回数")

            avtiontable.Rows.Add(row)
        Next

        Dim frmE As New Form14
        Me.Refresh()
        frmE.ShowDialog(Me)

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim frmE As New Editor
        Me.Refresh()
        frmE.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' DataTable.Compute evaluates the text with DataTable expression syntax, and this one gives 7
    ''' × 5 / 3, about 11.67, which is written to the console.
    ''' </summary>
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim strArithmetic As String = "(1+6)*5/(7-4)"
        Dim dt As New DataTable()
        Dim answer As Double = CDbl(dt.Compute(strArithmetic, ""))
        Console.WriteLine(answer)
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Call itemSave()
    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Call itemSave()
    End Sub
    ''' <summary>
    ''' Writes the current tables and settings to switch.xml in the startup folder, then reloads
    ''' that file in full. Unlike dataSave, it drops no blank rows and asks for no file name.
    ''' </summary>
    Private Sub itemSave()
        Dim exdir As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory) + "\"
        Try
            Dim rv As DataRowView = DataGridView1.CurrentRow.DataBoundItem
            rv.EndEdit()
        Catch ex As Exception
        End Try

        Try
            Dim irv As DataRowView = DataGridView2.CurrentRow.DataBoundItem
            irv.EndEdit()


        Catch ex As Exception
        End Try

        Dim mainTable As DataTable = DataGridView1.DataSource
        Dim itemTable As DataTable = DataGridView2.DataSource
        If mainTable Is Nothing Or itemTable Is Nothing Then
            Exit Sub
        End If

        mainTable.TableName = "メイン_テーブル"
        itemTable.TableName = "種目_テーブル"

        Dim dSet As New DataSet("サークル管理")
        Dim dTbl2 As DataTable
        Dim dTbl1 As DataTable
        Dim dTbl3 As DataTable

        dTbl1 = mainTable.Clone
        dTbl1 = mainTable.Copy

        dTbl2 = itemTable.Clone
        dTbl2 = itemTable.Copy


        dTbl3 = makemessTable.Clone
        dTbl3 = makemessTable.Copy
        dTbl3.TableName = "設定_テーブル"


        dSet.Tables.Add(dTbl1)

        dSet.Tables.Add(dTbl2)
        dSet.Tables.Add(dTbl3)
        Dim arList As New ArrayList
        arList.Add("XMLファイル/xml")
        arList.Add("すべてのファイル/*")
        Dim dataOp As New dataOperates

        Dim fName As String = Application.StartupPath & "\switch.xml"

        dSet.WriteXml(fName)

        ' Reloading through the file hands controlDisplay this file name, so the 種目 combo is built
        ' from the stroke table just written.
        Call loadFile(True, True, fName)

        Call gridContorol()


    End Sub


    Private Sub バージョン情報VToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョン情報VToolStripMenuItem.Click

        Dim frmE As New frmRight
        Me.Refresh()
        frmE.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Opens the circle manager's web page through openPage.
    ''' </summary>
    Private Sub サークルマネージャについてCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles サークルマネージャについてCToolStripMenuItem.Click
        openPage("http://www.swim-circle.example/swim/swim.html")
    End Sub

    ''' <summary>
    ''' Close raises FormClosing, which stores the window bounds.
    ''' </summary>
    Private Sub 終了QToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了QToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub 編集EToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 編集EToolStripMenuItem1.Click

    End Sub
End Class
