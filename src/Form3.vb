Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop.Excel
Imports filer

Public Class Form3
    Private Delegate Function FolderDelegate(ByVal c As Integer) As String

    Private Class IndexClass
        Public Function IndexFld(ByVal c As Integer) As String
            Dim dirName As String

            Select Case c
                Case 1
                    dirName = Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)
                Case 2
                    dirName = Environment.GetFolderPath(Environment.SpecialFolder.Cookies)
                Case 3
                    dirName = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
                Case 4
                    dirName = Environment.GetFolderPath(Environment.SpecialFolder.Favorites)
                Case 5
                    dirName = Environment.GetFolderPath(Environment.SpecialFolder.History)
                Case 6
                    dirName = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache)
                Case 7
                    dirName = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                Case 8
                    dirName = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
                Case 9
                    dirName = Environment.GetFolderPath(Environment.SpecialFolder.StartMenu)
                Case 10
                    dirName = Environment.GetFolderPath(Environment.SpecialFolder.Programs)
                Case 11
                    dirName = Environment.GetFolderPath(Environment.SpecialFolder.Startup)
                Case 12
                    dirName = Environment.GetFolderPath(Environment.SpecialFolder.Recent)
                Case 13
                    dirName = Environment.GetFolderPath(Environment.SpecialFolder.SendTo)
                Case 14
                    dirName = Environment.GetFolderPath(Environment.SpecialFolder.System)
                Case Else
            End Select

            Return dirName
        End Function
    End Class

    Public Shared Sub MRComObject(Of T As Class)(ByRef objCom As T, Optional ByVal force As Boolean = False)
        Dim li As Integer
        If objCom Is Nothing Then
            Exit Sub
        End If
        Try
            If Marshal.IsComObject(objCom) Then
                If force Then
                    Marshal.FinalReleaseComObject(objCom)
                Else
                    li = Marshal.ReleaseComObject(objCom)
                    Debug.WriteLine(li)
                End If
            End If
        Finally
            objCom = Nothing
        End Try
    End Sub

    Private allCnt As Integer
    Private hederCnt As Integer
    Private textCnt As Integer
    Private footerCnt As Integer

    Private Sub fileOpen()
        Dim filterExly As New ArrayList
        Dim fname As String

        filterExly.Add("データfiles (*.dat)|*.dat")
        fname = fileOperate("read", filterExly, "", "openbinary")
        Dim br As New clsBinary
        If fname = "" Then
        End If
    End Sub

    Private Function fileOperate(ByVal mode As String, ByVal ex As ArrayList, ByVal fileName As String, ByVal regName As String) As String
        Dim retName As String

        Select Case mode
            Case "write"
            Case "read"
                retName = openFile(ex, fileName, regName)
            Case Else
        End Select
        fileOperate = retName
    End Function

    Private Function openFile(ByVal ex As ArrayList, ByVal fileName As String, ByVal regName As String) As String
        Dim ofd As New OpenFileDialog
        Dim strOpenFile As String
        Dim exlStr As String
        Dim i As Short
        Dim myFld As String
        Dim ind As IndexClass
        Dim fname As String
        Dim f As clsFileOperate

        ind = New IndexClass
        myFld = GetSetting(regName, "read", regName, "")
        f = New clsFileOperate
        'initialDirectory
        If myFld = "" Then
            ofd.InitialDirectory = FolderName(7, AddressOf ind.IndexFld)
        Else
            ofd.InitialDirectory = myFld
        End If
        'listFileterStr
        exlStr = ex(0)
        If ex.Count > 1 Then
            For i = 1 To ex.Count - 1
                exlStr += "|" & ex(i)
            Next i
        End If
        ofd.Filter = exlStr
        ofd.FilterIndex = 1
        ofd.RestoreDirectory = True
        ofd.FileName = fileName
        'dialogboxOpen
        If ofd.ShowDialog() = DialogResult.OK Then
            strOpenFile = ofd.FileName
            'ディレクトリ名を取得する
            fname = System.IO.Path.GetDirectoryName(strOpenFile)
            SaveSetting(regName, "read", regName, fname)
        End If
        'return
        openFile = strOpenFile
    End Function

    Private Function FolderName(ByVal c As Integer, ByVal IndexMethod As FolderDelegate) As String
        Return IndexMethod.Invoke(c) + "\"
    End Function

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub getCsv(ByVal fileName As String, ByVal titleFlg As Boolean)
        Dim cmdText As String
        Dim cn As System.Data.OleDb.OleDbConnection
        Dim condistr As String
        Dim get_sr As System.IO.StreamReader
        Dim all As ArrayList
        Dim i As Integer
        Dim fbody As String
        Dim coding As System.Text.Encoding
        Dim maxCnt As Integer
        Dim dirStr As String
        Dim fNameStr As String
        Dim myAdpt As System.Data.OleDb.OleDbDataAdapter
        Dim i1 As Integer
        Dim i2 As Integer
        Dim cols As ArrayList
        Dim types As ArrayList
        Dim converter As Integer
        Dim quote As String
        Dim dts As System.Data.DataTable
        Dim buff As String
        Dim buff2 As Object
        Dim this As String
        Dim rowstr As String

        get_sr = New System.IO.StreamReader(fileName, System.Text.Encoding.GetEncoding("shift_jis"))
        buff = get_sr.ReadToEnd()
        get_sr.Close()

        all = CsvToArrayList1(buff)
        i = 0
        Try
            If all.Count > 0 Then
                Do
                    buff2 = all(0)
                    fbody = buff2(i)
                    i += 1
                Loop While i < 1000
            End If
        Catch
        End Try
        this = fileName
        'Shift JIS
        coding = System.Text.Encoding.GetEncoding("shift_jis")
        'get line number
        maxCnt = all.Count - 1

        'make path
        dirStr = System.IO.Path.GetDirectoryName(fileName) + "\"
        fNameStr = System.IO.Path.GetFileName(fileName)
        If titleFlg = True Then
            condistr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + dirStr + ";Extended Properties=""text;HDR=Yes;FMT=Delimited"""
        Else
            condistr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + dirStr + ";Extended Properties=""text;HDR=No;FMT=Delimited"""
        End If
        cn = New System.Data.OleDb.OleDbConnection(condistr)
        If fNameStr.IndexOf("]"c) >= 0 Then
            Exit Sub
        End If
        'make command string
        cmdText = "SELECT * FROM [" + fNameStr + "]"
        myAdpt = New System.Data.OleDb.OleDbDataAdapter(cmdText, cn)

        dts = New System.Data.DataTable
        myAdpt.Fill(dts)

        converter = 34
        quote = Chr(converter)

        cols = New ArrayList
        types = New ArrayList
        For i1 = 0 To dts.Columns.Count - 1
            cols.Add(dts.Columns(i1).ColumnName)
            types.Add(dts.Rows(2)(i1).GetType().ToString())
        Next
        For i1 = 0 To dts.Rows.Count - 1
            For i2 = 0 To dts.Columns.Count - 1
                If IsDBNull(dts.Rows(i1)(i2)) Then
                    If rowstr = "" Then
                        rowstr += ""
                    Else
                        rowstr += "," + ""
                    End If
                Else
                    Select Case types(i2)
                        Case 9, 32, 64, 65, 66, 109, 132, 164, 165, 166
                            If rowstr = "" Then
                                rowstr += CStr(dts.Rows(i1)(i2))
                            Else
                                rowstr += "," + CStr(dts.Rows(i1)(i2))
                            End If
                        Case Else
                            If rowstr = "" Then
                                rowstr += ControlChars.Quote + dts.Rows(i1)(i2) + ControlChars.Quote
                            Else
                                rowstr += ",""" + dts.Rows(i1)(i2) + ControlChars.Quote
                            End If
                    End Select
                End If
            Next i2
            rowstr &= vbNewLine
        Next

    End Sub


    Public Shared Function CsvToArrayList1(ByVal csvText As String) As ArrayList
        Dim rst As New ArrayList
        '行の末尾の正規表現
        Dim reEndMatch As System.Text.RegularExpressions.Match

        csvText = csvText.Trim(ControlChars.Cr, ControlChars.Lf)
        '行の末尾と項目区切りの正規表現アセンブリ
        Dim reEnd As New System.Text.RegularExpressions.Regex("^.*(?:\n|$)", _
            System.Text.RegularExpressions.RegexOptions.Multiline)
        Dim reItem As New System.Text.RegularExpressions.Regex("\s*(""(?:[^""]|"""")*""|[^,]*)\s*,", _
            System.Text.RegularExpressions.RegexOptions.None)
        '行の最初を検索する
        reEndMatch = reEnd.Match(csvText)
        While reEndMatch.Success
            '単独の項目がて行を得る
            Dim lin As String = reEndMatch.Value
            '単独の項目の行が、"で囲まれた項目の途中で改行されている間の時
            ' "の数が奇数、つまり、閉じられていないコテーションがある間の時
            While CountString(lin, """") Mod 2 = 1
                '次の行の末尾を検索する
                reEndMatch = reEndMatch.NextMatch
                '見つけれなかったらエラー
                If Not reEndMatch.Success Then
                    Throw New ApplicationException("不正なCSV")
                End If
                lin &= reEndMatch.Value
            End While
            '行の末尾のvbLfを除去する
            lin = lin.TrimEnd(ControlChars.Lf, ControlChars.Cr)
            '行の末尾に , を追加しておく
            ' (QQQ,WWW,EEE)と(QQQ,WWW,EEE,)を同じに処理するため
            lin &= ","
            '項目を入れる配列を初期化する
            Dim ar As New ArrayList
            '項目を１つ検索する
            Dim itemMatch As System.Text.RegularExpressions.Match = _
                reItem.Match(lin)
            '見つかった時
            While itemMatch.Success
                '見つかった項目を設定する
                Dim s As String = itemMatch.Groups(1).Value
                '前後の whitespace 除去
                s = s.Trim()
                '前後が on " なら
                If s.StartsWith("""") And s.EndsWith("""") Then
                    '前後の " を除去
                    s = s.Substring(1, s.Length - 2)
                    '""を"にする
                    s = s.Replace("""""", """")
                End If
                '項目を追加する
                ar.Add(s)
                '次の項目を検索する
                itemMatch = itemMatch.NextMatch
            End While
            '余っている容量を減らす
            ar.TrimToSize()
            '項目を追加する
            rst.Add(ar)

            '次の行の開始を検索する
            reEndMatch = reEndMatch.NextMatch
        End While
        '余っている容量を減らす
        rst.TrimToSize()
        Return rst
    End Function

    Public Shared Function CountString(ByVal strInput As String, _
    ByVal strFind As String) As Integer
        Dim i As Integer = strInput.IndexOf(strFind)
        Dim cnt As Integer = 0

        While i > -1
            cnt += 1
            i = strInput.IndexOf(strFind, i + 1)
        End While
        Return cnt
    End Function

#Region " テスト用プロシージャ "
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim table As New System.Data.DataTable()

        table.Columns.Add("A")
        table.Columns.Add("B")
        '外部データベースのテーブルから1万行を読込（ダミーコード）
        For lp As Integer = 0 To 10000 - 1
            Dim rows As System.Data.DataRow = table.NewRow()
            rows("a") = lp
            rows("b") = lp Mod 2
            table.Rows.Add(rows)
        Next

        '万行×2列の2次元配列にデータを格納して
        Dim buff As String(,) = New String(table.Rows.Count - 1, table.Columns.Count - 1) {}

        For lp1 As Integer = 0 To table.Rows.Count - 1
            For lp2 As Integer = 0 To table.Columns.Count - 1
                buff(lp1, lp2) = table.Rows(lp1)(lp2).ToString()
            Next
        Next
        'Exlアプリケーションにデータを渡す
        Dim objExcel As New Microsoft.Office.Interop.Excel.ApplicationClass()
        Dim book As Workbook = objExcel.Workbooks.Add()
        Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = DirectCast(book.Worksheets(1), Worksheet)

        Dim firstCell As Microsoft.Office.Interop.Excel.Range = Nothing
        Dim lastCell As Microsoft.Office.Interop.Excel.Range = Nothing
        Dim writeRange As Microsoft.Office.Interop.Excel.Range = Nothing

        Try
            '書込み範囲のCELLを取得
            Dim startX As Integer = 3
            Dim startY As Integer = 2
            firstCell = DirectCast(sheet.Cells(startY, startX), Microsoft.Office.Interop.Excel.Range)
            lastCell = DirectCast(sheet.Cells(startY + UBound(buff, 1), startX + UBound(buff, 2)), Microsoft.Office.Interop.Excel.Range)
            writeRange = sheet.Range(firstCell, lastCell)

            '書込み範囲にデータを格納
            writeRange.Value = buff

            objExcel.Visible = True

        Catch ex As Exception
            Throw
        Finally
            '後始末
            If writeRange IsNot Nothing Then
                MRComObject(writeRange)
                writeRange = Nothing
            End If
            If firstCell IsNot Nothing Then
                MRComObject(firstCell)
                firstCell = Nothing
            End If
            If lastCell IsNot Nothing Then
                MRComObject(lastCell)
                lastCell = Nothing
            End If
            If sheet IsNot Nothing Then
                MRComObject(sheet)
                sheet = Nothing
            End If
            If book IsNot Nothing Then
                MRComObject(book)
                book = Nothing
            End If
            If objExcel IsNot Nothing Then
                MRComObject(objExcel)
                objExcel = Nothing
            End If

            '後始末
            System.GC.Collect()

        End Try

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

    End Sub
#End Region

End Class
