Imports System.IO

Public Class PrintTests

    Private Const trialMessage As String = "IDの確認ができません" & vbCrLf & vbCrLf & " プレビューだけで登録完了まで印刷機能がお使いいただけません" & vbCrLf & "  　　　　お気に召しましたら是非ご登録ください"

    ''' <summary>
    ''' Form14 as Form2's 印刷 opens it on a plan of 30 menus, the two strokes taking turns; the
    ''' sheet is closed again, so its own jobs can be run from the test.
    ''' </summary>
    Private Shared Function SheetOf30() As Form14
        Dim main As Form2 = PlanTests.NewPlan()
        Dim menus As DataTable = main.DataGridView1.DataSource
        For id As Integer = 3 To 30
            menus.Rows.Add(id, 2 - id Mod 2, id Mod 4 + 1, 1, id, 50, "メニュー" & id)
        Next
        Dim sheet As Form14 = Nothing
        Using New Dialogs(New Action(Of Form)(Sub(window)
                                                   sheet = window
                                                   window.DialogResult = DialogResult.Cancel
                                               End Sub))
            Run(main, "印刷PToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        End Using
        main.Close()
        Return sheet
    End Function

    ''' <summary>
    ''' Answers the print preview with what it shows: its pages, the pages clsPrint counted, the
    ''' handlers on prin, and whether its Print button shows.
    ''' </summary>
    Private Shared Function Preview(ByVal shown As List(Of String)) As Action(Of Form)
        Return Sub(window)
                   ' Mono's preview makes its pages at its first paint, which may not have come yet.
                   Dim control As Object = Field(window, "print_preview")
                   Run(control, "GeneratePreview")
                   Dim handlers() As [Delegate] = CType(Field(prin, "PrintPage"), [Delegate]).GetInvocationList
                   shown.Add(String.Format("{0} pages, {1} counted, {2} handler, print {3}",
                                           CType(Field(control, "page_infos"), Array).Length,
                                           Field(handlers(0).Target, "pageCnt"), handlers.Length,
                                           CType(window.Controls(0), ToolBar).Buttons(0).Visible))
                   window.DialogResult = DialogResult.Cancel
               End Sub
    End Function

    <Fact>
    Public Sub PrintingAPlanShowsTheTrialThenAPreviewOfItsPagesEachTime()
        Dim sheet As Form14 = SheetOf30()
        Assert.Equal(30, sheet.DataGridView1.Rows.Count)
        Assert.Equal("バック", sheet.DataGridView1.Rows(29).Cells("種目").Value)
        sheet.TextBox2.Text = "朝練"
        sheet.TextBox3.Text = "山田"
        Dim shown As New List(Of String)
        Dim printer As Drawing.Printing.PreviewPrintController = Nothing
        For Each pass As Integer In {1, 2}
            ' The second preview comes after プリンタ設定's OK.
            If pass = 2 Then printer = PrinterChosen(Sub() Run(sheet, "プリンタ設定WToolStripMenuItem_Click", Nothing, EventArgs.Empty))
            Using dialogs As New Dialogs(DialogResult.OK, DialogResult.Cancel, DialogResult.OK, Preview(shown))
                Run(sheet, "実行AToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                Assert.Equal({trialMessage, "登録", "プレビューだけの表示になります", "印刷プレビュー"}, dialogs.Seen)
            End Using
        Next
        prin.PrintController = New Drawing.Printing.StandardPrintController
        Assert.Equal({"2 pages, 2 counted, 1 handler, print False", "2 pages, 2 counted, 1 handler, print False"}, shown)
        Assert.Empty(printer.GetPreviewPageInfo)
        Assert.Equal(30, tableRow)
        Assert.Equal("バック", tabelDatum(29, 1))
        Assert.Equal({"朝練", "山田"}, {formDatum(4), formDatum(5)})
        sheet.Dispose()
    End Sub

    ''' <summary>
    ''' A layout of 10 header rows, 20 body rows and 20 footer rows, each an area that reads column
    ''' 0 and moves to the next row, written as the Editor saves a .dat.
    ''' </summary>
    Private Shared Function HeaderBodyFooterLayout() As String
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim lengths As New List(Of String), data As New System.Text.StringBuilder
        For ix As Integer = 0 To 50
            Dim af As String = If(ix = 0, "", If(ix <= 10, "h", If(ix <= 30, "t", "f")))
            If ix = 1 Or ix = 11 Or ix = 31 Then af &= If(ix = 1, "10", "20")
            For Each value As String In {ix, af, 10 + (ix - 1) Mod 20 * 10, 10, 50, 8, 0, 0, 0, "solid", "", "MS UI Gothic", 9, "標準", 0,
                                         False, False, False, False, False, False, False, 0, ix > 0, If(ix = 0, "", "0"), ix > 0, 0, 0, 0, False, ""}
                lengths.Add(enc.GetByteCount(value).ToString)
                data.Append(value)
            Next
        Next
        Dim file As String = Path.Combine(Path.GetTempPath, "layout-" & Guid.NewGuid.ToString & ".dat")
        Call New clsBinary().binaryAcccess(False, String.Join(",", lengths) & ";" & data.ToString, file)
        Return file
    End Function

    <Fact>
    Public Sub PagesCountAHeaderPageBodyPagesAndAFooterPageForTheRowsLeft()
        tableRow = 55
        ReDim tabelDatum(54, 0)
        Dim shown As New List(Of String)
        Using New Dialogs(DialogResult.OK, Preview(shown))
            Call New clsPrint().Printload(HeaderBodyFooterLayout(), False)
        End Using
        Assert.Equal({"4 pages, 4 counted, 1 handler, print False"}, shown)
    End Sub

    <Fact>
    Public Sub ExcelLayoutPreviewsWithItsRowCount()
        tableRow = 1
        ReDim tabelDatum(0, 0)
        Dim shown As New List(Of String)
        Using New Dialogs(DialogResult.OK, Preview(shown))
            Call New clsPrint().Printload(Path.Combine(Application.StartupPath, "layout.xlsx"), False)
        End Using
        Assert.Equal({"1 pages, 1 counted, 1 handler, print False"}, shown)
    End Sub

    <Fact>
    Public Sub SavedSheetReadsBackTheSameFields()
        Dim sheet As Form14 = SheetOf30()
        Dim fields As New Dictionary(Of String, String) From {{"TextBox1", "07"}, {"TextBox7", "4"}, {"TextBox8", "1"}, {"TextBox2", "朝練"},
            {"TextBox3", "山田"}, {"TextBox5", "佐藤"}, {"TextBox6", "鈴木"}, {"TextBox4", "水分補給" & vbCrLf & "ストレッチ"}}
        For Each box In fields
            CType(Field(sheet, box.Key), TextBox).Text = box.Value
        Next
        Dim file As String = Path.Combine(Path.GetTempPath, "sheet-" & Guid.NewGuid.ToString & ".per")
        ' Mono's save dialog opens on the desktop folder, and a message of its own when there is none.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        Using New Dialogs(file)
            Run(sheet, "シートを保存SToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        End Using

        Dim back As New Form14
        back.Show()
        Using New Dialogs(file)
            Run(back, "シートを読込LToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        End Using
        For Each box In fields
            Assert.Equal(box.Value, CType(Field(back, box.Key), TextBox).Text)
        Next
        Assert.Equal(PlanTests.Rows(sheet.DataGridView1), PlanTests.Rows(back.DataGridView1))
        back.Close()
        sheet.Dispose()
    End Sub

    <Fact>
    Public Sub AWrongDateIsRefusedWithItsMessage()
        Dim sheet As New Form14
        sheet.Show()
        sheet.TextBox7.Text = "2"
        sheet.TextBox8.Text = "30"
        Using dialogs As New Dialogs(DialogResult.OK)
            Run(sheet, "TextBox8_LostFocus", Nothing, EventArgs.Empty)
            Assert.Equal({"入力された日付は存在しません" & vbCrLf & vbCrLf & " " & vbCrLf & "  　　　　正しい日付を指定ください"}, dialogs.Seen)
        End Using
        Assert.Equal({"2", "30"}, {sheet.TextBox7.Text, sheet.TextBox8.Text})
        sheet.Close()
    End Sub
End Class
