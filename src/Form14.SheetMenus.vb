' Saves the schedule grid and the form's text boxes to an XML sheet file, loads such a file back
' into the form, and prints. The save path puts a copy of the grid's DataTable and a one-row table
' built from the text boxes into one DataSet, then writes the XML and a schema file beside it. The
' load path reads that DataSet, sorts the schedule rows by ID, binds them to DataGridView1, and
' copies the one-row table back into the text boxes by column position. Before calling
' clsPrint.Printload, printing fills formDatum with header strings and tabelDatum with the grid's
' non-deleted rows. The printer and page dialogs both edit the shared value_Module.prin document.
Imports System.Globalization

Partial Public Class Form14
    Inherits System.Windows.Forms.Form

    ''---------------------------------------------------適用中のテーブル

    Private Structure rectInfo   '選択矩形
        Dim ix As String '識別文字
        Dim tp As Single '上座標
        Dim le As Single '左座標
        Dim wi As Single '幅
        Dim he As Single '高さ
        Dim lw As Single '選択矩形を表示する線の太さ（ペン）
        Dim st As String '選択矩形を表示する線の色（ペン）
        Dim fk As String  '１．長方形を枠だけ表示、色を指定
        Dim fs As Single  '２．表示する線の太さ（ペン）線の太さを調整ペンの太さと同じように
        Dim fl As String  '３．線を色で塗り潰すとき、その色を指定
        Dim fc As Boolean '４．長方形を選択色で塗り潰し 色を指定
        Dim vh As Boolean '５．表示する文字位置_始め（左右）真 False 0：左ぞろえ 1：中央 2：右ぞろえ
        Dim zi As Boolean '６．縦書き 
        Dim gl As Short '７．グラフ化_グラフ種別 
        Dim ex As Boolean '８．ファイルから取り込んだデータ 
        Dim gr As String '９．パス
        Dim co As Boolean '１０．連結先
        Dim af As String '１１．表示文字
        Dim gc As Short '１２．背景_左上角丸R 
        Dim lc As Short '１３．背景_右上角丸R
        Dim sc As Short '１４．背景_右下角丸R
        Dim ra As Single '１５．背景_左下角丸R  
        Dim id As Boolean '１６．表示する
        Dim iu As Boolean '１７．印刷する
        Dim ic As Boolean '１８．外枠 Trueでセット
        Dim cg As Single '１９．旋回 
        Dim ci As String '２０．旋回値
        Dim lk As String '２１．拡大縮小値
        Dim nl As Boolean '２２．一行表示
        Dim rc As Boolean '２３．下線表示
        Dim ft As String  '２４．新文字飾り'0-下線 1-取消線 2-二重下線 3-二重取消線 4-背景色 5-文字色
    End Structure

    Public Structure graphicInfo  '印刷用、文字情報
        Dim wi As Short
        Dim he As Short
    End Structure


    Public Structure dispSubstance '表示用
        Dim wm As Single '幅
        Dim hm As Single '高さ
        Dim ra As Single '背景_左下角丸R 
    End Structure

    ''' <summary>
    ''' Collects the grid table and the text-box values into one DataSet named シート管理 and writes it
    ''' to a file the user chooses. It exits early when the grid has no DataTable bound.
    ''' </summary>
    Private Sub dataSave()

        Dim sPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) + "\"
        Dim dtx As DataSet
        Dim dat As DataTable
        Dim datk As DataTable
        Dim wArr As ArrayList

        Dim fileName As String
        Dim datb As DataTable
        Dim rootPath As String

        Try
            ' Commits a pending cell edit into the bound row so the saved copy includes it. The
            ' exception is ignored, for example when there is no current row.
            CType(Me.DataGridView1.CurrentRow.DataBoundItem, DataRowView).EndEdit()
        Catch ex As Exception

        End Try
        datb = DataGridView1.DataSource
        If datb Is Nothing Then

            Exit Sub
        End If
        ' This renames the grid's own table. The copy keeps the name, and loadFile looks the table
        ' up by this exact name.
        datb.TableName = "スケジュール_テーブル"

        dtx = New DataSet("シート管理")


        '個別のスケジュールテーブル
        dat = datb.Clone
        ' Copy brings both the schema and the rows, so the Clone result on the line above is
        ' replaced.
        dat = datb.Copy

        '個人のメッセージテーブル
        datk = makemessTable.Copy
        datk.TableName = "個人_テーブル"


        dtx.Tables.Add(dat)
        dtx.Tables.Add(datk)

        wArr = New ArrayList
        wArr.Add("個人ファイル/per")
        wArr.Add("すべてのファイル/*")
        Dim dtc As New dataOperates
        rootPath = Application.StartupPath & "\"

        ' saveFile returns an empty string when no name was chosen; in that case nothing is
        ' written.
        fileName = dtc.saveFile(wArr, "無題", rootPath)
        If fileName = "" Then
            MessageBox.Show("保存するファイル名を指定ください", "保存できません", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            dtx.WriteXml(fileName)
            ' The schema file name is the full data file name with ".xmls" appended, so "a.per"
            ' gets "a.per.xmls".
            dtx.WriteXmlSchema(fileName & ".xmls")
        End If


    End Sub

    ''' <summary>
    ''' Builds a one-row table from the text boxes. The column positions here are the ones loadFile
    ''' reads back by index.
    ''' </summary>
    Private Function makemessTable() As DataTable
        Dim dtHiduke As DateTime = DateTime.Parse("2005/04/07")
        Dim cultureInfoJP As New CultureInfo("ja-JP", True)
        cultureInfoJP.DateTimeFormat.Calendar = New JapaneseCalendar()

        Dim dt As Date = New DateTime(2003, 7, 1)
        Dim s = dt.ToString("ggyy年M月d日", cultureInfoJP)
        Console.WriteLine(s)

        'データテーブル

        Dim dTable As New DataTable

        'クライアントIDカラムを作成
        Dim idColm As DataColumn = dTable.Columns.Add("ID", Type.GetType("System.Int32"))
        ' The columns go in this order: index 0 is ID, 1 is the menu name, then 2 to 4 are year,
        ' month and day, 5 to 7 are player, person in charge and coach, and 8 is notes. loadFile
        ' maps Item(1) to Item(8) back to the text boxes in this order.
        dTable.Columns.Add("メニュー名", Type.GetType("System.String"))
        dTable.Columns.Add("年", Type.GetType("System.String"))
        dTable.Columns.Add("月", Type.GetType("System.String"))
        dTable.Columns.Add("日", Type.GetType("System.String"))
        dTable.Columns.Add("選手名", Type.GetType("System.String"))
        dTable.Columns.Add("担当者", Type.GetType("System.String"))
        dTable.Columns.Add("コーチ名", Type.GetType("System.String"))
        dTable.Columns.Add("特記事項", Type.GetType("System.String"))
        'クライアントID列をのPrimaryKey項目に設定
        dTable.PrimaryKey = New DataColumn() {idColm}


        Dim row As DataRow

        row = dTable.NewRow
        ' The ID is fixed at 1, so the table always holds exactly one row.
        row("ID") = 1
        row("メニュー名") = TextBox2.Text
        row("年") = TextBox1.Text
        row("月") = TextBox7.Text
        row("日") = TextBox8.Text
        row("選手名") = TextBox3.Text
        row("担当者") = TextBox5.Text
        row("コーチ名") = TextBox6.Text
        row("特記事項") = TextBox4.Text


        dTable.Rows.Add(row)

        Return dTable.Copy
    End Function

    '印刷にかかわるサブルーチン---------------
    Private Sub プリンタ設定WToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles プリンタ設定WToolStripMenuItem.Click
        'プリンタの設定を行うために必要になります

        'プリントダイアログ元の設定
        Dim printDlg As New PrintDialog
        ' The dialog edits the settings of the shared print document, so whatever the user chooses
        ' there is kept for later prints. Both outcomes simply return.
        printDlg.Document = value_Module.prin
        'プリントダイアログを表示
        If printDlg.ShowDialog() = DialogResult.OK Then
        Else
            Exit Sub
        End If
    End Sub

    Private Sub ページ設定SToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ページ設定SToolStripMenuItem.Click
        Dim pageDlg As New PageSetupDialog
        ' Page settings are stored on the same shared document that the printer dialog uses.
        pageDlg.Document = value_Module.prin

        If pageDlg.ShowDialog() = DialogResult.OK Then

        Else
            Exit Sub
        End If

    End Sub


    Private Sub 位置合せLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        testPrint()
    End Sub
    Private Sub testPrint_2()

        Dim rootPath As String
        rootPath = ""
        Dim prn As New clsPrint
        ' Calls Printload with an empty path and the True flag, the same call the test-print menu
        ' makes after a Yes.
        prn.Printload(rootPath, True)

    End Sub

    Private Sub 実行AToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 実行AToolStripMenuItem.Click
        actPrint()

    End Sub


    ''' <summary>
    ''' Fills formDatum with the header strings and tabelDatum with the grid contents, then hands
    ''' off to clsPrint.
    ''' </summary>
    Private Sub actPrint()
        Dim ckef As String = GetSetting(regName, "editReg", "ID", "")
        ' If the stored ID does not match, this shows a notice and the registration form modally.
        ' It does not return, so printing still goes ahead, whereas the test-print handler exits
        ' at this check.
        If Not ckef = regNo Then
            MessageBox.Show("IDの確認ができません" & vbNewLine & vbNewLine & " プレビューだけで登録完了まで印刷機能がお使いいただけません" + vbNewLine + "  　　　　お気に召しましたら是非ご登録ください", nicName, MessageBoxButtons.OK, MessageBoxIcon.None)
            Dim fa As New frmReg
            Me.Refresh()
            fa.ShowDialog(Me)

        End If


        Dim datNow As DateTime = Now
        Dim calendarJP As New JapaneseCalendar()
        Dim era(4) As String
        era(0) = "明治"
        era(1) = "大正"
        era(2) = "昭和"
        era(3) = "平成"
        era(4) = "令和"
        Dim nGengo As String() = era

        ' In a custom date format, "{0}" and "{1}" pass through as literal text while M and d
        ' become the month and day. For 7 April this gives "{0}{1}  年  4  月  7  日", ready for
        ' String.Format.
        Dim s = datNow.ToString("{0}{1}  年  M  月  d  日")
        ' Resets formDatum to a single element, dropping any entries from an earlier print.
        ReDim formDatum(0)
        ' JapaneseCalendar numbers its eras from 1 (Meiji) to 5 (Reiwa), so GetEra - 1 indexes the
        ' era array. Reiwa year 6 fills the template as "令和6  年  ...".
        formDatum(formDatum.Length - 1) = _
            String.Format(s, _
                             nGengo(calendarJP.GetEra(datNow) - 1), _
                             calendarJP.GetYear(datNow))

        ' Each ReDim Preserve uses the current Length as the new upper bound, which grows the
        ' array by one. The final layout is 0 date, 1 year, 2 month, 3 day, 4 menu, 5 player, 6
        ' person in charge, 7 coach, 8 notes, 9 timing.
        ReDim Preserve formDatum(formDatum.Length)
        formDatum(formDatum.Length - 1) = TextBox1.Text
        ReDim Preserve formDatum(formDatum.Length)
        formDatum(formDatum.Length - 1) = TextBox7.Text
        ReDim Preserve formDatum(formDatum.Length)
        formDatum(formDatum.Length - 1) = TextBox8.Text
        ReDim Preserve formDatum(formDatum.Length)
        formDatum(formDatum.Length - 1) = TextBox2.Text
        ReDim Preserve formDatum(formDatum.Length)
        formDatum(formDatum.Length - 1) = TextBox3.Text
        ReDim Preserve formDatum(formDatum.Length)
        formDatum(formDatum.Length - 1) = TextBox5.Text
        ReDim Preserve formDatum(formDatum.Length)
        formDatum(formDatum.Length - 1) = TextBox6.Text
        ReDim Preserve formDatum(formDatum.Length)
        formDatum(formDatum.Length - 1) = TextBox4.Text

        ' CInt turns the stored setting into a number. With 1 minute and 30 seconds, str_timm
        ' becomes "1分30秒". When both values are 0 or less it stays Nothing.
        Dim timm As Integer = CInt(GetSetting(regName, "set", "timming10_m", timming10_mDefolt))
        Dim str_timm As String
        If timm > 0 Then
            str_timm = timm.ToString & "分"
        End If
        Dim tims As Integer = CInt(GetSetting(regName, "set", "timming10_s", timming10_sDefolt))
        If tims > 0 Then
            str_timm = str_timm & tims.ToString & "秒"
        End If
        ReDim Preserve formDatum(formDatum.Length)
        formDatum(formDatum.Length - 1) = str_timm


        ''ーーーーーーーーーーーーテーブルをマトリックスに変換	

        Dim datTabel As DataTable = DataGridView1.DataSource
        Dim clm As Integer = datTabel.Columns.Count
        Dim row As Integer = datTabel.Rows.Count

        Dim cols As Integer = datTabel.Columns.Count

        Dim iw As Integer
        Dim cm As Integer
        Dim rw As Integer
        ' Rows.Count still includes rows marked Deleted until changes are accepted, so the loop
        ' below recounts the rows that are not deleted.
        tableRow = datTabel.Rows.Count
        For Each adRow As DataRow In datTabel.Rows
            Select Case adRow.RowState
                Case DataRowState.Added
                    rw += 1
                Case DataRowState.Deleted
                Case DataRowState.Modified
                    rw += 1
                Case Else
                    rw += 1
            End Select
        Next
        ' If the row states are Unchanged, Deleted and Added, tableRow is 2 and the matrix gets
        ' rows 0 and 1.
        tableRow = rw
        ReDim tabelDatum(tableRow - 1, cols - 1)    ''値が入る時には添字は０からですので -1 の　１個少ない数を入れる
        Dim col As Integer
        iw = -1
        cm = -1
        ' iw follows the position in Rows, while cm moves only for rows that are copied. In the
        ' example above, Rows(0) goes to matrix row 0, Rows(1) is skipped and Rows(2) goes to
        ' matrix row 1.
        For Each adRow As DataRow In datTabel.Rows
            iw += 1
            Dim s1 As String = ""
            Select Case adRow.RowState
                Case DataRowState.Added
                    cm += 1
                    For col = 0 To clm - 1

                        tabelDatum(cm, col) = datTabel.Rows.Item(iw).Item(col)

                    Next
                ' Deleted rows are skipped, because reading their current values throws
                ' DeletedRowInaccessibleException.
                Case DataRowState.Deleted
                Case DataRowState.Modified
                    cm += 1
                    For col = 0 To clm - 1

                        tabelDatum(cm, col) = datTabel.Rows.Item(iw).Item(col)

                    Next
                Case Else
                    cm += 1
                    For col = 0 To clm - 1

                        tabelDatum(cm, col) = datTabel.Rows.Item(iw).Item(col)

                    Next
            End Select

        Next

        ' csvRow is emptied before the print call.
        csvRow.Clear()

        Dim prn As New clsPrint
        ' Unlike the test print, this passes printData and the False flag.
        prn.Printload(printData, False)

    End Sub

    '--------------------------------------------------subルーチンの終わり
    ''' <summary>
    ''' シートファイルを読み込みデータグリッドに展開する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub シートを読込LToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles シートを読込LToolStripMenuItem.Click
        Dim wArr As New ArrayList

        wArr.Add("個人ファイル/per")
        wArr.Add("すべてのファイル/*")

        Dim fileName As String
        Dim dtc As New dataOperates
        fileName = dtc.getfileName(wArr, Application.StartupPath & "\")
        If fileName = "" Then
            Exit Sub
        End If

        ' Both flags set to True means the grid receives the file's rows and the message table is
        ' copied.
        loadFile(True, True, fileName)

    End Sub


    ''' <summary>
    ''' Loads a sheet file into the grid and text boxes. loadMode set to False binds only the column
    ''' structure, with no rows.
    ''' </summary>
    Private Sub loadFile(ByVal loadMode As Boolean, ByVal impMode As Boolean, ByVal fileName As String)

        Dim dts As New DataSet ';データの受け皿 ファイルから読み込みテーブル化
        Dim dtc As New dataOperates

        ''ここでテーブル一覧を得る
        dts = dtc.getXmldata(schemaPath2, fileName).Copy
        Dim dsCopy As DataSet ';データの受け皿

        Dim ltb As ArrayList = New ArrayList
        ltb.Add("ID ASC")
        Dim stb2 As ArrayList = New ArrayList
        stb2.Add("スケジュール_テーブル")
        ' Sorts the schedule table's rows by ascending ID before they are copied.
        dsCopy = dtc.soatedSet(dts, ltb, stb2).Copy ''行をソートしコピー
        Dim dstCopy As DataSet = dsCopy.Clone  '' データセットのスリムコピー
        dstCopy = dsCopy.Copy '実際のテーブルコピー
        Dim schnam As Object = dts.DataSetName

        '個別のスケジュールテーブル
        Dim dat, datk As DataTable
        dat = dstCopy.Tables("スケジュール_テーブル").Copy
        Dim dgSource As DataTable
        ' Copy keeps the rows; Clone on its own gives an empty table with the same columns.
        If loadMode Then
            dgSource = dat.Clone
            dgSource = dat.Copy
        Else
            dgSource = dat.Clone
        End If
        Me.DataGridView1.DataSource = dgSource

		Try
			Me.DataGridView1.EndEdit()
		Catch ex As Exception

		End Try

        '個人のメッセージテーブル

        datk = dstCopy.Tables("個人_テーブル").Copy

        ' The file must hold at least one message row, because row 0 is read by position. Items 1
        ' to 8 go back into the same text boxes that makemessTable read from.
        Me.TextBox2.Text = datk.Rows(0).Item(1)

        Me.TextBox1.Text = datk.Rows(0).Item(2)
        Me.TextBox7.Text = datk.Rows(0).Item(3)
        Me.TextBox8.Text = datk.Rows(0).Item(4)
        Me.TextBox3.Text = datk.Rows(0).Item(5)
        Me.TextBox5.Text = datk.Rows(0).Item(6)
        Me.TextBox6.Text = datk.Rows(0).Item(7)
        Me.TextBox4.Text = datk.Rows(0).Item(8)


        Dim dcx As DataTable
        If loadMode Then
            dcx = datk.Copy
        Else
            If Not loadMode And impMode Then
                dcx = datk.Copy
            Else
                If Not loadMode And Not impMode Then
                    dcx = datk.Clone

                End If

            End If
        End If


        Dim column As DataGridViewColumn
        For Each column In Me.DataGridView1.Columns
            ' Header sorting is turned off, so the grid keeps the ID order set when the file was
            ' loaded.
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Me.DataGridView1.AllowDrop = True


    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Starts the same print path as the 実行 menu item.
        actPrint()
    End Sub

    ''' <summary>
    ''' The test print is refused outright when the stored registration ID does not match.
    ''' </summary>
    Private Sub テストプリントTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles テストプリントTToolStripMenuItem.Click

        Dim ckef As String = GetSetting(regName, "editReg", "ID", "")
        If Not ckef = regNo Then
            MessageBox.Show("IDの確認ができません" & vbNewLine & vbNewLine & "試用中は印刷テストの機能はお使いいただけません", nicName, MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End If


        ' A YesNo box returns only Yes or No, so Form12 is shown only after Yes, once the test
        ' page has been sent.
        Dim result As DialogResult = MessageBox.Show( _
        "印刷テストを行いますか？", _
        "確認", _
        MessageBoxButtons.YesNo, _
        MessageBoxIcon.None, _
        MessageBoxDefaultButton.Button1)
        Dim rootPath As String

        Dim prn As New clsPrint
        rootPath = ""
        If result = DialogResult.Yes Then
            prn.Printload(rootPath, True)
        ElseIf result = DialogResult.No Then
            Exit Sub
        End If
        Dim fr As New Form12
        Me.Refresh()
        fr.ShowDialog(Me)
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        fr.Dispose()
    End Sub

    Private Sub ヘルプToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ヘルプToolStripMenuItem.Click

        ' Opens this screen's help page through openPage.
        openPage("http://www.swim-training.example/menu5.html")

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub
End Class
