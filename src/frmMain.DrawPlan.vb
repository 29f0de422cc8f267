' Paints the current floor's plan view onto a Graphics in screen pixels: grid, axes with names and
' span lengths, slabs, cantilever slabs, beams, cantilever beams, walls, and then nodes or loads
' depending on viewContents. initDrawPlan reads the per-node plan array and hands each element's
' list index to one draw helper. The helpers turn grid nodes into pixels through viewPlan or
' xPos/yPos, and turn real lengths into pixels by dividing by lenPix. Labels are placed with
' posString and, when vertical, drawn through drawRotate90. Layers are painted in a fixed order,
' so later ones cover earlier ones. Option Strict Off lets the Double results of those divisions
' narrow silently to Integer.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D



Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Form and Draw"

    ''' <summary>
    ''' Meaning of plan(i, j, k) as the calls below use it: 0 is an x beam index and 1 its span in
    ''' grid steps; 2 and 3 are the same along y; 4 and 5 are x and y wall sets; 6 is a slab set,
    ''' with 7 and 8 its x and y spans; 9 and 10 feed drawUserLoad; 11 to 14 are cantilever beams
    ''' for directions 1 to 4; 15 to 18 are cantilever slab sets.
    ''' </summary>
    Private Sub initDrawPlan(ByVal g As Graphics)
        '-------------------------------------------------------------------------------------
        'Purpose: draws the plan of the current floor (grid, slabs, cantilevers, beams, walls,
        '         nodes, loads) in screen pixels
        'Input:   g graphic object
        '-------------------------------------------------------------------------------------
        If Not isEmpty() Then
            Dim i As Integer
            ' One pen serves the dotted grid and then, switched to Solid, the two axes.
            Dim myPen As New Pen(Color.LightGray)
            Dim coreY, ybase As Integer
            Dim myBrush, textBrush As SolidBrush

            myPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
            ' Pixel row of the horizontal axis, 16 px above the canvas bottom; vertical grid lines
            ' stop there.
            coreY = picCanvas.Height - 16                   'corresponde all'asse x delle coordinate

            For i = 0 To shape.xnum - 1                     'divisione griglia assex
                g.DrawLine(myPen, xPos(i), 0, xPos(i), coreY)
            Next
            ' Pixel column of the vertical axis, 16 px from the left edge, matching the bottom
            ' margin.
            ybase = 16

            For i = 0 To shape.ynum - 1                     'base 16 (inizio all'ultima divisione)
                g.DrawLine(myPen, ybase, yPos(i), picCanvas.Width, yPos(i))
            Next

            myPen.DashStyle = Drawing2D.DashStyle.Solid
            myBrush = New SolidBrush(Color.LightGray)

            ' Each axis segment needs grid line i+1, so the loop stops one short and the dot for
            ' the last grid line is drawn after it.
            For i = 0 To shape.xnum - 2
                g.DrawLine(myPen, xPos(i), coreY, xPos(i + 1), coreY)
                g.FillEllipse(myBrush, xPos(i) - 2, coreY - 2, 4, 4)
            Next
            g.FillEllipse(myBrush, xPos(shape.xnum - 1) - 2, coreY - 2, 4, 4)

            For i = 0 To shape.ynum - 2
                g.DrawLine(myPen, ybase, yPos(i), ybase, yPos(i + 1))
                g.FillEllipse(myBrush, ybase - 2, yPos(i) - 2, 4, 4)
            Next
            g.FillEllipse(myBrush, ybase - 2, yPos(shape.ynum - 1) - 2, 4, 4)

            'Write grid quote
            textBrush = New SolidBrush(colorText)
            For i = 0 To shape.xnum - 1
                ' Names sit just above the axis, shifted left by one character width so they
                ' roughly centre on their grid line.
                g.DrawString(shape.xname(i), stdFont, textBrush, xPos(i) - wFont, coreY - hFont - 4)
            Next
            For i = 0 To shape.ynum - 1
                g.DrawString(shape.yname(i), stdFont, textBrush, ybase + 4, yPos(i) - wFont)
            Next

            'Write central distance
            textBrush.Color = Color.Gray
            Dim xl, yl As Integer
            For i = 0 To shape.xnum - 2
                ' The / operator yields a Double that rounds to even when stored in an Integer,
                ' e.g. (101 + 200) / 2 = 150.5 becomes 150.
                xl = (xPos(i) + xPos(i + 1)) / 2
                g.DrawString(shape.xlen(i), stdFont, textBrush, xl - hFont, coreY + 4)
            Next
            For i = 0 To shape.ynum - 2
                ' Rotated text runs upward from its start point, so moving the start down by one
                ' font height roughly centres the label on the span.
                yl = ((yPos(i) + yPos(i + 1)) / 2) + hFont
                drawRotate90(g, shape.ylen(i), stdFont, textBrush, ybase, yl)
            Next
            ' These brushes and the pen serve only the grid; each helper below creates its own
            ' brushes.
            myPen.Dispose() : myBrush.Dispose() : textBrush.Dispose()
            'draw slab and cantis
            For i = 0 To shape.xnum - 2
                For j As Integer = 0 To shape.ynum - 2
                    ' A slab is drawn only when its set index and both spans are positive, because
                    ' drawSlab uses slots 7 and 8 to find its far corner nodes.
                    If plan(i, j, 6) > 0 And plan(i, j, 7) > 0 And plan(i, j, 8) > 0 Then
                        Call drawSlab(g, i, j, plan(i, j, 6))
                    End If
                Next
            Next
            For j As Integer = 0 To shape.ynum - 2
                ' Only the outer columns and rows can carry cantilever slabs: column 0 uses slot
                ' 17 with the beam in slot 11 (left), the last column uses slot 18 with slot 12
                ' (right), and the side's far node is j plus the y span in slot 3.
                If plan(0, j, 17) > 0 Then Call drawCantiSlab(g, 0, j, 0, j + plan(0, j, 3), 1, plan(0, j, 17), plan(0, j, 11))
                If plan(shape.xnum - 1, j, 18) > 0 Then Call drawCantiSlab(g, shape.xnum - 1, j, shape.xnum - 1, j + plan(shape.xnum - 1, j, 3), 2, plan(shape.xnum - 1, j, 18), plan(shape.xnum - 1, j, 12))
            Next
            For i = 0 To shape.xnum - 2
                ' Row 0 uses slot 15 with beam slot 13 (down), and the last row uses slot 16 with
                ' slot 14 (up); the far node is i plus the x span in slot 1.
                If plan(i, 0, 15) > 0 Then Call drawCantiSlab(g, i, 0, i + plan(i, 0, 1), 0, 3, plan(i, 0, 15), plan(i, 0, 13))
                If plan(i, shape.ynum - 1, 16) > 0 Then Call drawCantiSlab(g, i, shape.ynum - 1, i + plan(i, shape.ynum - 1, 1), shape.ynum - 1, 4, plan(i, shape.ynum - 1, 16), plan(i, shape.ynum - 1, 14))
            Next

            'draw beam
            For i = 0 To shape.xnum - 2
                For j = 0 To shape.ynum - 1
                    ' A beam along x starts at node (i, j) and ends at node (i + span, j).
                    If plan(i, j, 0) > 0 And plan(i, j, 1) > 0 Then
                        Call drawBeam(g, i, j, i + plan(i, j, 1), j, plan(i, j, 0))
                    End If
                Next
            Next
            For i = 0 To shape.xnum - 1
                For j = 0 To shape.ynum - 2
                    ' A beam along y starts at node (i, j) and ends at node (i, j + span).
                    If plan(i, j, 2) > 0 And plan(i, j, 3) > 0 Then
                        Call drawBeam(g, i, j, i, j + plan(i, j, 3), plan(i, j, 2))
                    End If
                Next
            Next

            'draw autocanti
            For i = 0 To shape.xnum - 1
                For j = 0 To shape.ynum - 1
                    For dir As Integer = 1 To 4
                        ' The cantilever beam for direction dir is stored at plan slot 10 + dir,
                        ' 11 to 14.
                        If plan(i, j, 10 + dir) > 0 Then _
                                Call drawCantiBeam(g, i, j, dir, plan(i, j, 10 + dir))
                    Next
                Next
            Next

            'draw walls
            For i = 0 To shape.xnum - 2
                For j = 0 To shape.ynum - 1
                    ' A wall is drawn only where a beam index exists in the same direction;
                    ' drawWall reads the span from slot 1 or 3 itself.
                    If plan(i, j, 0) > 0 And plan(i, j, 4) > 0 Then
                        Call drawWall(g, i, j, 0, plan(i, j, 4))
                    End If
                Next
            Next
            For i = 0 To shape.xnum - 1
                For j = 0 To shape.ynum - 2
                    If plan(i, j, 2) > 0 And plan(i, j, 5) > 0 Then
                        Call drawWall(g, i, j, 1, plan(i, j, 5))
                    End If
                Next
            Next

            'draw nodes
            If viewContents = 0 Then
                ' viewContents picks the overlay: 0 draws node circles, 1 adds wall names, 2 adds
                ' slab set names and 3 draws loads.
                For i = 0 To shape.xnum - 1
                    For j = 0 To shape.ynum - 1
                        Call drawNode(g, i, j)
                    Next
                Next
            End If

            If viewContents = 3 Then
                For i = 0 To shape.xnum - 2
                    For j = 0 To shape.ynum - 1
                        ' Loads along x come from slot 9 and need the x span in slot 1. Loads
                        ' along y come from slot 10 and need slot 3.
                        If plan(i, j, 1) > 0 And plan(i, j, 9) > 0 Then Call drawUserLoad(g, i, j, 0, plan(i, j, 9))
                    Next
                Next
                For i = 0 To shape.xnum - 1
                    For j = 0 To shape.ynum - 2
                        If plan(i, j, 3) > 0 And plan(i, j, 10) > 0 Then Call drawUserLoad(g, i, j, 1, plan(i, j, 10))

                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills a band 4 px thick (canH on each side) between the two node pixels, with the name
    ''' centred over it. If the nodes share neither a row nor a column, nothing is drawn. Example:
    ''' nodes at (100,300) and (200,300) give a band from y 298 to 302, and the name is centred on x
    ''' 150.
    ''' </summary>
    Private Sub drawBeam(ByVal g As Graphics, ByVal nx1 As Integer, ByVal ny1 As Integer, ByVal nx2 As Integer, ByVal ny2 As Integer, ByVal index As Integer)
        '-------------------------------------------------------------------------------------
        'Purpose: subroutine, draw beam from n1 to n2 nodes
        'Input:   graphic object, 2 nodes, beam's index
        '-------------------------------------------------------------------------------------
        Dim canH As Integer = 2
        Dim myBrush As New SolidBrush(colorBeam)
        Dim textBrush As New SolidBrush(colorText)
        Dim xol1 As Integer = viewPlan(nx1, ny1, 0)
        Dim yol1 As Integer = viewPlan(nx1, ny1, 1)
        Dim xol2 As Integer = viewPlan(nx2, ny2, 0)
        Dim yol2 As Integer = viewPlan(nx2, ny2, 1)
        Dim fwall As New GraphicsPath()

        ' Same grid row means a horizontal beam; otherwise same column means a vertical one.
        If (ny1 = ny2) Then     'beam along x
            Dim p1 As New Point(xol1, yol1 - canH)
            Dim p2 As New Point(xol1, yol1 + canH)
            Dim p3 As New Point(xol2, yol2 + canH)
            Dim p4 As New Point(xol2, yol2 - canH)
            Dim p As Point
            '            beam's rectangle
            fwall.AddPolygon(New Point() {p1, p2, p3, p4})
            g.FillPath(myBrush, fwall)
            'write beam's name
            p = posString(listBeam(index).name, (xol1 + xol2) \ 2, (yol1 + yol2) \ 2, 0)
            ' The name sits one font height plus 4 px above the beam's centre line.
            g.DrawString(listBeam(index).name, stdFont, textBrush, p.X, p.Y - hFont - 4)

        ElseIf (nx1 = nx2) Then
            Dim p1 As New Point(xol1 - canH, yol1)
            Dim p2 As New Point(xol1 + canH, yol1)
            Dim p3 As New Point(xol2 + canH, yol2)
            Dim p4 As New Point(xol2 - canH, yol2)
            Dim p As Point

            fwall.AddPolygon(New Point() {p1, p2, p3, p4})
            g.FillPath(myBrush, fwall)
            'write beam's name
            p = posString(listBeam(index).name, (xol1 + xol2) \ 2, (yol1 + yol2) \ 2, 1)
            ' Vertical beams get a name rotated to read upward, placed left of the beam.
            drawRotate90(g, listBeam(index).name, stdFont, textBrush, p.X, p.Y)
        End If
    End Sub

    ''' <summary>
    ''' Draws a 4 px bar outward from the node; its length is listBeam(index).dati(20) in real units
    ''' divided by lenPix, e.g. 150 / 10 = 15 px. dir 1 is left, 2 right, 3 down, and any other
    ''' value is treated as up.
    ''' </summary>
    Private Sub drawCantiBeam(ByVal g As Graphics, ByVal nx1 As Integer, ByVal ny1 As Integer, ByVal dir As Integer, ByVal index As Integer)
        '-------------------------------------------------------------------------------------
        'Purpose: subroutine, draw cantilever beam starting from node n1
        'Input:   graphic object, node, direction (1 left, 2 right, 3 down, else up), beam's index
        '-------------------------------------------------------------------------------------
        Dim beaCanti As Integer = listBeam(index).dati(20) / lenPix
        Dim canH As Integer = 2
        Dim xi, yi, dx, dy As Integer
        ' For left and up, the origin is moved back by the bar length, because FillRectangle needs
        ' a positive width and height that end at the node.
        Select Case dir
            Case 1                      'left
                xi = viewPlan(nx1, ny1, 0) - beaCanti
                yi = viewPlan(nx1, ny1, 1) - canH
                dx = beaCanti
                dy = 2 * canH
            Case 2                      'right
                xi = viewPlan(nx1, ny1, 0)
                yi = viewPlan(nx1, ny1, 1) - canH
                dx = beaCanti
                dy = 2 * canH
            Case 3                      'down
                xi = viewPlan(nx1, ny1, 0) - canH
                yi = viewPlan(nx1, ny1, 1)
                dx = 2 * canH
                dy = beaCanti
            Case Else                   'up
                xi = viewPlan(nx1, ny1, 0) - canH
                yi = viewPlan(nx1, ny1, 1) - beaCanti
                dx = 2 * canH
                dy = beaCanti
        End Select

        Dim myBrush As New SolidBrush(colorBeam)
        Dim textBrush As New SolidBrush(colorText)

        '            beam's rectangle
        g.FillRectangle(myBrush, xi, yi, dx, dy)
        'write beam's name
        Dim p As Point
        ' \ binds tighter than +, so xi + dx \ 2 is the bar's midpoint; horizontal bars get a
        ' plain label, vertical ones a rotated label.
        If dir < 3 Then
            p = posString(listBeam(index).name, xi + dx \ 2, yi, 0)
            g.DrawString(listBeam(index).name, stdFont, textBrush, p.X, p.Y - hFont - 4)
        Else
            p = posString(listBeam(index).name, xi, yi + dy \ 2, 1)
            drawRotate90(g, listBeam(index).name, stdFont, textBrush, p.X, p.Y)
        End If
    End Sub

    ''' <summary>
    ''' Measures the real distance between the two end nodes, asks infoWallPlan for the wall
    ''' segments along it in real units, and fills each segment as a 4 px band between the node
    ''' pixels. The wall set's name is added only in viewContents 1.
    ''' </summary>
    Private Sub drawWall(ByVal g As Graphics, ByVal nx As Integer, ByVal ny As Integer, ByVal xy As Integer, ByVal index As Integer)
        '-------------------------------------------------------------------------------------
        'Purpose: draw wall(s) forming the wall set number index
        'Input:   graphic object, x,y node, 
        '         xy=0 parallel to x, else parallel to y
        '         index of wall set
        '-------------------------------------------------------------------------------------
        Dim x1 As Integer = viewPlan(nx, ny, 0)
        Dim y1 As Integer = viewPlan(nx, ny, 1)
        Dim x2, y2, dx, dy As Integer
        Dim wallL As Integer
        Dim nWall As Integer
        Dim sizeW(,) As Integer

        If xy = 0 Then
            ' dx and dy are real-unit offsets from posPlan, used for the true length; x2 and y2
            ' are the far node's screen pixels, used for drawing.
            dx = posPlan(nx + plan(nx, ny, 1), ny, 0) - posPlan(nx, ny, 0)
            dy = posPlan(nx + plan(nx, ny, 1), ny, 1) - posPlan(nx, ny, 1)
            x2 = viewPlan(nx + plan(nx, ny, 1), ny, 0)
            y2 = viewPlan(nx + plan(nx, ny, 1), ny, 1)
        Else
            dx = posPlan(nx, ny + plan(nx, ny, 3), 0) - posPlan(nx, ny, 0)
            dy = posPlan(nx, ny + plan(nx, ny, 3), 1) - posPlan(nx, ny, 1)
            x2 = viewPlan(nx, ny + plan(nx, ny, 3), 0)
            y2 = viewPlan(nx, ny + plan(nx, ny, 3), 1)
        End If

        ' Math.Sqrt returns a Double that rounds into the Integer, e.g. offsets 3000 and 4000 give
        ' 5000.
        wallL = Math.Sqrt(dx * dx + dy * dy)    'wall's length in real scale
        ' There is room for three segments, each row holding a start and an end offset along the
        ' wall. The loop below reads nWall rows, so infoWallPlan must return at most 3.
        ReDim sizeW(2, 1)
        ' infoWallPlan fills sizeW with start and end offsets in real units and returns how many
        ' rows are valid.
        nWall = infoWallPlan(wallL, index, sizeW)   'numbers of wall to draw

        'begin draw
        'generate coordinates inside wall's rectangle
        Dim distH = 2
        Dim myBrush As New SolidBrush(colorWall)
        Dim fwall As New GraphicsPath()
        Dim p1, p2, p3, p4 As New Point

        If xy = 0 Then     'wall parallel to x-axis
            Dim jx2, jy2, jx1, jy1 As Integer
            'one rectangle per wall segment along x1,y1 - x2,y2
            For i As Integer = 0 To nWall - 1
                ' Offsets are converted to pixels by dividing by lenPix; posOnLine returns the
                ' matching point on the screen line in jx and jy.
                posOnLine(x1, y1, x2, y2, sizeW(i, 0) / lenPix, jx1, jy1)                'compute 1D intermediate coordinates
                posOnLine(x1, y1, x2, y2, sizeW(i, 1) / lenPix, jx2, jy2)

                ' distH on each side gives a 4 px band across the wall line.
                p1.X = jx1                 'rectangle coordinates
                p1.Y = jy1 - distH
                p2.X = jx1
                p2.Y = jy1 + distH
                p3.X = jx2
                p3.Y = jy2 + distH
                p4.X = jx2
                p4.Y = jy2 - distH

                ' fwall keeps every polygon added so far, so each FillPath repaints the earlier
                ' segments as well as the new one.
                fwall.AddPolygon(New Point() {p1, p2, p3, p4})
                g.FillPath(myBrush, fwall)
            Next
        Else            'wall parallel to y-axis
            Dim jx2, jy2, jx1, jy1 As Integer
            'one rectangle per wall segment along x1,y1 - x2,y2

            For i As Integer = 0 To nWall - 1
                posOnLine(x1, y1, x2, y2, sizeW(i, 0) / lenPix, jx1, jy1)                'compute 1D intermediate coordinates
                posOnLine(x1, y1, x2, y2, sizeW(i, 1) / lenPix, jx2, jy2)

                p1.X = jx1 - distH
                p1.Y = jy1
                p2.X = jx1 + distH
                p2.Y = jy1
                p3.X = jx2 + distH
                p3.Y = jy2
                p4.X = jx2 - distH
                p4.Y = jy2

                fwall.AddPolygon(New Point() {p1, p2, p3, p4})
                g.FillPath(myBrush, fwall)
            Next
        End If
        ' Names use the wall brush: below the line for x walls, rotated and shifted 20 px right
        ' for y walls.
        If viewContents = 1 Then            'draw wall's name
            Dim p As Point
            If xy = 0 Then
                p = posString(listWall(index).name, (x1 + x2) \ 2, (y1 + y2) \ 2, 0)
                g.DrawString(listWall(index).name, stdFont, myBrush, p.X, p.Y + 4)
            Else
                p = posString(listWall(index).name, (x1 + x2) \ 2, (y1 + y2) \ 2, 1)
                drawRotate90(g, listWall(index).name, stdFont, myBrush, p.X + 20, p.Y)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws a slab set only when its design flag dati(9) is nonzero. A non-rectangular area is
    ''' filled as a polygon only for type dati(0) = 0. A rectangle is split by infoSlabPlan into
    ''' slab parts and up to two subbeams, and any wall gap in a subbeam is painted.
    ''' </summary>
    Private Sub drawSlab(ByVal g As Graphics, ByVal x0 As Integer, ByVal y0 As Integer, ByVal index As Integer)
        '-------------------------------------------------------------------------------------
        'Purpose: draw area 
        'Input:   graphic object, 
        '         x0,y0 node of the area
        '         index of slab set
        '-------------------------------------------------------------------------------------

        Dim myBrush As New SolidBrush(colorArea)
        Dim textBrush As New SolidBrush(colorText)
        Dim p As Point

        If listSlabSet(index).dati(9) Then      'if design
            ' Non-rectangular areas of any other dati(0) type draw nothing at all.
            If Not isSlabRect(x0, y0, plan(x0, y0, 7), plan(x0, y0, 8)) Then  'polygon = no rectangle
                If listSlabSet(index).dati(0) = 0 Then 'plastic free two ways
                    ' The four corners come from viewPlan, so the polygon follows the real node
                    ' positions even when they are not axis-aligned.
                    Dim xop1 As New Point(viewPlan(x0, y0, 0), viewPlan(x0, y0, 1))
                    Dim xop2 As New Point(viewPlan(x0 + plan(x0, y0, 7), y0, 0), viewPlan(x0 + plan(x0, y0, 7), y0, 1))
                    Dim xop3 As New Point(viewPlan(x0 + plan(x0, y0, 7), y0 + plan(x0, y0, 8), 0), viewPlan(x0 + plan(x0, y0, 7), y0 + plan(x0, y0, 8), 1))
                    Dim xop4 As New Point(viewPlan(x0, y0 + plan(x0, y0, 8), 0), viewPlan(x0, y0 + plan(x0, y0, 8), 1))
                    Dim fwall As New GraphicsPath()

                    fwall.AddPolygon(New Point() {xop1, xop2, xop3, xop4})
                    g.FillPath(myBrush, fwall)

                    'write plastic free area's name and its cover
                    p = posString(listSlab(listSlabSet(index).dati(4)).name, (xop1.X + xop3.X) \ 2, (xop1.Y + xop3.Y) \ 2, 0)
                    ' The name of slab dati(4) is centred on the midpoint of the diagonal xop1 to
                    ' xop3.
                    g.DrawString(listSlab(listSlabSet(index).dati(4)).name, stdFont, textBrush, p.X, p.Y - wFont)

                    If viewContents = 2 Then
                        textBrush.Color = If(colorMode = 0, Color.Gray, Color.DarkGray)
                        g.DrawString(listSlabSet(index).name, stdFont, textBrush, xop1.X + 8, xop1.Y - hFont - 8)
                    End If
                End If
            Else
                ' x1, y1 are the start node's pixels, x2 is the far column and y2 the far row;
                ' infoSlabPlan receives them as left, top, right, bottom.
                Dim x1 As Integer = viewPlan(x0, y0, 0)
                Dim x2 As Integer = viewPlan(x0 + plan(x0, y0, 7), y0, 0)
                Dim y2 As Integer = viewPlan(x0, y0 + plan(x0, y0, 8), 1)
                Dim y1 As Integer = viewPlan(x0, y0, 1)
                Dim sizeS(,), sizeB(,) As Integer
                Dim nSlab, nSubB As Integer

                ' The loops read rows 1 to nSlab and 1 to nSubB, so at most 3 slab parts and 2
                ' subbeams. The columns are two pixel corners plus a list index in column 4.
                ReDim sizeS(3, 4)
                ReDim sizeB(2, 4)
                Call infoSlabPlan(x1, y2, x2, y1, index, lenPix, sizeS, sizeB, nSlab, nSubB)
                For i = 1 To nSlab              'draw the slab parts
                    If sizeS(i, 4) > 0 Then     'mustn't draw subbeams
                        g.FillRectangle(myBrush, sizeS(i, 0), sizeS(i, 1), sizeS(i, 2) - sizeS(i, 0), sizeS(i, 3) - sizeS(i, 1))
                        p = posString(listSlab(sizeS(i, 4)).name, (sizeS(i, 0) + sizeS(i, 2)) \ 2, (sizeS(i, 1) + sizeS(i, 3)) \ 2, 0)
                        g.DrawString(listSlab(sizeS(i, 4)).name, stdFont, textBrush, p.X, p.Y - wFont)

                    End If
                Next

                'subbeams
                If nSubB > 0 Then
                    myBrush.Color = colorSubBeam
                    For i = 1 To nSubB
                        ' Equal y values mean a horizontal subbeam, drawn 2 px thick centred on
                        ' its line.
                        If sizeB(i, 1) = sizeB(i, 3) Then             ' subbeam paralleling to x-axis area-1 area-4

                            g.FillRectangle(myBrush, sizeB(i, 0), sizeB(i, 1) - 1, sizeB(i, 2) - sizeB(i, 0), 2)
                            p = posString(listSubBeam(sizeB(i, 4)).name, (sizeB(i, 0) + sizeB(i, 2)) \ 2, sizeB(i, 1), 0)
                            g.DrawString(listSubBeam(sizeB(i, 4)).name, stdFont, textBrush, p.X, p.Y - hFont - 4)

                            ' A subbeam with dati(2) > 0 has a wall gap that starts dati(5) from
                            ' the left end and is dati(4) long, painted in the wall colour.
                            ' Example: 100 and 50 with lenPix 10 start the gap 10 px in, 5 px
                            ' wide.
                            If listSubBeam(sizeB(i, 4)).dati(2) > 0 Then
                                x1 = sizeB(i, 0) + CInt(listSubBeam(sizeB(i, 4)).dati(5) / lenPix)     'wall position
                                x2 = x1 + CInt(listSubBeam(sizeB(i, 4)).dati(4) / lenPix)             'wall dimension
                                textBrush.Color = colorWall    'draw gap in subbeam
                                g.FillRectangle(textBrush, x1, sizeB(i, 1) - 1, x2 - x1, 2)
                            End If
                        Else                                                ' subbeam paralleling to y-axis area-2 area-3
                            ' The height is sizeB(i, 1) - sizeB(i, 3), so column 1 must hold the
                            ' lower end (larger pixel y).
                            g.FillRectangle(myBrush, sizeB(i, 0) - 1, sizeB(i, 3), 2, sizeB(i, 1) - sizeB(i, 3))
                            p = posString(listSubBeam(sizeB(i, 4)).name, sizeB(i, 0), (sizeB(i, 1) + sizeB(i, 3)) \ 2, 1)
                            drawRotate90(g, listSubBeam(sizeB(i, 4)).name, stdFont, textBrush, p.X, p.Y)

                            If listSubBeam(sizeB(i, 4)).dati(2) > 0 Then
                                ' For vertical subbeams, the gap is measured upward from the lower
                                ' end.
                                y1 = sizeB(i, 1) - CInt(listSubBeam(sizeB(i, 4)).dati(5) / lenPix)
                                y2 = y1 - CInt(listSubBeam(sizeB(i, 4)).dati(4) / lenPix)

                                textBrush.Color = colorWall    'draw gap in subbeam
                                g.FillRectangle(textBrush, sizeB(i, 0) - 1, y2, 2, y1 - y2)
                            End If
                        End If
                    Next
                End If
                If viewContents = 2 Then
                    textBrush.Color = If(colorMode = 0, Color.Gray, Color.DarkGray)
                    ' x1 to y2 may have been overwritten by gap bounds, so the label position is
                    ' recomputed from viewPlan.
                    g.DrawString(listSlabSet(index).name, stdFont, textBrush, viewPlan(x0, y0, 0) + 8, viewPlan(x0, y0, 1) - hFont - 8)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the grid pixels xPos and yPos rather than viewPlan. Fills a strip beaCanti px deep
    ''' outside the side x1,y1 to x2,y2, names its slab, and draws the slab set's subbeam as a 2 px
    ''' line on the outer edge with its name outside it. A dir outside 1 to 4 leaves the size zero.
    ''' </summary>
    Private Sub drawCantiSlab(ByVal g As Graphics, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal dir As Integer, ByVal idSlabSet As Integer, ByVal idBeam As Integer)
        '-------------------------------------------------------------------------------------
        ' draw cantilever area 
        ' Input:   graphic object, 
        '          x1,y1 - x2,y2 nodes of the side
        '          dir = 1 left, 2 right, 3 down, 4 up
        '          index of slab set and of cantilever beam
        '-------------------------------------------------------------------------------------
        Dim x0, y0, wx, wy As Integer
        Dim beaCanti As Integer = listBeam(idBeam).dati(20) / lenPix
        Dim subBeam As Integer

        Select Case dir
            Case 1
                x0 = xPos(x1) - beaCanti
                y0 = yPos(y2)
                wx = beaCanti
                ' The height is positive only when yPos(y2) < yPos(y1), that is, when the far row
                ' lies higher on screen.
                wy = yPos(y1) - yPos(y2)
            Case 2
                x0 = xPos(x1)
                y0 = yPos(y2)
                wx = beaCanti
                wy = yPos(y1) - yPos(y2)
            Case 3
                x0 = xPos(x1)
                y0 = yPos(y1)
                wy = beaCanti
                wx = xPos(x2) - xPos(x1)
            Case 4
                x0 = xPos(x1)
                y0 = yPos(y1) - beaCanti
                wy = beaCanti
                wx = xPos(x2) - xPos(x1)
        End Select

        Dim myBrush As New SolidBrush(colorArea)
        Dim textBrush As New SolidBrush(colorText)
        Dim p As Point
        ' The slab set stores the slab index in dati(4) and the subbeam index in dati(7).
        Dim subslab As Integer = listSlabSet(idSlabSet).dati(4)

        g.FillRectangle(myBrush, x0, y0, wx, wy)
        'write plastic free area's name and its cover
        p = posString(listSlab(subslab).name, x0 + wx \ 2, y0 + wy \ 2, 0)
        g.DrawString(listSlab(subslab).name, stdFont, textBrush, p.X, p.Y - wFont)

        'draw subbeam
        myBrush.Color = colorSubBeam
        subBeam = listSlabSet(idSlabSet).dati(7)
        'write subbeam's name
        If dir <= 2 Then
            ' For right strips the line moves to the far edge, so it always lies on the outer
            ' side.
            If dir = 2 Then x0 = x0 + beaCanti - 2
            g.FillRectangle(myBrush, x0, y0, 2, wy)
            p = posString(listSubBeam(subBeam).name, x0, y0 + wy \ 2, 1)
            ' Rotated text ends 4 px left of the given x, so left strips keep it there and right
            ' strips push it past the line by a font height plus 8 px.
            x0 = If(dir = 1, p.X, p.X + hFont + 8)
            drawRotate90(g, listSubBeam(subBeam).name, stdFont, textBrush, x0, p.Y)
        Else
            If dir = 3 Then y0 = y0 + beaCanti - 2
            g.FillRectangle(myBrush, x0, y0, wx, 2)
            p = posString(listSubBeam(subBeam).name, x0 + wx \ 2, y0, 0)
            ' Down strips put the name below the line and up strips put it above.
            y0 = If(dir = 3, p.Y + 4, p.Y - hFont - 4)
            g.DrawString(listSubBeam(subBeam).name, stdFont, textBrush, p.X, y0)
        End If
        If viewContents = 2 Then
            textBrush.Color = If(colorMode = 0, Color.Gray, Color.DarkGray)
            Select Case dir
                Case 1
                    ' Each case places the set name 8 px inside the strip's upper-left corner; the
                    ' down case lowers it to the strip's bottom edge.
                    g.DrawString(listSlabSet(idSlabSet).name, stdFont, textBrush, xPos(x1) - wx + 8, yPos(y2) + 8)
                Case 2
                    g.DrawString(listSlabSet(idSlabSet).name, stdFont, textBrush, xPos(x1) + 8, yPos(y2) + 8)
                Case 3
                    g.DrawString(listSlabSet(idSlabSet).name, stdFont, textBrush, xPos(x1) + 8, yPos(y1) + wy - hFont - 8)
                Case 4
                    g.DrawString(listSlabSet(idSlabSet).name, stdFont, textBrush, xPos(x1) + 8, yPos(y1) - hFont - 8)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Draws a circle of radius 5 with a 2 px pen; sel = 1 changes only the colour to OrangeRed,
    ''' and initDrawPlan always uses the default.
    ''' </summary>
    Private Sub drawNode(ByVal g As Graphics, ByVal xId As Integer, ByVal yId As Integer, Optional ByVal sel As Integer = 0)
        '-------------------------------------------------------------------------------------
        'Purpose: subroutine, draw node as circle, radium = 5
        'Input:   graphic object
        'Output:  Screen
        '-------------------------------------------------------------------------------------
        Dim xn As Integer = viewPlan(xId, yId, 0)
        Dim yn As Integer = viewPlan(xId, yId, 1)
        Dim nodeR As Integer = 5
        Dim myPen As New Pen(colorNode, 2)
        If sel = 1 Then        'selected node
            myPen.Color = Color.OrangeRed
            g.DrawEllipse(myPen, xn - nodeR, yn - nodeR, 2 * nodeR, 2 * nodeR)
        Else
            g.DrawEllipse(myPen, xn - nodeR, yn - nodeR, 2 * nodeR, 2 * nodeR)
        End If
    End Sub


    ''' <summary>
    ''' Estimates the text width as wFont times the character count and shifts the anchor. Example:
    ''' a 3-character name with wFont 7 gives xl = 21, and centring at x = 100 gives p.X = 100 - 10
    ''' = 90. Any pos other than 0 or 1 aligns right. Every call in this file uses the default pos
    ''' 0.
    ''' </summary>
    Private Function posString(ByVal s As String, ByVal x As Integer, ByVal y As Integer, ByVal xy As Integer, Optional pos As Integer = 0) As Point
        '-------------------------------------------------------------------------------------
        'Purpose: function, from center length line x1y1 - x2y2 select central point
        '         for placing name component; it compute left align coordinates
        'Input  : string length, coordinates
        '         xy = orientation, 0: parallel to x; 1 parallel to y
        '         pos = position 0: normal
        '         pos = 1; left oriented, pos > center cordinate
        'Output : Point containing coordinates
        '-------------------------------------------------------------------------------------
        Dim p As New Point
        ' The width estimate assumes every character is wFont wide.
        Dim xl As Integer = wFont * s.Length
        If xy = 0 Then  'parallel to x-axis
            If pos = 0 Then             'layout toll: center quote
                p.X = x - xl \ 2
            Else
                If pos = 1 Then
                    p.X = x                     'layout left: left quote
                Else
                    p.X = x - xl                     'layout right: right quote
                End If
            End If
            p.Y = y
        Else
            p.X = x
            If pos = 0 Then             'layout toll: center quote
                ' Vertical text is drawn upward from p.Y, so starting half its length below y
                ' centres it on y.
                p.Y = y + xl \ 2
            Else
                If pos = 1 Then
                    p.Y = y                     'layout left: left quote
                Else
                    p.Y = y + xl                     'layout right: right quote
                End If
            End If
        End If
        Return p
    End Function

    Private Sub drawRotate90(ByVal g As Graphics, ByVal s As String, ByVal fn As Font, ByVal sb As SolidBrush, ByVal x1 As Integer, ByVal y1 As Integer)
        '-------------------------------------------------------------------------------------
        'Purpose: rotate text 90 degree
        'Input:   x1,y1 point to write
        '         g graph
        '         s string to write
        '         fn font's name
        '         sb color brush
        'Output:  rotate text
        '-------------------------------------------------------------------------------------
        Dim xText As Integer = x1 - 4 - fn.Height
        ' After the -90 rotation the text runs upward from y1, and its glyphs span from xText to
        ' xText + fn.Height, so it ends 4 px left of x1.
        g.TranslateTransform(xText, y1)
        g.RotateTransform(-90)
        g.DrawString(s, fn, sb, 0, 0)
        ' ResetTransform restores the identity transform, which also drops any transform set on g
        ' before the call.
        g.ResetTransform()
    End Sub

#End Region


End Class
