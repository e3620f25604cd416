' Holds the input handling, data loading and print helpers of a date-entry form. getDatabase runs
' an OLE DB query and copies every row into the fildData string grid. The text-box handlers allow
' only digits to be typed, cap the month and day values, and check that the era, year, month and
' day together form a real date. doPrint resets the shared row, page and line counters and opens a
' modal preview of prin, provided rectAngs has been filled. calcFlg reduces one column of
' tabelDatum to a total or a count, depending on the text of a rectAngs entry.
Partial Public Class Form14
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Layout entries that doPrint and calcFlg read; doPrint does nothing while this is Nothing.
    ''' </summary>
    Private rectAngs() As rectInfo
    ''' <summary>
    ''' Query result grid indexed (row, item), with database nulls stored as empty strings.
    ''' </summary>
    Private fildData(,) As String
    Private printLine As Short
    Private rectFlg As Boolean
    Private currentRow As Integer
    Private currentPage As Integer
    Private ppd As PrintPreviewDialog

    Private Sub getDatabase(ByVal connectionString As String, ByVal tableName As String, ByVal dbItems As ArrayList,
                             ByVal whereCondition As ArrayList, ByVal orderCondition As ArrayList,
                             ByVal fieldNames As ArrayList, ByVal dataKind As ArrayList)

        Dim cn As New System.Data.OleDb.OleDbConnection(connectionString)
        Dim cm As System.Data.OleDb.OleDbCommand = cn.CreateCommand()
        Dim dr As System.Data.OleDb.OleDbDataReader
        fildData = Nothing
        Dim recordCount As Integer

        Try
            cn.Open()

            Dim sqlString As String

            ' COUNT(*) covers the whole table without the WHERE clause, and it sizes the grid
            ' below.
            sqlString = "SELECT COUNT(*) FROM " + tableName
            cm.CommandText = sqlString

            recordCount = cm.ExecuteScalar

            Dim whereString As String, b As Boolean
            whereString = ""
            b = False
            ' Conditions are joined with AND after one WHERE, so {"a=1","b=2"} gives " WHERE a=1
            ' AND b=2".
            For Each w As String In whereCondition
                If b = False Then
                    whereString = whereString + " WHERE " + w
                    b = True
                Else
                    whereString = whereString + " AND " + w
                End If
            Next

            Dim orderString As String
            orderString = ""
            b = False
            For Each w As String In orderCondition
                If b = False Then
                    orderString = orderString + " ORDER BY " + w
                    b = True
                Else
                    orderString = orderString + ", " + w
                End If
            Next


            Dim fieldString As String
            fieldString = ""
            b = False
            For Each w As String In dbItems
                If b = False Then
                    fieldString = " " + w
                    b = True
                Else
                    fieldString = fieldString + ", " + w
                End If
            Next

            ' With no items listed, the query becomes SELECT * and the WHERE and ORDER BY text is
            ' dropped.
            If b = False Then
                cm.CommandText = "SELECT * FROM " + tableName
            Else
                cm.CommandText = "SELECT" + fieldString + " FROM " + tableName + whereString + orderString
            End If

            dr = cm.ExecuteReader()

            ' The grid has one column for each item in dbItems, in the same order as the reader
            ' fills it.
            ReDim Preserve fildData(recordCount - 1, dbItems.Count - 1)
            If recordCount > 0 Then
                Try
                    Dim x As Integer
                    '文字列の配列に値を設定していく。
                    x = -1
                    While dr.Read()
                        x = x + 1
                        Dim y As Integer
                        y = -1
                        For Each w As String In dbItems
                            y = y + 1
                            If IsDBNull(dr(w)) = True Then
                                fildData(x, y) = ""
                            Else
                                fildData(x, y) = dr(w)
                            End If

                        Next
                    End While
                Catch ex As Exception
                    ' Rethrowing keeps the full text of the original exception, stack trace
                    ' included, as the new message.
                    Throw New Exception(ex.ToString)
                Finally
                    If dr Is Nothing = False Then
                        dr.Close()
                        dr = Nothing
                    End If
                End Try
            End If


        Catch ex As Exception
            Throw New Exception(ex.ToString)
        Finally
            ' The connection is closed on both the success path and the failure path.
            If cn Is Nothing = False Then
                cn.Close()
                cn = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Turns a parseable entry into the standard date text, and reselects the whole entry when it
    ''' can't be parsed. It copies the date into TextBox2 only when TextBox2 does not already hold a
    ''' date.
    ''' </summary>
    Private Sub TextBox1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim d As Date
        If TextBox1.Text = "" Then
            Exit Sub
        End If
        Try
            d = CType(TextBox1.Text, Date)
            TextBox1.Text = CStr(d)
        Catch ex As Exception
            MsgBox("日付を入力ください" + vbCrLf + vbCrLf + "　○○/○○/○○形式で入力ください", MsgBoxStyle.OkOnly, "nicName")
            TextBox1.Focus()
            TextBox1.SelectionStart = 0
            TextBox1.SelectionLength = TextBox1.Text.Length
        End Try

        ' If getObjType reports DateTime for TextBox2's value, TextBox2 is left as it is.
        Try
            d = CType(TextBox2.Text, Date)
            Select Case getObjType(d)
                Case TypeCode.DateTime
                    Exit Sub
            End Select

        Catch ex As Exception

        End Try

        Try
            d = CType(TextBox1.Text, Date)
            TextBox1.Text = CStr(d)
            TextBox2.Text = TextBox1.Text
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Normalises TextBox2 to date text, or clears it when the text can't be parsed.
    ''' </summary>
    Private Sub TextBox2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim d As Date
        If TextBox2.Text = "" Then
            Exit Sub
        End If
        Try
            d = CType(TextBox2.Text, Date)
            TextBox2.Text = CStr(d)
        Catch ex As Exception
            TextBox2.Text = ""

        End Try
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Lets only the digits 0 to 9 and backspace through, and discards any other key.
        If ((e.KeyChar < "0"c Or e.KeyChar > "9"c)) And (CStr(e.KeyChar) <> vbBack) Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Keeps at most two characters. When the box is emptied, it refills with the current two-digit
    ''' Japanese-era year. Setting Text raises this event again, but the text is then at most two
    ''' characters, so no loop follows.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim objCulture As New System.Globalization.CultureInfo("ja-JP", True)

        objCulture.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()
        '現在日時取得
        Dim datetmp As Date = Now
        '和暦の年（yy）を取得
        Dim strWareki As String = datetmp.ToString("yy", objCulture)

        If TextBox1.Text.Length > 2 Then
            TextBox1.Text = TextBox1.Text.Substring(0, 2)

        ElseIf TextBox1.Text = "" Then
            TextBox1.Text = strWareki
        End If

    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        If ((e.KeyChar < "0"c Or e.KeyChar > "9"c)) And (CStr(e.KeyChar) <> vbBack) Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Month values above 12 are replaced with "12". IsNumeric guards CInt against empty text.
    ''' </summary>
    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
        If IsNumeric(TextBox7.Text) AndAlso CInt(TextBox7.Text) > 12 Then
            TextBox7.Text = "12"
        End If
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        ' Besides the digit filter, a third digit is refused unless selected text is being
        ' replaced: with "12" and nothing selected, 2 - 0 >= 2 blocks the key; with one character
        ' selected, 2 - 1 = 1 lets it through.
        If ((e.KeyChar < "0"c Or e.KeyChar > "9"c)) And (CStr(e.KeyChar) <> vbBack) Then
            e.Handled = True
        ElseIf TextBox8.Text.Length - TextBox8.SelectionLength >= 2 And CStr(e.KeyChar) <> vbBack Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.Leave


    End Sub
    ''' <summary>
    ''' Joins Label1 (matched by the era specifier gg), the year, the month and the day, such as era
    ''' text + "5年2月30日". It then parses the result under the Japanese calendar, and a date that
    ''' does not exist, like 30 February, shows the message.
    ''' </summary>
    Private Sub TextBox8_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.LostFocus

        Dim objCulture As New System.Globalization.CultureInfo("ja-JP", True)

        objCulture.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()


        Dim wrkDate As String
        wrkDate = Label1.Text + TextBox1.Text + "年" + TextBox7.Text + "月" + TextBox8.Text + "日"

        Dim d As DateTime
        Try
            ' 解析してDateTimeオブジェクトを作成する
            d = DateTime.ParseExact(wrkDate, "ggyy年M月d日", objCulture)
            Console.WriteLine(d.ToLongDateString())

        Catch ex As Exception

            MessageBox.Show("入力された日付は存在しません" + vbCrLf + vbCrLf + " " + vbCrLf + "  　　　　正しい日付を指定ください", nicName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        Try
            ' CInt throws on empty text, and the empty catch just leaves the box unchanged.
            If CInt(TextBox8.Text) > 31 Then
                TextBox8.Text = "31"
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same as the second half of TextBox1_Leave: TextBox1's date is copied into TextBox2 only when
    ''' TextBox2 does not already hold a date.
    ''' </summary>
    Private Sub TextBox2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim d As Date
        Try
            d = CType(TextBox2.Text, Date)
            Select Case getObjType(d)
                Case TypeCode.DateTime
                    Exit Sub
            End Select

        Catch ex As Exception

        End Try

        Try
            d = CType(TextBox1.Text, Date)
            TextBox1.Text = CStr(d)
            TextBox2.Text = TextBox1.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub doPrint()

        ' The counters are zeroed before the rectAngs check, so they are reset even when no
        ' preview is shown.
        printLine = 0
        currentPage = 0
        rectFlg = False
        If rectAngs Is Nothing Then
            Exit Sub
        End If

        currentRow = 0


        ppd = New PrintPreviewDialog
        ppd.ResetText()
        ppd.Refresh()
        ppd.PrintPreviewControl.Refresh()


        ppd.PrintPreviewControl.StartPage = 0
        ppd.StartPosition = FormStartPosition.Manual
        ppd.SetBounds(0, 0, 500, 600)         ' 表示位置、サイズ
        ppd.Text = "印刷プレビュー"           ' タイトルの設定
        ppd.PrintPreviewControl.Zoom = 0.5 ' 50% の大きさで表示
        ppd.Document = prin           ' ドキュメントの設定
        ' ShowDialog is modal, so the disposal below runs only after the preview window closes.
        ppd.ShowDialog()                      ' プレビュー開始

        ppd.Dispose()                         ' 開放
        ppd.PrintPreviewControl.Dispose()     ' 開放
        ppd = Nothing


    End Sub

    ''' <summary>
    ''' Reads rectAngs(i).st: "total" sums column gr over the first tableRow rows, and "count"
    ''' followed by text counts the cells equal to that text. The result is -1 when nothing applies.
    ''' For example, "countA" with two matching cells gives -1 + 2 = 1, and the final step makes it
    ''' 2.
    ''' </summary>
    Private Function calcFlg(ByVal i As Integer) As Integer
        Dim total As Integer
        total = -1
        If rectAngs(i).st.Length < 4 Then
            Return total
        End If
        Try
            ' The first five characters choose the mode, and with "count" the rest of st is the
            ' value to compare against.
            If rectAngs(i).st.Substring(0, 5) = "total" Then
                Dim row As Integer
                Dim col As Integer
                col = rectAngs(i).gr
                For row = 0 To tableRow - 1
                    total = total + tabelDatum(row, col)
                Next
            ElseIf rectAngs(i).st.Substring(0, 5) = "count" Then
                Dim row As Integer
                Dim col As Integer
                Dim compStr As String
                col = rectAngs(i).gr
                compStr = rectAngs(i).st.Substring(5)
                For row = 0 To tableRow - 1
                    If tabelDatum(row, col) = compStr Then
                        total = total + 1
                    End If
                Next
            End If

        Catch ex As Exception
        End Try
        ' This undoes the starting -1, so a sum of 3 and 4 goes -1 + 7 = 6 and then becomes 7. A
        ' result that stays at or below -1 is returned as it is.
        If total > -1 Then
            total = total + 1
        End If

        Return total

    End Function


End Class
