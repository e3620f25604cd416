' Event handlers for the Editor form's menus, toolbar, buttons and input boxes: they restyle a
' sample text box, build date strings and open a print preview of prin, delete the selected shape
' from rectAngs, lay out PictureBox1 on resize, store the window bounds on close, and export every
' shape to an Excel sheet. Most of them share the form-level shape array rectAngs, the selection
' pair currentIndex and rewriteFlg, and the print document prin. Clearing the layout through
' MenuItem10 sets rectAngs to Nothing, after which doPrint opens no preview and Button11 writes no
' file. doPrint, areaDelete and the help-file call are each reached from both a menu item and a
' toolbar button.
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Diagnostics
Imports System.Collections
Imports Microsoft.Office.Interop

Partial Public Class Editor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clause on ToolBar1_ButtonClick can bind to it.
    ''' </summary>
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar

    ''' <summary>
    ''' Rebuilds TextBox5's font from three controls: the family name in ComboBox3, the size in
    ''' NumericUpDown1, and a style chosen by the name in ComboBox4 (標準 regular, 斜体 italic, 太字 bold,
    ''' 取り消し strikeout, 下線 underline). Any other text matches no case, and the font stays as it was.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        Select Case ComboBox4.Text
            Case "標準"
                TextBox5.Font = New System.Drawing.Font(ComboBox3.Text, NumericUpDown1.Value, _
                        FontStyle.Regular)
            Case "斜体"
                TextBox5.Font = New System.Drawing.Font(ComboBox3.Text, NumericUpDown1.Value, _
                        FontStyle.Italic)
            Case "太字"
                TextBox5.Font = New System.Drawing.Font(ComboBox3.Text, NumericUpDown1.Value, _
                        FontStyle.Bold)
            Case "取り消し"
                TextBox5.Font = New System.Drawing.Font(ComboBox3.Text, NumericUpDown1.Value, _
                        FontStyle.Strikeout)
            Case "下線"
                TextBox5.Font = New System.Drawing.Font(ComboBox3.Text, NumericUpDown1.Value, _
                        FontStyle.Underline)
        End Select
    End Sub
    ''' <summary>
    ''' Repeats the same mapping so that a size change keeps the chosen style. If a style is added,
    ''' both handlers must change together.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        Select Case ComboBox4.Text
            Case "標準"
                TextBox5.Font = New System.Drawing.Font(ComboBox3.Text, NumericUpDown1.Value, _
                        FontStyle.Regular)
            Case "斜体"
                TextBox5.Font = New System.Drawing.Font(ComboBox3.Text, NumericUpDown1.Value, _
                        FontStyle.Italic)
            Case "太字"
                TextBox5.Font = New System.Drawing.Font(ComboBox3.Text, NumericUpDown1.Value, _
                        FontStyle.Bold)
            Case "取り消し"
                TextBox5.Font = New System.Drawing.Font(ComboBox3.Text, NumericUpDown1.Value, _
                        FontStyle.Strikeout)
            Case "下線"
                TextBox5.Font = New System.Drawing.Font(ComboBox3.Text, NumericUpDown1.Value, _
                        FontStyle.Underline)
        End Select
    End Sub


    ''' <summary>
    ''' Acts only when the button becomes checked. Unchecking it leaves TextBox4 and TextBox3
    ''' unchanged.
    ''' </summary>
    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged
        If RadioButton7.Checked Then
            TextBox4.Text = "38.5"
            TextBox3.Text = "8"
        End If
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        doPrint()
    End Sub
    ''' <summary>
    ''' Fills formDatum with nine date strings. When shapes exist, it then shows a preview of prin,
    ''' with prin_PrintPage2 attached as the page handler for the preview's lifetime.
    ''' </summary>
    Private Sub doPrint()
        Dim era() As String
        Dim now As Date = Date.Now
        Dim jpCalendar As New System.Globalization.JapaneseCalendar
        Dim era2() As String = {"明治", "大正", "昭和", _
                                "平成", "令和"}
        era = era2

        ' Only M and d are date specifiers here. {0}, {1}, the spaces and the kanji pass through,
        ' so month 5 and day 9 give "{0}{1}  年  5  月  9  日", a template that String.Format fills
        ' below.
        Dim formatJ As String = now.ToString("{0}{1}  年  M  月  d  日")
        'D_Date
        ReDim formDatum(0)
        ' GetEra numbers eras from 1, hence the minus one when indexing era. Every listed era name
        ' is two characters, so Substring(2) drops the name: slot 0 holds the year within the era
        ' without its name, and slot 1 keeps it.
        formDatum(0) = String.Format(formatJ, era(jpCalendar.GetEra(now) - 1), _
            jpCalendar.GetYear(now)).Substring(2)
        'J_Date
        ReDim Preserve formDatum(formDatum.Length)
        ' The ReDim Preserve above uses the old Length as the new upper bound, which grows the
        ' array by one. The value is then written into the new last slot, and every later append
        ' repeats this pair of steps.
        formDatum(formDatum.Length - 1) = String.Format(formatJ, era(jpCalendar.GetEra(now) - 1), _
            jpCalendar.GetYear(now))
        Dim st As Date = Date.Now
        'DBYYMMDD
        ReDim Preserve formDatum(formDatum.Length)
        formDatum(formDatum.Length - 1) = st.ToString("yyyy/MM/dd (ddd) HH:mm:ss")

        'J_YYMMDD
        ReDim Preserve formDatum(formDatum.Length)
        formDatum(formDatum.Length - 1) = st.ToString("yyyy年MM月dd日 (dddd) tt hh時mm分ss秒")

        'YY
        ReDim Preserve formDatum(formDatum.Length)
        formDatum(formDatum.Length - 1) = st.ToString("yyyy")
        'MM

        If st.ToString("MM").Substring(0, 1) = "0" Then
            ' The month is appended twice, first without a leading zero and then padded. For "05",
            ' slot 5 gets "5" and slot 6 gets "05"; for "12", both slots get "12".
            ReDim Preserve formDatum(formDatum.Length)
            formDatum(formDatum.Length - 1) = st.ToString("MM").Substring(1, 1)
        Else
            ReDim Preserve formDatum(formDatum.Length)
            formDatum(formDatum.Length - 1) = st.ToString("MM")
        End If
        ReDim Preserve formDatum(formDatum.Length)
        formDatum(formDatum.Length - 1) = st.ToString("MM")
        'DD
        If st.ToString("dd").Substring(0, 1) = "0" Then
            ' The day follows the same pattern in slots 7 and 8, so a "09" day yields "9" and
            ' "09".
            ReDim Preserve formDatum(formDatum.Length)
            formDatum(formDatum.Length - 1) = st.ToString("dd").Substring(1, 1)
        Else
            ReDim Preserve formDatum(formDatum.Length)
            formDatum(formDatum.Length - 1) = st.ToString("dd")
        End If
        ReDim Preserve formDatum(formDatum.Length)
        formDatum(formDatum.Length - 1) = st.ToString("dd")

        Debug.WriteLine(Date.Now.ToString("gyyyy年MM月dd日"))
        Dim bb As New System.Globalization.CultureInfo("ja-JP", True)
        bb.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar
        Debug.WriteLine(Date.Now.ToString("gyy年MM月dd日", bb))

        '元号＝jpCalendar.GetEra(now)
        '和暦の年＝jpCalendar.GetYear(now)

        'DBDATE .To_String("yyyy/MM/dd")
        Dim c As Date = Date.Parse("平成16年05月15日", bb)
        Debug.WriteLine(c.ToString("yyyy/MM/dd"))

        printLine = 0
        rectFlg = False
        ' With no shapes loaded, the method ends after building the date strings and no preview
        ' opens.
        If rectAngs Is Nothing Then
        Else
            currentRow = 0
            Dim dlg As New PrintPreviewDialog
            dlg.ResetText()
            dlg.Refresh()
            dlg.PrintPreviewControl.Refresh()
            dlg.PrintPreviewControl.StartPage = 0
            dlg.StartPosition = FormStartPosition.Manual
            ' SetBounds only places the dialog at the screen's top-left corner, at 500 by 600,
            ' because StartPosition is Manual. Otherwise the form would choose its own location.
            dlg.SetBounds(0, 0, 500, 600)
            dlg.Text = "印刷プレビュー"
            dlg.PrintPreviewControl.Zoom = 0.5
            dlg.Document = prin
            ' AddHandler adds a new subscription on every call. Removing the handler right after
            ' showPreview keeps the next preview from running prin_PrintPage2 twice for each page.
            AddHandler prin.PrintPage, AddressOf prin_PrintPage2
            showPreview(dlg)
            RemoveHandler prin.PrintPage, AddressOf prin_PrintPage2
            dlg.Dispose()
            dlg.PrintPreviewControl.Dispose()
            dlg = Nothing
        End If

    End Sub

    Private Sub GroupBox5_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox5.Enter

    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Dim BtnClick As MsgBoxResult
        Dim Msg As String
        Dim Style As MsgBoxStyle
        Dim Title As String
        Msg = "終了しますか？"
        Title = "確認"
        ' DefaultButton2 makes No the default, so pressing Enter does not quit. Yes runs End,
        ' which stops the program at once.
        Style = MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2
        BtnClick = MsgBox(Msg, Style, Title)
        If BtnClick = MsgBoxResult.Yes Then
            End
        Else
        End If

    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' The Case number is the button index minus one. The separators map to -1, 3, 6 and 10
        ' and match no case.
        Select Case ToolBar1.Buttons.IndexOf(e.Button) - 1
            Case 0


                fileOpen()


            Case 1
                fileSave()
            Case 2
                doPrint()

            Case 4
                areaEnter()
            Case 5
                areaDelete()
            Case 7
                ' On OK, the chosen printer is stored in prin's PrinterSettings, the same document
                ' that doPrint previews, so the choice carries over to later runs.
                Dim dlg As New PrintDialog
                dlg.Document = prin
                If dlg.ShowDialog = DialogResult.OK Then

                Else

                End If
            Case 8

                ' On OK, the dialog writes paper and margin choices into prin's default page
                ' settings. Cancel leaves them as they were.
                Dim ps As New PageSetupDialog
                ps.Document = prin
                If ps.ShowDialog = DialogResult.OK Then
                Else
                    '印刷はしない
                End If
            Case 9
                testPrint()
            Case 11
                ' Same help call as MenuItem13: the window handle and help_d.chm from the
                ' application folder are passed to HTMLHelp.
                Dim hWnd As Integer = Me.Handle.ToInt32
                Dim arrName As String = GetAppPath() & "\help_d.chm"
                HTMLHelp(hWnd, arrName, 0, 0)


        End Select

    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        areaDelete()


    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        Dim hWnd As Integer = Me.Handle.ToInt32
        Dim arrName As String = GetAppPath() & "\help_d.chm"
        HTMLHelp(hWnd, arrName, 0, 0)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        areaCut()
    End Sub

    ''' <summary>
    ''' Removes rectAngs(currentIndex) by shifting the later entries down one slot and trimming the
    ''' last one, and it needs rewriteFlg to be True. The loop never reads or writes slot 0. Example
    ''' with four shapes and currentIndex 2: slot 1 copies onto itself, slot 2 is skipped, slot 3
    ''' moves to slot 2, and the ReDim keeps slots 0 to 2.
    ''' </summary>
    Private Sub areaCut()
        If Not rewriteFlg Then
            MessageBox.Show("削除する図形が選択されていません", nicName)
        Else
            Dim intBack As Short = 1
            For intBack2 As Short = 1 To rectAngs.Length - 1
                If intBack2 <> currentIndex Then
                    rectAngs(intBack) = rectAngs(intBack2)
                    ' This runs for each kept shape, so RadioButton12 ends up holding the co value
                    ' of the last shape kept.
                    RadioButton12.Checked = rectAngs(intBack2).co
                    intBack += 1
                End If
            Next

            ReDim Preserve rectAngs(0 To rectAngs.Length - 2)

            ' The selection is cleared, so a second press of Button2 shows the message instead of
            ' deleting again.
            rewriteFlg = False
            currentIndex = 0

            drawRectang()
            ' With RadioButton10 checked, the entry fields return to their empty defaults.
            ' TextBox6 gets -1, which its KeyPress filter allows because it accepts '-'.
            If RadioButton10.Checked Then
                TextBox1.Text = 0
                TextBox2.Text = 0
                TextBox3.Text = "0"
                TextBox4.Text = "0"
                TextBox6.Text = "-1"
                TextBox5.Text = ""
                RadioButton5.Checked = True

            Else
            End If
        End If

    End Sub

    ''' <summary>
    ''' PictureBox1 starts 150 pixels down and leaves a 20-pixel right margin. Forms taller than 920
    ''' place it at x 256; shorter ones move it to x 424. Its height is the form height minus 210
    ''' either way. Example: height 1000 and width 1200 give a box 790 high and 924 wide, while
    ''' height 800 and width 1200 give 590 high and 756 wide.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.Height > 920 Then
            PictureBox1.Location = New Point(256, 150)
            PictureBox1.Height = Me.Height - 112 - 50 - 48
            PictureBox1.Width = Me.Width - 256 - 20
        Else

            PictureBox1.Location = New Point(256 + 168, 150)
            PictureBox1.Height = Me.Height - 112 - 50 - 48
            PictureBox1.Width = Me.Width - (256 + 168) - 20
        End If
        drawRectang()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        excelDatum.sc = 0
        excelDatum.ec = 0
    End Sub

    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

        ' SaveSetting stores each bound as a string under the regName application, section
        ' "position", in the per-user Visual Basic settings area of the registry.
        SaveSetting(regName, "position", "top", Me.Top)
        SaveSetting(regName, "position", "left", Me.Left)
        SaveSetting(regName, "position", "height", Me.Height)
        SaveSetting(regName, "position", "width", Me.Width)
    End Sub


    Public excelDatum As excelInfo
    ''' <summary>
    ''' Reset to 0 by doPrint and by MenuItem10.
    ''' </summary>
    Dim printLine As Short

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button6_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim a As String
        a = "ab".Substring(0, 1)
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        ' The image is disposed before its reference is dropped, so its bitmap resources are freed
        ' now rather than at garbage collection. After rectAngs becomes Nothing, doPrint opens no
        ' preview and Button11 exports nothing.
        If PictureBox1.Image IsNot Nothing Then
            PictureBox1.Image.Dispose()
            PictureBox1.Image = Nothing
        End If
        rectAngs = Nothing
        printLine = 0

    End Sub



    Private Sub RadioButton10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton10.CheckedChanged
    End Sub

    Private Sub GroupBox8_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox8.Enter

    End Sub

    Private Sub ComboBox5_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ComboBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click

    End Sub


    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        databaseRead()

    End Sub

    Private Sub MenuItem3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click

    End Sub

    Private Sub Button5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Refresh repaints this form before ShowDialog blocks it. Form3 then opens modally with
        ' this form as its owner.
        Dim frm As New Form3
        Me.Refresh()
        frm.ShowDialog(Me)

    End Sub

    Private Sub Button6_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The dialog opens on TextBox15's current back color, and only OK applies the new choice.
        Dim cd As New ColorDialog()


        cd.Color = TextBox15.BackColor


        cd.AllowFullOpen = True

        cd.SolidColorOnly = False


        ' Sixteen values, one for each custom-color slot the dialog offers.
        cd.CustomColors = _
         New Integer() {51, 102, 153, _
         204, 13056, 13107, _
         13158, 13209, 13260, _
         26112, 26163, 26214, _
         26265, 26316, 39168, _
         39219}


        If cd.ShowDialog() = DialogResult.OK Then

            TextBox15.BackColor = cd.Color
        End If
    End Sub

    Private Sub FontDialog1_Apply(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Seeded with TextBox15's font and fore color so the dialog opens on the current choice.
        Dim fd As New FontDialog()


        fd.Font = TextBox15.Font


        fd.Color = TextBox15.ForeColor


        ' The dialog limits sizes to 10 through 15 points.
        fd.MaxSize = 15

        fd.MinSize = 10

        fd.FontMustExist = True


        fd.AllowVerticalFonts = False


        fd.ShowColor = True

        fd.ShowEffects = True


        fd.FixedPitchOnly = False

        fd.AllowVectorFonts = True

        ' Any result other than Cancel applies both the font and the color.
        If fd.ShowDialog() <> DialogResult.Cancel Then

            TextBox15.Font = fd.Font

            TextBox15.ForeColor = fd.Color
        End If
    End Sub

    Private Sub Button8_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Same behavior as Button5: repaint this form, then show Form3 modally.
        Dim frm As New Form3
        Me.Refresh()
        frm.ShowDialog(Me)

    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        ' Each keystroke is judged on its own. Digits, Backspace, '-' and '.' pass, and any other
        ' character is dropped by setting Handled.
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And e.KeyChar <> vbBack And e.KeyChar <> "-" And e.KeyChar <> "." Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Same character filter as TextBox9.
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And e.KeyChar <> vbBack And e.KeyChar <> "-" And e.KeyChar <> "." Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And e.KeyChar <> vbBack And e.KeyChar <> "-" And e.KeyChar <> "." Then e.Handled = True
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And e.KeyChar <> vbBack And e.KeyChar <> "-" And e.KeyChar <> "." Then e.Handled = True
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        ' Same character filter as TextBox9.
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And e.KeyChar <> vbBack And e.KeyChar <> "-" And e.KeyChar <> "." Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And e.KeyChar <> vbBack And e.KeyChar <> "-" And e.KeyChar <> "." Then e.Handled = True
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And e.KeyChar <> vbBack And e.KeyChar <> "-" And e.KeyChar <> "." Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        ' Like the other filters but without '.', so only whole numbers can be typed, including
        ' negatives such as the -1 that areaCut writes.
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And e.KeyChar <> vbBack And e.KeyChar <> "-" Then e.Handled = True
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    Private Sub Label19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label19.Click

    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        ' A layout cleared by MenuItem10 has nothing to write, so neither the dialog nor Excel starts.
        If rectAngs Is Nothing Then Exit Sub
        ' These are the filter entries passed to saveFile. An empty file name stops the method
        ' before Excel starts.
        Dim prop As New ArrayList
        prop.Add("エクセルfiles/xls")
        prop.Add("エクセルfiles/csv")
        prop.Add("すべてのfiles/*")
        Dim fileName As String = New dataOperates().saveFile(prop, "", "")

        If fileName = "" Then

            Return
        End If
        Dim b As New clsBinary
        Dim arrRec(,) As String
        Dim excelApp As Excel.Application
        Dim excelWs As Excel.Worksheet
        Dim excelBks As Excel.Workbooks
        Dim excelBk As Excel.Workbook
        Dim start As Integer
        ' Each COM object (Workbooks, Workbook, Sheets, Worksheet) gets its own variable so each
        ' one can be released explicitly after the save.
        excelApp = New Excel.Application
        excelBks = excelApp.Workbooks
        excelBk = excelBks.Add
        Dim excelShts As Excel.Sheets
        excelShts = excelBk.Worksheets
        excelWs = excelShts.Item(1)
        ' One row per shape and 31 columns (indices 0 to 30), so three shapes give arrRec(2, 30).
        ReDim arrRec(rectAngs.Length - 1, 30)

        For intBack As Integer = 0 To rectAngs.Length - 1
            arrRec(intBack, 0) = rectAngs(intBack).ix.ToString
            arrRec(intBack, 1) = rectAngs(intBack).af
            arrRec(intBack, 2) = rectAngs(intBack).tp.ToString
            arrRec(intBack, 3) = rectAngs(intBack).le.ToString
            arrRec(intBack, 4) = rectAngs(intBack).wi.ToString
            arrRec(intBack, 5) = rectAngs(intBack).he.ToString
            arrRec(intBack, 6) = rectAngs(intBack).lw.ToString
            arrRec(intBack, 7) = rectAngs(intBack).lc.ToString
            arrRec(intBack, 8) = rectAngs(intBack).ra.ToString
            arrRec(intBack, 9) = rectAngs(intBack).lk
            arrRec(intBack, 10) = rectAngs(intBack).st
            arrRec(intBack, 11) = rectAngs(intBack).fk
            arrRec(intBack, 12) = rectAngs(intBack).fs.ToString
            arrRec(intBack, 13) = rectAngs(intBack).fl

            arrRec(intBack, 14) = rectAngs(intBack).sc.ToString
            arrRec(intBack, 15) = rectAngs(intBack).fc.ToString
            arrRec(intBack, 16) = rectAngs(intBack).id.ToString
            arrRec(intBack, 17) = rectAngs(intBack).iu.ToString
            arrRec(intBack, 18) = rectAngs(intBack).ic.ToString
            arrRec(intBack, 19) = rectAngs(intBack).vh.ToString
            arrRec(intBack, 20) = rectAngs(intBack).nl.ToString
            arrRec(intBack, 21) = rectAngs(intBack).zi.ToString
            arrRec(intBack, 22) = rectAngs(intBack).gl.ToString
            arrRec(intBack, 23) = rectAngs(intBack).ex.ToString
            arrRec(intBack, 24) = rectAngs(intBack).gr.ToString
            arrRec(intBack, 25) = rectAngs(intBack).co.ToString
            arrRec(intBack, 26) = rectAngs(intBack).gc.ToString
            arrRec(intBack, 27) = rectAngs(intBack).cg.ToString
            arrRec(intBack, 28) = rectAngs(intBack).ci.ToString
            arrRec(intBack, 29) = rectAngs(intBack).rc.ToString
            arrRec(intBack, 30) = rectAngs(intBack).ft

        Next
        ' Alerts are off so that SaveAs overwrites an existing file without showing a prompt that
        ' would block the call.
        excelApp.DisplayAlerts = False
        ' The whole array goes to Excel in one Range assignment, from row 1 column 1 to row n
        ' column 31. With three shapes, that range is A1:AE3.
        excelWs.Range(excelWs.Cells(1, 1), excelWs.Cells(rectAngs.Length, 31)).Value = arrRec
        excelWs.SaveAs(fileName)
        excelApp.DisplayAlerts = True

        ' Objects are released child first: the worksheet and sheets, then the workbook after
        ' Close(False) discards pending changes, then the workbooks, and the application only
        ' after Quit.
        Form3.MRComObject(excelWs, False) '解放
        Form3.MRComObject(excelShts, False) '解放

        excelBk.Close(False) '解放
        Form3.MRComObject(excelBk, False) '解放
        Form3.MRComObject(excelBks, False) '解放

        excelApp.Quit() '解放

        Form3.MRComObject(excelApp, False) '解放

        ' Polls every 500 ms for up to about 5 seconds until no process named Excel remains.
        ' DoEvents lets this form process messages between sleeps.
        start = System.Environment.TickCount
        While System.Environment.TickCount - start < 5000
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(500)
            '直ちにシステムに必要なアイドル状態に変わる場合
            If System.Diagnostics.Process.GetProcessesByName("Excel").Length = 0 Then
                System.Windows.Forms.MessageBox.Show("Excel.EXE は解放されました。")
                Exit While
            End If
        End While
        'EXCELがまだ残っていたら 
        If System.Diagnostics.Process.GetProcessesByName("Excel").Length >= 1 Then
            ' MessageBox.Show is modal, so the check below runs only after the user closes the
            ' message. It reports the release if Excel ended in the meantime.
            System.Windows.Forms.MessageBox.Show("まだ Excel.EXE が起動しています。")
            'EXCELが無事に終了してるか Check。

            If System.Diagnostics.Process.GetProcessesByName("Excel").Length = 0 Then
                System.Windows.Forms.MessageBox.Show("Excel.EXE は解放されました。")
            End If
        End If

        ' Closed rather than hidden: under Mono a hidden modal dialog leaves Form2 disabled.
        Me.Close()

    End Sub

End Class
