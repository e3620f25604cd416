' Builds the INSERT, DELETE and UPDATE texts that dataAdd and dataUpdate execute. Each function
' takes parallel lists of .NET type names and column captions in DataTable column order, together
' with one row, and formats every value through typeData. Column 0 is treated as the key: DELETE
' and the UPDATE WHERE clause match on its original value, and UPDATE never sets it.
Partial Class dataOperates

    ''' <summary>
    ''' INSERT用のSQL文作成
    ''' </summary>
    ''' <param name="tableName">挿入するテーブル名</param>
    ''' <param name="dataKind1">値の型のリスト</param>
    ''' <param name="dataTitle1">カラム名のリスト</param>
    ''' <param name="Row">挿入データのデータテーブル型１レコード</param>
    ''' <returns>SQL文</returns>
    ''' <remarks></remarks>
    Private Function createData(ByVal tableName As String, ByVal dataKind1 As ArrayList, ByVal dataTitle1 As ArrayList, ByVal Row As DataRow) As String

        Dim createDataComm As String = ""
        Dim contimesValue As String
        Dim listType As String
        Dim writeOut As Boolean = False
        Dim iLst As Integer = dataKind1.Count

        ' No column list is written, so values are positional and must follow the target table's
        ' column order.
        createDataComm = "INSERT INTO " & tableName & " VALUES ("

        ' The last column is written after the loop so no trailing comma is left; a row with ID 3
        ' and Name A for table t gives INSERT INTO t VALUES (3, 'A').
        For icntb As Integer = 0 To iLst - 2

            contimesValue = CStr(dataTitle1(icntb))
            listType = CStr(dataKind1(icntb))
            ' Reads the current version of the row, which suits Added rows and the new values of a
            ' changed one.
            createDataComm &= typeData(Row(contimesValue), listType)    '値
            createDataComm &= ", "

        Next

        contimesValue = CStr(dataTitle1(iLst - 1))                      '最終列
        listType = CStr(dataKind1(iLst - 1))
        createDataComm &= typeData(Row(contimesValue), listType)        '値
        createDataComm &= ")"

        Return createDataComm

    End Function

    ''' <summary>
    ''' DELETE用のSQL文作成
    ''' </summary>
    ''' <param name="tableName">削除するテーブル名</param>
    ''' <param name="dataKind1">値の型のリスト</param>
    ''' <param name="dataTitle1">カラム名のリスト</param>
    ''' <param name="Row">挿入データのデータテーブル型１レコード</param>
    ''' <returns>SQL文</returns>
    ''' <remarks></remarks>
    Private Function deleteData(ByVal tableName As String, ByVal dataKind1 As ArrayList, ByVal dataTitle1 As ArrayList, ByVal Row As DataRow) As String

        Dim contimesValue As String
        Dim createCommDel As String
        Dim writeOut As Boolean = False

        contimesValue = CStr(dataTitle1(0))
        createCommDel = "DELETE FROM " & tableName & " WHERE "
        ' The Original version is read because a Deleted row has no current values, and reading
        ' them would throw.
        createCommDel &= contimesValue & " = " & typeData(Row(contimesValue, DataRowVersion.Original), CStr(dataKind1(0)))     'IDは常に0番

        Return createCommDel

    End Function

    ''' <summary>
    ''' UPDATA用のSQL文作成
    ''' </summary>
    ''' <param name="tableName">変更するテーブル名</param>
    ''' <param name="dataKind">値の型のリスト</param>
    ''' <param name="dataTitle">カラム名のリスト</param>
    ''' <param name="Row">挿入データのデータテーブル型１レコード</param>
    ''' <returns>SQL文</returns>
    ''' <remarks></remarks>
    Private Function addData(ByVal tableName As String, ByVal dataKind As ArrayList, ByVal dataTitle As ArrayList, ByVal Row As DataRow) As String
        Dim createCommDel As String
        Dim contentValue As Object
        Dim iList As Integer = dataKind.Count
        Dim baseValue As String
        Dim listType As String
        Dim writeOut As Boolean = False

        writeOut = False
        createCommDel = "UPDATE " & tableName & " SET "

        ' Starts at 1 so column 0 is never set; with two columns the loop is empty and only column
        ' 1 is set after it.
        For ic = 1 To iList - 2

            baseValue = CStr(dataTitle(ic))

            contentValue = Row(baseValue)
            listType = CStr(dataKind(ic))

            ' DBNull is passed on as it is, and typeData writes it as NULL.
            createCommDel &= baseValue & " = " & typeData(contentValue, listType) & ", "

        Next

        baseValue = CStr(dataTitle(iList - 1))
        contentValue = Row(baseValue)
        listType = CStr(dataKind(iList - 1))
        createCommDel &= baseValue & " = " & typeData(contentValue, listType)

        baseValue = CStr(dataTitle(0))
        listType = CStr(dataKind(0))
        createCommDel &= " WHERE "
        ' The original ID is first turned into text, then converted back by typeData according to
        ' column 0's type.
        createCommDel &= baseValue & " = " & typeData(CStr(Row(baseValue, DataRowVersion.Original)), listType)

        Return createCommDel
    End Function

End Class
