' Manages a list of rectangular areas laid out on a sheet. rectAngs(0) is treated as the sheet,
' and each later entry is an area whose position, size and display attributes come from the form's
' controls. areaEnter validates the inputs and appends or overwrites an entry, areaDelete removes
' the selected one, and both redraw through drawRectang, which scales everything into PictureBox1
' and stores that scale in dispRaito. PictureBox1_MouseUp uses the stored scale to find the
' clicked area, loads it into the controls and sets rewriteFlg and currentIndex so the next enter
' or delete acts on it.
Imports System.IO
Imports filer.clsFileNameGet
Imports filer
Imports System.Drawing.Imaging
Partial Public Class Editor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True while an area picked by a click in PictureBox1 is being edited. areaEnter then
    ''' overwrites rectAngs(currentIndex) instead of appending and clears the flag, areaDelete
    ''' removes that entry, and drawRectang outlines it in red.
    ''' </summary>
    Public rewriteFlg As Boolean
    ''' <summary>
    ''' Position in rectAngs of the selected or most recently written area. It can be 0, the sheet
    ''' slot, which areaEnter never writes because it writes only when width and height are
    ''' positive.
    ''' </summary>
    Dim currentIndex As Short

    ''' <summary>
    ''' Holds the offsets wm and hm and the scale ra from calcGraphRaito, so a sheet coordinate v
    ''' maps to the pixel offset + v * ra. drawRectang refreshes it and the mouse hit test reuses
    ''' it, so clicks are matched against the last drawn layout.
    ''' </summary>
    Dim dispRaito As dispSubstance
    ''' <summary>
    ''' Bitmap loaded by getgraphicInfo and the rectangle that PictureBox2_Paint draws it into.
    ''' </summary>
    Dim img As Bitmap, imgRect As Rectangle
    ''' <summary>
    ''' Index of the last area hit by a click. A right-click resumes the search after it, and a left
    ''' click resets it to 0.
    ''' </summary>
    Dim leftData As Integer

    Friend WithEvents RadioButton21 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton13 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton14 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton16 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton17 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton18 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton19 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton20 As System.Windows.Forms.RadioButton

    Private Sub areaEnter()
        Dim idx As Short
        Dim split As Boolean
        Dim lineWidth As Single, leftpos As Single, radius As Single
        Dim wimg As Single, himg As Single, baseY As Single
        Dim ix As Short
        ' The printer margin is the registry "margin" value plus the "tuning" offset, both
        ' defaulting to 0; for example, margin x 5 and tuning x 2 give a minimum left position of
        ' 7.
        Dim marginX As Short = CShort(Val(GetSetting(regName, "margin", "x", 0)) + Val(GetSetting(regName, "tuning", "x", 0)))
        Dim marginY As Short = CShort(Val(GetSetting(regName, "margin", "y", 0)) + Val(GetSetting(regName, "tuning", "y", 0)))
        If (CSng(TextBox9.Text) = 0 Or CSng(TextBox10.Text) = 0) Then
            MessageBox.Show("領域を指定してください。" & vbCrLf, nicName)
            Exit Sub
        End If
        ' Ensures slot 0 exists, since rectAngs(0) is read below as the sheet for the overflow
        ' check.
        If rectAngs Is Nothing Then ReDim rectAngs(0)
        getAreadata(TextBox9.Text, TextBox10.Text)
        ' Each margin check snaps the offending position to the margin and stops, so the user must
        ' enter again with the corrected value; only the Y-only case does this without a message.
        If CSng(TextBox2.Text) < marginX And CSng(TextBox1.Text) < marginY Then
            MessageBox.Show("プリンタマージン以下には設定できません", nicName)
            TextBox2.Text = marginX
            TextBox1.Text = marginY
            Exit Sub
        End If
        If CSng(TextBox2.Text) < marginX Then
            MessageBox.Show("プリンタマージン以下には設定できません", nicName)
            TextBox2.Text = marginX
            Exit Sub
        End If
        If CSng(TextBox1.Text) < marginY Then
            TextBox1.Text = marginY
            Exit Sub
        End If
        ' When RadioButton1 is checked, a field name in TextBox6 is required; it is stored in .gr.
        If RadioButton1.Checked And TextBox6.Text = "" Then
            MessageBox.Show("アクセスのフィールド名を指定ください" & vbCrLf, nicName)
            Exit Sub
        End If

        split = False

        baseY = CSng(TextBox1.Text)
        leftpos = CSng(TextBox2.Text)
        wimg = CSng(TextBox4.Text)
        himg = CSng(TextBox3.Text)
        lineWidth = CSng(TextBox11.Text)

        ' An area with identical top, left, height and width is rejected only when appending;
        ' while rewriteFlg is set, the selected area may keep its own geometry.
        If rectAngs.Length > 1 Then
            For ix = 1 To rectAngs.Length - 1
                If baseY = rectAngs(ix).tp And leftpos = rectAngs(ix).le And _
                    himg = rectAngs(ix).he And wimg = rectAngs(ix).wi Then
                    If rewriteFlg = False Then
                        MessageBox.Show("同じ矩形を描画できません", nicName)
                        Exit Sub
                    End If
                End If
            Next
        End If
        ' Overflow is measured against rectAngs(0): with sheet height 297, top 290 and height 10
        ' give 300 > 297 and are refused.
        If baseY + himg > rectAngs(0).he Or leftpos + wimg > rectAngs(0).wi Then
            MessageBox.Show("指定された用紙からあふれます", nicName)
            Exit Sub
        End If
        ' A non-numeric radius exits here, before any entry is added or changed.
        Try
            radius = CSng(TextBox7.Text)
        Catch ex As Exception
            MessageBox.Show("角Rに正しい数値を入力ください" & vbCrLf, nicName)
            Exit Sub
        End Try

        ' In edit mode the selected slot is reused and the flag cleared, so a later areaEnter
        ' appends unless a click selects an area again.
        If rewriteFlg = True Then
            idx = currentIndex
            rewriteFlg = False
        Else
            ' Appending grows the array by one and uses the new last index; a zero width or height
            ' appends nothing and leaves idx at 0.
            If wimg > 0 And himg > 0 Then
                ReDim Preserve rectAngs(rectAngs.Length)
                idx = rectAngs.Length - 1
            End If
        End If

        currentIndex = idx
        If wimg > 0 And himg > 0 Then
            With rectAngs(currentIndex)
                ' .ix is the number drawn beside the rectangle and is set to the slot's index each
                ' time the entry is written.
                .ix = Math.Abs(idx)
                .af = ComboBox6.Text
                .tp = baseY : .le = leftpos
                .wi = wimg : .he = himg
                .lw = lineWidth : .lc = ComboBox2.SelectedIndex()
                .ra = radius
                .lk = ComboBox5.Text : .st = TextBox5.Text
                .fk = ComboBox3.Text : .fs = NumericUpDown1.Value : .fl = ComboBox4.Text
                .sc = ComboBox1.SelectedIndex
                .fc = RadioButton16.Checked : .id = RadioButton17.Checked : .iu = RadioButton15.Checked
                .ic = RadioButton18.Checked : .vh = RadioButton9.Checked : .nl = CheckBox1.Checked
                .gr = TextBox6.Text : .co = RadioButton12.Checked : .gc = CheckBox2.Checked
                .cg = CInt(TextBox8.Text) : .ci = CInt(TextBox12.Text)
                ' Layout buttons map to .gl as RadioButton5→0, 6→1, 4→2, 3→3 and 14→4; if none is
                ' checked, .gl keeps its previous value.
                If RadioButton5.Checked Then
                    .gl = 0
                ElseIf RadioButton6.Checked Then
                    .gl = 1
                ElseIf RadioButton3.Checked Then
                    .gl = 3
                ElseIf RadioButton4.Checked Then
                    .gl = 2
                ElseIf RadioButton14.Checked Then
                    .gl = 4
                End If
                .zi = RadioButton7.Checked
                .ex = RadioButton1.Checked
                If .ex Then .gr = TextBox6.Text
                .rc = RadioButton22.Checked : .ft = TextBox13.Text
                If split = True Then
                    split = False
                    currentIndex = currentIndex * -1
                End If
            End With
        End If
        ' Redraws after every accepted entry; rewriteFlg is already False here, so no area is
        ' drawn in red.
        drawRectang()
        ' With RadioButton10 checked, the position, size, field and text inputs are reset for the
        ' next area; otherwise they keep the last values.
        If RadioButton10.Checked Then
            TextBox1.Text = 0 : TextBox2.Text = 0  '領域指定の座標位置
            TextBox3.Text = "0" : TextBox4.Text = "0" '大きさ
            TextBox6.Text = "-1"
            TextBox5.Text = ""
            RadioButton5.Checked = True
            RadioButton21.Checked = True : TextBox13.Text = ""
        Else
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds PictureBox1's image from scratch: the sheet is drawn in blue, and each area is
    ''' drawn as an outline scaled by dispRaito with its .ix number at its top-left corner.
    ''' </summary>
    Public Sub drawRectang()
        Dim ix As Short, DrDy As Single, DrDx As Single
        Dim objGraphics As System.Drawing.Graphics

        ' The previous bitmap is disposed before replacing it, because each redraw creates a new
        ' one the size of the control.
        If PictureBox1.Image Is Nothing = False Then
            PictureBox1.Image.Dispose()
            PictureBox1.Image = Nothing
        End If

        ' A layout that loaded no areas leaves the sheet empty.
        If rectAngs Is Nothing OrElse rectAngs.Length = 0 Then Exit Sub
        ' The scale is recomputed on every draw, so resizing PictureBox1 changes it; MouseUp
        ' relies on the value stored here.
        dispRaito = calcGraphRaito(True, PictureBox1.Height, PictureBox1.Width, rectAngs(0).he, rectAngs(0).wi)
        Dim myPen As New Pen(Color.Blue, 1) '領域の設定
        Dim blackPen As New Pen(Color.Black, 1) '通常の画像描画
        Dim redPen As New Pen(Color.Red, 1) '選択中の画像描画
        Dim font As New Font("ＭＳ Ｐゴシック", 11)
        '一枚目の矩形を書く
        With PictureBox1
            Try
                .Image = New Bitmap(PictureBox1.Width, PictureBox1.Height)
                objGraphics = System.Drawing.Graphics.FromImage(.Image)
            Catch ex As Exception
                myPen.Dispose() : blackPen.Dispose() : redPen.Dispose() : font.Dispose()
                Exit Sub
            End Try
            ' Example: with wm 10, hm 5 and ra 2, an area at left 15 and top 20 sized 30×40 is
            ' drawn at pixel (40, 45) with size 60×80.
            objGraphics.DrawRectangle(myPen, dispRaito.wm + rectAngs(0).le * dispRaito.ra, _
                                      dispRaito.hm + rectAngs(0).tp * dispRaito.ra, _
                               rectAngs(0).wi * dispRaito.ra, rectAngs(0).he * dispRaito.ra)
            For ix = 1 To rectAngs.Length - 1
                DrDx = dispRaito.wm + rectAngs(ix).le * dispRaito.ra
                DrDy = dispRaito.hm + rectAngs(ix).tp * dispRaito.ra
                ' Only entries with a positive .ix get a number. In edit mode the selected entry
                ' is labelled and outlined in red; all others get blue text and black outlines.
                If rectAngs(ix).ix > 0 Then
                    If ix = currentIndex And rewriteFlg = True Then
                        objGraphics.DrawString(rectAngs(ix).ix.ToString, font, Brushes.Red, DrDx, DrDy)
                    Else
                        objGraphics.DrawString(rectAngs(ix).ix.ToString, font, Brushes.Blue, DrDx, DrDy)
                    End If
                End If
                If ix = currentIndex And rewriteFlg = True Then
                    objGraphics.DrawRectangle(redPen, dispRaito.wm + rectAngs(ix).le * dispRaito.ra, _
                                              dispRaito.hm + rectAngs(ix).tp * dispRaito.ra, _
                                       rectAngs(ix).wi * dispRaito.ra, rectAngs(ix).he * dispRaito.ra)
                Else
                    objGraphics.DrawRectangle(blackPen, dispRaito.wm + rectAngs(ix).le * dispRaito.ra, _
                                              dispRaito.hm + rectAngs(ix).tp * dispRaito.ra, _
                                       rectAngs(ix).wi * dispRaito.ra, rectAngs(ix).he * dispRaito.ra)
                End If
            Next

            ' Pens, font and Graphics are released, but the bitmap stays as PictureBox1.Image
            ' until the next redraw.
            myPen.Dispose()
            blackPen.Dispose()
            redPen.Dispose()
            font.Dispose()
            objGraphics.Dispose()
        End With
    End Sub
    ''' <summary>
    ''' Hit-tests the click against the areas in order and loads the first one containing the point
    ''' into the controls for editing.
    ''' </summary>
    Private Sub PictureBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        Dim idx As Short
        Dim x1 As Single, x2 As Single, y1 As Single, yr As Single, xr As Single

        ' A right-click keeps leftData, so repeated right-clicks on overlapping areas step to the
        ' next area under the pointer. Once no area remains after leftData, only a left click
        ' restarts the search from the first area.
        If e.Button = Windows.Forms.MouseButtons.Right Then
        Else
            leftData = 0
        End If
        If rectAngs Is Nothing Then Exit Sub
        For idx = leftData + 1 To rectAngs.Length - 1
            xr = dispRaito.wm + rectAngs(idx).le
            yr = dispRaito.hm + rectAngs(idx).tp * dispRaito.ra
            x1 = dispRaito.wm + rectAngs(idx).le * dispRaito.ra
            y1 = dispRaito.hm + (rectAngs(idx).tp + rectAngs(idx).he) * dispRaito.ra
            x2 = dispRaito.wm + (rectAngs(idx).le + rectAngs(idx).wi) * dispRaito.ra
            ' A hit must lie strictly between the left and right pixel edges and between the top
            ' and bottom edges, so a click exactly on an outline selects nothing.
            If x1 < e.X And yr < e.Y And x2 > e.X And y1 > e.Y Then
                currentIndex = idx
                leftData = currentIndex
                ' Setting rewriteFlg makes the next areaEnter overwrite this slot and areaDelete
                ' remove it.
                rewriteFlg = True
                ' TextBox9 and TextBox10 show the sheet size from rectAngs(0); the remaining
                ' controls come from the chosen area.
                TextBox9.Text = rectAngs(0).wi.ToString

                TextBox10.Text = rectAngs(0).he.ToString
                TextBox1.Text = rectAngs(idx).tp.ToString
                TextBox2.Text = rectAngs(idx).le.ToString
                TextBox4.Text = rectAngs(idx).wi.ToString
                TextBox3.Text = rectAngs(idx).he.ToString
                TextBox11.Text = rectAngs(idx).lw
                ComboBox2.SelectedIndex = rectAngs(idx).lc

                TextBox7.Text = rectAngs(idx).ra
                ComboBox5.Text = rectAngs(idx).lk
                TextBox5.Text = rectAngs(idx).st
                TextBox6.Text = rectAngs(idx).gr
                ComboBox3.Text = rectAngs(idx).fk
                NumericUpDown1.Value = rectAngs(idx).fs
                ComboBox4.Text = rectAngs(idx).fl
                ComboBox1.SelectedIndex = rectAngs(currentIndex).sc
                RadioButton19.Checked = True
                RadioButton16.Checked = rectAngs(idx).fc
                RadioButton15.Checked = rectAngs(idx).iu
                RadioButton20.Checked = True
                RadioButton17.Checked = rectAngs(idx).id
                RadioButton18.Checked = rectAngs(idx).ic

                ' Both RadioButton12 and RadioButton13 are set explicitly, so the pair reflects
                ' the stored flag.
                If rectAngs(idx).co = True Then
                    RadioButton12.Checked = True
                    RadioButton13.Checked = False
                Else
                    RadioButton12.Checked = False
                    RadioButton13.Checked = True
                End If

                ' For gl 2, 3 and 4 only the matching button is set; gl values outside 0 to 4
                ' leave the layout buttons unchanged.
                Select Case rectAngs(currentIndex).gl
                    Case 1
                        RadioButton6.Checked = True
                        RadioButton5.Checked = False
                    Case 0
                        RadioButton6.Checked = False
                        RadioButton5.Checked = True
                    Case 2
                        RadioButton4.Checked = True
                    Case 3
                        RadioButton3.Checked = True
                    Case 4
                        RadioButton14.Checked = True
                End Select
                ' zi overrides the layout choice by checking RadioButton7 and clearing
                ' RadioButton5 and RadioButton6.
                If rectAngs(currentIndex).zi = True Then
                    RadioButton7.Checked = True
                    RadioButton6.Checked = False
                    RadioButton5.Checked = False
                Else
                End If
                If rectAngs(currentIndex).vh = True Then
                    RadioButton8.Checked = False
                    RadioButton9.Checked = True
                Else
                    RadioButton8.Checked = True
                    RadioButton9.Checked = False
                End If
                TextBox5.Text = rectAngs(idx).st
                ' TextBox5 is editable only for gl 0, 2 and 3, matching the RadioButton5 and
                ' RadioButton6 handlers that enable and disable it.
                If rectAngs(idx).gl = 0 Then
                    TextBox5.Enabled = True
                ElseIf rectAngs(idx).gl = 2 Then
                    TextBox5.Enabled = True
                ElseIf rectAngs(idx).gl = 3 Then
                    TextBox5.Enabled = True
                Else
                    TextBox5.Enabled = False
                End If
                RadioButton22.Checked = rectAngs(idx).rc

                If rectAngs(idx).ex = True Then
                    RadioButton1.Checked = True
                Else
                    RadioButton2.Checked = True
                End If

                TextBox13.Text = rectAngs(idx).ft

                ' Redraws so the chosen area turns red; exiting here stops the search at the first
                ' hit.
                Call drawRectang()
                Exit Sub
            Else
                ' Each area passed without a hit clears edit mode and redraws, so a click that
                ' hits nothing leaves no area selected.
                rewriteFlg = False
                If RadioButton10.Checked Then
                    TextBox5.Text = ""
                    RadioButton5.Checked = True
                Else
                End If
            End If
            Call drawRectang()
        Next
        If RadioButton10.Checked Then
            TextBox5.Text = ""
            RadioButton5.Checked = True
        Else
        End If
        ' After a miss, the sheet size is shown again in TextBox9 and TextBox10.
        TextBox9.Text = rectAngs(0).wi.ToString
        TextBox10.Text = rectAngs(0).he.ToString
    End Sub
    ''' <summary>
    ''' Removes the area selected for editing and clears the inputs; without a selection it only
    ''' redraws and clears.
    ''' </summary>
    Private Sub areaDelete()
        Dim del As Short, cur As Short
        If rectAngs Is Nothing Then Exit Sub
        If rewriteFlg = True Then
            rewriteFlg = False
            ' Removing the last entry just shrinks the array; otherwise the later entries shift
            ' down one place first. Example: with the sheet plus four areas and currentIndex 2,
            ' slots 3 and 4 move to 2 and 3 and the array shrinks to four slots. Slot 0 is never
            ' moved.
            If currentIndex = rectAngs.Length - 1 Then  '末尾のデータを編集中
                ReDim Preserve rectAngs(rectAngs.Length - 2)
            Else
                cur = 1
                For del = 1 To rectAngs.Length - 1
                    If Not del = currentIndex Then
                        rectAngs(cur) = rectAngs(del)
                        cur = cur + 1
                    End If
                Next
                ' Entries keep their stored .ix values, so the drawn numbers are not renumbered
                ' after a removal.
                ReDim Preserve rectAngs(rectAngs.Length - 2)
            End If
        End If
        Call drawRectang()
        TextBox1.Text = 0 : TextBox2.Text = 0  '領域指定の座標位置
        TextBox3.Text = "0" : TextBox4.Text = "0" '大きさ
        TextBox6.Text = "-1" : TextBox5.Text = ""
        RadioButton5.Checked = True
    End Sub
    '***************************************************************************
    '*  解説  : このアセンブリの実行ファイル(.exe)のあるフォルダへのパスを返します
    '***************************************************************************
    Public Shared Function GetAppPath() As String
        ' Assembly.Location is the full path of the loaded assembly file, and GetDirectoryName
        ' strips the file name.
        Dim path As String

        'このアセンブリのあるフォルダのパスの取得
        path = System.IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location)
        '末尾にバックスラッシュを追加して返す
        Return path & "\"
    End Function
    ''' <summary>
    ''' Loads the image into the img field, which PictureBox2_Paint draws, and returns its width and
    ''' height in pixels. A Bitmap built from a file keeps that file open until the Bitmap is
    ''' disposed.
    ''' </summary>
    Private Function getgraphicInfo(ByVal fileName As String) As graphicInfo
        img = New Bitmap(fileName)
        getgraphicInfo.wi = img.Width
        getgraphicInfo.he = img.Height

    End Function
    Private Sub getGraphic(ByVal fileName As String)
        ' AutoSize makes PictureBox2 take the size of the loaded image.
        PictureBox2.SizeMode = PictureBoxSizeMode.AutoSize
        PictureBox2.Image = Image.FromFile(fileName)
    End Sub
    Private Sub PictureBox2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox2.Paint
        ' Millimetre units mean imgRect is read in millimetres rather than pixels; nothing is
        ' drawn until getgraphicInfo has set img.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        If img Is Nothing = False Then
            e.Graphics.DrawImage(img, imgRect)
        End If
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim D1 As Date = "06/06/01"
        Dim result As String
        Dim D2 As Date = "06/12/24"

        If D1 = D2 Then
            result = "OK"
        End If
    End Sub
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click

    End Sub
    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        ' Selecting RadioButton6 (layout code 1) disables the text that areaEnter stores in .st.
        If RadioButton6.Checked Then
            TextBox5.Enabled = False
        End If
    End Sub
    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub
    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        ' Selecting RadioButton5 (layout code 0) re-enables TextBox5.
        If RadioButton5.Checked Then
            TextBox5.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Only mode "read" assigns a result, taken from openFile; any other mode returns Nothing.
    ''' </summary>
    Private Function fileOperate(ByVal mode As String, ByVal ex As ArrayList, ByVal fileName As String, ByVal regName As String) As String
        Select Case mode
            Case "write"
            Case "read"
                fileOperate = openFile(ex, fileName, regName)
        End Select
    End Function
    Private Function openFile(ByVal ex As ArrayList, ByVal fileName As String, ByVal regName As String) As String
        Dim items As String, idx As Short, folder As String
        Dim OpenFileDialog As New OpenFileDialog()
        Dim indexFix As New filer.IndexClass
        Dim choice As String
        Dim cfn As clsFileOperate

        cfn = New clsFileOperate
        '[ファイルの場所]を表示するフォルダを指定する
        choice = GetSetting(regName, "read", "inputName", "")
        If choice = "" Then
            OpenFileDialog.InitialDirectory = _
          FolderName(7, AddressOf indexFix.IndexFld)
        Else
            OpenFileDialog.InitialDirectory = choice
        End If


        ' The filter is the ex items joined by "|", so each item must already be a
        ' "description|pattern" pair; {"Text|*.txt", "All|*.*"} gives "Text|*.txt|All|*.*". An
        ' empty list throws at Item(0).
        items = ex.Item(0)
        If ex.Count > 1 Then
            For idx = 1 To ex.Count - 1
                items += "|" & ex.Item(idx)
            Next
        End If
        OpenFileDialog.Filter = items

        '[ファイルの種類]ではじめに選択されるものを指定する
        OpenFileDialog.FilterIndex = 1
        ' RestoreDirectory puts the process's current directory back after the dialog closes.
        OpenFileDialog.RestoreDirectory = True
        OpenFileDialog.FileName = fileName
        'ダイアログボックスを表示する
        If OpenFileDialog.ShowDialog() = DialogResult.OK Then
            openFile = OpenFileDialog.FileName
            folder = Path.GetDirectoryName(openFile)
            SaveSetting(regName, "read", "inputName", folder)
        End If

    End Function
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        fileSave()
    End Sub
End Class
