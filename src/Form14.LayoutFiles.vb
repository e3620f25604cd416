' Draws postal-code digits or their outline boxes on a print page, maps small color indexes to
' colors and brushes, and computes the scale and offsets that fit a graph into a picture area.
' fileOpen gets a .dat path through fileOperate, openFile and FolderName. The open dialog
' remembers its last folder in the user settings. The file text is parsed into the shared rectAngs
' array, 31 fields per record. searchNewbox then walks that array by matching cg values. The
' button and menu handlers open page setup, a test print, a database dialog and the sheet save.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms.PrintPreviewDialog
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class Form14
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Placed by Form14_Resize along the bottom of the form, below DataGridView1 and with the same
    ''' width.
    ''' </summary>
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Nothing is drawn unless writeFlg is True. The shared rectFlg chooses between two modes: the
    ''' seven characters of printingText at 20 points, or seven empty boxes. e is late bound, so it
    ''' only needs a Graphics property. In digit mode x and y are written back to the caller: x ends
    ''' past the last digit, for example startX 10 gives 10 + 3×7 + 4×6.8 = 58.2. Box mode leaves x
    ''' and y untouched.
    ''' </summary>
    Private Sub printZip(writeFlg As Boolean, e As Object, ByRef x As Single, ByRef y As Single, startX As Single, startY As Single)
        '郵便番号関連の描画
        Dim digit As String
        Dim zipFont As System.Drawing.Font
        Dim zip As Int16
        Dim myPen As Pen
        Dim setX As Single
        Dim i As Int16
        If writeFlg = False Then Exit Sub
        If rectFlg = True Then
            '大きさの異なる描画Item
            zipFont = New Font("ＭＳ Ｐゴシック", 20, FontStyle.Regular)
            x = startX
            y = startY
            digit = ""
            ' This overwrites the shared printingText, so the caller also sees the text without
            ' hyphens. For example "123-4567" becomes "1234567" and passes the length test.
            printingText = printingText.Replace("-", "")
            ' Any other length shows the message and draws nothing, but x and y have already been
            ' reset to startX and startY.
            If printingText.Length <> 7 Then
                MsgBox("指定の列が郵便番号ではありません" + vbCrLf + vbCrLf + "　エクセルデータを確認ください", , "nicName")
                zipFont.Dispose()
                Exit Sub
            End If
            For zip = 0 To 6
                digit = printingText.Substring(zip, 1)
                ' Each digit is drawn one unit below startY.
                e.Graphics.DrawString(digit, zipFont, Brushes.Black, x, y + 1)
                ' The first three digits advance 7 units and the last four advance 6.8 units.
                Select Case zip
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
            zipFont.Dispose()
        Else
            ' setX holds the horizontal position of each box. The first box is drawn before the
            ' loop, so seven boxes result.
            setX = startX
            ' Index 10 gives purple. The 0.3 pen width is in the Graphics page units.
            myPen = New Pen(intIntocolor(10), 0.3)
            e.Graphics.DrawRectangle(myPen, setX, startY, 6, 8)
            ' The six steps after the first box are 7, 7, 7.5, 6.8, 6.8 and 6.8. With startX 0 the
            ' boxes start at 0, 7, 14, 21.5, 28.3, 35.1 and 41.9, each 6 wide and 8 high.
            For i = 0 To 5
                Select Case i
                    Case 0
                        setX = setX + 7
                    Case 1
                        setX = setX + 7
                    Case 2
                        setX = setX + 7.5
                    Case 3
                        setX = setX + 6.8
                    Case 4
                        setX = setX + 6.8
                    Case 5
                        setX = setX + 6.8
                    Case 6
                        setX = setX + 6.8
                End Select
                e.Graphics.DrawRectangle(myPen, setX, startY, 6, 8)
            Next
            myPen.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Only 0 to 3 and 10 have their own colors; every other index, negative ones included, falls
    ''' to yellow.
    ''' </summary>
    Private Function intIntocolor(colorInd As Integer) As System.Drawing.Color
        Select Case colorInd
            Case 0
                intIntocolor = Color.Black
            Case 1
                intIntocolor = Color.Red
            Case 2
                intIntocolor = Color.Green
            Case 3
                intIntocolor = Color.Blue
            Case 10
                intIntocolor = Color.Purple
            Case Else
                intIntocolor = Color.Yellow
        End Select
    End Function

    ''' <summary>
    ''' Uses the same index mapping as intIntocolor. The brushes come from the shared Brushes class,
    ''' so callers must not dispose them.
    ''' </summary>
    Private Function intIntobrush(colorInd As Integer) As System.Drawing.Brush
        Select Case colorInd
            Case 0
                intIntobrush = Brushes.Black
            Case 1
                intIntobrush = Brushes.Red
            Case 2
                intIntobrush = Brushes.Green
            Case 3
                intIntobrush = Brushes.Blue
            Case 10
                intIntobrush = Brushes.Purple
            Case Else
                intIntobrush = Brushes.Yellow
        End Select
    End Function

    ''' <summary>
    ''' Returns the next index after currrentInd whose cg equals its own. If there is none, it
    ''' returns -currrentInd (for example 3 gives -3), also when currrentInd is the last index. It
    ''' returns 0 when currrentInd is 0 and nothing matches.
    ''' </summary>
    Private Function searchNewbox(currrentInd As Integer) As Integer
        'オリジナル配列検索関数
        Dim startInd As Integer
        Dim upCount As Integer
        Dim downind As Integer
        startInd = currrentInd
        searchNewbox = 0
        ' rectAngs must already be filled, because its Length is read without a Nothing check.
        If currrentInd = rectAngs.Length - 1 Then
            searchNewbox = currrentInd * -1
            Exit Function
        End If

        upCount = currrentInd + 1
        ' The scan goes forward only and the first match wins. With cg values A, B, A, index 0
        ' returns 2, and index 1 finds nothing and returns -1.
        For downind = upCount To rectAngs.Length - 1
            If rectAngs(currrentInd).cg = rectAngs(downind).cg Then
                searchNewbox = downind
                Exit For
            End If
        Next
        ' 0 can act as the no-match marker because any real match is greater than currrentInd,
        ' which is at least 0.
        If searchNewbox = 0 And startInd > 0 Then
            '最後にに行き着いた場合
            searchNewbox = startInd * -1
        End If

    End Function


    ''' <summary>
    ''' Returns the folder of the running assembly with a trailing backslash, ready for a file name
    ''' to be appended.
    ''' </summary>
    Private Function GetAppPath() As String
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\"
    End Function

    ''' <summary>
    ''' Returns a dispSubstance. ra is the scale that fits the graph inside the picture. wm and hm
    ''' are the left and top offsets that center it along the unfilled direction. With marginFlg the
    ''' usable area shrinks by bottomLine + margin = 3 + 7 = 10 in each dimension.
    ''' </summary>
    Public Function calcGraphRaito(marginFlg As Boolean, picHeight As Integer, picWidth As Integer, graphHeight As Integer, graphWidth As Integer) As dispSubstance
        '原点座標、描画倍率を設定
        Dim lrFlg As Boolean
        Dim margin As Int16
        Dim midashi As Int16
        Dim bottomLine As Int16
        Dim areaRatio As Single
        Dim graphRatio As Single

        ' lrFlg is set to True right here, so the margin branch below runs whenever marginFlg is
        ' True.
        lrFlg = True

        If marginFlg = False Then
            midashi = 0 '上部
            bottomLine = 0 '下部
            margin = 0
        End If

        If marginFlg = True Then
            'left, right
            If lrFlg = True Then
                midashi = 2
                bottomLine = 5 - midashi
                margin = 5 + midashi
            End If
        End If
        ' areaRatio is the aspect ratio of the usable area. Example: pic 110 x 210 gives 100 / 200 = 0.5.
        areaRatio = (picHeight - bottomLine - margin) / (picWidth - bottomLine - margin)


        graphRatio = graphHeight / graphWidth
        ' A graph that is wider in proportion than the area is limited by width. Example: area 110
        ' x 210 (ratio 0.5) with graph 50 x 200 (ratio 0.25) gives ra 200 / 200 = 1, wm 3 and hm
        ' (110 - 50) / 2 - 2 = 28.
        If graphRatio <= areaRatio Then
            calcGraphRaito.ra = (picWidth - bottomLine - margin) / graphWidth
            calcGraphRaito.wm = bottomLine
            calcGraphRaito.hm = (picHeight - (graphHeight * calcGraphRaito.ra)) / 2 - midashi
        Else
            calcGraphRaito.ra = (picHeight - bottomLine - margin) / graphHeight
            calcGraphRaito.wm = (picWidth - (graphWidth * calcGraphRaito.ra)) / 2 - midashi
            calcGraphRaito.hm = bottomLine
        End If
    End Function

    ''' <summary>
    ''' Only "read" sets the result. Any other mode returns Nothing, which VB string comparison
    ''' treats as equal to "".
    ''' </summary>
    Private Function fileOperate(mode As String, ex As ArrayList, fileName As String, regName As String) As String
        Select Case mode
            Case "write"
            Case "read"
                fileOperate = openFile(ex, fileName, regName)
        End Select
    End Function

    ''' <summary>
    ''' Each entry of ex is one "description|pattern" pair, joined with "|" into the filter, so ex
    ''' needs at least one entry. regName is the settings application name under which the last
    ''' folder is kept.
    ''' </summary>
    Private Function openFile(ex As ArrayList, fileName As String, regName As String) As String
        '色々なformatの読み込み

        Dim ofdlg As OpenFileDialog
        Dim idxCls As filer.IndexClass
        Dim aInd As Int16
        Dim intName As String
        Dim fString As String

        ofdlg = New System.Windows.Forms.OpenFileDialog()
        idxCls = New filer.IndexClass
        '初期フォルダを指定する
        '(デフォルトでDesktop)
        intName = GetSetting(regName, "read", "inputName", "")
        ' With no saved folder the dialog starts at the desktop folder that filer resolves.
        If intName = "" Then
            ofdlg.InitialDirectory = FolderName(filer.folderName.desktop, AddressOf idxCls.IndexFld)
        Else
            ofdlg.InitialDirectory = intName
        End If
        fString = ex(0)
        If ex.Count > 1 Then
            For aInd = 1 To ex.Count - 1
                fString += "|" + ex(aInd)
            Next
        End If
        '[ファイルの種類]ではじめに選択されるものを指定する()
        ofdlg.Filter = fString
        ofdlg.FilterIndex = 1
        '[ファイル名]テキストボックスで該当ファイルを表示する

        'ダイアログボックスを閉じる前に現在のフォルダを保存する
        ofdlg.RestoreDirectory = True
        ofdlg.FileName = fileName

        'ダイアログの表示()
        If ofdlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Only an OK result saves the chosen folder for the next call.
            SaveSetting(regName, "read", "inputName", System.IO.Path.GetDirectoryName(ofdlg.FileName))
        End If
        ' The name is returned whatever the dialog result. On Cancel it is still the fileName
        ' argument, so fileOpen's empty argument comes back empty and it stops.
        openFile = ofdlg.FileName
    End Function

    Private Function FolderName(c As Integer, IndexMethod As filer.FolderDelegate) As String
        ' The delegate turns the folder index into a path, and a backslash is appended.
        FolderName = IndexMethod.Invoke(c) + "\"
    End Function

    ''' <summary>
    ''' getName skips the dialog when it is not empty. rectAngs is cleared first, so a cancelled
    ''' dialog leaves it Nothing.
    ''' </summary>
    Private Sub fileOpen(getName As String)
        Dim bi As Integer
        Dim nextPos As Integer
        Dim paramText As String
        Dim defInd As Int16
        Dim vals() As String
        Dim sval As String
        Dim vety As Integer
        Dim sele As Integer
        Dim vtxt As String
        Dim openName As String
        Dim btCls As clsBinary
        Dim arrLen As Integer
        Dim endPos As Int16
        Dim byteLen As Integer
        Dim fname As String

        btCls = New clsBinary()
        rectAngs = Nothing
        If getName = "" Then
            Dim ex As ArrayList

            ex = New ArrayList
            ex.Add("データfiles (*.dat)|*.dat")
            fname = fileOperate("read", ex, "", "openbinary")
            If fname = "" Then Exit Sub
        Else
            fname = getName
        End If

        ' The text must contain a ";". Before it is a comma-separated list of field lengths, after
        ' it the field data; with no ";", defInd is -1 and Substring(0, -1) throws.
        paramText = btCls.binaryAcccess(True, "", fname)
        defInd = paramText.IndexOf(";")
        vtxt = paramText.Substring(defInd + 1)
        sval = paramText.Substring(0, defInd)
        vals = sval.Split(",")
        ' Each header entry is the length of one field. sele cycles through 0 to 30, so 31 entries
        ' fill one record, vety is the record index and nextPos is the running read position in
        ' vtxt.
        For bi = 0 To vals.Length - 1
            If rectAngs Is Nothing Then
                ReDim rectAngs(0)
            Else
                ' The array grows by one element only when a new record starts.
                If sele = 0 Then
                    ReDim Preserve rectAngs(rectAngs.Length)
                End If
            End If
            If sele = 0 Then
                arrLen = Val(vals(bi))
                ' The end-of-data check runs only at record boundaries. The array is cut back to
                ' the vety completed records. For example, after two records it keeps indexes 0
                ' and 1, and with none it becomes empty.
                If btCls.s_MidB(vtxt, nextPos, arrLen) = "" Then
                    '読み込むデータが無い場合の後処理
                    ReDim Preserve rectAngs(vety - 1)
                    Exit Sub
                End If
                ' Fields are assigned as read and rely on implicit conversion to the field types.
                ' lc and lk are converted explicitly with CSng.
                rectAngs(vety).ix = btCls.s_MidB(vtxt, nextPos, arrLen)
                ' A header entry that Val cannot read gives 0, so that field is empty and nextPos
                ' does not move.
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 1 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).af = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 2 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).tp = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 3 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).le = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 4 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).wi = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 5 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).he = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 6 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).lw = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 7 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).lc = CSng(btCls.s_MidB(vtxt, nextPos, arrLen))
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 8 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).ra = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 9 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).lk = CSng(btCls.s_MidB(vtxt, nextPos, arrLen))
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 10 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).st = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 11 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).fk = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 12 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).fs = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 13 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).fl = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 14 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).sc = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 15 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).fc = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 16 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).id = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 17 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).iu = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 18 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).ic = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 19 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).vh = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 20 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).nl = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 21 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).zi = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 22 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).gl = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 23 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).ex = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 24 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).gr = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 25 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).co = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 26 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).gc = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 27 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).cg = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 28 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).ci = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 29 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).rc = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
            ElseIf sele = 30 Then
                arrLen = Val(vals(bi))
                rectAngs(vety).ft = btCls.s_MidB(vtxt, nextPos, arrLen)
                nextPos = nextPos + Val(vals(bi))
                '例外的な処理　データを連結するため
                sele = -1
                vety = vety + 1
            End If
            sele = sele + 1
        Next
    End Sub

    Private Sub TextBox2_TextChanged(sender As System.Object, e As System.EventArgs)


    End Sub

    Private Sub Form14_Resize(sender As Object, e As System.EventArgs)
        ' On an 800 x 600 form the grid is 760 x 300 at (12, 110), TextBox4 sits at top 450 and
        ' Label6 at 430.
        DataGridView1.SetBounds(12, 110, Me.Width - 40, Me.Height - 300)
        TextBox4.Width = Me.Width - 40
        TextBox4.Left = DataGridView1.Left
        TextBox4.Top = Me.Height - 150
        Label6.Top = TextBox4.Top - 20
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' The dialog edits the page settings of prin in place, so an OK result needs no further
    ''' handling.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs)
        Dim pdl As PageSetupDialog

        'PageSetupDialogの新しいインスタンスを生成する
        pdl = New PageSetupDialog()

        '作成する文書に関連付けられたPageSettingsを設定する
        pdl.Document = prin
        'ダイアログを表示する
        If pdl.ShowDialog() = DialogResult.OK Then

        End If
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs)
        testPrint()
    End Sub

    ''' <summary>
    ''' Printload is called with an empty string and True before Form2 is shown modally. Form2 is
    ''' disposed once it closes.
    ''' </summary>
    Private Sub testPrint()
        Dim lCls As clsPrint
        Dim shC As String
        Dim fm As Form2

        shC = ""
        lCls = New clsPrint
        lCls.Printload(shC, True)
        fm = New Form2
        ' Repaints this form before the modal dialog takes the message loop.
        Me.Refresh()
        fm.ShowDialog(Me)
        fm.Dispose()
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs)
        Dim frm As New dbFiles
        Me.Refresh()
        frm.ShowDialog(Me)
    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs)
        '何もしてない
        Dim nanimo As Integer
        nanimo = 122

    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As System.Object, e As System.EventArgs)
    End Sub

    Private Sub ファイルFToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ファイルFToolStripMenuItem.Click

    End Sub

    Private Sub シートを保存SToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles シートを保存SToolStripMenuItem.Click
        ' The save work is done in dataSave.
        dataSave()

    End Sub

End Class
