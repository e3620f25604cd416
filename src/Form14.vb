' A Windows form that shows a read-only, full-row-select grid and fills its date fields with
' today's date in the Japanese era calendar. It saves its position and size to the application
' settings when it closes and restores them on load. Helper routines read a table's column layout
' from an OLE DB source, falling back to a Shift-JIS description file stored under a "データベース"
' folder on the program's drive. Other helpers build SQL clause strings, pad numbers and format
' dates. getrootDrive must run before readallKind1, because the file path is built from
' stRootName.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Text
Imports System.Globalization
Partial Public Class Form14
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents シートを保存SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents シートを読込LToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents プリンタPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 実行AToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ページ設定SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents プリンタ設定WToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ヘルプToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents テストプリントTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Folder holding the ".fdk" column-description files. It stays Nothing until getrootDrive sets
    ''' it, so readallKind1 would otherwise look for the file by bare table name.
    ''' </summary>
    Dim stRootName As String
    Private Sub getrootDrive()
        Dim enviroment1 As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        ' Takes only the drive root of the running assembly's location and appends the folder, so
        ' an assembly anywhere on drive D gives "D:\データベース\".
        stRootName = System.IO.Path.GetPathRoot(System.Reflection.Assembly.GetExecutingAssembly().Location) & "データベース\"
    End Sub
    ''' <summary>
    ''' Returns a flat list of alternating column name and integer type code, taken from the live
    ''' query when it returns at least one row and from the table's ".fdk" file otherwise.
    ''' </summary>
    Private Function readallKind1(ByVal connectionString As String, ByVal tableName As String) As ArrayList
        Dim arrAllItems As New ArrayList
        Dim conn As New OleDbConnection(connectionString)
        Dim query As String = "SELECT * FROM " & tableName
        Dim reader As OleDbDataReader
        Dim comm As OleDbCommand
        Dim Item As String
        Dim Items As String
        Dim tableItems As String
        conn.Open()
        comm = New OleDbCommand(query, conn)
        Items = ""
        ' Each line of the description file has the form "index:name,code".
        Dim fileName As String = stRootName & tableName & ".fdk"
        Dim sjisEnc As Encoding = System.Text.Encoding.GetEncoding(932)
        Try
            ' データベースから読み込む レコードは1行ではない
            reader = comm.ExecuteReader()

        Catch ex As Exception
            'データテーブル情報を得る
            Dim tableText As String = System.IO.File.ReadAllText(fileName, sjisEnc)
            ' ファイルを配列に読み込む
            Dim tableInfo() As String = System.IO.File.ReadAllLines(fileName, sjisEnc)
            ' Reading stops at the first blank line. For "0:ID,9", Split gives {"0:ID","9"}, the
            ' name becomes "ID" and the code becomes 9. A name with no colon gets IndexOf of -1,
            ' so Substring(0) keeps it whole, and a non-numeric code makes CInt throw.
            For Each tableLine As String In tableInfo
                Dim tableIem() As String = Nothing
                If tableLine <> "" Then
                    tableIem = tableLine.Split(",")
                Else
                    Exit For
                End If
                ' アイテム情報を取り出す
                ' The "index:" before each name is dropped, so the names are those of the live path.
                arrAllItems.Add(tableIem(0).Substring(tableIem(0).IndexOf(":") + 1))
                arrAllItems.Add(CInt(tableIem(1)))
            Next
            If reader IsNot Nothing Then
                reader.Close()
            End If
            conn.Close()
            Return arrAllItems
        End Try
        ' Only the first row is read. Its columns are enough to learn the names and types, so
        ' tables with no rows take the file path below.
        If reader.Read() Then
            arrAllItems.Clear()

            '行内の列数分処理する
            For i As Integer = 0 To reader.FieldCount - 1
                Items = Items & reader.GetName(i).ToString & " " & reader.GetFieldType(i).ToString & " " & reader.GetDataTypeName(i).ToString & vbCrLf

                Item = reader.GetName(i).ToString
                arrAllItems.Add(Item)
                ' Columns of any other type are left out, as they get no line in the file.
                If reader.GetDataTypeName(i).ToString = "DBTYPE_I4" Then
                    arrAllItems.Add(9)
                    ' The file line records the column's ordinal, so a skipped column leaves a gap
                    ' in the indexes, such as 0, 1, 3.
                    tableItems = tableItems & i.ToString & ":" & Item & ",9" & vbCrLf
                ElseIf reader.GetDataTypeName(i).ToString = "DBTYPE_WVARCHAR" Then
                    arrAllItems.Add(2)
                    tableItems = tableItems & i.ToString & ":" & Item & ",2" & vbCrLf
                ElseIf reader.GetDataTypeName(i).ToString = "DBTYPE_DATE" Then
                    arrAllItems.Add(16)
                    tableItems = tableItems & i.ToString & ":" & Item & ",16" & vbCrLf
                ElseIf reader.GetDataTypeName(i).ToString = "DBTYPE_WLONGVARCHAR" Then
                    arrAllItems.Add(18)
                    tableItems = tableItems & i.ToString & ":" & Item & ",18" & vbCrLf
                Else
                    ' Removes the name just added, which keeps the list in strict name and code
                    ' pairs.
                    arrAllItems.RemoveAt(arrAllItems.Count - 1)
                End If
            Next
            ' An existing file is never overwritten, so a table whose columns change keeps its old
            ' description for the fallback path.
            If Not System.IO.File.Exists(fileName) Then
                'テキストファイルが存在しない場合
                System.IO.File.WriteAllText(fileName, tableItems, sjisEnc)
            End If
            'テーブル情報はなし
        Else
            'データテーブル情報を得る
            Dim tableText As String = System.IO.File.ReadAllText(fileName, sjisEnc)
            ' ファイルを配列に読み込む
            Dim tableInfo() As String = System.IO.File.ReadAllLines(fileName, sjisEnc)
            For Each tableLine As String In tableInfo
                Dim tableIem() As String = Nothing
                If tableLine <> "" Then
                    tableIem = tableLine.Split(",")
                Else
                    Exit For
                End If
                ' アイテム情報を取り出す
                ' The "index:" before each name is dropped, so the names are those of the live path.
                arrAllItems.Add(tableIem(0).Substring(tableIem(0).IndexOf(":") + 1))
                arrAllItems.Add(CInt(tableIem(1)))
            Next

        End If
        reader.Close()
        conn.Close()

        Return arrAllItems

    End Function
    Private Sub Form14_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Stored under the "formpos14" section and read back in Form4_Load.
        SaveSetting(regName, "formpos14", "x", Left)
        SaveSetting(regName, "formpos14", "y", Top)
        SaveSetting(regName, "formpos14", "w", Width)
        SaveSetting(regName, "formpos14", "h", Height)
    End Sub
    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The defaults of 100, 100, 500 and 500 apply the first time, before any value has been
        ' saved.
        Top = GetSetting(regName, "formpos14", "y", 100)
        Left = GetSetting(regName, "formpos14", "x", 100)
        Width = GetSetting(regName, "formpos14", "w", 500)
        Height = GetSetting(regName, "formpos14", "h", 500)
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.ReadOnly = True
        DataGridView1.DataSource = avtiontable
        ' A ja-JP culture with JapaneseCalendar makes "gg" yield the era name and "yy" the year
        ' within that era, so a date in 2024 gives 令和 and 06.
        Dim dtFormat As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", True)
        dtFormat.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar

        Dim str, strd, strm, stry As String
        Dim dt As DateTime = Now
        str = dt.ToString("ggyy年M月d日", dtFormat)
        Console.WriteLine(str)
        stry = dt.ToString("gg", dtFormat)
        ' Label1 gets the era, TextBox1 the era year, TextBox7 the two-digit month and TextBox8
        ' the two-digit day, whatever the variable names suggest.
        Label1.Text = stry
        strm = dt.ToString("yy", dtFormat)
        TextBox1.Text = strm
        stry = dt.ToString("MM", dtFormat)
        TextBox7.Text = stry
        strd = dt.ToString("dd", dtFormat)
        TextBox8.Text = strd

        Try
            'グリッドの幅
            With DataGridView1

                .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("MS UI Gothic", 6)
                .Columns(0).Width = 30
                .Columns(1).Width = 50
                .Columns(2).Width = 50
                .Columns(3).Width = 50
                .Columns(4).Width = 50
                .Columns(5).Width = 50
                .Columns(6).Width = 50
                .Columns(7).Width = 50
                ' The last column takes the width left after the others. With a grid 800 wide it
                ' gets 800 - (30 + 50*7 + 40) = 380. A grid with fewer than nine columns throws
                ' here, and the empty Catch leaves the remaining widths unchanged.
                .Columns(8).Width = .Width - (30 + .Columns(1).Width * 7 + 40)
            End With
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Left-pads the text of a value to four characters: 7 gives "0007" and 123 gives "0123". Text
    ''' of five or more characters matches no branch, so the result is Nothing.
    ''' </summary>
    Private Function addZero(ByVal number As Object) As String
        If number.ToString.Length = 1 Then
            addZero = "000" & number.ToString
        ElseIf number.ToString.Length = 2 Then
            addZero = "00" & number.ToString
        ElseIf number.ToString.Length = 3 Then
            addZero = "0" & number.ToString
        ElseIf number.ToString.Length = 4 Then
            addZero = number.ToString

        End If
    End Function
    Private Function getDatatable(ByVal tableName As String, ByVal dbItems As ArrayList, ByVal whereCondition As ArrayList, ByVal orderCondition As ArrayList) As DataTable
        Dim dt As New DataTable
        Dim setFirst As Boolean
        Dim whereItem As Object
        Dim dataitem As Object
        Dim whrString, dataString, orderString As String
        Dim sqlAdapter As OleDbDataAdapter
        Dim builder As OleDbCommandBuilder

        ' Conditions are joined in list order, so {"a=1","b=2"} gives " WHERE a=1 AND b=2". An
        ' empty list leaves the string empty, and each item is inserted as raw SQL text.
        whrString = ""
        setFirst = False
        For Each whereItem In whereCondition
            If setFirst = False Then
                whrString = whrString + " WHERE " + whereItem
                setFirst = True
            Else
                whrString = whrString + " AND " + whereItem
            End If
        Next

        orderString = ""
        setFirst = False
        ' Gives " ORDER BY x, y" for {"x","y"}. An empty list adds no ordering.
        For Each orderItem In orderCondition
            If setFirst = False Then
                orderString = orderString + " ORDER BY " + orderItem
                setFirst = True
            Else
                orderString = orderString + ", " + orderItem
            End If
        Next

        dataString = ""
        setFirst = False
        ' An empty column list selects every column with " *". Otherwise the names are
        ' comma-joined after a leading space.
        If dbItems.Count = 0 Then
            dataString = " *"
        Else
            For Each dataitem In dbItems
                If setFirst = False Then
                    dataString = " " + dataitem
                    setFirst = True
                Else
                    dataString = dataString + ", " + dataitem
                End If
            Next
        End If


        Dim dt1 As New DataTable
        builder = New OleDbCommandBuilder(sqlAdapter)
        ' The query result is filled into dt and returned. dt1 is only created and disposed.
        sqlAdapter.Fill(dt)
        getDatatable = dt

        dt1.Dispose()
        sqlAdapter.Dispose()
        builder.Dispose()

    End Function
    Private Function 日付Convert(ByVal indicDat As DateTime) As String
        Dim str As String
        str = indicDat.ToString("yyyy/MM/dd")
        str = indicDat.ToString("yyyy/M/d")
        str = indicDat.ToString("yyyy年MM月dd日")
        str = indicDat.ToString("yy/MM/dd")
        str = indicDat.ToString("yyyyMMdd")


        Dim strGengou() As String
        Dim dt As DateTime = indicDat
        Dim jc As New Globalization.JapaneseCalendar

        ' JapaneseCalendar numbers the eras from 1 for 明治 to 5 for 令和, hence the -1 index. A date
        ' of 2019/5/1 gives era 5, so "R", and year 1, formatted "00" as "01". The braces in the
        ' ToString pattern pass through literally for String.Format to fill.
        strGengou = New String() {"M", "T", "S", "H", "R"}
        str = dt.ToString("{0}{1}/MM/dd")
        str = String.Format(str, strGengou(jc.GetEra(dt) - 1), jc.GetYear(dt).ToString("00"))

        strGengou = New String() {"明", "大", "昭", "平", "令"}
        str = dt.ToString("{0}{1}/M/d")
        str = String.Format(str, strGengou(jc.GetEra(dt) - 1), jc.GetYear(dt))

        strGengou = New String() {"明治", "大正", "昭和", "平成", "令和"}
        str = dt.ToString("{0}{1}/M/d")
        str = String.Format(str, strGengou(jc.GetEra(dt) - 1), jc.GetYear(dt))

        str = indicDat.ToString("MM.dd.yyyy")

        str = indicDat.ToString("yyyyMM")
        str = indicDat.ToString()
        日付Convert = str
    End Function
    Private Function getObjType(dataType) As String
        ' Returns the TypeCode of the argument's runtime type, so an Integer gives Int32. A
        ' Nothing argument has no type, so GetType throws.
        getObjType = System.Type.GetTypeCode(dataType.GetType)
    End Function
    Private Sub cmdtexts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' DirectCast throws InvalidCastException if the sender is not a TextBox. The Label handler
        ' below behaves the same way.
        MessageBox.Show(DirectCast(sender, TextBox).Name)
    End Sub
    Private Sub cmdLabels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MessageBox.Show(DirectCast(sender, Label).Name)
    End Sub


End Class
