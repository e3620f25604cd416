' Turns a database file path into an OLE DB connection string and runs Jet or ACE commands against
' Access files, Excel workbooks and CSV folders. createTable turns a DataTable's column type names
' into a CREATE TABLE statement through interpretAccess. dataAdd sends one INSERT per row, built
' by createData in the SqlText part, which formats each value with typeData. Each method that
' opens an OleDbConnection builds it from createCommand and closes it before returning;
' createTable and dataAdd also dispose the DataTable they are given on every exit. dataNum_,
' typeData_ and typeSql form a separate path keyed by numeric type codes, and s_hmsConv formats a
' count of seconds.
Option Explicit On

Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Windows.Forms
Imports System.Data.OleDb

Partial Class dataOperates

    ''' <summary>
    ''' データベースパスから接続文字列を生成する
    ''' </summary>
    ''' <param name="databeseName">ファイル名</param>
    ''' <returns>接続文字列</returns>
    ''' <remarks></remarks>
    Private Function createCommand(ByVal databeseName As String) As String
        ' The provider and options are picked by file extension, so one path argument serves
        ' Access, Excel and CSV sources; callers pass the full path including the extension.
        Dim extStr As String
        Dim sqlCom As String


        ' GetExtension keeps the leading dot and the case of the path, and the tests below compare
        ' exactly, so for example .MDB or .txt match no branch.
        extStr = Path.GetExtension(databeseName)

        ' Older .mdb and .mde files open through the Jet 4.0 provider, with a database password
        ' option in the string.
        If extStr = ".mde" Or extStr = ".mdb" Then
            sqlCom = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" _
                            & databeseName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        ElseIf extStr = ".accdb" Or extStr = ".accde" Then
            ' The .accdb and .accde formats need the ACE 12.0 provider, which reads them where Jet
            ' 4.0 cannot; the same password option is passed.
            sqlCom = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" _
                            & databeseName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        ElseIf extStr = ".csv" Then
            ' The text driver's source is the file's folder, and the file is named as the table.
            ' HDR=NO makes the first line data, and columns get default names F1, F2 and so on.
            sqlCom = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" _
                            & Path.GetDirectoryName(databeseName) & "\" & ";Extended Properties=""Text;HDR=NO;FMT=Delimited"""
        ElseIf extStr = ".xls" Then

            ' Excel 8.0 covers the .xls format; HDR=No makes the first sheet row data, so a header
            ' row comes back as an ordinary row.
            sqlCom = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" _
                              & databeseName & ";Extended Properties=""Excel 8.0;HDR=No;"""
        ElseIf extStr = ".xlsx" Then
            ' IMEX=1 makes the ACE driver read columns of mixed content as text instead of
            ' settling on one type and returning null for cells that don't fit it.
            sqlCom = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" _
                            & databeseName & ";Extended Properties=""Excel 12.0 Xml;HDR=NO;IMEX=1"""
        End If

        ' Is Nothing when no branch matched; setting that as ConnectionString leaves it empty, and
        ' Open then throws, which the callers catch.
        Return sqlCom

    End Function

    ''' <summary>
    ''' Builds a folder path on the drive that holds the running assembly: with the program at
    ''' C:\apps\bin\tool.exe, GetPathRoot gives C:\ and a fixed folder name with a trailing
    ''' backslash is appended.
    ''' </summary>
    Private Function getrootDrive() As String
        Dim assem As System.Reflection.Assembly
        Dim outDirectory As String
        Dim dbpath As String

        outDirectory = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)

        Return (System.IO.Path.GetPathRoot(System.Reflection.Assembly.GetExecutingAssembly().Location) & "データベース\")

    End Function

    ''' <summary>
    ''' データベースのスキーマを取得する
    ''' </summary>
    ''' <param name="dbPath">String データベースのフルパス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function getSchema(ByVal dbPath As String) As ArrayList

        Dim sqlcom As String
        Dim genDirectory As String

        sqlcom = createCommand(dbPath)
        Dim tablelist As New ArrayList

        Return tablelist

    End Function

    ''' <summary>
    ''' データベースのスキーマをArrayListに変換
    ''' </summary>
    ''' <param name="tableName"></param>
    ''' <param name="databasePath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function getTableschema(ByVal tableName As String, ByVal databasePath As String) As ArrayList
        Dim dbcon As New OleDbConnection
        Dim columnName As String
        Dim schemalist As ArrayList
        Dim dbcomm As OleDbCommand
        Dim oleDbDataAdapter1 As OleDbDataAdapter
        Dim oleDbCommandBuilder1 As OleDbCommandBuilder
        Dim dataTable1 As DataTable
        Dim typeName As String

        ' If opening fails, a warning is shown and Exit Function returns Nothing, so callers must
        ' test the result before using it.
        Try
            dbcon.ConnectionString = createCommand(databasePath)
            dbcon.Open()
        Catch ex As Exception
            MessageBox.Show("エラー1010" & vbCrLf & vbCrLf & "データベースに接続できません", nicName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            dbcon.Close()
            Exit Function
        End Try

        ' The adapter keeps a reference to this command, so the CommandText set a few lines later
        ' is the one Fill runs.
        dbcomm = dbcon.CreateCommand
        oleDbDataAdapter1 = New OleDbDataAdapter(dbcomm)
        oleDbCommandBuilder1 = New OleDbCommandBuilder(oleDbDataAdapter1)
        dataTable1 = New DataTable
        ' The table name is joined into the SQL as given, so a name with spaces or reserved words
        ' has to arrive already in square brackets.
        dbcomm.CommandText = "SELECT * FROM " & tableName
        Try
            ' All rows are read although only the column definitions are used; the provider's
            ' column types become the DataTable's DataType values.
            oleDbDataAdapter1.Fill(dataTable1)
        Catch ex As Exception
            MessageBox.Show("エラー1011" & vbCrLf & vbCrLf & "データベースに接続できません", nicName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            dbcon.Close()
            Exit Function
        End Try

        schemalist = New ArrayList
        schemalist.Clear()

        ' Each entry is the caption and the .NET type name joined by a colon, for example
        ' ID:System.Int32, in the table's column order.
        For iloop = 0 To dataTable1.Columns.Count - 1
            columnName = dataTable1.Columns(iloop).Caption
            typeName = dataTable1.Columns(iloop).DataType.ToString
            schemalist.Add(columnName & ":" & typeName)
        Next

        ' Assigning to the function name sets the return value; the cleanup below still runs
        ' before the method exits.
        getTableschema = schemalist
        dataTable1.Dispose()
        dbcomm.Dispose()
        dbcon.Close()
        oleDbDataAdapter1.Dispose()
        oleDbCommandBuilder1.Dispose()

    End Function

    Public Function MDB_CRTDATABASE(ByVal dbPath As String) As Boolean

        Dim result As Boolean = False
        Dim sqlCom As String

        sqlCom = createCommand(dbPath)

        Try
            Dim cnName As String = "sampleTable"
            result = True

        Catch ex1 As Exception
        Finally
        End Try

        Return result

    End Function

    Public Shared Function dataNum_(ByVal typeStr As String) As Integer
        Dim resultNum As Integer

        ' Maps .NET type names to the numeric codes used by typeData_ and typeSql. Unmapped or
        ' unknown names give 0, which matches no case in those functions.
        Select Case typeStr
            ' 1 is the Yes/No code: typeData_ turns it into YES or NO, and typeSql into YESNO.
            Case "System.Boolean"
                resultNum = 1
            Case "System.Byte"
                ' A Byte gets 0, the same as the unmapped names, so it has neither a value format
                ' nor a column type in the code-based functions.
                resultNum = 0
            Case "System.Char", "System.String"
                ' Go by the code rather than the trailing note: typeSql turns 18 into TEXT(50),
                ' and typeData_ quotes the value as text.
                resultNum = 18      'MEMO
            Case "System.DateTime"
                ' 16 gives DATE in typeSql and a #-delimited literal in typeData_.
                resultNum = 16      'DATE
            Case "System.Decimal"
                ' 15 gives CURRENCY in typeSql and is formatted through CDec in typeData_.
                resultNum = 15      'CURRENCY
            Case "System.Int16"
                ' 9 and 32 share the CInt path in typeData_ but map to SHORT and INTEGER in
                ' typeSql.
                resultNum = 9       'SHORT
            Case "System.Int32"
                resultNum = 32      'INTEGER
            Case "System.Int64"
                resultNum = 64      'LONG
            Case "System.Single"
                resultNum = 65      'SINGLE
            Case "System.Double"
                resultNum = 66      'DOUBLE
            Case "System.SByte"
                resultNum = 0
            Case "System.TimeSpan"
                resultNum = 0
            Case "System.UInt16"
                resultNum = 0
            Case "System.UInt32"
                resultNum = 0
            Case "System.UInt64"
                resultNum = 0
            ' resultNum is not assigned here and keeps the Integer default 0.
            Case Else
        End Select

        Return resultNum
    End Function

    ''' <summary>
    ''' テーブルをデータベースに追加する
    ''' </summary>
    ''' <param name="databasePath">String データベースのフルパス</param>
    ''' <param name="tableName">String データベースのテーブル名</param>
    ''' <param name="localTable">DataTable 生成するテーブルのDataTable型</param>
    ''' <returns>あらかじめ用意したテーブルを返す関数</returns>
    ''' <remarks></remarks>
    Friend Function createTable(ByVal databasePath As String, ByVal tableName As String, ByVal localTable As DataTable) As Boolean

        ' The connection string is built before the DataTable is read; an unknown extension gives
        ' Nothing, and the Open below then fails.
        Dim databas As String = createCommand(databasePath)
        Dim statusIsOK As Boolean = True
        Dim dbcon As New OleDbConnection
        Dim sqlcomm As String
        ' The command is created from the still closed connection and stays tied to it once the
        ' connection string is set and the connection opened.
        Dim dbcomm As OleDbCommand = dbcon.CreateCommand
        Dim columnList As New ArrayList            'カラム名リスト
        Dim dataType As New ArrayList               '型リスト
        Dim valuesList As New ArrayList             'データリスト
        Dim contimes As Integer
        Dim ifTete As Boolean

        ' Captions and type names are collected in DataTable order, which becomes the column order
        ' of the new table.
        For icn As Integer = 0 To localTable.Columns.Count - 1
            columnList.Add(localTable.Columns(icn).Caption)
            dataType.Add(localTable.Columns(icn).DataType.ToString)
        Next

        ' Every exit, success or failure, disposes the caller's DataTable along with the command.
        Try
            dbcon.ConnectionString = databas
            dbcon.Open()
        Catch ex As Exception
            ' No message is shown here; the caller learns of the failure only from the False
            ' result.
            localTable.Dispose()
            dbcomm.Dispose()
            dbcon.Close()
            Return False
        End Try

        sqlcomm = ""
        ifTete = False

        ' Stops one short of the last column so the closing parenthesis can be written without a
        ' trailing comma. The first column met here becomes the AUTOINCREMENT primary key,
        ' whatever its own type.
        For ic = 0 To columnList.Count - 2

            If Not ifTete Then
                sqlcomm = "CREATE TABLE " & tableName & "("
                sqlcomm += columnList(ic) & " " & interpretAccess("Auto") & ","
                ifTete = True
            Else
                ' Later columns take the Access type that interpretAccess gives for their .NET
                ' type name.
                sqlcomm += columnList(ic) & " " & interpretAccess(CStr(dataType(ic))) & ","
            End If

        Next

        ' ID Int32, Name String and Price Decimal give "CREATE TABLE t(ID AUTOINCREMENT CONSTRAINT
        ' PrimaryKey PRIMARY KEY,Name TEXT(50),Price CURRENCY)". With a single column the loop is
        ' empty, so the header is written here and that column gets its mapped type and no key.
        If Not ifTete Then sqlcomm = "CREATE TABLE " & tableName & "("
        ' The DataTable needs at least one column: with none, index -1 is read from the list and
        ' ArgumentOutOfRangeException is thrown.
        sqlcomm += columnList(columnList.Count - 1) & " " & interpretAccess(CStr(dataType(columnList.Count - 1))) & ")"

        dbcomm.CommandText = sqlcomm
        Try
            ' The statement fails, for instance, when the table exists already or when
            ' interpretAccess returned its marker for an unmapped type; the method then returns
            ' False.
            dbcomm.ExecuteNonQuery()
        Catch ex As Exception
            localTable.Dispose()
            dbcomm.Dispose()
            dbcon.Close()
            Return False
        End Try

        sqlcomm = ""

        localTable.Dispose()
        dbcomm.Dispose()
        dbcon.Close()

        Return statusIsOK

    End Function

    ''' <summary>
    ''' データテーブルをデータベースに登録する
    ''' </summary>
    ''' <param name="databasePath">String データベースのフルパス</param>
    ''' <param name="tableName">String データベースの登録するテーブル名</param>
    ''' <param name="localTable">DataTable 登録オブジェクトのデータテーブル</param>
    ''' <returns>登録できたらTrue</returns>
    ''' <remarks></remarks>
    Friend Function dataAdd(ByVal databasePath As String, ByVal tableName As String, ByVal localTable As DataTable) As Boolean

        ' An unknown extension ends as in createTable: Open throws and False is returned.
        Dim databas As String = createCommand(databasePath)
        Dim statusIsOK As Boolean = True
        Dim dbcon As New OleDbConnection
        Dim dbcomm As OleDbCommand = dbcon.CreateCommand
        Dim schemalist As New ArrayList     'Sql文の値その１
        Dim columnList As New ArrayList     'Sql文の値その２
        Dim valuesList As New ArrayList     'Sql文の値その３

        ' schemalist holds the type names and columnList the captions, both in column order, and
        ' createData pairs them up by index.
        For icn As Integer = 0 To localTable.Columns.Count - 1
            columnList.Add(localTable.Columns(icn).Caption)
            schemalist.Add(localTable.Columns(icn).DataType.ToString)
        Next

        Try
            dbcon.ConnectionString = databas
            dbcon.Open()
        Catch ex As Exception
            localTable.Dispose()
            dbcomm.Dispose()
            dbcon.Close()
            Return False
        End Try

        ' valuesList holds at most one statement at a time: it is filled with the current row's
        ' INSERT and cleared once that row has run.
        valuesList.Clear()

        'INSERT用のSQL文作成
        For Each putRowList As DataRow In localTable.Rows
            ' The INSERT names no columns, so the DataTable's column count and order must match
            ' the target table; rows are sent in Rows order.
            valuesList.Add(createData(tableName, schemalist, columnList, putRowList))

            For Each comand As String In valuesList

                dbcomm.CommandText = comand
                Try
                    ' No transaction is used: when a row fails, rows already inserted stay in the
                    ' database and the method returns False.
                    dbcomm.ExecuteNonQuery()
                Catch ex As Exception

                    localTable.Dispose()
                    dbcomm.Dispose()
                    dbcon.Close()
                    Return False
                End Try
            Next

            valuesList.Clear()      '一行処理が終わったらクリアする

        Next

        localTable.Dispose()
        dbcomm.Dispose()
        dbcon.Close()

        Return statusIsOK

    End Function

    ''' <summary>
    ''' オブジェクトの型の名称からアクセス用の名称に変換する
    ''' </summary>
    ''' <param name="typeName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function interpretAccess(ByVal typeName As String) As String

        ' Maps a .NET type name, or the pseudo-name Auto, to the Access column type written into
        ' CREATE TABLE.
        Select Case typeName

            Case "Auto"
                ' createTable passes Auto for its first column, which thereby becomes an
                ' AutoNumber primary key.
                Return "AUTOINCREMENT CONSTRAINT PrimaryKey PRIMARY KEY"
            Case "System.Boolean"
                Return "YESNO"
            Case "System.Byte"
                Return "BYTE"
            Case "System.Char", "System.String"
                ' Both characters and strings become a TEXT column of 50 characters.
                Return "TEXT(50)"
            Case "System.DateTime"
                Return "DATETIME"
            Case "System.Decimal"
                Return "CURRENCY"
            Case "System.Int16"
                Return "SHORT"
            Case "System.Int32"
                Return "INTEGER"
            Case "System.Int64"
                Return "LONG"
            Case "System.Single"
                Return "SINGLE"
            Case "System.Double"
                Return "DOUBLE"
            Case "System.SByte"
                MessageBox.Show("解釈できないデータ型です。", "System.SByte", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                ' The marker makes the CREATE TABLE text invalid, so the execute in createTable
                ' fails and it returns False after this message.
                Return "∞"
            Case "System.TimeSpan"
                MessageBox.Show("解釈できないデータ型です。", "System.TimeSpan", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return "∞"
            Case "System.UInt16"
                MessageBox.Show("解釈できないデータ型です。", "System.UInt16", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return "∞"
            Case "System.UInt32"
                MessageBox.Show("解釈できないデータ型です。", "System.UInt32", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return "∞"
            Case "System.UInt64"
                MessageBox.Show("解釈できないデータ型です。", "System.UInt64", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return "∞"
            Case "System.DBNull"
                MessageBox.Show("解釈できないデータ型です。", "System.DBNull", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return "∞"
            ' Any other name, such as System.Byte[] or System.Guid, ends the same way with a
            ' general message.
            Case Else
                MessageBox.Show("データ型にあてはまりません。", "No_Class", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return "∞"
        End Select
    End Function

    ''' <summary>
    ''' 型に応じた通常の文字列に文字列を変換する
    ''' </summary>
    ''' <param name="dataStr">いじりたいオブジェクト型データ</param>
    ''' <param name="typeName">型の名称を文字列にしたもの:string</param>
    ''' <returns>文字列に対応した最終データ５</returns>
    ''' <remarks></remarks>
    Friend Function typeData(ByVal dataStr As Object, ByVal typeName As String) As String

        ' DBNull is written as NULL, so a stored null stays null. Only a Yes/No column, which holds
        ' no null, gets NO instead.
        If IsDBNull(dataStr) AndAlso typeName <> "System.Boolean" Then Return "NULL"
        Select Case typeName
            Case "System.Boolean"
                If IsDBNull(dataStr) Then
                    Return "NO"
                ElseIf dataStr = "True" Then
                    Return "YES"
                Else
                    Return "NO"
                End If
            ' Byte values get no format here, though interpretAccess gives Byte a column type; the
            ' marker reaches the INSERT or UPDATE text and that execute fails.
            Case "System.Byte"
                MessageBox.Show("不明なデータ型です。", "System.Byte", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return "∞"
            Case "System.Char", "System.String"
                Try
                    ' Quotes are doubled, so O'Neil becomes 'O''Neil'.
                    Return "'" & Replace(CStr(dataStr), "'", "''") & "'"
                Catch ex As Exception
                    ' A value that CStr cannot convert becomes an empty text literal.
                    Return "''"
                End Try
            Case "System.DateTime"
                Try
                    ' CStr uses the current culture's date format.
                    Return "#" & CStr(CDate(dataStr)) & "#"
                Catch ex As Exception
                    ' A value CDate cannot convert gives the empty ## literal.
                    Return "##"
                End Try
            Case "System.Decimal"
                Try
                    ' CStr uses the current culture, so under a culture with a comma separator 1.5
                    ' is written as 1,5.
                    Return CStr(CDec(dataStr))
                Catch ex As Exception
                    ' A failed conversion writes 0 in place of the value.
                    Return "0"
                End Try
            Case "System.Int16"
                Try
                    ' A failed conversion is written as 0. CInt rounds half to even, so "2.5"
                    ' becomes 2.
                    Return CStr(CInt(dataStr))
                Catch ex As Exception
                    Return "0"
                End Try
            Case "System.Int32"
                Try
                    ' CInt accepts numeric text and Booleans; values outside the Int32 range throw
                    ' and are written as 0.
                    Return CStr(CInt(dataStr))
                Catch ex As Exception
                    Return "0"
                End Try
            Case "System.Int64"
                Try
                    ' CLng covers the full Int64 range.
                    Return CStr(CLng(dataStr))
                Catch ex As Exception
                    Return "0"
                End Try
            Case "System.Single"
                Try
                    ' Single and Double text also follows the current culture's decimal separator.
                    Return CStr(CSng(dataStr))
                Catch ex As Exception
                    Return "0"
                End Try
            Case "System.Double"
                Try
                    Return CStr(CDbl(dataStr))
                Catch ex As Exception
                    Return "0"
                End Try
            Case "System.SByte"
                MessageBox.Show("不明なデータ型です。", "System.SByte", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return "∞"
            Case "System.TimeSpan"
                MessageBox.Show("不明なデータ型です。", "System.TimeSpan", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return "∞"
            Case "System.UInt16"
                MessageBox.Show("不明なデータ型です。", "System.UInt16", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return "∞"
            Case "System.UInt32"
                MessageBox.Show("不明なデータ型です。", "System.UInt32", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return "∞"
            Case "System.UInt64"
                MessageBox.Show("不明なデータ型です。", "System.UInt64", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return "∞"
            Case "System.DBNull"
                MessageBox.Show("不明なデータ型です。", "System.DBNull", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return "∞"
            ' Any other type name shows its message and returns the marker.
            Case Else
                MessageBox.Show("データ型にあてはまりません。", "No_Class", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return "∞"
        End Select
    End Function

    ''' <summary>
    ''' Counterpart of typeData keyed by the codes of dataNum_. It has no DBNull-to-NULL step, so a
    ''' DBNull fails conversion: numeric codes give 0, text gives '' and dates give ##.
    ''' </summary>
    Public Shared Function typeData_(ByVal dataStr As Object, ByVal typeNum As Integer) As String

        Select Case typeNum
            Case 1          'Boolean:1
                ' AndAlso stops before the comparison when the value is DBNull, which then gives
                ' NO.
                Return If(Not IsDBNull(dataStr) AndAlso dataStr = "True", "YES", "NO")
            Case 18         'CHAR:18
                Try
                    Return "'" & Replace(CStr(dataStr), "'", "''") & "'"
                Catch ex As Exception
                    Return "''"
                End Try
            ' 19 is handled like 18, though dataNum_ never returns 19.
            Case 19
                Try
                    Return "'" & Replace(CStr(dataStr), "'", "''") & "'"
                Catch ex As Exception
                    Return "''"
                End Try
            Case 16         'Date:16
                Try
                    Return "#" & CStr(CDate(dataStr)) & "#"
                Catch ex As Exception
                    Return "##"
                End Try
            Case 15         'Decimal:15
                Try
                    Return CStr(CDec(dataStr))
                Catch ex As Exception
                    Return "0"
                End Try
            ' Both the Int16 and Int32 codes use CInt, so the Int16 code accepts values beyond the
            ' Short range here.
            Case 9, 32
                Try
                    Return CStr(CInt(dataStr))
                Catch ex As Exception
                    Return "0"
                End Try
            Case 64
                Try
                    Return CStr(CLng(dataStr))
                Catch ex As Exception
                    Return "0"
                End Try
            Case 65
                Try
                    Return CStr(CSng(dataStr))
                Catch ex As Exception
                    Return "0"
                End Try
            Case 66
                Try
                    Return CStr(CDbl(dataStr))
                Catch ex As Exception
                    Return "0"
                End Try
            ' Code 0 and any other unlisted code reach the end with no Return, so the result is
            ' Nothing.
            Case Else

        End Select

    End Function


    ''' <summary>
    ''' Gives the Access column type for a type code; 17 is not produced by dataNum_, and unlisted
    ''' codes, 0 among them, leave the result Nothing.
    ''' </summary>
    Public Shared Function typeSql(ByVal typeNum As Integer) As String

        Select Case typeNum
            Case 1
                typeSql = "YESNO"
            Case 17
                typeSql = "MEMO"
            Case 18, 19
                typeSql = "TEXT(50)"
            Case 16         'Date:16
                ' DATE here, while interpretAccess writes DATETIME for the same .NET type.
                typeSql = "DATE"
            Case 15         'Decimal:15
                typeSql = "CURRENCY"
            Case 9
                typeSql = "SHORT"
            Case 32
                typeSql = "INTEGER"
            Case 64
                typeSql = "LONG"
            Case 65
                typeSql = "SINGLE"
            Case 66
                typeSql = "DOUBLE"
            Case Else

        End Select

    End Function

    ''' <summary>
    ''' Classifies a value by its runtime type code, not by the declared type of a column.
    ''' </summary>
    Private Function Nothig_retObjnumber(ByVal Obj As Object) As Integer
        Dim outDataTypeCode As Integer
        Try
            ' A Nothing argument throws on GetType, and the Catch returns 0.
            outDataTypeCode = Type.GetTypeCode(Obj.GetType)

            Select Case outDataTypeCode
                ' All five numeric kinds share code 9; Int16, Boolean and the other types fall to
                ' Case Else.
                Case TypeCode.Int32, TypeCode.Int64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Nothig_retObjnumber = 9
                Case TypeCode.DBNull
                    Nothig_retObjnumber = 2
                Case TypeCode.DateTime
                    Nothig_retObjnumber = 16
                Case TypeCode.String
                    Nothig_retObjnumber = 18
                ' After the message the result stays at the default 0.
                Case Else
                    MessageBox.Show("不明なデータ型番号です。", "retObjnumber", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End Select

        Catch ex As Exception
            Nothig_retObjnumber = 0
        End Try
    End Function

    ''' <summary>
    ''' 変換するデータと適切な変換方式を指定。
    ''' </summary>
    ''' <param name="expStr">データ</param>
    ''' <param name="parameStr">データの変換方式</param>
    ''' <returns>変換されたデータ</returns>
    ''' <remarks></remarks>
    Friend Function convFormat(ByVal expStr As String, ByVal parameStr As String) As String

        ' Only the s-hms format name is handled; any other shows a message whose OK or Cancel
        ' answer is not read, and Nothing is returned.
        If parameStr = "s-hms" Then
            Return s_hmsConv(expStr)
        Else
            MessageBox.Show("パラメータが定義されていません", "エラー", System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Question)
        End If

    End Function

    ''' <summary>
    ''' ''秒を〇時間□分■秒に変換する
    ''' </summary>
    ''' <param name="secStr">String　秒数文字列</param>
    ''' <returns>String　「〇時間□分■秒」</returns>
    ''' <remarks></remarks>
    Private Function s_hmsConv(ByVal secStr As String) As String

        Dim hr As Integer
        Dim mi As Integer
        Dim reSt As String
        ' CInt throws InvalidCastException on non-numeric text, which this method does not catch;
        ' text with a fraction is rounded first.
        Dim seccon As Integer = CInt(secStr)
        Dim sec As Integer
        Dim totalMin As Integer

        ' Below 60, which includes 0 and negative counts, only the seconds part is written, so 0
        ' gives 0 followed by the seconds unit.
        If seccon < 60 Then
            sec = seccon
            reSt = sec.ToString & "秒"
        Else
            ' Worked example: 3725 gives sec 5 and 62 whole minutes; the next block turns 62 into
            ' mi 2 and hr 1, and the result is 1, 2 and 5, each followed by its unit.
            sec = seccon Mod 60
            mi = CInt((seccon - sec) / 60)
            ' hr stays 0 under an hour, so the hours part is left out.
            If mi >= 60 Then
                totalMin = mi
                mi = totalMin Mod 60
                hr = CInt((totalMin - mi) / 60)
            End If
            If hr > 0 Then
                reSt = hr & "時間"
            End If
            ' reSt is still Nothing when no hours were written; &= treats it as an empty string.
            If mi > 0 Then
                reSt &= mi & "分"
            End If
            ' Zero parts are skipped: 3600 gives only the hours part and 120 only the minutes
            ' part.
            If sec > 0 Then
                reSt &= sec & "秒"
            End If
        End If

        Return reSt

    End Function

End Class
