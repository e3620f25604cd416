' Offers file open and save dialogs, DataGridView combo columns, renumbering of an index column,
' and the paths that move rows between DataTables and an Access or Excel source or an XML file.
' dataUpdate reads each row's RowState, builds INSERT, DELETE and UPDATE texts through the SqlText
' part, then opens one connection and runs them in row order; reOrder renumbers the index column
' and hands the table to it. getDatatable, getXmldata and getXmltable load data for display, and
' soatedSet reorders tables of a DataSet by copying rows in sort order. createCombo replaces a
' bound column with a combo column whose comboCell maps stored values to shown text.
Option Explicit On
Imports System.Data.OleDb
Imports Microsoft.Office.Interop

''' <summary>
''' Declared partial; the SQL builders, the connection-string helper and the type maps live in the
''' dataOperates.SqlText and dataOperates.Database files. Members show dialogs and message boxes, so they must run on the UI thread.
''' </summary>
Public Class dataOperates

    ''' <summary>
    ''' ファイル選択ダイアログボックスを用いて、ファイルのパスを取得する
    ''' </summary>
    ''' <param name="fileKind">List<string>　選択ファイル種類　各拡張子のみ登録</param>
    ''' <returns>String型　ファイルのパス</returns>
    ''' <remarks></remarks>
    ''' 
    Friend Function getfileName(ByVal fileKind As ArrayList, ByVal initFolder As String) As String

        ' Each fileKind entry is a description and an extension separated by a slash; Excel/xlsx
        ' becomes the filter pair Excel (*.xlsx)|*.xlsx. An empty list or an entry without a slash
        ' throws.
        Dim filename As String = CStr(fileKind(0))
        Dim strarray() As String = filename.Split("/")
        Dim strFilter As String = strarray(0) & " (*." & strarray(1) & ")|*." & strarray(1)
        Dim oxlFileDialog As OpenFileDialog

        ' Further entries are appended after a bar, and FilterIndex 1 below preselects the first.
        For iloop As Int16 = 1 To CShort(fileKind.Count - 1)
            filename = CStr(fileKind(CInt(iloop)))
            strarray = Nothing
            strarray = filename.Split("/")
            strFilter = strFilter & "|" & strarray(0) & " (*." & strarray(1) & ")|*." & strarray(1)
        Next

        oxlFileDialog = New OpenFileDialog
        oxlFileDialog.Filter = strFilter
        oxlFileDialog.FilterIndex = 1
        oxlFileDialog.InitialDirectory = initFolder
        oxlFileDialog.RestoreDirectory = True
        ' Cancel gives an empty string.
        If oxlFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Return oxlFileDialog.FileName
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' ファイルの保存ダイアログボックスを表示する
    ''' </summary>
    ''' <param name="fileKind">List<string>　保存ファイルの拡張子リスト</param>
    ''' <returns>String型　保存ファイル先パス</returns>
    ''' <remarks></remarks>
    Friend Function saveFile(ByVal fileKind As ArrayList, ByVal fileName As String, ByVal initFolder As String) As String

        Dim resultStr As String
        Dim oxlsaveDialog As New SaveFileDialog
        Dim kindStr As String = CStr(fileKind(0))
        Dim strarray() As String = kindStr.Split("/")
        Dim strfilter As String
        Dim icnt As Integer

        ' Uses the same description/extension format as getfileName.
        strfilter = strarray(0) & " (*." & strarray(1) & ")|*." & strarray(1)

        For icnt = 1 To fileKind.Count - 1
            kindStr = CStr(fileKind(icnt))
            strarray = Nothing
            strarray = kindStr.Split("/")
            strfilter = strfilter & "|" & strarray(0) & " (*." & strarray(1) & ")|*." & strarray(1)
        Next

        oxlsaveDialog.Filter = strfilter
        oxlsaveDialog.FilterIndex = 1
        oxlsaveDialog.RestoreDirectory = True
        oxlsaveDialog.FileName = fileName
        ' On Cancel resultStr is never assigned, so Nothing is returned, unlike the empty string
        ' getfileName gives.
        If oxlsaveDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            resultStr = oxlsaveDialog.FileName
        End If
        Return resultStr

    End Function

    ''' <summary>
    ''' List<string>のソート確認
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub arraySoat()
        ' Writes the smallest and largest values to the debug output, then the same two places
        ' after reversing: 1 and 130 after Sort, 130 and 1 after Reverse.
        Dim numArray As Single() = {14, 5, 2, 10, 130, 1}
        Dim nameArray As String() = {"やまだたろう", "すずきはなこ", "たなかいちろう", "さとうゆみ", "いとうけんじ"}

        Array.Sort(numArray)

        Debug.WriteLine(numArray(0))
        Debug.WriteLine(numArray(5))

        Array.Reverse(numArray)

        Debug.WriteLine(numArray(0))
        Debug.WriteLine(numArray(5))

        ' The names are ordered by the current culture's string comparison.
        Array.Sort(nameArray)
        Debug.WriteLine(nameArray(0))
        Debug.WriteLine(nameArray(4))
        Array.Reverse(nameArray)

        Debug.WriteLine(nameArray(0))
        Debug.WriteLine(nameArray(4))

    End Sub

    ''' <summary>
    ''' 主キーのindex順の初期化関数をコールする。ロードイベントでの実行用。
    ''' </summary>
    ''' <returns>削除されたインデックス以降の</returns>
    ''' <remarks></remarks>
    Friend Function InitialInd(ByVal localTable As DataTable) As DataTable
        ' Copies column 0 into column 1 for every row, so a row with ID 7 gets 7 in column 1; the
        ' table must hold no Deleted rows, since reading their current values throws.
        For Each lRow As DataRow In localTable.Rows
            lRow(1) = lRow(0)
        Next
        Return localTable
    End Function

    ''' <summary>
    ''' 指定された行を追加、削除、入れ替えたときに、番号が空かならずないようにする
    ''' </summary>
    ''' <param name="indexId"> Integer 追加、削除、変更した行のID</param>
    ''' <param name="changeNun"> Integer 次の番号</param>
    ''' <param name="originNun"> Integer 元の番号</param>
    ''' <returns>並び替えたテーブルデータ</returns>
    ''' <remarks></remarks>
    Friend Function datagridSoat(ByVal indexId As Integer, ByVal changeNun As Integer, ByVal originNun As Integer, ByVal localTable As DataTable) As DataTable

        Dim indx As Integer

        For Each lRow As DataRow In localTable.Rows
            ' The current version is read, so a row still in Added state is moved as the others are.
            indx = CInt(lRow(1))
            ' Moving a row up, from originNun 5 to changeNun 2, adds 1 to the other rows numbered
            ' 2 to 4; moving down, from 2 to 5, takes 1 from those numbered 3 to 5. The moved row,
            ' whose column 0 equals indexId, is left for the caller to set, and equal numbers
            ' change nothing.
            If changeNun < originNun Then
                Dim kariNum As Object = lRow(1)

                If (lRow(1) >= changeNun) And (lRow(1) < originNun) And Not lRow(0) = indexId Then
                    lRow(1) += 1
                Else
                    kariNum = lRow(1)

                End If
            ElseIf (lRow(1) > originNun) And (changeNun >= lRow(1)) And Not lRow(0) = indexId Then
                lRow(1) -= 1
            Else
            End If
        Next

        Return localTable
    End Function

    ''' <summary>
    ''' データグリッドのコンボボックス作成
    ''' </summary>
    ''' <param name="objDgv">dataOperates  作成するDataGridView</param>
    ''' <param name="tableData">DataTable コンボボックスの項目に入れるカラムをもつテーブル</param>
    ''' <param name="columnWidth">Integer 作成するコンボボックスの幅</param>
    ''' <param name="columnName">String データグリッドの作成するコンボボックスの作成する元カラム名</param>
    ''' <param name="intNum">Integer テーブルの並び替えに使うカラムInteger型な項目</param>
    ''' <param name="itemNum">Interger 設定したいカラムの列番号</param>
    ''' <remarks></remarks>
    Friend Sub makeCombo1(ByVal objDgv As DataGridView, ByVal tableData As DataTable, ByVal columnWidth As Integer, _
                         ByVal columnName As String, ByVal intNum As Integer, ByVal itemNum As Integer, ByVal tooltipColnum As Integer)

        Dim dtb1 As New DataGridViewComboBoxColumn
        Dim dtb As DataTable
        Dim iClm As Integer

        With objDgv
            ' The combo column is inserted at the original column's position, pushing that column
            ' one to the right; the original is then removed by name, so the combo takes its
            ' place.
            .Columns.Insert(.Columns(columnName).Index, dtb1)
            .Columns.Remove(columnName)
        End With

        dtb = New DataTable("newOrold")
        dtb.Columns.Add("Display", GetType(System.String))
        dtb.Columns.Add("Value", GetType(System.Int32))
        dtb.Rows.Add("選択", 0)
        ' Row 0 of tableData is skipped and a placeholder with value 0 comes first; the stored
        ' value of each item is its row position in tableData, not a value read from the table.
        For iClm = 1 To tableData.Rows.Count - 1
            dtb.Rows.Add(tableData.Rows(iClm)(itemNum), iClm)
        Next


        With dtb1
            ' Binding by DataPropertyName makes the combo read and write the same data field the
            ' removed column showed.
            .DataPropertyName = columnName
            .DataSource = dtb
            .ValueMember = "Value"
            .DisplayMember = "Display"

        End With

    End Sub

    ''' <summary>
    ''' データグリッドのコンボボックス作成
    ''' </summary>
    ''' <param name="objDgv">dataOperates  作成するDataGridView</param>
    ''' <param name="tableData">DataTable コンボボックスの項目に入れるカラムをもつテーブル</param>
    ''' <param name="columnWidth">Integer 作成するコンボボックスの幅</param>
    ''' <param name="columnName">String データグリッドの作成するコンボボックスの作成する元カラム名</param>
    ''' <param name="intNum">Integer テーブルの並び替えに使うカラムInteger型な項目</param>
    ''' <param name="itemNum">Interger 設定したいカラムの列番号</param>
    ''' <remarks></remarks>
    Friend Sub createCombo(ByVal objDgv As DataGridView, ByVal tableData As DataTable, ByVal columnWidth As Integer, _
                         ByVal columnName As String, ByVal intNum As Integer, ByVal itemNum As Integer, ByVal tooltipColnum As Integer)

        Dim createDb As New DataTable(columnName)
        createDb.Columns.Add("Display", GetType(System.String))
        createDb.Columns.Add("Value", GetType(System.Int32))

        For icnt As Integer = 0 To tableData.Rows.Count - 1
            ' Each row gives its itemNum column as the shown text and its intNum column as the
            ' stored value; a DBNull there makes CInt throw.
            createDb.Rows.Add(tableData.Rows(icnt)(itemNum), CInt(tableData.Rows(icnt)(intNum)))
        Next

        Dim dtb1 As New DataGridViewComboBoxColumn

        With dtb1
            ' comboCell as the template makes every cell of this column map values and text
            ' through createDb.
            .CellTemplate = New comboCell
            .DataPropertyName = columnName
            .DataSource = createDb
            .ValueMember = "Value"
            .DisplayMember = "Display"
        End With

        With objDgv
            ' The combo's Name is still empty here, so Columns(columnName) and Remove(columnName)
            ' both refer to the original column; naming the combo first would leave two columns
            ' with one name.
            .Columns.Insert(.Columns(columnName).Index, dtb1)
            .Columns.Remove(columnName)
        End With

        ' After the swap the combo takes the original name, so later lookups by columnName find
        ' it.
        dtb1.Name = columnName
        dtb1.Width = columnWidth

        ' tooltipColnum is a position counted after the swap; the tooltip repeats the header text.
        objDgv.Columns(tooltipColnum).ToolTipText = CStr(objDgv.Columns(tooltipColnum).HeaderCell.Value)

    End Sub

    ''' <summary>
    ''' コンボボックスの項目追加
    ''' </summary>
    ''' <param name="tableData">コンポーネントに設定する要素を含むテーブル</param>
    ''' <param name="comboName">コンポーネントの名前</param>
    ''' <param name="intNum">コンポーネントの並び順の元となる要素</param>
    ''' <param name="itemNum">コンポーネントに設定する要素があるカラムの番号</param>
    ''' <remarks></remarks>
    Friend Sub addCombo(ByVal tableData As DataTable, ByVal comboName As Object, ByVal intNum As Integer, ByVal itemNum As Integer)

        Dim list1 As New ArrayList
        Dim iStr As Integer
        Dim nam As Type
        Dim dataLst As New ArrayList '抽出データ
        Dim idxLst As New ArrayList '抽出データのインデックス
        Dim tmpLst As New ArrayList '一旦の置き場

        If tableData IsNot Nothing Then
            ' comboName is late-bound, so any object whose Items collection has Clear and Add
            ' works, such as a ComboBox; a Nothing table leaves its items as they are.
            With comboName
                .Items.Clear()
                For iStr = 0 To tableData.Rows.Count - 1
                    If tableData.Rows(iStr)(intNum) IsNot Nothing Then
                        ' Items are added in row order, each showing the itemNum column.
                        .Items.Add(tableData.Rows(iStr)(itemNum))
                    Else
                        Exit For
                    End If
                Next
            End With

        End If
        nam = comboName.GetType
    End Sub

    ''' <summary>
    ''' 行の入れ替え、ID条件一致の行を更新する
    ''' </summary>
    ''' <param name="databasePath">String   データベースのパス(フルパス、拡張子含む)</param>
    ''' <param name="tableName">String     更新するデータのテーブル名</param>
    ''' <param name="localTable">DataTable テーブル情報の一部を保持しているDatatable型データ</param>
    ''' <param name="changeIdx">Integer    削除、変更された行を入れ替える番号を示す順番</param>
    ''' <returns>Boolean  更新、読み込み実行確認</returns>
    ''' <remarks></remarks>
    Friend Function reOrder(ByVal databasePath As String, ByVal tableName As String, ByVal localTable As DataTable, _
    ByVal changeIdx As Integer) As Boolean

        Dim newNum As Integer
        Dim odataOperates As dataOperates = New dataOperates

        For iRow As Integer = 0 To localTable.Rows.Count - 1

            ' Walking rows in position order with changeIdx 3 and indexes 1 to 5: row 0 keeps 1,
            ' rows 1 and 2 rise to 3 and 4, row 3 is reset to 1, and row 4 keeps 5.
            newNum = CInt(localTable.Rows(iRow)("インデックス"))

            If iRow > 0 Then
                If changeIdx > iRow Then        'インデックスの上昇
                    newNum += 1
                ElseIf changeIdx = iRow Then    'インデックスの初期化
                    newNum = 1
                Else
                End If
            End If

            ' Rows whose number changes become Modified, and dataUpdate turns them into UPDATE
            ' statements matched on column 0.
            localTable.Rows(iRow)("インデックス") = newNum
        Next

        'ID一致の行更新
        Return dataUpdate(databasePath, tableName, localTable)

    End Function

    ''' <summary>
    ''' データの追加、更新をする
    ''' </summary>
    ''' <param name="databasePath">String   データベースのパス(フルパス、拡張子含む)</param>
    ''' <param name="tableName">String     更新するデータのテーブル名</param>
    ''' <param name="localTable">DataTable 追加、削除、変更箇所をはっきりさせるDataTable型データ</param>
    ''' <returns>True：正常　False：異常</returns>
    ''' <remarks></remarks>
    Friend Function dataUpdate(ByVal databasePath As String, ByVal tableName As String, ByVal localTable As DataTable) As Boolean

        Dim contimes As Integer
        Dim dbcon As New OleDbConnection
        Dim statusIsOk As Boolean = True
        Dim sqlcomm As String                   ' Sql文
        Dim dbcomm As OleDbCommand = dbcon.CreateCommand
        Dim columnNums As Integer               'カラム数
        Dim SqlList As New ArrayList            'Sql文集合

        Dim dataType As New ArrayList           '型リスト
        Dim columnList As New ArrayList         'カラム名リスト
        Dim valueList As New ArrayList          '値リスト

        columnNums = localTable.Columns.Count

        ' Captions and type names in column order are what createData, deleteData and addData pair
        ' by index.
        For icn As Integer = 0 To localTable.Columns.Count - 1
            columnList.Add(localTable.Columns(icn).Caption)
            dataType.Add(localTable.Columns(icn).DataType.ToString)
        Next

        '追加、変更、削除確認
        Dim maxId As Integer
        SqlList.Clear()

        ' DataRow の配列を取得 
        Dim drs As DataRow() = localTable.Select(columnList(0) & " = MAX(" & columnList(0) & ") ", "")
        If drs.Length > 0 Then maxId = CInt(drs(0).Item(columnList(0)))
        maxId += 1

        ' Statements are collected first, in Rows order; Unchanged and Detached rows add nothing.
        For Each putRowList As DataRow In localTable.Rows

            Select Case putRowList.RowState
                ' An Added row becomes an INSERT of its current values.
                Case DataRowState.Added

                    SqlList.Add(createData(tableName, dataType, columnList, putRowList))

                Case DataRowState.Deleted

                    ' A Deleted row becomes a DELETE matched on its original column 0 value.
                    SqlList.Add(deleteData(tableName, dataType, columnList, putRowList))

                Case DataRowState.Modified

                    ' UPDATE never sets column 0 and matches on the original ID. A changed ID is
                    ' therefore written as a DELETE of the old ID followed by an INSERT of the
                    ' whole row, once the user confirms it; Cancel leaves the row out.
                    If putRowList.Item(columnList(0), DataRowVersion.Original) <> putRowList.Item(columnList(0)) Then
                        If MessageBox.Show("IDが変更されています", "確認", System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.OK Then
                            SqlList.Add(deleteData(tableName, dataType, columnList, putRowList))
                            SqlList.Add(createData(tableName, dataType, columnList, putRowList))
                        End If

                    Else
                        ' Any other modified row becomes an UPDATE of every column but column 0.
                        SqlList.Add(addData(tableName, dataType, columnList, putRowList))
                    End If

            End Select
        Next

        ' The connection is opened only after all statements are built, so the ID confirmation
        ' dialogs appear before any database access.
        Try
            dbcon.ConnectionString = createCommand(databasePath)
            dbcon.Open()
        Catch ex As Exception
            ' Every exit disposes the caller's DataTable; failures return False without a message.
            localTable.Dispose()
            dbcomm.Dispose()
            dbcon.Close()
            Return False
        End Try

        ' No transaction wraps the loop: a failing statement stops it, and those already run stay
        ' applied.
        For Each comand As String In SqlList
            dbcomm.CommandText = comand
            Try
                dbcomm.ExecuteNonQuery()
            Catch ex As Exception
                localTable.Dispose()
                dbcomm.Dispose()
                dbcon.Close()
                Return False
            End Try
        Next

        localTable.Dispose()
        dbcomm.Dispose()
        dbcon.Close()

        Return statusIsOk

    End Function

    ''' <summary>
    ''' データベースのテーブルをデータテーブルにして返す
    ''' </summary>
    ''' <param name="sqlStr">String データベースのテーブル名</param>
    ''' <param name="databasePath">String データベースのフルパス(最後のバックスラッシュ無し、拡張子付き)</param>
    ''' <param name="noCutFlg">Boolean  文字列を省略しないときTrue</param>
    ''' <returns>DataTable</returns>
    ''' <remarks></remarks>
    Friend Function getDatatable(ByVal sqlStr As String, ByVal databasePath As String, ByVal noCutFlg As Boolean) As DataTable
        Dim dbcon As New OleDbConnection
        Dim dbcomm As OleDbCommand
        Dim oleDbDataAdapter1 As OleDbDataAdapter
        Dim oleDbCommandBuilder1 As OleDbCommandBuilder
        Dim dataTable1 As DataTable

        Try
            dbcon.ConnectionString = createCommand(databasePath)
            dbcon.Open()
        Catch ex As Exception
            ' A connection failure shows a warning and returns Nothing.
            MessageBox.Show("エラー1010" & vbCrLf & vbCrLf & "データベースに接続できません", nicName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            dbcon.Close()
            Return Nothing
        End Try
        dbcomm = dbcon.CreateCommand

        dbcomm = dbcon.CreateCommand
        oleDbDataAdapter1 = New OleDbDataAdapter(dbcomm)
        oleDbCommandBuilder1 = New OleDbCommandBuilder(oleDbDataAdapter1)
        dataTable1 = New DataTable
        ' sqlStr goes in unchanged as the command text, so it has to be a complete statement such
        ' as SELECT * FROM t.
        dbcomm.CommandText = sqlStr
        Try
            oleDbDataAdapter1.Fill(dataTable1)
        Catch ex As Exception
            Dim strex As String = ex.ToString
            MessageBox.Show("エラー1011" & vbCrLf & vbCrLf & "データベースに接続できません", nicName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            dbcomm.Dispose()
            dbcon.Close()
            oleDbDataAdapter1.Dispose()
            oleDbCommandBuilder1.Dispose()
            ' After a failed Fill the method returns Nothing.
            Exit Function
        End Try

        dataTable1.Dispose()
        dbcomm.Dispose()
        dbcon.Close()
        oleDbDataAdapter1.Dispose()
        oleDbCommandBuilder1.Dispose()
        ' Fill copies the rows into memory, so they remain available after the connection is
        ' closed.
        Return dataTable1

    End Function

    ''' <summary>
    ''' XMLスキーマからデータセットを生成する
    ''' </summary>
    ''' <param name="schemaPath">文字列   XMLスキーマのフルパス</param>
    ''' <param name="xmlPath">文字列   XmlファイルのフルパスBlanc可</param>
    ''' <returns>データセットオブジェクト</returns>
    ''' <remarks></remarks>
    Friend Function setXmldata(ByVal schemaPath As String, ByVal xmlPath As String) As DataSet
        Dim objDataSet As DataSet = New DataSet
        Dim dataTable1 As DataTable

        Try
            ' Only the schema is read, so the returned DataSet has tables and columns but no rows.
            objDataSet.ReadXmlSchema(schemaPath)
        Catch ex As Exception
            MessageBox.Show("エラー1010" & vbCrLf & vbCrLf & "データベースに接続できません", nicName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            ' A failure shows the warning and returns Nothing.
            Exit Function
        End Try

        ' Copy returns a separate DataSet with the same schema and data.
        Return objDataSet.Copy

    End Function

    ''' <summary>
    ''' スキーマからデータセットを生成する
    ''' </summary>
    ''' <param name="schemaPath">String XMLスキーマのフルパス</param>
    ''' <param name="xmlPath">String XmlファイルのフルパスBlanc可</param>
    ''' <returns>XMLファイルが読めない場合Nothing</returns>
    ''' <remarks></remarks>
    Friend Function getXmldata(ByVal schemaPath As String, ByVal xmlPath As String) As DataSet
        Dim objDataSet As DataSet = New DataSet
        Dim dataTable1 As DataTable

        Try
            objDataSet.ReadXmlSchema(schemaPath)

            ' With an empty xmlPath only the schema is loaded; otherwise the XML rows fill the
            ' tables the schema defined.
            If xmlPath <> "" Then
                objDataSet.ReadXml(xmlPath)
            End If
        Catch ex As Exception
            MessageBox.Show("エラー1010" & vbCrLf & vbCrLf & "データベースに接続できません", nicName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            Exit Function
        End Try

        Return objDataSet.Copy

    End Function

    ''' <summary>
    ''' データセットを選択したキーでソートを流す
    ''' </summary>
    ''' <param name="firstSet">DataSet　ソートするデータセット</param>
    ''' <param name="soatKeys">ArrayList(String)　ソートにかけるデータのカラム名リスト</param>
    ''' <param name="tableNames">ArrayList(String)　ソートをかけるキーのテーブル名リスト</param>
    ''' <returns>ソートされたデータセット</returns>
    ''' <remarks></remarks>
    Friend Function soatedSet(ByVal firstSet As DataSet, ByVal soatKeys As ArrayList, ByVal tableNames As ArrayList) As DataSet

        Dim resultSet As New DataSet
        Dim viewTable As DataTable
        Dim endSet As DataSet
        Dim soatKey As String

        ' One flag per table of firstSet marks the tables already added in sorted form.
        Dim judgmentTable(firstSet.Tables.Count - 1) As Boolean
        Dim tblName As String
        'ソートをかけるテーブルが先

        For nloop = 0 To tableNames.Count - 1

            ' soatKeys and tableNames are paired by position, so soatKeys needs at least as many
            ' entries; a key is a sort expression such as ID DESC.
            tblName = CStr(tableNames(nloop))
            soatKey = CStr(soatKeys(nloop))

            For mloop = 0 To firstSet.Tables.Count - 1

                If firstSet.Tables(mloop).TableName = tblName Then

                    ' Select with no filter returns every row, ordered by the sort expression.
                    Dim dataRows() As DataRow = firstSet.Tables(tblName).Select(Nothing, soatKey)

                    ' Clone copies only the structure; the rows are then added in sorted order.
                    viewTable = firstSet.Tables(tblName).Clone

                    For iloop As Integer = 0 To dataRows.Length - 1
                        ' Column 2 is read for each row, so sorted tables need at least three
                        ' columns.
                        Console.WriteLine(dataRows(iloop)(2))

                        Dim firstRow As DataRow
                        firstRow = viewTable.NewRow
                        ' Copying ItemArray into new rows leaves them in the Added state.
                        firstRow.ItemArray = dataRows(iloop).ItemArray
                        viewTable.Rows.Add(firstRow)

                    Next

                    ' Naming one table twice in tableNames would add a second table of that name
                    ' and throw DuplicateNameException.
                    resultSet.Tables.Add(viewTable)
                    judgmentTable(mloop) = True

                End If

            Next

        Next

        ' Tables not named are copied with their data after the sorted ones, keeping firstSet's
        ' order among themselves.
        For oloop = 0 To firstSet.Tables.Count - 1

            If judgmentTable(oloop) = False Then
                viewTable = firstSet.Tables(oloop).Clone
                viewTable = firstSet.Tables(oloop).Copy
                resultSet.Tables.Add(viewTable)
            End If
        Next

        endSet = resultSet.Clone
        ' Copy gives the caller a DataSet separate from resultSet.
        endSet = resultSet.Copy

        Return endSet

    End Function

    ''' <summary>
    ''' データセットのテーブルをソートする
    ''' </summary>
    ''' <param name="soatKeys">ソートキー</param>
    ''' <param name="tableNames">テーブル名リスト</param>
    ''' <param name="databasePath">パス</param>
    ''' <param name="schemaPath">スキーマパス</param>
    ''' <param name="noCutFlg">無視</param>
    ''' <returns>ソートされたデータセット</returns>
    ''' <remarks></remarks>
    Friend Function getXmltable(ByVal soatKeys As ArrayList, ByVal tableNames As ArrayList, _
    ByVal databasePath As String, ByVal schemaPath As String, ByVal noCutFlg As Boolean) As DataSet

        Dim objDataSet As DataSet = New DataSet

        Try
            objDataSet.ReadXmlSchema(schemaPath)

            ' An empty databasePath loads only the schema, so each table holds just the
            ' placeholder row.
            If databasePath <> "" Then
                objDataSet.ReadXml(databasePath)
            End If
        Catch ex As Exception
            MessageBox.Show("エラー1010" & vbCrLf & vbCrLf & "データベースに接続できません", nicName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            Exit Function
        End Try

        Dim resultSet As New DataSet
        Dim dataRows() As DataRow
        Dim dataRow As DataRow
        Dim dataTable1 As DataTable

        Dim differentLine As String
        Dim idCount As Integer = 0

        For Each tableNam As String In tableNames

            differentLine = "説明 DESC, ID ASC"

            ' Each table named must exist in the schema; an unknown name gives Nothing, and Select
            ' then throws.
            dataRows = objDataSet.Tables(tableNam).Select(Nothing, CStr(soatKeys(idCount)))
            dataTable1 = objDataSet.Tables(tableNam).Clone
            ' A placeholder row comes first: columns 0 and 1 get 0 and columns 2 and 3 get fixed
            ' text, so every table needs at least four columns that accept these values.
            dataRow = dataTable1.NewRow
            dataRow(0) = 0
            dataRow(1) = 0
            dataRow(2) = "選択"
            dataRow(3) = "未選択状態"
            dataTable1.Rows.Add(dataRow)

            For iloop = 0 To dataRows.Length - 1
                Console.WriteLine(dataRows(iloop)(2))

                dataRow = dataTable1.NewRow
                ' The sorted rows follow the placeholder, copied by ItemArray.
                dataRow.ItemArray = dataRows(iloop).ItemArray
                dataTable1.Rows.Add(dataRow)

            Next

            resultSet.Tables.Add(dataTable1)
            ' idCount moves on to the sort key for the next table name.
            idCount += 1

        Next

        Return resultSet

    End Function

End Class

''' <summary>
''' Mono's combo cell shows the stored value, stores the shown text and opens on the first item.
''' This one maps the two through the column's list by DisplayMember and ValueMember and opens on
''' the cell's value, as the framework's cell does.
''' </summary>
Friend Class comboCell
    Inherits DataGridViewComboBoxCell

    ''' <summary>
    ''' Searches the DataTable bound as the owning column's DataSource for a row whose fromMember
    ''' text equals the value's text and returns its toMember field; with no match the value comes
    ''' back unchanged. With createCombo's table, value 3 shows the Display text of the row whose
    ''' Value is 3.
    ''' </summary>
    Private Function lookup(ByVal value As Object, ByVal fromMember As String, ByVal toMember As String) As Object
        For Each item As DataRow In CType(CType(OwningColumn, DataGridViewComboBoxColumn).DataSource, DataTable).Rows
            If item(fromMember).ToString = value.ToString Then Return item(toMember)
        Next
        Return value
    End Function

    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As System.ComponentModel.TypeConverter, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal context As DataGridViewDataErrorContexts) As Object
        ' Nothing and DBNull show as an empty cell.
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return lookup(value, ValueMember, DisplayMember).ToString
    End Function

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        ' GetValue reads the stored value of the row being edited, so the dropdown opens on the
        ' matching item.
        Dim value As Object = GetValue(rowIndex)
        ' The new row has no value yet, and the combo refuses Nothing.
        If value IsNot Nothing AndAlso Not IsDBNull(value) Then CType(DataGridView.EditingControl, ComboBox).SelectedValue = value
    End Sub

    Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal valueTypeConverter As System.ComponentModel.TypeConverter) As Object
        ' Text typed or picked is turned back into the stored value; text with no matching row is
        ' returned as it is.
        Return lookup(formattedValue, DisplayMember, ValueMember)
    End Function
End Class
