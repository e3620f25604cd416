' Drives an editing form that shows a scaled graph in PictureBox1, keeps a most-recently-chosen
' font list in the settings store, and prints a layout of boxes held in rectAngs page by page. The
' load handler restores the window geometry, collects installed fonts into fontNames and fills the
' combo boxes; combo3Show and ComboBox3_SelectedIndexChanged then keep the saved font order and
' the combo in step. prin_PrintPage2 runs once per printed page: for each box it decides by its af
' code whether the box belongs on the current page, picks the text source, shrinks the font until
' the writer reports a fit, and draws marks. Page counters, currentRow and serialNum are fields,
' so they carry over from one page to the next and are reset when the last page ends.
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Partial Public Class Editor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of pages in the job; prin_PrintPage2 compares currentPage against it both to pick
    ''' boxes and to decide HasMorePages.
    ''' </summary>
    Dim pageCnt As Integer
    ''' <summary>
    ''' When this is zero the last page prints "t" boxes, otherwise it prints "f" boxes; it also
    ''' gates the end-of-job branches.
    ''' </summary>
    Dim restCnt As Integer
    ''' <summary>
    ''' Zero-based index of the page being printed, advanced at the end of each page that has a
    ''' following page.
    ''' </summary>
    Dim currentPage As Integer
    ''' <summary>
    ''' Incremented once per printed box whose gr is -100, so numbering runs across boxes and pages;
    ''' reset to 0 when the job ends.
    ''' </summary>
    Dim serialNum As Integer
    Dim csvRow As New ArrayList
    ''' <summary>
    ''' Indexed by Math.Abs(gr) - 2 for boxes whose gr is below -1 and not -100, so gr -2 reads
    ''' element 0.
    ''' </summary>
    Dim formDatum() As String
    ''' <summary>
    ''' When set, the next page prints only a 10 mm test square and clears the flag.
    ''' </summary>
    Dim testFlg As Boolean
    ''' <summary>
    ''' Names of installed fonts that have a regular style, in enumeration order; filled once at
    ''' load and used by combo3Show.
    ''' </summary>
    Dim fontNames As New ArrayList
    ''' <summary>
    ''' False while combo3Show repopulates ComboBox3, so the selection handler ignores its own
    ''' programmatic changes.
    ''' </summary>
    Dim getfontTiming As Boolean

    Dim printingText As String
    ''' <summary>
    ''' Line endings in printingText are normalised only when this is 0; the print loop sets it back
    ''' to 0 after every pass.
    ''' </summary>
    Dim printingPosition As Integer
    ''' <summary>
    ''' Set to True when a print job has produced its last page.
    ''' </summary>
    Dim rectFlg As Boolean
    ''' <summary>
    ''' Row count of tabelDatum; table boxes print blank and calcFlg stops at this row.
    ''' </summary>
    Dim tableRow As Integer
    ''' <summary>
    ''' Next table row to print; it persists across pages so rows continue where the previous page
    ''' stopped.
    ''' </summary>
    Dim currentRow As Integer

    Friend WithEvents RadioButton22 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar

    ''' <summary>
    ''' Fits a graph into the picture box keeping its aspect ratio, returning the scale in ra and
    ''' the left and top offsets in wm and hm.
    ''' </summary>
    Public Function calcGraphRaito(ByVal marginFlg As Boolean, ByVal picHeight As Integer, ByVal picWidth As Integer, ByVal graphHeight As Integer, ByVal graphWidth As Integer) As dispSubstance
        Dim ret As New dispSubstance
        Dim hmk As Short
        Dim wmk As Short
        Dim graphRaito As Single
        Dim w As Short
        Dim h As Single
        Dim rr As Boolean
        ' With a margin, wmk=2, hmk=3 and w=7, so 10 pixels are taken from each dimension; without
        ' one the full box is used.
        Select Case marginFlg
            Case False
                wmk = 0
                hmk = 0
                w = 0
            Case True
                wmk = 2
                hmk = 5 - wmk
                w = 5 + wmk
        End Select
        h = (picHeight - hmk - w) / (picWidth - hmk - w)
        graphRaito = graphHeight / graphWidth
        ' A graph whose height/width ratio is no larger than the area's is relatively wider and is
        ' fitted to the width and centred vertically; otherwise it is fitted to the height and
        ' centred horizontally. Example with margin: box 410x310 gives a 400x300 area (ratio
        ' 0.75); a 200x100 graph (ratio 0.5) gets ra=2, wm=3, hm=(310-200)/2-2=53.
        rr = graphRaito <= h
        If rr = True Then
            ret.ra = (picWidth - hmk - w) / graphWidth
            ret.wm = hmk
            ret.hm = (picHeight - (graphHeight * ret.ra)) / 2 - wmk
        Else
            ret.ra = (picHeight - hmk - w) / graphHeight
            ret.wm = (picWidth - (graphWidth * ret.ra)) / 2 - wmk
            ret.hm = hmk
        End If
        Return ret
    End Function

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ProgressBar1.Visible = False
        ' Geometry comes from the settings store under regName, with defaults used on first run.
        Me.Top = GetSetting(regName, "position", "top", 100)
        Me.Left = GetSetting(regName, "position", "left", 100)
        Me.Height = GetSetting(regName, "position", "height", 512)
        Me.Width = GetSetting(regName, "position", "width", 744)
        ' Tall windows put the picture box at x=256, others at x=424; the height is the form
        ' height less 210 and the width fills to 20 pixels from the right edge, so the 512x744
        ' defaults give 302x300.
        If Me.Height > 920 Then
            PictureBox1.Location = New Point(256, 150)
            PictureBox1.Height = Me.Height - (112) - (50) - 48
            PictureBox1.Width = Me.Width - 256 - 20
        Else
            PictureBox1.Location = New Point(424, 150)
            PictureBox1.Height = Me.Height - (112) - (50) - 48
            PictureBox1.Width = Me.Width - 424 - 20
        End If
        Me.Text = nicName
        TextBox1.Text = 0
        TextBox2.Text = 0
        TextBox3.Text = "0"
        TextBox4.Text = "0"
        TextBox7.Text = "0"
        TextBox6.Text = "-1"
        TextBox8.Text = "0"
        TextBox12.Text = "0"
        TextBox9.Text = "0"
        TextBox10.Text = "0"
        TextBox11.Text = "0"
        TextBox5.Text = ""
        RadioButton5.Checked = True
        RadioButton6.Checked = False
        RadioButton7.Checked = False
        RadioButton8.Checked = True
        RadioButton9.Checked = False
        RadioButton1.Checked = False
        RadioButton2.Checked = True
        RadioButton12.Checked = True
        RadioButton11.Checked = False
        RadioButton10.Checked = True
        RadioButton22.Checked = False

        Dim gr As Drawing.Graphics
        gr = PictureBox1.CreateGraphics()
        Dim ic As New Drawing.Text.InstalledFontCollection
        Dim ffs() As System.Drawing.FontFamily
        ffs = ic.Families
        Dim total As Integer = 0
        ' Only families with a regular style are kept; each name is also drawn in its own 8-point
        ' face down PictureBox1, one line height apart.
        For Each f As System.Drawing.FontFamily In ffs
            If f.IsStyleAvailable(FontStyle.Regular) = True Then
                fontNames.Add(f.Name)
                Dim sampleFont As New Font(f, 8)
                'テキストをフォントで描画する
                gr.DrawString(sampleFont.Name, sampleFont, Brushes.Black, 0, total)
                total += CInt(sampleFont.GetHeight(gr))
                sampleFont.Dispose()
            End If
        Next
        gr.Dispose()
        ' ComboBox1 and ComboBox2 list black, red, green, blue, purple and yellow.
        With ComboBox1
            .Items.Add("黒")
            .Items.Add("赤")
            .Items.Add("緑")
            .Items.Add("青")
            .Items.Add("紫")
            .Items.Add("黄")
            .SelectedIndex = 0
        End With

        With ComboBox2
            .Items.Add("黒")
            .Items.Add("赤")
            .Items.Add("緑")
            .Items.Add("青")
            .Items.Add("紫")
            .Items.Add("黄")
            .SelectedIndex = 0
        End With
        ' Needs fontNames filled by the loop above, since combo3Show builds the font list from it.
        combo3Show()
        ' These style names are the same strings the font-building Select Case blocks match
        ' against.
        With ComboBox4
            .Items.Add("標準")
            .Items.Add("斜体")
            .Items.Add("太字")
            .Items.Add("取り消し")
            .Items.Add("下線")
            .SelectedIndex = 0
        End With
        With ComboBox5
            .Items.Add("solid")
            .Items.Add("dash")
            .Items.Add("dot")
            .Items.Add("dashdot")
            .Items.Add("dashdotdot")
            .SelectedIndex = 0
        End With
        ' The same letters that prin_PrintPage2 tests against a box's af code.
        With ComboBox6
            .Items.Add("a")
            .Items.Add("h")
            .Items.Add("f")
            .Items.Add("t")
            .SelectedIndex = 0
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the font combo with the saved fonts first, in saved order, followed by every other
    ''' installed font. Example: installed A, B, C and saved "C:A" give C, A, B.
    ''' </summary>
    Private Sub combo3Show()
        ComboBox3.Items.Clear()
        ' Cleared after Items.Clear, so it covers the repopulation and the SelectedIndex change at
        ' the end.
        getfontTiming = False
        Dim fontListString As String = GetSetting(regName, "system", "font", "")
        If fontListString = "" Then
            For i As Short = 0 To fontNames.Count - 1
                ComboBox3.Items.Add(fontNames(i))
            Next

        Else

            ' The saved value is a colon-separated list; saved names no longer installed are
            ' skipped because they must match an entry of fontNames.
            Dim fonlist() As String = Split(fontListString, ":")
            Dim findts As Boolean = False
            For i As Short = 0 To fonlist.Length - 1
                For j As Short = 0 To fontNames.Count - 1
                    If fonlist(i) = fontNames(j) Then
                        ComboBox3.Items.Add(fonlist(i))
                        Exit For
                    End If
                Next
            Next
            ' Adds each installed font that does not appear in the saved list; findts is reset
            ' after a match so the next font starts unmatched.
            For i As Short = 0 To fontNames.Count - 1
                For j As Short = 0 To fonlist.Length - 1
                    If fonlist(j) <> fontNames(i) Then
                        findts = False
                    Else
                        findts = True
                        Exit For
                    End If
                Next
                If findts = False Then
                    ComboBox3.Items.Add(fontNames(i))
                Else
                    findts = False
                End If
            Next

        End If
        ' Index 0 is the most recently chosen font whenever a saved list exists.
        ComboBox3.SelectedIndex = 0

        getfontTiming = True
    End Sub

    ''' <summary>
    ''' Moves the chosen font to the front of the saved list, rebuilds the combo and applies the
    ''' font to the TextBox5 preview.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        If getfontTiming = False Then Return
        Dim fontListString As String = GetSetting(regName, "system", "font", "")
        If fontListString = "" Then
            SaveSetting(regName, "system", "font", ComboBox3.Text)
        Else
            Dim fonlist() As String = Split(fontListString, ":")
            Dim t As String = ComboBox3.Text
            Dim findts As Boolean = False
            ' The chosen name is written first and every other saved name follows in its old
            ' order, so "A:B:C" with B chosen becomes "B:A:C".
            For i As Short = 0 To fonlist.Length - 1
                If fonlist(i) <> ComboBox3.Text Then
                    t &= ":" & fonlist(i)
                End If
            Next
            SaveSetting(regName, "system", "font", t)
        End If
        ' After the rebuild the chosen font is at index 0 and selected, so ComboBox3.Text below
        ' still names it.
        combo3Show()
        ' The preview size comes from NumericUpDown1; a style outside the five listed leaves the
        ' preview font unchanged.
        Select Case ComboBox4.Text
            Case "標準"
                TextBox5.Font = New Font(ComboBox3.Text, System.Convert.ToSingle(NumericUpDown1.Value), FontStyle.Regular)
            Case "斜体"
                TextBox5.Font = New Font(ComboBox3.Text, System.Convert.ToSingle(NumericUpDown1.Value), FontStyle.Italic)
            Case "太字"
                TextBox5.Font = New Font(ComboBox3.Text, System.Convert.ToSingle(NumericUpDown1.Value), FontStyle.Bold)
            Case "取り消し"
                TextBox5.Font = New Font(ComboBox3.Text, System.Convert.ToSingle(NumericUpDown1.Value), FontStyle.Strikeout)
            Case "下線"
                TextBox5.Font = New Font(ComboBox3.Text, System.Convert.ToSingle(NumericUpDown1.Value), FontStyle.Underline)
        End Select
    End Sub
    Private Sub prin_PrintPage2(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' All coordinates below are in millimetres.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        If testFlg Then
            testFlg = False
            ' The test square is 10 mm a side at the page origin.
            Dim testPen As New Pen(Color.Black, 0.5F)
            e.Graphics.DrawRectangle(testPen, 0, 0, 10, 10)
        Else
        Dim marginX As Single
        Dim marginY As Single
        ' Calibration offsets from the margin and tuning settings are added together and
        ' subtracted from every box position.
        marginX = Val(GetSetting(regName, "margin", "x", 0)) + Val(GetSetting(regName, "tuning", "x", 0))
        marginY = Val(GetSetting(regName, "margin", "y", 0)) + Val(GetSetting(regName, "tuning", "y", 0))
        Dim rectcount As Short
        Dim bottomPoint As Short
        ' Element 0 is never printed, because the loop starts at 1; its height less the vertical
        ' margin serves as the bottom limit passed to hrizonWrite.
        bottomPoint = CShort(rectAngs(0).he - marginY)
        Dim fra As Single
        Dim sa As Single
        fra = 0.2
        sa = 0.2
        For rectcount = 1 To rectAngs.Length - 1
            Dim rr As Boolean
            ' The af code places a box: "a" prints only when pageCnt is 0 or 1; "h" on page 0 of a
            ' multi-page job; "t" on middle pages and on the last page when restCnt is 0; "f" on
            ' the last page when restCnt is not 0; "g" when currentPage equals pageCnt. Example:
            ' pageCnt 3 and restCnt 0 print "h" on page 0, then "t" on pages 1 and 2.
            If pageCnt = 0 And rectAngs(rectcount).af = "a" Then
                rr = True
            ElseIf pageCnt = 1 And rectAngs(rectcount).af = "a" Then
                rr = True
            ElseIf pageCnt > 1 And currentPage = 0 And rectAngs(rectcount).af = "h" Then
                rr = True
            ElseIf currentPage > 0 And currentPage = pageCnt - 1 And restCnt = 0 And rectAngs(rectcount).af = "t" Then
                rr = True
            ElseIf currentPage > 0 And currentPage = pageCnt - 1 And restCnt <> 0 And rectAngs(rectcount).af = "f" Then
                rr = True
            ElseIf currentPage > 0 And currentPage < pageCnt - 1 And rectAngs(rectcount).af = "t" Then
                rr = True
            ElseIf currentPage > 0 And currentPage = pageCnt And rectAngs(rectcount).af = "g" Then
                rr = True
            ElseIf Asc(rectAngs(rectcount).af) >= 105 And Asc(rectAngs(rectcount).af) < 116 Then
                If currentPage = Asc(rectAngs(rectcount).af) - 105 Then
                    rr = True
                Else
                    rr = False
                End If
            Else
                rr = False
            End If

            If rr Then
                printingText = ""
                Dim total As Integer
                ' Evaluated for every printed box, but used only when none of the earlier branches
                ' below applies.
                total = calcFlg(rectcount)
                ' The first match wins: fixed text, then serial number, then form value, then an
                ' aggregate from calcFlg, then a table cell.
                If rectAngs(rectcount).ex = False And CInt(rectAngs(rectcount).gr) = -1 Then
                    printingText = rectAngs(rectcount).st
                ElseIf CInt(rectAngs(rectcount).gr) = -100 Then
                    serialNum += 1
                    ' serialNum reaches 0 here only if it was -1, and that prints blank.
                    If serialNum = 0 Then
                        printingText = ""
                    Else
                        printingText = serialNum.ToString
                    End If
                ElseIf CInt(rectAngs(rectcount).gr) < -1 Then
                    printingText = formDatum(Math.Abs(CInt(rectAngs(rectcount).gr)) - 2)
                ElseIf total >= 0 Then
                    printingText = total.ToString
                ElseIf rectAngs(rectcount).ex = True Then
                    ' Missing rows and DBNull cells print blank; a box with co set advances
                    ' currentRow after reading, so it closes the row.
                    If currentRow < tableRow Then
                        If IsDBNull(tabelDatum(currentRow, CInt(rectAngs(rectcount).gr))) Then
                            printingText = ""
                        Else
                            printingText = tabelDatum(currentRow, CInt(rectAngs(rectcount).gr))
                        End If
                    Else
                        printingText = ""
                    End If
                    If rectAngs(rectcount).co = True Then currentRow += 1
                    If printingText Is Nothing Then printingText = ""
                End If
                If printingPosition = 0 Then
                    If printingText Is Nothing Then printingText = ""
                    printingText = printingText.Replace(vbCrLf, vbLf)
                    printingText = printingText.Replace(vbCr, vbLf)
                End If
                Dim x As Single
                Dim y As Single
                ' Box positions are shifted by the calibration margins.
                x = (rectAngs(rectcount).le) - marginX
                y = (rectAngs(rectcount).tp) - marginY
                Dim rectWidth As Single
                Dim rectHeight As Single
                rectWidth = rectAngs(rectcount).wi
                rectHeight = rectAngs(rectcount).he
                Dim virtcalFlg As Boolean
                virtcalFlg = rectAngs(rectcount).vh
                Dim zurasFlg As Boolean
                zurasFlg = False
                Dim zurasCount As Integer
                zurasCount = 0
                Dim currentPosX As Integer
                Dim currentPosY As Integer
                Dim actualFont As System.Drawing.Font
                Dim lettarSpace As Integer = 1
                Dim shrinkCount As Integer = 0
                ' Each pass builds the font one point smaller than the last, since shrinkCount
                ' grows by one per pass. A writer returning False sets zurasCount above 0 and the
                ' loop retries smaller; a True after failures sets it to 0 for one more pass; a
                ' True with zurasCount 0 ends the loop. Example with fs 12: 12 fails, 11 fits, so
                ' a third pass runs at 10, and the loop ends if 10 fits.
                Do While zurasCount >= 0
                    Select Case rectAngs(rectcount).fl
                        Case "標準"
                            actualFont = New System.Drawing.Font(rectAngs(rectcount).fk, rectAngs(rectcount).fs - (lettarSpace * shrinkCount), System.Drawing.FontStyle.Regular)
                        Case "斜体"
                            actualFont = New System.Drawing.Font(rectAngs(rectcount).fk, rectAngs(rectcount).fs - (lettarSpace * shrinkCount), System.Drawing.FontStyle.Italic)
                        Case "太字"
                            actualFont = New System.Drawing.Font(rectAngs(rectcount).fk, rectAngs(rectcount).fs - (lettarSpace * shrinkCount), System.Drawing.FontStyle.Bold)
                        Case "取り消し"
                            actualFont = New System.Drawing.Font(rectAngs(rectcount).fk, rectAngs(rectcount).fs - (lettarSpace * shrinkCount), System.Drawing.FontStyle.Strikeout)
                        Case "下線"
                            actualFont = New System.Drawing.Font(rectAngs(rectcount).fk, rectAngs(rectcount).fs - (lettarSpace * shrinkCount), System.Drawing.FontStyle.Underline)
                    End Select
                    ' gl 0 is text, gl 1 goes to imageWrite with printingText; zip boxes and other
                    ' gl values make a single pass here and are drawn after the loop.
                    If rectAngs(rectcount).zi = False And rectAngs(rectcount).gl = 0 Then
                        If virtcalFlg = False Then
                            zurasFlg = hrizonWrite(rr, rectcount, e, actualFont, x, y, fra, sa, currentPosX, currentPosY, marginX, marginY, rectWidth, bottomPoint, zurasCount)
                            If zurasFlg = False Then
                                zurasCount += 1
                            ElseIf zurasCount > 0 And zurasFlg = True Then
                                zurasCount = 0
                            ElseIf zurasCount = 0 And zurasFlg = True Then
                                zurasCount = -1
                            End If
                        ElseIf virtcalFlg = True Then
                            zurasFlg = verticWrite(rr, rectcount, e, actualFont, x, y, fra, sa, currentPosX, currentPosY, marginX, marginY, rectWidth, rectHeight, zurasCount)
                            If zurasFlg = False Then
                                zurasCount += 1
                            ElseIf zurasCount > 0 And zurasFlg = True Then
                                zurasCount = 0
                            ElseIf zurasCount = 0 And zurasFlg = True Then
                                zurasCount = -1
                            End If
                        End If
                    ElseIf rectAngs(rectcount).zi = False And rectAngs(rectcount).gl = 1 Then
                        imageWrite(rr, printingText, rectcount, e, x, y, rectWidth, rectHeight)
                        zurasCount = -1
                    Else
                        zurasCount = -1
                    End If
                    printingPosition = 0
                    ' Each pass builds its own font, so the one just used is disposed here.
                    actualFont.Dispose()
                    shrinkCount += 1
                Loop
                If rectAngs(rectcount).zi = True Then
                    printZip(rr, e, currentPosX, currentPosY, x, y)
                End If
                printDraw(rr, rectcount, e, x, y, rectWidth, rectHeight)
                ' Marks use the box's sc colour with a 0.3 mm pen and are sized from rectHeight
                ' alone.
                Dim myPen As New Pen(intIntocolor(rectAngs(rectcount).sc), 0.3)

                ' gl 2 draws two circles of diameter 0.8 and 0.7 times the height, both centred at
                ' half the height from the top-left corner.
                If rectAngs(rectcount).gl = 2 Then
                    e.Graphics.DrawArc(myPen, x + rectHeight * 0.1F, y + rectHeight * 0.1F, rectHeight * 0.8F, rectHeight * 0.8F, 0.0F, 360.0F)
                    e.Graphics.DrawArc(myPen, x + rectHeight * 0.15F, y + rectHeight * 0.15F, rectHeight * 0.7F, rectHeight * 0.7F, 0.0F, 360.0F)
                ElseIf rectAngs(rectcount).gl = 3 Then
                    e.Graphics.DrawArc(myPen, x + rectHeight * 0.1F, y + rectHeight * 0.1F, rectHeight * 0.8F, rectHeight * 0.8F, 0.0F, 360.0F)
                ElseIf rectAngs(rectcount).gl = 4 Then
                    Dim c As Single
                    Dim xp As Single
                    Dim yp As Single
                    Dim xl As Single
                    Dim yl As Single

                    ' gl 4 draws a check mark: a line dropping at 60 degrees from (x+0.2h, y+0.2h)
                    ' to y+0.9h, then a 45-degree line rising 0.8h. With h=10 the points are (x+2,
                    ' y+2), (x+6.04, y+9) and (x+14.04, y+1).
                    c = rectHeight * 0.2F
                    xp = CSng(x + c + rectHeight * 0.7F / Math.Tan(3.1415 / 3.0))
                    yp = y + c + rectHeight * 0.7F
                    xl = xp + rectHeight * 0.8F
                    yl = yp - rectHeight * 0.8F
                    e.Graphics.DrawLine(myPen, x + c, y + c, xp, yp)
                    e.Graphics.DrawLine(myPen, xp, yp, xl, yl)
                End If
                myPen.Dispose()
            End If
        Next

        ' With restCnt 0 the job runs one page past pageCnt-1, which is the page where "g" boxes
        ' print. Example with pageCnt 2: page 1 requests more and page 2 ends the job. Otherwise
        ' pages continue while table rows remain.
        If pageCnt = 1 Then
            e.HasMorePages = False
        ElseIf restCnt = 0 And pageCnt = currentPage + 1 Then
            e.HasMorePages = True
            csvRow.Clear()
            currentPage += 1
        ElseIf restCnt = 0 And pageCnt = currentPage And pageCnt <> 0 Then
            e.HasMorePages = False
            currentPage += 1
        ElseIf currentRow < tableRow Then
            e.HasMorePages = True
            csvRow.Clear()
            currentPage += 1
        Else
            currentRow = 0
            e.HasMorePages = False
        End If
        ' End of job: the serial number and the row buffer are reset for the next run.
        If e.HasMorePages = False Then
            rectFlg = True
            serialNum = 0
            csvRow.Clear()
        End If
        End If

    End Sub
    ''' <summary>
    ''' Returns -1 when the box text is not a "total" or "count" field. "total" sums column gr over
    ''' all rows. "count" followed by a word counts the rows whose column gr equals that word. A
    ''' cell that cannot be added or compared gives -1 too, rather than the part counted before it.
    ''' </summary>
    Private Function calcFlg(ByVal i As Integer) As Integer
        Dim total As Integer = -1
        ' A text of exactly 4 characters passes this check, but Substring(0, 5) then throws and
        ' the Catch returns -1.
        If rectAngs(i).st.Length < 4 Then Return total
        Try
            ' Starting at -1 and adding 1 at the end makes a sum of 10 come out as 10.
            If rectAngs(i).st.Substring(0, 5) = "total" Then
                Dim colum As Integer
                colum = CInt(rectAngs(i).gr)
                For row As Integer = 0 To tableRow - 1
                    total += tabelDatum(row, colum)
                Next
            ElseIf rectAngs(i).st.Substring(0, 5) = "count" Then
                Dim colum As Integer
                Dim searchWord As String
                colum = CInt(rectAngs(i).gr)
                ' The word to count is everything after "count", so "countYes" matches cells equal
                ' to "Yes".
                searchWord = rectAngs(i).st.Substring(5)
                For row As Integer = 0 To tableRow - 1
                    If tabelDatum(row, colum) = searchWord Then
                        total = total + 1
                    End If
                Next

            End If
        Catch ex As Exception
            ' A failure anywhere discards the partial result.
            total = -1
        End Try
        ' A count with no matching rows stays at -1 here, so it returns the same -1 as a box that
        ' is not an aggregate.
        If total > -1 Then
            total = total + 1
        End If
        Return total
    End Function
    ''' <summary>
    ''' Returns shared stock brushes, which callers must not dispose; 0 to 3 give black, red, green
    ''' and blue, 10 gives purple, and any other value gives yellow.
    ''' </summary>
    Private Function intIntobrush(ByVal colorInd As Integer) As Brush

        Select Case colorInd
            Case 0

                Return Brushes.Black
            Case 1

                Return Brushes.Red
            Case 2

                Return Brushes.Green
            Case 3

                Return Brushes.Blue

            Case 10

                Return Brushes.Purple


            Case Else
                Return Brushes.Yellow

        End Select

    End Function
    ''' <summary>
    ''' Finds the box in the same negative gc group whose cg is one higher and returns the first
    ''' such index. Example: box 5 with gc -2 and cg 3 returns 8 when box 8 has gc -2 and cg 4.
    ''' </summary>
    Private Function searchNewbox(ByVal currrentInd As Integer) As Integer
        Dim startInd As Integer = currrentInd
        Dim retInd As Integer = 0

        For i As Integer = 0 To rectAngs.Length - 1
            If rectAngs(currrentInd).gc < 0 And rectAngs(currrentInd).gc = rectAngs(i).gc And (rectAngs(currrentInd).cg + 1) = rectAngs(i).cg Then

                Return i
            End If
        Next i

        ' retInd is still 0 here, so with no match a positive start index comes back negated (5
        ' gives -5), and start index 0 gives 0.
        If retInd = 0 And startInd > 0 Then

            retInd = startInd * -1
        End If

        Return retInd
    End Function
End Class
