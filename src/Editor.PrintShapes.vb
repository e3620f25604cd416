' Draws the printed shapes for a page: postal-code digits or their guide boxes, and framed areas
' with optional rounded corners and dash styles, plus the table that maps colour indexes to
' colours. Both print routines read the shared rectFlg switch: when it is set, real content is
' drawn; when it is clear, thin purple guide outlines are drawn instead. printZip reads and
' rewrites the shared printingText. printDraw reads one rectAngs entry, and getAreadata fills
' entry 0 from the area size and TextBox15.
Imports System.Drawing.Printing

Partial Public Class Editor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used only as the caption of the message box that printZip shows when the value is not a
    ''' postal code.
    ''' </summary>
    Private Const nicName As String = "ポイントプリント"

    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox

#Region "プリント処理──郵便番号"
    ''' <summary>
    ''' x and y are ByRef and are reset to startX and startY. In text mode they are advanced, so the
    ''' caller gets back the position after the last digit. In box mode they stay at the start
    ''' point.
    ''' </summary>
    Private Sub printZip(ByVal writeFlg As Boolean, ByVal e As PrintPageEventArgs, ByRef x As Single, ByRef y As Single, ByVal startX As Single, ByVal startY As Single)
        If Not writeFlg Then Exit Sub

        If rectFlg Then
            Dim f = New Font("ＭＳ Ｐゴシック", 20, FontStyle.Regular) '文字サイズ
            x = startX
            y = startY
            Dim drawTX As String = ""
            ' This rewrites the shared printingText itself, so the hyphen is gone for any later
            ' use; "123-4567" becomes "1234567".
            printingText = printingText.Replace("-", "")
            ' After the hyphen is removed, exactly seven characters are required. Otherwise a
            ' message is shown, the font is released and nothing is drawn, though x and y have
            ' already been reset.
            If Not printingText.Length = 7 Then
                MsgBox("指定の列が郵便番号ではありません" & vbCrLf & vbCrLf & "　エクセルデータを確認ください", , nicName)
                f.Dispose()
                Exit Sub
            End If
            For i As Short = 0 To 6
                drawTX = printingText.Substring(i, 1)
                e.Graphics.DrawString(drawTX, f, Brushes.Black, x, y + 1)

                ' The first three characters advance by 7 and the rest by 6.8. The digits start at
                ' offsets 0, 7, 14, 21, 27.8, 34.6 and 41.4 from startX.
                Select Case i
                    Case 0, 1, 2
                        x = x + 7
                    Case 3, 4, 5, 6
                        x = x + 6.8
                End Select
            Next
            f.Dispose()

        Else

            ' In guide mode, seven 6×8 boxes are drawn with a 0.3-wide purple pen (index 10).
            Dim drawX = startX   'x軸開始点
            Dim rectangleObj = New Pen(intIntocolor(10), 0.3)

            e.Graphics.DrawRectangle(rectangleObj, drawX, startY, 6, 8)

            ' Boxes land at offsets 0, 7, 14, 21.5, 28.3, 35.1 and 41.9. The extra 0.5 after the
            ' third box sets the 3+4 groups apart; text mode has no such gap.
            For k As Short = 0 To 5
                Select Case k
                    Case 0, 1
                        drawX = drawX + 7
                    Case 2
                        drawX = drawX + 7.5
                    Case Else
                        drawX = drawX + 6.8
                End Select
                e.Graphics.DrawRectangle(rectangleObj, drawX, startY, 6, 8)

            Next
            rectangleObj.Dispose()

        End If
    End Sub
#End Region

#Region "プリント処理──罫線"
    ''' <summary>
    ''' Draws the frame of rectAngs(i) as a box of size limitWidth by limitBottom whose top-left
    ''' corner is at startX, startY. Its colour, width, dash kind and corner radius all come from
    ''' that entry.
    ''' </summary>
    Private Sub printDraw(ByVal writeFlg As Boolean, ByVal i As Integer, ByVal e As PrintPageEventArgs, ByVal startX As Single, ByVal startY As Single, ByVal limitWidth As Single, ByVal limitBottom As Single)
        If Not writeFlg Then Exit Sub

        Dim arcpoint As Single
        Dim ArcAngs As String

        'penオブジェクトを生成して外枠を描く。
        Dim rectangleObj = New Pen(intIntocolor(rectAngs(i).sc), rectAngs(i).lw)
        '点線対応
        Select Case rectAngs(i).lk
            ' An lk value not listed here keeps the pen's default solid style.
            Case "solid"
                rectangleObj.DashStyle = Drawing2D.DashStyle.Solid        '実線
            Case "dash"
                rectangleObj.DashStyle = Drawing2D.DashStyle.Dash            '破線
            Case "dot"
                rectangleObj.DashStyle = Drawing2D.DashStyle.Dot        '点線
            Case "dashdot"
                rectangleObj.DashStyle = Drawing2D.DashStyle.DashDot           '一点鎖線
            Case "dashdotdot"
                rectangleObj.DashStyle = Drawing2D.DashStyle.DashDotDot    '二点鎖線
        End Select

        ' ra packs the corner radius and a four-digit corner mask. With more than four digits, the
        ' last four are the mask and the rest is the radius, e.g. 51010 gives radius 5 and mask
        ' "1010". A shorter ra is the radius alone, with all four corners rounded.
        If rectAngs(i).ra.ToString.Length > 4 Then
            'ArcAngsに４ケタ目以降の数字ある時。
            arcpoint = CInt(rectAngs(i).ra.ToString.Substring(0, rectAngs(i).ra.ToString.Length - 4))
            ArcAngs = rectAngs(i).ra.ToString.Substring(rectAngs(i).ra.ToString.Length - 4)
        Else
            arcpoint = rectAngs(i).ra
            ArcAngs = "1111"
        End If

        '罫線処理
        If rectAngs(i).lw > 0 Then

            ' Corners are rounded only when the radius is positive and the box is at least as wide
            ' as it is tall. Otherwise the whole box goes to printoptimizeRectangle.
            If arcpoint > 0 And limitWidth >= limitBottom Then
                'arcpoint が高さの半分よりおおきかったら
                If arcpoint > limitBottom / 2 Then
                    ' The radius is capped at half the height so the top and bottom arcs cannot
                    ' overlap; with a height of 10 and a radius of 8, the radius becomes 5.
                    arcpoint = limitBottom / 2
                End If

                ' Each straight edge is shortened by the radius at both ends, which leaves room
                ' for the corner arcs.
                printoptimizeLine(rectangleObj, e, startX + arcpoint, startY, startX + limitWidth - arcpoint, startY)
                printoptimizeLine(rectangleObj, e, startX + limitWidth, startY + arcpoint, startX + limitWidth, startY + limitBottom - arcpoint)
                printoptimizeLine(rectangleObj, e, startX + arcpoint, startY + limitBottom, startX + limitWidth - arcpoint, startY + limitBottom)
                printoptimizeLine(rectangleObj, e, startX, startY + arcpoint, startX, startY + limitBottom - arcpoint)

                ' The mask digits are read in order as top-left (180°), top-right (270°),
                ' bottom-right (0°) and bottom-left (90°). Each arc is drawn in a square of side
                ' twice the radius set into that corner.
                If CDbl(ArcAngs.Substring(0, 1)) = 1 Then
                    e.Graphics.DrawArc(rectangleObj, startX, startY, arcpoint * 2, arcpoint * 2, 180, 90)
                End If
                If CDbl(ArcAngs.Substring(1, 1)) = 1 Then
                    e.Graphics.DrawArc(rectangleObj, startX + limitWidth - arcpoint * 2, startY, arcpoint * 2, arcpoint * 2, 270, 90)
                End If
                If CDbl(ArcAngs.Substring(2, 1)) = 1 Then
                    e.Graphics.DrawArc(rectangleObj, startX + limitWidth - arcpoint * 2, startY + limitBottom - arcpoint * 2, arcpoint * 2, arcpoint * 2, 0, 90)
                End If
                If CDbl(ArcAngs.Substring(3)) = 1 Then
                    e.Graphics.DrawArc(rectangleObj, startX, startY + limitBottom - arcpoint * 2, arcpoint * 2, arcpoint * 2, 90, 90)
                End If
            Else
                printoptimizeRectangle(rectangleObj, i, e, startX, startY, limitWidth, limitBottom)
            End If
        ElseIf Not rectFlg Then
            Dim rectangleObj2 = New Pen(intIntocolor(10), 0.3)
            e.Graphics.DrawRectangle(rectangleObj2, startX, startY, limitWidth, limitBottom)
            rectangleObj2.Dispose()
        End If
        rectangleObj.Dispose()
    End Sub
#End Region

#Region "線種変換"
    ''' <summary>
    ''' Any index other than 0–3 or 10 comes back as yellow.
    ''' </summary>
    Private Function intIntocolor(ByVal colorInd As Integer) As System.Drawing.Color
        Select Case colorInd
            '0:黒　1:赤　2:緑　3:青　10:紫
            Case 0
                Return Color.Black
            Case 1
                Return Color.Red
            Case 2
                Return Color.Green
            Case 3
                Return Color.Blue
            Case 10
                Return Color.Purple
            Case Else
                Return Color.Yellow
        End Select
    End Function
#End Region

    ''' <summary>
    ''' The button only forwards to areaEnter.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        areaEnter()
    End Sub

    ''' <summary>
    ''' Resets rectAngs(0) to a plain area record of the given width and height at the origin.
    ''' Because its line width is 0, printDraw gives this entry only the guide outline, and only
    ''' when rectFlg is clear.
    ''' </summary>
    Private Sub getAreadata(ByVal areaWidth As String, ByVal areaHeight As String)
        rectAngs(0).ix = 0
        rectAngs(0).tp = 0
        rectAngs(0).le = 0
        rectAngs(0).wi = areaWidth
        rectAngs(0).he = areaHeight

        rectAngs(0).lw = 0                                                                              '枠線（太さ）
        rectAngs(0).st = ""                                                                           '枠線色（一般）
        rectAngs(0).fk = ""                                                                            'フォント名称（一般）
        rectAngs(0).fs = 0                                                                              'フォントサイズ
        rectAngs(0).fl = ""                                                                             'フォントスタイル
        rectAngs(0).fc = False
        rectAngs(0).vh = False
        rectAngs(0).gl = 0
        rectAngs(0).zi = False
        rectAngs(0).ex = False

        ' gr is the only field taken from the form rather than set to a fixed value.
        rectAngs(0).gr = TextBox15.Text
        rectAngs(0).co = False
        rectAngs(0).af = "" : rectAngs(0).lk = "" : rectAngs(0).ft = ""

    End Sub
End Class
