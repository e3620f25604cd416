' Prints the editor's layout boxes onto a page: box borders as lines, box text wrapped line by
' line, and box images scaled to fit. Border lines go through the shared list csvRow, so a segment
' already recorded with identical coordinates is not drawn twice, as happens where neighbouring
' boxes share an edge. Text comes from the shared printingText and printingPosition, which keep
' their values across calls and pages, so hrizonWrite resumes where the previous call stopped. The
' page argument is late-bound as Object, which relies on Option Strict Off, as do the implicit
' string-to-number conversions.
Option Strict Off

Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Xml.Serialization
Imports Microsoft.Office.Interop

Partial Public Class Editor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used as a scratch holder: imageWrite resizes it to the fitted size and draws its Image onto
    ''' the page.
    ''' </summary>
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox


#Region "Printing"
    ''' <summary>
    ''' Matching is exact and direction-sensitive: a segment (0,0)-(10,0) does not match one stored
    ''' as (10,0)-(0,0), so both would be drawn.
    ''' </summary>
    Private Sub printoptimizeLine(ByVal rectCol As Object, ByVal e As Object, ByVal firstX As Single, ByVal firstY As Single, ByVal secondX As Single, ByVal secondY As Single)

        Dim addData As New ArrayList, rectRow As New ArrayList
        Dim roopFlg As Boolean = False

        If csvRow.Count = 0 Then
            e.Graphics.DrawLine(rectCol, firstX, firstY, secondX, secondY)
        Else
            '同一のラインが無ければ描画
            For ii As Integer = 0 To csvRow.Count - 1
                rectRow = csvRow(ii)
                For id As Integer = 0 To 3
                    If rectRow(0) = firstX And rectRow(1) = firstY And rectRow(2) = secondX And rectRow(3) = secondY Then
                        roopFlg = True
                        Exit For
                    End If
                Next
                If roopFlg Then Exit For
            Next

            If Not roopFlg Then
                e.Graphics.DrawLine(rectCol, firstX, firstY, secondX, secondY)
            End If

        End If
        ' Every segment is recorded, drawn or not, so later calls on the same page compare against
        ' it.
        addData.Add(firstX)
        addData.Add(firstY)
        addData.Add(secondX)
        addData.Add(secondY)
        csvRow.Add(addData)

    End Sub
    ''' <summary>
    ''' Draws the top, bottom, right and left edges of a box limitWidth wide and limitBottom high,
    ''' each through printoptimizeLine.
    ''' </summary>
    Private Sub printoptimizeRectangle(ByVal rectCol As Object, ByVal i As Integer, ByVal e As Object, ByVal startX As Single, ByVal startY As Single, ByVal limitWidth As Single, ByVal limitBottom As Single)

        Dim x1 As Single, y1 As Single, x2 As Single, y2 As Single

        x1 = startX : y1 = startY : x2 = startX + limitWidth : y2 = startY
        printoptimizeLine(rectCol, e, x1, y1, x2, y2)

        x1 = startX : y1 = startY + limitBottom : x2 = startX + limitWidth : y2 = startY + limitBottom
        printoptimizeLine(rectCol, e, x1, y1, x2, y2)

        x1 = startX + limitWidth : y1 = startY : x2 = startX + limitWidth : y2 = startY + limitBottom
        printoptimizeLine(rectCol, e, x1, y1, x2, y2)
        x1 = startX : y1 = startY : x2 = startX : y2 = startY + limitBottom
        printoptimizeLine(rectCol, e, x1, y1, x2, y2)

    End Sub
    ''' <summary>
    ''' Returns True unless the box's nl flag is set and a line overflows limitWidth; then it
    ''' returns False at once, with printingPosition already advanced over the characters read for
    ''' that line.
    ''' </summary>
    Private Function hrizonWrite(ByVal writeFlg As Boolean, ByVal i As Integer, ByVal e As Object, ByVal printFont As Font, ByVal startX As Single, ByVal startY As Single, ByVal XoffSet As Single, ByVal YoffSet As Single, ByRef x As Single, ByRef y As Single, ByVal marginX As Single, ByVal marginY As Single, ByVal limitWidth As Single, ByVal marginBottom As Single, ByVal repeatEnd As Integer) As Boolean

        Dim printstring As String, printWidth As Single, ajust As Single

        Dim drawBrush As Brush
        Dim j As Integer
        Dim flg As Boolean = True

        ' Returns True without drawing or moving printingPosition.
        If Not writeFlg Then Return flg

        ' Example: box height 30 and font height 10 give y = startY + 10 + YoffSet when centred
        ' (fc) and startY + 20 + YoffSet when bottom-aligned (iu).
        If rectAngs(i).fc Then
            y = startY + (rectAngs(i).he - printFont.GetHeight(e.Graphics)) / 2 + YoffSet
        ElseIf rectAngs(i).iu Then
            y = startY + (rectAngs(i).he - printFont.GetHeight(e.Graphics)) + YoffSet
        Else
            y = startY + YoffSet
        End If

        ' Stops when the next line would reach marginBottom or the text runs out; leftover text
        ' stays for the next page.
        While marginBottom > y + printFont.GetHeight(e.Graphics) AndAlso printingPosition < printingText.Length
            printstring = ""

            While True
                ' A line feed ends the line and is consumed without being printed.
                If printingPosition >= printingText.Length OrElse printingText.Chars(printingPosition) = vbLf Then
                    printingPosition = printingPosition + 1
                    Exit While
                End If
                printstring = printstring & printingText.Chars(printingPosition)

                ' Example: if "ABC" fits but "ABCD" does not, "ABC" is printed and
                ' printingPosition stays on D, so D starts the next line.
                If e.Graphics.MeasureString(printstring, printFont).Width > limitWidth Then
                    If rectAngs(i).nl Then
                        flg = False
                        Return flg
                    Else
                        printstring = printstring.Substring(0, printstring.Length - 1)
                        Exit While
                    End If
                End If

                printingPosition = printingPosition + 1

            End While

            ' Read from the registry for every line; the default 0 means no centring correction.
            ajust = GetSetting(regName, "ajust", "h", 0)
            printWidth = e.Graphics.MeasureString(printstring, printFont).Width
            drawBrush = intIntobrush(rectAngs(i).sc)

            ' j carries a box redirect between lines of this call; when it is nonzero, x keeps the
            ' value set for the new box instead of being recomputed.
            If j > 0 Then
            ElseIf j < 0 Then
                j = j * -1
            Else
                If rectAngs(i).id Then
                    x = startX + (limitWidth - printWidth) + XoffSet
                ElseIf rectAngs(i).ic Then
                    ' Example: printWidth 60 over 6 characters with ajust 0.5 shifts the text 10 *
                    ' 0.5 = 5 units left.
                    x = startX + ((limitWidth - printWidth) / 2) - (printWidth / printstring.Length * ajust) + XoffSet
                Else
                    x = startX + XoffSet
                End If

            End If

            ' With repeatEnd nonzero, text is still consumed and positions still advance, but
            ' nothing is drawn.
            If repeatEnd = 0 Then e.Graphics.DrawString(printstring, printFont, drawBrush, x, y)
            If j = 0 Then j = i
            ' When cg is positive, searchNewbox picks the next box; a positive result moves the
            ' following lines to that box, using its offsets and alignment flags but the original
            ' limitWidth.
            If rectAngs(j).cg > 0 Then
                j = searchNewbox(j)

                If j > 0 Then

                    Dim defX As Single = rectAngs(j).le - marginX, defY As Single = rectAngs(j).tp - marginY
                    If rectAngs(j).fc Then
                        y = defY + (rectAngs(j).he - printFont.GetHeight(e.Graphics)) / 2 + YoffSet
                    ElseIf rectAngs(j).iu Then
                        y = defY + (rectAngs(j).he - printFont.GetHeight(e.Graphics)) + YoffSet
                    Else
                        y = defY + YoffSet
                    End If

                    If rectAngs(j).id Then
                        x = defX + (limitWidth - printWidth) + XoffSet
                    ElseIf rectAngs(j).ic Then
                        x = defX + ((limitWidth - printWidth) / 2) - (printWidth / printstring.Length * ajust) + XoffSet
                    Else
                        x = defX + XoffSet
                    End If
                ElseIf j < 0 Then
                    y = y + printFont.GetHeight(e.Graphics)
                End If
            Else
                ' Otherwise the next line sits directly below.
                y = y + printFont.GetHeight(e.Graphics)
            End If

        End While

        j = 0
        ' HasMorePages is cleared only when all text is consumed, and resetting the position lets
        ' the next print start from the beginning.
        If (printingPosition >= printingText.Length) Then
            e.HasMorePages = False
            printingPosition = 0
        Else

        End If

        Return flg

    End Function
    ''' <summary>
    ''' Draws box i's image, scaled to keep its aspect ratio, at (startX, startY) when writeFlg is
    ''' set.
    ''' </summary>
    Private Sub imageWrite(ByVal writeFlg As Boolean, ByVal grText As String, ByVal i As Integer, ByVal e As Object, ByVal startX As Single, ByVal startY As Single, ByVal limitWidth As Single, ByVal limitBottom As Single)

        Dim reNum As Integer, ex As Exception, graphInfo As graphicInfo, grpe As dispSubstance
        Dim fileName As String, he As Integer, wi As Integer

        If Not writeFlg Then Return

        ' The implicit conversion fails for non-numeric text, leaving reNum at 0.
        Try
            reNum = grText
        Catch ex
        End Try

        ' A ci of 100 draws the image whatever grText holds.
        If reNum = rectAngs(i).ci Or rectAngs(i).ci = 100 Then
            fileName = GetAppPath & "image\" & rectAngs(i).st
            graphInfo = getgraphicInfo(fileName)
            grpe = calcGraphRaito(False, rectAngs(i).he, rectAngs(i).wi, graphInfo.he, graphInfo.wi)

            ' The passed-in limits are replaced by the box's own size.
            limitWidth = rectAngs(i).wi
            limitBottom = rectAngs(i).he
            wi = PictureBox2.Width
            he = PictureBox2.Height
            ' Keeps the image's aspect ratio inside the box.
            ' For example, a box 100 wide and 50 high with a 200 by 200 image gives 50 by 50.
            If rectAngs(i).he / rectAngs(i).wi = graphInfo.he / graphInfo.wi Then
                wi = limitWidth
                he = limitBottom
            ElseIf rectAngs(i).he / rectAngs(i).wi < graphInfo.he / graphInfo.wi Then
                wi = limitBottom / (graphInfo.he / graphInfo.wi)
                he = limitBottom
            Else
                wi = limitWidth
                ' Example: a box 50 wide and 100 high with a 200 by 100 image takes this branch,
                ' giving 50 by 25.
                he = limitWidth / (graphInfo.wi / graphInfo.he)
            End If

            PictureBox2.Width = wi
            PictureBox2.Height = he
            ' The image drawn is the one PictureBox2 holds after getGraphic; its size is the
            ' Integer wi and he, so fractional results are rounded.
            getGraphic(fileName)
            e.Graphics.DrawImage(PictureBox2.Image, startX, startY, wi, he)
        End If

    End Sub
#End Region
End Class
