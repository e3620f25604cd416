' Prints text into rectangular boxes on a print page and draws the borders of those boxes.
' hrizonWrite reads printingText from printingPosition, breaks it into lines that fit limitWidth
' and aligns each line in its box. The text can continue in a linked box that searchNewbox
' returns. printingPosition keeps its value between calls, so text left unfinished at the page
' bottom resumes on the next call. printoptimizeRectangle draws box edges through
' printoptimizeLine, which records every segment in csvRow so that an identical segment is drawn
' only once.
Imports Microsoft.Office.Interop

Partial Public Class Form14
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' hrizonWrite prints this text, and printingPosition is the index of the next character to
    ''' print.
    ''' </summary>
    Private printingText As String
    Private printingPosition As Integer
    ''' <summary>
    ''' Each entry is an ArrayList of firstX, firstY, secondX and secondY for a segment already
    ''' given to printoptimizeLine. The list only grows here.
    ''' </summary>
    Dim csvRow As New ArrayList
    ''' <summary>
    ''' Returns False only when box i has nl set and a line is too wide, which means the text is not
    ''' wrapped. Otherwise it returns True, and with writeFlg False it does nothing. x and y return
    ''' the position of the last line.
    ''' </summary>
    Private Function hrizonWrite(ByVal writeFlg As Boolean, ByVal i As Integer, ByVal e As Object, ByVal printFont As System.Drawing.Font, ByVal startX As Single, ByVal startY As Single, ByVal XoffSet As Single, ByVal YoffSet As Single, ByRef x As Single, ByRef y As Single, ByVal marginX As Single, ByVal marginY As Single, ByVal limitWidth As Single, ByVal marginBottom As Single, ByVal repeatEnd As Integer) As Boolean
        Dim c As Boolean = True
        If Not writeFlg Then Return c
        Dim searchBoxNum As Integer
        Dim XposNew As Single = startX
        Dim YposNew As Single
        If rectAngs(i).fc Then
            y = startY + (rectAngs(i).he - printFont.GetHeight(e.Graphics)) / 2 + YoffSet
        ElseIf rectAngs(i).iu Then
            y = startY + (rectAngs(i).he - printFont.GetHeight(e.Graphics)) + YoffSet
        Else
            y = startY + YoffSet
        End If
        ' Lines are added while a whole line still fits above marginBottom and text remains.
        Do While marginBottom > y + printFont.GetHeight(e.Graphics) AndAlso printingPosition < printingText.Length
            Dim printText As String = ""
            Do While True
                ' Characters are added until a line feed or the width limit. The line feed is
                ' skipped by moving past it, but the overflowing character is removed without
                ' moving past it, so it starts the next line.
                If printingPosition < printingText.Length AndAlso printingText(printingPosition) <> vbLf Then
                    printText &= printingText(printingPosition)
                    If e.Graphics.MeasureString(printText, printFont).Width > limitWidth Then
                        If rectAngs(i).nl Then
                            c = False
                            Return c
                        End If
                        printText = printText.Substring(0, printText.Length - 1)
                        Exit Do
                    End If
                    printingPosition += 1
                Else
                    printingPosition += 1
                    Exit Do
                End If
            Loop
            ' A registry setting with a default of 0.5 shifts centred text left by that fraction
            ' of the line's average character width.
            Dim mgnLft As Single = GetSetting(regName, "ajust", "h", 0.5)
            Dim strWidth As Single = e.Graphics.MeasureString(printText, printFont).Width
            Dim stringBrush As Brush = intIntobrush(rectAngs(i).sc)
            If searchBoxNum < 0 Then searchBoxNum *= -1
            ' Every line is aligned by its own width in the box it goes into: box i, or the linked
            ' box searchNewbox gave, whose left edge is XposNew.
            If rectAngs(If(searchBoxNum = 0, i, searchBoxNum)).id Then
                x = (XposNew + (limitWidth - strWidth)) + XoffSet
            ElseIf rectAngs(If(searchBoxNum = 0, i, searchBoxNum)).ic Then
                ' For example, with XposNew 10, limitWidth 100, strWidth 40, 4 characters and
                ' mgnLft 0.5, x = 10 + 30 - 5 = 35 plus XoffSet.
                x = (XposNew + ((limitWidth - strWidth) / 2)) - ((strWidth / printText.Length)) * mgnLft + XoffSet
            Else
                x = XposNew + XoffSet
            End If
            ' When repeatEnd is nonzero, positions still advance but nothing is drawn.
            If repeatEnd = 0 Then e.Graphics.DrawString(printText, printFont, stringBrush, x, y)
            If searchBoxNum = 0 Then searchBoxNum = i
            ' When the box has cg set, a positive result from searchNewbox moves the next line to
            ' that box's origin, less the margins, using that box's vertical alignment. A negative
            ' result moves down one line.
            If rectAngs(searchBoxNum).cg > 0 Then
                searchBoxNum = searchNewbox(searchBoxNum)
                If searchBoxNum > 0 Then
                    XposNew = rectAngs(searchBoxNum).le - marginX
                    YposNew = rectAngs(searchBoxNum).tp - marginY
                    If rectAngs(searchBoxNum).fc Then
                        y = YposNew + (rectAngs(searchBoxNum).he - printFont.GetHeight(e.Graphics)) / 2 + YoffSet
                    ElseIf rectAngs(searchBoxNum).iu Then
                        y = YposNew + (rectAngs(searchBoxNum).he - printFont.GetHeight(e.Graphics)) + YoffSet
                    Else
                        y = YposNew + YoffSet
                    End If
                ElseIf searchBoxNum < 0 Then
                    y += printFont.GetHeight(e.Graphics)
                End If
            Else
                y += printFont.GetHeight(e.Graphics)
            End If
        Loop
        searchBoxNum = 0
        ' The position is reset only when all the text is printed. Otherwise it keeps the point
        ' where the next page resumes.
        If printingPosition >= printingText.Length Then
            e.HasMorePages = False
            printingPosition = 0
        End If
        Return c
    End Function
    Private Sub printoptimizeRectangle(ByVal rectCol As Object, ByVal i As Integer, ByVal e As Object, ByVal startX As Single, ByVal startY As Single, ByVal limitWidth As Single, ByVal limitBottom As Single)
        ' limitBottom serves as the box height, and the edges are drawn top, bottom, right, left.
        printoptimizeLine(rectCol, e, startX, startY, startX + limitWidth, startY)
        printoptimizeLine(rectCol, e, startX, startY + limitBottom, startX + limitWidth, startY + limitBottom)
        printoptimizeLine(rectCol, e, startX + limitWidth, startY, startX + limitWidth, startY + limitBottom)
        printoptimizeLine(rectCol, e, startX, startY, startX, startY + limitBottom)
    End Sub
    Private Sub printoptimizeLine(ByVal rectCol As Object, ByVal e As Object, ByVal firstX As Single, ByVal firstY As Single, ByVal secondX As Single, ByVal secondY As Single)
        Dim printLine As ArrayList = New ArrayList
        Dim line As ArrayList = New ArrayList
        Dim flg As Boolean = False
        ' A match needs identical coordinates in the same endpoint order. Every segment is
        ' recorded, whether it was drawn or not.
        If csvRow.Count = 0 Then
            e.Graphics.DrawLine(rectCol, firstX, firstY, secondX, secondY)
        Else
            For j As Integer = 0 To csvRow.Count - 1
                line = csvRow(j)
                For i As Integer = 0 To 3
                    If line(0) = firstX And line(1) = firstY And line(2) = secondX And line(3) = secondY Then
                        flg = True
                        Exit For
                    End If
                Next
                If flg Then Exit For
            Next
            If flg = False Then
                e.Graphics.DrawLine(rectCol, firstX, firstY, secondX, secondY)
            End If
        End If
        printLine.Add(firstX)
        printLine.Add(firstY)
        printLine.Add(secondX)
        printLine.Add(secondY)
        csvRow.Add(printLine)
    End Sub
End Class
