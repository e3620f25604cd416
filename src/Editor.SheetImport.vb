' Reads rectangle layout rows from an Excel sheet or a CSV file into the form's rectAngs array,
' and parses CSV text by hand. A button handler gets a file name from fileOperate, passes it to
' xlsOpen, which fills rectAngs column by column through OLE DB, and then calls drawRectang.
' xlsOpen also sets the four count fields from the kind column; nothing here resets them, so they
' keep earlier values when a file has no such rows. CsvToArrayList1 and CountString split CSV text
' into rows and cells with regular expressions, and getCsv feeds a Shift_JIS file to that parser,
' then reads the same file again through the OLE DB text driver and builds delimited text from its
' values.
Imports System.Drawing.Printing
Imports System.Windows.Forms.PrintPreviewDialog
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms.DataGridView
Imports System.Diagnostics.FileVersionInfo

Partial Public Class Editor
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' These four counts are set only by xlsOpen, from a kind cell such as "h3": the first letter
    ''' picks the field and the rest is converted to the number.
    ''' </summary>
    Dim allCnt As Integer
    Dim hederCnt As Integer
    Dim textCnt As Integer
    Dim footerCnt As Integer
    ''' <summary>
    ''' Loads every row of sheet "swim3", or of a .csv file, into rectAngs, stopping at the first
    ''' row whose serial column is blank. Column 1 holds the kind letter, and a kind with a number
    ''' after it also sets one of the four counts.
    ''' </summary>
    Private Sub xlsOpen(ByVal getName As String)
        Using Con As New System.Data.OleDb.OleDbConnection
            Using cmd As New System.Data.OleDb.OleDbCommand
                Using Adapter As New System.Data.OleDb.OleDbDataAdapter
                    Dim dat As New DataSet
                    Dim filepath As String = getName
                    ' Used both as the Excel table name "[swim3$]" and as the DataSet table name,
                    ' including for .csv files.
                    Dim sheetname As String = "swim3"  '半始動
                    Dim extension As String = Path.GetExtension(getName)
                    ' Only .xlsx, .xls and .csv set a connection string. Any other extension leaves
                    ' it empty, so Con.Open throws.
                    If extension = ".xlsx" Then
                        ' Office2007以降(拡張子:.xlsx)
                        Con.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;" & "Data Source=" & filepath & ";" & "Extended Properties=""Excel 12.0;HDR=YES"""
                    ElseIf extension = ".xls" Then
                        ' Office97-2003(拡張子:.xls)
                        Con.ConnectionString = "provider=Microsoft.jet.OLEDB.4.0;" & "Data source=" & filepath & ";" & "Extended properties=""Excel 8.0;HDR=NO"""
                    ElseIf extension = ".csv" Then
                        ' The text driver takes the folder as the data source and the file as the table.
                        Con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Path.GetDirectoryName(filepath) & "\;" & "Extended Properties=""text;HDR=NO;FMT=Delimited"""
                    End If
                    ' With .xlsx, HDR=YES makes the first sheet row the column names, so it is not
                    ' loaded; with .xls and .csv, HDR=NO makes the first row data row 0.
                    Con.Open()
                    cmd.Connection = Con
                    cmd.CommandText = "SELECT * FROM [" & If(extension = ".csv", Path.GetFileName(filepath), sheetname & "$") & "]"
                    cmd.ExecuteNonQuery()
                    Adapter.SelectCommand = cmd
                    ' The table is named after the sheet, but the next lines read it by index 0,
                    ' so the name does not matter for .csv.
                    Adapter.Fill(dat, sheetname)
                    Dim dtTable As DataTable
                    dtTable = dat.Tables(0)
                    ' The array starts at one slot per data row and is cut short below at the
                    ' first blank serial; for example, 10 rows with row 4 blank leave
                    ' rectAngs(0..3), and a blank row 0 gives ReDim to -1, a zero-length array.
                    ReDim rectAngs(dtTable.Rows.Count - 1)
                    For x As Integer = 0 To dtTable.Rows.Count - 1
                        ' Lets the form handle pending messages between rows during a long load.
                        Application.DoEvents()
                        If IsDBNull(dtTable.Rows(x)(0)) Then
                            ReDim Preserve rectAngs(x - 1)
                            Exit For
                        End If
                        rectAngs(x).ix = dtTable.Rows(x)(0) '一連番
                        Try
                            Dim tStr As String
                            tStr = dtTable.Rows(x)(1)   '種別
                            ' For "h3", hederCnt becomes 3 and af becomes "h"; for "z9", af
                            ' becomes "z" and no count changes; a one-letter kind is stored as it
                            ' is; "hx" or a null cell throws on conversion and goes to the Catch
                            ' below.
                            If tStr.Length >= 2 Then
                                If tStr.Substring(0, 1) = "a" Then
                                    allCnt = tStr.Substring(1)
                                ElseIf tStr.Substring(0, 1) = "h" Then
                                    hederCnt = tStr.Substring(1)
                                ElseIf tStr.Substring(0, 1) = "t" Then
                                    textCnt = tStr.Substring(1)
                                ElseIf tStr.Substring(0, 1) = "f" Then
                                    footerCnt = tStr.Substring(1)
                                End If
                                rectAngs(x).af = tStr.Substring(0, 1)
                            Else
                                rectAngs(x).af = tStr
                            End If
                        Catch ex As Exception
                            ' A failure on row 0 is ignored silently. On later rows a message is
                            ' shown and loading goes on with af left empty. The OK/Cancel choice
                            ' is not read.
                            rectAngs(x).af = ""
                            If x > 0 Then MessageBox.Show("ヘッダ・フッダ情報を認識できません", nicName, MessageBoxButtons.OKCancel, MessageBoxIcon.None)
                        End Try
                        rectAngs(x).tp = dtTable.Rows(x)(2)   'top
                        rectAngs(x).le = dtTable.Rows(x)(3)   'left
                        rectAngs(x).wi = dtTable.Rows(x)(4)   'width
                        rectAngs(x).he = dtTable.Rows(x)(5)   'height
                        rectAngs(x).lw = dtTable.Rows(x)(6)   'linewidth
                        rectAngs(x).lc = dtTable.Rows(x)(7)   'linecolor
                        rectAngs(x).ra = dtTable.Rows(x)(8)   'raund
                        Try
                            ' A missing column 9, or a value that cannot be converted, lands in
                            ' the Catch and leaves lk empty.
                            rectAngs(x).lk = dtTable.Rows(x)(9)   'linekind
                        Catch ex As Exception
                            rectAngs(x).lk = ""
                            If x > 0 Then MessageBox.Show("線種情報を認識できません", nicName, MessageBoxButtons.OKCancel, MessageBoxIcon.None)
                        End Try
                        '----------------19
                        If Not IsDBNull(dtTable.Rows(x)(10)) Then
                            rectAngs(x).st = dtTable.Rows(x)(10)   'Str
                        Else
                            rectAngs(x).st = ""
                        End If
                        If Not IsDBNull(dtTable.Rows(x)(11)) Then
                            rectAngs(x).fk = dtTable.Rows(x)(11)   'fontKind
                        Else
                            rectAngs(x).fk = ""
                        End If
                        If Not IsDBNull(dtTable.Rows(x)(12)) Then
                            rectAngs(x).fs = dtTable.Rows(x)(12)   'fontSize
                        Else
                            rectAngs(x).fs = 0
                        End If
                        If Not IsDBNull(dtTable.Rows(x)(13)) Then
                            rectAngs(x).fl = dtTable.Rows(x)(13)   'visual frame
                        Else
                            rectAngs(x).fl = ""
                        End If
                        rectAngs(x).sc = dtTable.Rows(x)(14)   'StrColor
                        rectAngs(x).fc = dtTable.Rows(x)(15)   'FontBold
                        rectAngs(x).id = dtTable.Rows(x)(16)   'underLine
                        rectAngs(x).iu = dtTable.Rows(x)(17)   'iu
                        rectAngs(x).ic = dtTable.Rows(x)(18)   'ic
                        rectAngs(x).vh = dtTable.Rows(x)(19)   'vh
                        rectAngs(x).nl = dtTable.Rows(x)(20)   'nl
                        rectAngs(x).zi = dtTable.Rows(x)(21)   'zi
                        rectAngs(x).gl = dtTable.Rows(x)(22)   'gl
                        rectAngs(x).ex = dtTable.Rows(x)(23)   'extend
                        If Not IsDBNull(dtTable.Rows(x)(24)) Then
                            rectAngs(x).gr = dtTable.Rows(x)(24)   'gradation
                        Else
                            rectAngs(x).gr = ""
                        End If
                        rectAngs(x).co = dtTable.Rows(x)(25)   'counter
                        rectAngs(x).gc = dtTable.Rows(x)(26)   'gradationColor
                        If Not IsDBNull(dtTable.Rows(x)(27)) Then
                            rectAngs(x).cg = dtTable.Rows(x)(27) '------------出力用補助計算式　countergrp
                        Else
                            rectAngs(x).cg = 0
                        End If
                        If Not IsDBNull(dtTable.Rows(x)(28)) Then
                            rectAngs(x).ci = dtTable.Rows(x)(28) '------------first-list-count
                        Else
                            rectAngs(x).ci = 0 '------------first-list-count
                        End If
                        rectAngs(x).rc = dtTable.Rows(x)(29)   'rcount
                        If Not IsDBNull(dtTable.Rows(x)(30)) Then
                            rectAngs(x).ft = dtTable.Rows(x)(30)   'nameCode
                        Else
                            rectAngs(x).ft = ""
                        End If
                    Next
                End Using
            End Using
        End Using

    End Sub
    ''' <summary>
    ''' Filter order sets the dialog's choices: .xls, .csv, then all files.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Dim filters As New ArrayList
        filters.Add("エクセルfiles (*.xls)|*.xls")
        filters.Add("エクセルfiles (*.csv)|*.csv")
        filters.Add("すべてのfiles (*.*)|*.*")
        Dim fname As String = fileOperate("read", filters, "", "openexcel")
        Dim byt As clsBinary = New clsBinary
        ' An empty name from fileOperate ends the handler before xlsOpen and drawRectang, so the
        ' current rectAngs stays as it was.
        If fname = "" Then Exit Sub
        ' drawRectang runs only after xlsOpen has replaced rectAngs and the counts.
        Call xlsOpen(fname)
        Call drawRectang()
    End Sub
    ''' <summary>
    ''' Counts matches by restarting the search one character after each hit, so matches may
    ''' overlap: "aaa" with "aa" finds index 0, then 1, then -1, giving 2; no match gives 0.
    ''' </summary>
    Public Shared Function CountString(ByVal strInput As String, ByVal strFind As String) As Integer
        Dim iCount As Integer = 0
        Dim iPos As Integer = strInput.IndexOf(strFind)
        Do Until iPos <= -1
            iCount = iCount + 1
            iPos = strInput.IndexOf(strFind, iPos + 1)
        Loop

        Return iCount
    End Function
    ''' <summary>
    ''' Returns an ArrayList with one inner ArrayList of cell strings per CSV record.
    ''' </summary>
    Public Shared Function CsvToArrayList1(ByVal csvText As String) As System.Collections.ArrayList
        Dim mltan As New System.Collections.ArrayList()
        ' Removing outer CR and LF keeps a final newline from producing an extra empty record,
        ' because the row pattern also matches empty text after the last newline.
        csvText = csvText.Trim(New Char() {ControlChars.Cr, ControlChars.Lf})

        ' Each match is one physical line plus its newline; a CR before it is kept by "." and
        ' removed later at TrimEnd.
        Dim r As New System.Text.RegularExpressions.Regex( _
                "^.*(?:\n|$)", RegexOptions.Multiline)
        ' Captures one cell before a comma: either a quoted run where doubled quotes are allowed,
        ' or any text without commas.
        Dim r2 As New System.Text.RegularExpressions.Regex( _
                "\s*(""(?:[^""]|"""")*""|[^,]*)\s*,")

        Dim rowMatch As System.Text.RegularExpressions.Match = r.Match(csvText)
        Do While rowMatch.Success

            Dim row As String = rowMatch.Value
            ' An odd count of quote characters means a quoted cell goes on past the line end, so
            ' following lines are joined until the count is even; "a,""x" then "y""" joins into
            ' one record.
            Do While (CountString(row, """") Mod 2) = 1

                rowMatch = rowMatch.NextMatch()

                If Not rowMatch.Success Then
                    ' The text ended with a quote still open, so no record can be completed.
                    Throw New System.ApplicationException("不正なCSV")
                End If
                row &= rowMatch.Value
            Loop

            row = row.TrimEnd(ControlChars.Cr, ControlChars.Lf)
            ' The cell pattern needs a comma after every cell, so one is added for the last cell;
            ' "a,b" becomes "a,b," and yields two cells, and a blank line yields one empty cell.
            row &= ","

            Dim al As New System.Collections.ArrayList()

            Dim cellMatch As System.Text.RegularExpressions.Match = r2.Match(row)
            Do While cellMatch.Success
                Dim str As String = cellMatch.Groups(1).Value

                str = str.Trim()

                ' A cell written as "b,""c""" in the text has its outer quotes removed and each
                ' doubled quote made single, giving b,"c".
                If str.StartsWith("""") And str.EndsWith("""") Then
                    str = str.Substring(1, str.Length - 2)

                    str = str.Replace("""""", """")
                End If
                al.Add(str)

                cellMatch = cellMatch.NextMatch()
            Loop

            al.TrimToSize()
            mltan.Add(al)

            rowMatch = rowMatch.NextMatch()
        Loop

        mltan.TrimToSize()

        Return mltan
    End Function
    ''' <summary>
    ''' Parses the file with CsvToArrayList1, then reads it again through the OLE DB text driver and
    ''' joins the driver's values into delimited text in zz.
    ''' </summary>
    Private Sub getCsv(ByVal fileName As String, ByVal titleFlg As Boolean)
        Dim zz As String
        Dim ss As New System.IO.StreamReader( _
            fileName, System.Text.Encoding.GetEncoding("shift_jis"))
        Dim tstr As String = ss.ReadToEnd()
        ss.Close()

        Dim jj As System.Collections.ArrayList
        ' An unclosed quote in the file makes this call throw before the OLE DB read starts.
        jj = Editor.CsvToArrayList1(tstr)
        Dim zCnt As Integer = 0
        Dim gstr As String
        Try
            ' Reads the first record's cells by index up to 1000; the empty Catch ends the loop as
            ' soon as the index passes the record's end.
            If jj.Count > 0 Then
                Do
                    gstr = jj(0)(zCnt)
                    zCnt = zCnt + 1
                Loop While zCnt < 1000
            End If
        Catch
        End Try

        Dim stext As String = fileName

        Dim cSort As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
        Dim count As Integer = jj.Count - 1
        Dim dirName As String = Path.GetDirectoryName(fileName) & "\"
        Dim fileNameOnly As String = Path.GetFileName(fileName)
        Dim FileConstr As String
        Dim FileC As OleDb.OleDbConnection
        ' titleFlg decides whether the driver takes the first line as column names (HDR=Yes) or as
        ' data.
        If titleFlg = True Then
            FileConstr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + dirName + ";Extended Properties=""text;HDR=Yes;FMT=Delimited"""  '対象のディレクトリに接続
        Else
            FileConstr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + dirName + ";Extended Properties=""text;HDR=No;FMT=Delimited"""  '対象のディレクトリに接続
        End If

        FileC = New OleDb.OleDbConnection(FileConstr)
        Dim selectString As String = "SELECT * FROM [" & fileNameOnly & "]"
        Dim FileDA As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(selectString, FileC)
        Dim FileDS As DataTable = New DataTable
        ' The driver infers each column's type from the file; those types pick the quoting below.
        FileDA.Fill(FileDS)

        Dim gg As String = ControlChars.Quote
        Dim cnames As New ArrayList
        Dim dtype As New ArrayList
        For x = 0 To FileDS.Columns.Count - 1
            cnames.Add(FileDS.Columns.Item(x).ColumnName)
            dtype.Add(FileDS.Columns.Item(x).DataType.ToString)
        Next
        For h = 0 To FileDS.Rows.Count - 1
            For g = 0 To FileDS.Columns.Count - 1
                ' An empty cell adds only a separator, and adds nothing as the first cell of a row.
                If IsDBNull(FileDS.Rows(h)(g)) Then
                    If g = 0 Then
                        zz = zz & ""
                    Else
                        zz = zz & ","
                    End If
                Else
                    ' Type codes in the list are written bare and all others are put in quotes;
                    ' for example, if column 0's code is listed and column 1's is not, a row of 12
                    ' and abc becomes 12,"abc".
                    Select Case dataOperates.dataNum_(dtype(g))
                        Case 9, 32, 64, 65, 66, 109, 132, 164, 165, 166
                            'エクセルのダブルクォーテーションを取る

                            If g = 0 Then
                                zz = zz & CStr(FileDS.Rows(h)(g))
                            Else
                                zz = zz & "," & CStr(FileDS.Rows(h)(g))
                            End If

                        Case Else
                            If g = 0 Then
                                zz += CChar("""") + FileDS.Rows(h)(g) + CChar("""")
                            Else
                                zz += ",""" + FileDS.Rows(h)(g) + CChar("""")
                            End If
                    End Select
                End If
            Next
            ' Every driver row ends with CrLf, so zz has one line per row.
            zz = zz & vbCrLf
        Next

    End Sub
End Class
