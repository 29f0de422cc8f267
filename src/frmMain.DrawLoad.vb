' Draws one user-defined load on a member of the plan view and labels it with the load's name.
' drawUserLoad maps the member's two ends to screen points with viewPlan and finds the member's
' direction. It then draws arrows or a filled shape according to the load's type. getViewPoint
' places points in coordinates along and across the member, and drawArrow draws the arrows for
' point loads.
Partial Public Class frmMain
    Inherits Form

    Private Sub drawUserLoad(ByVal g As Graphics, ByVal x0 As Integer,
                             ByVal y0 As Integer, ByVal xy As Integer, ByVal index As Integer)
        ' Each parameter is multiplied by 1000 and rounded; dividing by lenPix later turns it into
        ' pixels.
        Dim par(4) As Integer
        For i As Integer = 0 To 4
            par(i) = CInt(1000 * listUserLoad(index).param(i))
        Next

        Dim markBrush As New SolidBrush(colorBeamLoad)
        Dim loadBrush As New SolidBrush(Color.FromArgb(48, 127, 201, 255))

        Dim x1 As Integer = viewPlan(x0, y0, 0)
        Dim y1 As Integer = viewPlan(x0, y0, 1)
        Dim x2 As Integer
        Dim y2 As Integer
        ' xy = 0 takes the member's far end from plan index 1 as an x offset; any other xy takes
        ' it from plan index 3 as a y offset.
        If xy = 0 Then
            x2 = viewPlan(x0 + plan(x0, y0, 1), y0, 0)
            y2 = viewPlan(x0 + plan(x0, y0, 1), y0, 1)
        Else
            x2 = viewPlan(x0, y0 + plan(x0, y0, 3), 0)
            y2 = viewPlan(x0, y0 + plan(x0, y0, 3), 1)
        End If

        Dim csLocal, snLocal, radLocal As Double
        ' The cosine, sine and angle used by getViewPoint and drawArrow below come from this call.
        radLine(x1, y1, x2, y2, xy, csLocal, snLocal, radLocal, 0)

        Dim lngLoc As Integer = CInt(lenLine(x1, y1, x2, y2))

        Select Case listUserLoad(index).type
            ' Type 1 draws up to two perpendicular arrows, at distances par(0) and par(0)+par(1)
            ' along the member. Each arrow is skipped when its magnitude par(2) or par(3) is zero.
            Case 1
                Dim spenSymbol As New Pen(Color.Orange, 2.0F)
                Dim sBrush As New SolidBrush(Color.Orange)
                If Math.Abs(par(2)) > 0.01 Then
                    Dim pa As Point = getViewPoint(x1, y1, CInt(par(0) / lenPix), 0, csLocal, snLocal)
                    drawArrow(g, pa.X, pa.Y, radLocal + Math.PI / 2, spenSymbol, sBrush)
                End If
                If Math.Abs(par(3)) > 0.01 Then
                    Dim pa As Point = getViewPoint(x1, y1, CInt((par(0) + par(1)) / lenPix), 0, csLocal, snLocal)
                    drawArrow(g, pa.X, pa.Y, radLocal + Math.PI / 2, spenSymbol, sBrush)
                End If
                spenSymbol.Dispose() : sBrush.Dispose()
            ' Type 2 fills a band of constant height par(0) over the whole member.
            Case 2
                Dim pa(3) As Point
                pa(0).X = x1 : pa(0).Y = y1
                pa(1).X = x2 : pa(1).Y = y2
                pa(2) = getViewPoint(x1, y1, lngLoc, CInt(par(0) / lenPix), csLocal, snLocal)
                pa(3) = getViewPoint(x1, y1, 0, CInt(par(0) / lenPix), csLocal, snLocal)
                g.FillPolygon(loadBrush, pa)
            ' Type 3 fills a trapezoid whose height runs from par(0) at the start to par(1) at the
            ' end.
            Case 3
                Dim pa(3) As Point
                pa(0).X = x1 : pa(0).Y = y1
                pa(1).X = x2 : pa(1).Y = y2
                pa(2) = getViewPoint(x1, y1, lngLoc, CInt(par(1) / lenPix), csLocal, snLocal)
                pa(3) = getViewPoint(x1, y1, 0, CInt(par(0) / lenPix), csLocal, snLocal)
                g.FillPolygon(loadBrush, pa)
            ' Type 4 insets both top corners by d0 along the member. This gives 45-degree edges of
            ' height d0.
            Case 4
                Dim pa(3) As Point
                pa(0).X = x1 : pa(0).Y = y1
                pa(1).X = x2 : pa(1).Y = y2
                Dim d0 As Integer = CInt(par(0) / lenPix)
                pa(2) = getViewPoint(x1, y1, lngLoc - d0, d0, csLocal, snLocal)
                pa(3) = getViewPoint(x1, y1, d0, d0, csLocal, snLocal)
                g.FillPolygon(loadBrush, pa)
            ' Type 5 fills a triangle whose apex lies par(0) along the member and par(1) off it.
            Case 5
                Dim pa(2) As Point
                pa(0).X = x1 : pa(0).Y = y1
                pa(1).X = x2 : pa(1).Y = y2
                pa(2) = getViewPoint(x1, y1,
                                     CInt(par(0) / lenPix), CInt(par(1) / lenPix),
                                     csLocal, snLocal)
                g.FillPolygon(loadBrush, pa)
            ' Type 6 covers only the stretch from par(0) to par(0)+par(1). Its heights go from
            ' par(2) to par(3).
            Case 6
                Dim pa(3) As Point
                pa(0) = getViewPoint(x1, y1, CInt(par(0) / lenPix), 0, csLocal, snLocal)
                pa(1) = getViewPoint(x1, y1, CInt((par(0) + par(1)) / lenPix), 0, csLocal, snLocal)
                pa(2) = getViewPoint(x1, y1,
                                     CInt((par(0) + par(1)) / lenPix),
                                     CInt(par(3) / lenPix),
                                     csLocal, snLocal)
                pa(3) = getViewPoint(x1, y1,
                                     CInt(par(0) / lenPix),
                                     CInt(par(2) / lenPix), csLocal, snLocal)
                g.FillPolygon(loadBrush, pa)

        End Select

        ' Horizontal members get an upright label at mid-span. Other members get a rotated label,
        ' placed lngLoc\2 above y1 because screen y decreases upward.
        If xy = 0 Then
            Dim px As Integer = x1 + lngLoc \ 2
            Dim py As Integer = (y1 + y2) \ 2
            Dim p As Point = posString(listUserLoad(index).name, px, py, 0, 0)
            g.DrawString(listUserLoad(index).name, stdFont,
                 markBrush, p.X, p.Y + 4)
        Else
            Dim px As Integer = (x1 + x2) \ 2
            Dim py As Integer = y1 - lngLoc \ 2
            Dim p As Point = posString(listUserLoad(index).name, px, py, 1, 0)
            drawRotate90(g, listUserLoad(index).name, stdFont,
                         markBrush, p.X + 20, p.Y)
        End If
        markBrush.Dispose() : loadBrush.Dispose()
    End Sub
    ''' <summary>
    ''' Turns a point given as x along the member and y across it into screen coordinates. Screen y
    ''' is inverted, so for cs=1, sn=0, (10, 5) maps to (x0+10, y0-5).
    ''' </summary>
    Private Function getViewPoint(ByVal x0 As Integer, ByVal y0 As Integer, ByVal x As Integer,
                           ByVal y As Integer, ByVal cs As Double, ByVal sn As Double) As Point
        Dim pos As New Point
        pos.X = CInt(x0 + x * cs - y * sn)
        pos.Y = CInt(y0 - x * sn - y * cs)
        Return pos
    End Function

    ''' <summary>
    ''' The arrowhead sits at (x1, y1), and the shaft runs 20 px away in direction rad. For rad =
    ''' π/2 the shaft ends at (x1, y1-20). The head corners are about (x1±4, y1-4), since 5·cos45°
    ''' rounds to 4.
    ''' </summary>
    Private Sub drawArrow(ByVal g As Graphics,
                          ByVal x1 As Integer, ByVal y1 As Integer,
                          ByVal rad As Double, ByVal sp As Pen, ByVal sb As SolidBrush)
        Dim alen As Integer = 20
        Dim x3 As Integer = x1 + CInt(alen * Math.Cos(rad))
        Dim y3 As Integer = y1 - CInt(alen * Math.Sin(rad))
        g.DrawLine(sp, x1, y1, x3, y3)

        Dim h As Integer = 5
        Dim pa(2) As Point
        pa(0).X = x1
        pa(0).Y = y1
        pa(1).X = x1 + CInt(h * Math.Cos(rad - Math.PI / 4))
        pa(1).Y = y1 - CInt(h * Math.Sin(rad - Math.PI / 4))
        pa(2).X = x1 + CInt(h * Math.Cos(rad + Math.PI / 4))
        pa(2).Y = y1 - CInt(h * Math.Sin(rad + Math.PI / 4))
        g.FillPolygon(sb, pa)

    End Sub

End Class
