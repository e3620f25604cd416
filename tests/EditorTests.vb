Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text

Public Class EditorTests
    Private Shared ReadOnly sjis As Encoding = Encoding.GetEncoding("Shift_JIS")

    ''' <summary>Opens the Editor on an A4 sheet with two areas entered, as a user enters them: the second one dashed.</summary>
    Friend Shared Function NewLayout() As Editor
        Dim editor As New Editor
        editor.Show()
        editor.TextBox9.Text = "210"
        editor.TextBox10.Text = "297"
        Assert.Empty(Entered(editor, 10, 10, 50, 20, "水泳メニュー"))
        editor.ComboBox5.Text = "dash"
        Assert.Empty(Entered(editor, 100, 70, 60, 30, "キック 50m"))
        Return editor
    End Function

    ''' <summary>Enters an area with 入力 and returns the messages it gave.</summary>
    Friend Shared Function Entered(ByVal editor As Editor, ByVal top As Single, ByVal left As Single, ByVal width As Single, ByVal height As Single, Optional ByVal text As String = "") As List(Of String)
        editor.TextBox1.Text = top
        editor.TextBox2.Text = left
        editor.TextBox4.Text = width
        editor.TextBox3.Text = height
        editor.TextBox5.Text = text
        Using dialogs As New Dialogs(DialogResult.OK)
            editor.Button1.PerformClick()
            Return dialogs.Seen
        End Using
    End Function

    Private Shared Function Areas(ByVal editor As Editor) As Array
        Return Field(editor, "rectAngs")
    End Function

    Private Shared Function TempName(ByVal extension As String) As String
        Return Path.Combine(Path.GetTempPath, "layout-" & Guid.NewGuid.ToString & extension)
    End Function

    ''' <summary>Clicks the middle of area index on the sheet, as a user selects it.</summary>
    Private Shared Sub Click(ByVal editor As Editor, ByVal index As Integer)
        Dim area As Object = Areas(editor)(index)
        Dim scale As Object = Field(editor, "dispRaito")
        Run(editor, "PictureBox1_MouseUp", editor.PictureBox1, New MouseEventArgs(MouseButtons.Left, 1, scale.wm + (area.le + area.wi / 2) * scale.ra, scale.hm + (area.tp + area.he / 2) * scale.ra, 0))
    End Sub

    ''' <summary>Runs action and returns what it wrote to the console, where the Excel stand-in shows its sheets.</summary>
    Private Shared Function Shown(ByVal action As Action) As String
        Dim console As TextWriter = System.Console.Out
        Dim text As New StringWriter
        System.Console.SetOut(text)
        Try
            action()
        Finally
            System.Console.SetOut(console)
        End Try
        Return text.ToString
    End Function

    ''' <summary>Saves the layout with 保存 to a new .dat file and returns its name.</summary>
    Private Shared Function Saved(ByVal editor As Editor) As String
        Dim file As String = TempName(".dat")
        Using New Dialogs(file)
            Run(editor, "MenuItem2_Click", Nothing, EventArgs.Empty)
        End Using
        Return file
    End Function

    ''' <summary>The points of the page darker than light grey, in millimetres from its top left corner.</summary>
    Private Shared Function Inked(ByVal page As PreviewPageInfo) As List(Of PointF)
        Dim image As New Bitmap(page.Image)
        Dim perMm As Single = image.Width / (page.PhysicalSize.Width * 0.254F)
        Dim points As New List(Of PointF)
        For y As Integer = 0 To image.Height - 1
            For x As Integer = 0 To image.Width - 1
                If image.GetPixel(x, y).GetBrightness < 0.75 Then points.Add(New PointF(x / perMm, y / perMm))
            Next
        Next
        Return points
    End Function

    <Fact>
    Public Sub LayoutSavedAsDatOpensAgainWhole()
        Dim editor As Editor = NewLayout()
        ' Two long texts take the data part past 32767 bytes.
        Assert.Empty(Entered(editor, 150, 10, 50, 20, New String("泳"c, 9000)))
        Assert.Empty(Entered(editor, 200, 10, 50, 20, New String("泳"c, 9000)))
        Dim file As String = Saved(editor)
        Dim opened As New Editor
        opened.Show()
        Using New Dialogs(file)
            Run(opened, "MenuItem4_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.Equal(5, Areas(opened).Length)
        Assert.Equal(Areas(editor), Areas(opened))
        Assert.Equal("キック 50m", Areas(opened)(2).st)
        editor.Close()
        opened.Close()
    End Sub

    <Fact>
    Public Sub RejectedEntriesGiveTheirMessages()
        Dim editor As Editor = NewLayout()
        Assert.Equal({"同じ矩形を描画できません"}, Entered(editor, 10, 10, 50, 20))
        Assert.Equal({"指定された用紙からあふれます"}, Entered(editor, 280, 10, 50, 20))
        Assert.Equal({"プリンタマージン以下には設定できません"}, Entered(editor, 10, -1, 50, 20))
        editor.TextBox9.Text = "0"
        Assert.Equal({"領域を指定してください。" & vbCrLf}, Entered(editor, 200, 10, 50, 20))
        Assert.Equal(3, Areas(editor).Length)
        editor.Close()
    End Sub

    <Fact>
    Public Sub ExportWritesTheAreasToTheNamedFile()
        Dim editor As Editor = NewLayout()
        Dim file As String = TempName(".csv")
        Using New Dialogs(file, DialogResult.OK)
            editor.Button11.PerformClick()
        End Using
        Dim lines() As String = IO.File.ReadAllLines(file, sjis)
        Assert.Equal(3, lines.Length)
        Assert.StartsWith("2,a,100,70,60,30,0,0,0,dash,キック 50m,", lines(2))
        editor.Close()
    End Sub

    <Fact>
    Public Sub PreviewDrawsTheLayout()
        Dim editor As Editor = NewLayout()
        Dim ink As List(Of PointF) = Nothing
        Using New Dialogs(New Action(Of Form)(Sub(preview)
                                                   Dim pages As PrintPreviewControl = CType(preview, PrintPreviewDialog).PrintPreviewControl
                                                   Run(pages, "GeneratePreview")
                                                   ink = Inked(CType(Field(pages, "page_infos"), PreviewPageInfo()).Single)
                                                   preview.Close()
                                               End Sub))
            Run(editor, "MenuItem7_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.Contains(ink, Function(p) Math.Abs(p.X - 70) < 1 And p.Y > 101 And p.Y < 129)
        Assert.Contains(ink, Function(p) Math.Abs(p.X - 10) < 1 And p.Y > 11 And p.Y < 29)
        editor.Close()
    End Sub

    <Fact>
    Public Sub TestPrintDrawsItsSquareThenItsTuningMovesTheMargin()
        Dim editor As Editor = NewLayout()
        Dim printer As PrintController = prin.PrintController
        Dim controller As New PreviewPrintController
        prin.PrintController = controller
        SaveSetting("pointPrint", "margin", "x", "5")
        Try
            Using dialogs As New Dialogs(New Action(Of Form)(Sub(window)
                                                                 Dim tuning As Form12 = window
                                                                 tuning.NumericUpDown1.Value = 3
                                                                 tuning.NumericUpDown2.Value = 2
                                                                 tuning.Button1.PerformClick()
                                                             End Sub))
                Run(editor, "MenuItem14_Click", Nothing, EventArgs.Empty)
                Assert.Equal({"位置合せ"}, dialogs.Seen)
            End Using
            Assert.Equal({"プリンタマージン以下には設定できません"}, Entered(editor, 1, 1, 50, 20))
            Assert.Equal({"8", "2"}, {editor.TextBox2.Text, editor.TextBox1.Text})
        Finally
            prin.PrintController = printer
            SaveSetting("pointPrint", "margin", "x", "0")
            SaveSetting("pointPrint", "tuning", "x", "0")
            SaveSetting("pointPrint", "tuning", "y", "0")
        End Try
        Dim ink As List(Of PointF) = Inked(controller.GetPreviewPageInfo.Single)
        Assert.NotEmpty(ink)
        Assert.All(ink, Sub(p) Assert.True(p.X < 11 And p.Y < 11))
        editor.Close()
    End Sub

    <Fact>
    Public Sub ClickedAreaIsRemovedAndNewClearsTheSheet()
        Dim editor As Editor = NewLayout()
        Dim second As Object = Areas(editor)(2)
        Click(editor, 1)
        Assert.Equal("水泳メニュー", editor.TextBox5.Text)
        editor.Button2.PerformClick()
        Assert.Equal(2, Areas(editor).Length)
        Assert.Equal(second, Areas(editor)(1))
        Click(editor, 1)
        Run(editor, "MenuItem6_Click", Nothing, EventArgs.Empty)
        Assert.Equal(1, Areas(editor).Length)
        Run(editor, "MenuItem10_Click", Nothing, EventArgs.Empty)
        Assert.Null(Areas(editor))
        editor.Close()
    End Sub

    <Fact>
    Public Sub PrinterAndPageSetupOpenTheirDialogs()
        Dim editor As Editor = NewLayout()
        Using dialogs As New Dialogs(DialogResult.Cancel, DialogResult.Cancel)
            Run(editor, "MenuItem15_Click", Nothing, EventArgs.Empty)
            Run(editor, "MenuItem16_Click", Nothing, EventArgs.Empty)
            Assert.Equal({"Print", "Page Setup"}, dialogs.Seen)
        End Using
        editor.Close()
    End Sub

    <Fact>
    Public Sub CsvFileGivesTheAreasUpToTheFirstRowWithoutASerial()
        Dim file As String = TempName(".csv")
        IO.File.WriteAllLines(file, {"0,0,0,210,297,0,,,0,,False,False,False,0,False,,False",
                                     "1,10,10,50,20,0.5,水泳メニュー,DejaVu Sans,11,標準,False,False,False,0,False,-1,True",
                                     "2,100,70,60,30,0.5,""プル """"100m"""", 板"",DejaVu Sans,11,標準,False,True,False,0,False,-1,True"}, sjis)
        Dim editor As New Editor
        editor.Show()
        Using New Dialogs(file)
            editor.Button9.PerformClick()
        End Using
        Assert.Equal(3, Areas(editor).Length)
        Assert.Equal("プル ""100m"", 板", Areas(editor)(2).st)
        Assert.True(Areas(editor)(2).vh)

        IO.File.WriteAllLines(file, {",0,0,210,297", "1,10,10,50,20,0.5,水泳メニュー,DejaVu Sans,11,標準,False,False,False,0,False,-1,True"}, sjis)
        editor = New Editor
        editor.Show()
        Using New Dialogs(file)
            editor.Button9.PerformClick()
        End Using
        Assert.Empty(Areas(editor))
    End Sub

    <Fact>
    Public Sub ExcelSheetGivesTheAreas()
        ' The .xls is read without a header row, the .xlsx with one.
        For Each file As String In {"layout.xls", "layout.xlsx"}
            Dim editor As New Editor
            editor.Show()
            Using New Dialogs(Path.Combine(Application.StartupPath, file))
                editor.Button10.PerformClick()
            End Using
            Assert.Equal(3, Areas(editor).Length)
            Assert.Equal("キック 50m", Areas(editor)(2).st)
            Assert.Equal("dash", Areas(editor)(2).lk)
            Assert.NotNull(editor.PictureBox1.Image)
            editor.Close()
        Next
        ' An .xls picked through csv読み込み's filter is read as a workbook too.
        Dim picked As New Editor
        picked.Show()
        Using New Dialogs(Path.Combine(Application.StartupPath, "layout.xls"))
            picked.Button9.PerformClick()
        End Using
        Assert.Equal("キック 50m", Areas(picked)(2).st)
    End Sub

    <Fact>
    Public Sub FastExportShowsTheAreasInExcel()
        Dim editor As Editor = NewLayout()
        editor.RadioButton22.Checked = True
        Assert.Empty(Entered(editor, 200, 10, 50, 20))
        Dim sheet As String = Shown(Sub() editor.Button12.PerformClick())
        Assert.Contains("2" & vbTab & "a" & vbTab & "100" & vbTab & "70" & vbTab & "60" & vbTab & "30", sheet)
        Assert.Contains("キック 50m", sheet)
        ' Column AD holds rc, as エクセル読み込み reads it back.
        Assert.EndsWith(vbTab & "0" & vbTab & "True" & vbTab, sheet.Split({vbCrLf}, StringSplitOptions.None)(3))
        editor.Close()
    End Sub

    <Fact>
    Public Sub ExcelOperationOpensForm3WhoseExportShowsItsRows()
        Dim editor As New Editor
        editor.Show()
        Dim sheet As String = Nothing
        Using New Dialogs(New Action(Of Form)(Sub(form3)
                                                   sheet = Shown(Sub() CType(form3, Form3).Button1.PerformClick())
                                                   form3.Close()
                                               End Sub))
            editor.Button5.PerformClick()
        End Using
        Assert.Contains(vbLf & vbTab & vbTab & "9999" & vbTab & "1" & vbCrLf, sheet)
        editor.Close()
    End Sub

    <Fact>
    Public Sub OtherButtonsOpenTheirDialogs()
        Dim editor As New Editor
        editor.Show()
        Dim database As String = TempName(".mdb")
        IO.File.WriteAllText(database, "")
        Using dialogs As New Dialogs(database, DialogResult.Cancel, DialogResult.Cancel, DialogResult.Cancel)
            editor.Button3.PerformClick()
            editor.Button6.PerformClick()
            editor.Button7.PerformClick()
            editor.Button8.PerformClick()
            Assert.Equal(4, dialogs.Seen.Count)
            Assert.Equal("Form3", dialogs.Seen(3))
        End Using
        Assert.Equal(database, editor.TextBox15.Text)
        editor.Close()
    End Sub

    <Fact>
    Public Sub AreaMayEndOnThePaperEdgeButNotPastIt()
        Dim editor As Editor = NewLayout()
        Assert.Empty(Entered(editor, 277, 160, 50, 20))
        Assert.Equal({"指定された用紙からあふれます"}, Entered(editor, 200, 160.5, 50, 20))
        editor.Close()
    End Sub

    <Fact>
    Public Sub PreviewAfterThePrinterDialogsOKShowsThePageAndPrintsNothing()
        Dim editor As Editor = NewLayout()
        Dim printer As PreviewPrintController = PrinterChosen(Sub() Run(editor, "MenuItem15_Click", Nothing, EventArgs.Empty))
        Dim pages As Integer
        Using New Dialogs(New Action(Of Form)(Sub(preview)
                                                   Dim control As PrintPreviewControl = CType(preview, PrintPreviewDialog).PrintPreviewControl
                                                   Run(control, "GeneratePreview")
                                                   pages = CType(Field(control, "page_infos"), Array).Length
                                                   preview.Close()
                                               End Sub))
            Run(editor, "MenuItem7_Click", Nothing, EventArgs.Empty)
        End Using
        prin.PrintController = New StandardPrintController
        Assert.Equal(1, pages)
        Assert.Empty(printer.GetPreviewPageInfo)
        editor.Close()
    End Sub

    <Fact>
    Public Sub HelpButtonHandsOverTheHelpFileAndTheGapBeforeItDoesNothing()
        Dim editor As New Editor
        editor.Show()
        Dim click = Sub(index As Integer) Run(editor, "ToolBar1_ButtonClick", editor.ToolBar1, New ToolBarButtonClickEventArgs(editor.ToolBar1.Buttons(index)))
        Assert.EndsWith("\help_d.chm", Browsed(Sub() click(12)).Single)
        Assert.Empty(Browsed(Sub() click(11)))
        editor.Close()
    End Sub

    <Fact>
    Public Sub DatHeaderCountsTheShiftJisBytesOfEachField()
        Dim editor As Editor = NewLayout()
        Dim header() As String = IO.File.ReadAllText(Saved(editor), sjis).Split(";"c)(0).Split(","c)
        Assert.Equal(3 * 31, header.Length)
        Assert.Equal("10", header(2 * 31 + 10))
        editor.Close()
    End Sub

    <Fact>
    Public Sub ExportedCsvReadsBackWholeAndSavesAndAClearedLayoutExportsNothing()
        Dim editor As Editor = NewLayout()
        Dim file As String = TempName(".csv")
        Using New Dialogs(file, DialogResult.OK)
            editor.Button11.PerformClick()
        End Using
        Dim opened As New Editor
        opened.Show()
        Using New Dialogs(file)
            opened.Button10.PerformClick()
        End Using
        Assert.Equal(Areas(editor), Areas(opened))
        Assert.True(IO.File.Exists(Saved(opened)))
        opened.Close()

        editor = NewLayout()
        Run(editor, "MenuItem10_Click", Nothing, EventArgs.Empty)
        Using dialogs As New Dialogs(TempName(".csv"), DialogResult.OK)
            editor.Button11.PerformClick()
            Assert.Empty(dialogs.Seen)
        End Using
        editor.Close()
    End Sub

    <Fact>
    Public Sub EntryTakesARadiusCorrectedAfterAMistakeAndTheFirstAreaIsPlainText()
        Dim editor As Editor = NewLayout()
        ' gr -1 marks an area that prints its own text, the first one entered as much as the next.
        Assert.Equal({"-1", "-1"}, {Areas(editor)(1).gr, Areas(editor)(2).gr})
        editor.TextBox7.Text = "5mm"
        Assert.Equal({"角Rに正しい数値を入力ください" & vbCrLf}, Entered(editor, 200, 10, 50, 20))
        Assert.Equal(3, Areas(editor).Length)
        editor.TextBox7.Text = "5"
        Assert.Empty(Entered(editor, 200, 10, 50, 20))
        Assert.Equal(5.0F, Areas(editor)(3).ra)
        editor.Close()
    End Sub

    <Fact>
    Public Sub ClickedMarkAreaShowsItsMarkAndKeepsIt()
        Dim editor As Editor = NewLayout()
        ' ◎マーク is gl 2, which prints the double circle.
        editor.RadioButton4.Checked = True
        Assert.Empty(Entered(editor, 200, 10, 20, 20))
        Assert.Equal(2, Areas(editor)(3).gl)
        Click(editor, 1)
        Click(editor, 3)
        Assert.True(editor.RadioButton4.Checked)
        Assert.Empty(Entered(editor, 200, 10, 20, 20))
        Assert.Equal(2, Areas(editor)(3).gl)
        editor.Close()
    End Sub

    <Fact>
    Public Sub RoundedFramesPreviewAndPrintKeepingTheirCornerMask()
        Dim editor As Editor = NewLayout()
        editor.TextBox11.Text = "0.5"
        For Each radius As String In {"5", "51010"}
            editor.TextBox7.Text = radius
            Assert.Empty(Entered(editor, If(radius = "5", 150, 200), 10, 60, 20))
        Next
        ' The preview draws its page once as a draft, then again as printed.
        Using New Dialogs(New Action(Of Form)(Sub(preview)
                                                   Dim pages As PrintPreviewControl = CType(preview, PrintPreviewDialog).PrintPreviewControl
                                                   Run(pages, "GeneratePreview")
                                                   pages.InvalidatePreview()
                                                   Run(pages, "GeneratePreview")
                                                   Assert.NotEmpty(Inked(CType(Field(pages, "page_infos"), PreviewPageInfo()).Single))
                                                   preview.Close()
                                               End Sub))
            Run(editor, "MenuItem7_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.Equal({5.0F, 51010.0F}, {Areas(editor)(3).ra, Areas(editor)(4).ra})
        editor.Close()
    End Sub
End Class
