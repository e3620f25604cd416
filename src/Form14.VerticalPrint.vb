' Draws a box's text as vertical columns on a print page, taking characters from the shared
' printingText at printingPosition and advancing it, so later calls and pages continue where the
' last stopped. Each column is aligned in its box, and the next one goes beside it or, when cg is
' set, into the box searchNewbox returns.
Partial Public Class Form14
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False only when a box with nl set gets a line longer than its height; otherwise
    ''' True, including when writeFlg is False and nothing is drawn.
    ''' </summary>
    Private Function verticWrite(ByVal writeFlg As Boolean, ByVal i As Integer, _
                ByVal e As Object, _
                ByVal printFont As System.Drawing.Font, _
                ByVal startX As Single, ByVal startY As Single, _
                ByVal XoffSet As Single, ByVal YoffSet As Single, _
                ByRef x As Single, ByRef y As Single, _
                ByVal marginX As Single, ByVal marginY As Single, _
                ByVal limitWidth As Single, ByVal limitBottom As Single, ByVal repeatEnd As Integer) As Boolean

        Dim secondFlg As Boolean = True
        Dim drawBrush As Brush
        Dim boxIndex As Integer
        ' The left and top of the box the columns go into: box i, then each linked box.
        Dim boxLeft As Single = startX
        Dim boxTop As Single = startY

        If writeFlg = False Then GoTo ExitSubJMP

        Dim drawFormat As New StringFormat
        drawFormat.FormatFlags = StringFormatFlags.DirectionVertical

        ' Columns shift left by adjustRate line heights (0.15 by default), so a 20-unit line
        ' height shifts them by 3.
        Dim adjustRate As Single = CSng(GetSetting(regName, "ajust", "v", CStr(0.15)))

        ' id starts at the right edge and ic centres; with limitWidth 100 and line height 20, ic
        ' gives startX + 40 - 3 + XoffSet.
        If rectAngs(i).id Then
            x = startX + (limitWidth - printFont.GetHeight(e.Graphics)) - printFont.GetHeight(e.Graphics) * adjustRate + XoffSet
        ElseIf rectAngs(i).ic Then
            x = startX + ((limitWidth - printFont.GetHeight(e.Graphics)) / 2) - printFont.GetHeight(e.Graphics) * adjustRate + XoffSet
        Else
            x = startX - printFont.GetHeight(e.Graphics) * adjustRate + XoffSet
        End If

        y = startY

        ' Each column must also fit across the box, between boxLeft and limitWidth to its right.
        ' A column shows adjustRate of a line height right of x, and each edge allows that much.
        Do While startY + limitBottom > y + printFont.GetHeight(e.Graphics) AndAlso _
                boxLeft + limitWidth > x + printFont.GetHeight(e.Graphics) AndAlso _
                boxLeft < x + printFont.GetHeight(e.Graphics) * adjustRate * 2 AndAlso _
                printingPosition < printingText.Length 'rectangleの下部まで訳文が余れば繰り返し

            ' Each pass builds and places one column.
            Dim currentString As String = ""

            Do While True
                If printingPosition >= printingText.Length OrElse _
                        printingText(printingPosition) = vbLf Then

                    ' Stepping past the line feed makes the next column start on the following
                    ' line.
                    printingPosition += 1 'この行はこれで終了
                    Exit Do

                End If
                currentString += printingText(printingPosition)
                ' Vertical text is measured as a horizontal string, so Width is the column's
                ' length against the box height limitBottom.
                If e.Graphics.MeasureString(currentString, printFont).Width > limitBottom Then
                    ' A box flagged nl never wraps, so the function stops with this column
                    ' undrawn.
                    If rectAngs(i).nl Then
                        secondFlg = False
                        GoTo ExitSubJMP
                    End If
                    ' The overflowing character is dropped without advancing printingPosition, so
                    ' it opens the next column.
                    currentString = currentString.Substring(0, currentString.Length - 1)
                    Exit Do
                End If
                printingPosition += 1
            Loop

            Dim stringSize As Single = e.Graphics.MeasureString(currentString, printFont).Width

            drawBrush = intIntobrush(rectAngs(i).sc)

            ' Every column is aligned by its own length in the box it goes into: box i, or the
            ' linked box searchNewbox gave.
            If boxIndex < 0 Then boxIndex *= -1
            ' With limitBottom 200 and stringSize 120, fc gives boxTop + 40 + YoffSet, and iu puts
            ' the column at the bottom.
            If rectAngs(If(boxIndex = 0, i, boxIndex)).fc Then
                y = boxTop + (limitBottom - stringSize) / 2.0F + YoffSet
            ElseIf rectAngs(If(boxIndex = 0, i, boxIndex)).iu Then
                y = boxTop + (limitBottom - stringSize) + YoffSet
            Else
                y = boxTop + YoffSet
            End If

            ' A nonzero repeatEnd still consumes text and moves positions, but draws nothing.
            If repeatEnd = 0 Then
                e.Graphics.DrawString(currentString, printFont, drawBrush, x, y, drawFormat)
            End If

            If boxIndex = 0 Then boxIndex = i

            If rectAngs(boxIndex).cg > 0 Then
                ' A positive result moves on to that box; a negative one stays and steps x one
                ' line height, leftwards if that box has id.
                boxIndex = searchNewbox(boxIndex)

                If boxIndex > 0 Then
                    boxLeft = rectAngs(boxIndex).le - marginX
                    boxTop = rectAngs(boxIndex).tp - marginY

                    If rectAngs(boxIndex).id Then
                        x = boxLeft + (limitWidth - printFont.GetHeight(e.Graphics)) - printFont.GetHeight(e.Graphics) * adjustRate + XoffSet
                    ElseIf rectAngs(boxIndex).ic Then
                        x = boxLeft + ((limitWidth - printFont.GetHeight(e.Graphics)) / 2) - printFont.GetHeight(e.Graphics) * adjustRate + XoffSet
                    Else
                        x = boxLeft - printFont.GetHeight(e.Graphics) * adjustRate + XoffSet
                    End If

                ElseIf boxIndex < 0 Then
                    x = x + If(rectAngs(-boxIndex).id, -1, 1) * printFont.GetHeight(e.Graphics)

                End If
            Else
                ' A right-aligned box takes its further columns leftwards from its right edge.
                x = x + If(rectAngs(i).id, -1, 1) * printFont.GetHeight(e.Graphics)

            End If
        Loop

        ' Resetting to 0 lets the next print start at the beginning; with text left, the position
        ' is kept for the next page.
        If printingPosition >= printingText.Length Then
            e.HasMorePages = False
            printingPosition = 0
        Else

        End If

        drawFormat = Nothing

ExitSubJMP:

        Return secondFlg
    End Function

End Class
