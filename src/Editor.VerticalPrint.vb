' Prints the shared printingText as vertical columns inside the boxes held in rectAngs, continuing
' into linked boxes. verticWrite takes text from printingPosition onward, ends a column at each
' line feed or where the next character would pass limitBottom, then steps x by one font height or
' moves to the box that searchNewbox returns. printingPosition is kept between calls, so each call
' resumes where the last one stopped.
Partial Public Class Editor
    Inherits System.Windows.Forms.Form

    Private Const regName As String = "pointPrint"
#Region "印刷"
    ''' <summary>
    ''' Returns False only when box i has nl set and a column would be too long; otherwise it
    ''' returns True. x and y come back at the next column's position, and a nonzero repeatEnd lays
    ''' out columns without drawing them.
    ''' </summary>
    Private Function verticWrite(ByVal writeFlg As Boolean, ByVal i As Integer, ByVal e As Object,
                         ByVal printFont As System.Drawing.Font, ByVal startX As Single, ByVal startY As Single,
                         ByVal XoffSet As Single, ByVal YoffSet As Single, ByRef x As Single,
                         ByRef y As Single, ByVal marginX As Single, ByVal marginY As Single, ByVal limitWidth As Single, ByVal limitBottom As Single,
                         ByVal repeatEnd As Integer) As Boolean
        Dim result As Boolean = True
        If writeFlg = False Then Return result
        Dim drawFormat As New StringFormat
        drawFormat.FormatFlags = StringFormatFlags.DirectionVertical
        ' This is the fraction of a font height that each column is shifted left, read from stored
        ' settings with a default of 0.15. With a font height of 20 and limitWidth 100, a
        ' left-aligned box gives x = startX - 3, a centered one startX + 37 and a right-aligned
        ' one (id) startX + 77, each plus XoffSet.
        Dim ajust As Single = CSng(GetSetting(regName, "ajust", "v", 0.15))
        Dim width As Single
        Dim testLine As String
        Dim drawBrush As System.Drawing.Brush
        Dim brotherbox As Integer
        Dim boxLeft As Single
        Dim boxTop As Single
        If rectAngs(i).id = True Then
            x = startX + (limitWidth - printFont.GetHeight(e.Graphics)) - printFont.GetHeight(e.Graphics) * ajust + XoffSet
        ElseIf rectAngs(i).ic = True Then
            x = startX + ((limitWidth - printFont.GetHeight(e.Graphics)) / 2) - printFont.GetHeight(e.Graphics) * ajust + XoffSet
        Else
            x = startX - printFont.GetHeight(e.Graphics) * ajust + XoffSet
        End If
        y = startY
        ' boxLeft is the left edge of the box the columns go into: this one, then each linked box. A
        ' column must fit across it, and each edge allows ajust of a font height.
        boxLeft = startX
        Do While (boxLeft + limitWidth) > (x + printFont.GetHeight(e.Graphics)) _
            AndAlso boxLeft < x + printFont.GetHeight(e.Graphics) * ajust * 2 _
            AndAlso printingPosition < printingText.Length
            testLine = ""
            Do While True
                ' At a line feed or the end of the text, the position steps past it, so a line
                ' feed is never drawn.
                If Not (printingPosition < printingText.Length _
                    AndAlso printingText(printingPosition) <> vbLf) Then
                    printingPosition += 1
                    Exit Do
                End If
                testLine &= printingText(printingPosition)
                ' No vertical format is passed here, so Width is the length of the run down the
                ' column, checked against the box height.
                If e.Graphics.MeasureString(testLine, printFont).Width > limitBottom Then
                    If rectAngs(i).nl = True Then
                        result = False
                        Return result
                    End If
                    ' The overflowing character is dropped and printingPosition is not advanced,
                    ' so that character starts the next column.
                    testLine = testLine.Substring(0, testLine.Length - 1)
                    Exit Do
                End If
                printingPosition += 1
            Loop
            width = e.Graphics.MeasureString(testLine, printFont).Width
            drawBrush = intIntobrush(rectAngs(i).sc)
            ' A nonzero brotherbox means the column belongs to a linked box whose y was set on
            ' entry, so y is kept. A negative value is turned back into its index.
            If brotherbox > 0 Then
            ElseIf brotherbox < 0 Then
                brotherbox *= -1
            Else
                If rectAngs(i).fc = True Then
                    y = startY + ((limitBottom - width) / 2) + YoffSet
                ElseIf rectAngs(i).iu = True Then
                    y = startY + (limitBottom - width) + YoffSet
                Else
                    y = startY + YoffSet
                End If
            End If
            If repeatEnd = 0 Then
                e.Graphics.DrawString(testLine, printFont, drawBrush, x, y, drawFormat)
            End If
            If brotherbox = 0 Then brotherbox = i
            ' A box with cg above 0 continues elsewhere. A positive result from searchNewbox moves
            ' the layout to that box's le and tp, less the margins, using that box's alignment. A
            ' negative result only steps to the next column.
            If rectAngs(brotherbox).cg > 0 Then
                brotherbox = searchNewbox(brotherbox)
                If brotherbox > 0 Then
                    boxLeft = rectAngs(brotherbox).le - marginX
                    boxTop = rectAngs(brotherbox).tp - marginY

                    If rectAngs(brotherbox).fc = True Then
                        y = boxTop + ((limitBottom - width) / 2) + YoffSet
                    ElseIf rectAngs(brotherbox).iu = True Then
                        y = boxTop + (limitBottom - width) + YoffSet
                    Else
                        y = boxTop + YoffSet
                    End If
                    If rectAngs(brotherbox).id = True Then
                        x = boxLeft + (limitWidth - printFont.GetHeight(e.Graphics)) - printFont.GetHeight(e.Graphics) * ajust + XoffSet
                    ElseIf rectAngs(brotherbox).ic = True Then
                        x = boxLeft + ((limitWidth - printFont.GetHeight(e.Graphics)) / 2) - printFont.GetHeight(e.Graphics) * ajust + XoffSet
                    Else
                        x = boxLeft - printFont.GetHeight(e.Graphics) * ajust + XoffSet
                    End If
                ElseIf brotherbox < 0 Then
                    x += If(rectAngs(-brotherbox).id, -1, 1) * printFont.GetHeight(e.Graphics)
                End If
            Else
                ' Each new column sits one line height further right, or further left in a
                ' right-aligned box.
                x += If(rectAngs(i).id, -1, 1) * printFont.GetHeight(e.Graphics)
            End If
        Loop
        ' Once the text is used up, no further page is requested and the position rewinds for the
        ' next print.
        If printingPosition >= printingText.Length Then
            e.HasMorePages = False
            printingPosition = 0
        End If
        drawFormat = Nothing
        Return result
    End Function
#End Region
End Class
