' Prepares two XML design input files from the building model: one for floor slabs and one for
' secondary beams, each written after the user picks a save path. For slabs, calcSlab walks every
' floor cell that carries a slab set and splits it into panels by kind. setInfoSlab then keeps,
' per slab, the panel with the largest short span, the largest aspect ratio and the largest dmp
' value, and writeSlab writes up to three records per slab. For beams, calcSubBeam creates beam
' entries with newInfoBeam and turns panel areas into edge loads through calcOneSlab2, calcOneSlab
' and setLoadParam; it adds wall loads, and setInfoGroup chains beams that meet end to start into
' groups, which writeSubBeam writes one record each. The module-level arrays are rebuilt from
' index 0 on each button press, so each calculation runs immediately before its writer.
Imports System.IO
Imports System.Text

Public Class frmSubMemb
    ''' <summary>
    ''' Indexed like listSlab and reallocated by calcSlab on each run; only entries from index 1
    ''' with used above 0 are written.
    ''' </summary>
    Dim infoSlab() As OneInfoSlab
    ''' <summary>
    ''' Entries 1 to sumBeam are live; entry 0 is the blank left by initInfoBeam(0).
    ''' </summary>
    Dim infoBeam() As OneInfoBeam
    ''' <summary>
    ''' Entries 1 to sumGroup are live; entry 0 is the blank left by initInfoGroup(0).
    ''' </summary>
    Dim infoGroup() As OneInfoGroup
    Dim sumBeam As Integer
    Dim sumGroup As Integer
    ''' <summary>
    ''' Parameter labels looked up by the codes stored in cmqParam; codes 0 and 8 have no label, and
    ''' no row of cmqParam uses them.
    ''' </summary>
    Dim paramName() = {"", "A", "B", "C", "D", "w", "P1", "P2", "", "P", "n"}
    ''' <summary>
    ''' Row k describes load type k: column 0 holds how many parameters it takes, and columns 1
    ''' onward hold paramName codes in the order xmlCmqData writes them. It is filled in the Load
    ''' handler.
    ''' </summary>
    Dim cmqParam(16, 5) As Integer
    ''' <summary>
    ''' Tag name shared by every record in both output files.
    ''' </summary>
    Dim tagRecord As Object = "Record"
    ''' <summary>
    ''' When above 0, beamWeight and wallWeight subtract listResult(nz).stdSlab from the beam depth
    ''' and the storey height.
    ''' </summary>
    Public done As Integer
    ''' <summary>
    ''' A value of 0 selects the first radio button on load; the field is overwritten from the radio
    ''' buttons each time oneBeamRecord runs.
    ''' </summary>
    Public method As Integer

    ''' <summary>
    ''' Design summary of one slab, gathered over every panel that uses it; t and w come from the
    ''' slab's load entry.
    ''' </summary>
    Private Structure OneInfoSlab
        Dim maxLx As Integer
        Dim maxRatio As Double
        Dim maxDmp As Double
        ''' <summary>
        ''' Rows 0, 1 and 2 keep the panels that set the largest lx, ratio and dmp. Columns 0 to 7
        ''' hold lx, ly, nz, nx1, nx2, ny1, ny2 and canti, and column 8 is set to 1 when the row
        ''' repeats an earlier row and must not be written.
        ''' </summary>
        Dim pos(,) As Integer
        Dim t As Integer
        Dim w As Double
        ''' <summary>
        ''' Counts the panels that passed the load check in setInfoSlab; a slab left at 0 is neither
        ''' deduplicated nor written.
        ''' </summary>
        Dim used As Integer
    End Structure

    ''' <summary>
    ''' One secondary beam instance: id indexes listSubBeam, dir is 0 along x and 1 along y, and
    ''' group stays 0 until setInfoGroup assigns one.
    ''' </summary>
    Private Structure OneInfoBeam
        Dim id As Integer
        Dim dir As Integer
        ''' <summary>
        ''' Holds nz, nx1, nx2, ny1, ny2 and the cantilever flag; cantilever tip beams store -1 for
        ''' the end index on the axis across their direction.
        ''' </summary>
        Dim pos0() As Integer
        ''' <summary>
        ''' pos1 and pos2 are the start and end plan coordinates (x, y) in posPlan units; findBeamId
        ''' matches one beam's pos2 against another's pos1.
        ''' </summary>
        Dim pos1() As Integer
        Dim pos2() As Integer
        Dim span As Double
        Dim weight As Double
        Dim b As Integer
        Dim d As Integer
        ''' <summary>
        ''' At most five loads: loadStat columns are type code, status and label id, and loadData
        ''' holds up to five parameters per load.
        ''' </summary>
        Dim sumLoad As Integer
        Dim loadStat(,) As Integer
        Dim loadData(,) As Double
        Dim group As Integer
    End Structure

    ''' <summary>
    ''' A chain of beams joined end to start. idBeam lists the members in chain order (at most
    ''' eleven), and pos copies the first beam's pos0, with its end index widened to the last
    ''' appended beam.
    ''' </summary>
    Private Structure OneInfoGroup
        Dim dir As Integer
        Dim numBeam As Integer
        Dim idBeam() As Integer
        Dim pos() As Integer
    End Structure

    ''' <summary>
    ''' Derives total(3) for every load entry, fills the cmqParam table, and sets the method radio
    ''' button and the dark colours; it does no slab or beam calculation.
    ''' </summary>
    Private Sub frmSubMemb_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim num As Integer

        ' Index 0 is skipped; total(3) is the same sum that getWload later scales by 0.001.
        For num = 1 To listLoad.Count - 1
            listLoad(num).total(3) = listLoad(num).total(0) + listLoad(num).dati(9)
        Next

        ' Example: row 7 reads 5, 1, 2, 3, 4, 5, so a type 7 load writes five values named A, B,
        ' C, D and w, while row 3 writes P then n.
        cmqParam(1, 0) = 1
        cmqParam(1, 1) = 9

        cmqParam(2, 0) = 1
        cmqParam(2, 1) = 9

        cmqParam(3, 0) = 2
        cmqParam(3, 1) = 9
        cmqParam(3, 2) = 10

        cmqParam(4, 0) = 4
        cmqParam(4, 1) = 1
        cmqParam(4, 2) = 2
        cmqParam(4, 3) = 6
        cmqParam(4, 4) = 7

        cmqParam(5, 0) = 2
        cmqParam(5, 1) = 1
        cmqParam(5, 2) = 5

        cmqParam(6, 0) = 3
        cmqParam(6, 1) = 1
        cmqParam(6, 2) = 2
        cmqParam(6, 3) = 5

        cmqParam(7, 0) = 5
        cmqParam(7, 1) = 1
        cmqParam(7, 2) = 2
        cmqParam(7, 3) = 3
        cmqParam(7, 4) = 4
        cmqParam(7, 5) = 5

        cmqParam(8, 0) = 1
        cmqParam(8, 1) = 5

        cmqParam(9, 0) = 3
        cmqParam(9, 1) = 1
        cmqParam(9, 2) = 2
        cmqParam(9, 3) = 5

        cmqParam(10, 0) = 5
        cmqParam(10, 1) = 1
        cmqParam(10, 2) = 2
        cmqParam(10, 3) = 3
        cmqParam(10, 4) = 4
        cmqParam(10, 5) = 5

        cmqParam(11, 0) = 2
        cmqParam(11, 1) = 1
        cmqParam(11, 2) = 5

        cmqParam(12, 0) = 5
        cmqParam(12, 1) = 1
        cmqParam(12, 2) = 2
        cmqParam(12, 3) = 3
        cmqParam(12, 4) = 4
        cmqParam(12, 5) = 5

        cmqParam(13, 0) = 2
        cmqParam(13, 1) = 1
        cmqParam(13, 2) = 5

        cmqParam(14, 0) = 3
        cmqParam(14, 1) = 1
        cmqParam(14, 2) = 2
        cmqParam(14, 3) = 5

        cmqParam(15, 0) = 2
        cmqParam(15, 1) = 1
        cmqParam(15, 2) = 5

        cmqParam(16, 0) = 4
        cmqParam(16, 1) = 1
        cmqParam(16, 2) = 2
        cmqParam(16, 3) = 3
        cmqParam(16, 4) = 5

        ' Only 0 selects the first method; any other value selects the second.
        If method = 0 Then
            radMethod0.Checked = True
        Else
            radMethod1.Checked = True
        End If

        If colorMode = 1 Then
            Me.BackColor = Color.FromArgb(56, 56, 56)
            Me.ForeColor = Color.White

            setDarkButton(btnBeam)
            setDarkButton(btnSlab)
            setDarkButton(btnCancel)
        End If
    End Sub

    ''' <summary>
    ''' Fills infoSlab for every slab. Panel sizes come from grid spans in posPlan, are split
    ''' according to the slab-set kind and fed to setInfoSlab. Cantilever slabs are then added from
    ''' beam edges, and finally duplicate candidate rows are flagged so writeSlab skips them.
    ''' </summary>
    Private Sub calcSlab()
        Dim lx, ly As Integer
        Dim idSlab, numCantiSet, idKind As Integer

        ' Because the loop starts at 0, initInfoSlab first shrinks the array to one element, which
        ' drops the results of an earlier run. Slabs without a load index keep t and w at 0, and
        ' setInfoSlab ignores them.
        For idSlab = 0 To listSlab.Count - 1
            initInfoSlab(idSlab)
            If listSlab(idSlab).loadIndex > 0 Then
                infoSlab(idSlab).t = listLoad(listSlab(idSlab).loadIndex).dati(8)
                infoSlab(idSlab).w = getWload(listSlab(idSlab).loadIndex)
            End If
        Next

        ' Cantilever slab sets are kind 5; when there are none, the edge scan below is skipped
        ' entirely.
        numCantiSet = 0
        For idSlab = 1 To listSlabSet.Count - 1
            If listSlabSet(idSlab).dati(0) = 5 Then
                numCantiSet = numCantiSet + 1
            End If
        Next

        ' Floors are visited from index znum − 1 down to 0. For each cell, dati 6 is the slab-set
        ' index and dati 7 and 8 are the number of grid spans it covers in x and y; the cell is
        ' processed only when all three are positive.
        For nz = shape.znum - 1 To 0 Step -1
            For ni = 0 To shape.xnum - 2
                For nj = 0 To shape.ynum - 2
                    If listFloor(nz).dati(ni, nj, 6) > 0 And listFloor(nz).dati(ni, nj, 7) > 0 And listFloor(nz).dati(ni, nj, 8) > 0 Then
                        If isSlabRect(ni, nj, listFloor(nz).dati(ni, nj, 7), listFloor(nz).dati(ni, nj, 8)) Then
                            lx = posPlan(ni + listFloor(nz).dati(ni, nj, 7), nj, 0) - posPlan(ni, nj, 0)
                            ly = posPlan(ni, nj + listFloor(nz).dati(ni, nj, 8), 1) - posPlan(ni, nj, 1)
                        Else
                            ' For a non-rectangular cell, the span across shape2.dir is averaged
                            ' over the two opposite edges and rounded to an Integer; for example,
                            ' with dir 1, bottom and top widths of 5000 and 6000 give lx 5500.
                            If shape2.dir = 1 Then
                                ly = posPlan(ni, nj + listFloor(nz).dati(ni, nj, 8), 1) - posPlan(ni, nj, 1)
                                Dim d1 As Integer = posPlan(ni + listFloor(nz).dati(ni, nj, 7), nj, 0) - posPlan(ni, nj, 0)
                                Dim nj1 As Integer = nj + listFloor(nz).dati(ni, nj, 8)
                                Dim d2 As Integer = posPlan(ni + listFloor(nz).dati(ni, nj, 7), nj1, 0) - posPlan(ni, nj1, 0)
                                lx = 0.5 * (d1 + d2)
                            Else
                                lx = posPlan(ni + listFloor(nz).dati(ni, nj, 7), nj, 0) - posPlan(ni, nj, 0)
                                Dim d1 As Integer = posPlan(ni, nj + listFloor(nz).dati(ni, nj, 8), 1) - posPlan(ni, nj, 1)
                                Dim ni1 As Integer = ni + listFloor(nz).dati(ni, nj, 7)
                                Dim d2 As Integer = posPlan(ni1, nj + listFloor(nz).dati(ni, nj, 8), 1) - posPlan(ni1, nj, 1)
                                ly = 0.5 * (d1 + d2)
                            End If
                        End If
                        ' Kinds 1 and 2 go to slabDivideX and kinds 3 and 4 to slabDivideY; kind 5
                        ' and any other kind add nothing in this loop.
                        idKind = listSlabSet(listFloor(nz).dati(ni, nj, 6)).dati(0)
                        Select Case idKind
                            Case 0
                                ' The slab of a kind 0 set is its dati(4), a listSlab index.
                                setInfoSlab(listSlabSet(listFloor(nz).dati(ni, nj, 6)).dati(4), lx, ly, nz, ni, ni + listFloor(nz).dati(ni, nj, 7), nj, nj + listFloor(nz).dati(ni, nj, 8))
                            Case 1, 2
                                slabDivideX(listFloor(nz).dati(ni, nj, 6), lx, ly, nz, ni, ni + listFloor(nz).dati(ni, nj, 7), nj, nj + listFloor(nz).dati(ni, nj, 8))
                            Case 3, 4
                                slabDivideY(listFloor(nz).dati(ni, nj, 6), lx, ly, nz, ni, ni + listFloor(nz).dati(ni, nj, 7), nj, nj + listFloor(nz).dati(ni, nj, 8))
                        End Select
                    End If
                Next
            Next
        Next

        ' Cantilever slabs sit beside grid-line edges rather than in a cell. For each x-direction
        ' edge (dati 0 and 1 positive, dati 1 being its span count) and each side i, dati(15 + i)
        ' names the cantilever slab set, and dati(20) of beam dati(13 + i) is used as the panel's
        ' other side.
        If numCantiSet > 0 Then
            For nz = shape.znum - 1 To 0 Step -1
                ' nj runs to ynum − 1 because x-direction edges lie on every y grid line, not only
                ' between them.
                For nj = 0 To shape.ynum - 1
                    For ni = 0 To shape.xnum - 2
                        If listFloor(nz).dati(ni, nj, 0) > 0 And listFloor(nz).dati(ni, nj, 1) > 0 Then
                            For i = 0 To 1
                                If listFloor(nz).dati(ni, nj, 15 + i) > 0 Then
                                    lx = posPlan(ni + listFloor(nz).dati(ni, nj, 1), nj, 0) - posPlan(ni, nj, 0)
                                    ly = 0
                                    If listFloor(nz).dati(ni, nj, 13 + i) > 0 Then
                                        ly = listBeam(listFloor(nz).dati(ni, nj, 13 + i)).dati(20)
                                    End If
                                    If ly > 0 Then
                                        ' ny2 is passed as 0 and canti as 1, so oneSlabRecord
                                        ' names a single y axis and adds the cantilever suffix.
                                        setInfoSlab(listSlabSet(listFloor(nz).dati(ni, nj, 15 + i)).dati(4), lx, ly, nz, ni, ni + listFloor(nz).dati(ni, nj, 1), nj, 0, 1)
                                    End If
                                End If
                            Next
                        End If
                    Next
                Next

                ' The same scan for y-direction edges uses dati 2 and 3, cantilever sets in 17 + i
                ' and beams in 11 + i, and passes nx2 as 0.
                For ni = 0 To shape.xnum - 1
                    For nj = 0 To shape.ynum - 2
                        If listFloor(nz).dati(ni, nj, 2) > 0 And listFloor(nz).dati(ni, nj, 3) > 0 Then
                            For i = 0 To 1
                                If listFloor(nz).dati(ni, nj, 17 + i) > 0 Then
                                    ly = posPlan(ni, nj + listFloor(nz).dati(ni, nj, 3), 1) - posPlan(ni, nj, 1)
                                    lx = 0
                                    If listFloor(nz).dati(ni, nj, 11 + i) > 0 Then
                                        lx = listBeam(listFloor(nz).dati(ni, nj, 11 + i)).dati(20)
                                    End If
                                    If lx > 0 Then
                                        setInfoSlab(listSlabSet(listFloor(nz).dati(ni, nj, 17 + i)).dati(4), lx, ly, nz, ni, 0, nj, nj + listFloor(nz).dati(ni, nj, 3), 1)
                                    End If
                                End If
                            Next
                        End If
                    Next
                Next
            Next
        End If

        ' Row 1 is flagged when all eight stored values equal row 0, and row 2 when it equals row
        ' 0 or row 1, so a single panel that sets all three maxima is written once.
        For idSlab = 1 To infoSlab.Count - 1
            If infoSlab(idSlab).used > 0 Then
                Dim jud1 As Integer = 0
                Dim jud2 As Integer
                Dim jud3 As Integer
                For i = 0 To 7
                    If infoSlab(idSlab).pos(1, i) = infoSlab(idSlab).pos(0, i) Then
                        jud1 = jud1 + 1
                    End If
                Next
                If jud1 = 8 Then
                    infoSlab(idSlab).pos(1, 8) = 1
                End If
                jud2 = 0
                jud3 = 0
                For i = 0 To 7
                    If infoSlab(idSlab).pos(2, i) = infoSlab(idSlab).pos(0, i) Then
                        jud2 = jud2 + 1
                    End If
                    If infoSlab(idSlab).pos(2, i) = infoSlab(idSlab).pos(1, i) Then
                        jud3 = jud3 + 1
                    End If
                Next
                If jud2 = 8 Or jud3 = 8 Then
                    infoSlab(idSlab).pos(2, 8) = 1
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Splits a kind 1 or 2 cell into two strips stacked in y, y1 and y2 deep, and when dati(1) is
    ''' 1 or 2 cuts the first or second strip in x at dati(3). Example: xlen 6000, ylen 8000, kind
    ''' 1, dati(1) 1, dati(3) 2500 give panels 2500×4000 and 3500×4000 for slabs dati(4) and
    ''' dati(5), and 6000×4000 for slab dati(6).
    ''' </summary>
    Private Sub slabDivideX(ByVal index As Integer, ByVal xlen As Integer, ByVal ylen As Integer, ByVal nz As Integer, ByVal nx1 As Integer, ByVal nx2 As Integer, ByVal ny1 As Integer, ByVal ny2 As Integer)
        Dim num As Integer
        Dim idSlab(2) As Integer
        Dim panelLen(2, 1) As Integer
        Dim x1, x2, y1, y2 As Integer

        ' x1 and x2 stay 0 when dati(1) is 0, and the two-strip branch does not read them.
        If listSlabSet(index).dati(1) > 0 Then
            x1 = listSlabSet(index).dati(3)
            x2 = xlen - x1
        End If
        ' Kind 2 places the split at dati(2) from the low side; kind 1 halves ylen with integer
        ' division and gives both strips that half.
        If listSlabSet(index).dati(0) = 2 Then
            y1 = listSlabSet(index).dati(2)
            y2 = ylen - y1
        Else
            y1 = ylen \ 2
            y2 = y1
        End If
        If listSlabSet(index).dati(1) = 0 Then
            ' no crossing beam: two strips
            num = 2
            idSlab(0) = listSlabSet(index).dati(4)
            panelLen(0, 0) = xlen
            panelLen(0, 1) = y1
            idSlab(1) = listSlabSet(index).dati(5)
            panelLen(1, 0) = xlen
            panelLen(1, 1) = y2
        ElseIf listSlabSet(index).dati(1) = 1 Then
            ' crossing beam in the first strip
            num = 3
            idSlab(0) = listSlabSet(index).dati(4)
            panelLen(0, 0) = x1
            panelLen(0, 1) = y1
            idSlab(1) = listSlabSet(index).dati(5)
            panelLen(1, 0) = x2
            panelLen(1, 1) = y1
            idSlab(2) = listSlabSet(index).dati(6)
            panelLen(2, 0) = xlen
            panelLen(2, 1) = y2
        Else
            ' crossing beam in the second strip
            num = 3
            idSlab(0) = listSlabSet(index).dati(4)
            panelLen(0, 0) = xlen
            panelLen(0, 1) = y1
            idSlab(1) = listSlabSet(index).dati(5)
            panelLen(1, 0) = x1
            panelLen(1, 1) = y2
            idSlab(2) = listSlabSet(index).dati(6)
            panelLen(2, 0) = x2
            panelLen(2, 1) = y2
        End If
        ' Every panel is reported with the whole cell's grid range, so each record names the cell,
        ' not the panel within it.
        For i = 0 To num - 1
            setInfoSlab(idSlab(i), panelLen(i, 0), panelLen(i, 1), nz, nx1, nx2, ny1, ny2)
        Next
    End Sub

    ''' <summary>
    ''' Mirror of slabDivideX with the strips side by side in x. Kind 4 takes x1 from dati(2) and
    ''' kind 3 halves xlen; a crossing beam set by dati(1) cuts the first or second strip in y at
    ''' dati(3).
    ''' </summary>
    Private Sub slabDivideY(ByVal index As Integer, ByVal xlen As Integer, ByVal ylen As Integer, ByVal nz As Integer, ByVal nx1 As Integer, ByVal nx2 As Integer, ByVal ny1 As Integer, ByVal ny2 As Integer)
        Dim num As Integer
        Dim idSlab(2) As Integer
        Dim panelLen(2, 1) As Integer
        Dim x1, x2, y1, y2 As Integer

        If listSlabSet(index).dati(0) = 4 Then
            x1 = listSlabSet(index).dati(2)
            x2 = xlen - x1
        Else
            x1 = xlen \ 2
            x2 = x1
        End If
        ' y1 and y2 stay 0 when dati(1) is 0; the two-strip branch uses ylen instead.
        If listSlabSet(index).dati(1) > 0 Then
            y1 = listSlabSet(index).dati(3)
            y2 = ylen - y1
        End If
        If listSlabSet(index).dati(1) = 0 Then
            ' no crossing beam: two strips
            num = 2
            idSlab(0) = listSlabSet(index).dati(4)
            panelLen(0, 0) = x1
            panelLen(0, 1) = ylen
            idSlab(1) = listSlabSet(index).dati(5)
            panelLen(1, 0) = x2
            panelLen(1, 1) = ylen
        ElseIf listSlabSet(index).dati(1) = 1 Then
            ' crossing beam in the first strip
            num = 3
            idSlab(0) = listSlabSet(index).dati(4)
            panelLen(0, 0) = x1
            panelLen(0, 1) = y1
            idSlab(1) = listSlabSet(index).dati(5)
            panelLen(1, 0) = x1
            panelLen(1, 1) = y2
            idSlab(2) = listSlabSet(index).dati(6)
            panelLen(2, 0) = x2
            panelLen(2, 1) = ylen
        Else
            ' crossing beam in the second strip
            num = 3
            idSlab(0) = listSlabSet(index).dati(4)
            panelLen(0, 0) = x1
            panelLen(0, 1) = ylen
            idSlab(1) = listSlabSet(index).dati(5)
            panelLen(1, 0) = x2
            panelLen(1, 1) = y1
            idSlab(2) = listSlabSet(index).dati(6)
            panelLen(2, 0) = x2
            panelLen(2, 1) = y2
        End If
        For i = 0 To num - 1
            setInfoSlab(idSlab(i), panelLen(i, 0), panelLen(i, 1), nz, nx1, nx2, ny1, ny2)
        Next
    End Sub

    ''' <summary>
    ''' Scores one panel of slab idSlab and copies it into each candidate row whose maximum it
    ''' beats. The sides are ordered so lx is the shorter, which makes ratio at least 1. Panels
    ''' whose slab has no load entry or zero thickness return before used is counted.
    ''' </summary>
    Private Sub setInfoSlab(ByVal idSlab As Integer, ByVal len1 As Integer, ByVal len2 As Integer, ByVal nz As Integer, ByVal nx1 As Integer, ByVal nx2 As Integer, ByVal ny1 As Integer, ByVal ny2 As Integer, Optional ByVal canti As Integer = 0)
        Dim lx, ly As Integer
        Dim dmp, wS As Double
        Dim idLoad As Integer

        If len1 < len2 Then
            lx = len1
            ly = len2
        Else
            lx = len2
            ly = len1
        End If
        Dim ratio As Double = ly / lx

        idLoad = listSlab(idSlab).loadIndex
        If idLoad = 0 Or listLoad(idLoad).dati(8) = 0 Then Exit Sub

        ' Below, wS is w less 24 × t/1000, and dmp grows with lx and with the ratio. Example: lx
        ' 4000, ly 6000 (ratio 1.5), w 6.0, t 150 give wS 2.4 and dmp = 0.02 × (0.8/0.9) × (1 +
        ' 0.24 + 0.4) × 4000 ≈ 116.6.
        infoSlab(idSlab).used += 1

        ' local load
        wS = infoSlab(idSlab).w - 24 * infoSlab(idSlab).t / 1000

        ' mu
        dmp = 0.02 * ((ratio - 0.7) / (ratio - 0.6)) * (1 + 0.1 * wS + 0.0001 * lx) * lx

        ' save the param
        If lx > infoSlab(idSlab).maxLx Then
            ' Row 0 follows the largest short side; on a tie the earlier panel stays, because the
            ' test is strict.
            infoSlab(idSlab).maxLx = lx
            infoSlab(idSlab).pos(0, 0) = lx
            infoSlab(idSlab).pos(0, 1) = ly
            infoSlab(idSlab).pos(0, 2) = nz
            infoSlab(idSlab).pos(0, 3) = nx1
            infoSlab(idSlab).pos(0, 4) = nx2
            infoSlab(idSlab).pos(0, 5) = ny1
            infoSlab(idSlab).pos(0, 6) = ny2
            infoSlab(idSlab).pos(0, 7) = canti
        End If

        ' Ratio must exceed the stored maximum by more than 0.01, so a nearly equal later panel
        ' does not replace the first one found.
        If ratio > infoSlab(idSlab).maxRatio + 0.01 Then
            infoSlab(idSlab).maxRatio = ratio
            infoSlab(idSlab).pos(1, 0) = lx
            infoSlab(idSlab).pos(1, 1) = ly
            infoSlab(idSlab).pos(1, 2) = nz
            infoSlab(idSlab).pos(1, 3) = nx1
            infoSlab(idSlab).pos(1, 4) = nx2
            infoSlab(idSlab).pos(1, 5) = ny1
            infoSlab(idSlab).pos(1, 6) = ny2
            infoSlab(idSlab).pos(1, 7) = canti
        End If

        ' Row 2 follows the largest dmp under the same 0.01 margin.
        If dmp > infoSlab(idSlab).maxDmp + 0.01 Then
            infoSlab(idSlab).maxDmp = dmp
            infoSlab(idSlab).pos(2, 0) = lx
            infoSlab(idSlab).pos(2, 1) = ly
            infoSlab(idSlab).pos(2, 2) = nz
            infoSlab(idSlab).pos(2, 3) = nx1
            infoSlab(idSlab).pos(2, 4) = nx2
            infoSlab(idSlab).pos(2, 5) = ny1
            infoSlab(idSlab).pos(2, 6) = ny2
            infoSlab(idSlab).pos(2, 7) = canti
        End If
    End Sub

    ''' <summary>
    ''' Resizes infoSlab to end at index, keeping earlier entries (for index 0 this shrinks it), and
    ''' gives the entry at index a fresh 3×9 pos table; a newly added entry starts with zero maxima,
    ''' t, w and used.
    ''' </summary>
    Private Sub initInfoSlab(ByVal index As Integer)
        ReDim Preserve infoSlab(index)
        ReDim infoSlab(index).pos(2, 8)
    End Sub

    ''' <summary>
    ''' Writes the slab XML file at aPath, replacing any existing file, with one record for each
    ''' unflagged candidate row of every used slab, and returns the number of records.
    ''' </summary>
    Private Function writeSlab(ByVal aPath As String) As Integer
        Dim sumSlab As Integer
        Dim idSlab As Integer
        Dim idPos As Integer
        Dim tagName As String = "スラブの設計"

        If File.Exists(aPath) Then
            File.Delete(aPath)
        End If

        ' File.OpenWrite does not truncate an existing file, which is why the file is deleted
        ' first.
        Dim bin As FileStream = File.OpenWrite(aPath)
        ' Encoding.UTF8 makes the writer emit a byte-order mark ahead of the XML declaration.
        Dim writer As New StreamWriter(bin, Encoding.UTF8)

        writer.WriteLine("<?xml version='1.0' encoding='UTF-8'?>")
        writer.WriteLine(xmlOpenTag(tagName))
        sumSlab = 0
        For idSlab = 1 To infoSlab.Count - 1
            If infoSlab(idSlab).used > 0 Then
                For idPos = 0 To 2
                    If infoSlab(idSlab).pos(idPos, 8) = 0 Then
                        writer.WriteLine(xmlOpenTag(tagRecord))
                        writer.WriteLine(oneSlabRecord(idSlab, idPos))
                        writer.WriteLine(xmlCloseTag(tagRecord))
                        sumSlab = sumSlab + 1
                    End If
                Next
            End If
        Next
        ' When any record was written, an empty record follows the last one; writeSubBeam ends its
        ' file the same way.
        If sumSlab > 0 Then
            writer.WriteLine(xmlOpenTag(tagRecord))
            writer.WriteLine(xmlCloseTag(tagRecord))
        End If
        writer.WriteLine(xmlCloseTag(tagName))
        writer.Flush()
        writer.Close()
        bin.Close()

        Return sumSlab
    End Function

    ''' <summary>
    ''' Builds the inner XML of one slab record from candidate row idPos. Panel sides are scaled by
    ''' 0.001 with two decimals (4000 becomes 4.00). The concrete grade comes from shape.dati(7),
    ''' with shape.dati(4) as its γ attribute.
    ''' </summary>
    Private Function oneSlabRecord(ByVal idSlab As Integer, ByVal idPos As Integer) As String
        Dim pos(7) As Integer
        Dim instruction, data As String
        Dim recordName As String

        For i = 0 To 7
            pos(i) = infoSlab(idSlab).pos(idPos, i)
        Next

        recordName = listSlab(idSlab).name & " : " & shape.zname(pos(2)) & "階/"
        ' A zero end index, as stored for cantilever rows, names a single axis instead of a range.
        If pos(4) = 0 Then
            recordName = recordName & shape.xname(pos(3)) & "軸/"
        Else
            recordName = recordName & shape.xname(pos(3)) & "-" & shape.xname(pos(4)) & "軸/"
        End If
        If pos(6) = 0 Then
            recordName = recordName & shape.yname(pos(5)) & "軸"
        Else
            recordName = recordName & shape.yname(pos(5)) & "-" & shape.yname(pos(6)) & "軸"
        End If
        If pos(7) > 0 Then
            recordName = recordName & " ( 片持梁付き )"
        End If

        data = xmlElement("Name", recordName, "")
        data = data & xmlElement("lx", (0.001 * pos(0)).ToString("0.00"), "")
        data = data & xmlElement("ly", (0.001 * pos(1)).ToString("0.00"), "")
        data = data & xmlElement("t", infoSlab(idSlab).t, "")
        data = data & xmlElement("w", infoSlab(idSlab).w.ToString("0.00"), "")
        instruction = "Fc" & shape.dati(7)
        data = data & xmlElement("コンクリート材料", instruction,
                xmlProp("γ", shape.dati(4)))
        data = data & xmlElement("fit", "1", "")

        Return data
    End Function

    ''' <summary>
    ''' Rebuilds infoBeam on each run. Per floor, kind 1 to 4 cells become a main beam plus an
    ''' optional crossing beam, each with its slab and wall loads, and cantilever tip beams are then
    ''' added along edges that carry cantilever slabs. Finally, setInfoGroup chains the beams.
    ''' </summary>
    Private Sub calcSubBeam()
        Dim numCantiSet, idKind As Integer
        Dim ly, lx As Integer

        numCantiSet = 0
        For idSlab = 1 To listSlabSet.Count - 1
            If listSlabSet(idSlab).dati(0) = 5 Then
                numCantiSet = numCantiSet + 1
            End If
        Next

        ' Setting sumBeam to 0 and calling initInfoBeam(0) discard every beam from a previous run.
        sumBeam = 0
        initInfoBeam(0)

        For nz = shape.znum - 1 To 0 Step -1
            ' divide the large slab
            For ni = 0 To shape.xnum - 2
                For nj = 0 To shape.ynum - 2
                    ' Unlike calcSlab, the spans here always come from the cell's first row and
                    ' column of posPlan, with no averaging for non-rectangular cells.
                    If listFloor(nz).dati(ni, nj, 6) > 0 And listFloor(nz).dati(ni, nj, 7) > 0 And listFloor(nz).dati(ni, nj, 8) > 0 Then
                        lx = posPlan(ni + listFloor(nz).dati(ni, nj, 7), nj, 0) - posPlan(ni, nj, 0)
                        ly = posPlan(ni, nj + listFloor(nz).dati(ni, nj, 8), 1) - posPlan(ni, nj, 1)
                        idKind = listSlabSet(listFloor(nz).dati(ni, nj, 6)).dati(0)
                        ' Kind 0 and 5 cells create no beam here; cantilever beams come from the
                        ' edge scan below.
                        Select Case idKind
                            Case 1, 2
                                beamDivideX(listFloor(nz).dati(ni, nj, 6), lx, ly, nz, ni, ni + listFloor(nz).dati(ni, nj, 7), nj, nj + listFloor(nz).dati(ni, nj, 8))
                            Case 3, 4
                                beamDivideY(listFloor(nz).dati(ni, nj, 6), lx, ly, nz, ni, ni + listFloor(nz).dati(ni, nj, 7), nj, nj + listFloor(nz).dati(ni, nj, 8))
                        End Select
                    End If
                Next
            Next

            ' cantilever beams
            If numCantiSet > 0 Then
                ' Same edge scan as in calcSlab: listBeam dati(20) gives the overhang that places
                ' the tip beam, and i (0 or 1) chooses which side of the grid line it lies on.
                For nj = 0 To shape.ynum - 1
                    For ni = 0 To shape.xnum - 2
                        If listFloor(nz).dati(ni, nj, 0) > 0 And listFloor(nz).dati(ni, nj, 1) > 0 Then
                            For i = 0 To 1
                                If listFloor(nz).dati(ni, nj, 15 + i) > 0 Then
                                    ly = 0
                                    If listFloor(nz).dati(ni, nj, 13 + i) > 0 Then
                                        ly = listBeam(listFloor(nz).dati(ni, nj, 13 + i)).dati(20)
                                    End If
                                    If ly > 0 Then
                                        beamCantiX(listFloor(nz).dati(ni, nj, 15 + i), ly, nz, ni, ni + listFloor(nz).dati(ni, nj, 1), nj, i)
                                    End If
                                End If
                            Next
                        End If
                    Next
                Next
                For ni = 0 To shape.xnum - 1
                    For nj = 0 To shape.ynum - 2
                        If listFloor(nz).dati(ni, nj, 2) > 0 And listFloor(nz).dati(ni, nj, 3) > 0 Then
                            For i = 0 To 1
                                If listFloor(nz).dati(ni, nj, 17 + i) > 0 Then
                                    lx = 0
                                    If listFloor(nz).dati(ni, nj, 11 + i) > 0 Then
                                        lx = listBeam(listFloor(nz).dati(ni, nj, 11 + i)).dati(20)
                                    End If
                                    If lx > 0 Then
                                        beamCantiY(listFloor(nz).dati(ni, nj, 17 + i), lx, nz, ni, nj, nj + listFloor(nz).dati(ni, nj, 3), i)
                                    End If
                                End If
                            Next
                        End If
                    Next
                Next
            End If
        Next

        ' Grouping runs only after every beam exists, because findBeamId searches the whole list
        ' for a successor.
        setInfoGroup()
    End Sub

    ''' <summary>
    ''' Creates the main x-direction beam of a kind 1 or 2 cell at y offset y1, plus an optional
    ''' crossing y-direction beam at x offset dati(3). Each strip's x-edge loads go to the main
    ''' beam, and the y-edge loads of a split strip go to the crossing beam; wall loads come last.
    ''' Nothing is loaded when the slab set names no main sub-beam in dati(7).
    ''' </summary>
    Private Sub beamDivideX(ByVal index As Integer, ByVal xlen As Integer, ByVal ylen As Integer, ByVal nz As Integer, ByVal nx1 As Integer, ByVal nx2 As Integer, ByVal ny1 As Integer, ByVal ny2 As Integer)
        Dim posX1(1) As Integer
        Dim posX2(1) As Integer
        Dim idBeam As Integer
        Dim y1, y2 As Integer
        Dim splitPos As Integer

        ' The beam along the long span ( x direction )
        posX1(0) = posPlan(nx1, ny1, 0)
        posX2(0) = posX1(0) + xlen
        If listSlabSet(index).dati(0) = 1 Then
            y1 = ylen \ 2
            y2 = y1
        Else
            y1 = listSlabSet(index).dati(2)
            y2 = ylen - y1
        End If
        ' Example: origin (1000, 2000), xlen 6000, ylen 8000 and kind 1 put the beam from (1000,
        ' 6000) to (7000, 6000).
        posX1(1) = posPlan(nx1, ny1, 1) + y1
        posX2(1) = posX1(1)
        idBeam = newInfoBeam(listSlabSet(index).dati(7), 0, nz, nx1, nx2, ny1, ny2, posX1, posX2)

        'number of beams which is perpendicular to the long span
        If idBeam = 0 Then Exit Sub

        Dim posY1() As Integer
        Dim posY2() As Integer
        Dim idCross As Integer
        Dim load1(,) As Double
        Dim load2(,) As Double
        Dim loadSum1, loadSum2, loadType1() As Integer
        Dim loadType2() As Integer
        Dim idSlab1, x1 As Integer
        Dim sub2 As Integer

        ReDim posY1(1)
        ReDim posY2(1)

        idCross = 0
        ' dati(1) 1 runs the crossing beam through the first strip (from the cell edge to y1), and
        ' 2 through the second (from y1 to ylen). dati(8) names its sub-beam; when that is 0,
        ' idCross stays 0, and the later loadInfoBeam2 calls on it do nothing.
        If listSlabSet(index).dati(1) > 0 Then
            ' setup for the condition type 3 and 4
            x1 = listSlabSet(index).dati(3)

            ' create the beams in the conditon type 3 and 4
            posY1(0) = posPlan(nx1, ny1, 0) + x1
            posY2(0) = posY1(0)
            If listSlabSet(index).dati(1) = 1 Then
                posY1(1) = posPlan(nx1, ny1, 1)
                posY2(1) = posY1(1) + y1
            Else
                posY1(1) = posPlan(nx1, ny1, 1) + y1
                posY2(1) = posPlan(nx1, ny1, 1) + ylen
            End If
            idCross = newInfoBeam(listSlabSet(index).dati(8), 1, nz, nx1, nx2, ny1, ny2, posY1, posY2)
        End If

        ' Fresh tables sized for the at most three loads per side that calcOneSlab2 returns.
        ReDim loadType1(2)
        ReDim loadType2(2)
        ReDim load1(2, 4)
        ReDim load2(2, 4)

        ' Strip 1 uses slab dati(4). When it carries the crossing beam, x1 is reused to hold its
        ' second slab dati(5), and sub2 2 splits the strip in x at dati(3).
        idSlab1 = listSlabSet(index).dati(4)
        x1 = 0
        sub2 = 0
        splitPos = 0
        If listSlabSet(index).dati(1) = 1 Then
            x1 = listSlabSet(index).dati(5)
            sub2 = 2
            splitPos = listSlabSet(index).dati(3)
        End If
        ' The main beam lies along x, so it takes the x-edge loads (loadSum1); the y-edge loads
        ' (loadSum2) belong to the crossing beam.
        calcOneSlab2(xlen, y1, sub2, splitPos, idSlab1, x1, loadSum1, loadSum2, loadType1, loadType2, load1, load2)
        loadInfoBeam2(idBeam, loadSum1, loadType1, load1)
        If sub2 > 0 Then
            loadInfoBeam2(idCross, loadSum2, loadType2, load2)
            If listSubBeam(listSlabSet(index).dati(8)).dati(2) > 0 Then
                ' wallWeight clears loadSum2, loadType2 and load2, so the slab loads must reach the
                ' beam before this call.
                wallWeight(listSlabSet(index).dati(8), nz, y1, loadSum2, loadType2, load2)
                If loadSum2 > 0 Then
                    loadInfoBeam2(idCross, loadSum2, loadType2, load2, 1)
                End If
            End If
        End If

        ' With the crossing beam in strip 1, slabs dati(4) and dati(5) are used up, so strip 2 is
        ' dati(6); otherwise strip 2 is dati(5), and if it is split its second part is dati(6).
        If listSlabSet(index).dati(1) = 1 Then
            idSlab1 = listSlabSet(index).dati(6)
        Else
            idSlab1 = listSlabSet(index).dati(5)
        End If
        x1 = 0
        sub2 = 0
        splitPos = 0
        If listSlabSet(index).dati(1) = 2 Then
            x1 = listSlabSet(index).dati(6)
            sub2 = 2
            splitPos = listSlabSet(index).dati(3)
        End If
        ' The main beam is the shared edge of both strips, so it also receives strip 2's x-edge
        ' loads.
        calcOneSlab2(xlen, y2, sub2, splitPos, idSlab1, x1, loadSum1, loadSum2, loadType1, loadType2, load1, load2)
        loadInfoBeam2(idBeam, loadSum1, loadType1, load1)
        If sub2 > 0 Then
            loadInfoBeam2(idCross, loadSum2, loadType2, load2)
            If listSubBeam(listSlabSet(index).dati(8)).dati(2) > 0 Then
                wallWeight(listSlabSet(index).dati(8), nz, y2, loadSum2, loadType2, load2)
                If loadSum2 > 0 Then
                    loadInfoBeam2(idCross, loadSum2, loadType2, load2, 1)
                End If
            End If
        End If

        ' wall and other EXT. load
        If listSubBeam(listSlabSet(index).dati(7)).dati(2) > 0 Then
            wallWeight(listSlabSet(index).dati(7), nz, xlen, loadSum1, loadType1, load1)
            If loadSum1 > 0 Then
                loadInfoBeam2(idBeam, loadSum1, loadType1, load1, 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of beamDivideX for kinds 3 and 4. The main beam runs along y at x offset x1 and
    ''' the optional crossing beam along x at y offset dati(3). The two load sides swap roles: the
    ''' main beam takes the y-edge loads (loadSum2) and the crossing beam the x-edge loads
    ''' (loadSum1).
    ''' </summary>
    Private Sub beamDivideY(ByVal index As Integer, ByVal xlen As Integer, ByVal ylen As Integer, ByVal nz As Integer, ByVal nx1 As Integer, ByVal nx2 As Integer, ByVal ny1 As Integer, ByVal ny2 As Integer)
        Dim posY1(1) As Integer
        Dim posY2(1) As Integer
        Dim idBeam As Integer
        Dim x1, x2 As Integer

        ' The beam along the long span ( y direction )
        posY1(1) = posPlan(nx1, ny1, 1)
        posY2(1) = posY1(1) + ylen
        If listSlabSet(index).dati(0) = 3 Then
            x1 = xlen \ 2
            x2 = x1
        Else
            x1 = listSlabSet(index).dati(2)
            x2 = xlen - x1
        End If
        posY1(0) = posPlan(nx1, ny1, 0) + x1
        posY2(0) = posY1(0)
        idBeam = newInfoBeam(listSlabSet(index).dati(7), 1, nz, nx1, nx2, ny1, ny2, posY1, posY2)

        'number of beams which is perpendicular to the long span
        If idBeam = 0 Then Exit Sub

        Dim posX1() As Integer
        Dim posX2() As Integer
        Dim idCross As Integer
        Dim load1(,) As Double
        Dim load2(,) As Double
        Dim loadSum1, loadSum2, loadType1() As Integer
        Dim loadType2() As Integer
        Dim idSlab1, idSlab2, y1 As Integer
        Dim sub2, splitPos As Integer

        ReDim posX1(1)
        ReDim posX2(1)

        idCross = 0
        If listSlabSet(index).dati(1) > 0 Then
            ' setup when a crossing beam is set (dati(1) > 0)
            y1 = listSlabSet(index).dati(3)

            ' create the beam when a crossing beam is set (dati(1) > 0)
            posX1(1) = posPlan(nx1, ny1, 1) + y1
            posX2(1) = posX1(1)
            If listSlabSet(index).dati(1) = 1 Then
                posX1(0) = posPlan(nx1, ny1, 0)
                posX2(0) = posX1(0) + x1
            Else
                posX1(0) = posPlan(nx1, ny1, 0) + x1
                posX2(0) = posPlan(nx1, ny1, 0) + xlen
            End If
            idCross = newInfoBeam(listSlabSet(index).dati(8), 0, nz, nx1, nx2, ny1, ny2, posX1, posX2)
        End If

        ReDim loadType1(2)
        ReDim loadType2(2)
        ReDim load1(2, 4)
        ReDim load2(2, 4)

        idSlab1 = listSlabSet(index).dati(4)
        idSlab2 = 0
        sub2 = 0
        splitPos = 0
        ' sub2 1 splits the strip in y at dati(3); the crossing beam's wall uses the strip width
        ' x1, or x2 for the second strip.
        If listSlabSet(index).dati(1) = 1 Then
            idSlab2 = listSlabSet(index).dati(5)
            sub2 = 1
            splitPos = listSlabSet(index).dati(3)
        End If
        calcOneSlab2(x1, ylen, sub2, splitPos, idSlab1, idSlab2, loadSum1, loadSum2, loadType1, loadType2, load1, load2)
        loadInfoBeam2(idBeam, loadSum2, loadType2, load2)
        If sub2 > 0 Then
            loadInfoBeam2(idCross, loadSum1, loadType1, load1)
            If listSubBeam(listSlabSet(index).dati(8)).dati(2) > 0 Then
                wallWeight(listSlabSet(index).dati(8), nz, x1, loadSum1, loadType1, load1)
                If loadSum1 > 0 Then
                    loadInfoBeam2(idCross, loadSum1, loadType1, load1, 1)
                End If
            End If
        End If

        If listSlabSet(index).dati(1) = 1 Then
            idSlab1 = listSlabSet(index).dati(6)
        Else
            idSlab1 = listSlabSet(index).dati(5)
        End If
        idSlab2 = 0
        sub2 = 0
        splitPos = 0
        If listSlabSet(index).dati(1) = 2 Then
            idSlab2 = listSlabSet(index).dati(6)
            sub2 = 1
            splitPos = listSlabSet(index).dati(3)
        End If
        calcOneSlab2(x2, ylen, sub2, splitPos, idSlab1, idSlab2, loadSum1, loadSum2, loadType1, loadType2, load1, load2)
        loadInfoBeam2(idBeam, loadSum2, loadType2, load2)
        If sub2 > 0 Then
            loadInfoBeam2(idCross, loadSum1, loadType1, load1)
            If listSubBeam(listSlabSet(index).dati(8)).dati(2) > 0 Then
                wallWeight(listSlabSet(index).dati(8), nz, x2, loadSum1, loadType1, load1)
                If loadSum1 > 0 Then
                    loadInfoBeam2(idCross, loadSum1, loadType1, load1, 1)
                End If
            End If
        End If

        ' wall and other EXT. load
        If listSubBeam(listSlabSet(index).dati(7)).dati(2) > 0 Then
            ' The main beam's wall covers the whole ylen and reuses the loadSum2 tables, whose
            ' slab loads have already been passed on.
            wallWeight(listSlabSet(index).dati(7), nz, ylen, loadSum2, loadType2, load2)
            If loadSum2 > 0 Then
                loadInfoBeam2(idBeam, loadSum2, loadType2, load2, 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the x-direction beam at the tip of a cantilever slab beside grid line ny: dir 0 places
    ''' it clen below the line in y, and dir 1 clen above. It stores -1 as ny2 and canti 1, which
    ''' oneBeamRecord and findBeamId rely on, and loads it from one panel of slab dati(4), span ×
    ''' clen.
    ''' </summary>
    Private Sub beamCantiX(ByVal index As Integer, ByVal clen As Integer, ByVal nz As Integer, ByVal nx1 As Integer, ByVal nx2 As Integer, ByVal ny As Integer, ByVal dir As Integer)
        Dim posX1(1) As Integer
        Dim posX2(1) As Integer
        Dim idBeam As Integer

        posX1(0) = posPlan(nx1, ny, 0)
        posX2(0) = posPlan(nx2, ny, 0)
        If dir = 0 Then
            posX1(1) = posPlan(nx1, ny, 1) - clen
        Else
            posX1(1) = posPlan(nx1, ny, 1) + clen
        End If
        posX2(1) = posX1(1)
        idBeam = newInfoBeam(listSlabSet(index).dati(7), 0, nz, nx1, nx2, ny, -1, posX1, posX2, 1)

        ' adding the load
        If idBeam = 0 Then Exit Sub

        Dim loadType1(2), loadType2(2) As Integer
        Dim load1(2, 4), load2(2, 4) As Double
        Dim loadSum1, loadSum2 As Integer

        ' Only the x-edge result reaches the beam; the y-edge loads in loadSum2 are discarded.
        calcOneSlab2((posX2(0) - posX1(0)), clen, 0, 0, listSlabSet(index).dati(4), 0, loadSum1, loadSum2, loadType1, loadType2, load1, load2)
        loadInfoBeam2(idBeam, loadSum1, loadType1, load1)
    End Sub

    ''' <summary>
    ''' Same as beamCantiX for a y-direction tip beam beside grid line nx, offset by clen in x and
    ''' stored with ni2 -1; it takes the y-edge load.
    ''' </summary>
    Private Sub beamCantiY(ByVal index As Integer, ByVal clen As Integer, ByVal nz As Integer, ByVal nx As Integer, ByVal ny1 As Integer, ByVal ny2 As Integer, ByVal dir As Integer)
        Dim posY1(1) As Integer
        Dim posY2(1) As Integer
        Dim idBeam As Integer

        posY1(1) = posPlan(nx, ny1, 1)
        posY2(1) = posPlan(nx, ny2, 1)
        If dir = 0 Then
            posY1(0) = posPlan(nx, ny1, 0) - clen
        Else
            posY1(0) = posPlan(nx, ny1, 0) + clen
        End If
        posY2(0) = posY1(0)
        idBeam = newInfoBeam(listSlabSet(index).dati(7), 1, nz, nx, -1, ny1, ny2, posY1, posY2, 1)

        ' adding the load
        If idBeam = 0 Then Exit Sub

        Dim loadType1(2), loadType2(2) As Integer
        Dim load1(2, 4), load2(2, 4) As Double
        Dim loadSum1, loadSum2 As Integer

        calcOneSlab2(clen, (posY2(1) - posY1(1)), 0, 0, listSlabSet(index).dati(4), 0, loadSum1, loadSum2, loadType1, loadType2, load1, load2)
        loadInfoBeam2(idBeam, loadSum2, loadType2, load2)
    End Sub

    'create the load factor like tables
    Private Sub calcOneSlab(ByVal lx As Integer, ByVal ly As Integer, ByVal w As Double, ByRef numx As Integer, ByRef numy As Integer, ByRef loadx() As Double, ByRef loady() As Double)
        Dim dx, dy As Double

        numx = 0
        numy = 0
        For i = 0 To 5
            loadx(i) = 0
            loady(i) = 0
        Next

        dx = 0.001 * lx
        dy = 0.001 * ly

        ' Below 0.01 no edge load is produced and both counts stay 0; callers test the counts
        ' before storing anything.
        If w >= 0.01 Then
            If lx = ly Then
                numx = 8
                loadx(0) = w
                loadx(5) = w * dx * dy / 4
                numy = 8
                loady(0) = w
                loady(5) = w * dx * dy / 4
            ElseIf lx > ly Then
                numx = 11
                loadx(0) = dy / 2
                loadx(1) = w
                loadx(5) = (0.5 * dy * dx - 0.25 * dy * dy) * w
                numy = 8
                loady(0) = w
                loady(5) = 0.25 * dy * dy * w
            Else
                numx = 8
                loadx(0) = w
                loadx(5) = 0.25 * dx * dx * w
                numy = 11
                loady(0) = dx / 2
                loady(1) = w
                loady(5) = (0.5 * dx * dy - 0.25 * dx * dx) * w
            End If
        End If
    End Sub

    'calc slab load
    Private Sub calcOneSlab2(ByVal lx As Integer, ByVal ly As Integer, ByVal sub2 As Integer, ByVal pos As Integer, ByVal idLoad1 As Integer, ByVal idLoad2 As Integer, ByRef sumLoadx As Integer, ByRef sumLoady As Integer, ByRef numLoadx() As Integer, ByRef numLoady() As Integer, ByRef paramx(,) As Double, ByRef paramy(,) As Double)
        Dim numLoadx1, numLoady1 As Integer

        ' sub2 0 loads one lx by ly panel with idLoad1. sub2 1 splits it in y at pos into lx×pos
        ' with idLoad1 and lx×(ly−pos) with idLoad2; sub2 2 splits it in x the same way. Loads
        ' along the split are shifted onto their segment by setLoadParam. Half of each unit's edge
        ' total across the split is added as a type 4 point load at pos. At most three entries
        ' result per side, which matches arrays sized 0 to 2.
        ' The callers pass the slab-set slabs (dati(4..6), listSlab indices); getWload needs their
        ' listLoad entries.
        idLoad1 = listSlab(idLoad1).loadIndex
        idLoad2 = listSlab(idLoad2).loadIndex
        ' Both counts and every row of the four output tables are cleared, so loads from the
        ' caller's previous call do not carry over.
        sumLoadx = 0
        sumLoady = 0

        For i = 0 To 2
            numLoadx(i) = 0
            numLoady(i) = 0
            For j = 0 To 4
                paramx(i, j) = 0
                paramy(i, j) = 0
            Next
        Next

        Dim lodx1(5), lody1(5) As Double

        ' sub2 = 0, slab is devided into an unit and two slabs overlapped
        If sub2 = 0 Then
            calcOneSlab(lx, ly, getWload(idLoad1), numLoadx1, numLoady1, lodx1, lody1)
            If numLoadx1 > 0 Then sumLoadx = setLoadParam(sumLoadx, 0, 0, numLoadx1, numLoadx, lodx1, paramx)
            If numLoady1 > 0 Then sumLoady = setLoadParam(sumLoady, 0, 0, numLoady1, numLoady, lody1, paramy)
            Exit Sub
        End If

        ' sub2 = 1, slab is devided into two units, which have different EXT. load
        ' sub2 = 2, slab is devided into two units, need to check
        Dim pointLoad As Double
        ' Example for sub2 1 with lx 6000, ly 8000, pos 3000: unit 1 is 6000×3000, with y loads
        ' placed from 0 over 3000; unit 2 is 6000×5000, placed from 3000 over 5000. The x loads of
        ' both units stay whole-length.
        If sub2 = 1 Then
            ' for unit 1
            calcOneSlab(lx, pos, getWload(idLoad1), numLoadx1, numLoady1, lodx1, lody1)
            pointLoad = 0.5 * lodx1(5)
            If numLoadx1 > 0 Then sumLoadx = setLoadParam(sumLoadx, 0, 0, numLoadx1, numLoadx, lodx1, paramx)
            If numLoady1 > 0 Then sumLoady = setLoadParam(sumLoady, 0, pos, numLoady1, numLoady, lody1, paramy)

            ' for unit 2
            calcOneSlab(lx, ly - pos, getWload(idLoad2), numLoadx1, numLoady1, lodx1, lody1)
            pointLoad = pointLoad + 0.5 * lodx1(5)
            If numLoadx1 > 0 Then
                sumLoadx = setLoadParam(sumLoadx, 0, 0, numLoadx1, numLoadx, lodx1, paramx)
            End If
            If numLoady1 > 0 Then
                sumLoady = setLoadParam(sumLoady, pos, ly - pos, numLoady1, numLoady, lody1, paramy)
            End If

            ' The point load becomes the last entry of the side along the split, and only when it
            ' exceeds 0.01.
            If pointLoad > 0.01 Then
                numLoady(sumLoady) = 4
                paramy(sumLoady, 0) = 0.001 * pos
                paramy(sumLoady, 2) = pointLoad
                sumLoady = sumLoady + 1
            End If
        Else
            ' for unit 1
            calcOneSlab(pos, ly, getWload(idLoad1), numLoadx1, numLoady1, lodx1, lody1)
            pointLoad = 0.5 * lody1(5)
            If numLoadx1 > 0 Then
                sumLoadx = setLoadParam(sumLoadx, 0, pos, numLoadx1, numLoadx, lodx1, paramx)
            End If

            If numLoady1 > 0 Then
                sumLoady = setLoadParam(sumLoady, 0, 0, numLoady1, numLoady, lody1, paramy)
            End If

            ' for unit 2
            calcOneSlab(lx - pos, ly, getWload(idLoad2), numLoadx1, numLoady1, lodx1, lody1)
            pointLoad = pointLoad + 0.5 * lody1(5)
            If numLoadx1 > 0 Then
                sumLoadx = setLoadParam(sumLoadx, pos, lx - pos, numLoadx1, numLoadx, lodx1, paramx)
            End If

            If numLoady1 > 0 Then
                sumLoady = setLoadParam(sumLoady, 0, 0, numLoady1, numLoady, lody1, paramy)
            End If

            If pointLoad > 0.01 Then
                numLoadx(sumLoadx) = 4
                paramx(sumLoadx, 0) = 0.001 * pos
                paramx(sumLoadx, 2) = pointLoad
                sumLoadx = sumLoadx + 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Chains beams that meet end to start, in index order. An ungrouped beam opens a new group
    ''' seeded with its pos0. findBeamId then looks for a beam starting at its end point on the same
    ''' floor, with the same direction and cantilever flag; that beam is appended and its end index
    ''' becomes the group's end. Example: beam 1 (A to B) opens group 1 and appends beam 2 (B to C);
    ''' beam 2 then finds no successor.
    ''' </summary>
    Private Sub setInfoGroup()
        Dim idGroup, idx, idNext As Integer

        sumGroup = 0
        initInfoGroup(0)

        For idx = 1 To sumBeam
            If infoBeam(idx).group = 0 Then
                ' this beam belongs to a new group
                sumGroup = sumGroup + 1
                idGroup = sumGroup
                initInfoGroup(idGroup)
                infoGroup(idGroup).dir = infoBeam(idx).dir
                infoGroup(idGroup).idBeam(infoGroup(idGroup).numBeam) = idx
                infoGroup(idGroup).numBeam += 1
                For i = 0 To 5
                    infoGroup(idGroup).pos(i) = infoBeam(idx).pos0(i)
                Next
            Else
                idGroup = infoBeam(idx).group
            End If
            ' lets extend the group
            idNext = findBeamId(infoBeam(idx).pos0(0), infoBeam(idx).dir, infoBeam(idx).pos0(5), infoBeam(idx).pos2(0), infoBeam(idx).pos2(1))
            If idNext > 0 Then
                infoGroup(idGroup).idBeam(infoGroup(idGroup).numBeam) = idNext
                infoGroup(idGroup).numBeam += 1
                If infoGroup(idGroup).dir = 0 Then
                    infoGroup(idGroup).pos(2) = infoBeam(idNext).pos0(2)
                Else
                    infoGroup(idGroup).pos(4) = infoBeam(idNext).pos0(4)
                End If
                ' Tagging the successor makes it extend this group, rather than open a new one,
                ' when the loop reaches it.
                infoBeam(idNext).group = idGroup
            End If
        Next
    End Sub

    ''' <summary>
    ''' Appends one beam after sumBeam when idBeam names a sub-beam and returns its index. It
    ''' returns 0 when idBeam is 0, which callers treat as no beam and skip loading. Span is the
    ''' coordinate difference along the beam times 0.001, for example x from 1000 to 7000 gives
    ''' 6.00; b, d and the self weight come from the sub-beam's dati(0) and dati(1).
    ''' </summary>
    Private Function newInfoBeam(ByVal idBeam As Integer, ByVal xy As Integer, ByVal nk As Integer, ByVal ni1 As Integer, ByVal ni2 As Integer, ByVal nj1 As Integer, ByVal nj2 As Integer, ByVal pos1() As Integer, ByVal pos2() As Integer, Optional ByVal canti As Integer = 0) As Integer
        Dim idNew As Integer = 0

        If idBeam > 0 Then
            idNew = sumBeam + 1
            initInfoBeam(idNew)
            infoBeam(idNew).id = idBeam
            infoBeam(idNew).dir = xy
            infoBeam(idNew).pos0(0) = nk
            infoBeam(idNew).pos0(1) = ni1
            infoBeam(idNew).pos0(2) = ni2
            infoBeam(idNew).pos0(3) = nj1
            infoBeam(idNew).pos0(4) = nj2
            infoBeam(idNew).pos0(5) = canti
            For i = 0 To 1
                infoBeam(idNew).pos1(i) = pos1(i)
                infoBeam(idNew).pos2(i) = pos2(i)
            Next
            If xy = 0 Then
                infoBeam(idNew).span = 0.001 * (pos2(0) - pos1(0))
            Else
                infoBeam(idNew).span = 0.001 * (pos2(1) - pos1(1))
            End If
            infoBeam(idNew).b = listSubBeam(idBeam).dati(0)
            infoBeam(idNew).d = listSubBeam(idBeam).dati(1)
            infoBeam(idNew).weight = beamWeight(nk, listSubBeam(idBeam).dati(0), listSubBeam(idBeam).dati(1))
            ' sumBeam advances only here, which keeps the live range of infoBeam at 1 to sumBeam.
            sumBeam = idNew
        End If

        Return idNew
    End Function

    ''' <summary>
    ''' Appends a load to beam idInfo when the beam index and the type code are both positive and
    ''' fewer than five loads are stored; further loads are dropped without notice. Only as many
    ''' parameters as the type takes are copied, and the rest stay 0.
    ''' </summary>
    Private Sub loadInfoBeam(ByVal idInfo As Integer, ByVal loadNum As Integer, ByVal param() As Double, ByVal loadBoth As Integer, ByVal nameId As Integer)
        Dim idLoad As Integer

        If idInfo > 0 And loadNum > 0 Then
            If infoBeam(idInfo).sumLoad < 5 Then
                ' numParam(k) equals cmqParam(k, 0), the parameter count of type k.
                Dim numParam() As Integer = {0, 1, 1, 2, 4, 2, 3, 5, 1, 3, 5, 2, 5, 2, 3, 2, 4}
                infoBeam(idInfo).sumLoad += 1
                idLoad = infoBeam(idInfo).sumLoad - 1
                infoBeam(idInfo).loadStat(idLoad, 0) = loadNum
                infoBeam(idInfo).loadStat(idLoad, 1) = loadBoth
                infoBeam(idInfo).loadStat(idLoad, 2) = nameId
                For i = 0 To numParam(loadNum) - 1
                    infoBeam(idInfo).loadData(idLoad, i) = param(i)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Forwards the first loadSum rows of a load table to loadInfoBeam with status 0; callers pass
    ''' nameId 1 for wall loads, which makes xmlCmqData write the second label.
    ''' </summary>
    Private Sub loadInfoBeam2(ByVal idInfo As Integer, ByVal loadSum As Integer, ByVal loadNum() As Integer, ByVal param2(,) As Double, Optional ByVal nameId As Integer = 0)
        Dim i As Integer

        If idInfo > 0 And loadSum > 0 Then
            Dim param(4) As Double
            For i = 0 To loadSum - 1
                For j = 0 To 4
                    param(j) = param2(i, j)
                Next
                loadInfoBeam(idInfo, loadNum(i), param, 0, nameId)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Resizes infoBeam to end at index, keeping earlier entries, and allocates this entry's
    ''' tables: six pos0 values, two-element start and end points, and room for five loads of up to
    ''' five parameters.
    ''' </summary>
    Private Sub initInfoBeam(ByVal index As Integer)
        ReDim Preserve infoBeam(index)
        ReDim infoBeam(index).pos0(5)
        ReDim infoBeam(index).pos1(1)
        ReDim infoBeam(index).pos2(1)
        ReDim infoBeam(index).loadStat(4, 2)
        ReDim infoBeam(index).loadData(4, 4)
    End Sub

    ''' <summary>
    ''' idBeam has eleven slots (0 to 10), the longest chain a group can hold.
    ''' </summary>
    Private Sub initInfoGroup(ByVal index As Integer)
        ReDim Preserve infoGroup(index)
        ReDim infoGroup(index).idBeam(10)
        ReDim infoGroup(index).pos(5)
    End Sub

    ''' <summary>
    ''' Stores one edge load in row sumLoad and returns the next free row; numLoad 0 stores nothing.
    ''' When loadPos and loadLen are both 0 the load spans the whole beam and is copied as is;
    ''' otherwise it moves onto that segment. Types 5 and 11 become type 7 (start, length, taper,
    ''' taper, w), and type 8 becomes type 10 with three half-lengths; e.g. type 8 with w 4 at 3000
    ''' over 5000 becomes 3.0, 2.5, 2.5, 2.5, 4.
    ''' </summary>
    Private Function setLoadParam(ByVal sumLoad As Integer, ByVal loadPos As Integer, ByVal loadLen As Integer, ByVal numLoad As Integer, ByRef load() As Integer, ByRef param1() As Double, ByRef param2(,) As Double) As Integer
        Dim num As Integer

        If numLoad = 0 Then
            setLoadParam = sumLoad
        Else
            num = numLoad
            Dim param(4) As Double
            If loadPos = 0 And loadLen = 0 Then
                For i = 0 To 4
                    param(i) = param1(i)
                Next
            Else
                Select Case numLoad
                    Case 5, 11
                        num = 7
                        param(0) = 0.001 * loadPos
                        param(1) = 0.001 * loadLen
                        param(2) = param1(0)
                        param(3) = param(2)
                        param(4) = param1(1)
                    Case 8
                        num = 10
                        param(0) = 0.001 * loadPos
                        param(1) = 0.001 * loadLen / 2
                        param(2) = param(1)
                        param(3) = param(1)
                        param(4) = param1(0)
                End Select
            End If
            load(sumLoad) = num
            For i = 0 To 4
                param2(sumLoad, i) = param(i)
            Next
            setLoadParam = sumLoad + 1
        End If
    End Function

    ''' <summary>
    ''' Returns the slab's area load as 0.001 × (total(0) + dati(9)). It adds 0.7 × 0.001 ×
    ''' shape.dati(13) × shape.dati(14) when the entry's dati(7) is positive, shape.dati(12) exceeds
    ''' 1, and dati(13) and dati(14) are positive. Example: 5000 + 1000 give 6.0, and the extra term
    ''' for 1000 and 2 raises it to 7.4.
    ''' </summary>
    Private Function getWload(ByVal index As Integer) As Double
        Dim wL As Double

        wL = 0.001 * (listLoad(index).total(0) + listLoad(index).dati(9))
        If listLoad(index).dati(7) > 0 And shape.dati(12) > 1 And shape.dati(13) > 0 And shape.dati(14) > 0 Then
            Dim hw = 0.001 * shape.dati(13) * shape.dati(14)
            wL = wL + 0.7 * hw
        End If
        getWload = wL
    End Function

    ''' <summary>
    ''' Builds at most one wall load for sub-beam index over a beam of the given span, after
    ''' clearing the output tables. Nothing is produced on floor index znum − 1, for index 0, or
    ''' when the sub-beam's dati(2) is 0. The load per unit is shape.dati(4) × dati(3)/1000 plus 2 ×
    ''' shape.dati(5)/1000; the height d is zlen(nz)/1000, less stdSlab once done is above 0.
    ''' </summary>
    Private Sub wallWeight(ByVal index As Integer, ByVal nz As Integer, ByVal span As Integer, ByRef sumLoad As Integer, ByRef numLoad() As Integer, ByRef param(,) As Double)
        Dim w1 As Double
        Dim bw, dw, d As Double

        sumLoad = 0
        For i = 0 To 2
            numLoad(i) = 0
            For j = 0 To 4
                param(i, j) = 0
            Next
        Next

        If nz = shape.znum - 1 Or index = 0 Then Exit Sub

        If listSubBeam(index).dati(2) > 0 Then
            bw = shape.dati(4) * 0.001 * listSubBeam(index).dati(3)
            dw = 0.001 * shape.dati(5) * 2
            w1 = bw + dw
            d = 0.001 * shape.zlen(nz)
            If done > 0 Then
                d = d - 0.001 * listResult(nz).stdSlab
            End If
            ' dati(5) is the wall's start and dati(4) its length along the beam. A wall from 0 at
            ' least as long as the span becomes a full-length type 5 (d, w1); a wall starting
            ' inside the span becomes type 7; e.g. span 6000, start 1000, length 3000 give 1.0,
            ' 3.0, d, d, w1. A start at or past the span gives no load.
            If listSubBeam(index).dati(5) = 0 And listSubBeam(index).dati(4) >= span Then
                sumLoad = 1
                numLoad(0) = 5
                param(0, 0) = d
                param(0, 1) = w1
            ElseIf listSubBeam(index).dati(5) < span Then
                sumLoad = 1
                numLoad(0) = 7
                param(0, 0) = 0.001 * listSubBeam(index).dati(5)
                param(0, 1) = 0.001 * listSubBeam(index).dati(4)
                param(0, 2) = d
                param(0, 3) = d
                param(0, 4) = w1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the lowest-index beam on floor nz with direction xy and cantilever flag canti whose
    ''' start point is exactly (x, y), or 0 if there is none; setInfoGroup passes a beam's end point
    ''' to find its successor.
    ''' </summary>
    Private Function findBeamId(ByVal nz As Integer, ByVal xy As Integer, ByVal canti As Integer, ByVal x As Integer, ByVal y As Integer) As Integer
        Dim idInfo As Integer

        findBeamId = 0
        For idInfo = 1 To sumBeam
            If infoBeam(idInfo).pos0(0) = nz And infoBeam(idInfo).dir = xy And infoBeam(idInfo).pos0(5) = canti Then
                If infoBeam(idInfo).pos1(0) = x And infoBeam(idInfo).pos1(1) = y Then
                    findBeamId = idInfo
                    Exit For
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Self weight per unit length: shape.dati(4) × b/1000 × d/1000 (d less stdSlab once done is
    ''' above 0), plus shape.dati(6)/1000 × (b + 2d) in metres on floors above index 0; depths under
    ''' 0.1 give 0. Example: b 300, d 600, values 24 and 400, nz 1 and done 0 give 4.32 + 0.6 =
    ''' 4.92.
    ''' </summary>
    Private Function beamWeight(ByVal numz As Integer, ByVal b As Integer, ByVal d As Integer) As Double
        Dim bm, dm, ds, wB As Double

        bm = 0.001 * b
        If done = 0 Then
            dm = 0.001 * d
        Else
            dm = 0.001 * (d - listResult(numz).stdSlab)
        End If
        If dm < 0.1 Then
            beamWeight = 0
        Else
            wB = shape.dati(4) * bm * dm
            ds = 0
            If numz > 0 Then
                ds = 0.001 * shape.dati(6)
                ds = ds * (bm + 2 * dm)
            End If

            beamWeight = wB + ds
        End If
    End Function

    ''' <summary>
    ''' Writes the beam XML file at aPath, replacing any existing file, with one record per group
    ''' from setInfoGroup, and returns the number of records. E is computed once from shape.dati(4)
    ''' and shape.dati(7) and repeated in every record; for example, 24 and 24 give 3.35 × (23/24)²
    ''' × 0.4^0.333 ≈ 2.27.
    ''' </summary>
    Private Function writeSubBeam(ByVal aPath As String) As Integer
        Dim id As Integer
        Dim idx, idy As Integer
        Dim num As Integer
        Dim tagName As String = "小梁の設計"
        Dim Es As Double

        If File.Exists(aPath) Then
            File.Delete(aPath)
        End If

        Dim bin As FileStream = File.OpenWrite(aPath)
        Dim writer As New StreamWriter(bin, Encoding.UTF8)

        writer.WriteLine("<?xml version='1.0' encoding='UTF-8'?>")
        writer.WriteLine(xmlOpenTag(tagName))

        num = 0
        Es = 3.35 * ((shape.dati(4) - 1) / 24) ^ 2 * (shape.dati(7) / 60) ^ 0.333
        Dim tagSubName() As String = {"基本条件", "準備計算", "応力計算", "断面計算"}

        For idx = 1 To sumGroup
            ' Filled from index 1 to numBeam, so the eleven spans of twelve axes fit.
            Dim axisName(maxAxis, 1) As String

            ' nz,startX,endX,startY,endY,canti
            For idy = 1 To infoGroup(idx).numBeam
                ' idBeam is 0-based while axisName is 1-based, matching the span IDs that
                ' oneBeamRecord writes.
                id = infoGroup(idx).idBeam(idy - 1)
                ' x-direction spans are named by grid indices nx1 and nx2 and y-direction spans by
                ' ny1 and ny2; cantilever tip beams keep valid indices here because their -1 sits
                ' on the other axis.
                If infoGroup(idx).dir = 0 Then
                    axisName(idy, 0) = shape.xname(infoBeam(id).pos0(1))
                    axisName(idy, 1) = shape.xname(infoBeam(id).pos0(2))
                Else
                    axisName(idy, 0) = shape.yname(infoBeam(id).pos0(3))
                    axisName(idy, 1) = shape.yname(infoBeam(id).pos0(4))
                End If
            Next
            writer.WriteLine(xmlOpenTag(tagRecord))
            writer.WriteLine(oneBeamRecord(idx, tagSubName, axisName, Es))
            writer.WriteLine(xmlCloseTag(tagRecord))
            num = num + 1
        Next
        ' A trailing record holding the four empty sections follows the last group, as writeSlab
        ' does with its empty record.
        If num > 0 Then
            writer.WriteLine(xmlOpenTag(tagRecord))
            Dim tagEmpty As String = ""
            For i = 0 To 3
                tagEmpty = tagEmpty & xmlOpenTag(tagSubName(i)) & xmlCloseTag(tagSubName(i))
            Next
            writer.WriteLine(tagEmpty)
            writer.WriteLine(xmlCloseTag(tagRecord))
        End If

        writer.WriteLine(xmlCloseTag(tagName))
        writer.Flush()
        writer.Close()
        bin.Close()

        Return num
    End Function

    ''' <summary>
    ''' Builds the inner XML for group index in four sections named by tagName: spans with axes,
    ''' length and section size; per-span self weight and loads; the analysis method with E; and
    ''' materials with one named entry per span.
    ''' </summary>
    Private Function oneBeamRecord(ByVal index As Integer, ByVal tagName() As String, ByVal axisName(,) As String, ByVal e As Double) As String
        Dim data, instruction As String
        Dim idBeam As String
        Dim tagBeam As String = "Span"
        Dim recordName As String
        Dim idx, idy As Integer

        ' nz,startX,endX,startY,endY,canti
        recordName = shape.zname(infoGroup(index).pos(0)) & "階/"
        ' A negative end index, stored by cantilever tip beams, gives a single axis name;
        ' otherwise the range ends at the index that setInfoGroup widened.
        If infoGroup(index).pos(2) < 0 Then
            recordName = recordName & shape.xname(infoGroup(index).pos(1)) & "軸/"
        Else
            recordName = recordName & shape.xname(infoGroup(index).pos(1)) & "-" & shape.xname(infoGroup(index).pos(2)) & "軸/"
        End If
        If infoGroup(index).pos(4) < 0 Then
            recordName = recordName & shape.yname(infoGroup(index).pos(3)) & "軸"
        Else
            recordName = recordName & shape.yname(infoGroup(index).pos(3)) & "-" & shape.yname(infoGroup(index).pos(4)) & "軸"
        End If
        If infoGroup(index).pos(5) > 0 Then
            recordName = recordName & " ( 片持梁先端 )"
        End If

        data = xmlElement("Name", recordName, "")
        data = data & xmlOpenTag(tagName(0))
        For idy = 1 To infoGroup(index).numBeam
            idBeam = infoGroup(index).idBeam(idy - 1)
            data = data & xmlOpenTag(tagBeam, xmlProp("ID", idy))
            data = data & xmlElement("左軸", axisName(idy, 0), "")
            data = data & xmlElement("右軸", axisName(idy, 1), "")
            data = data & xmlElement("L", infoBeam(idBeam).span.ToString("0.00"), "")
            data = data & xmlElement("B", infoBeam(idBeam).b, "")
            data = data & xmlElement("D", infoBeam(idBeam).d, "")
            data = data & xmlCloseTag(tagBeam)
        Next
        data = data & xmlCloseTag(tagName(0))

        data = data & xmlOpenTag(tagName(1))
        For idy = 1 To infoGroup(index).numBeam
            idBeam = infoGroup(index).idBeam(idy - 1)
            data = data & xmlOpenTag(tagBeam, xmlProp("ID", idy))
            data = data & xmlElement("w", infoBeam(idBeam).weight.ToString("0.00"), "")
            Dim lp(4) As Double
            ' Loads are numbered from 1 in the order they were stored, so each call's slab loads
            ' come before its wall load.
            For idx = 0 To infoBeam(idBeam).sumLoad - 1
                For i = 0 To 4
                    lp(i) = infoBeam(idBeam).loadData(idx, i)
                Next
                data = data & xmlCmqData(idx + 1, infoBeam(idBeam).loadStat(idx, 0), infoBeam(idBeam).loadStat(idx, 1), lp, infoBeam(idBeam).loadStat(idx, 2))
            Next
            data = data & xmlCloseTag(tagBeam)
        Next
        data = data & xmlCloseTag(tagName(1))

        data = data & xmlOpenTag(tagName(2))
        ' Reading the radio buttons here also updates the public method field.
        method = If(radMethod0.Checked = False, 1, 0)
        data = data & xmlElement("方法", "", xmlProp("ID", method))
        data = data & xmlElement("E", e.ToString("0.00"), "")
        data = data & xmlCloseTag(tagName(2))

        data = data & xmlOpenTag(tagName(3))
        instruction = "Fc" & shape.dati(7)
        data = data & xmlElement("コンクリート材料", instruction, "")
        instruction = "SD345"
        data = data & xmlElement("主筋材料", instruction, "")
        ' Cover is 50 on floor index 0 and 40 above it.
        Dim cover As Integer = If(infoGroup(index).pos(0) > 0, 40, 50)
        instruction = "SD295"
        data = data & xmlElement("スタラップ筋材料", instruction,
                xmlProp("かぶり厚", cover))
        data = data & xmlElement("fit", "1", "")
        For idy = 1 To infoGroup(index).numBeam
            idBeam = infoGroup(index).idBeam(idy - 1)
            instruction = xmlProp("ID", idy) & xmlProp("Name", listSubBeam(infoBeam(idBeam).id).name)
            data = data & xmlOpenTag(tagBeam, instruction)
            data = data & xmlCloseTag(tagBeam)
        Next
        data = data & xmlCloseTag(tagName(3))

        Return data
    End Function

    ''' <summary>
    ''' strProp must begin with a space, as xmlProp's output does.
    ''' </summary>
    Private Function xmlOpenTag(ByVal strTag As String, Optional ByVal strProp As String = "") As String
        Dim data As String

        data = "<" & strTag
        If strProp <> "" Then data = data & strProp
        data = data & ">"

        Return data
    End Function

    Private Function xmlCloseTag(ByVal strTag As String) As String
        Return "</" & strTag & ">"
    End Function

    ''' <summary>
    ''' With neither value nor attribute it returns an empty string, unless flag is nonzero, in
    ''' which case it writes 0. With an attribute but no value it writes a self-closing tag. Values
    ''' are trimmed and escaped.
    ''' </summary>
    Private Function xmlElement(ByVal strTag As String, ByVal strVal As String, Optional ByVal strProp As String = "", Optional ByVal flag As Integer = 0) As String
        Dim data As String = ""

        If strProp = "" And strVal = "" Then
            If flag = 0 Then
                Return data
            Else
                strVal = "0"
            End If
        End If

        If strProp = "" Then
            data = "<" & strTag
        Else
            data = "<" & strTag & strProp
        End If
        If strVal = "" Then
            data = data & " />"
        Else
            data = data & ">" & Security.SecurityElement.Escape(Trim(strVal)) & "</" & strTag & ">"
        End If

        Return data
    End Function

    ''' <summary>
    ''' The attribute is single-quoted; SecurityElement.Escape turns an apostrophe in the value into
    ''' an entity, so the quoting holds.
    ''' </summary>
    Private Function xmlProp(ByVal strPropName As String, ByVal strPropVal As String) As String
        Return " " & strPropName & "='" & Security.SecurityElement.Escape(Trim(strPropVal)) & "'"
    End Function

    ''' <summary>
    ''' Writes one load: its order number, type code, status and label, then one Parameter per entry
    ''' in row loadNum of cmqParam, taking values from param in order. Codes 1 to 5 get two
    ''' decimals, 6, 7 and 9 one decimal, and 10 an integer. Example: type 11 with 2.0 and 5.0
    ''' writes A as 2.00 and w as 5.00.
    ''' </summary>
    Private Function xmlCmqData(ByVal order As Integer, ByVal loadNum As Integer, ByVal both As Integer, ByVal param() As Double, Optional ByVal nameId As Integer = 0) As String
        Dim data, tagLoad, tagParam, tagVal, strProp, strVal As String

        tagLoad = "Load"
        tagParam = "Parameter"
        tagVal = "Val"
        data = xmlOpenTag(tagLoad, xmlProp("Num", order))
        strProp = xmlProp("ID", loadNum) & xmlProp("Status", both)
        strVal = If(nameId = 0, "床荷重", "壁の重量")
        data = data & xmlElement("LoadName", strVal, strProp)
        For i = 1 To cmqParam(loadNum, 0)
            data = data & xmlOpenTag(tagParam)
            strProp = xmlProp("Name", paramName(cmqParam(loadNum, i)))
            Select Case cmqParam(loadNum, i)
                Case 1 To 5
                    strVal = param(i - 1).ToString("0.00")
                Case 6, 7, 9
                    strVal = param(i - 1).ToString("0.0")
                Case Else
                    strVal = CInt(param(i - 1))
            End Select
            data = data & xmlElement(tagVal, strVal, strProp)
            data = data & xmlCloseTag(tagParam)
        Next
        data = data & xmlCloseTag(tagLoad)

        Return data
    End Function

    ''' <summary>
    ''' Requires at least one load entry with a positive dati(8), the thickness setInfoSlab checks,
    ''' and at least one slab set beyond index 0; it then asks for a path and runs calcSlab before
    ''' writeSlab.
    ''' </summary>
    Private Sub btnSlab_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSlab.Click
        Dim num As Integer

        num = 0
        For idx = 1 To listLoad.Count - 1
            If listLoad(idx).dati(8) > 0 Then
                num += 1
            End If
        Next

        If num = 0 Then
            showError("スラブ厚が指定された床荷重リストがありません")
            Exit Sub
        End If

        ' A count of 1 means the list holds only the entry at index 0.
        If listSlabSet.Count = 1 Then
            showError("床組リストがありません")
            Exit Sub
        End If

        SaveFileDialog1.Filter = "スラブの設計 (*.r01.xml)|*.r01.xml"
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            calcSlab()
            num = writeSlab(SaveFileDialog1.FileName)
            showInformation("計 " & num & " 個のデータを書き出しました")
        End If
    End Sub

    ''' <summary>
    ''' Needs a sub-beam beyond index 0. calcSubBeam must run before writeSubBeam, because the
    ''' writer reads the infoBeam and infoGroup tables it builds.
    ''' </summary>
    Private Sub btnBeam_Click(sender As Object, e As EventArgs) Handles btnBeam.Click
        If listSubBeam.Count = 1 Then
            showError("小梁リストがありません")
            Exit Sub
        End If

        SaveFileDialog1.Filter = "小梁の設計 (*.r17.xml)|*.r17.xml"
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            calcSubBeam()
            Dim num = writeSubBeam(SaveFileDialog1.FileName)
            showInformation("計 " & num & " 個のデータを書き出しました")
        End If
    End Sub
End Class
