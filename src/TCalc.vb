''' <summary>
''' Runs a vertical and lateral load calculation for a wall-and-beam building laid out on grid
''' frames, storing results in shared lists and counting warnings in numInfo. doCalc drives it:
''' makeStructure cuts each frame into beam-span and wall-column zones and creates their records,
''' then slab, snow, wall, beam and user loads become point loads through loadOneSlab and loadOnBeam
''' and are routed onto those zones by loadProvide. calcStress1 sums vertical loads down the
''' columns, calcEload and calcSumWall derive storey shear and wall quantities, and calcTau and
''' calcStress2 share the shear among columns and beams. Later steps read listResult slots written
''' by earlier ones, so doCalc's order matters.
''' </summary>
Public Class TCalc
    ''' <summary>
    ''' Plan area in square metres per load index for the level being processed. loadOneSlab and
    ''' loadOneSlab2 add to it, and calcSlabSet reallocates it (zeroed) for each level and reads it
    ''' to find the load covering the most area.
    ''' </summary>
    Private areaLoad() As Double
    ''' <summary>
    ''' Returns 1 when all steps ran. Returns -1 when calcSumWall stops on a level whose floor area
    ''' is under 0.1; calcTau and calcStress2 are then not run.
    ''' </summary>
    Public Function doCalc() As Integer
        Dim i As Integer, snowMode As Integer

        ' numInfo is the running warning count. Each warning increments it first and then passes
        ' it to initInfoList, so resetting it here numbers this run's warnings from 1.
        numInfo = 0
        ' One result entry per level, 0 to znum - 1. Storey arrays elsewhere run 0 to znum - 2,
        ' with storey iz lying between level iz and level iz + 1.
        For i = 0 To shape.znum - 1
            initResultList(i)
        Next
        ' Frames share one numbering. Indexes below shape.ynum are the lines running along x, one
        ' per y grid line. shape.ynum + ix is the line running along y at x grid line ix. The
        ' frame loops in this class use that numbering.
        For i = 0 To shape.ynum + shape.xnum - 1
            initInfoFrame(i)
        Next
        snowMode = 0
        ' snowMode is the snow mode, passed as snow to the loading routines. It is set only when
        ' dati(13) is also positive, because dati(13) × dati(14) is the snow load per area. Mode 1
        ' keeps snow in separate slots; mode 2 also folds 0.7 of it into the long-term values.
        If shape.dati(12) > 0 And shape.dati(13) > 0 Then
            snowMode = shape.dati(12)
        End If

        ' makeStructure fills zoneInfo and creates the wall-beam and wall-column records that the
        ' load steps below add into.
        makeStructure()
        setInfoFrame()
        setCantiBeam()
        ' Long-term slab loads go first. When snow is on, a second pass with the snow mode writes
        ' snow into separate slots: resf(10)/resf(11) of wall columns, resf(22)–resf(26) of wall
        ' beams, and resf(4)/resf(5) of cantilever beams.
        calcSlabSet(0)
        If snowMode > 0 Then
            calcSlabSet(snowMode)
            If snowMode = 2 Then
                ' Mode 2 folds 0.7 of each beam's snow CMQ into its long-term CMQ. loadProvide
                ' already adds the 0.7 share for wall columns, so only beams and cantilevers need
                ' it here. dati(13) counts snow hits, so beams with none are skipped, and index 0
                ' is the blank entry. Example: resf(22) = 10 gives resf(0) += 7.
                For i = 1 To listWallBeam.Count - 1
                    If listWallBeam(i).dati(13) > 0 Then
                        For n = 0 To 4
                            listWallBeam(i).resf(n) += 0.7 * listWallBeam(i).resf(22 + n)
                        Next
                    End If
                Next
                ' Same fold for cantilevers: 0.7 of the snow moment and shear in resf(4)/resf(5)
                ' goes into resf(0)/resf(1), but only when dati(8) shows that a snow slab reached
                ' the cantilever.
                For i = 1 To listCantiBeam.Count - 1
                    If listCantiBeam(i).dati(8) > 0 Then
                        For n = 0 To 1
                            listCantiBeam(i).resf(n) += 0.7 * listCantiBeam(i).resf(4 + n)
                        Next
                    End If
                Next
            End If
        End If

        ' Wall, beam and user loads are added only to the long-term slots. They follow calcSlabSet
        ' because weightBeam reads the level's stdSlab, which calcSlabSet sets.
        calcWeightWall()
        calcWeightBeam()
        calcUserLoad()
        ' calcStress1 turns each beam's summed loads into end moments and passes the reactions
        ' down the wall columns. The snow call only touches beams flagged with snow.
        calcStress1(0)                  'long term
        If snowMode > 0 Then
            calcStress1(snowMode)       'short term
        End If
        ' dati(11) > 0 switches on the ground-reaction pass, which needs the base loads resf(1)
        ' that calcStress1 has just summed.
        If shape.dati(11) > 0 Then
            calcBaseStress()
        End If

        ' calcEload writes storey weights and shears into resf(16)–resf(21), and calcSumWall reads
        ' resf(17) and resf(19), so this order is needed. A False return from calcSumWall ends the
        ' run with -1.
        calcEload()
        If calcSumWall() = False Then
            Return -1
        End If

        ' calcTau needs the storey shear resf(21) and the wall sums resf(12)/resf(15) from
        ' calcSumWall. calcStress2 then uses the per-frame ratios that calcTau writes.
        calcTau()
        calcStress2()

        Return 1
    End Function

    ''' <summary>
    ''' Builds zoneInfo for every frame and storey, and the wall-beam and wall-column records.
    ''' Working top-down, setZoneData cuts each storey into zones: type 0 no wall, 1 solid wall, 2
    ''' opening. validWall demotes short walls to openings and merges runs, and the rows are
    ''' rewritten as kind 1 beam spans and kind 2 wall columns. Neighbours are then linked: beams to
    ''' the columns beside them, columns to the column below, and free beam ends to a column in the
    ''' crossing frame. Missing supports become warnings, not failures.
    ''' </summary>
    Private Sub makeStructure()
        Dim n As Integer, i As Integer
        Dim nw = 0
        Dim nb = 0
        Dim numFr As Integer
        Dim num As Integer
        Dim idWallEnd As Integer, idwall As Integer, idbeam1 As Integer, idbeam2 As Integer

        ' makeFrameData fills this per frame. As used here, column 0 is a beam id, column 1 the
        ' span in grid steps, column 2 a wall id, and column 3 a beam dimension taken off the
        ' storey height.
        Dim dataFrame(maxAxis, maxFloor, numFrameData) As Integer


        ' zoneInfo(frame, storey, 0) holds the zone count. Zone k, counted from 0, occupies slots
        ' k * numZoneData + 1 onward. Storeys run 0 to znum - 2.
        ReDim zoneInfo(shape.ynum + shape.xnum - 1, shape.znum - 2, maxZone * numZoneData)

        ' Index 0 of each list is created blank, so an id of 0 can mean no beam or no column.
        initWallBeamList(0)
        initWallColList(0)

        For xy = 0 To shape.ynum + shape.xnum - 1

            ' Plan positions of this frame's grid points, 0 to numFr. A span of k steps starting
            ' at ix runs from posFrm(ix) to posFrm(ix + k).
            Dim posFrm(maxAxis) As Integer
            numFr = makeFrameData(xy, dataFrame)
            For n = 0 To numFr
                posFrm(n) = posFrame(xy, n)
            Next

            ' Storeys are handled from the top down. In storey iz the lower beam idbeam1 comes
            ' from level iz and the upper beam idbeam2 from level iz + 1.
            For iz = shape.znum - 2 To 0 Step -1

                ' zoning rows start at 1 because setZoneData increments the count before writing.
                ' amax is that count, shared ByRef with setZoneData.
                Dim zoning(maxZone, 10) As Integer
                Dim radZone(maxZone) As Double
                Dim amax As Integer = 0
                For ix = 0 To numFr - 1
                    ' A wall zone needs a beam, a positive span and a wall id on this level. The
                    ' wall covers dataFrame(ix, iz, 1) grid steps.
                    If dataFrame(ix, iz, 0) > 0 And dataFrame(ix, iz, 1) > 0 And dataFrame(ix, iz, 2) > 0 Then
                        idwall = dataFrame(ix, iz, 2)
                        Dim ns = posFrm(ix)
                        Dim ne = posFrm(ix + dataFrame(ix, iz, 1))
                        Dim spn = ne - ns
                        Dim tw = listWall(idwall).dati(9)
                        ' h0 is the clear height under the upper beam. The slope from radWall is
                        ' carried into every zone cut from this wall, so pieces with different
                        ' slopes are never merged.
                        Dim h0 = shape.zlen(iz) - dataFrame(ix, iz + 1, 3)
                        idbeam1 = dataFrame(ix, iz, 0)
                        idbeam2 = dataFrame(ix, iz + 1, 0)
                        Dim rad = radWall(xy, ix, ix + dataFrame(ix, iz, 1))
                        ' dati(0) chooses the wall layout. 0 is solid. 1 and 2 have one or two
                        ' openings, each given by a start offset (dati(1)/dati(5)), a width
                        ' (dati(3)/dati(7)) and heights. 3 has one opening from dati(1) after the
                        ' start to dati(2) before the end. Example, layout 1 with span 3640,
                        ' dati(1) 910 and dati(3) 1820: wall 0–910, opening 910–2730, wall
                        ' 2730–3640, all offsets from ns.
                        Select Case listWall(idwall).dati(0)
                            Case 0
                                setZoneData(ns, ne, 1, 0, 0, listWall(idwall).dati(9), h0, idwall, idbeam1, idbeam2, rad, amax, zoning, radZone)
                            Case 1, 2
                                If listWall(idwall).dati(1) > 0 Then
                                    setZoneData(ns, ns + listWall(idwall).dati(1), 1, 0, 0, tw, h0, idwall, idbeam1, idbeam2, rad, amax, zoning, radZone)
                                End If
                                setZoneData(ns + listWall(idwall).dati(1), ns + listWall(idwall).dati(1) + listWall(idwall).dati(3), 2, listWall(idwall).dati(2), h0 - listWall(idwall).dati(2) - listWall(idwall).dati(4), tw, h0, idwall, idbeam1, idbeam2, rad, amax, zoning, radZone)
                                If listWall(idwall).dati(1) + listWall(idwall).dati(3) < spn Then
                                    setZoneData(ns + listWall(idwall).dati(1) + listWall(idwall).dati(3), ne, 1, 0, 0, tw, h0, idwall, idbeam1, idbeam2, rad, amax, zoning, radZone)
                                End If
                                If listWall(idwall).dati(0) = 2 Then
                                    ' The second opening is measured from the end of the first, so
                                    ' ns moves past the first opening before the same three zones
                                    ' are cut.
                                    ns += listWall(idwall).dati(1) + listWall(idwall).dati(3)
                                    If listWall(idwall).dati(5) > 0 Then
                                        setZoneData(ns, ns + listWall(idwall).dati(5), 1, 0, 0, tw, h0, idwall, idbeam1, idbeam2, rad, amax, zoning, radZone)
                                    End If
                                    setZoneData(ns + listWall(idwall).dati(5), ns + listWall(idwall).dati(5) + listWall(idwall).dati(7), 2, listWall(idwall).dati(6), h0 - listWall(idwall).dati(6) - listWall(idwall).dati(8), tw, h0, idwall, idbeam1, idbeam2, rad, amax, zoning, radZone)
                                    If listWall(idwall).dati(1) + listWall(idwall).dati(3) < spn Then
                                        setZoneData(ns + listWall(idwall).dati(5) + listWall(idwall).dati(7), ne, 1, 0, 0, tw, h0, idwall, idbeam1, idbeam2, rad, amax, zoning, radZone)
                                    End If
                                End If
                            ' Layout 3 passes dati(3) and dati(4) straight in as the two opening
                            ' heights, instead of deriving the upper one from h0.
                            Case 3
                                If listWall(idwall).dati(1) > 0 Then
                                    setZoneData(ns, ns + listWall(idwall).dati(1), 1, 0, 0, tw, h0, idwall, idbeam1, idbeam2, rad, amax, zoning, radZone)
                                End If
                                setZoneData(ns + listWall(idwall).dati(1), ne - listWall(idwall).dati(2), 2, listWall(idwall).dati(3), listWall(idwall).dati(4), tw, h0, idwall, idbeam1, idbeam2, rad, amax, zoning, radZone)
                                If listWall(idwall).dati(2) > 0 Then
                                    setZoneData(ne - listWall(idwall).dati(2), ne, 1, 0, 0, tw, h0, idwall, idbeam1, idbeam2, rad, amax, zoning, radZone)
                                End If
                        End Select
                    ElseIf dataFrame(ix, iz, 1) >= 0 Then
                        ' Without a wall, the grid step becomes a type 0 zone with the full storey
                        ' height and zero slope. It still records the beams above and below, so it
                        ' can become a beam span.
                        setZoneData(posFrm(ix), posFrm(ix + 1), 0, 0, 0, 0, shape.zlen(iz), 0, dataFrame(ix, iz, 0), dataFrame(ix, iz + 1, 0), 0.0#, amax, zoning, radZone)
                    End If
                Next

                ' validWall can change solid walls into openings and marks absorbed rows with type
                ' -1, which the loop below skips.
                validWall(shape.zlen(iz), amax, zoning)

                num = 0
                ' Rewrites the rows as zoneInfo entries: slot 1 length, 2 kind (1 beam, 2 wall
                ' column), 3 thickness, 4 wall-column index, 5 wall-beam index, 6 base beam.
                For ix = 1 To amax
                    If zoning(ix, 2) <> -1 Then
                        Dim idata(6) As Integer
                        idata(1) = zoning(ix, 1) - zoning(ix, 0)
                        Dim id_axis = getAxisNum(xy, zoning(ix, 0))
                        Select Case zoning(ix, 2)
                            ' No-wall and opening rows become a beam span only when an upper beam
                            ' exists; this creates wall beam nb at level iz + 1. Without an upper
                            ' beam the row is still stored, with kind 0. At storey 0, slot 6
                            ' temporarily holds the raw lower-beam id.
                            Case 0, 2
                                If zoning(ix, 8) > 0 Then
                                    idata(2) = 1
                                    nb += 1
                                    idata(5) = nb
                                    newWallBeam(nb, zoning(ix, 8), iz + 1, xy, id_axis)
                                End If
                                If iz = 0 And zoning(ix, 9) > 0 Then
                                    idata(6) = zoning(ix, 9)
                                End If
                            ' A solid-wall row becomes wall column nw, taking its thickness,
                            ' length, the frame's storey height, the wall id, both beams and the
                            ' slope.
                            Case 1
                                idata(2) = 2
                                idata(3) = zoning(ix, 3)
                                nw += 1
                                idata(4) = nw
                                newWallCol(nw, zoning(ix, 3), idata(1), infoFrame(xy).height(iz), zoning(ix, 7), zoning(ix, 8), zoning(ix, 9), radZone(ix), iz, xy, id_axis)
                            Case Else
                                Continue For
                        End Select
                        For n = 1 To numZoneData
                            zoneInfo(xy, iz, num * numZoneData + n) = idata(n)
                        Next
                        num += 1
                    End If
                Next
                zoneInfo(xy, iz, 0) = num

                ' At storey 0, each zone whose slot 6 holds a lower-beam id gets its own base wall
                ' beam at level 0. Slot 6 is then overwritten with the new wall-beam index, which
                ' is what later steps read there.
                If iz = 0 Then
                    For ix = 1 To num
                        Dim tdata() As Integer = getOneZone(xy, iz, ix)
                        If tdata(6) > 0 Then
                            nb = nb + 1
                            newWallBeam(nb, tdata(6), 0, xy, getAxisNum(xy, tdata(0)))
                            zoneInfo(xy, iz, (ix - 1) * numZoneData + 6) = nb
                        End If
                    Next
                End If

                ' Links each zone with its neighbours. At the ends of the frame t1 and t2 stay all
                ' zero, so their kind matches neither 1 nor 2.
                For ix = 1 To num
                    Dim tdata() As Integer = getOneZone(xy, iz, ix)
                    Dim t1(6) As Integer
                    Dim t2(6) As Integer

                    If ix > 1 Then
                        t1 = getOneZone(xy, iz, ix - 1)
                    End If
                    If ix < num Then
                        t2 = getOneZone(xy, iz, ix + 1)
                    End If

                    ' A beam's dati(4)/dati(5) are the columns on its left and right, and
                    ' dati(6)/dati(7) are half their lengths. dati(2) is the beam length plus
                    ' those halves. Example: a 1820 beam between two 910 columns gets 1820 + 455 +
                    ' 455 = 2730.
                    If tdata(2) = 1 Then        '梁
                        idbeam1 = tdata(5)
                        Dim len As Integer = tdata(1)

                        If t1(2) = 2 Then
                            listWallBeam(idbeam1).dati(4) = t1(4)
                            listWallBeam(idbeam1).dati(6) = t1(1) \ 2
                            len += t1(1) \ 2
                        End If
                        If t2(2) = 2 Then
                            listWallBeam(idbeam1).dati(5) = t2(4)
                            listWallBeam(idbeam1).dati(7) = t2(1) \ 2
                            len += t2(1) \ 2
                        End If


                        listWallBeam(idbeam1).dati(2) = len
                        ' The base beam under the same span gets the same length and the same
                        ' column links.
                        If iz = 0 Then
                            idbeam2 = tdata(6)
                            listWallBeam(idbeam2).dati(2) = listWallBeam(idbeam1).dati(2)
                            For i = 4 To 7
                                listWallBeam(idbeam2).dati(i) = listWallBeam(idbeam1).dati(i)
                            Next
                        End If
                    ElseIf tdata(2) = 2 Then    '柱
                        ' A column stores its left and right beams in dati(4)/dati(5). At storey 0
                        ' it also stores the left and right base beams in dati(6)/dati(7).
                        ' momentProvide uses these pairs.
                        idwall = tdata(4)
                        If t1(2) = 1 Then       '左
                            listWallCol(idwall).dati(4) = t1(5)
                            If iz = 0 Then
                                listWallCol(idwall).dati(6) = t1(6)
                            End If
                        End If
                        If t2(2) = 1 Then       '右
                            listWallCol(idwall).dati(5) = t2(5)
                            If iz = 0 Then
                                listWallCol(idwall).dati(7) = t2(6)
                            End If
                        End If
                    End If
                Next

            Next iz

            ' For storeys above the lowest, finds the column directly under each column. pos is
            ' the cumulative zone length from the frame start. The first lower column whose span
            ' strictly contains this column's centre goes into dati(8). Example: zones of 900 then
            ' 910 put the centre at 1355, which a lower column spanning 1000 to 2000 matches.
            If shape.znum > 2 Then
                For iz = (shape.znum - 2) To 1 Step -1
                    Dim pos = 0
                    For ix = 1 To zoneInfo(xy, iz, 0)
                        Dim tdata() As Integer = getOneZone(xy, iz, ix)
                        pos += tdata(1)
                        If tdata(2) = 2 Then
                            Dim posCenter = pos - tdata(1) \ 2
                            Dim zn = 0
                            For iw = 1 To zoneInfo(xy, iz - 1, 0)
                                Dim tdata2() As Integer = getOneZone(xy, iz - 1, iw)
                                Dim znx = zn + tdata2(1)
                                If tdata2(2) = 2 And zn < posCenter And posCenter < znx Then
                                    listWallCol(tdata(4)).dati(8) = tdata2(4)
                                    Exit For
                                Else
                                    zn = znx
                                End If
                            Next
                            ' dati(8) still 0 means nothing was found under the column. The
                            ' warning is raised and the run continues, but calcStress1 does not
                            ' pass this column's load further down.
                            If listWallCol(tdata(4)).dati(8) = 0 Then
                                numInfo += 1
                                Call initInfoList(numInfo, "耐力壁の下部に接続する耐力壁がありません", 2, iz, xy, getAxisNum(xy, posCenter))
                            End If
                        End If
                    Next
                Next iz
            End If
        Next xy

        ' Beams still lacking a column at one end look for one in the crossing frame, at that
        ' end's position. The column id goes into dati(8) for the start and dati(9) for the end; 0
        ' with a warning means none was found. The first loop covers frames along x (xy 0), the
        ' second frames along y.
        Dim zone(,) As Integer = Nothing

        Dim idWallBeam As Integer
        Dim idWallStart As Integer

        For iz = 0 To shape.znum - 2
            For ix = 0 To shape.ynum - 1
                num = getAllZone(ix, iz, zone)
                If num > 0 Then
                    For i = 1 To num
                        idWallBeam = zone(i, 5)
                        If idWallBeam > 0 Then
                            ' Zone column 0 is used here as the zone's start position on the
                            ' frame, so the zone ends at start plus length.
                            If listWallBeam(idWallBeam).dati(4) = 0 Then
                                idWallStart = findWallId(0, ix, iz, zone(i, 0))
                                If idWallStart = 0 Then
                                    numInfo += 1
                                    ' The beam sits at the top of storey iz, so the warning is
                                    ' reported at level iz + 1.
                                    Call initInfoList(numInfo, "梁の下部に接続する耐力壁がありません", 2, iz + 1, ix, getAxisNum(ix, zone(i, 0)))
                                End If
                                listWallBeam(idWallBeam).dati(8) = idWallStart
                            End If
                            If listWallBeam(idWallBeam).dati(5) = 0 Then
                                idWallEnd = findWallId(0, ix, iz, zone(i, 0) + zone(i, 1))
                                If idWallEnd = 0 Then
                                    numInfo += 1
                                    Call initInfoList(numInfo, "梁の下部に接続する耐力壁がありません", 2, iz + 1, ix, getAxisNum(ix, zone(i, 0) + zone(i, 1)))
                                End If
                                listWallBeam(idWallBeam).dati(9) = idWallEnd
                            End If
                        End If
                    Next
                End If
            Next

            ' Same search for frames along y. Their frame index is shape.ynum + ix, while
            ' findWallId takes the plain ix.
            For ix = 0 To shape.xnum - 1
                num = getAllZone(shape.ynum + ix, iz, zone)
                If num > 0 Then
                    For i = 1 To num
                        idWallBeam = zone(i, 5)
                        If idWallBeam > 0 Then
                            If listWallBeam(idWallBeam).dati(4) = 0 Then
                                idWallStart = findWallId(1, ix, iz, zone(i, 0))
                                If idWallStart = 0 Then
                                    numInfo += 1
                                    Call initInfoList(numInfo, "梁の下部に接続する耐力壁がありません", 2, iz + 1, shape.ynum + ix, getAxisNum(shape.ynum + ix, zone(i, 0)))
                                End If
                                listWallBeam(idWallBeam).dati(8) = idWallStart
                            End If
                            If listWallBeam(idWallBeam).dati(5) = 0 Then
                                idWallEnd = findWallId(1, ix, iz, zone(i, 0) + zone(i, 1))
                                If idWallEnd = 0 Then
                                    numInfo += 1
                                    Call initInfoList(numInfo, "梁の下部に接続する耐力壁がありません", 2, iz + 1, shape.ynum + ix, getAxisNum(shape.ynum + ix, zone(i, 0) + zone(i, 1)))
                                End If
                                listWallBeam(idWallBeam).dati(9) = idWallEnd
                            End If
                        End If
                    Next
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Returns the wall's slope between grid points ns and ne of a frame, as rise over run. For
    ''' frames along x the rise is in y; for frames along y it is in x. A straight frame gives 0.
    ''' Example: from (0, 0) to (4000, 300) gives 0.075. calcSumWall and calcTau shorten wall
    ''' lengths by cos(atan(slope)).
    ''' </summary>
    Private Function radWall(ByVal target As Integer, ByVal ns As Integer, ByVal ne As Integer) As Double
        Dim rad As Double

        If target < shape.ynum Then
            Dim xs = posPlan(ns, target, 0)
            Dim ys = posPlan(ns, target, 1)
            Dim xe = posPlan(ne, target, 0)
            Dim ye = posPlan(ne, target, 1)
            If ys <> ye Then
                rad = Math.Abs((ye - ys) / (xe - xs))
            End If
        Else
            ' posPlan is indexed (x grid, y grid), so a frame along y fixes the x index and moves
            ' along y.
            target -= shape.ynum
            Dim xs = posPlan(target, ns, 0)
            Dim ys = posPlan(target, ns, 1)
            Dim xe = posPlan(target, ne, 0)
            Dim ye = posPlan(target, ne, 1)
            If xs <> xe Then
                rad = Math.Abs((xe - xs) / (ye - ys))
            End If
        End If

        Return rad

    End Function

    ''' <summary>
    ''' Sets each frame's beam dimension per level, then its storey heights. With shape.dati(1) = 1
    ''' the shared per-level value is used. Otherwise it is the length-weighted average of column 3
    ''' over the beam spans on that level, left unchanged when the level has no beam. Example: 1820
    ''' at 240 and 910 at 300 give (436800 + 273000) / 2730 = 260.
    ''' </summary>
    Private Sub setInfoFrame()
        Dim n As Integer, ix As Integer, xn As Integer
        Dim dataFrame(maxAxis, maxFloor, numFrameData) As Integer

        For i = 0 To shape.ynum + shape.xnum - 1
            If shape.dati(1) = 1 Then
                For n = 0 To shape.znum - 1
                    infoFrame(i).stdBeam(n) = shape.stdBeam(n)
                Next
            Else
                Dim posX(maxAxis) As Integer
                xn = makeFrameData(i, dataFrame)
                For n = 0 To xn
                    posX(n) = posFrame(i, n)
                Next

                For n = 0 To shape.znum - 1
                    Dim s As Integer = 0
                    Dim lx As Integer = 0
                    For ix = 0 To xn - 1
                        If dataFrame(ix, n, 0) > 0 And dataFrame(ix, n, 1) > 0 Then
                            Dim l = posX(ix + dataFrame(ix, n, 1)) - posX(ix)
                            lx += l
                            s += l * dataFrame(ix, n, 3)
                        End If
                    Next
                    If lx > 0 Then
                        infoFrame(i).stdBeam(n) = s / lx
                    End If
                Next
            End If

            ' Storey height between beam centres is the storey length plus half the lower beam
            ' minus half the upper, using integer halves. Example: 2900 + 120 - 150 = 2870.
            For n = 0 To shape.znum - 2
                infoFrame(i).height(n) = shape.zlen(n) + infoFrame(i).stdBeam(n) \ 2 - infoFrame(i).stdBeam(n + 1) \ 2
            Next
        Next

    End Sub

    ''' <summary>
    ''' Returns the wall-column index whose zone contains a point on a frame at storey floor, or 0
    ''' if none does. With frame = 0, the frame is found by matching pos against plan coordinates.
    ''' xy 0 looks for an x grid line with that x coordinate and takes the frame along y there; xy 1
    ''' looks for a y grid line and takes the frame along x. num is then the grid index along the
    ''' found frame. With frame nonzero, num names the frame directly and pos is the position on it.
    ''' </summary>
    Private Function findWallId(ByVal xy As Integer, ByVal num As Integer, ByVal floor As Integer, ByVal pos As Integer, Optional frame As Integer = 0) As Integer
        Dim idWall = 0
        Dim target As Integer = -1

        If frame = 0 Then
            If xy = 0 Then
                For ix = 0 To shape.xnum - 1
                    For iy = 0 To shape.ynum - 1
                        ' The coordinate must match exactly, and the first grid point holding that
                        ' value decides the frame.
                        If posPlan(ix, iy, 0) = pos Then
                            target = ix + shape.ynum
                            Exit For
                        End If
                    Next iy
                    If target > -1 Then
                        Exit For
                    End If
                Next ix
            Else
                For iy = 0 To shape.ynum - 1
                    For ix = 0 To shape.xnum - 1
                        If posPlan(ix, iy, 1) = pos Then
                            target = iy
                            Exit For
                        End If
                    Next ix
                    If target > -1 Then
                        Exit For
                    End If
                Next iy
            End If
        Else
            If xy = 0 Then
                target = num
            Else
                target = shape.ynum + num
            End If
        End If


        If target > -1 Then
            ' The point on a crossing frame is its grid index num; a frame chosen directly takes pos.
            Dim pos0 As Integer = If(frame = 0, posFrame(target, num), pos)

            Dim ar(,) As Integer = Nothing
            Dim nx As Integer
            nx = getAllZone(target, floor, ar)
            ' The containment test includes both ends, so a point on the border between two
            ' columns picks the first one in zone order.
            If nx > 0 Then
                For i = 1 To nx
                    If ar(i, 2) = 2 Then
                        If (ar(i, 0) <= pos0) And (pos0 <= ar(i, 0) + ar(i, 1)) Then
                            idWall = ar(i, 4)
                            Exit For
                        End If
                    End If
                Next
            End If
        End If

        Return idWall

    End Function

    ''' <summary>
    ''' Appends a zone to zoning or extends the last one. numZone is the row count, passed ByRef;
    ''' radZone keeps each row's slope.
    ''' </summary>
    Private Sub setZoneData(ByVal ns As Integer, ByVal ne As Integer, ByVal tp As Integer, ByVal h1 As Integer, ByVal h2 As Integer, ByVal tw As Integer, ByVal h0 As Integer, ByVal wall As Integer, ByVal beam1 As Integer, ByVal beam2 As Integer, ByVal rad As Double, ByRef numZone As Integer, ByRef zoning(,) As Integer, ByRef radZone() As Double)
        ' tdata layout: 0 start, 1 end, 2 type, 3 thickness, 4 and 5 the opening heights (type 2
        ' only), 6 h0 minus the upper height, 7 wall id, 8 upper beam, 9 lower beam. Column 1
        ' holds an end position here; makeStructure turns it into a length later.
        Dim tdata(9) As Integer
        Dim flag As Integer = 0

        tdata(0) = ns
        tdata(1) = ne
        tdata(2) = tp
        tdata(3) = tw
        ' A negative upper height becomes 0. Both heights stay 0 when both are given as 0, so such
        ' an opening compares equal to another plain one.
        If tp = 2 Then
            If h2 <= 0 Then
                h2 = 0
            End If
            If h1 <> 0 Or h2 <> 0 Then
                tdata(4) = h1
                tdata(5) = h2
            End If
        End If
        tdata(6) = h0 - h2
        tdata(7) = wall
        tdata(8) = beam2
        tdata(9) = beam1

        ' Merges into the previous row only when the slope matches within 0.001, the type and both
        ' heights match, and the type is not 0. Only the end moves; the first row's wall and beams
        ' are kept. Example: walls 0–910 and 910–1820 with equal slope become one row, 0–1820.
        ' Type 0 rows are never merged.
        If numZone > 0 And Math.Abs(radZone(numZone) - rad) < 0.001 Then
            If zoning(numZone, 2) = tdata(2) And zoning(numZone, 4) = tdata(4) And zoning(numZone, 5) = tdata(5) Then
                If tdata(2) > 0 Then
                    flag = 1
                End If
            End If
        End If
        If flag = 1 Then
            zoning(numZone, 1) = tdata(1)
        Else
            numZone += 1
            For n = 0 To tdata.Count - 1
                zoning(numZone, n) = tdata(n)
            Next
            radZone(numZone) = rad
        End If

    End Sub

    ''' <summary>
    ''' Keeps a solid wall (type 1) only if it is at least 450 long. When an opening borders it, it
    ''' must also be longer than 0.3 of the gap between the openings' heights. hb1/hb3 are the
    ''' neighbours' lower heights (0 if none) and hb2/hb4 their column 6 values (h0 if none). A
    ''' failing wall becomes type 2, and column 10 records the result. Example: a 600 wall beside an
    ''' opening with 900 and 2000 in a 2700 storey needs 0.3 × 1100 = 330, so it stays.
    ''' </summary>
    Private Sub validWall(ByVal h0 As Integer, ByVal numZone As Integer, ByVal zoning(,) As Integer)
        Dim num = 0
        For i = 1 To numZone
            If zoning(i, 2) = 1 Then
                Dim valid = 0
                If zoning(i, 1) - zoning(i, 0) >= 450 Then
                    Dim hb1 = 0
                    Dim hb2 = h0
                    If i > 1 Then
                        If zoning(i - 1, 2) = 2 Then
                            hb1 = zoning(i - 1, 4)
                            hb2 = zoning(i - 1, 6)
                        End If
                    End If
                    Dim hb3 = 0
                    Dim hb4 = h0
                    If i < numZone Then
                        If zoning(i + 1, 2) = 2 Then
                            hb3 = zoning(i + 1, 4)
                            hb4 = zoning(i + 1, 6)
                        End If
                    End If
                    ' hb5 is the higher of the neighbours' lower values and hb6 the lower of their
                    ' upper values. hb5 = 0 means no neighbour limits the wall. hb5 > 0 while hb6
                    ' is still h0 leaves valid at 0.
                    Dim hb5 = Math.Max(hb1, hb3)
                    Dim hb6 = Math.Min(hb2, hb4)
                    If hb5 = 0 Then
                        valid = 1
                    Else
                        If hb5 > 0 And hb6 < h0 Then
                            hb5 = (hb6 - hb5) * 0.3
                            If zoning(i, 1) - zoning(i, 0) > hb5 Then
                                valid = 1
                            End If
                        End If
                    End If
                End If
                zoning(i, 10) = valid
                If valid = 0 Then
                    zoning(i, 2) = 2
                    num += 1
                End If
            End If
        Next

        ' Merges each run of consecutive type 2 rows into its first row, which takes the run's end
        ' position. The absorbed rows become -1, so they drop out when zoneInfo is written.
        If num > 0 Then
            For i = 1 To numZone - 1
                If zoning(i, 2) = 2 And zoning(i + 1, 2) = 2 Then
                    For iw = i + 1 To numZone
                        If zoning(iw, 2) = 2 Then
                            zoning(iw, 2) = -1
                            zoning(i, 1) = zoning(iw, 1)
                        Else
                            Exit For
                        End If
                    Next
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Creates a wall beam at index from beam idBeam. It stores the section in dati(0)/dati(1), the
    ''' source beam in dati(3), the level in dati(10), the frame in dati(11) and the axis in
    ''' dati(12). A level of 0 marks a base beam, which calcStress1 sends to the columns' base
    ''' slots.
    ''' </summary>
    Private Sub newWallBeam(ByVal index As Integer, ByVal idBeam As Integer, ByVal fl As Integer, ByVal target As Integer, ByVal axis As Integer)
        initWallBeamList(index)
        listWallBeam(index).dati(0) = listBeam(idBeam).dati(0)
        listWallBeam(index).dati(1) = listBeam(idBeam).dati(1)
        listWallBeam(index).dati(3) = idBeam
        listWallBeam(index).dati(10) = fl
        listWallBeam(index).dati(11) = target
        listWallBeam(index).dati(12) = axis
    End Sub

    ''' <summary>
    ''' Creates a wall column at index. It stores thickness, length and height in dati(0)–dati(2)
    ''' and the wall id in dati(3). The upper and lower beam ids go to dati(9)/dati(10), which
    ''' calcWeightBeam reads, followed by storey, frame and axis, with the slope in rad.
    ''' </summary>
    Private Sub newWallCol(ByVal index As Integer, ByVal wt As Integer, ByVal wl As Integer, ByVal wh As Integer, ByVal idWall As Integer, ByVal idBeam1 As Integer, ByVal idBeam2 As Integer, ByVal rad As Double, ByVal fl As Integer, ByVal target As Integer, ByVal axis As Integer)
        initWallColList(index)
        listWallCol(index).dati(0) = wt
        listWallCol(index).dati(1) = wl
        listWallCol(index).dati(2) = wh
        listWallCol(index).dati(3) = idWall
        listWallCol(index).dati(9) = idBeam1
        listWallCol(index).dati(10) = idBeam2
        listWallCol(index).dati(11) = fl
        listWallCol(index).dati(12) = target
        listWallCol(index).dati(13) = axis
        listWallCol(index).rad = rad
    End Sub

    ''' <summary>
    ''' Creates a cantilever record for each cantilever beam on the outer grid lines, level by level
    ''' from the top down, numbered from 1. listFloor columns 11 and 12 hold beams at the first and
    ''' last x grid, 13 and 14 at the first and last y grid. Each new index is written back into
    ''' columns 19–22 of the same cell, where loadCantiSlab and calcWeightBeam find it.
    ''' </summary>
    Private Sub setCantiBeam()
        Dim ix As Integer, iy As Integer, iz As Integer
        Dim index As Integer = 0
        initCantiBeamList(0)
        For iz = shape.znum - 1 To 0 Step -1
            For iy = 0 To shape.ynum - 1
                If listFloor(iz).dati(0, iy, 11) > 0 Then
                    index += 1
                    newCantiBeam(index, listFloor(iz).dati(0, iy, 11), iz, iy, 0, 0)
                    listFloor(iz).dati(0, iy, 19) = index
                End If
                If listFloor(iz).dati(shape.xnum - 1, iy, 12) > 0 Then
                    index += 1
                    newCantiBeam(index, listFloor(iz).dati(shape.xnum - 1, iy, 12), iz, iy, shape.xnum - 1, 0)
                    listFloor(iz).dati(shape.xnum - 1, iy, 20) = index
                End If
            Next iy
            For ix = 0 To shape.xnum - 1
                If listFloor(iz).dati(ix, 0, 13) > 0 Then
                    index += 1
                    newCantiBeam(index, listFloor(iz).dati(ix, 0, 13), iz, shape.ynum + ix, 0, 1)
                    listFloor(iz).dati(ix, 0, 21) = index
                End If
                If listFloor(iz).dati(ix, shape.ynum - 1, 14) > 0 Then
                    index += 1
                    newCantiBeam(index, listFloor(iz).dati(ix, shape.ynum - 1, 14), iz, shape.ynum + ix, shape.ynum - 1, 1)
                    listFloor(iz).dati(ix, shape.ynum - 1, 22) = index
                End If
            Next ix
        Next iz
    End Sub

    ''' <summary>
    ''' Fills a cantilever record and looks up the wall column supporting its root. dati(2) is the
    ''' beam's listBeam dati(20), used as the cantilever length elsewhere. pos0 is the first or last
    ''' grid position on the cantilever's own frame. Above level 0 the search is in the storey below
    ''' (fl - 1) and warns if no column is found; at level 0 it searches storey 0 without a warning.
    ''' The result, possibly 0, goes to dati(7).
    ''' </summary>
    Private Sub newCantiBeam(ByVal index As Integer, ByVal idBeam As Integer, ByVal fl As Integer, ByVal target As Integer, ByVal axis As Integer, ByVal xy As Integer)
        Dim pos0 As Integer, id_target As Integer
        Dim idWall As Integer

        initCantiBeamList(index)
        listCantiBeam(index).dati(0) = listBeam(idBeam).dati(0)
        listCantiBeam(index).dati(1) = listBeam(idBeam).dati(1)
        listCantiBeam(index).dati(2) = listBeam(idBeam).dati(20)
        listCantiBeam(index).dati(3) = idBeam
        listCantiBeam(index).dati(4) = fl
        listCantiBeam(index).dati(5) = target
        listCantiBeam(index).dati(6) = axis

        If xy = 0 Then
            If axis = 0 Then
                pos0 = posFrame(target, 0)
            Else
                pos0 = posFrame(target, shape.xnum - 1)
            End If
            id_target = target
        Else
            If axis = 0 Then
                pos0 = posFrame(target, 0)
            Else
                pos0 = posFrame(target, shape.ynum - 1)
            End If
            ' findWallId with frame 1 takes the frame number within its direction, so frames along
            ' y drop the shape.ynum offset.
            id_target = target - shape.ynum
        End If

        If fl > 0 Then
            idWall = findWallId(xy, id_target, fl - 1, pos0, 1)
            If idWall = 0 Then
                numInfo += 1
                Call initInfoList(numInfo, "片持ち梁を支持する耐力壁がありません", 2, fl, target, axis)
            End If
        Else
            idWall = findWallId(xy, id_target, 0, pos0, 1)
        End If

        listCantiBeam(index).dati(7) = idWall

    End Sub

    ''' <summary>
    ''' Distributes each level's slab loads for one snow mode and sets the level's slab thickness
    ''' stdSlab. Rectangular slab sets go through loadOneSlabSet and the others through
    ''' loadOneSlab2. The four cantilever-slab columns follow: 17, 18, 15 and 16 for directions 1 to
    ''' 4. areaLoad is reallocated per level, so the thickness choice sees only that level's slabs.
    ''' </summary>
    Private Sub calcSlabSet(ByVal snow As Integer)
        For iz = 0 To shape.znum - 1
            ReDim areaLoad(listLoad.Count)

            For ix = 0 To shape.xnum - 2
                For iy = 0 To shape.ynum - 2
                    If listFloor(iz).dati(ix, iy, 6) > 0 Then
                        If isSlabRect(ix, iy, listFloor(iz).dati(ix, iy, 7), listFloor(iz).dati(ix, iy, 8)) Then
                            loadOneSlabSet(iz, ix, iy, listFloor(iz).dati(ix, iy, 7), listFloor(iz).dati(ix, iy, 8), listFloor(iz).dati(ix, iy, 6), snow)
                        Else
                            loadOneSlab2(iz, ix, iy, listFloor(iz).dati(ix, iy, 7), listFloor(iz).dati(ix, iy, 8), listFloor(iz).dati(ix, iy, 6), snow)
                        End If
                    End If
                Next iy
            Next ix

            For ix = 0 To shape.xnum - 1
                For iy = 0 To shape.ynum - 1
                    If listFloor(iz).dati(ix, iy, 17) > 0 Then
                        loadCantiSlab(iz, ix, iy, 1, listFloor(iz).dati(ix, iy, 17), snow)
                    End If
                    If listFloor(iz).dati(ix, iy, 18) > 0 Then
                        loadCantiSlab(iz, ix, iy, 2, listFloor(iz).dati(ix, iy, 18), snow)
                    End If
                    If listFloor(iz).dati(ix, iy, 15) > 0 Then
                        loadCantiSlab(iz, ix, iy, 3, listFloor(iz).dati(ix, iy, 15), snow)
                    End If
                    If listFloor(iz).dati(ix, iy, 16) > 0 Then
                        loadCantiSlab(iz, ix, iy, 4, listFloor(iz).dati(ix, iy, 16), snow)
                    End If
                Next iy
            Next ix

            ' With shape.dati(2) = 0, the thickness is listLoad dati(8) of the load covering the
            ' most area. Areas of 0.1 m² or less are ignored, and the previous value stays if none
            ' qualifies. The snow pass repeats this using only the snow-carrying slabs it reached.
            If shape.dati(2) = 0 Then
                Dim maxArea As Double = 0.1
                Dim idMaxArea As Integer = 0
                For id = 1 To listLoad.Count - 1
                    If areaLoad(id) > maxArea Then
                        maxArea = areaLoad(id)
                        idMaxArea = id
                    End If
                Next
                If idMaxArea > 0 Then
                    listResult(iz).stdSlab = listLoad(idMaxArea).dati(8)
                End If
            Else
                listResult(iz).stdSlab = shape.stdSlab(iz)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads one rectangular slab set onto the four frames around it. lx and ly are its plan sizes
    ''' in mm. dati(4)–dati(6) name up to three slabs, whose load indexes are read. dati(9) picks
    ''' the layout: 1 a single panel, 2–4 split by a sub-beam along x, the rest split along y. The
    ''' split routines return x-edge lists loadx/loadx1 and y-edge lists loady/loady1, which
    ''' loadProvide places on the frames.
    ''' </summary>
    Private Sub loadOneSlabSet(ByVal numz As Integer,
                            ByVal x As Integer,
                            ByVal y As Integer,
                            ByVal nx As Integer,
                            ByVal ny As Integer,
                            ByVal index As Integer,
                            ByVal snow As Integer)

        Dim lx = posPlan(x + nx, y, 0) - posPlan(x, y, 0)
        Dim ly = posPlan(x, y + ny, 1) - posPlan(x, y, 1)

        Dim loadx(,) As Double = Nothing
        Dim loady(,) As Double = Nothing
        Dim loadx1(,) As Double = Nothing
        Dim loady1(,) As Double = Nothing
        Dim numx As Integer = 0
        Dim numy As Integer = 0
        Dim num1x As Integer = 0
        Dim num1y As Integer = 0

        'set main beam load
        Dim nl_main1 = listSlab(listSlabSet(index).dati(4)).loadIndex
        Dim nl_main2 = listSlab(listSlabSet(index).dati(5)).loadIndex
        Dim nl_main3 = listSlab(listSlabSet(index).dati(6)).loadIndex

        ' In a snow pass the set is skipped unless at least one of its slabs has a load with
        ' dati(7) > 0.
        If snow > 0 Then
            Dim num = 0
            For i = 4 To 6
                Dim k = listSlabSet(index).dati(i)
                If k > 0 Then
                    If listSlab(k).loadIndex > 0 Then
                        If listLoad(listSlab(k).loadIndex).dati(7) > 0 Then
                            num += 1
                        End If
                    End If
                End If
            Next i
            If num = 0 Then
                Exit Sub
            End If
        End If
        Select Case listSlabSet(index).dati(9)
            ' A single panel is symmetric, so the far x edge and the far y edge get copies of the
            ' near edges' point loads. Negative counts mean no load and end the routine.
            Case 1
                loadOneSlab(numz, lx, ly, nl_main1, snow, loadx, loady, numx, numy)
                If numx < 0 Or numy < 0 Then
                    Exit Sub
                End If
                num1x = numx
                num1y = numy
                ReDim loadx1(num1x, 1)
                ReDim loady1(num1y, 1)
                For n = 0 To num1x
                    For i = 0 To 1
                        loadx1(n, i) = loadx(n, i)
                    Next
                Next
                For n = 0 To num1y
                    For i = 0 To 1
                        loady1(n, i) = loady(n, i)
                    Next
                Next
            Case 2, 3, 4
                ' dati(0) - 1 and dati(0) - 3 turn the set's division code into divType 0 (halve)
                ' or 1 (use dati(2)). dati(7)/dati(8) are the sub-beams.
                loadSlabXBeam(numz, listSlabSet(index).dati(9), lx, ly, listSlabSet(index).dati(0) - 1, listSlabSet(index).dati(2), listSlabSet(index).dati(3),
                          nl_main1, nl_main2, nl_main3, listSlabSet(index).dati(7), listSlabSet(index).dati(8), snow,
                          loadx, loadx1, loady, loady1, numx, num1x, numy, num1y)
            Case Else
                loadSlabYBeam(numz, listSlabSet(index).dati(9), lx, ly, listSlabSet(index).dati(0) - 3, listSlabSet(index).dati(2), listSlabSet(index).dati(3),
                          nl_main1, nl_main2, nl_main3, listSlabSet(index).dati(7), listSlabSet(index).dati(8), snow,
                          loadx, loadx1, loady, loady1, numx, num1x, numy, num1y)
        End Select
        ' Slab loads on level numz go to the zones of storey numz - 1, whose upper beams lie at
        ' that level. Level 0 also uses storey 0.
        Dim fl As Integer
        If numz > 0 Then
            fl = numz - 1
        Else
            fl = 0
        End If

        '大梁に荷重を勝手にする

        loadProvide(y, fl, x, x + nx, loadx, numx, snow)
        ' The near x edge lies on frame y and the far one on y + ny. The y edges lie on frames
        ' shape.ynum + x and shape.ynum + x + nx. loadProvide ignores any list left as Nothing by
        ' a snow pass of the split routines.
        loadProvide(y + ny, fl, x, x + nx, loadx1, num1x, snow)
        loadProvide(shape.ynum + x, fl, y, y + ny, loady, numy, snow)
        loadProvide(shape.ynum + x + nx, fl, y, y + ny, loady1, num1y, snow)

    End Sub

    ''' <summary>
    ''' Routes a list of point loads onto the zones of storey floor on frame target; load positions
    ''' are in metres from grid point nStart. Each zone collects the loads lying strictly inside it,
    ''' so a load exactly on a zone border is dropped. Loads are expected in increasing position, so
    ''' the collected indexes form one range. Column zones add the loads directly. Beam zones get a
    ''' CMQ from cmqSumLoad, measured from the zone start.
    ''' </summary>
    Private Sub loadProvide(ByVal target As Integer, ByVal floor As Integer, ByVal nStart As Integer, ByVal nEnd As Integer, ByVal load(,) As Double, ByVal numLoad As Integer, ByVal snow As Integer, Optional ByVal resIndex As Integer = 0)
        'for snow :=0 -> original, =1 -> for snow, ==2 -> for both
        'resIndex: 0 -> column slot resf(0), 1 -> base slot resf(1)

        If numLoad < 0 Or load Is Nothing Or floor < 0 Then
            Exit Sub
        End If

        Dim ar(,) As Integer = Nothing
        Dim nx As Integer
        ' pos0 is in plan units, while positions in load are already scaled by 0.001; startPos
        ' bridges the two.
        Dim pos0 As Integer = posFrame(target, nStart)
        Dim startPos As Double
        nx = getAllZone(target, floor, ar)

        ' mar(i, 0)/mar(i, 1) are the first and last load index in zone i, or -1 when there are
        ' none. mar(i, 2) is the zone start relative to pos0, in mm. Example: with pos0 1820, a
        ' load at 0.455 m sits at 2.275 m, inside a zone from 1.820 to 2.730.
        Dim mar(nx, 2) As Integer

        For i = 0 To nx
            mar(i, 0) = -1
            mar(i, 1) = -1
            mar(i, 2) = ar(i, 0) - pos0
        Next

        startPos = 0.001 * pos0
        For i = 0 To numLoad
            Dim pos = startPos + load(i, 0)

            For j = 1 To nx
                Dim zoneStart = 0.001 * ar(j, 0)
                Dim zoneEnd = zoneStart + 0.001 * ar(j, 1)
                If zoneStart < pos And pos < zoneEnd Then
                    If mar(j, 0) < 0 Then
                        mar(j, 0) = i
                    End If
                    mar(j, 1) = i
                End If
            Next
        Next

        For i = 1 To nx
            If mar(i, 0) >= 0 Then
                If ar(i, 2) = 2 Then
                    For k = mar(i, 0) To mar(i, 1)
                        ' Long-term loads go to slot resIndex and snow to slot 10 + resIndex. Mode
                        ' 2 also adds 0.7 of the snow load to the long-term slot.
                        If snow = 0 Then
                            listWallCol(ar(i, 4)).resf(resIndex) += load(k, 1)
                        Else
                            listWallCol(ar(i, 4)).resf(10 + resIndex) += load(k, 1)
                            If snow = 2 Then
                                listWallCol(ar(i, 4)).resf(resIndex) += 0.7 * load(k, 1)
                            End If
                        End If
                    Next
                ElseIf ar(i, 2) = 1 Then
                    ' The beam CMQ uses the zone length as span and the zone start as the origin
                    ' for load positions. Snow results go to resf(22)–resf(26) and raise dati(13),
                    ' which doCalc and calcStress1 test for snow.
                    Dim rload() As Double = cmqSumLoad(0.001 * ar(i, 1), 0.001 * mar(i, 2), mar(i, 0), mar(i, 1), load)
                    For n = 0 To 4
                        If snow = 0 Then
                            listWallBeam(ar(i, 5)).resf(n) += rload(n)
                        Else
                            listWallBeam(ar(i, 5)).dati(13) += 1
                            listWallBeam(ar(i, 5)).resf(22 + n) += rload(n)
                        End If
                    Next
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Splits a slab of lx by ly with a sub-beam parallel to x into two strips of depth lx1 and
    ''' lx2. slabType 2 loads both strips as plain panels with idLoad1 and idLoad2. Type 3 divides
    ''' the first strip again with loadSlabYBeam, and type 4 divides the second. backSumX and
    ''' frontSumX collect the sub-beam's reactions at its two ends; these are placed as point loads
    ''' at lx1 on the y-edge lists.
    ''' </summary>
    Private Sub loadSlabXBeam(ByVal numz As Integer, ByVal slabType As Integer, ByVal lx As Integer, ByVal ly As Integer, ByVal divType As Integer, ByVal divLen1 As Integer, ByVal divLen2 As Integer,
                              ByVal idLoad1 As Integer, ByVal idLoad2 As Integer, ByVal idLoad3 As Integer, ByVal idBeam1 As Integer, ByVal idBeam2 As Integer, ByVal snow As Integer,
                              ByRef loadx1(,) As Double, ByRef loadx2(,) As Double, ByRef loady1(,) As Double, ByRef loady2(,) As Double, ByRef numx1 As Integer, ByRef numx2 As Integer, ByRef numy1 As Integer, ByRef numy2 As Integer)

        Dim lx1 As Integer, lx2 As Integer
        ' divType 0 halves ly. Otherwise lx1 is given, and an impossible split returns every count
        ' as -1, which loadProvide treats as no load.
        If divType = 0 Then
            lx1 = ly \ 2
            lx2 = ly \ 2
        Else
            lx1 = divLen1
            lx2 = ly - lx1
            If lx1 > ly Or lx2 <= 0 Then
                numx1 = -1
                numx2 = -1
                numy1 = -1
                numy2 = -1
                Exit Sub
            End If
        End If

        Dim loadback1(,) As Double = Nothing
        Dim loadback2(,) As Double = Nothing
        Dim loadfront1(,) As Double = Nothing
        Dim loadfront2(,) As Double = Nothing

        Dim numback1 As Integer = -1
        Dim numback2 As Integer = -1
        Dim numfront1 As Integer = -1
        Dim numfront2 As Integer = -1

        Dim backSumX As Double = 0
        Dim frontSumX As Double = 0

        Dim loadxc(,) As Double = Nothing
        Dim numxc As Integer = -1
        If slabType = 2 Or slabType = 4 Then
            ' The strip's x-edge load loadx1 is also what the sub-beam side carries, so half its
            ' total goes to each sub-beam end. The strip is symmetric, so its two y-edge lists are
            ' the same.
            loadOneSlab(numz, lx, lx1, idLoad1, snow, loadx1, loadback1, numx1, numback1)
            If numx1 >= 0 Then
                For i = 0 To numx1
                    backSumX += 0.5 * loadx1(i, 1)
                Next i
                frontSumX = backSumX
                numfront1 = numback1
                ReDim loadfront1(numfront1, 1)
                For i = 0 To numfront1
                    loadfront1(i, 0) = loadback1(i, 0)
                    loadfront1(i, 1) = loadback1(i, 1)
                Next
            End If
        ElseIf slabType = 3 Then
            ' The first strip is itself split along y. loadxc is the load along the sub-beam side,
            ' and cmqSumLoad with q0 = 1 gives its simple-beam end reactions in tload(3)/tload(4).
            loadSlabYBeam(numz, 5, lx, lx1, 1, divLen2, 0, idLoad1, idLoad2, 0, idBeam2, 0, snow, loadx1, loadxc, loadback1, loadfront1, numx1, numxc, numback1, numfront1)
            Dim tload() As Double = cmqSumLoad(0.001 * lx, 0.0#, 0, numxc, loadxc, 1)
            backSumX += tload(3)
            frontSumX += tload(4)
        End If

        If slabType = 2 Or slabType = 3 Then
            Dim ip As Integer
            If slabType = 2 Then
                ip = idLoad2
            Else
                ip = idLoad3
            End If
            loadOneSlab(numz, lx, lx2, ip, snow, loadx2, loadback2, numx2, numback2)
            If numx2 >= 0 Then
                For i = 0 To numx2
                    backSumX += 0.5 * loadx2(i, 1)
                Next i
                frontSumX = backSumX
                numfront2 = numback2
                ReDim loadfront2(numfront2, 1)
                For i = 0 To numfront2
                    loadfront2(i, 0) = loadback2(i, 0)
                    loadfront2(i, 1) = loadback2(i, 1)
                Next
            End If
        ElseIf slabType = 4 Then
            loadSlabYBeam(numz, 5, lx, lx1, 1, divLen2, 0, idLoad2, idLoad3, 0, idBeam2, 0, snow, loadxc, loadx2, loadback2, loadfront2, numxc, numx2, numback2, numfront2)
            Dim tload() As Double = cmqSumLoad(0.001 * lx, 0.0#, 0, numxc, loadxc, 1)
            backSumX += tload(3)
            frontSumX += tload(4)
        End If

        ' The y-edge lists are built only in the long-term pass. In a snow pass they stay as the
        ' caller passed them, so snow from here reaches only the x-edge beams.
        If snow <= 0 Then
            Dim tload() As Double
            ' The sub-beam's own weight, plus any wall it carries, adds the end reactions returned
            ' by loadSubBeam.
            tload = loadSubBeam(numz, idBeam1, lx)
            backSumX += tload(0)
            frontSumX += tload(1)

            ' Each y-edge list holds strip 1's loads, then one point load at lx1 carrying the
            ' sub-beam reaction, then strip 2's loads shifted by lx1. Example: numback1 = 3 and
            ' numback2 = 4 give numy1 = 9, with indexes 0–3, the reaction at 4, then 5–9.
            Dim posX As Double = 0.001 * lx1
            numy1 = numback1 + numback2 + 2
            ReDim loady1(numy1, 1)

            If numback1 >= 0 Then
                For i = 0 To numback1
                    loady1(i, 0) = loadback1(i, 0)
                    loady1(i, 1) = loadback1(i, 1)
                Next
            End If
            loady1(numback1 + 1, 0) = posX
            loady1(numback1 + 1, 1) = backSumX
            If numback2 >= 0 Then
                For i = 0 To numback2
                    loady1(i + numback1 + 2, 0) = posX + loadback2(i, 0)
                    loady1(i + numback1 + 2, 1) = loadback2(i, 1)
                Next
            End If

            numy2 = numfront1 + numfront2 + 2
            ReDim loady2(numy2, 1)
            If numfront1 >= 0 Then
                For i = 0 To numfront1
                    loady2(i, 0) = loadfront1(i, 0)
                    loady2(i, 1) = loadfront1(i, 1)
                Next
            End If
            loady2(numfront1 + 1, 0) = posX
            loady2(numfront1 + 1, 1) = frontSumX
            If numfront2 >= 0 Then
                For i = 0 To numfront2
                    loady2(i + numfront1 + 2, 0) = posX + loadfront2(i, 0)
                    loady2(i + numfront1 + 2, 1) = loadfront2(i, 1)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirror of loadSlabXBeam for a sub-beam parallel to y: the slab is cut along x into widths
    ''' lx1 and lx2. slabType 5 loads both as panels, 6 splits the first with loadSlabXBeam and 7
    ''' splits the second. The sub-beam reactions are placed at lx1 on the x-edge lists.
    ''' </summary>
    Private Sub loadSlabYBeam(ByVal numz As Integer, ByVal slabType As Integer, ByVal lx As Integer, ByVal ly As Integer, ByVal divType As Integer, ByVal divLen1 As Integer, ByVal divLen2 As Integer,
                              ByVal idLoad1 As Integer, ByVal idLoad2 As Integer, ByVal idLoad3 As Integer, ByVal idBeam1 As Integer, ByVal idBeam2 As Integer, ByVal snow As Integer,
                              ByRef loadx1(,) As Double, ByRef loadx2(,) As Double, ByRef loady1(,) As Double, ByRef loady2(,) As Double, ByRef numx1 As Integer, ByRef numx2 As Integer, ByRef numy1 As Integer, ByRef numy2 As Integer)

        Dim lx1 As Integer, lx2 As Integer
        If divType = 0 Then
            lx1 = lx \ 2
            lx2 = lx \ 2
        Else
            lx1 = divLen1
            lx2 = lx - lx1
            If lx1 > lx Or lx2 <= 0 Then
                numx1 = -1
                numx2 = -1
                numy1 = -1
                numy2 = -1
                Exit Sub
            End If
        End If

        Dim loadback1(,) As Double = Nothing
        Dim loadback2(,) As Double = Nothing
        Dim loadfront1(,) As Double = Nothing
        Dim loadfront2(,) As Double = Nothing

        Dim numback1 As Integer = -1
        Dim numback2 As Integer = -1
        Dim numfront1 As Integer = -1
        Dim numfront2 As Integer = -1

        Dim backSumX As Double = 0
        Dim frontSumX As Double = 0

        Dim loadyc(,) As Double = Nothing
        Dim numyc As Integer = -1

        If slabType = 5 Or slabType = 7 Then
            ' For a width strip, the y-edge list loady1 is the load along the sub-beam side, and
            ' half its total goes to each sub-beam end.
            loadOneSlab(numz, lx1, ly, idLoad1, snow, loadback1, loady1, numback1, numy1)
            If numy1 >= 0 Then
                For i = 0 To numy1
                    backSumX += 0.5 * loady1(i, 1)
                Next i
                frontSumX = backSumX
                numfront1 = numback1
                ReDim loadfront1(numfront1, 1)
                For i = 0 To numfront1
                    loadfront1(i, 0) = loadback1(i, 0)
                    loadfront1(i, 1) = loadback1(i, 1)
                Next
            End If
        ElseIf slabType = 6 Then
            ' Here the nested call returns the sub-beam-side load in loadyc, and its simple
            ' reactions over ly are added to the end totals.
            loadSlabXBeam(numz, 2, lx1, ly, 1, divLen2, 0, idLoad1, idLoad2, 0, idBeam2, 0, snow, loadback1, loadfront1, loady1, loadyc, numback1, numfront1, numy1, numyc)
            Dim tload() As Double = cmqSumLoad(0.001 * ly, 0.0#, 0, numyc, loadyc, 1)
            backSumX += tload(3)
            frontSumX += tload(4)
        End If

        If slabType = 5 Or slabType = 6 Then
            Dim ip As Integer
            If slabType = 5 Then
                ip = idLoad2
            Else
                ip = idLoad3
            End If
            loadOneSlab(numz, lx2, ly, ip, snow, loadback2, loady2, numback2, numy2)
            If numy2 >= 0 Then
                For i = 0 To numy2
                    backSumX += 0.5 * loady2(i, 1)
                Next i
                frontSumX = backSumX
                numfront2 = numback2
                ReDim loadfront2(numfront2, 1)
                For i = 0 To numfront2
                    loadfront2(i, 0) = loadback2(i, 0)
                    loadfront2(i, 1) = loadback2(i, 1)
                Next
            End If
        ElseIf slabType = 7 Then
            loadSlabXBeam(numz, 2, lx2, ly, 1, divLen2, 0, idLoad2, idLoad3, 0, idBeam2, 0, snow, loadback2, loadfront2, loadyc, loady2, numback2, numfront2, numyc, numy2)
            Dim tload() As Double = cmqSumLoad(0.001 * ly, 0.0#, 0, numyc, loadyc, 1)
            backSumX += tload(3)
            frontSumX += tload(4)
        End If

        ' Only the long-term pass assembles the x-edge lists, using the same layout as
        ' loadSlabXBeam with positions along x.
        If snow <= 0 Then
            Dim tload() As Double
            tload = loadSubBeam(numz, idBeam1, ly)
            backSumX += tload(0)
            frontSumX += tload(1)

            Dim posX As Double = 0.001 * lx1
            numx1 = numback1 + numback2 + 2
            ReDim loadx1(numx1, 1)

            If numback1 >= 0 Then
                For i = 0 To numback1
                    loadx1(i, 0) = loadback1(i, 0)
                    loadx1(i, 1) = loadback1(i, 1)
                Next
            End If
            loadx1(numback1 + 1, 0) = posX
            loadx1(numback1 + 1, 1) = backSumX
            If numback2 >= 0 Then
                For i = 0 To numback2
                    loadx1(i + numback1 + 2, 0) = posX + loadback2(i, 0)
                    loadx1(i + numback1 + 2, 1) = loadback2(i, 1)
                Next
            End If

            numx2 = numfront1 + numfront2 + 2
            ReDim loadx2(numx2, 1)
            If numfront1 >= 0 Then
                For i = 0 To numfront1
                    loadx2(i, 0) = loadfront1(i, 0)
                    loadx2(i, 1) = loadfront1(i, 1)
                Next
            End If
            loadx2(numfront1 + 1, 0) = posX
            loadx2(numfront1 + 1, 1) = frontSumX
            If numfront2 >= 0 Then
                For i = 0 To numfront2
                    loadx2(i + numfront1 + 2, 0) = posX + loadfront2(i, 0)
                    loadx2(i + numfront1 + 2, 1) = loadfront2(i, 1)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads one cantilever slab onto its two cantilever beams and onto the support frame.
    ''' Directions 1 and 2 are slabs beside the first and last x grid line. For them la is the
    ''' cantilever length, lb the width over dati(3) grid steps in y, and the near and far
    ''' cantilevers sit at y and y + dati(3). Directions 3 and 4 swap these roles along y. The
    ''' cantilevers receive moment and shear, and the support edge receives a point-load list
    ''' through loadProvide.
    ''' </summary>
    Private Sub loadCantiSlab(ByVal numz As Integer, ByVal x As Integer, ByVal y As Integer, ByVal dir As Integer, ByVal idSlab As Integer, ByVal snow As Integer)
        Dim la As Integer, lb As Integer
        Dim idCantiNear As Integer, idCantiFar As Integer
        ' dati(4) is the slab (listSlab); its floor load is the slab's loadIndex.
        Dim idLoad As Integer = listSlab(listSlabSet(idSlab).dati(4)).loadIndex
        ' A snow pass leaves out loads without snow. A load index of 0 falls through, and
        ' loadOneSlab then returns no load.
        If snow > 0 Then
            If idLoad > 0 Then
                If listLoad(idLoad).dati(7) = 0 Then
                    Exit Sub
                End If
            End If
        End If

        If dir <= 2 Then
            Dim id1 As Integer, id2 As Integer
            If dir = 1 Then
                id1 = 11
                id2 = 19
            Else
                id1 = 12
                id2 = 20
            End If
            la = listBeam(listFloor(numz).dati(x, y, id1)).dati(20)
            lb = posPlan(x, y + listFloor(numz).dati(x, y, 3), 1) - posPlan(x, y, 1)
            idCantiNear = listFloor(numz).dati(x, y, id2)
            idCantiFar = listFloor(numz).dati(x, y + listFloor(numz).dati(x, y, 3), id2)
        Else
            Dim id1 As Integer, id2 As Integer
            If dir = 3 Then
                id1 = 13
                id2 = 21
            Else
                id1 = 14
                id2 = 22
            End If
            la = posPlan(x + listFloor(numz).dati(x, y, 1), y, 0) - posPlan(x, y, 0)
            lb = listBeam(listFloor(numz).dati(x, y, id1)).dati(20)
            idCantiNear = listFloor(numz).dati(x, y, id2)
            idCantiFar = listFloor(numz).dati(x + listFloor(numz).dati(x, y, 1), y, id2)
        End If

        Dim loadx(,) As Double = Nothing
        Dim loadyc(,) As Double = Nothing
        Dim num_loadx As Integer = 0
        Dim num_loadyc As Integer = 0
        ' loadx is the load on each edge of length la and loadyc the load on each edge of length
        ' lb. Both totals feed the moment and shear below.
        loadOneSlab(numz, la, lb, idLoad, snow, loadx, loadyc, num_loadx, num_loadyc)
        If num_loadx >= 0 And num_loadyc >= 0 Then
            Dim sum As Double = 0
            For i = 0 To num_loadx
                sum += loadx(i, 1)
            Next
            Dim sumc As Double = 0
            For i = 0 To num_loadyc
                sumc += loadyc(i, 1)
            Next
            Dim loadbyc() As Double
            Dim moment As Double, shear As Double
            Dim fl As Integer
            If numz > 0 Then
                fl = numz - 1
            Else
                fl = 0
            End If
            If dir <= 2 Then
                loadProvide(shape.ynum + x, fl, y, y + listFloor(numz).dati(x, y, 3), loadyc, num_loadyc, snow)
                ' Only the long-term pass adds the tip sub-beam (listSlabSet dati(7)). It is
                ' called with wall = 0, so no wall weight is included, and each cantilever takes
                ' one end reaction.
                loadbyc = If(snow = 0, loadSubBeam(numz, listSlabSet(idSlab).dati(7), lb, 0), {0.0, 0.0})
                Dim pitch As Double = 0.001 * la
                ' Each cantilever carries its whole side edge, with the resultant at mid-length,
                ' plus half the tip edge and half the tip beam at the tip. With la 1500, side 4,
                ' tip edge 6 and tip-beam half 1, the moment is 0.5 × 4 × 1.5 + (3 + 1) × 1.5 = 9
                ' and the shear is 4 + 3 + 1 = 8. The tip beam's own weight is not snow.
                moment = 0.5 * sum * pitch + (0.5 * sumc + loadbyc(0)) * pitch
                shear = sum + 0.5 * sumc + loadbyc(0)
            Else
                loadProvide(y, fl, x, x + listFloor(numz).dati(x, y, 1), loadx, num_loadx, snow)
                loadbyc = If(snow = 0, loadSubBeam(numz, listSlabSet(idSlab).dati(7), la, 0), {0.0, 0.0})
                Dim pitch As Double = 0.001 * lb
                moment = 0.5 * sumc * pitch + (0.5 * sum + loadbyc(0)) * pitch
                shear = sumc + 0.5 * sum + loadbyc(0)
            End If
            ' Both cantilevers get the same moment and shear. Snow values go to resf(4)/resf(5),
            ' and dati(8) counts them for the fold in doCalc.
            If snow = 0 Then
                listCantiBeam(idCantiNear).resf(0) += moment
                listCantiBeam(idCantiNear).resf(1) += shear
                listCantiBeam(idCantiFar).resf(0) += moment
                listCantiBeam(idCantiFar).resf(1) += shear
            Else
                listCantiBeam(idCantiNear).resf(4) += moment
                listCantiBeam(idCantiNear).resf(5) += shear
                listCantiBeam(idCantiFar).resf(4) += moment
                listCantiBeam(idCantiFar).resf(5) += shear
                listCantiBeam(idCantiNear).dati(8) += 1
                listCantiBeam(idCantiFar).dati(8) += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns a rectangular panel of lx by ly mm into point-load lists on one x-edge beam and one
    ''' y-edge beam. It returns the last indexes in numx/numy, or -1 for no load. Each edge takes
    ''' the area bounded by lines from the corners at half the short side. A square gives triangles
    ''' on both edges; otherwise the long edge gets a trapezoid and the short edge a triangle. It
    ''' also adds the panel's area and weights to listResult and areaLoad.
    ''' </summary>
    Private Sub loadOneSlab(ByVal numz As Integer,
                            ByVal lx As Integer,
                            ByVal ly As Integer,
                            ByVal loadIndex As Integer,
                            ByVal snow As Integer,
                            ByRef loadx(,) As Double,
                            ByRef loady(,) As Double,
                            ByRef numx As Integer,
                            ByRef numy As Integer)
        Dim x = 0.001 * lx
        Dim y = 0.001 * ly
        Dim dataPload(4) As Double
        Dim dload As Double

        If loadIndex = 0 Then
            numx = -1
            numy = -1
            Exit Sub
        End If

        ' dload per m² is 0.001 × total(1) for long-term loads. For snow it is 0.001 ×
        ' shape.dati(13) × dati(14), the same for every snow-carrying load.
        If snow = 0 Then
            dload = 0.001 * listLoad(loadIndex).total(1)
        Else
            If listLoad(loadIndex).dati(7) = 0 Then
                numx = -1
                numy = -1
                Exit Sub
            End If
            dload = 0.001 * shape.dati(13) * shape.dati(14)
        End If

        ' Area and weights are counted only in the long-term pass. Snow mode 2 also records 0.35
        ' of the snow weight in resf(3).
        If snow = 0 Then
            listResult(numz).resf(0) += x * y
            listResult(numz).resf(1) += 0.001 * listLoad(loadIndex).total(0) * x * y
            listResult(numz).resf(2) += 0.001 * listLoad(loadIndex).dati(6) * x * y
        ElseIf snow = 2 Then
            listResult(numz).resf(3) += 0.35 * dload * x * y
        End If

        areaLoad(loadIndex) += x * y

        ' Sides within 10 mm of each other are treated as square, with both apexes at mid-span.
        ' Example: 3640 by 1820 gives the x edge a trapezoid that rises over 0.91 m to a height of
        ' 0.91. The y edge gets a triangle peaking at 0.91 high, 0.91 m from its start.
        If Math.Abs(lx - ly) < 10 Then
            dataPload(0) = 0.5 * x
            dataPload(1) = 0.5 * y
            dataPload(2) = dload
            numx = loadOnBeam(x, 5, dataPload, loadx)
            dataPload(0) = 0.5 * y
            dataPload(1) = 0.5 * x
            numy = loadOnBeam(y, 5, dataPload, loady)
        ElseIf lx > ly Then
            dataPload(0) = 0.5 * y
            dataPload(1) = dload
            numx = loadOnBeam(x, 4, dataPload, loadx)
            dataPload(0) = 0.5 * y
            dataPload(1) = 0.5 * y
            dataPload(2) = dload
            numy = loadOnBeam(y, 5, dataPload, loady)
        Else
            dataPload(0) = 0.5 * x
            dataPload(1) = dload
            numy = loadOnBeam(y, 4, dataPload, loady)
            dataPload(0) = 0.5 * x
            dataPload(1) = 0.5 * x
            dataPload(2) = dload
            numx = loadOnBeam(x, 5, dataPload, loadx)
        End If

    End Sub

    ''' <summary>
    ''' Loads a four-cornered slab with corners (x, y), (x + nx, y), (x, y + ny) and (x + nx, y +
    ''' ny), converted to metres. The area is half of diagonal 2–1 times the sum of the distances
    ''' from corners 0 and 3 to it. The split uses edge midpoints. Nearly equal mid-lines put one
    ''' apex at the crossing of the diagonals. Otherwise a ridge runs along the longer mid-line, set
    ''' back half the shorter mid-line from each end. Each edge gets a triangle or trapezoid, routed
    ''' by loadProvide.
    ''' </summary>
    Private Sub loadOneSlab2(ByVal numz As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nx As Integer, ByVal ny As Integer, ByVal index As Integer, ByVal snow As Integer)
        Dim posA(3, 1) As Double

        posA(0, 0) = posPlan(x, y, 0)
        posA(0, 1) = posPlan(x, y, 1)
        posA(1, 0) = posPlan(x + nx, y, 0)
        posA(1, 1) = posPlan(x + nx, y, 1)
        posA(2, 0) = posPlan(x, y + ny, 0)
        posA(2, 1) = posPlan(x, y + ny, 1)
        posA(3, 0) = posPlan(x + nx, y + ny, 0)
        posA(3, 1) = posPlan(x + nx, y + ny, 1)

        For i = 0 To 3
            posA(i, 0) *= 0.001
            posA(i, 1) *= 0.001
        Next

        Dim lenSide As Double = lenLine2(posA(2, 0), posA(2, 1), posA(1, 0), posA(1, 1))
        Dim lb1 As Double, lb2 As Double, dist As Double, err As Integer
        pointToLine(posA(0, 0), posA(0, 1), posA(2, 0), posA(2, 1), posA(1, 0), posA(1, 1), lenSide, lb1, dist, err)
        pointToLine(posA(3, 0), posA(3, 1), posA(2, 0), posA(2, 1), posA(1, 0), posA(1, 1), lenSide, lb2, dist, err)
        ' Example: a 3 by 2 rectangle has a diagonal of 3.606 and corner distances of 1.664 each,
        ' so the area is 0.5 × 3.606 × 3.328 = 6.0.
        Dim AreaSlab As Double = 0.5 * lenSide * (lb1 + lb2)

        Dim nl = listSlab(listSlabSet(index).dati(4)).loadIndex
        Dim dload As Double
        If snow = 0 Then
            dload = 0.001 * listLoad(nl).total(1)
        Else
            If listLoad(nl).dati(7) = 0 Then
                Exit Sub
            End If
            dload = 0.001 * shape.dati(13) * shape.dati(14)
        End If

        If snow = 0 Then
            listResult(numz).resf(0) += AreaSlab
            listResult(numz).resf(1) += 0.001 * listLoad(nl).total(0) * AreaSlab
            listResult(numz).resf(2) += 0.001 * listLoad(nl).dati(6) * AreaSlab
        ElseIf snow = 2 Then
            listResult(numz).resf(3) += 0.35 * dload * AreaSlab
        End If

        areaLoad(nl) += AreaSlab
        'end of area calc

        Dim posB(3, 1) As Double
        ' posB holds edge midpoints: 0 for edge 0–1, 1 for edge 2–3, 2 for edge 0–2, 3 for edge
        ' 1–3. lxb and lyb are the distances between opposite midpoints.
        posB(0, 0) = 0.5 * (posA(0, 0) + posA(1, 0))
        posB(0, 1) = 0.5 * (posA(0, 1) + posA(1, 1))
        posB(1, 0) = 0.5 * (posA(2, 0) + posA(3, 0))
        posB(1, 1) = 0.5 * (posA(2, 1) + posA(3, 1))
        posB(2, 0) = 0.5 * (posA(0, 0) + posA(2, 0))
        posB(2, 1) = 0.5 * (posA(0, 1) + posA(2, 1))
        posB(3, 0) = 0.5 * (posA(1, 0) + posA(3, 0))
        posB(3, 1) = 0.5 * (posA(1, 1) + posA(3, 1))

        Dim lxb As Double = lenLine2(posB(2, 0), posB(2, 1), posB(3, 0), posB(3, 1))
        Dim lyb As Double = lenLine2(posB(0, 0), posB(0, 1), posB(1, 0), posB(1, 1))

        Dim lenBeam(3) As Double
        lenBeam(0) = lenLine2(posA(0, 0), posA(0, 1), posA(1, 0), posA(1, 1))
        lenBeam(1) = lenLine2(posA(2, 0), posA(2, 1), posA(3, 0), posA(3, 1))
        lenBeam(2) = lenLine2(posA(0, 0), posA(0, 1), posA(2, 0), posA(2, 1))
        lenBeam(3) = lenLine2(posA(1, 0), posA(1, 1), posA(3, 0), posA(3, 1))

        Dim paramX(4) As Double
        Dim paramY(4) As Double
        Dim paramX1(4) As Double
        Dim paramY1(4) As Double

        Dim lcX As Integer
        Dim lcX1 As Integer
        Dim lcY As Integer
        Dim b1 As Double, b2 As Double

        ' Mid-lines within 5 % of each other count as square, and the apex is where diagonals 0–3
        ' and 1–2 cross.
        If lxb / lyb > 0.95 And lxb / lyb < 1.05 Then
            Dim loadus() As Double = lineCross(posA(0, 0), posA(0, 1), posA(3, 0), posA(3, 1), posA(1, 0), posA(1, 1), posA(2, 0), posA(2, 1))
            lcY = 5
            ' pointToLine returns the distance first and the position along the edge second. So b2
            ' is the apex height and b1 its position, matching type 5's param(0) position and
            ' param(1) height.
            pointToLine(loadus(0), loadus(1), posA(0, 0), posA(0, 1), posA(1, 0), posA(1, 1), lenBeam(0), b2, b1, err)
            paramY(0) = b1
            paramY(1) = b2
            paramY(2) = dload
            pointToLine(loadus(0), loadus(1), posA(2, 0), posA(2, 1), posA(3, 0), posA(3, 1), lenBeam(1), b2, b1, err)
            paramY1(0) = b1
            paramY1(1) = b2
            paramY1(2) = dload
            lcX = 5
            pointToLine(loadus(0), loadus(1), posA(0, 0), posA(0, 1), posA(2, 0), posA(2, 1), lenBeam(2), b2, b1, err)
            paramX(0) = b1
            paramX(1) = b2
            paramX(2) = dload
            lcX1 = 5
            pointToLine(loadus(0), loadus(1), posA(1, 0), posA(1, 1), posA(3, 0), posA(3, 1), lenBeam(3), b2, b1, err)
            paramX1(0) = b1
            paramX1(1) = b2
            paramX1(2) = dload
        ElseIf lxb > lyb Then
            Dim b1u As Double, b2u As Double, b1d As Double, b2d As Double

            ' The ridge ends lie half the shorter mid-line in from each side midpoint. The edges
            ' along the ridge get type 7 trapezoids, with rise lengths and heights taken from the
            ' ridge ends; the end edges get triangles to the nearer ridge end.
            posOnLine2(posB(2, 0), posB(2, 1), posB(3, 0), posB(3, 1), 0.5 * lyb, b1u, b2u)
            posOnLine2(posB(3, 0), posB(3, 1), posB(2, 0), posB(2, 1), 0.5 * lyb, b1d, b2d)
            lcY = 7
            pointToLine(b1u, b2u, posA(0, 0), posA(0, 1), posA(1, 0), posA(1, 1), lenBeam(0), b2, b1, err)
            paramY(0) = b1
            paramY(2) = b2
            pointToLine(b1d, b2d, posA(0, 0), posA(0, 1), posA(1, 0), posA(1, 1), lenBeam(0), b2, b1, err)
            ' Type 7 wants the right rise measured back from the edge's far end, hence the edge
            ' length minus the position.
            paramY(1) = lenBeam(0) - b1
            paramY(3) = b2
            paramY(4) = dload
            pointToLine(b1u, b2u, posA(2, 0), posA(2, 1), posA(3, 0), posA(3, 1), lenBeam(1), b2, b1, err)
            paramY1(0) = b1
            paramY1(2) = b2
            pointToLine(b1d, b2d, posA(2, 0), posA(2, 1), posA(3, 0), posA(3, 1), lenBeam(1), b2, b1, err)
            paramY1(1) = lenBeam(1) - b1
            paramY1(3) = b2
            paramY1(4) = dload
            lcX = 5
            pointToLine(b1u, b2u, posA(0, 0), posA(0, 1), posA(2, 0), posA(2, 1), lenBeam(2), b2, b1, err)
            paramX(0) = b1
            paramX(1) = b2
            paramX(2) = dload
            lcX1 = 5
            pointToLine(b1d, b2d, posA(1, 0), posA(1, 1), posA(3, 0), posA(3, 1), lenBeam(3), b2, b1, err)
            paramX1(0) = b1
            paramX1(1) = b2
            paramX1(2) = dload
        Else
            Dim b1l As Double, b2l As Double, b1r As Double, b2r As Double

            posOnLine2(posB(0, 0), posB(0, 1), posB(1, 0), posB(1, 1), 0.5 * lxb, b1l, b2l)
            posOnLine2(posB(1, 0), posB(1, 1), posB(0, 0), posB(0, 1), 0.5 * lxb, b1r, b2r)
            lcX = 7
            pointToLine(b1l, b2l, posA(0, 0), posA(0, 1), posA(2, 0), posA(2, 1), lenBeam(2), b2, b1, err)
            paramX(0) = b1
            paramX(2) = b2
            pointToLine(b1r, b2r, posA(0, 0), posA(0, 1), posA(2, 0), posA(2, 1), lenBeam(2), b2, b1, err)
            paramX(1) = lenBeam(2) - b1
            paramX(3) = b2
            paramX(4) = dload
            lcX1 = 7
            pointToLine(b1l, b2l, posA(1, 0), posA(1, 1), posA(3, 0), posA(3, 1), lenBeam(3), b2, b1, err)
            paramX1(0) = b1
            paramX1(2) = b2
            pointToLine(b1r, b2r, posA(1, 0), posA(1, 1), posA(3, 0), posA(3, 1), lenBeam(3), b2, b1, err)
            paramX1(1) = lenBeam(3) - b1
            paramX1(3) = b2
            paramX1(4) = dload
            lcY = 5
            pointToLine(b1l, b2l, posA(0, 0), posA(0, 1), posA(1, 0), posA(1, 1), lenBeam(0), b2, b1, err)
            paramY(0) = b1
            paramY(1) = b2
            paramY(2) = dload
            pointToLine(b1r, b2r, posA(2, 0), posA(2, 1), posA(3, 0), posA(3, 1), lenBeam(1), b2, b1, err)
            paramY1(0) = b1
            paramY1(1) = b2
            paramY1(2) = dload
        End If

        ' Loads on level numz go to storey numz - 1. Edges 0–1 and 2–3 lie on frames y and y + ny,
        ' and edges 0–2 and 1–3 lie on the y-direction frames at x and x + nx.
        Dim fl As Integer
        If numz > 0 Then
            fl = numz - 1
        Else
            fl = 0
        End If

        Dim loadB(,) As Double = Nothing
        Dim numLd As Integer
        numLd = loadOnBeam(lenBeam(0), lcY, paramY, loadB)
        loadProvide(y, fl, x, x + nx, loadB, numLd, snow)

        Dim loadB1(,) As Double = Nothing
        Dim numLd1 As Integer
        numLd1 = loadOnBeam(lenBeam(1), lcY, paramY1, loadB1)
        loadProvide(y + ny, fl, x, x + nx, loadB1, numLd1, snow)

        Dim loadB2(,) As Double = Nothing
        Dim numLd2 As Integer
        numLd2 = loadOnBeam(lenBeam(2), lcX, paramX, loadB2)
        loadProvide(shape.ynum + x, fl, y, y + ny, loadB2, numLd2, snow)

        Dim loadB3(,) As Double = Nothing
        Dim numLd3 As Integer
        numLd3 = loadOnBeam(lenBeam(3), lcX1, paramX1, loadB3)
        loadProvide(shape.ynum + x + nx, fl, y, y + ny, loadB3, numLd3, snow)
    End Sub

    ''' <summary>
    ''' Returns the point at distance a from (x1, y1) towards (x2, y2). Directions within 0.01 of
    ''' horizontal or vertical step along one axis only, and a below 0.01 returns the start point.
    ''' </summary>
    Private Sub posOnLine2(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal a As Double, ByRef x3 As Double, ByRef y3 As Double)
        Dim x As Double = x2 - x1
        Dim y As Double = y2 - y1

        If a < 0.01 Then
            x3 = x1
            y3 = y1
        Else
            If Math.Abs(y) < 0.01 Then
                If x > 0 Then
                    x3 = x1 + a
                Else
                    x3 = x1 - a
                End If
                y3 = y1
            ElseIf Math.Abs(x) < 0.01 Then
                If y > 0 Then
                    y3 = y1 + a
                Else
                    y3 = y1 - a
                End If
                x3 = x1
            Else
                Dim th As Double = Math.Atan2(y, x)
                Dim tx As Double = a * Math.Cos(th)
                Dim ty As Double = a * Math.Sin(th)
                x3 = x1 + tx
                y3 = y1 + ty
            End If
        End If

    End Sub

    ''' <summary>
    ''' True when (x, y) lies strictly inside the quadrilateral with corners 1 to 4 in order. The
    ''' four cross products must all share one sign, which works for either winding. A point on an
    ''' edge gives a zero and counts as outside.
    ''' </summary>
    Private Function isInArea2(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal x4 As Double, ByVal y4 As Double, ByVal x As Double, ByVal y As Double) As Boolean
        Dim val1 As Boolean = False

        Dim a1 As Double = (x2 - x1) * (y1 - y) - (y1 - y2) * (x - x1)
        Dim a2 As Double = (x3 - x2) * (y2 - y) - (y2 - y3) * (x - x2)
        Dim a3 As Double = (x4 - x3) * (y3 - y) - (y3 - y4) * (x - x3)
        Dim a4 As Double = (x1 - x4) * (y4 - y) - (y4 - y1) * (x - x4)

        If a1 > 0 And a2 > 0 And a3 > 0 And a4 > 0 Then
            val1 = True
        ElseIf a1 < 0 And a2 < 0 And a3 < 0 And a4 < 0 Then
            val1 = True
        End If

        Return val1
    End Function

    ''' <summary>
    ''' Straight-line distance. The zero case returns without calling Sqrt.
    ''' </summary>
    Private Function lenLine2(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Dim len As Double
        Dim dx As Double = x2 - x1
        Dim dy As Double = y2 - y1

        If dx = 0 And dy = 0 Then
            len = 0
        Else
            len = Math.Sqrt(dx * dx + dy * dy)
        End If

        Return len

    End Function

    ''' <summary>
    ''' Returns where the line through the first two points crosses the line through the last two,
    ''' using their slope-intercept forms. Example: (0, 0)–(2, 2) and (0, 2)–(2, 0) have slopes 1
    ''' and -1 and cross at (1, 1).
    ''' </summary>
    Private Function lineCross(ByVal x11 As Double, ByVal y11 As Double, ByVal x12 As Double, ByVal y12 As Double, ByVal x21 As Double, ByVal y21 As Double, ByVal x22 As Double, ByVal y22 As Double) As Double()
        Dim resp(1) As Double

        Dim a As Double = (y11 - y12) / (x11 - x12)
        Dim b As Double = y11 - a * x11
        Dim c As Double = (y21 - y22) / (x21 - x22)
        Dim d As Double = y21 - c * x21
        resp(0) = (d - b) / (a - c)
        resp(1) = a * resp(0) + b

        Return resp

    End Function

    ''' <summary>
    ''' len1 is the perpendicular distance from (x0, y0) to the line through points 1 and 2, and
    ''' len2 the distance along the line to the foot of that perpendicular. err = 1 when the foot
    ''' falls outside the segment. For horizontal or vertical lines, len2 is measured from whichever
    ''' end has the smaller coordinate. Otherwise it is measured from point 1, and al is the segment
    ''' length used in the outside test.
    ''' </summary>
    Private Sub pointToLine(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal al As Double, ByRef len1 As Double, ByRef len2 As Double, ByRef err As Integer)
        len1 = 0
        len2 = 0
        err = 0
        If Math.Abs(y1 - y2) < 0.01 Then
            len1 = Math.Abs(y1 - y0)
            If x1 < x2 Then
                If x1 < x0 And x0 < x2 Then
                    len2 = x0 - x1
                Else
                    err = 1
                End If
            ElseIf x2 < x0 And x0 < x1 Then
                len2 = x0 - x2
            Else
                err = 1
            End If
        ElseIf Math.Abs(x1 - x2) < 0.01 Then
            len1 = Math.Abs(x1 - x0)
            If y1 < y2 Then
                If y1 < y0 And y0 < y2 Then
                    len2 = y0 - y1
                Else
                    err = 1
                End If
            ElseIf y2 < y0 And y0 < y1 Then
                len2 = y0 - y2
            Else
                err = 1
            End If
        Else
            ' General case: the foot is where the line meets its perpendicular through (x0, y0),
            ' which has slope -1 / a.
            Dim a As Double = (y1 - y2) / (x1 - x2)
            Dim b As Double = y1 - a * x1
            Dim a2 As Double = -1 / a
            Dim x As Double = (y0 - a2 * x0 - b) / (a - a2)
            Dim y As Double = a * x + b

            len1 = lenLine2(x0, y0, x, y)
            len2 = lenLine2(x1, y1, x, y)

            Dim len3 As Double = lenLine2(x2, y2, x, y)

            If len2 + len3 > al Then
                err = 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Replaces a distributed load on a span in metres with point loads at segment midpoints no
    ''' more than 0.1 m apart, and returns the last index. Types: 1 one or two point loads, 2
    ''' uniform, 3 linear across the span, 4 symmetric trapezoid, 5 triangle with its apex at
    ''' param(0), 6 linear over part of the span, 7 trapezoid with separate rise lengths and
    ''' heights. Each value is the intensity at the midpoint times the segment length; types 4, 5
    ''' and 7 multiply a height by the area load.
    ''' </summary>
    Private Function loadOnBeam(ByVal span As Double, ByVal loadType As Integer, ByVal param() As Double, ByRef pload(,) As Double) As Integer
        Dim num As Integer = 0
        Dim pitch As Double = 0.1

        Select Case loadType
            Case 1
                ReDim pload(0, 1)
                pload(0, 0) = param(0)
                pload(0, 1) = param(2)

                ' A second point load is added only when its value param(3) is not near 0. The
                ' first is copied into a two-row array because the array has to grow.
                If Math.Abs(param(3)) > 0.01 Then
                    Dim pload2(1, 1) As Double
                    pload2(0, 0) = pload(0, 0)
                    pload2(0, 1) = pload(0, 1)
                    pload = pload2
                    pload(1, 0) = param(1)
                    pload(1, 1) = param(3)
                    num += 1
                End If

            Case 2
                ' Example: span 0.35 gives num = 3, so four loads at a pitch of 0.0875: 0.04375,
                ' 0.13125, 0.21875 and 0.30625.
                num = Math.Floor(span / pitch)
                ReDim pload(num, 1)
                Dim p As Double = span / (num + 1)
                Dim sumx As Double = p / 2

                For i = 0 To num
                    pload(i, 0) = sumx
                    pload(i, 1) = p * param(0) * param(1)
                    sumx += p
                Next i

            Case 3
                num = Math.Floor(span / pitch)
                ReDim pload(num, 1)
                Dim p As Double = span / (num + 1)
                Dim sumx As Double = p / 2
                Dim sinc As Double = (param(1) - param(0)) / span

                For i = 0 To num
                    pload(i, 0) = sumx
                    pload(i, 1) = (sinc * sumx + param(0)) * p * param(2)
                    sumx += p
                Next i

            Case 4
                ' The load rises over param(0) at each end, with height equal to the distance from
                ' that end, and stays at height param(0) in between. The three parts are sampled
                ' separately, each at its own pitch.
                Dim numLeft1 As Integer = Math.Floor(param(0) / pitch)
                Dim numCenter As Integer = Math.Floor((span - 2 * param(0)) / pitch)
                num = 2 * numLeft1 + numCenter + 2
                ReDim pload(num, 1)
                Dim p1 As Double = param(0) / (numLeft1 + 1)
                Dim sumx As Double = p1 / 2
                For i = 0 To numLeft1
                    pload(i, 0) = sumx
                    pload(i, 1) = sumx * p1 * param(1)
                    sumx += p1
                Next i

                Dim pc As Double = (span - 2 * param(0)) / (numCenter + 1)
                sumx = pc / 2
                For i = numLeft1 + 1 To numLeft1 + numCenter + 1
                    pload(i, 0) = param(0) + sumx
                    pload(i, 1) = pc * param(0) * param(1)
                    sumx += pc
                Next i

                sumx = p1 / 2
                For i = numLeft1 + numCenter + 2 To num
                    ' The right rise mirrors the left: sumx restarts, so the height param(0) -
                    ' sumx falls to 0 at the span end.
                    pload(i, 0) = span - param(0) + sumx
                    pload(i, 1) = (param(0) - sumx) * p1 * param(1)
                    sumx += p1
                Next i

            Case 5
                Dim numLeft1 As Integer = Math.Floor(param(0) / pitch)
                Dim numRight1 As Integer = Math.Floor((span - param(0)) / pitch)
                num = numLeft1 + numRight1 + 1
                ReDim pload(num, 1)
                Dim p1 As Double = param(0) / (numLeft1 + 1)
                Dim sumx As Double = p1 / 2
                ' Left of the apex, the height climbs from 0 to param(1). Right of it, the slope
                ' param(1) / (param(0) - span) is negative and brings the height back to 0 at the
                ' span end.
                Dim sinc As Double = param(1) / param(0)
                For i = 0 To numLeft1
                    pload(i, 0) = sumx
                    pload(i, 1) = sinc * sumx * p1 * param(2)
                    sumx += p1
                Next i

                p1 = (span - param(0)) / (numRight1 + 1)
                sinc = param(1) / (param(0) - span)
                sumx = p1 / 2
                For i = numLeft1 + 1 To num
                    pload(i, 0) = param(0) + sumx
                    pload(i, 1) = (sinc * sumx + param(1)) * p1 * param(2)
                    sumx += p1
                Next i

            Case 6
                num = Math.Floor(param(1) / pitch)
                ReDim pload(num, 1)
                Dim p As Double = param(1) / (num + 1)
                Dim sumx As Double = p / 2
                Dim sinc As Double = (param(3) - param(2)) / param(1)

                For i = 0 To num
                    pload(i, 0) = param(0) + sumx
                    pload(i, 1) = (sinc * sumx + param(2)) * p * param(4)
                    sumx += p
                Next i

            Case 7
                ' The centre part runs linearly from param(2) to param(3), and the two end parts
                ' fall to 0 over param(0) and param(1).
                Dim numLeft As Integer = Math.Floor(param(0) / pitch)
                Dim numCenter As Integer = Math.Floor((span - param(0) - param(1)) / pitch)
                Dim numRight As Integer = Math.Floor(param(1) / pitch)
                num = numLeft + numCenter + numRight + 2
                ReDim pload(num, 1)
                Dim pitches As Double = param(0) / (numLeft + 1)
                Dim sumx As Double = pitches / 2
                Dim sinc As Double = param(2) / param(0)
                For i = 0 To numLeft
                    pload(i, 0) = sumx
                    pload(i, 1) = sinc * sumx * pitches * param(4)
                    sumx += pitches
                Next i

                Dim pitchc As Double = (span - param(0) - param(1)) / (numCenter + 1)
                sumx = pitchc / 2
                sinc = (param(3) - param(2)) / (span - param(0) - param(1))
                For i = numLeft + 1 To numLeft + numCenter + 1
                    pload(i, 0) = param(0) + sumx
                    pload(i, 1) = (param(2) + sinc * sumx) * pitchc * param(4)
                    sumx += pitchc
                Next i

                Dim pitchr As Double = param(1) / (numRight + 1)
                sumx = pitchr / 2
                sinc = -param(3) / param(1)
                For i = numLeft + numCenter + 2 To num
                    pload(i, 0) = span - param(1) + sumx
                    pload(i, 1) = (sinc * sumx + param(3)) * pitchr * param(4)
                    sumx += pitchr
                Next i

        End Select

        Return num

    End Function

    ''' <summary>
    ''' Sums cmqOneLoad over loads n1 to n2, with positions shifted by start. The result holds 0 the
    ''' left fixed-end moment, 1 the right fixed-end moment, 2 the simple-beam mid-span moment, 3
    ''' the left reaction and 4 the right reaction.
    ''' </summary>
    Private Function cmqSumLoad(ByVal span As Double, ByVal start As Double, ByVal n1 As Integer, ByVal n2 As Integer, ByVal pload(,) As Double, Optional q0 As Integer = 0) As Double()
        ' q0 = 0 (reaction by slope), = 1 (reaction by simple)
        Dim resp(4) As Double
        Dim respi() As Double
        For i = n1 To n2
            respi = cmqOneLoad(span, pload(i, 0) - start, pload(i, 1), q0)
            For j = 0 To 4
                resp(j) += respi(j)
            Next
        Next
        Return resp
    End Function

    ''' <summary>
    ''' CMQ of one point load p at distance a from the left end; a load at or beyond an end adds
    ''' nothing. Fixed-end moments are p·a·c²/L² and p·c·a²/L². The mid-span simple moment is half
    ''' of p times the nearer end distance. The left reaction is the fixed-end value, or p·c/L with
    ''' q0 = 1. Example: L 4, a 1, p 8 give 4.5, 1.5, 4, 6.75 and 1.25.
    ''' </summary>
    Private Function cmqOneLoad(ByVal span As Double, ByVal a As Double, ByVal p As Double, Optional q0 As Integer = 0) As Double()
        ' q0 = 0 (reaction by slope), = 1 (reaction by simple)
        Dim resp(4) As Double
        Dim c As Double

        If a > 0 And a < span Then
            c = span - a
            resp(0) = a * c * c * p / (span * span)
            resp(1) = c * a * a * p / (span * span)
            If a < 0.5 * span Then
                resp(2) = 0.5 * p * a
            Else
                resp(2) = 0.5 * p * c
            End If
            If q0 = 0 Then
                resp(3) = p * c * c * (3.0# * a + c) / (span * span * span)
            Else
                resp(3) = p * c / span
            End If
            resp(4) = p - resp(3)
        End If
        Return resp
    End Function

    ''' <summary>
    ''' End reactions of sub-beam index over len mm. Its weight per metre from weightBeam splits
    ''' equally between the ends. When dati(2) = 1, wall &gt; 0 and the level is not the top, a wall
    ''' of length dati(4) starting dati(5) from end 0, with storey height zlen(numz), adds its
    ''' weight by the lever rule. Example: span 4, wall 2 long at 0.5, weight 10 gives 6.25 and
    ''' 3.75. Beam weight goes to the level's resf(4); half the wall goes to resf(6) here and half
    ''' to resf(7) of the level above.
    ''' </summary>
    Private Function loadSubBeam(ByVal numz As Integer, ByVal index As Integer, ByVal len As Integer, Optional wall As Integer = 1) As Double()
        'wall = 0 : on wall = 1 center line
        Dim ld(1) As Double
        Dim wBeam, span, wWall As Double
        Dim i2, wallWeight As Double
        wBeam = weightBeam(numz, listSubBeam(index).dati(0), listSubBeam(index).dati(1))
        span = 0.001 * len

        ld(0) = wBeam * span / 2
        ld(1) = ld(0)

        listResult(numz).resf(4) += wBeam * span

        If listSubBeam(index).dati(2) = 1 And numz < shape.znum - 1 And wall > 0 Then
            wWall = weightWall(listSubBeam(index).dati(3))
            i2 = 0.001 * listSubBeam(index).dati(4)
            wallWeight = wWall * i2 * 0.001 * shape.zlen(numz)
            Dim i3 = 0.001 * listSubBeam(index).dati(5)
            Dim i1 = span - i2 - i3

            ld(0) += 0.5 * wallWeight * (i2 + 2 * i1) / span
            ld(1) += 0.5 * wallWeight * (i2 + 2 * i3) / span
            listResult(numz).resf(6) += 0.5 * wallWeight
            listResult(numz + 1).resf(7) += 0.5 * wallWeight
        End If

        Return ld

    End Function

    ''' <summary>
    ''' Weighs the walls of each frame per storey by sampling the frame about every 10 mm. lenOnaxis
    ''' is the cumulative grid length along the frame and posSamples the sample positions in metres.
    ''' axisId(k) is the first sample index of span k, and vpitch(k) the spacing of span k in
    ''' metres. weightWallZone then builds each storey's weight lists. Frames along x run first,
    ''' then frames along y.
    ''' </summary>
    Private Sub calcWeightWall()
        Dim pitch As Integer = 10
        Dim posSamples() As Double = Nothing
        Dim lenOnaxis(maxAxis) As Integer, axisId(maxAxis) As Integer
        Dim vpitch(11) As Double
        Dim len As Integer, pos As Integer
        Dim pos1() As Double

        For iy = 0 To shape.ynum - 1
            len = 0
            pos = 0
            lenOnaxis(0) = 0
            axisId(0) = 0

            For ix = 1 To shape.xnum - 1
                lenOnaxis(ix) = lenOnaxis(ix - 1) + posFrame(iy, ix) - posFrame(iy, ix - 1)
            Next

            For ix = 0 To shape.xnum - 2
                Dim l = lenOnaxis(ix + 1) - lenOnaxis(ix)
                ' Example: a 3640 mm span gives n = 364 and a spacing of 3640 / 365, about 9.97
                ' mm.
                Dim n As Integer = l / pitch
                Dim d = l / (n + 1)
                ReDim Preserve posSamples(len + n)
                pos += 0.5 * d
                For n1 = 0 To n
                    posSamples(len + n1) = pos
                    pos += d
                Next
                len += n
                axisId(ix + 1) = len
                pos -= 0.5 * d
                vpitch(ix) = 0.001 * d
            Next

            axisId(shape.xnum - 1) = len + 1
            For ix = 0 To len
                posSamples(ix) *= 0.001
            Next

            For iz = 0 To shape.znum - 2
                weightWallZone(iy, iz, posSamples, len, axisId, vpitch, lenOnaxis)
            Next
        Next

        pos1 = Nothing
        For ix = 0 To shape.xnum - 1
            len = 0
            pos = 0
            axisId(0) = 0
            lenOnaxis(0) = 0
            For iy = 1 To shape.ynum - 1
                lenOnaxis(iy) = lenOnaxis(iy - 1) + posFrame(shape.ynum + ix, iy) - posFrame(shape.ynum + ix, iy - 1)
            Next
            For iy = 0 To shape.ynum - 2
                Dim l = lenOnaxis(iy + 1) - lenOnaxis(iy)
                Dim n As Integer = l / pitch
                Dim d = l / (n + 1)

                ReDim Preserve pos1(len + n)
                pos += 0.5 * d

                For n1 = 0 To n
                    pos1(len + n1) = pos
                    pos += d
                Next
                len += n
                axisId(iy + 1) = len
                pos -= 0.5 * d
                vpitch(iy) = 0.001 * d
            Next

            axisId(shape.ynum - 1) = len + 1

            For iy = 0 To len
                pos1(iy) = 0.001 * pos1(iy)
            Next

            For iz = 0 To shape.znum - 2
                weightWallZone(shape.ynum + ix, iz, pos1, len, axisId, vpitch, lenOnaxis)
            Next
        Next

    End Sub

    ''' <summary>
    ''' Sets a weight for each sample over the wall spans of the frame. ar takes the lower half of
    ''' the storey height h, and ar1 the upper half dx minus the upper beam dimension. Inside
    ''' openings, those heights are replaced by the solid parts. Totals go to resf(6) of this level
    ''' and resf(7) of the level above. ar1 is routed to this storey. ar goes to the storey below,
    ''' or at storey 0 is routed with resIndex 1, which sends column shares to resf(1).
    ''' </summary>
    Private Sub weightWallZone(ByVal target As Integer, ByVal floor As Integer, ByVal pos() As Double, ByVal numPos As Integer,
                               ByVal axisId() As Integer, ByVal pitch() As Double, ByVal sumLen() As Integer)

        Dim dfl(maxAxis, maxFloor, numFrameData) As Integer
        Dim ar(numPos, 1) As Double
        Dim ar1(numPos, 1) As Double
        Dim t(8) As Double
        Dim vw As Double = 0, vh As Double = 0, whe As Double, len As Double
        Dim nc As Integer
        For n = 0 To numPos
            ar(n, 0) = pos(n)
            ar1(n, 0) = pos(n)
        Next

        nc = makeFrameData(target, dfl)
        For ix = 0 To nc - 1
            len = 0.001 * sumLen(ix)
            If dfl(ix, floor, 2) > 0 And dfl(ix, floor, 1) > 0 Then
                Dim id_axis As Integer = axisId(ix)
                Dim ie As Integer = axisId(ix + dfl(ix, floor, 1)) - 1
                Dim h As Double = 0.001 * shape.zlen(floor) / 2
                Dim dx = h - 0.001 * dfl(ix, floor + 1, 3)
                If dx < 0 Then
                    dx = 0
                End If
                Dim wd As Double = weightWall(listWall(dfl(ix, floor, 2)).dati(9))
                For n = 1 To 8
                    t(n) = 0.001 * listWall(dfl(ix, floor, 2)).dati(n)
                Next
                ' Layouts 1 and 2: outside the opening the full heights apply. Inside it, ar uses
                ' t(2) and ar1 the rest of the height above, len0 = h + dx - t(2) - t(4), floored
                ' at 0. jz remembers where the search for the second opening starts.
                Select Case listWall(dfl(ix, floor, 2)).dati(0)
                    Case 0
                        For n = id_axis To ie
                            ar(n, 1) = wd * pitch(ix) * h
                            ar1(n, 1) = wd * pitch(ix) * dx
                        Next n
                    Case 1, 2
                        Dim len0 = h + dx - t(2) - t(4)
                        If len0 < 0 Then
                            len0 = 0
                        End If
                        Dim jz As Integer = id_axis
                        For n = id_axis To ie
                            If ar(n, 0) < (len + t(1)) Then
                                ar(n, 1) = wd * pitch(ix) * h
                                ar1(n, 1) = wd * pitch(ix) * dx
                            ElseIf ar(n, 0) < (len + t(1) + t(3)) Then
                                ar(n, 1) = wd * pitch(ix) * t(2)
                                ar1(n, 1) = wd * pitch(ix) * len0
                                jz = n + 1
                            Else
                                ar(n, 1) = wd * pitch(ix) * h
                                ar1(n, 1) = wd * pitch(ix) * dx
                            End If
                        Next
                        If listWall(dfl(ix, floor, 2)).dati(0) = 2 Then
                            len0 = h + dx - t(6) - t(8)
                            If len0 < 0 Then
                                len0 = 0
                            End If
                            For n = jz To ie
                                If ar(n, 0) < len + t(1) + t(3) + t(5) Then
                                    ar(n, 1) = wd * pitch(ix) * h
                                    ar1(n, 1) = wd * pitch(ix) * dx
                                ElseIf ar(n, 0) < (len + t(1) + t(3) + t(5) + t(7)) Then
                                    ar(n, 1) = wd * pitch(ix) * t(6)
                                    ar1(n, 1) = wd * pitch(ix) * len0
                                Else
                                    ar(n, 1) = wd * pitch(ix) * h
                                    ar1(n, 1) = wd * pitch(ix) * dx
                                End If
                            Next
                        End If
                    Case 3
                        ' Layout 3: the opening runs from t(1) after the span start to t(2) before
                        ' its end, with t(3) and t(4) as the two heights.
                        whe = 0.001 * (sumLen(ix + dfl(ix, floor, 1)) - sumLen(ix)) - t(2)
                        For n = id_axis To ie
                            If ar(n, 0) < len + t(1) Then
                                ar(n, 1) = wd * pitch(ix) * h
                                ar1(n, 1) = wd * pitch(ix) * dx
                            ElseIf ar(n, 0) < (len + whe) Then
                                ar(n, 1) = wd * pitch(ix) * t(3)
                                ar1(n, 1) = wd * pitch(ix) * t(4)
                            Else
                                ar(n, 1) = wd * pitch(ix) * h
                                ar1(n, 1) = wd * pitch(ix) * dx
                            End If
                        Next n
                End Select
                For n = id_axis To ie
                    vw += ar(n, 1)
                    vh += ar1(n, 1)
                Next n
            End If
        Next ix

        listResult(floor).resf(6) += vw
        listResult(floor + 1).resf(7) += vh

        ' Both lists start from grid point 0, because the sample positions are measured from the
        ' frame's first grid point.
        loadProvide(target, floor, 0, nc, ar1, numPos, 0)
        If floor > 0 Then
            loadProvide(target, floor - 1, 0, nc, ar, numPos, 0)
        Else
            loadProvide(target, 0, 0, nc, ar, numPos, 0, 1)
        End If

    End Sub

    ''' <summary>
    ''' Adds the self-weight of beams. Weight per metre is computed once per beam id, on first use,
    ''' and cached in weightPerLen. Per level it totals the beams along x and y and the cantilevers;
    ''' each cantilever record also gets w·l²/2 and w·l. Then each beam zone gets a uniform-load
    ''' CMQ, and each wall column gets the weight of the beams over its length.
    ''' </summary>
    Private Sub calcWeightBeam()
        Dim weightPerLen() As Double
        Dim nb As Integer
        Dim len As Double
        Dim dfl(,,) As Integer = Nothing
        If listBeam.Count > 0 Then
            ReDim weightPerLen(listBeam.Count)
        Else
            ReDim weightPerLen(0)
        End If

        For iz = 0 To shape.znum - 1
            dfl = getPlanData(iz)
            Dim sum As Double = 0

            'x
            For iy = 0 To shape.ynum - 1
                For ix = 0 To shape.xnum - 2
                    If dfl(ix, iy, 0) > 0 And dfl(ix, iy, 1) > 0 Then
                        nb = dfl(ix, iy, 0)
                        If weightPerLen(nb) < 0.001 Then
                            weightPerLen(nb) = weightBeam(iz, listBeam(nb).dati(0), listBeam(nb).dati(1))
                        End If
                        len = 0.001 * (posFrame(iy, ix + dfl(ix, iy, 1)) - posFrame(iy, ix))
                        sum += weightPerLen(nb) * len
                    End If
                Next
            Next
            'y
            For ix = 0 To shape.xnum - 1
                For iy = 0 To shape.ynum - 2
                    If dfl(ix, iy, 2) > 0 And dfl(ix, iy, 3) > 0 Then
                        nb = dfl(ix, iy, 2)
                        If weightPerLen(nb) < 0.001 Then
                            weightPerLen(nb) = weightBeam(iz, listBeam(nb).dati(0), listBeam(nb).dati(1))
                        End If
                        len = 0.001 * (posFrame(ix + shape.ynum, iy + dfl(ix, iy, 3)) - posFrame(ix + shape.ynum, iy))
                        sum += weightPerLen(nb) * len
                    End If
                Next
            Next
            'cantibeam
            For ix = 0 To shape.xnum - 1
                For iy = 0 To shape.ynum - 1
                    For icnt = 0 To 3
                        If dfl(ix, iy, 11 + icnt) > 0 Then
                            nb = dfl(ix, iy, 11 + icnt)
                            If weightPerLen(nb) < 0.001 Then
                                weightPerLen(nb) = weightBeam(iz, listBeam(nb).dati(0), listBeam(nb).dati(1))
                            End If
                            len = 0.001 * listBeam(nb).dati(20)
                            ' Example: w 2 over a 1.5 m cantilever gives a moment of 0.5 × 2 ×
                            ' 2.25 = 2.25 and a shear of 3.
                            Dim m As Double = 0.5 * weightPerLen(nb) * len * len
                            Dim v As Double = weightPerLen(nb) * len
                            nb = dfl(ix, iy, 19 + icnt)
                            listCantiBeam(nb).resf(0) += m
                            listCantiBeam(nb).resf(1) += v
                            sum += v
                        End If
                    Next
                Next
            Next

            listResult(iz).resf(5) += sum
        Next

        Dim num As Integer = 0
        Dim ar1(,) As Integer = Nothing

        For i = 0 To shape.xnum + shape.ynum - 1
            For j = 0 To shape.znum - 2
                num = getAllZone(i, j, ar1)
                For idb = 1 To num
                    If ar1(idb, 2) = 1 Then
                        nb = ar1(idb, 5)
                        ' The weight comes from the wall beam's source beam dati(3). Base beams at
                        ' storey 0 get the same treatment over the zone length.
                        Dim r() As Double = cmqWload(0.001 * ar1(idb, 1), weightPerLen(listWallBeam(nb).dati(3)))
                        For n = 0 To 4
                            listWallBeam(nb).resf(n) += r(n)
                        Next
                        If j = 0 And ar1(idb, 6) > 0 Then
                            nb = ar1(idb, 6)
                            r = cmqWload(0.001 * ar1(idb, 1), weightPerLen(listWallBeam(nb).dati(3)))
                            For n = 0 To 4
                                listWallBeam(nb).resf(n) += r(n)
                            Next
                        End If
                    ElseIf ar1(idb, 2) = 2 Then
                        nb = ar1(idb, 4)
                        Dim pit = 0.001 * ar1(idb, 1)
                        ' A column takes the upper beam dati(9) over its length as long-term load.
                        ' At storey 0, the base beam dati(10) over the same length goes to
                        ' resf(1).
                        listWallCol(nb).resf(0) += pit * weightPerLen(listWallCol(nb).dati(9))
                        If j = 0 Then
                            listWallCol(nb).resf(1) += pit * weightPerLen(listWallCol(nb).dati(10))
                        End If
                    End If
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Handles user loads attached to beams: plan column 9 for x beams, 10 for y beams. loadOnBeam
    ''' turns each into point loads using the user load's type and parameters. They are routed to
    ''' the storey below the level (storey 0 for level 0) and totalled in resf(8).
    ''' </summary>
    Private Sub calcUserLoad()
        Dim dload(,) As Double = Nothing
        Dim idUserLoad As Integer
        Dim span As Double
        For iz = 0 To shape.znum - 1
            Dim dfl(,,) As Integer = getPlanData(iz)
            Dim sumWeight As Double = 0
            Dim iz1 As Integer
            If iz > 0 Then
                iz1 = iz - 1
            Else
                iz1 = 0
            End If

            'x
            For iy = 0 To shape.ynum - 1
                For ix = 0 To shape.xnum - 2
                    If dfl(ix, iy, 0) > 0 And dfl(ix, iy, 1) > 0 And dfl(ix, iy, 9) > 0 Then
                        idUserLoad = dfl(ix, iy, 9)
                        span = 0.001 * (posFrame(iy, ix + dfl(ix, iy, 1)) - posFrame(iy, ix))
                        Dim num As Integer = loadOnBeam(span, listUserLoad(idUserLoad).type, listUserLoad(idUserLoad).param, dload)
                        loadProvide(iy, iz1, ix, ix + dfl(ix, iy, 1), dload, num, 0)
                        For k = 0 To num
                            sumWeight += dload(k, 1)
                        Next k
                    End If
                Next
            Next
            'y
            For ix = 0 To shape.xnum - 1
                For iy = 0 To shape.ynum - 2
                    If dfl(ix, iy, 2) > 0 And dfl(ix, iy, 3) > 0 And dfl(ix, iy, 10) > 0 Then
                        idUserLoad = dfl(ix, iy, 10)
                        span = 0.001 * (posFrame(ix + shape.ynum, iy + dfl(ix, iy, 3)) - posFrame(ix + shape.ynum, iy))
                        Dim num As Integer = loadOnBeam(span, listUserLoad(idUserLoad).type, listUserLoad(idUserLoad).param, dload)
                        loadProvide(shape.ynum + ix, iz1, iy, iy + dfl(ix, iy, 3), dload, num, 0)
                        For k = 0 To num
                            sumWeight += dload(k, 1)
                        Next k
                    End If
                Next
            Next
            listResult(iz).resf(8) += sumWeight
        Next iz
    End Sub

    ''' <summary>
    ''' For one snow mode, turns each wall beam's CMQ (slots ia to ia + 4) into end moments (ib to
    ''' ib + 4). Its end reactions go to the columns beside it, dati(4)/dati(5), or failing those to
    ''' the crossing supports dati(8)/dati(9). Upper beams feed column slot iw1 and base beams slot
    ''' iw2, and cantilever shears are added the same way. Column loads are then passed down.
    ''' </summary>
    Private Sub calcStress1(ByVal snow As Integer)
        Dim cmq(4) As Double
        Dim idc1 As Integer, idc2 As Integer
        Dim ia As Integer, ib As Integer, ir As Integer
        Dim iw1 As Integer, iw2 As Integer
        Dim iz As Integer
        Dim num As Integer
        Dim ar(,) As Integer = Nothing

        '*** cmq ***
        If snow = 0 Then
            ia = 0
            ib = 5
            iw1 = 0
            iw2 = 1
        Else
            ia = 22
            ib = 27
            iw1 = 10
            iw2 = 11
        End If

        ' for WallBeam
        For ix = 1 To listWallBeam.Count - 1
            If snow > 0 And listWallBeam(ix).dati(13) = 0 Then
                Continue For
            End If

            For i = 0 To 4
                cmq(i) = listWallBeam(ix).resf(ia + i)
            Next i
            'cmq to end moment
            Dim r() As Double = cmqToMoment(cmq, listWallBeam(ix).dati(4), listWallBeam(ix).dati(5))
            For i = 0 To 4
                listWallBeam(ix).resf(ib + i) = r(i)
            Next i

            idc1 = listWallBeam(ix).dati(4)
            idc2 = listWallBeam(ix).dati(5)
            If idc1 = 0 Then
                idc1 = listWallBeam(ix).dati(8)
            End If
            If idc2 = 0 Then
                idc2 = listWallBeam(ix).dati(9)
            End If
            If listWallBeam(ix).dati(10) > 0 Then
                If idc1 > 0 Then
                    listWallCol(idc1).resf(iw1) += cmq(3)
                End If
                If idc2 > 0 Then
                    listWallCol(idc2).resf(iw1) += cmq(4)
                End If
            Else
                If idc1 > 0 Then
                    listWallCol(idc1).resf(iw2) += cmq(3)
                End If
                If idc2 > 0 Then
                    listWallCol(idc2).resf(iw2) += cmq(4)
                End If
            End If
        Next

        ' for cantibeam
        If listCantiBeam.Count > 1 Then
            If snow = 0 Then
                ir = 1
            Else
                ir = 5
            End If
            For ix = 1 To listCantiBeam.Count - 1
                idc1 = listCantiBeam(ix).dati(7)
                If idc1 > 0 Then
                    If listCantiBeam(ix).dati(4) > 0 Then
                        listWallCol(idc1).resf(iw1) += listCantiBeam(ix).resf(ir)
                    Else
                        listWallCol(idc1).resf(iw2) += listCantiBeam(ix).resf(ir)
                    End If
                End If
            Next
        End If


        ' for WallCol
        For iy = 0 To shape.ynum + shape.xnum - 1
            ' Top-down order matters: a column adds its running total to the column below before
            ' that one is visited. At storey 0 the total goes to the column's own base slot.
            ' Example: 10 at storey 2 onto 8 gives 18, and onto 5 at storey 0 gives 23, which is
            ' then added to the base slot.
            For iz = shape.znum - 2 To 0 Step -1
                num = getAllZone(iy, iz, ar)
                For i = 1 To num
                    If ar(i, 2) = 2 Then
                        idc1 = ar(i, 4)
                        If iz > 0 Then
                            idc2 = listWallCol(idc1).dati(8)
                            If idc2 > 0 Then
                                listWallCol(idc2).resf(iw1) += listWallCol(idc1).resf(iw1)
                            End If
                        Else
                            listWallCol(idc1).resf(iw2) += listWallCol(idc1).resf(iw1)
                        End If
                    End If
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' Ground reaction of base beams. Each storey-0 column gets a pressure resf(9): its base load
    ''' divided by its own length plus half of each neighbouring zone. Each base beam then takes the
    ''' mean pressure of the columns beside it, or the single one, as an upward uniform load. That
    ''' load is subtracted from the beam's CMQ and end moments, and the pressure is kept in
    ''' resf(21).
    ''' </summary>
    Private Sub calcBaseStress()
        Dim ar(,) As Integer = Nothing
        Dim idb1 As Integer
        Dim ic As Integer
        Dim t As Double
        Dim xb As Double
        Dim xa As Double

        For ix = 0 To shape.xnum + shape.ynum - 1
            Dim num As Integer = getAllZone(ix, 0, ar)
            For i = 1 To num
                If ar(i, 2) = 2 Then
                    xb = 0.001 * ar(i, 1)
                    If i > 1 Then
                        xa = 0.001 * ar(i - 1, 1)
                    Else
                        xa = 0
                    End If
                    If i < num Then
                        t = 0.001 * ar(i + 1, 1)
                    Else
                        t = 0
                    End If
                    ' Example: a 0.91 column between zones of 1.82 and 0.91 gets a width of 0.91 +
                    ' 1.365 = 2.275, so a base load of 45.5 gives 20.
                    xb = xb + 0.5 * (xa + t)
                    ic = ar(i, 4)
                    listWallCol(ic).resf(9) = listWallCol(ic).resf(1) / xb
                End If
            Next
            For i = 1 To num
                If ar(i, 2) = 1 Then
                    idb1 = ar(i, 6)
                    ic = 0
                    If i > 1 Then
                        If ar(i - 1, 2) = 2 Then
                            ic = ar(i - 1, 4)
                        End If
                    End If
                    Dim icf As Integer = 0
                    If i < num Then
                        If ar(i + 1, 2) = 2 Then
                            icf = ar(i + 1, 4)
                        End If
                    End If
                    Dim w As Double = 0
                    If ic > 0 And icf = 0 Then
                        w = listWallCol(ic).resf(9)
                    ElseIf ic = 0 And icf > 0 Then
                        w = listWallCol(icf).resf(9)
                    ElseIf ic > 0 And icf > 0 Then
                        w = 0.5 * (listWallCol(ic).resf(9) + listWallCol(icf).resf(9))
                    End If
                    xb = 0.001 * ar(i, 1)
                    Dim rLd() As Double = cmqWload(xb, w)
                    ' Column indexes double as fixity flags for cmqToMoment: a column beside a
                    ' beam end makes that end fixed.
                    Dim rmq() As Double = cmqToMoment(rLd, ic, icf)
                    For j = 0 To 4
                        listWallBeam(idb1).resf(j) -= rLd(j)
                        listWallBeam(idb1).resf(5 + j) -= rmq(j)
                    Next j
                    listWallBeam(idb1).resf(21) = w
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' End moments from CMQ by end fixity. With no column at either end, each end takes 0.6 of its
    ''' fixed-end moment. With one column end, that end takes 1.2 and the other 0.6; with columns at
    ''' both, the moments are taken in full. Mid-span is the simple moment minus the mean of the two
    ''' ends, and reactions pass through. Example: ends 4 and 4 with simple 6 give mid 2 when both
    ''' are fixed; when both are free, 2.4 each and mid 3.6.
    ''' </summary>
    Private Function cmqToMoment(ByVal cmq() As Double, ByVal iFix As Integer, ByVal jFix As Integer) As Double()
        Dim resp(4) As Double

        If iFix = 0 And jFix = 0 Then
            resp(0) = 0.6 * cmq(0)
            resp(1) = 0.6 * cmq(1)
        ElseIf iFix > 0 And jFix = 0 Then
            resp(0) = 1.2 * cmq(0)
            resp(1) = 0.6 * cmq(1)
        ElseIf iFix = 0 And jFix > 0 Then
            resp(0) = 0.6 * cmq(0)
            resp(1) = 1.2 * cmq(1)
        Else
            resp(0) = cmq(0)
            resp(1) = cmq(1)
        End If

        resp(2) = cmq(2) - 0.5 * (resp(0) + resp(1))
        resp(3) = cmq(3)
        resp(4) = cmq(4)
        Return resp
    End Function

    ''' <summary>
    ''' Uniform load w over span: fixed-end moments wL²/12, a simple mid moment 1.5 times that
    ''' (wL²/8), and reactions wL/2. Example: w 1.5 over 2 gives 0.5, 0.5, 0.75, 1.5 and 1.5.
    ''' </summary>
    Private Function cmqWload(ByVal span As Double, ByVal w As Double) As Double()
        Dim resp(4) As Double

        resp(0) = w * span * span / 12
        resp(1) = resp(0)
        resp(2) = 1.5 * resp(0)
        resp(3) = w * span / 2
        resp(4) = resp(3)
        Return resp
    End Function

    ''' <summary>
    ''' Weight per metre of a b by d mm beam. Only the depth below the level's slab counts, times
    ''' the unit weight shape.dati(4). Above level 0, a term of dati(6) / 1000 times (b1 + 2·d1) is
    ''' added. Depth under 0.1 m gives 0. Example: b 120, d 300 and slab 150 give b1·d1 = 0.018
    ''' times dati(4).
    ''' </summary>
    Private Function weightBeam(ByVal numz As Integer, ByVal b As Integer, ByVal d As Integer) As Double

        Dim b1, d1, w As Double
        b1 = 0.001 * b
        d1 = 0.001 * (d - listResult(numz).stdSlab)
        If d1 < 0.1 Then
            w = 0
        Else
            Dim w1 As Double = shape.dati(4) * b1 * d1
            Dim w2 As Double = 0
            If numz > 0 Then
                w2 = 0.001 * shape.dati(6)
                w2 = w2 * (b1 + 2 * d1)
            End If
            w = w1 + w2
        End If
        Return w

    End Function

    ''' <summary>
    ''' Weight per m² of a wall: thickness in metres times shape.dati(4), plus dati(5) / 1000 for
    ''' each of the two faces.
    ''' </summary>
    Private Function weightWall(ByVal t As Integer) As Double
        Dim w1 As Double, w2 As Double
        w1 = shape.dati(4) * 0.001 * t
        w2 = 0.001 * shape.dati(5) * 2
        Return w1 + w2

    End Function

    ''' <summary>
    ''' Checks wall quantity per storey and writes the figures into listResult. It first takes each
    ''' level's floor area: the summed slab area, or shape.area when shape.dati(0) is nonzero. If
    ''' any is under 0.1, it returns False with a warning. Walls thinner than the storey minimum are
    ''' counted for a warning and left out. The others add their length and length × thickness per
    ''' direction, reduced by cos and cos² of their slope.
    ''' </summary>
    Private Function calcSumWall() As Boolean
        Dim area() As Double
        Dim minTw() As Integer
        Dim kariwl As Double
        ReDim area(shape.znum - 1)
        For i = 1 To shape.znum - 1
            If shape.dati(0) = 0 Then
                area(i) = listResult(i).resf(0)
            Else
                area(i) = shape.area(i)
                listResult(i).resf(0) = area(i)
            End If
            If area(i) < 0.1 Then
                numInfo += 1
                Call initInfoList(numInfo, "床面積が 0 になります", 3, i, -1, -1)
                Return False
            End If
        Next
        'check wall length and thickness
        ReDim minTw(shape.znum - 2)
        ' The minimum thickness per storey depends on the number of levels and on whether there is
        ' a basement, whose storey 0 uses 180.
        If shape.basement = 0 Then
            If shape.znum = 2 Then
                minTw(0) = 120
            ElseIf shape.znum = 3 Then
                minTw(0) = 150
                minTw(1) = 150
            Else
                minTw(0) = 180
                minTw(1) = 180
                minTw(2) = 150
            End If
        Else
            minTw(0) = 180
            If shape.znum = 3 Then
                minTw(1) = 120
            Else
                minTw(1) = 150
                minTw(2) = 150
            End If
        End If

        Dim warnItem(shape.znum - 2) As Integer
        Dim totalWall(shape.znum - 2, 1) As Double
        Dim totalWall1(shape.znum - 2, 1) As Double
        For i = 0 To shape.znum - 2
            warnItem(i) = 0
            totalWall(i, 0) = 0
            totalWall(i, 1) = 0
            totalWall1(i, 0) = 0
            totalWall1(i, 1) = 0
        Next
        Dim num As Integer = 0
        Dim zone(,) As Integer = Nothing

        For ix = 0 To shape.xnum + shape.ynum - 1
            Dim mc As Integer = 0
            If ix >= shape.ynum Then
                mc = 1
            End If
            For iz = 0 To shape.znum - 2
                num = getAllZone(ix, iz, zone)
                For ic = 1 To num
                    If zone(ic, 2) = 2 Then
                        If zone(ic, 3) < minTw(iz) Then
                            warnItem(iz) += 1
                        Else
                            Dim cosFactor As Double = 1
                            If listWallCol(zone(ic, 4)).rad > 0.001 Then
                                cosFactor = Math.Cos(Math.Atan(listWallCol(zone(ic, 4)).rad))
                            End If
                            ' mc 0 sums frames along x and mc 1 frames along y. Example: a 2000
                            ' wall with slope 0.75 has cos 0.8, so it adds 1600 to the length and
                            ' 0.64 × 2000 × thickness to the section sum.
                            totalWall(iz, mc) += cosFactor * zone(ic, 1)
                            totalWall1(iz, mc) += cosFactor * cosFactor * zone(ic, 1) * zone(ic, 3)
                        End If
                    End If
                Next ic
            Next iz
        Next ix

        'check each wall zone
        'level
        Dim baseLen() As Double = {120, 120, 120}
        If shape.basement > 0 Then
            baseLen(0) = 200
        End If
        'density
        kariwl = 0.01 * shape.dati(3)
        ' kariwl, set just above, is shape.dati(3) as a fraction; it scales the required values
        ' here and in calcEload.
        For iz = 0 To shape.znum - 2
            If warnItem(iz) > 0 Then
                numInfo += 1
                Dim msx As String = "最小壁厚の規定値 " & minTw(iz) & " を下回る壁があります"
                Call initInfoList(numInfo, msx, 2, iz, -1, -1)
            End If
            ' resf(31) = √(18 / shape.dati(7)), but never below 0.7071. dati(7) of 18 gives 1, and
            ' 36 or more gives 0.7071.
            listResult(iz).resf(31) = Math.Sqrt(18 / shape.dati(7))
            If listResult(iz).resf(31) < 0.7071 Then
                listResult(iz).resf(31) = 0.7071
            End If
            listResult(iz).resf(28) = baseLen(iz)
            For im = 0 To 1
                listResult(iz).resf(10 + 3 * im) = totalWall(iz, im)
                ' Wall length divided by the floor area resf(0) of the level above the storey: the
                ' slab area, or the area entered directly, stored there above.
                listResult(iz).resf(11 + 3 * im) = totalWall(iz, im) / listResult(iz + 1).resf(0)
                listResult(iz).resf(12 + 3 * im) = totalWall1(iz, im)
                ' resf(29 + im) is the minimum thickness over the length-weighted mean thickness;
                ' for example, 150 against 1,800,000 / 10000 = 180 gives 0.833. The required ratio
                ' resf(32 + im) multiplies it by resf(31), the base length and kariwl. The warning
                ' also fires when the ratio is below the base length minus 50.
                listResult(iz).resf(29 + im) = minTw(iz) * totalWall(iz, im) / totalWall1(iz, im)
                listResult(iz).resf(32 + im) = listResult(iz).resf(29 + im) * listResult(iz).resf(31) * listResult(iz).resf(28) * kariwl
                If listResult(iz).resf(11 + 3 * im) < listResult(iz).resf(32 + im) Or
                    listResult(iz).resf(11 + 3 * im) < listResult(iz).resf(28) - 50 Then
                    numInfo += 1
                    Dim msx As String = If(im = 0, "X方向", "Y方向")
                    Call initInfoList(numInfo, msx + "の壁量 ( 壁長による ) が規定値を下回ります", 2, iz, -1, -1)
                End If
            Next
        Next

        ' Second check, by section: 2.5 × Σ(length × thickness) / 1000 is compared with the
        ' cumulative weight resf(17) × the distribution factor resf(19) × resf(31) × kariwl, both
        ' resf values written by calcEload. A basement storey 0 is not checked.
        For iz = 0 To shape.znum - 2
            If shape.basement > 0 And iz = 0 Then
                Continue For
            End If
            For im = 0 To 1
                listResult(iz).resf(35 + im) = 2.5 * totalWall1(iz, im) / 1000
                listResult(iz).resf(34) = listResult(iz).resf(17) * listResult(iz).resf(19) * listResult(iz).resf(31) * kariwl
                If listResult(iz).resf(35 + im) < listResult(iz).resf(34) Then
                    numInfo += 1
                    Dim msx As String = If(im = 0, "X方向", "Y方向")
                    Call initInfoList(numInfo, msx + "の壁量 ( 壁断面積による ) が規定値を下回ります", 2, iz, -1, -1)
                End If
            Next im
        Next

        Return True

    End Function

    ''' <summary>
    ''' Storey seismic loads. Each level's weight resf(9) is the sum of resf(1)–resf(8), and storey
    ''' i carries level i + 1. dataEload holds per storey: 0 the weight of the level above; 1 that
    ''' plus everything higher; 2 that over storey 0's value (storey 1's with a basement); 3 the
    ''' factor 1 + (1/√α − α)·2T / (1 + 3T), with T = 0.02 × height; 4 the coefficient kariwl × 0.2
    ''' × factor; 5 the storey shear. They go to resf(16)–resf(21).
    ''' </summary>
    Private Sub calcEload()
        Dim dataEload(shape.znum - 2, 5)
        Dim rf As Double

        For iz = 0 To shape.znum - 1
            rf = 0
            For i = 1 To 8
                rf = rf + listResult(iz).resf(i)
            Next
            listResult(iz).resf(9) = rf
            If iz > 0 Then
                dataEload(iz - 1, 0) = rf
            End If
        Next
        Dim mt As Double = 0.02 * shape.height
        Dim kariwl As Double = 0.01 * shape.dati(3)

        Dim amt As Double = 0.2
        If shape.basement = 0 Then
            dataEload(0, 2) = 1.0#
            dataEload(0, 3) = 1.0#
            dataEload(0, 4) = kariwl * amt
            If shape.znum = 2 Then
                dataEload(0, 1) = dataEload(0, 0)
                dataEload(0, 5) = kariwl * amt * dataEload(0, 1)
            Else
                ' Example: level weights 100 and 60 above storeys 0 and 1 give α = 60 / 160 =
                ' 0.375. With T 0.12, (1.633 − 0.375) × 0.24 / 1.36 ≈ 0.222, so the factor is
                ' 1.222.
                For i = 0 To shape.znum - 2
                    dataEload(i, 1) = dataEload(i, 0)
                    For j = i + 1 To shape.znum - 2
                        dataEload(i, 1) += dataEload(j, 0)
                    Next
                    If i > 0 Then
                        dataEload(i, 2) = dataEload(i, 1) / dataEload(0, 1)
                        Dim t1 = 1.0# / Math.Sqrt(dataEload(i, 2)) - dataEload(i, 2)
                        t1 = 1.0# + t1 * 2.0# * mt / (1 + 3.0# * mt)
                        dataEload(i, 3) = t1
                        dataEload(i, 4) = kariwl * amt * t1
                    End If
                    dataEload(i, 5) = dataEload(i, 4) * dataEload(i, 1)
                Next

            End If
        Else
            dataEload(1, 2) = 1.0#
            dataEload(1, 3) = 1.0#
            dataEload(1, 4) = kariwl * amt
            For i = 1 To shape.znum - 2
                dataEload(i, 1) = dataEload(i, 0)
                For j = i + 1 To shape.znum - 2
                    dataEload(i, 1) += dataEload(j, 0)
                Next
                If i > 1 Then
                    dataEload(i, 2) = dataEload(i, 1) / dataEload(1, 1)
                    Dim t1 = 1.0# / Math.Sqrt(dataEload(i, 2)) - dataEload(i, 2)
                    t1 = 1.0# + t1 * 2.0# * mt / (1 + 3.0# * mt)
                    dataEload(i, 3) = t1
                    dataEload(i, 4) = kariwl * amt * t1
                End If
                dataEload(i, 5) = dataEload(i, 4) * dataEload(i, 1)
            Next
            dataEload(0, 1) = dataEload(1, 1) + dataEload(0, 0)
            ' A basement storey uses a fixed coefficient of 0.1 on the level above it plus
            ' everything higher.
            dataEload(0, 4) = 0.1
            dataEload(0, 5) = 0.1 * dataEload(0, 1)
        End If

        For i = 0 To shape.znum - 2
            For j = 0 To 5
                listResult(i).resf(16 + j) = dataEload(i, j)
            Next
        Next

        ' shape.period keeps T.
        shape.period = mt
    End Sub

    ''' <summary>
    ''' Unit shear and torsion per storey. resf(22)/resf(23) are 1000 × storey shear over Σ(length ×
    ''' thickness) in x and y. zp1/zp2 are each frame's mean plan coordinate. The weight centre
    ''' gx/gy weights frame coordinates by column loads resf(0), and the stiffness centre lx/ly
    ''' weights them by Σ cos²·length·thickness. kr, the radii rex/rey and the ratios
    ''' resf(42)/resf(43) follow from these.
    ''' </summary>
    Private Sub calcTau()
        'calculate Rs, Qi, Di, tau1
        Dim tp As Double
        For iz = 0 To shape.znum - 2
            ' Defaults without torsion: each frame's ratio is 1 and its stress equals the storey's
            ' unit value.
            listResult(iz).resf(22) = 1000 * listResult(iz).resf(21) / listResult(iz).resf(12)
            listResult(iz).resf(23) = 1000 * listResult(iz).resf(21) / listResult(iz).resf(15)
            For iy = 0 To shape.ynum - 1
                listResult(iz).xratio(iy, 0) = 1
                listResult(iz).xratio(iy, 1) = listResult(iz).resf(22)
            Next
            For ix = 0 To shape.xnum - 1
                listResult(iz).yratio(ix, 0) = 1
                listResult(iz).yratio(ix, 1) = listResult(iz).resf(23)
            Next
        Next

        Dim zp1(maxAxis), zp2(maxAxis) As Double
        For iy = 0 To shape.ynum - 1
            tp = 0
            For ix = 0 To shape.xnum - 1
                tp += posPlan(ix, iy, 1)
            Next
            zp1(iy) = tp / shape.xnum
        Next
        For ix = 0 To shape.xnum - 1
            tp = 0
            For iy = 0 To shape.ynum - 1
                tp += posPlan(ix, iy, 0)
            Next
            zp2(ix) = tp / shape.ynum
        Next

        For iz = 0 To shape.znum - 2
            Dim gy As Double, ly As Double
            Dim lx As Double, gx As Double
            Dim num As Integer = 0
            Dim zone(,) As Integer = Nothing
            Dim sumx1 As Double = 0
            Dim sumx2 As Double = 0
            Dim sumy1 As Double = 0
            Dim sumy2 As Double = 0
            Dim wys(shape.ynum - 1) As Double

            For iy = 0 To shape.ynum - 1
                num = getAllZone(iy, iz, zone)
                Dim ts As Double = 0
                Dim ys As Double = 0
                For i = 1 To num
                    If zone(i, 2) = 2 Then
                        Dim icol As Integer = zone(i, 4)
                        ts += listWallCol(icol).resf(0)
                        Dim cosFactor As Double = 1
                        If listWallCol(icol).rad > 0.001 Then
                            cosFactor = Math.Cos(Math.Atan(listWallCol(icol).rad))
                        End If
                        ys += cosFactor * cosFactor * zone(i, 1) * zone(i, 3)
                    End If
                Next i
                sumx1 += ts
                sumx2 += ts * zp1(iy)
                sumy1 += ys
                sumy2 += ys * zp1(iy)
                wys(iy) = ys
            Next iy

            ' Example: frames at y 0 and 4000 with loads 30 and 10 give gy = 0.001 × 40000 / 40 =
            ' 1.0 m.
            gy = 0.001 * sumx2 / sumx1
            ly = 0.001 * sumy2 / sumy1

            Dim wyt As Double = sumy1
            sumx1 = 0
            sumx2 = 0
            sumy1 = 0
            sumy2 = 0
            Dim wxs(shape.xnum - 1) As Double
            For ix = 0 To shape.xnum - 1
                num = getAllZone(shape.ynum + ix, iz, zone)
                Dim tx As Double = 0
                Dim txl As Double = 0
                For i = 1 To num
                    If zone(i, 2) = 2 Then
                        Dim icol As Integer = zone(i, 4)
                        tx += listWallCol(icol).resf(0)
                        Dim cosFactor As Double = 1
                        If listWallCol(icol).rad > 0.001 Then
                            cosFactor = Math.Cos(Math.Atan(listWallCol(icol).rad))
                        End If
                        txl += cosFactor * cosFactor * zone(i, 1) * zone(i, 3)
                    End If
                Next i
                sumx1 += tx
                sumx2 += tx * zp2(ix)
                sumy1 += txl
                sumy2 += txl * zp2(ix)
                wxs(ix) = txl
            Next ix
            gx = 0.001 * sumx2 / sumx1
            lx = 0.001 * sumy2 / sumy1
            Dim wxt As Double = sumy1
            listResult(iz).resf(24) = gx
            listResult(iz).resf(25) = gy
            listResult(iz).resf(26) = lx
            listResult(iz).resf(27) = ly
            ' kr is the torsional stiffness about the rigidity centre, from both directions.
            Dim kr As Double = 0
            For iy = 0 To shape.ynum - 1
                Dim t As Double = 0.001 * zp1(iy) - ly
                kr += wys(iy) * t * t
            Next
            For ix = 0 To shape.xnum - 1
                Dim t As Double = 0.001 * zp2(ix) - lx
                kr += wxs(ix) * t * t
            Next

            ' With shape.dati(9) = 1, each frame's stress is scaled by 1 + (K / kr) ×
            ' eccentricity × the frame's distance from the rigidity centre.
            If shape.dati(9) = 1 Then
                For iy = 0 To shape.ynum - 1
                    Dim alp As Double = 1 + wyt / kr * (ly - gy) * (ly - 0.001 * zp1(iy))
                    listResult(iz).xratio(iy, 0) = alp
                    listResult(iz).xratio(iy, 1) = alp * listResult(iz).resf(22)
                Next
                For ix = 0 To shape.xnum - 1
                    Dim alp As Double = 1 + wxt / kr * (lx - gx) * (lx - 0.001 * zp2(ix))
                    listResult(iz).yratio(ix, 0) = alp
                    listResult(iz).yratio(ix, 1) = alp * listResult(iz).resf(23)
                Next
            End If
            'resf(37)--resf(43)
            Dim rex = Math.Sqrt(kr / wyt)
            ' rex = √(kr / wyt) and rey = √(kr / wxt). The stored ratios are ey / rex and ex /
            ' rey.
            Dim rey = Math.Sqrt(kr / wxt)
            Dim ex = Math.Abs(lx - gx)
            Dim ey = Math.Abs(ly - gy)
            listResult(iz).resf(37) = ex
            listResult(iz).resf(38) = ey
            listResult(iz).resf(39) = kr
            listResult(iz).resf(40) = rex
            listResult(iz).resf(41) = rey
            listResult(iz).resf(42) = ey / rex
            listResult(iz).resf(43) = ex / rey
        Next

    End Sub

    ''' <summary>
    ''' Lateral forces on wall columns and beams, top storey first. A column's shear q is length ×
    ''' thickness × the frame's stress ratio / 1000, with moment q × half the storey height at top
    ''' and bottom. The column below records this bottom moment in resf(5). Joint moments are then
    ''' shared among the beams at each column by stiffness. Beam shears are end moments over length,
    ''' and column axial forces gather beam shears down the storeys. shape.moment keeps the largest
    ''' column moment.
    ''' </summary>
    Private Sub calcStress2()
        Dim zone(,) As Integer = Nothing
        Dim num As Integer
        Dim idw As Integer
        Dim ratio As Double
        Dim mx As Double = 0

        For iz = shape.znum - 2 To 0 Step -1
            For ifr = 0 To shape.ynum + shape.xnum - 1
                Dim lh = 0.001 * infoFrame(ifr).height(iz)
                If ifr < shape.ynum Then
                    ratio = listResult(iz).xratio(ifr, 1)
                Else
                    ratio = listResult(iz).yratio(ifr - shape.ynum, 1)
                End If

                num = getAllZone(ifr, iz, zone)
                For n = 1 To num
                    If zone(n, 2) = 2 Then
                        idw = zone(n, 4)
                        Dim q As Double = 0.001 * zone(n, 1) * zone(n, 3) * ratio
                        Dim mm As Double = 0.5 * lh * q
                        listWallCol(idw).resf(2) = q
                        listWallCol(idw).resf(3) = mm
                        listWallCol(idw).resf(4) = mm
                        If mm > mx Then
                            mx = mm
                        End If
                        If iz > 0 Then
                            If listWallCol(idw).dati(8) > 0 Then
                                listWallCol(listWallCol(idw).dati(8)).resf(5) = mm
                            End If
                        End If
                    End If
                Next n
            Next ifr
        Next

        For iz = shape.znum - 2 To 0 Step -1
            For ifr = 0 To shape.xnum + shape.ynum - 1
                num = getAllZone(ifr, iz, zone)
                For n = 1 To num
                    If zone(n, 2) = 2 Then
                        idw = zone(n, 4)
                        ' The joint at a column's top carries the column's own top moment plus the
                        ' bottom moment of the column above. At storey 0, the bottom moment goes
                        ' to the base beams dati(6)/dati(7).
                        momentProvide(listWallCol(idw).dati(4), listWallCol(idw).dati(5), listWallCol(idw).resf(3) + listWallCol(idw).resf(5))
                        If iz = 0 Then
                            momentProvide(listWallCol(idw).dati(6), listWallCol(idw).dati(7), listWallCol(idw).resf(4))
                        End If
                    End If
                Next n
            Next ifr
        Next iz
        For iz = shape.znum - 2 To 0 Step -1
            For ifr = 0 To shape.xnum + shape.ynum - 1
                num = getAllZone(ifr, iz, zone)
                For n = 1 To num
                    If zone(n, 2) = 1 Then
                        idw = zone(n, 5)
                        Dim tlen As Double = 0.001 * listWallBeam(idw).dati(2)
                        ' Beam shear is (left end moment + right end moment) / length, with
                        ' dati(2) converted to metres. The base beam at storey 0 uses the storey
                        ' beam's length.
                        listWallBeam(idw).resf(12) = (listWallBeam(idw).resf(10) + listWallBeam(idw).resf(11)) / tlen
                        If iz = 0 Then
                            idw = zone(n, 6)
                            listWallBeam(idw).resf(12) = (listWallBeam(idw).resf(10) + listWallBeam(idw).resf(11)) / tlen
                        End If
                    End If
                Next n
            Next ifr
        Next iz
        ' Storeys again run top-down, so a column's resf(6) already includes the storeys above
        ' before it is added to the column below.
        For iz = shape.znum - 2 To 0 Step -1
            For ifr = 0 To shape.xnum + shape.ynum - 1
                num = getAllZone(ifr, iz, zone)
                For n = 1 To num
                    If zone(n, 2) = 2 Then
                        idw = zone(n, 4)
                        Dim idb1 As Integer = listWallCol(idw).dati(4)
                        Dim idb2 As Integer = listWallCol(idw).dati(5)
                        Dim sumq As Double = 0
                        ' The left beam's shear adds and the right beam's subtracts; the column
                        ' below also gets this column's total, which holds the storeys above.
                        If idb1 > 0 Then
                            sumq += listWallBeam(idb1).resf(12)
                        End If
                        If idb2 > 0 Then
                            sumq -= listWallBeam(idb2).resf(12)
                        End If
                        listWallCol(idw).resf(6) += sumq
                        If listWallCol(idw).dati(8) > 0 Then
                            listWallCol(listWallCol(idw).dati(8)).resf(6) += listWallCol(idw).resf(6)
                        End If
                    End If
                Next n
            Next ifr
        Next iz
        shape.moment = mx
    End Sub

    ''' <summary>
    ''' Assigns a joint moment to the beams at a column. resf(10) is a beam's moment at its left end
    ''' and resf(11) at its right end. A single beam takes the whole moment; two beams share it by
    ''' stiffness. Example: 10 with stiffnesses 2 and 3 gives 4 and 6. With no beam, the moment is
    ''' not assigned.
    ''' </summary>
    Private Sub momentProvide(ByVal idb1 As Integer, ByVal idb2 As Integer, ByVal moment As Double)
        If idb1 = 0 And idb2 > 0 Then
            listWallBeam(idb2).resf(10) = moment
        ElseIf idb1 > 0 And idb2 = 0 Then
            listWallBeam(idb1).resf(11) = moment
        ElseIf idb1 > 0 And idb2 > 0 Then
            Dim d1 As Double = stiffBeam(idb1)
            Dim d2 As Double = stiffBeam(idb2)
            listWallBeam(idb1).resf(11) = moment * d1 / (d1 + d2)
            listWallBeam(idb2).resf(10) = moment * d2 / (d1 + d2)
        End If
    End Sub

    ''' <summary>
    ''' Stiffness is b·d³ / 12 / l, with sizes in mm scaled by 0.1. Example: 120, 300 and 2730 give
    ''' 12 × 27000 / 12 / 273 ≈ 98.9.
    ''' </summary>
    Private Function stiffBeam(ByVal id As Integer) As Double
        Dim b As Double = 0.1 * listWallBeam(id).dati(0)
        Dim d As Double = 0.1 * listWallBeam(id).dati(1)
        Dim l As Double = 0.1 * listWallBeam(id).dati(2)
        Return b * d * d * d / 12 / l
    End Function

End Class
