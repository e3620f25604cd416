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
        Return Layout("", Enumerable.Range(1, 50).Select(Function(ix) {"af=" & If(ix <= 10, "h", If(ix <= 30, "t", "f")) & If(ix = 1, "10", If(ix = 11 Or ix = 31, "20", "")),
                                                                "tp=" & (10 + (ix - 1) Mod 20 * 10), "wi=50", "he=8", "ex=True", "gr=0", "co=True"}).ToArray)
    End Function

    <Fact>
    Public Sub PagesCountAHeaderPageBodyPagesAndAFooterPageForTheRowsLeft()
        Dim shown As New List(Of String)
        ' 15 rows fit the header and footer rows: two pages, the second with the footer rows.
        For Each rows As Integer In {55, 15}
            tableRow = rows
            ReDim tabelDatum(rows - 1, 0)
            Using New Dialogs(DialogResult.OK, Preview(shown))
                Call New clsPrint().Printload(HeaderBodyFooterLayout(), False)
            End Using
        Next
        Assert.Equal({"4 pages, 4 counted, 1 handler, print False", "2 pages, 2 counted, 1 handler, print False"}, shown)
    End Sub

    <Fact>
    Public Sub ExcelLayoutPreviewsWithItsRowCount()
        tableRow = 1
        ReDim tabelDatum(0, 0)
        Dim shown As New List(Of String)
        ' The second copy leaves the sheet entry's font size cell empty.
        For Each file As String In {Path.Combine(Application.StartupPath, "layout.xlsx"), ExcelLayoutWithoutFontSize()}
            Using New Dialogs(DialogResult.OK, Preview(shown))
                Call New clsPrint().Printload(file, False)
            End Using
        Next
        Assert.Equal({"1 pages, 1 counted, 1 handler, print False", "1 pages, 1 counted, 1 handler, print False"}, shown)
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

    ''' <summary>
    ''' A layout of the sheet entry and the given areas, written as the Editor saves a .dat, with
    ''' lengthsEnd after the list of field lengths. Each area is a 60 x 20 box of fixed text with
    ''' the fields it names changed, such as "st=total".
    ''' </summary>
    Private Shared Function Layout(ByVal lengthsEnd As String, ByVal ParamArray areas()() As String) As String
        Dim names() As String = "ix af tp le wi he lw lc ra lk st fk fs fl sc fc id iu ic vh nl zi gl ex gr co gc cg ci rc ft".Split
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim lengths As New List(Of String), data As New System.Text.StringBuilder
        For ix As Integer = 0 To areas.Length
            Dim values() As String = {ix, "a", 10, 10, 60, 20, 0, 0, 0, "solid", "", "DejaVu Sans", 9, "標準", 0, False,
                                      False, False, False, False, False, False, 0, False, -1, False, 0, 0, 0, False, ""}
            For Each change As String In If(ix = 0, {"wi=210", "he=297"}, areas(ix - 1))
                values(Array.IndexOf(names, change.Split("="c)(0))) = change.Substring(change.IndexOf("=") + 1)
            Next
            lengths.AddRange(values.Select(Function(value) enc.GetByteCount(value).ToString))
            data.Append(String.Concat(values))
        Next
        Dim file As String = Path.Combine(Path.GetTempPath, "layout-" & Guid.NewGuid.ToString & ".dat")
        Call New clsBinary().binaryAcccess(False, String.Join(",", lengths) & lengthsEnd & ";" & data.ToString, file)
        Return file
    End Function

    ''' <summary>
    ''' Previews layout and then prints it as the preview's Print button does, into a preview
    ''' controller; returns the images of the preview's pages and of the printed ones, or the name
    ''' of the error that stopped the print. Mono's preview shows its own message for an error.
    ''' </summary>
    Private Shared Function Printed(ByVal layout As String) As List(Of Object)
        Dim pages As New List(Of Object)
        Dim answer As New Action(Of Form)(
            Sub(window)
                If TypeOf window Is PrintPreviewDialog Then
                    Dim control As Object = Field(window, "print_preview")
                    Run(control, "GeneratePreview")
                    pages.AddRange(CType(Field(control, "page_infos"), Drawing.Printing.PreviewPageInfo()).Select(Function(page) New Drawing.Bitmap(page.Image)))
                    Try
                        Dim printer As New Drawing.Printing.PreviewPrintController
                        prin.PrintController = printer
                        prin.Print()
                        pages.AddRange(printer.GetPreviewPageInfo.Select(Function(page) New Drawing.Bitmap(page.Image)))
                    Catch ex As Exception
                        pages.Add(ex.GetType.Name)
                    End Try
                    CType(window, PrintPreviewDialog).Document = Nothing
                End If
                window.DialogResult = DialogResult.Cancel
            End Sub)
        Using New Dialogs(DialogResult.OK, answer, answer, answer)
            Call New clsPrint().Printload(layout, False)
        End Using
        Return pages
    End Function

    <Fact>
    Public Sub ALayoutWhoseLengthsEndInACommaOrWithAShortSpecialTextPrints()
        tableRow = 0
        Assert.Equal(2, Printed(Layout(",", {"st=水泳"})).OfType(Of Drawing.Bitmap).Count)
        ' A special area whose text is shorter than "total" prints too.
        Assert.Equal(2, Printed(Layout("", {"rc=True", "st=no", "gr=1"})).OfType(Of Drawing.Bitmap).Count)
    End Sub

    <Fact>
    Public Sub RoundedBoxesPrintAsTheirPreviewShowsThem()
        tableRow = 0
        Dim pages As List(Of Object) = Printed(Layout("", {"lw=0.5", "ra=3"}, {"tp=40", "lw=0.5", "ra=51010"}))
        Dim png = Function(page As Drawing.Image)
                      Dim stream As New MemoryStream
                      page.Save(stream, Drawing.Imaging.ImageFormat.Png)
                      Return stream.ToArray
                  End Function
        Assert.Equal(2, pages.OfType(Of Drawing.Bitmap).Count)
        Assert.Equal(png(pages(0)), png(pages(1)))
    End Sub

    <Fact>
    Public Sub RightAlignedLinesEndAtTheBoxEdge()
        tableRow = 0
        Dim page As Drawing.Bitmap = Printed(Layout("", {"st=HHHH" & vbLf & "H", "id=True"}))(0)
        ' The box spans pixels 39 to 276 across and 39 to 118 down; its guide line is purple.
        Dim ends = From y In Enumerable.Range(40, 78) Select Enumerable.Range(40, 236).LastOrDefault(Function(x) page.GetPixel(x, y).R < 100)
        Assert.InRange(ends.Where(Function(x) x > 0).Max - ends.Where(Function(x) x > 0).Min, 0, 2)
    End Sub

    <Fact>
    Public Sub TotalsAndCountsPrintWhatTheRowsHold()
        tableRow = 3
        tabelDatum = New Object(,) {{50, "A"}, {DBNull.Value, DBNull.Value}, {100, "A"}}
        ' Three areas read a row each, and the calculated area prints last, so its text is the one
        ' left in printingText.
        Dim reading() As String = {"ex=True", "gr=0", "co=True"}
        Dim shown As New List(Of String)
        Dim answer As New Action(Of Form)(Sub(window)
                                              Run(Field(window, "print_preview"), "GeneratePreview")
                                              shown.Add(Field(CType(Field(prin, "PrintPage"), [Delegate]).GetInvocationList(0).Target, "printingText"))
                                              window.DialogResult = DialogResult.Cancel
                                          End Sub)
        For Each calc As String In {"total,gr=0", "countA,gr=1", "countC,gr=1"}
            Using New Dialogs(DialogResult.OK, answer)
                Call New clsPrint().Printload(Layout("", reading, reading, reading, ("rc=True,st=" & calc).Split(","c)), False)
            End Using
        Next
        Assert.Equal({"150", "2", "0"}, shown)
    End Sub

    ''' <summary>
    ''' A copy of layout.xlsx whose sheet entry leaves the font size cell empty.
    ''' </summary>
    Private Shared Function ExcelLayoutWithoutFontSize() As String
        Dim file As String = Path.Combine(Path.GetTempPath, "layout-" & Guid.NewGuid.ToString & ".xlsx")
        IO.File.Copy(Path.Combine(Application.StartupPath, "layout.xlsx"), file)
        Dim zip As Reflection.Assembly = Reflection.Assembly.Load("System.IO.Compression, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089")
        Using stream As New FileStream(file, FileMode.Open)
            Dim archive As Object = Activator.CreateInstance(zip.GetType("System.IO.Compression.ZipArchive"), stream, [Enum].ToObject(zip.GetType("System.IO.Compression.ZipArchiveMode"), 2))
            Using sheet As Stream = archive.GetEntry("xl/worksheets/sheet1.xml").Open()
                Dim xml() As Byte = System.Text.Encoding.UTF8.GetBytes(New StreamReader(sheet).ReadToEnd.Replace("<c r=""M2""><v>0</v></c>", ""))
                sheet.SetLength(0)
                sheet.Write(xml, 0, xml.Length)
            End Using
            archive.Dispose()
        End Using
        Return file
    End Function
End Class
