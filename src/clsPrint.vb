' Draws a stored print layout as preview pages filled from a shared data table. Printload loads
' the layout into rectAngs, either from a .dat file or from an Excel sheet read through OleDb,
' takes page counts from the af codes, works out pageCnt from tableRow and calls doPrint, which
' shows prin in a preview dialog. prin_PrintPage then draws each page: it picks the boxes that
' belong to that page and hands them to the text, image, zip-code and frame methods. The row, page
' and character cursors and the line list csvRow are fields shared across these calls.
Imports System.IO

Public Class clsPrint
    ''' <summary>
    ''' Text of the box being drawn. prin_PrintPage fills it, and hrizonWrite, verticWrite and
    ''' printZip read it from here rather than from a parameter.
    ''' </summary>
    Private printingText As String
    Private printLine As Short
    ''' <summary>
    ''' Zero-based index of the page being drawn. The af selection in prin_PrintPage compares it
    ''' with pageCnt.
    ''' </summary>
    Private currentPage As Integer
    ''' <summary>
    ''' Counter behind "serial" boxes. It is not reset per page, so numbering runs on across the
    ''' pages of one job.
    ''' </summary>
    Private serialNum As Integer
    ''' <summary>
    ''' Stays False until the first job after Printload ends. While it is False, frameless boxes get
    ''' purple guide outlines and zip boxes get empty digit frames. Once it is True, zip digits are
    ''' drawn instead and the guides are left out.
    ''' </summary>
    Private rectFlg As Boolean = False
    ''' <summary>
    ''' Row of tabelDatum that ex boxes read. A box with co set moves it on by one, and the page-end
    ''' step uses it to decide whether another page is needed.
    ''' </summary>
    Private currentRow As Integer
    ''' <summary>
    ''' Index of the next character of printingText to place. hrizonWrite and verticWrite advance
    ''' it, and prin_PrintPage sets it back to 0 after each pass over a box.
    ''' </summary>
    Private printingPosition As Integer

    ''' <summary>
    ''' Segments already drawn on the current page, each stored as an ArrayList of x1, y1, x2, y2.
    ''' printoptimizeLine skips a repeat of one of them, and the list is cleared at each new page.
    ''' </summary>
    Private csvRow As New ArrayList
    ''' <summary>
    ''' Row counts per page, read from af codes such as a12 or h10: allCnt for a layout without
    ''' header pages, then the header, text and footer page counts. After a reload, -1 means the
    ''' layout has no such code.
    ''' </summary>
    Private allCnt As Integer
    Private hederCnt As Integer
    Private textCnt As Integer
    Private footerCnt As Integer
    ''' <summary>
    ''' Number of pages worked out by Printload. It comes out at zero or below when the layout has
    ''' no row-count code at all.
    ''' </summary>
    Private pageCnt As Integer
    ''' <summary>
    ''' Rows left for the last page after the header page and the full text pages. A value of 0
    ''' means the text pages take every row and no footer page follows.
    ''' </summary>
    Private restCnt As Integer
    ''印刷関係の情報を配列化
    Private Structure rectInfo
        Dim ix As Single       'オフセットＸ
        Dim tp As Single       '始点座標（上）
        Dim le As Single       '始点座標（左）
        Dim wi As Single       '幅
        Dim he As Single       '高さ
        Dim lw As Single       '線の太さ
        Dim st As String       '文字列
        Dim fk As String       'フォントの種類
        Dim fs As Single       'フォントのサイズ
        Dim fl As String       'フォントのスタイル
        Dim fc As Boolean      '中央表示
        Dim vh As Boolean      '縦書き
        Dim zi As Boolean      '郵便番号
        Dim gl As Short        '図形線種
        Dim ex As Boolean      'excel内のデータ
        Dim gr As String       'データの位置
        Dim co As Boolean      '次の行のデータも処理
        Dim af As String       '文字列位置
        Dim gc As Short        'グルーピング
        Dim lc As Short        '線の色
        Dim sc As Short        '文字の色
        Dim ra As Single       'ラウンド
        Dim id As Boolean      '右よせ
        Dim iu As Boolean      '下よせ
        Dim ic As Boolean      '中位
        ''' <summary>
        ''' Boxes that share one negative gc form a chain ordered by cg 1, 2, 3 and so on. Each line
        ''' of text after the first goes into the box with the next cg, which searchNewbox finds.
        ''' Once the chain ends, the remaining lines stack below in its last box.
        ''' </summary>
        Dim cg As Integer      '新しいグルーピンング
        Dim lk As String       '線種の種類
        Dim nl As Boolean      '折り返し
        ''' <summary>
        ''' Compared with the number an image box (gl 1) receives as its text. The image is drawn on
        ''' a match, or always when ci is 100.
        ''' </summary>
        Dim ci As String
        Dim rc As Boolean      '計算ｆｌｇ
        Dim ft As String       '整形
    End Structure
    ''' <summary>
    ''' Layout entries in file order. Entry 0 is never drawn: prin_PrintPage reads only its height,
    ''' as the lowest y for horizontal text, and starts every box loop at 1.
    ''' </summary>
    Private rectAngs() As rectInfo
    ''' <summary>
    ''' How many times a layout with no row-count code is printed in one job. roopCnt counts the
    ''' passes done, so with roopTimes at 1 the first pass ends the job.
    ''' </summary>
    Private roopTimes As Integer = 1
    Private roopCnt As Integer
    ''' <summary>
    ''' Set from Printload's printFlg. When True, each page carries only a 5 mm test square and no
    ''' layout is needed.
    ''' </summary>
    Private testFlg As Boolean = False
    Private prin_Times As Integer

    ''' <summary>
    ''' Last bitmap opened by getgraphicInfo, kept to read its pixel size.
    ''' </summary>
    Private img As Bitmap
    Private imgRect As Rectangle

    ''' <summary>
    ''' Pixel size of an image file, held as Short values.
    ''' </summary>
    Structure graphicInfo
        Dim wi As Short
        Dim he As Short
    End Structure

    ''' <summary>
    ''' Entry point. dbfileName picks the layout source: .xls and .xlsx go through xlsOpen, any
    ''' other name goes through fileOpen, and an empty name keeps the current layout. printFlg
    ''' switches to test mode. After loading, pageCnt and restCnt are set from tableRow and the af
    ''' counts before doPrint opens the preview.
    ''' </summary>
    Friend Sub Printload(ByVal dbfileName As String, ByVal printFlg As Boolean)
        testFlg = printFlg
        ' The handler is added on each call, and doPrint removes it again when its preview closes.
        AddHandler prin.PrintPage, New System.Drawing.Printing.PrintPageEventHandler(AddressOf prin_PrintPage)
        ' Starts the job in guide mode: frameless boxes get purple outlines and zip boxes get
        ' empty frames until the first job ends.
        rectFlg = False
        ' The counts are reset before loading, so values from a layout loaded earlier do not carry
        ' over. A layout kept for an empty name keeps its counts, as its af codes are already cut.
        If dbfileName <> "" Or rectAngs Is Nothing Then
            allCnt = -1
            hederCnt = -1
            textCnt = -1
            footerCnt = -1
        End If
        Dim extnsionName As String = Path.GetExtension(dbfileName)
        ' With an empty name nothing is read, and the layout already in rectAngs is printed again.
        If dbfileName = "" Then
        ElseIf extnsionName = ".xls" Or extnsionName = ".xlsx" Then
            xlsOpen(dbfileName)
        Else
            fileOpen(dbfileName)
        End If

        ' With no header, text or footer code, every page takes allCnt rows. Example: 25 rows and
        ' allCnt 10 give res 5 and (25 - 5) / 10 = 2 pages, plus one for the rest, so 3. Without
        ' an a code allCnt is -1, and pageCnt comes out at zero or below.
        If hederCnt < 0 And textCnt < 0 And footerCnt < 0 Then
            If tableRow <= allCnt Then
                pageCnt = 1
            ElseIf tableRow > allCnt Then
                Dim res As Integer = tableRow Mod allCnt
                pageCnt = (tableRow - res) / allCnt
                If res > 0 Then pageCnt += 1
            End If
        Else
            ' One page when every row fits within the a count.
            If tableRow <= allCnt Then
                pageCnt = 1
            ElseIf tableRow > hederCnt And tableRow <= hederCnt + footerCnt Then
                ' Rows beyond the header page but within header plus footer give a header page and
                ' a footer page, and restCnt holds the rows of the second.
                pageCnt = 2
                restCnt = tableRow - hederCnt
            Else
                ' Counts the full text pages after the header. Example: hederCnt 10, textCnt 20
                ' and 45 rows: the loop stops with cnt at 2 since 50 > 45, cnt becomes 1, restCnt
                ' is 45 - 30 = 15 and pageCnt is 3 (header, one text page, footer). With 50 rows
                ' cnt ends at 2, restCnt is 0 and pageCnt is 3, with a text page last.
                Dim cnt As Integer = 0
                While hederCnt + (textCnt * cnt) <= tableRow
                    cnt += 1
                    ' The count is capped at 100. Beyond that, a message asks for other settings
                    ' and Printload returns without a preview.
                    If cnt > 100 Then
                        MessageBox.Show("ページが多すぎます" & vbCrLf & "  設定を変更ください", nicName, MessageBoxButtons.OKCancel)
                        Exit Sub
                    End If
                End While
                cnt -= 1
                restCnt = tableRow - (hederCnt + (textCnt * cnt))

                ' A rest of zero needs no footer page; any other rest adds one.
                If restCnt = 0 Then
                    pageCnt = 1 + cnt
                Else
                    pageCnt = 2 + cnt
                End If
            End If
        End If
        doPrint()
    End Sub

    ''' <summary>
    ''' Resets the page and serial counters, builds a preview dialog for prin and shows it through
    ''' showPreview. It then detaches the PrintPage handler and disposes of the dialog.
    ''' </summary>
    Private Sub doPrint()
        printLine = 0
        currentPage = 0
        serialNum = 0

        ' Test mode draws only a square, so it goes ahead even when no layout was loaded.
        If testFlg = False And rectAngs Is Nothing Then
            Exit Sub
        End If
        Dim print_Preview2 As PrintPreviewDialog = New PrintPreviewDialog()
        print_Preview2.ResetText()
        print_Preview2.Refresh()
        print_Preview2.PrintPreviewControl.Refresh()
        print_Preview2.PrintPreviewControl.StartPage() = 0

        ' 初期表示位置の設定
        print_Preview2.StartPosition = FormStartPosition.Manual
        ' プレビュー画面全体のサイズを指定（初期表示）
        print_Preview2.SetBounds(0, 0, 500, 600)
        ' プレビュー画面のタイトル設定
        print_Preview2.Text = "印刷プレビュー"

        'プレビュー画面の表示倍率の設定
        print_Preview2.PrintPreviewControl.Zoom() = 0.5

        ' The print button stays only when the ID stored under editReg matches regNo. Otherwise
        ' the dialog is left for viewing only.
        Dim regID As String = GetSetting(regName, "editReg", "ID", "")
        If regID <> regNo Then
            MessageBox.Show("プレビューだけの表示になります", nicName, MessageBoxButtons.OK)
            Dim pp As PrintPreviewDialog = print_Preview2
            ' Two dialog layouts are handled: a ToolStrip holding a named print button, or a
            ' ToolBar. Each lookup is checked for Nothing, so whichever one is absent is simply
            ' passed over.
            Dim toolstrip As ToolStrip = TryCast(pp.Controls("toolStrip1"), ToolStrip)
            If toolstrip IsNot Nothing Then
                toolstrip.Items("printToolStripButton").Visible = False
            End If
            ' Mono's dialog holds a ToolBar instead, whose first button is Print.
            Dim toolbar As ToolBar = TryCast(pp.Controls(0), ToolBar)
            If toolbar IsNot Nothing Then toolbar.Buttons(0).Visible = False
        End If

        print_Preview2.Document = prin
        Dim resp As DialogResult = showPreview(print_Preview2)
        ' The handler Printload added leaves with its preview; left on the shared prin, it would draw
        ' every page of a later print again, from its own rows and pages.
        RemoveHandler prin.PrintPage, AddressOf prin_PrintPage
        print_Preview2.Dispose()
        print_Preview2.PrintPreviewControl.Dispose()
        print_Preview2 = Nothing
    End Sub

    ''' <summary>
    ''' Draws one page in millimetres. Each layout box from entry 1 on is checked against the
    ''' current page through its af code. A chosen box gets its text and is drawn by the writer for
    ''' its kind, then gets its frame and any mark. The step at the end decides whether another page
    ''' follows and moves the cursors on.
    ''' </summary>
    Friend Sub prin_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim currentPosX As Integer
        Dim currentPosY As Integer
        Dim pic As New PictureBox
        ' All layout values are millimetres, so the page unit is set first. textWidth and drawText
        ' switch to pixels only briefly and then switch back.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter

        If testFlg Then
            Dim drawPen As New Pen(Color.Black, 0.5)
            e.Graphics.DrawRectangle(drawPen, 0, 0, 5, 5)
        Else
            If rectFlg And testFlg Then
                rectFlg = False
                pic.Image.Dispose()
                pic.Image = Nothing
                pic.Dispose()
            End If

            ' The printer margin and a tuning offset from the settings store are summed, and the
            ' sum is subtracted from every box position, which moves the whole layout.
            Dim clsMgnX As Single = CSng(GetSetting(regName, "margin", "x", 0)) + CSng(GetSetting(regName, "tuning", "x", 0))
            Dim clsMgnY As Single = CSng(GetSetting(regName, "margin", "y", 0)) + CSng(GetSetting(regName, "tuning", "y", 0))
            ' The bottom limit for horizontal text comes from entry 0's height rather than from
            ' the box, so horizontal text may run below its own box. The Short type rounds it to
            ' whole millimetres.
            Dim limitBottom As Short = (rectAngs(0).he - clsMgnY)
            ' Small inset of text from the box edge, in millimetres.
            Dim XoffSet As Single = 0.2
            Dim YoffSet As Single = 0.2

            Dim mergeSubstance As ArrayList = New ArrayList
            Dim ix As Short
            For ix = 1 To rectAngs.Length - 1
                If rectAngs(ix).cg > 0 Then
                    Try
                        mergeSubstance(rectAngs(ix).cg - 1) = _
                         mergeSubstance(rectAngs(ix).cg - 1) & "," & rectAngs(ix).ci & ";" & rectAngs(ix).ix
                    Catch ex As Exception
                        mergeSubstance.Add(rectAngs(ix).cg & ";" & rectAngs(ix).ix)
                    End Try
                End If
            Next

            Dim hederFlg As Boolean
            ' The af code chooses the pages a box appears on. a appears on every page of a layout
            ' without a header count, or on a single page. h appears on the first page, and t on
            ' middle pages and on the last page when restCnt is 0. f appears on the last page when
            ' rows remain, g on the extra page after the last, and i to s on one page each.
            For ix = 1 To rectAngs.Length - 1                '情報部分をプリントする
                If hederCnt < 0 And rectAngs(ix).af = "a" Then
                    hederFlg = True
                ElseIf pageCnt = 1 And rectAngs(ix).af = "a" Then
                    hederFlg = True
                ElseIf pageCnt > 1 And currentPage = 0 And rectAngs(ix).af = "h" Then
                    hederFlg = True
                ElseIf currentPage > 0 And currentPage = pageCnt - 1 And restCnt = 0 And rectAngs(ix).af = "t" Then
                    hederFlg = True
                ElseIf currentPage > 0 And currentPage = pageCnt - 1 And restCnt <> 0 And rectAngs(ix).af = "f" Then
                    hederFlg = True
                ElseIf currentPage > 0 And currentPage < pageCnt - 1 And rectAngs(ix).af = "t" Then
                    hederFlg = True
                ElseIf currentPage > 0 And currentPage = pageCnt And rectAngs(ix).af = "g" Then
                    ' Page index pageCnt is one past the last counted page. The page-end step
                    ' moves to it when a header count is set, restCnt is 0 and the last counted
                    ' page is done.
                    hederFlg = True
                ElseIf Asc(rectAngs(ix).af) >= 105 And Asc(rectAngs(ix).af) < 116 Then          'ｉ＝現在のページ数
                    ' i (105) is page 0, j is page 1, and so on up to s for page 10. Other codes,
                    ' such as h on a single-page job, fall through and the box is skipped.
                    If currentPage = Asc(rectAngs(ix).af) - 105 Then hederFlg = True
                Else
                    hederFlg = False
                End If

                If hederFlg Then
                    printingText = ""
                    ' calcFlg runs for every chosen box. It returns -1 unless the box has rc set
                    ' and st starts with total or count.
                    Dim flunum As Integer = calcFlg(ix)                 '郵便番号とフラグ機能はプリントした後にイメージ、計算、固定の順でメソッドに入る

                    Dim clsDtaOpe As New dataOperates
                    ' A box not tied to data (ex False) with gr at -1 prints st as fixed text,
                    ' reformatted by dataOperates.convFormat when ft is given.
                    If rectAngs(ix).ex = False And CInt(rectAngs(ix).gr) = -1 Then
                        printingText = rectAngs(ix).st
                        If rectAngs(ix).ft <> "" Then printingText = clsDtaOpe.convFormat(printingText, rectAngs(ix).ft)     'データはフォーマットを施してから返す
                    Else
                        If rectAngs(ix).rc And rectAngs(ix).st = "serial" Then
                            ' The serial counter rises by one for each serial box drawn in the
                            ' job. Example: two serial boxes per page give 1 and 2 on the first
                            ' page and 3 and 4 on the next.
                            serialNum = serialNum + 1
                            If serialNum = 0 Then
                                printingText = ""
                            Else
                                printingText = serialNum.ToString
                            End If
                        ElseIf rectAngs(ix).rc Then
                            ' An st starting with "total", "count" or "rowto" goes through
                            ' calcFlg; a shorter or other st prints nothing.
                            If rectAngs(ix).rc And rectAngs(ix).st.StartsWith("total") Then
                                printingText = calcFlg(ix)
                                If rectAngs(ix).ft <> "" Then printingText = clsDtaOpe.convFormat(printingText, rectAngs(ix).ft)
                            ElseIf rectAngs(ix).rc And rectAngs(ix).st.StartsWith("count") Then
                                printingText = calcFlg(ix)
                            ElseIf rectAngs(ix).rc And rectAngs(ix).st.StartsWith("rowto") Then
                                printingText = calcFlg(ix)
                                If rectAngs(ix).ft <> "" Then printingText = clsDtaOpe.convFormat(printingText, rectAngs(ix).ft)
                            End If
                        ElseIf CInt(rectAngs(ix).gr) < -1 Then
                            ' A gr below -1 points into formDatum: -2 reads entry 0 and -5 reads
                            ' entry 3.
                            printingText = formDatum(Math.Abs(CInt(rectAngs(ix).gr)) - 2)
                            If rectAngs(ix).ft <> "" Then printingText = clsDtaOpe.convFormat(printingText, rectAngs(ix).ft)
                        ElseIf flunum >= 0 Then
                            printingText = flunum.ToString
                        ElseIf rectAngs(ix).ex Then
                            ' Rows past the end of the table print as empty, so the trailing boxes
                            ' of the last page stay blank.
                            If currentRow < tableRow Then
                                If IsDBNull(tabelDatum(currentRow, CInt(rectAngs(ix).gr))) Then
                                    printingText = ""
                                Else
                                    printingText = tabelDatum(currentRow, CInt(rectAngs(ix).gr))
                                End If
                                ' A cell of 無し or 0 prints as a single space.
                                If printingText = "無し" Or printingText = "0" Then printingText = " "
                            Else
                                printingText = ""
                            End If
                            ' After a box with co set, later ex boxes read the next row. Repeating
                            ' groups of boxes down a page therefore walk through the table one row
                            ' per group.
                            If rectAngs(ix).co Then currentRow += 1
                            If printingText Is Nothing Then printingText = ""
                        End If
                    End If
                    ' printingPosition is 0 here for each new box, so line breaks are turned into
                    ' LF once. The writers then split lines on LF alone.
                    If printingPosition = 0 Then
                        If printingText Is Nothing Then printingText = ""
                        printingText = printingText.Replace(vbCrLf, vbLf)
                        printingText = printingText.Replace(vbCr, vbLf)
                    End If

                    ' Box origin on the page after the margin shift. Width and height are the
                    ' box's own.
                    Dim startX As Single = rectAngs(ix).le - clsMgnX
                    Dim startY As Single = rectAngs(ix).tp - clsMgnY
                    Dim limitWidth As Single = rectAngs(ix).wi
                    Dim limitHeight As Single = rectAngs(ix).he
                    Dim vironFlg As Boolean = rectAngs(ix).vh
                    Dim printEnd As Boolean = False
                    Dim freGate As Integer = 0
                    ' Each pass of the loop below takes 0.5 pt off the font size, for boxes that
                    ' must shrink to fit.
                    Dim smallSize As Single = 0.5
                    ' This local roopCnt hides the field of the same name, which counts whole-job
                    ' passes further down.
                    Dim roopCnt As Integer = 0

                    ' freGate drives the fit loop. It rises while text does not fit, returns to 0
                    ' once a measure-only pass fits, and a fitting pass at 0 ends the loop at -1;
                    ' the writers draw only when it is 0. Example with fs 10: a miss at 10 gives
                    ' 1, a measured fit at 9.5 gives 0, and the text is drawn at 9. Text without
                    ' nl always fits, so it ends after one drawing pass.
                    Do While freGate >= 0
                        Dim print_font As Font
                        ' fl holds the style by its Japanese name: 標準 regular, 斜体 italic, 太字 bold,
                        ' 取り消し strikeout and 下線 underline.
                        Select Case rectAngs(ix).fl
                            Case "標準"
                                print_font = New Font(rectAngs(ix).fk, rectAngs(ix).fs - (smallSize * roopCnt), FontStyle.Regular)
                            Case "斜体"
                                print_font = New Font(rectAngs(ix).fk, rectAngs(ix).fs - (smallSize * roopCnt), FontStyle.Italic)
                            Case "太字"
                                print_font = New Font(rectAngs(ix).fk, rectAngs(ix).fs - (smallSize * roopCnt), FontStyle.Bold)
                            Case "取り消し"
                                print_font = New Font(rectAngs(ix).fk, rectAngs(ix).fs - (smallSize * roopCnt), FontStyle.Strikeout)
                            Case "下線"
                                print_font = New Font(rectAngs(ix).fk, rectAngs(ix).fs - (smallSize * roopCnt), FontStyle.Underline)
                        End Select
                        ' Plain boxes (no zip, gl 0) hold text, written across or, with vh set, in
                        ' vertical columns.
                        If rectAngs(ix).zi = False And rectAngs(ix).gl = 0 Then
                            If vironFlg = False Then
                                printEnd = hrizonWrite(hederFlg, ix, e, print_font, startX, startY, XoffSet, YoffSet, currentPosX, currentPosY, clsMgnX, clsMgnY, limitWidth, limitBottom, freGate)
                                If printEnd = False Then
                                    freGate += 1
                                ElseIf freGate > 0 And printEnd Then
                                    freGate = 0
                                ElseIf freGate = 0 And printEnd Then
                                    freGate = -1
                                End If
                            ElseIf vironFlg Then
                                printEnd = verticWrite(hederFlg, ix, e, print_font, startX, startY, XoffSet, YoffSet, currentPosX, currentPosY, clsMgnX, clsMgnY, limitWidth, limitHeight, freGate)
                                If printEnd = False Then
                                    freGate += 1
                                ElseIf freGate > 0 And printEnd Then
                                    freGate = 0
                                ElseIf freGate = 0 And printEnd Then
                                    freGate = -1
                                End If
                            End If
                        ElseIf rectAngs(ix).zi = False And rectAngs(ix).gl = 1 Then
                            ' gl 1 makes an image box. It is handled in a single pass, with
                            ' printingText as the value that decides whether the image shows.
                            imageWrite(hederFlg, printingText, ix, e, startX, startY, limitWidth, limitHeight, pic)
                            freGate = -1
                        Else
                            ' Zip boxes and other gl values have no text to write, so the loop
                            ' ends at once.
                            freGate = -1
                        End If
                        ' Each pass restarts the text from its first character, so a smaller font
                        ' retries all of it.
                        printingPosition = 0
                        If printEnd = False Then print_font.Dispose()
                        roopCnt += 1
                    Loop

                    ' Zip boxes are drawn after the text step and are then framed like any other
                    ' box.
                    If rectAngs(ix).zi Then printZip(hederFlg, e, currentPosX, currentPosY, startX, startY)
                    printDraw(hederFlg, ix, e, startX, startY, limitWidth, limitHeight)

                    ' Marks use a 0.3 mm pen in the text colour, and they scale with the box
                    ' height only.
                    Dim drawPen As New Pen(intIntocolor(rectAngs(ix).sc), 0.3)
                    ' gl 2 draws two circles, 80% and 70% of the height across, inset by 10% and
                    ' 15%. gl 3 draws only the outer one.
                    If rectAngs(ix).gl = 2 Then
                        e.Graphics.DrawArc(drawPen, startX + (limitHeight * 0.1F), startY + (limitHeight * 0.1F), limitHeight * 0.8F, limitHeight * 0.8F, 0, 360)
                        e.Graphics.DrawArc(drawPen, startX + (limitHeight * 0.15F), startY + (limitHeight * 0.15F), limitHeight * 0.7F, limitHeight * 0.7F, 0, 360)
                    ElseIf rectAngs(ix).gl = 3 Then
                        e.Graphics.DrawArc(drawPen, startX + (limitHeight * 0.1F), startY + (limitHeight * 0.1F), limitHeight * 0.8F, limitHeight * 0.8F, 0, 360)
                    ElseIf rectAngs(ix).gl = 4 Then
                        ' gl 4 draws a tick: from the inset corner down at about 60 degrees to a
                        ' point 70% of the height lower, then up and right by 80% in each
                        ' direction. Example with height 10: inset 2, from (x+2, y+2) to about
                        ' (x+6.04, y+9), then to (x+14.04, y+1).
                        Dim inset As Single = limitHeight * 0.2
                        Dim bottomX As Single = startX + inset + ((limitHeight * 0.7) / Math.Tan(3.1415 / 3))
                        Dim bottomY As Single = startY + inset + (limitHeight * 0.7)
                        Dim endX As Single = bottomX + (limitHeight * 0.8)
                        Dim endY As Single = bottomY - (limitHeight * 0.8)
                        e.Graphics.DrawLine(drawPen, startX + inset, startY + inset, bottomX, bottomY)
                        e.Graphics.DrawLine(drawPen, bottomX, bottomY, endX, endY)
                    End If
                End If
            Next

            ''メモのページ設定
            If currentRow < tableRow Then
                ' Rows remain in the table, so another page follows, and the record of drawn lines
                ' is cleared for it.
                e.HasMorePages = True
                csvRow.Clear()
                currentPage = currentPage + 1
            ElseIf pageCnt < 1 Then
                ' A layout without row-count codes (pageCnt below 1) prints whole passes until
                ' roopCnt reaches roopTimes. Each pass restarts at row 0 and page 0.
                roopCnt += 1
                If roopCnt < roopTimes Then
                    serialNum = 0
                    csvRow.Clear()
                    currentPage = 0
                    currentRow = 0
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            ElseIf hederCnt > 0 And restCnt = 0 And pageCnt = currentPage + 1 Then
                ' With a header count and no rest, one more page follows, at index pageCnt, for
                ' the g boxes.
                e.HasMorePages = True
                csvRow.Clear()
                currentPage = currentPage + 1
            ElseIf hederCnt > 0 And restCnt = 0 And pageCnt = currentPage And pageCnt <> 0 Then
                ' That extra page was the last one.
                e.HasMorePages = False
                currentPage = currentPage + 1
            Else
                ' Any other case ends the job.
                currentRow = 0
                e.HasMorePages = False
            End If
            'プリント後、残っているデータをクリアーする
            If e.HasMorePages = False Then
                ' The job is over. Later jobs draw zip digits instead of empty frames and leave
                ' out the purple guides, and all cursors start again at 0.
                rectFlg = True
                serialNum = 0
                csvRow.Clear()
                currentPage = 0
                currentRow = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps a colour code to a colour: 0 black, 1 red, 2 green, 3 blue, 10 purple (the guide
    ''' colour) and any other value yellow.
    ''' </summary>
    Private Function intIntocolor(ByVal colorInd As Integer) As Color
        Select Case colorInd
            Case 0
                Return (Color.Black)
            Case 1
                Return (Color.Red)
            Case 2
                Return (Color.Green)
            Case 3
                Return (Color.Blue)
            Case 10
                Return (Color.Purple)
            Case Else
                Return (Color.Yellow)
        End Select
    End Function

    ''' <summary>
    ''' Brush twin of intIntocolor. The two mappings must change together so that text and lines
    ''' with the same code match.
    ''' </summary>
    Private Function intIntobrush(ByVal colorInd As Integer) As Brush
        Select Case colorInd
            Case 0
                Return (Brushes.Black)
            Case 1
                Return (Brushes.Red)
            Case 2
                Return (Brushes.Green)
            Case 3
                Return (Brushes.Blue)
            Case 10
                Return (Brushes.Purple)
            Case Else
                Return (Brushes.Yellow)
        End Select
    End Function

    ''' <summary>
    ''' Draws the frame of box i, dashed as lk gives. It is rounded as ra gives when the box is at
    ''' least as wide as it is high, and otherwise drawn as four straight edges. A box with no line
    ''' width gets only a purple guide outline, and only while rectFlg is False.
    ''' </summary>
    Private Sub printDraw(ByVal writeFlg As Boolean, ByVal i As Integer, ByVal e As Object, _
                          ByVal startX As Single, ByVal startY As Single, _
                          ByVal limitWidth As Single, ByVal limitBottom As Single)

        If writeFlg = False Then Exit Sub

        ' The pen colour comes from sc, the same code used for text, and its width comes from lw.
        Dim drawPen As New Pen(intIntocolor(rectAngs(i).sc), rectAngs(i).lw)

        ' An lk other than these five leaves the pen solid, which is its default.
        Select Case rectAngs(i).lk                                          '線種
            Case "solid"
                drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            Case "dash"
                drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
            Case "dot"
                drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
            Case "dashdot"
                drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDot
            Case "dashdotdot"
                drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDotDot
        End Select

        Dim round As Single
        Dim cornerData As String
        ' A ra longer than four characters holds the radius in front and four corner flags at the
        ' end, in the order top-left, top-right, bottom-right, bottom-left. Example: 51010 gives
        ' radius 5 with rounded top-left and bottom-right corners. A shorter ra is the radius
        ' alone, with all four corners rounded.
        If rectAngs(i).ra.ToString.Length > 4 Then
            round = CInt(rectAngs(i).ra.ToString.Substring(0, rectAngs(i).ra.ToString.Length - 4))
            cornerData = rectAngs(i).ra.ToString.Substring(rectAngs(i).ra.ToString.Length - 4)
        Else
            round = rectAngs(i).ra
            cornerData = "1111"
        End If
        If rectAngs(i).lw > 0 Then
            ' The radius is capped at half the height, so opposite corners meet at most at the
            ' middle of a side. Example: height 6 and radius 5 give radius 3.
            If round > 0 And limitWidth >= limitBottom Then
                If round > limitBottom / 2 Then round = limitBottom / 2
                ' Straight edges stop one radius short of each corner, leaving the space the arcs
                ' fill. Each edge still goes through printoptimizeLine.
                printoptimizeLine(drawPen, e, startX + round, startY, startX + limitWidth - round, startY)
                printoptimizeLine(drawPen, e, startX + limitWidth, startY + round, startX + limitWidth, startY + limitBottom - round)
                printoptimizeLine(drawPen, e, startX + round, startY + limitBottom, startX + limitWidth - round, startY + limitBottom)
                printoptimizeLine(drawPen, e, startX, startY + round, startX, startY + limitBottom - round)
                ' Each flag digit of 1 draws a quarter arc in its corner. The arcs start at 180°
                ' for top-left, 270° for top-right, 0° for bottom-right and 90° for bottom-left.
                If cornerData.Substring(0, 1) = 1 Then
                    e.Graphics.DrawArc(drawPen, startX, startY, round * 2, round * 2, 180, 90)
                End If
                If cornerData.Substring(1, 1) = 1 Then
                    e.Graphics.DrawArc(drawPen, startX + limitWidth - round * 2, startY, round * 2, round * 2, 270, 90)
                End If
                If cornerData.Substring(2, 1) = 1 Then
                    e.Graphics.DrawArc(drawPen, startX + limitWidth - round * 2, startY + limitBottom - round * 2, round * 2, round * 2, 0, 90)
                End If
                If cornerData.Substring(3) = 1 Then
                    e.Graphics.DrawArc(drawPen, startX, startY + limitBottom - round * 2, round * 2, round * 2, 90, 90)
                End If
            Else
                ' With no radius, or a box taller than it is wide, the corners are square.
                printoptimizeRectangle(drawPen, i, e, startX, startY, limitWidth, limitBottom)
            End If
        ElseIf rectFlg = False Then                                             '下描画
            Dim paperColor As New Pen(intIntocolor(10), 0.3)
            e.Graphics.DrawRectangle(paperColor, startX, startY, limitWidth, limitBottom)
        End If

    End Sub

    ''' <summary>
    ''' Draws a square frame as four edges, each in a fixed direction: top and bottom left to right,
    ''' sides top to bottom. An edge shared with a neighbouring box then has the same endpoints in
    ''' the same order, so printoptimizeLine draws it once.
    ''' </summary>
    Private Sub printoptimizeRectangle(ByVal rectCol As Object, ByVal i As Integer, ByVal e As Object, _
                            ByVal startX As Single, ByVal startY As Single, _
                          ByVal limitWidth As Single, ByVal limitBottom As Single)
        Dim fX As Single = startX
        Dim fY As Single = startY
        Dim sX As Single = startX + limitWidth
        Dim sY As Single = startY
        printoptimizeLine(rectCol, e, fX, fY, sX, sY)
        fX = startX
        fY = startY + limitBottom
        sX = startX + limitWidth
        sY = startY + limitBottom
        printoptimizeLine(rectCol, e, fX, fY, sX, sY)
        fX = startX + limitWidth
        fY = startY
        sX = startX + limitWidth
        sY = startY + limitBottom
        printoptimizeLine(rectCol, e, fX, fY, sX, sY)
        fX = startX
        fY = startY
        sX = startX
        sY = startY + limitBottom
        printoptimizeLine(rectCol, e, fX, fY, sX, sY)
    End Sub

    ''' <summary>
    ''' Draws a segment unless one with the same endpoints in the same order was already drawn on
    ''' this page, so shared edges are not stroked twice. A segment with its ends reversed counts as
    ''' new. Every call records its segment in csvRow, whether drawn or not.
    ''' </summary>
    Private Sub printoptimizeLine(ByVal rectCol As Object, ByVal e As Object, ByVal firstX As Single, ByVal firstY As Single, ByVal secondX As Single, ByVal secondY As Single)
        Dim linePosition As ArrayList = New ArrayList
        Dim readCol As ArrayList = New ArrayList
        Dim drawnFlg As Boolean = False

        If csvRow.Count = 0 Then
            e.Graphics.DrawLine(rectCol, firstX, firstY, secondX, secondY)
        Else
            For i As Integer = 0 To csvRow.Count - 1
                readCol = csvRow(i)
                For j As Integer = 0 To 3
                    If readCol(0) = firstX And readCol(1) = firstY And readCol(2) = secondX And readCol(3) = secondY Then
                        drawnFlg = True
                        Exit For
                    End If
                Next
                If drawnFlg Then Exit For
            Next
            If drawnFlg = False Then
                e.Graphics.DrawLine(rectCol, firstX, firstY, secondX, secondY)
            End If
        End If
        linePosition.Add(firstX)
        linePosition.Add(firstY)
        linePosition.Add(secondX)
        linePosition.Add(secondY)
        csvRow.Add(linePosition)
    End Sub

    ''' <summary>
    ''' Loads the file into the picture box. Its AutoSize mode makes the box take the image's own
    ''' size.
    ''' </summary>
    Private Sub getGraphic(ByVal fileName As String, ByVal clsPictureBox As PictureBox)
        clsPictureBox.SizeMode = PictureBoxSizeMode.AutoSize
        clsPictureBox.Image = Image.FromFile(fileName)
    End Sub

    ''' <summary>
    ''' Opens the file as a bitmap in img and returns its width and height in pixels.
    ''' </summary>
    Private Function getgraphicInfo(ByVal fileName As String, ByVal clsPictureBox As PictureBox) As graphicInfo
        img = New Bitmap(fileName)
        Dim tmp As graphicInfo
        tmp.wi = img.Width
        tmp.he = img.Height

        Return tmp
    End Function

    ''' <summary>
    ''' Draws the image named by st from the image folder next to the executable. It is scaled to
    ''' fit box i with its aspect ratio kept, anchored at the box's top-left corner.
    ''' </summary>
    Private Sub imageWrite(ByVal writeFlg As Boolean, ByVal grText As String, ByVal i As Integer, _
                           ByVal e As Object, ByVal startX As Single, ByVal startY As Single, _
                  ByVal limitWidth As Single, ByVal limitBottom As Single, ByVal clsPictureBox As PictureBox)

        If writeFlg = False Then Exit Sub

        ' grText is taken as a number; text that does not convert leaves flg at 0.
        Dim flg As Integer
        Try
            flg = grText
        Catch ex As Exception
        End Try
        ' The image shows when that number equals ci, or always when ci is 100, so the box's value
        ' decides whether its image appears.
        If flg = rectAngs(i).ci Or rectAngs(i).ci = 100 Then
            Dim fileName As String = GetAppPath() & "image\" & rectAngs(i).st
            Dim imf As graphicInfo = getgraphicInfo(fileName, clsPictureBox)
            Dim rat As dispSubstance = calcGraphRaito(False, rectAngs(i).he, rectAngs(i).wi, imf.he, imf.wi)
            limitWidth = rectAngs(i).wi
            limitBottom = rectAngs(i).he
            Dim wi As Integer = clsPictureBox.Width
            Dim he As Integer = clsPictureBox.Height
            ' The aspect ratios decide which side fits. Example with a box 40 wide and 20 high: a
            ' square image (ratio 1 > 0.5) is drawn 20 by 20, and a 200 by 50 image (ratio 0.25)
            ' is drawn 40 by 10. The sizes are Integer, so they are rounded to whole millimetres.
            If rectAngs(i).he / rectAngs(i).wi = imf.he / imf.wi Then
                wi = limitWidth
                he = limitBottom
            ElseIf rectAngs(i).he / rectAngs(i).wi < imf.he / imf.wi Then
                wi = limitBottom / (imf.he / imf.wi)
                he = limitBottom
            Else
                wi = limitWidth
                he = limitWidth / (imf.wi / imf.he)
            End If
            clsPictureBox.Width = wi
            clsPictureBox.Height = he
            ' getGraphic resizes the picture box to the image itself, so the drawing size is taken
            ' from wi and he rather than from the box.
            getGraphic(fileName, clsPictureBox)
            e.Graphics.DrawImage(clsPictureBox.Image, startX, startY, wi, he)
        End If

    End Sub

    Public Structure dispSubstance
        Dim wm As Single
        Dim hm As Single
        Dim ra As Single
    End Structure

    ''' <summary>
    ''' Finds the scale and offsets that fit a graphHeight by graphWidth picture, centred, into a
    ''' picHeight by picWidth area. With marginFlg, the area shrinks by 10 (3 before, 7 after) and 2
    ''' is taken off the centring offset. Example without margins: area 50 high and 100 wide,
    ''' picture 20 by 20: 1 &gt; 0.5, so ra is 50 / 20 = 2.5, wm is (100 - 50) / 2 = 25 and hm is 0.
    ''' </summary>
    Public Function calcGraphRaito(ByVal marginFlg As Boolean, ByVal picHeight As Integer, ByVal picWidth As Integer, ByVal graphHeight As Integer, ByVal graphWidth As Integer) As dispSubstance

        Dim tmp As dispSubstance
        Dim offSetMin As Short
        Dim offsetMax As Short
        Dim marginSet As Short
        Dim getOffSet As Single
        Dim getMargin As Single
        Dim getRaito As Single
        If marginFlg = False Then
            offSetMin = 0
            marginSet = 0
            offsetMax = 0
        ElseIf marginFlg = True Then
            marginSet = 2
            offSetMin = 5 - marginSet
            offsetMax = 5 + marginSet
        End If
        getOffSet = (picHeight - offSetMin - offsetMax) / (picWidth - offSetMin - offsetMax)
        getRaito = graphHeight / graphWidth
        ' A picture relatively wider than the area scales to the width and is centred vertically.
        ' Otherwise it scales to the height and is centred horizontally.
        If getRaito <= getOffSet Then
            tmp.ra = (picWidth - offSetMin - offsetMax) / graphWidth
            tmp.wm = offSetMin
            tmp.hm = ((picHeight) - (graphHeight * tmp.ra)) / 2 - marginSet
        Else
            tmp.ra = (picHeight - offSetMin - offsetMax) / graphHeight
            tmp.wm = ((picWidth) - (graphWidth * tmp.ra)) / 2 - marginSet
            tmp.hm = offSetMin
        End If
        Return tmp
    End Function

    ''' <summary>
    ''' Folder of the running assembly with a trailing backslash. Image files are looked up beneath
    ''' it.
    ''' </summary>
    Private Function GetAppPath() As String
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) + "\"
    End Function

    ''' <summary>
    ''' While rectFlg is True, writes printingText as seven zip-code digits in a fixed 20-point font
    ''' from the box origin. Any other length shows a message and writes nothing. While rectFlg is
    ''' False, it draws seven empty 6 by 8 mm digit frames instead. In digit mode, the ByRef x and y
    ''' end up past the last digit.
    ''' </summary>
    Private Sub printZip(ByVal writeFlg As Boolean, ByVal e As Object, ByRef x As Single, _
                         ByRef y As Single, ByVal startX As Single, ByVal startY As Single)
        If writeFlg = False Then Exit Sub
        If rectFlg Then                                                     ''描画
            Dim pFont As New Font("ＭＳ Ｐゴシック", 20, FontStyle.Regular)
            x = startX
            y = startY
            Dim hanji As String = ""
            ' Hyphens are dropped, so 123-4567 and 1234567 both pass as seven characters.
            printingText = printingText.Replace("-", "")
            If printingText.Length <> 7 Then
                MsgBox("指定の列が郵便番号ではありません" & vbCrLf & vbCrLf & _
                       "　エクセルデータを確認ください", , nicName)
                Exit Sub
            End If
            For i As Short = 0 To 6
                hanji = printingText.Substring(i, 1)
                e.Graphics.DrawString(hanji, pFont, Brushes.Black, x, y + 1)
                ' Digit steps are 7 mm after each of the first three digits and 6.8 mm after the
                ' rest, giving x offsets 0, 7, 14, 21, 27.8, 34.6 and 41.4.
                Select Case i
                    Case 0
                        x = x + 7
                    Case 1
                        x = x + 7
                    Case 2
                        x = x + 7
                    Case 3
                        x = x + 6.8
                    Case 4
                        x = x + 6.8
                    Case 5
                        x = x + 6.8
                    Case 6
                        x = x + 6.8
                End Select
            Next
        Else                                                                '表白
            Dim startPosition As Single = startX
            Dim paperColor As New Pen(intIntocolor(10), 0.3)
            e.Graphics.DrawRectangle(paperColor, startPosition, startY, 6, 8)
            ' Six steps after the first frame place the seven frames at 0, 7, 14, 21.5, 28.3, 35.1
            ' and 41.9.
            Dim j As Short = 0
            For j = 0 To 5
                Select Case j
                    Case 0
                        startPosition += 7
                    Case 1
                        startPosition += 7
                    Case 2
                        startPosition += 7.5
                    Case 3
                        startPosition += 6.8
                    Case 4
                        startPosition += 6.8
                    Case 5
                        startPosition += 6.8
                    Case 6
                        startPosition += 6.8
                End Select
                e.Graphics.DrawRectangle(paperColor, startPosition, startY, 6, 8)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes printingText across box i line by line from printingPosition, aligned by fc, iu, id
    ''' and ic, and draws only when repeatEnd is 0. It returns False as soon as a line is wider than
    ''' the box and nl is set, so the caller retries with a smaller font. Otherwise lines break at
    ''' the width and at LF, and in a chain each line after the first goes to the next chained box.
    ''' </summary>
    Private Function hrizonWrite(ByVal writeFlg As Boolean, ByVal i As Integer, ByVal e As Object, _
                                ByVal printFont As Font, _
                 ByVal startX As Single, ByVal startY As Single, _
                 ByVal XoffSet As Single, ByVal YoffSet As Single, ByRef x As Single, ByRef y As Single, _
                 ByVal marginX As Single, ByVal marginY As Single, ByVal limitWidth As Single, _
                 ByVal marginBottom As Single, ByVal repeatEnd As Integer) As Boolean
        Dim again As Integer
        Dim retch As Boolean = True

        If writeFlg = False Then Return retch

        ' Sets the vertical place of the first line: centred with fc, at the bottom with iu,
        ' otherwise at the top, each moved down by YoffSet.
        If rectAngs(i).fc Then
            y = startY + ((rectAngs(i).he - (printFont.GetHeight(e.Graphics))) / 2) + YoffSet
        ElseIf rectAngs(i).iu Then
            y = startY + ((rectAngs(i).he - (printFont.GetHeight(e.Graphics))) + YoffSet)
        Else
            y = startY + YoffSet
        End If

        ' Lines go on until the next one would pass marginBottom, the page limit taken from entry
        ' 0, or until the text runs out.
        While marginBottom > y + printFont.GetHeight(e.Graphics) AndAlso printingPosition < printingText.Length
            Dim print1 As String = ""
            ' Builds one line a character at a time. An LF ends the line and is consumed, while an
            ' overflowing character is left for the next line. Example: if only three characters
            ' fit, ABCD is written as ABC, then D.
            Do While True
                If printingPosition >= printingText.Length OrElse printingText(printingPosition) = vbLf Then
                    printingPosition += 1
                    Exit Do
                End If
                print1 += printingText(printingPosition)

                If textWidth(e.Graphics, print1, printFont) > limitWidth Then
                    ' With nl set, the box gives up instead of wrapping and leaves
                    ' printingPosition mid-text. prin_PrintPage resets it before the next try.
                    If rectAngs(i).nl Then
                        retch = False
                        Return retch
                    Else
                        print1 = print1.Substring(0, print1.Length - 1)
                        Exit Do
                    End If
                Else
                    printingPosition += 1
                End If
            Loop
            Dim norsize As Single = CSng(GetSetting(regName, "ajust", "h", 0))
            Dim frontWid As Single = textWidth(e.Graphics, print1, printFont)

            Dim drawBrush As Brush = intIntobrush(rectAngs(i).sc)

            ' again carries the chain state from line to line. Above 0, x was already placed in
            ' the next chained box. Below 0, the chain has ended and the line keeps the previous
            ' x, one line lower. At 0, the line aligns within box i.
            If again > 0 Then
            ElseIf again < 0 Then
                again = again * -1
            ElseIf rectAngs(i).id Then
                x = startX + (limitWidth - frontWid) + XoffSet
            ElseIf rectAngs(i).ic Then
                x = startX + ((limitWidth - frontWid) / 2) - ((frontWid / print1.Length) * norsize) + XoffSet
            Else
                x = startX + XoffSet
            End If
            ' Measure-only passes of the fit loop skip drawing but still move the cursors.
            If repeatEnd = 0 Then
                drawText(e.Graphics, print1, printFont, drawBrush, x, y)
            End If
            If again = 0 Then
                again = i
            End If

            ' A chained box hands the next line to the box with the next cg, placed by that box's
            ' own alignment but with box i's width. When the chain ends, searchNewbox returns a
            ' negative index and lines continue downward from where the last one was.
            If rectAngs(again).cg > 0 Then
                again = searchNewbox(again)
                If again > 0 Then
                    Dim mgLX As Single = rectAngs(again).le - marginX
                    Dim mgTY As Single = rectAngs(again).tp - marginY

                    If rectAngs(again).fc Then
                        y = mgTY + ((rectAngs(again).he - (printFont.GetHeight(e.Graphics))) / 2) + YoffSet
                    ElseIf rectAngs(again).iu Then
                        y = mgTY + ((rectAngs(again).he - (printFont.GetHeight(e.Graphics))) + YoffSet)
                    Else
                        y = mgTY + YoffSet
                    End If

                    If rectAngs(again).id Then
                        x = mgLX + (limitWidth - frontWid) + XoffSet
                    ElseIf rectAngs(again).ic Then
                        x = mgLX + ((limitWidth - frontWid) / 2) - ((frontWid / print1.Length) * norsize) + XoffSet
                    Else
                        x = mgLX + XoffSet
                    End If
                ElseIf again < 0 Then
                    y = y + printFont.GetHeight(e.Graphics)
                End If
            Else
                y = y + printFont.GetHeight(e.Graphics)
                ' A box that does not chain aligns each of its lines itself.
                again = 0
            End If
        End While
        again = 0
        ' prin_PrintPage sets HasMorePages again after all boxes, so what matters here is
        ' resetting the cursor once the text is used up.
        If printingPosition >= printingText.Length Then
            e.HasMorePages = False
            printingPosition = 0
        End If
        Return retch
    End Function

    ''' <summary>
    ''' Mono's preview measures and draws text in pixels whatever the PageUnit, so text goes through
    ''' pixels here: textWidth gives millimetres, and drawText takes x and y in millimetres.
    ''' </summary>
    Private Function textWidth(ByVal g As Graphics, ByVal text As String, ByVal printFont As Font) As Single
        ' Switching the unit back matters, because every other drawing call on this Graphics works
        ' in millimetres.
        g.PageUnit = GraphicsUnit.Pixel
        textWidth = g.MeasureString(text, printFont).Width * 25.4F / g.DpiX
        g.PageUnit = GraphicsUnit.Millimeter
    End Function

    Private Sub drawText(ByVal g As Graphics, ByVal text As String, ByVal printFont As Font, ByVal brush As Brush, ByVal x As Single, ByVal y As Single)
        g.PageUnit = GraphicsUnit.Pixel
        ' Converts millimetres to pixels by multiplying by dots per inch and dividing by 25.4.
        ' Example: 10 mm at 96 DPI is about 37.8 pixels.
        g.DrawString(text, printFont, brush, x * g.DpiX / 25.4F, y * g.DpiY / 25.4F)
        g.PageUnit = GraphicsUnit.Millimeter
    End Sub

    ''' <summary>
    ''' Returns the index of the box that follows currrentInd in its chain: the same gc, which must
    ''' be negative, and a cg one higher. Example: from box 5 with gc -1 and cg 1, box 8 with gc -1
    ''' and cg 2 is returned; from box 8, with no cg 3, the result is -8. A box with gc 0 or above
    ''' never links, and its index comes back negated.
    ''' </summary>
    Private Function searchNewbox(ByVal currrentInd As Integer) As Integer
        Dim search As Integer = currrentInd
        Dim nextInd As Integer = 0
        For i As Integer = 0 To rectAngs.Length - 1
            If rectAngs(currrentInd).gc < 0 And rectAngs(currrentInd).gc = rectAngs(i).gc And rectAngs(currrentInd).cg + 1 = rectAngs(i).cg Then
                nextInd = i
                Return nextInd
            End If
        Next
        If nextInd = 0 And search > 0 Then nextInd = search * -1
        Return nextInd
    End Function

    ''' <summary>
    ''' Writes printingText in vertical columns inside box i, each column as tall as limitBottom,
    ''' which here is the box height. Columns are aligned across by id and ic and along by fc and
    ''' iu. Like hrizonWrite, it returns False when a column is too long and nl is set, and it moves
    ''' through chained boxes the same way, one column per box.
    ''' </summary>
    Private Function verticWrite(ByVal writeFlg As Boolean, ByVal i As Integer, ByVal e As Object, _
                              ByVal printFont As Font, _
                   ByVal startX As Single, ByVal startY As Single, _
                   ByVal XoffSet As Single, ByVal YoffSet As Single, ByRef x As Single, ByRef y As Single, _
                   ByVal marginX As Single, ByVal marginY As Single, ByVal limitWidth As Single, _
                   ByVal limitBottom As Single, ByVal repeatEnd As Integer) As Boolean
        Dim retch As Boolean = True
        Dim loosX As Single
        Dim loosY As Single

        If writeFlg = False Then Return retch

        Dim sf2 As New System.Drawing.StringFormat
        sf2.FormatFlags = System.Drawing.StringFormatFlags.DirectionVertical

        ' The "ajust v" setting (default 0.15) shifts each column left by that fraction of the
        ' font height. The loop test below allows twice that at the box's left edge.
        Dim norsize As Single = CSng(GetSetting(regName, "ajust", "v", 0.15))
        Dim xa As Integer

        If rectAngs(i).id Then
            x = startX + (limitWidth - printFont.GetHeight(e.Graphics)) - (printFont.GetHeight(e.Graphics) * norsize) + XoffSet
        ElseIf rectAngs(i).ic Then
            x = startX + ((limitWidth - printFont.GetHeight(e.Graphics)) / 2) - (printFont.GetHeight(e.Graphics) * norsize) + XoffSet
        Else
            x = startX - (printFont.GetHeight(e.Graphics) * norsize) + XoffSet
        End If

        y = startY
        ' loosX is the left edge of the box the columns go into: box i, then each linked box. A
        ' column must fit across it, and each edge allows norsize of a font height.
        loosX = startX

        ' Columns go on while one more fits above the box bottom and across the box, the left edge
        ' is not passed, and text remains.
        While (startY + limitBottom) > y + printFont.GetHeight(e.Graphics) AndAlso _
                loosX + limitWidth > x + printFont.GetHeight(e.Graphics) AndAlso _
                loosX < x + printFont.GetHeight(e.Graphics) * norsize * 2 AndAlso printingPosition < printingText.Length
            Dim print1 As String = ""
            Do While True
                If printingPosition >= printingText.Length OrElse printingText(printingPosition) = vbLf Then
                    printingPosition += 1
                    Exit Do
                End If
                print1 += printingText(printingPosition)

                ' Measured in the page's millimetres, the string width is the column length, which
                ' is compared with the box height.
                If e.Graphics.MeasureString(print1, printFont).Width > limitBottom Then
                    If rectAngs(i).nl Then
                        retch = False
                        Return retch
                    Else
                        print1 = print1.Substring(0, print1.Length - 1)
                        Exit Do
                    End If
                Else
                    printingPosition += 1
                End If
            Loop
            Dim wid As Single = e.Graphics.MeasureString(print1, printFont).Width
            Dim drawBrush As Brush = intIntobrush(rectAngs(i).sc)

            ' xa plays the part that again plays in hrizonWrite. Above 0, the column was placed in
            ' a chained box. Below 0, the chain has ended. At 0, the column aligns within box i
            ' along fc and iu.
            If xa > 0 Then
            ElseIf xa < 0 Then
                xa = xa * -1
            ElseIf rectAngs(i).fc Then
                y = startY + ((limitBottom - wid) / 2) + YoffSet
            ElseIf rectAngs(i).iu Then
                y = startY + ((limitBottom - wid) + YoffSet)
            Else
                y = startY + YoffSet
            End If
            If repeatEnd = 0 Then
                e.Graphics.DrawString(print1, printFont, drawBrush, x, y, sf2)
            End If
            If xa = 0 Then
                xa = i
            End If

            If rectAngs(xa).cg > 0 Then
                xa = searchNewbox(xa)
                If xa > 0 Then
                    loosX = rectAngs(xa).le - marginX
                    loosY = rectAngs(xa).tp - marginY

                    If rectAngs(xa).fc Then
                        y = loosY + ((limitBottom - wid) / 2) + YoffSet
                    ElseIf rectAngs(xa).iu Then
                        y = loosY + ((limitBottom - wid) + YoffSet)
                    Else
                        y = loosY + YoffSet
                    End If
                    If rectAngs(xa).id Then
                        x = loosX + (limitWidth - printFont.GetHeight(e.Graphics)) - (printFont.GetHeight(e.Graphics) * norsize) + XoffSet
                    ElseIf rectAngs(xa).ic Then
                        x = loosX + ((limitWidth - printFont.GetHeight(e.Graphics)) / 2) - (printFont.GetHeight(e.Graphics) * norsize) + XoffSet
                    Else
                        x = loosX - (printFont.GetHeight(e.Graphics) * norsize) + XoffSet
                    End If
                ElseIf xa < 0 Then
                    ' After the chain ends, columns step one font height left for a right-aligned
                    ' last box, and right otherwise.
                    x = x + If(rectAngs(-xa).id, -1, 1) * printFont.GetHeight(e.Graphics)
                End If
            Else
                ' A right-aligned box takes its further columns leftwards from its right edge.
                x = x + If(rectAngs(i).id, -1, 1) * printFont.GetHeight(e.Graphics)
                xa = 0
            End If

        End While
        If printingPosition >= printingText.Length Then
            e.HasMorePages = False
            printingPosition = 0
        End If
        sf2 = Nothing
        Return retch
    End Function

    ''' <summary>
    ''' Returns the total or count asked for by a box with rc set, taken over all rows of the table
    ''' rather than just the page's rows, or -1 for anything else.
    ''' </summary>
    Private Function calcFlg(ByVal i As Integer) As Integer
        ''countはタグから文字列を見つけ出す。
        Dim countFlg As Integer = -1
        ' An st shorter than four characters returns -1 at once. A four-character st fails at
        ' Substring(0, 5) and ends at -1 in the Catch.
        If rectAngs(i).st.Length < 4 Then Return countFlg
        Try
            ' countFlg stays -1 when st is neither a total nor a count, and starts at 0 for them.
            ' Example: three matching cells give 3, and cells of 5 and 7 total 12. A total leaves
            ' out empty and non-numeric cells, and a count leaves out empty cells.
            If rectAngs(i).rc And rectAngs(i).st.Substring(0, 5) = "total" Then
                Dim col As Integer = rectAngs(i).gr
                Dim row As Integer
                countFlg = 0
                For row = 0 To tableRow - 1
                    ' Each addition is stored back into the Integer countFlg, so the running total
                    ' is rounded to a whole number at every step.
                    If IsNumeric(tabelDatum(row, col)) Then countFlg += tabelDatum(row, col)
                Next
            ElseIf rectAngs(i).rc And rectAngs(i).st.Substring(0, 5) = "count" Then
                Dim col As Integer = rectAngs(i).gr
                ' The text after count is the value to match. Example: st countA counts the cells
                ' equal to A.
                Dim cntString As String = rectAngs(i).st.Substring(5)
                Dim row As Integer
                countFlg = 0
                For row = 0 To tableRow - 1
                    If Not IsDBNull(tabelDatum(row, col)) AndAlso tabelDatum(row, col) = cntString Then
                        countFlg += 1
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        Return countFlg
    End Function

    ''' <summary>
    ''' Dispatches on mode. read opens a file dialog through openFile and returns the chosen path.
    ''' </summary>
    Private Function fileOperate(ByVal mode As String, ByVal ex As ArrayList, _
                                     ByVal fileName As String, ByVal regName As String) As String
        Select Case mode
            Case "write"
            Case "read"
                Return openFile(ex, fileName, regName)
        End Select
    End Function

    ''' <summary>
    ''' Shows an open dialog with the filters in ex joined by |. It starts in the folder last stored
    ''' under read/inputName for regName, or in a folder from filer.IndexClass when none is stored.
    ''' It returns the chosen path and stores that path's folder; a cancelled dialog returns
    ''' Nothing.
    ''' </summary>
    Private Function openFile(ByVal ex As ArrayList, _
                                     ByVal fileName As String, ByVal regName As String) As String
        Dim openFileDialog1 As New OpenFileDialog()
        Dim filerClass As New filer.IndexClass
        Dim cashFresh As String = GetSetting(regName, "read", "inputName", "")
        If cashFresh = "" Then
            openFileDialog1.InitialDirectory = FolderName(7, AddressOf filerClass.IndexFld)
        Else
            openFileDialog1.InitialDirectory = cashFresh
        End If
        Dim ds As String = ex(0)
        If ex.Count > 1 Then
            For i As Short = 1 To ex.Count - 1
                ds += "|" & ex(i)
            Next
        End If
        openFileDialog1.Filter = ds
        openFileDialog1.FilterIndex = 1
        openFileDialog1.RestoreDirectory = True
        openFileDialog1.FileName() = fileName
        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim str As String = openFileDialog1.FileName()
            SaveSetting(regName, "read", "inputName", Path.GetDirectoryName(str))
            Return str
        End If
    End Function

    Private Function FolderName(ByVal c As Integer, ByVal IndexMethod As filer.FolderDelegate) As String
        Return IndexMethod.Invoke(c) & "\"
    End Function

    ''' <summary>
    ''' Reads a .dat layout into rectAngs; an empty name opens a file dialog first. The file text
    ''' holds a comma list of field lengths up to the first ;, followed by the fields back to back.
    ''' Thirty-one fields make one entry, in the order ix, af, tp, le, wi, he, lw, lc, ra, lk, st,
    ''' fk, fs, fl, sc, fc, id, iu, ic, vh, nl, zi, gl, ex, gr, co, gc, cg, ci, rc, ft, which
    ''' matches the Excel columns.
    ''' </summary>
    Private Sub fileOpen(ByVal getName As String)
        Dim b64File As New clsBinary
        Dim stx As String
        Dim n() As String
        ' Cleared first, so the entries start at index 0 even when a layout was loaded before.
        rectAngs = Nothing

        Dim filNmae As String
        If getName = "" Then
            Dim ds As New ArrayList
            ds.Add("データfiles (*.dat)|*.dat")
            filNmae = fileOperate("read", ds, "", "openbinary")
            If filNmae = "" Then Exit Sub
        Else
            filNmae = getName
        End If
        stx = b64File.binaryAcccess(True, "", filNmae)

        ' Each header number is a field length that is passed to s_MidB with dataPos and then
        ' added to dataPos. Example: a header starting 1,3 gives a 1-long ix and then a 3-long af
        ' such as a12.
        Dim headerEnd As Short = stx.IndexOf(";")

        Dim dataList As String = stx.Substring(headerEnd + 1)

        n = stx.Substring(0, headerEnd).Split(",")

        Dim cnt, cnt2, cnt3, cnt4, dataPos As Integer
        Dim afText As String
        For cnt2 = 0 To n.Length - 1
            ' cnt3 is the field within the current entry (0 to 30) and cnt is the entry. The array
            ' grows by one whenever a new entry starts.
            If rectAngs Is Nothing Then
                ReDim rectAngs(0)
            ElseIf cnt3 = 0 Then
                ReDim Preserve rectAngs(rectAngs.Length)
            End If
            If cnt3 = 0 Then
                cnt4 = Val(n(cnt2))
                ' An empty ix field ends the data, and the array is cut back to the cnt finished
                ' entries.
                If b64File.s_MidB(dataList, dataPos, cnt4) = "" Then
                    ReDim Preserve rectAngs(cnt - 1)
                    Exit For
                Else
                    rectAngs(cnt).ix = CSng(b64File.s_MidB(dataList, dataPos, cnt4))
                    dataPos = dataPos + Val(n(cnt2))
                End If
            ElseIf cnt3 = 1 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).af = b64File.s_MidB(dataList, dataPos, cnt4)
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 2 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).tp = CSng(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 3 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).le = CSng(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 4 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).wi = CSng(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 5 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).he = CSng(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 6 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).lw = CSng(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 7 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).lc = CSng(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 8 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).ra = CSng(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 9 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).lk = b64File.s_MidB(dataList, dataPos, cnt4)
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 10 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).st = b64File.s_MidB(dataList, dataPos, cnt4)
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 11 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).fk = b64File.s_MidB(dataList, dataPos, cnt4)
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 12 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).fs = CSng(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 13 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).fl = b64File.s_MidB(dataList, dataPos, cnt4)
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 14 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).sc = CInt(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 15 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).fc = CBool(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 16 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).id = CBool(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 17 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).iu = CBool(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 18 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).ic = CBool(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 19 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).vh = CBool(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 20 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).nl = CBool(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 21 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).zi = CBool(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 22 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).gl = CShort(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 23 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).ex = CBool(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 24 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).gr = b64File.s_MidB(dataList, dataPos, cnt4)
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 25 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).co = CBool(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 26 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).gc = CShort(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 27 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).cg = CInt(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 28 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).ci = CInt(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 29 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).rc = CBool(b64File.s_MidB(dataList, dataPos, cnt4))
                dataPos = dataPos + Val(n(cnt2))
            ElseIf cnt3 = 30 Then
                cnt4 = Val(n(cnt2))
                rectAngs(cnt).ft = b64File.s_MidB(dataList, dataPos, cnt4)
                dataPos = dataPos + Val(n(cnt2))
                ' ft is the last field. cnt3 goes back to 0, through -1 and the increment below,
                ' and the next entry begins.
                cnt3 = -1
                cnt += 1
            End If
            cnt3 += 1
        Next
        For cnt3 = 0 To cnt - 1
            Try
                afText = rectAngs(cnt3).af
                ' An af of two or more characters carries a row count after its letter. a12 sets
                ' allCnt to 12 and becomes a; h10 sets hederCnt, and t and f work the same way. A
                ' longer code with another letter is only cut down to that letter.
                If afText.Length >= 2 Then
                    If afText.Substring(0, 1) = "a" Then
                        allCnt = afText.Substring(1)
                    ElseIf afText.Substring(0, 1) = "h" Then
                        hederCnt = afText.Substring(1)
                    ElseIf afText.Substring(0, 1) = "t" Then
                        textCnt = afText.Substring(1)
                    ElseIf afText.Substring(0, 1) = "f" Then
                        footerCnt = afText.Substring(1)
                    End If
                    rectAngs(cnt3).af = afText.Substring(0, 1)
                Else
                    rectAngs(cnt3).af = afText
                End If
            Catch ex As Exception
                ' A count that is not a number lands here. On entry 0 the failure passes without a
                ' message.
                If cnt3 > 0 Then
                    MessageBox.Show("ヘッダ・フッダ情報を認識できません", nicName, MessageBoxButtons.OKCancel)
                End If
            End Try
        Next
    End Sub

    ''' <summary>
    ''' A .xlsx file is read through ACE 12 with a header row of field names, and a .xls file
    ''' through Jet 4.0 with no header row.
    ''' </summary>
    Private Sub xlsOpen(ByVal getName As String)
        ' The Using blocks close the connection, command and adapter even when reading fails.
        Using connection As New OleDb.OleDbConnection
            Using command As New OleDb.OleDbCommand
                Using adapter As New OleDb.OleDbDataAdapter
                    'データセットオブジェクトを作成
                    Dim dataset As New DataSet
                    Dim qfileName As String = getName
                    ' Only the sheet with this name is read.
                    Dim sheetName As String = "swim3"
                    Dim extnsionName As String = Path.GetExtension(getName)
                    If extnsionName = ".xlsx" Then
                        connection.ConnectionString = _
                           "Provider=Microsoft.ACE.OLEDB.12.0;" & _
                           "Data Source=" & qfileName & ";" & _
                           "Extended Properties=""Excel 12.0;HDR=YES"""                   'フィールド名あり
                    ElseIf extnsionName = ".xls" Then
                        connection.ConnectionString = _
                           "provider=Microsoft.jet.OLEDB.4.0;" & _
                           "Data source=" & qfileName & ";" & _
                           "Extended properties=""Excel 8.0;HDR=NO"""                    'フィールドも読み込み NO＝無し
                    End If
                    'データが変更されるのを抑止する場合 = "ReadOnly=True"　を追加
                    connection.Open()
                    'SQL 文を入力する
                    command.Connection = connection
                    command.CommandText = "SELECT * FROM [" & sheetName & "$]"
                    '(注)OleDbCommand の作成が必要
                    'SQL 文を実行する
                    command.ExecuteNonQuery()
                    'SQL 実行結果を DataSet にセットする
                    adapter.SelectCommand = command
                    '(注)OleDbDataAdapter の作成が必要
                    adapter.Fill(dataset, sheetName)
                    ' Fill stores the sheet as the first table of the new dataset.
                    Dim DT As DataTable = dataset.Tables(0)
                    ' Creates one entry per sheet row, read by column position 0 to 30 in the .dat
                    ' field order, so the sheet's column order must match. A row whose first cell
                    ' is empty ends the layout, and the array is cut back to the rows before it.
                    ReDim rectAngs(DT.Rows.Count - 1)
                    For i_r As Integer = 0 To DT.Rows.Count - 1
                        ' Lets the window keep handling messages while a long sheet loads.
                        Application.DoEvents()
                        If IsDBNull(DT.Rows(i_r).Item(0)) Then
                            ReDim Preserve rectAngs(i_r - 1)
                            Exit For
                        Else
                            rectAngs(i_r).ix = DT.Rows(i_r).Item(0)
                            Try
                                ' Same af handling as in fileOpen: a12 sets allCnt and becomes a.
                                ' A cell that does not convert throws here and, except on row 0,
                                ' shows a message.
                                Dim afText As String = DT.Rows(i_r).Item(1)
                                If afText.Length >= 2 Then
                                    If afText.Substring(0, 1) = "a" Then
                                        allCnt = afText.Substring(1)
                                    ElseIf afText.Substring(0, 1) = "h" Then
                                        hederCnt = afText.Substring(1)
                                    ElseIf afText.Substring(0, 1) = "t" Then
                                        textCnt = afText.Substring(1)
                                    ElseIf afText.Substring(0, 1) = "f" Then
                                        footerCnt = afText.Substring(1)
                                    End If
                                    rectAngs(i_r).af = afText.Substring(0, 1)
                                Else
                                    rectAngs(i_r).af = afText
                                End If
                            Catch ex As Exception
                                If i_r > 0 Then
                                    MessageBox.Show("ヘッダ・フッダ情報を認識できません", nicName, MessageBoxButtons.OKCancel)
                                End If
                            End Try
                            rectAngs(i_r).tp = DT.Rows(i_r).Item(2)
                            rectAngs(i_r).le = DT.Rows(i_r).Item(3)
                            rectAngs(i_r).wi = DT.Rows(i_r).Item(4)
                            rectAngs(i_r).he = DT.Rows(i_r).Item(5)
                            rectAngs(i_r).lw = DT.Rows(i_r).Item(6)
                            rectAngs(i_r).lc = DT.Rows(i_r).Item(7)
                            rectAngs(i_r).ra = DT.Rows(i_r).Item(8)
                            Try
                                ' A line-type cell that cannot be read is reported, except on row
                                ' 0, and lk is left unset.
                                rectAngs(i_r).lk = DT.Rows(i_r).Item(9)
                            Catch ex As Exception
                                If i_r > 0 Then
                                    MessageBox.Show("線種情報を認識できません", nicName, MessageBoxButtons.OKCancel)
                                End If
                            End Try
                            ' Text cells may be empty and fall back to an empty string or 0. Cells
                            ' read directly, such as the flags, must hold a value.
                            If Not IsDBNull(DT.Rows(i_r).Item(10)) Then
                                rectAngs(i_r).st = DT.Rows(i_r).Item(10)
                            Else
                                rectAngs(i_r).st = ""
                            End If
                            If Not IsDBNull(DT.Rows(i_r).Item(11)) Then
                                rectAngs(i_r).fk = DT.Rows(i_r).Item(11)
                            Else
                                rectAngs(i_r).fk = ""
                            End If
                            If Not IsDBNull(DT.Rows(i_r).Item(12)) Then
                                rectAngs(i_r).fs = DT.Rows(i_r).Item(12)
                            Else
                                rectAngs(i_r).fs = 0
                            End If
                            If Not IsDBNull(DT.Rows(i_r).Item(13)) Then
                                rectAngs(i_r).fl = DT.Rows(i_r).Item(13)
                            Else
                                rectAngs(i_r).fl = ""
                            End If
                            rectAngs(i_r).sc = DT.Rows(i_r).Item(14)
                            rectAngs(i_r).fc = DT.Rows(i_r).Item(15)
                            rectAngs(i_r).id = DT.Rows(i_r).Item(16)
                            rectAngs(i_r).iu = DT.Rows(i_r).Item(17)
                            rectAngs(i_r).ic = DT.Rows(i_r).Item(18)
                            rectAngs(i_r).vh = DT.Rows(i_r).Item(19)
                            rectAngs(i_r).nl = DT.Rows(i_r).Item(20)
                            rectAngs(i_r).zi = DT.Rows(i_r).Item(21)
                            rectAngs(i_r).gl = DT.Rows(i_r).Item(22)
                            rectAngs(i_r).ex = DT.Rows(i_r).Item(23)
                            If Not IsDBNull(DT.Rows(i_r).Item(24)) Then
                                rectAngs(i_r).gr = DT.Rows(i_r).Item(24)
                            Else
                                rectAngs(i_r).gr = ""
                            End If
                            rectAngs(i_r).co = DT.Rows(i_r).Item(25)
                            rectAngs(i_r).gc = DT.Rows(i_r).Item(26)
                            If Not IsDBNull(DT.Rows(i_r).Item(27)) Then
                                rectAngs(i_r).cg = DT.Rows(i_r).Item(27)
                            Else
                                rectAngs(i_r).cg = 0
                            End If
                            If Not IsDBNull(DT.Rows(i_r).Item(28)) Then
                                rectAngs(i_r).ci = DT.Rows(i_r).Item(28)
                            Else
                                rectAngs(i_r).ci = ""
                            End If
                            rectAngs(i_r).rc = DT.Rows(i_r).Item(29)
                            If Not IsDBNull(DT.Rows(i_r).Item(30)) Then
                                rectAngs(i_r).ft = DT.Rows(i_r).Item(30)
                            Else
                                rectAngs(i_r).ft = ""
                            End If
                        End If
                    Next
                End Using
            End Using
        End Using
    End Sub

End Class
