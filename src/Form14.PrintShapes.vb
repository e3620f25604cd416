' Draws one stored rectangle, rectAngs(i), onto a print page at the given position and size, using
' its stroke colour, line width, dash style and corner radius. Rounded shapes are built from four
' shortened sides drawn through printoptimizeLine plus four quarter-circle arcs, and square shapes
' go to printoptimizeRectangle. The clamped radius is written back into rectAngs(i).ra, so later
' calls see the reduced value.
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class Form14
    Inherits System.Windows.Forms.Form

#Region "===========変数宣言==========="


#End Region


    ''' <summary>
    ''' Does nothing when writeFlg is False; startX/startY is the top-left corner and
    ''' limitWidth/limitBottom are the width and height.
    ''' </summary>
    Private Sub printDraw(ByVal writeFlg As Boolean, ByVal i As Integer, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal startX As Single, ByVal startY As Single, ByVal limitWidth As Single, ByVal limitBottom As Single)
        Dim lk As String
        If writeFlg = False Then
            Exit Sub
        End If
        Dim sP As New Pen(intIntocolor(rectAngs(i).sc), rectAngs(i).lw)
        lk = rectAngs(i).lk
        ' Any lk value not listed here keeps the pen's default solid style.
        If lk = "solid" Then
            sP.DashStyle = Drawing2D.DashStyle.Solid
        ElseIf lk = "dash" Then
            sP.DashStyle = Drawing2D.DashStyle.Dash
        ElseIf lk = "dot" Then
            sP.DashStyle = Drawing2D.DashStyle.Dot
        ElseIf lk = "dashdot" Then
            sP.DashStyle = Drawing2D.DashStyle.DashDot
        ElseIf lk = "dashdotdot" Then
            sP.DashStyle = Drawing2D.DashStyle.DashDotDot
        End If

        Dim rL As Single
        ' With rectFlg False, a shape with zero line width still prints as a thin outline; with
        ' rectFlg True it prints nothing.
        If rectFlg = False Then
            Dim sTb As New Pen(intIntocolor(10), 0.3)
            If rectAngs(i).lw > 0 Then
                ' Corners are rounded only when the shape is at least as wide as it is tall;
                ' otherwise it is drawn square.
                If rectAngs(i).ra > 0 And limitWidth >= limitBottom Then
                    ' For example, with a height of 40 and ra of 30, ra becomes 20, so opposite
                    ' corner arcs meet and never overlap.
                    If rectAngs(i).ra > limitBottom / 2 Then
                        rectAngs(i).ra = limitBottom / 2
                    End If

                    rL = rectAngs(i).ra
                    ' Each side stops rL short of both ends, leaving room for the corner arcs.
                    printoptimizeLine(sP, e, startX + rL, startY, startX + limitWidth - rL, startY)
                    printoptimizeLine(sP, e, startX + limitWidth, startY + rL, startX + limitWidth, startY + limitBottom - rL)
                    printoptimizeLine(sP, e, startX + rL, startY + limitBottom, startX + limitWidth - rL, startY + limitBottom)
                    printoptimizeLine(sP, e, startX, startY + rL, startX, startY + limitBottom - rL)
                    ' Angles run clockwise from the x-axis, so 180, 270, 0 and 90 start the
                    ' top-left, top-right, bottom-right and bottom-left arcs.
                    e.Graphics.DrawArc(sP, startX, startY, rL * 2, rL * 2, 180, 90)
                    e.Graphics.DrawArc(sP, startX + limitWidth - rL * 2, startY, rL * 2, rL * 2, 270, 90)
                    e.Graphics.DrawArc(sP, startX + limitWidth - rL * 2, startY + limitBottom - rL * 2, rL * 2, rL * 2, 0, 90)
                    e.Graphics.DrawArc(sP, startX, startY + limitBottom - rL * 2, rL * 2, rL * 2, 90, 90)
                Else
                    printoptimizeRectangle(sP, i, e, startX, startY, limitWidth, limitBottom)
                End If
            Else
                ' The thin pen uses colour index 10 and a width of 0.3.
                e.Graphics.DrawRectangle(sTb, startX, startY, limitWidth, limitBottom)
            End If
            sTb.Dispose()
        Else
            If rectAngs(i).lw > 0 And rectFlg = True Then
                If rectAngs(i).ra > 0 And limitWidth >= limitBottom Then
                    If rectAngs(i).ra > limitBottom / 2 Then
                        rectAngs(i).ra = limitBottom / 2
                    End If

                    rL = rectAngs(i).ra
                    printoptimizeLine(sP, e, startX + rL, startY, startX + limitWidth - rL, startY)
                    printoptimizeLine(sP, e, startX + limitWidth, startY + rL, startX + limitWidth, startY + limitBottom - rL)
                    printoptimizeLine(sP, e, startX + rL, startY + limitBottom, startX + limitWidth - rL, startY + limitBottom)
                    printoptimizeLine(sP, e, startX, startY + rL, startX, startY + limitBottom - rL)
                    e.Graphics.DrawArc(sP, startX, startY, rL * 2, rL * 2, 180, 90)
                    e.Graphics.DrawArc(sP, startX + limitWidth - rL * 2, startY, rL * 2, rL * 2, 270, 90)
                    e.Graphics.DrawArc(sP, startX + limitWidth - rL * 2, startY + limitBottom - rL * 2, rL * 2, rL * 2, 0, 90)
                    e.Graphics.DrawArc(sP, startX, startY + limitBottom - rL * 2, rL * 2, rL * 2, 90, 90)
                Else
                    printoptimizeRectangle(sP, i, e, startX, startY, limitWidth, limitBottom)
                End If
            End If
        End If
        sP.Dispose()
    End Sub

End Class
