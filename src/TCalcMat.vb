''' <summary>
''' Checks wall beams (listWallBeam), wall columns (listWallCol) and cantilevers (listCantiBeam),
''' and saves one binary result file for each kind. doCalc clears the old files, then runs calcBeam,
''' calcWall and, when any cantilevers exist, calcCantiBeam. Each calc routine packs a source row
''' and its type and shape data into datf/dati. It runs the matching mat routine to get ratios in
''' resf and failure counts in info, reports failures through initInfoList, writes key ratios back
''' to the row and copies everything into a result array. A make…Group routine then sets output to
''' mark the members to report, and a write routine saves the array.
''' </summary>
Public Class TCalcMat

    ''' <summary>
    ''' Table indexed by bar size index; every caller multiplies an entry by a bar count to get a
    ''' total area, e.g. 3 bars at index 3 give 3 × 287 = 861.
    ''' </summary>
    Private barAt() As Double = {71, 127, 199, 287, 387, 507, 642, 794, 957, 1140, 1340}
    ''' <summary>
    ''' listWallMat also uses the OneBeamMat layout; only the array lengths set by initWallMat
    ''' differ from those set by initBeamMat.
    ''' </summary>
    Private listBeamMat() As OneBeamMat
    Private listWallMat() As OneBeamMat
    Private listCantiBeamMat() As OneCantiBeamMat

    ''' <summary>
    ''' One stored member: the inputs passed to its check, the resf results, the info counts, a
    ''' title for reports, and output, which the grouping routines raise above zero for members that
    ''' should be reported.
    ''' </summary>
    Private Structure OneBeamMat
        Dim title As String
        Dim datf() As Double   '属性データ(実数型)
        Dim dati() As Integer  '属性データ(整数型)
        Dim resf() As Double   '計算結果(実数型)
        Dim info() As Integer  'エラー情報
        Dim output As Integer  '結果報告出力対象
    End Structure
    Private Structure OneCantiBeamMat
        Dim title As String
        Dim datf() As Double   '属性データ(実数型)
        Dim dati() As Integer  '属性データ(整数型)
        Dim resf() As Double   '計算結果(実数型)
        Dim info() As Integer  'エラー情報
        Dim output As Integer  '結果報告出力対象
    End Structure
    Private Structure OneWallMat
        Dim title As String
        Dim datf() As Double   '属性データ(実数型)
        Dim dati() As Integer  '属性データ(整数型)
        Dim resf() As Double   '計算結果(実数型)
        Dim info() As Integer  'エラー情報
        Dim output As Integer  '結果報告出力対象
    End Structure
    ''' <summary>
    ''' Working record for grouping: id, nz and xy are the keys, datf holds the group's largest
    ''' value per measure and dati the result row index that holds it, or -1 while unset.
    ''' </summary>
    Private Structure OneMembGroup
        Dim id As Integer
        Dim nz As Integer
        Dim xy As Integer
        Dim datf() As Double
        Dim dati() As Integer
    End Structure
    ''' <summary>
    ''' Holds the six listWall dati values 9 to 14 that form one distinct combination in
    ''' makeWallGroup.
    ''' </summary>
    Private Structure OneWallBar
        Dim dati() As Integer
    End Structure

    ''' <summary>
    ''' Old output files are deleted first, so a file left afterward was written by this run; each
    ''' write routine runs only when at least one member was checked.
    ''' </summary>
    Public Sub doCalc()
        If IO.File.Exists(pathBeam) Then
            IO.File.Delete(pathBeam)
        End If
        If IO.File.Exists(pathWall) Then
            IO.File.Delete(pathWall)
        End If
        If IO.File.Exists(pathCantiBeam) Then
            IO.File.Delete(pathCantiBeam)
        End If

        calcBeam()
        calcWall()

        ' Row 0 is never processed, so Count > 1 means at least one cantilever exists.
        If listCantiBeam.Count > 1 Then
            calcCantiBeam()
        End If
    End Sub

    ''' <summary>
    ''' For each wall beam row, packs the loads of three sections (datf 11–15, 16–20, 21–25) and the
    ''' beam type's bars into datf/dati, checks them with matOneBeam, reports each failed check,
    ''' stores the row in listBeamMat and copies the main ratios back to listWallBeam.
    ''' </summary>
    Private Sub calcBeam()
        Dim datf(30) As Double
        Dim dati(18) As Integer
        Dim resf(54) As Double
        Dim info(6) As Integer
        Dim i, sizeSD345, m As Integer
        Dim nostb As Integer
        Dim err0 As String

        'すべての壁梁について曲げやせん断に対する検討を行いデータファイルへ保存
        sizeSD345 = shape.dati(8) + 1   'smallest listBeam size index taking SD345
        ' m counts checked members; grouping and writing are skipped while it stays 0.
        m = 0
        For i = 1 To listWallBeam.Count - 1
            ' datf and dati are reused for every beam, and entries not set below (datf(10),
            ' datf(17)–datf(19)) must read 0, so both arrays are cleared on each pass.
            For j = 0 To datf.Count - 1
                datf(j) = 0
            Next
            For j = 0 To dati.Count - 1
                dati(j) = 0
            Next
            datf(0) = listWallBeam(i).dati(0)
            datf(1) = listWallBeam(i).dati(1)
            datf(2) = shape.dati(7)
            ' The 40 or 50 reaches barDt as dt_s and is added into the bar depth; the choice
            ' depends on whether listWallBeam dati(10) is positive.
            datf(3) = If(listWallBeam(i).dati(10) > 0, 40, 50)
            ' beamDesign multiplies datf(15), datf(20) and datf(25) by this 2 to form each
            ' section's short-term shear, e.g. long shear 40 with datf(15) = 10 gives 40 + 2 × 10
            ' = 60.
            datf(4) = 2
            datf(5) = listWallBeam(i).dati(2)
            nostb = listWallBeam(i).dati(3)
            ' Beams whose listBeam dati(2) is below sizeSD345 take the 195/295 pair and the rest
            ' take 215/345. calcCantiBeam applies the same split.
            If listBeam(nostb).dati(2) < sizeSD345 Then
                datf(6) = 195
                datf(7) = 295
            Else
                datf(6) = 215
                datf(7) = 345
            End If
            datf(8) = 195
            datf(9) = 295
            datf(11) = listWallBeam(i).resf(5)
            datf(12) = listWallBeam(i).resf(10)
            ' datf(13), the shear that beamDesign adds to section 0's short-term moment, is
            ' resf(10) less 0.001 × dati(6) × resf(12); e.g. 50 − 0.001 × 500 × 20 = 40. datf(23)
            ' is formed the same way for section 2.
            datf(13) = listWallBeam(i).resf(10) - 0.001 * listWallBeam(i).dati(6) * listWallBeam(i).resf(12)
            datf(14) = listWallBeam(i).resf(8)
            datf(15) = listWallBeam(i).resf(12)
            datf(16) = listWallBeam(i).resf(7)
            datf(20) = listWallBeam(i).resf(12)
            datf(21) = listWallBeam(i).resf(6)
            datf(22) = listWallBeam(i).resf(11)
            datf(23) = listWallBeam(i).resf(11) - 0.001 * listWallBeam(i).dati(7) * listWallBeam(i).resf(12)
            datf(24) = listWallBeam(i).resf(9)
            datf(25) = listWallBeam(i).resf(12)
            ' dati(0) is the main bar size index shifted by one, used with barAt and barDt;
            ' dati(1)–dati(3) feed the shear bar ratio pw = dati(2) × barAt(dati(1)) / (datf(0) ×
            ' dati(3)).
            dati(0) = listBeam(nostb).dati(2) + 1
            dati(1) = listBeam(nostb).dati(15)
            dati(2) = listBeam(nostb).dati(16)
            dati(3) = listBeam(nostb).dati(17)
            ' Twelve bar counts, four per section: for section i, matOneBeam reads the pair (4+4i,
            ' 5+4i) or the pair (6+4i, 7+4i), depending on the ud value from beamDesign.
            For ii = 0 To 11
                dati(4 + ii) = listBeam(nostb).dati(3 + ii)
            Next
            ' Only when listWallBeam dati(13) is positive are the five extra demands loaded and
            ' dati(16) set; that flag enables the extra checks at the end of matOneBeam and the
            ' write-back to resf(32)–resf(35). Note that resf(29) goes to datf(27) and resf(28)
            ' goes to datf(28).
            If listWallBeam(i).dati(13) > 0 Then
                dati(16) = 1
                datf(26) = listWallBeam(i).resf(27)
                datf(27) = listWallBeam(i).resf(29)
                datf(28) = listWallBeam(i).resf(28)
                datf(29) = listWallBeam(i).resf(30)
                datf(30) = listWallBeam(i).resf(31)
            End If
            ' dati(17) and dati(18) are the keys that makeBeamGroup groups by.
            dati(17) = listWallBeam(i).dati(3)
            dati(18) = listWallBeam(i).dati(10)

            'パーツ別検討
            matOneBeam(datf, dati, resf, info)
            ' Each info(ii) above 0 adds one report entry, so one beam can add up to six; the
            ' location passed is listWallBeam dati(10)–dati(12).
            If info(0) > 0 Then
                For ii = 1 To 6
                    If info(ii) > 0 Then
                        Select Case ii
                            Case 1
                                err0 = "壁梁の長期曲げ耐力が不足しています"
                            Case 2
                                err0 = "壁梁の短期曲げ耐力が不足しています"
                            Case 3
                                err0 = "壁梁の長期せん断耐力が不足しています"
                            Case 4
                                err0 = "壁梁の短期せん断耐力が不足しています"
                            Case 5
                                err0 = "壁梁のせん断補強筋比が0.2%を下回ります"
                            Case Else
                                err0 = "壁梁の長期たわみ量がスパンの1/250を上回ります"
                        End Select
                        numInfo += 1 : initInfoList(numInfo, err0, 2, listWallBeam(i).dati(10), listWallBeam(i).dati(11), listWallBeam(i).dati(12))
                    End If
                Next
            End If

            '梁材料の初期化
            err0 = "識別番号" & i & " : " & listBeam(listWallBeam(i).dati(3)).name
            err0 += placeName(listWallBeam(i).dati(10), listWallBeam(i).dati(11), listWallBeam(i).dati(12))
            ' The result index is i - 1 because source rows start at 1; initBeamMat copies the
            ' arrays, so the next pass can overwrite them.
            initBeamMat(i - 1, err0, datf, dati, resf, info)

            ' resf offsets step by 16 per section, so resf(37) = 5 + 32 is section 2's long-term
            ' bending ratio; the shear ratios written back are the larger of sections 0 and 2.
            listWallBeam(i).resf(13) = resf(5)
            listWallBeam(i).resf(14) = resf(37)
            listWallBeam(i).resf(15) = resf(21)
            listWallBeam(i).resf(16) = Math.Max(resf(12), resf(44))
            listWallBeam(i).resf(17) = resf(6)
            listWallBeam(i).resf(18) = resf(38)
            listWallBeam(i).resf(20) = Math.Max(resf(13), resf(45))
            If dati(16) > 0 Then
                listWallBeam(i).resf(32) = resf(50)
                listWallBeam(i).resf(33) = resf(52)
                listWallBeam(i).resf(34) = resf(51)
                listWallBeam(i).resf(35) = Math.Max(resf(53), resf(54))
            End If
            m += 1
        Next

        '梁部材のグループ化
        If m > 0 Then
            ' makeBeamGroup must run before writeBeamMat because it sets the output fields that
            ' get saved.
            makeBeamGroup()
            writeBeamMat()
        End If
    End Sub

    ''' <summary>
    ''' Same flow for wall columns: each listWallCol row is checked with its listWall type data and
    ''' the storey minimums set below.
    ''' </summary>
    Private Sub calcWall()

        Dim no(shape.znum, 1) As Integer    'minimum end bars per storey: (count, bar size index)
        Dim fel(shape.znum) As Double       'minimum bar ratio (%) per storey

        ' Storey-count tables: with znum 4, storey 0 gets (2, 2) and 0.25 and storey 2 gets (2, 1)
        ' and 0.15; other znum values leave every entry 0, so the pt and end-bar minimum checks
        ' then compare against 0.
        Select Case shape.znum
            Case 2
                no(0, 0) = 1
                no(0, 1) = 1
                fel(0) = 0.15
            Case 3
                no(1, 0) = 2 : no(1, 1) = 1 : fel(1) = 0.15
                no(0, 0) = 2 : no(0, 1) = 1 : fel(0) = 0.2
            Case 4
                no(2, 0) = 2 : no(2, 1) = 1 : fel(2) = 0.15
                no(1, 0) = 2 : no(1, 1) = 1 : fel(1) = 0.2
                no(0, 0) = 2 : no(0, 1) = 2 : fel(0) = 0.25
            Case Else
        End Select
        ' A basement changes the ratios: with znum 4 they become 0.25, 0.2 and 0.15 by storey,
        ' while with znum 3 the inner branch overrides the 0.25, so fel(0) ends as 0.15.
        If shape.basement > 0 Then
            fel(0) = 0.25
            If shape.znum = 3 Then
                fel(0) = 0.15
            Else
                fel(1) = 0.2
                fel(2) = 0.15
            End If
        End If
        Dim datf(10) As Double
        Dim dati(10) As Integer
        Dim resf(25) As Double
        Dim info(6) As Integer
        ' fac has znum+1 entries, but only 0 to znum-1 are filled, so fac(znum) stays 0; e.g.
        ' stdBeam 600 gives 0.001 × 600 / 2 = 0.3.
        Dim fac(shape.znum) As Double
        Dim i, sizeSD345, m As Integer
        For i = 0 To shape.znum - 1
            fac(i) = 0.001 * shape.stdBeam(i) / 2
        Next
        Dim jkm, nowl As Integer
        Dim err0 As String
        Dim mti0, mci0 As Double

        'すべての壁柱についてパーツを計算してデータファイルへ保存
        sizeSD345 = shape.dati(8) + 1   'smallest listWall size index taking SD345
        m = 0
        For i = 1 To listWallCol.Count - 1
            For j = 0 To datf.Count - 1
                datf(j) = 0
            Next
            For j = 0 To dati.Count - 1
                dati(j) = 0
            Next
            ' jkm is the storey index used for fel, no and fac; nowl is the listWall type row.
            jkm = listWallCol(i).dati(11)
            nowl = listWallCol(i).dati(3)
            datf(0) = listWallCol(i).dati(0)
            datf(2) = shape.dati(7)
            datf(1) = listWallCol(i).dati(1)   'l   壁の長さ
            datf(3) = listWallCol(i).resf(0)   'N   軸力
            datf(4) = listWallCol(i).resf(6)   'Ne  変動軸力
            datf(5) = listWallCol(i).resf(2)   'Q   せん断力
            datf(6) = listWallCol(i).resf(3)   'M   上端の曲げモーメント
            datf(7) = listWallCol(i).resf(4)   'M   下端の曲げモーメント
            ' When shape.dati(10) is set, each end moment is reduced by Q × fac, e.g. Q 100 with
            ' fac 0.3 takes 30 off; on the top storey the upper end uses fac(znum) = 0 and is
            ' unchanged.
            If shape.dati(10) > 0 Then
                datf(6) = datf(6) - datf(5) * fac(jkm + 1)
                datf(7) = datf(7) - datf(5) * fac(jkm)
            End If
            datf(8) = 2
            ' ft is chosen from listWall dati(14) against the same size threshold as the beams:
            ' 295 below it, 345 at or above it.
            datf(9) = If(listWall(nowl).dati(14) < sizeSD345, 295, 345)
            datf(10) = fel(jkm)
            dati(0) = listWall(nowl).dati(11)
            dati(1) = listWall(nowl).dati(12)
            ' dati(0)–dati(2) feed pt in matOneWall as 100 × dati(2) × barAt(dati(0)) / (datf(0) ×
            ' dati(1)); dati(4)/dati(5) and dati(6)/dati(7) give the provided and minimum end bar
            ' areas compared there.
            dati(2) = listWall(nowl).dati(10) + 1
            dati(4) = listWall(nowl).dati(13)
            dati(5) = listWall(nowl).dati(14) + 1
            dati(6) = no(jkm, 0)  '下の階の　左柱の配筋量
            dati(7) = no(jkm, 1)  '下の階の　中柱の配筋量
            dati(8) = listWallCol(i).dati(3)
            dati(9) = listWallCol(i).dati(11)
            ' dati(8)–dati(10) are the keys for makeWallGroup: wall type row, storey, and whether
            ' listWallCol dati(12) reaches shape.ynum.
            dati(10) = If(listWallCol(i).dati(12) >= shape.ynum, 1, 0)

            '壁柱の各パーツの検討を行う
            matOneWall(datf, dati, resf, info)
            If info(0) > 0 Then
                ' matOneWall sets only info(1)–info(5), so a wall adds at most five report
                ' entries.
                For ii = 1 To 5
                    If info(ii) > 0 Then
                        Select Case ii
                            Case 1
                                err0 = "耐力壁の曲げ耐力が不足しています"
                            Case 2
                                err0 = "耐力壁のせん断耐力が不足しています"
                            Case 3
                                err0 = "耐力壁の軸力が制限値を超えています"
                            Case 4
                                err0 = "耐力壁のせん断補強筋比が規定値を下回ります"
                            Case Else
                                err0 = "耐力壁の曲げ補強筋量が規定値を下回ります"
                        End Select
                        numInfo += 1 : initInfoList(numInfo, err0, 2, listWallCol(i).dati(11), listWallCol(i).dati(12), listWallCol(i).dati(13))
                    End If
                Next
            End If

            '壁柱材料の初期化
            err0 = "識別番号" & i & " : " & listWall(listWallCol(i).dati(3)).name
            err0 += placeName(listWallCol(i).dati(11), listWallCol(i).dati(12), listWallCol(i).dati(13))
            initWallMat(i - 1, err0, datf, dati, resf, info)

            ' resf(7) of the column takes the worst bending ratio over both ends and both axial
            ' cases (N+Ne, N−Ne); resf(8) takes the shear ratio.
            mti0 = Math.Max(resf(13), resf(14))
            mci0 = Math.Max(resf(21), resf(22))
            listWallCol(i).resf(7) = Math.Max(mti0, mci0)
            listWallCol(i).resf(8) = resf(5)
            m += 1
        Next
        If m > 0 Then
            makeWallGroup()
            writeWallMat()
        End If
    End Sub

    ''' <summary>
    ''' Groups wall beam results by (dati(17), dati(18)) over five measures: long bending of
    ''' sections 0/2, section 1 bending, short bending, long shear and short shear. For each measure
    ''' it remembers which member has the largest value; those members and all members with errors
    ''' get a positive output.
    ''' </summary>
    Private Sub makeBeamGroup()
        'パーツのグループ化を行いグループの代表となるパーツのデータをファイルに保存
        Dim nump As Integer = -1
        Dim listGroup() As OneMembGroup = Nothing

        For i = 0 To listBeamMat.Count - 1
            Dim ii As Integer = -1
            ' Linear search over the groups found so far; nump is the last group index and stays
            ' -1 while none exist, so the first member skips the loop.
            For j = 0 To nump
                If listGroup(j).id = listBeamMat(i).dati(17) And _
                                        listGroup(j).nz = listBeamMat(i).dati(18) Then
                    ii = j
                    Exit For
                End If
            Next
            Dim datf(4) As Double
            datf(0) = Math.Max(listBeamMat(i).resf(5), listBeamMat(i).resf(37))
            datf(1) = listBeamMat(i).resf(21)
            datf(2) = Math.Max(listBeamMat(i).resf(6), listBeamMat(i).resf(38))
            datf(3) = Math.Max(listBeamMat(i).resf(12), listBeamMat(i).resf(44))
            datf(4) = Math.Max(listBeamMat(i).resf(13), listBeamMat(i).resf(45))
            If ii < 0 Then
                ii = nump + 1
                initMembGroup(ii, listGroup)
                listGroup(ii).id = listBeamMat(i).dati(17)
                listGroup(ii).nz = listBeamMat(i).dati(18)
                For j = 0 To 4
                    listGroup(ii).datf(j) = datf(j)
                    listGroup(ii).dati(j) = i
                Next
                nump += 1
            Else
                For j = 0 To 4
                    ' A member replaces the holder only when it exceeds it by more than 0.01, so
                    ' near ties keep the earlier member: against a holder at 0.80, a newcomer at
                    ' 0.805 is ignored and one at 0.82 takes over.
                    If datf(j) > listGroup(ii).datf(j) + 0.01 Then
                        listGroup(ii).datf(j) = datf(j)   '値が大きい場合のみ更新
                        listGroup(ii).dati(j) = i         '値が大きい場合のみ更新
                    End If
                Next
            End If
            ' output works as a count: +1 for any failed check and +1 for each measure the member
            ' holds, so a beam can reach 6 here.
            If listBeamMat(i).info(0) > 0 Then listBeamMat(i).output += 1
        Next
        For i = 0 To nump
            For j = 0 To 4
                ' A measure whose largest value is 0.01 or less marks no member; dati is -1 only
                ' for slots that were never filled.
                If listGroup(i).datf(j) > 0.01 And listGroup(i).dati(j) > -1 Then
                    listBeamMat(listGroup(i).dati(j)).output += 1
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Same grouping for cantilevers, keyed on dati(9) and dati(10), with two measures: the bending
    ''' ratio resf(3) and the shear ratio resf(6).
    ''' </summary>
    Private Sub makeCantiBeamGroup()
        'パーツのグループ化を行いグループの代表となるパーツのデータをファイルに保存
        Dim nump As Integer = -1
        Dim listGroup() As OneMembGroup = Nothing

        For i = 0 To listCantiBeamMat.Count - 1
            Dim ii As Integer = -1
            For j = 0 To nump
                If listGroup(j).id = listCantiBeamMat(i).dati(9) And _
                                        listGroup(j).nz = listCantiBeamMat(i).dati(10) Then
                    ii = j
                    Exit For
                End If
            Next
            Dim datf(1) As Double
            datf(0) = listCantiBeamMat(i).resf(3)
            datf(1) = listCantiBeamMat(i).resf(6)
            If ii < 0 Then
                ii = nump + 1
                initMembGroup(ii, listGroup)
                listGroup(ii).id = listCantiBeamMat(i).dati(9)
                listGroup(ii).nz = listCantiBeamMat(i).dati(10)
                For j = 0 To 1
                    listGroup(ii).datf(j) = datf(j)
                    listGroup(ii).dati(j) = i
                Next
                nump += 1
            Else
                For j = 0 To 1
                    If datf(j) > listGroup(ii).datf(j) + 0.01 Then
                        listGroup(ii).datf(j) = datf(j)   '値が大きい場合のみ更新
                        listGroup(ii).dati(j) = i         '値が大きい場合のみ更新
                    End If
                Next
            End If
            If listCantiBeamMat(i).info(0) > 0 Then listCantiBeamMat(i).output += 1
        Next
        For i = 0 To nump
            ' Slots 2 to 4 are never filled and keep dati -1 from initMembGroup, so only the two
            ' measures can mark a member.
            For j = 0 To 4
                If listGroup(i).datf(j) > 0.01 And listGroup(i).dati(j) > -1 Then
                    listCantiBeamMat(listGroup(i).dati(j)).output += 1
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Groups wall results in two stages: first each listWall type row is mapped to a number for
    ''' its distinct six-value bar combination, then results are grouped by that number, the storey
    ''' and the top flag.
    ''' </summary>
    Private Sub makeWallGroup()
        Dim listBar() As OneWallBar = Nothing

        'すべての壁柱の壁柱筋、横筋の組み合わせのリストアップ
        Dim idBarSet(listWall.Count - 1) As Object
        initWallBar(0, listBar)
        Dim barCount As Integer = 0
        For i As Integer = 1 To listWall.Count - 1

            Dim idFound As Integer = -1
            ' barCount is both the last used listBar slot and the number of combinations; a type
            ' matches an existing combination only when all six values are equal, otherwise it
            ' gets a new slot.
            For j As Integer = 1 To barCount
                Dim numSame As Integer = 0
                For k As Integer = 0 To 5
                    If listBar(j).dati(k) = listWall(i).dati(9 + k) Then numSame += 1
                Next
                If numSame = 6 Then
                    idFound = j
                    Exit For
                End If
            Next
            If idFound < 0 Then
                barCount += 1 : initWallBar(barCount, listBar)
                For k As Integer = 0 To 5
                    listBar(barCount).dati(k) = listWall(i).dati(9 + k)
                Next
                idBarSet(i) = barCount
            Else
                idBarSet(i) = idFound
            End If
        Next

        'パーツのグループ化を行いグループの代表となるパーツのデータをファイルに保存
        Dim nump As Integer = -1
        Dim listGroup() As OneMembGroup = Nothing

        For i = 0 To listWallMat.Count - 1
            Dim ii As Integer = -1
            For j = 0 To nump
                ' idBarSet turns the wall type row in dati(8) into its combination number, so
                ' types that differ only outside dati(9)–dati(14) share a group.
                If listGroup(j).id = idBarSet(listWallMat(i).dati(8)) And _
                                       listGroup(j).nz = listWallMat(i).dati(9) And _
                                       listGroup(j).xy = listWallMat(i).dati(10) Then
                    ii = j
                    Exit For
                End If
            Next
            Dim datf(4) As Double
            ' datf(0) is the worst bending ratio over both ends and both axial cases, datf(1) the
            ' larger of resf(15) and resf(23), and datf(2) the shear ratio.
            Dim mt As Double = Math.Max(listWallMat(i).resf(13), listWallMat(i).resf(14))
            Dim mc As Double = Math.Max(listWallMat(i).resf(21), listWallMat(i).resf(22))
            datf(0) = Math.Max(mt, mc)
            datf(1) = Math.Max(listWallMat(i).resf(15), listWallMat(i).resf(23))
            datf(2) = listWallMat(i).resf(5)
            datf(3) = listWallMat(i).datf(1)      '壁厚
            ' Groups keep the largest value per slot, so storing 100000 − datf(1) makes slot 4
            ' pick the member with the smallest datf(1): 100000 − 900 = 99100 beats 100000 − 1200
            ' = 98800, while slot 3 picks the largest.
            datf(4) = 100000 - listWallMat(i).datf(1)  '壁厚
            If ii < 0 Then
                ii = nump + 1
                initMembGroup(ii, listGroup)
                listGroup(ii).id = idBarSet(listWallMat(i).dati(8))
                listGroup(ii).nz = listWallMat(i).dati(9)
                listGroup(ii).xy = listWallMat(i).dati(10)
                For j = 0 To 4
                    listGroup(ii).datf(j) = datf(j)
                    listGroup(ii).dati(j) = i
                Next
                nump += 1
            Else
                For j = 0 To 4
                    If datf(j) > listGroup(ii).datf(j) + 0.01 Then
                        listGroup(ii).datf(j) = datf(j)   '値が大きい場合のみ更新
                        listGroup(ii).dati(j) = i         '値が大きい場合のみ更新
                    End If
                Next
            End If
            If listWallMat(i).info(0) > 0 Then listWallMat(i).output += 1
        Next
        For i = 0 To nump
            For j = 0 To 4
                If listGroup(i).datf(j) > 0.01 And listGroup(i).dati(j) > -1 Then
                    listWallMat(listGroup(i).dati(j)).output += 1
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Grows listBeamMat to index+1 rows and stores copies of the four arrays in freshly allocated
    ''' storage, so later changes to the caller's reused arrays do not reach the stored row.
    ''' </summary>
    Private Sub initBeamMat(index As Integer, title As String, datf() As Double, dati() As Integer, resf() As Double, info() As Integer)
        ' ReDim Preserve sets the length to index+1; calcBeam calls this with 0, 1, 2 …, so the
        ' array ends at the last member checked.
        ReDim Preserve listBeamMat(index)
        ReDim listBeamMat(index).datf(30)
        ReDim listBeamMat(index).dati(18)
        ReDim listBeamMat(index).resf(54)
        ReDim listBeamMat(index).info(6)
        listBeamMat(index).title = title
        For i = 0 To datf.Count - 1
            listBeamMat(index).datf(i) = datf(i)
        Next
        For i = 0 To dati.Count - 1
            listBeamMat(index).dati(i) = dati(i)
        Next
        For i = 0 To resf.Count - 1
            listBeamMat(index).resf(i) = resf(i)
        Next
        For i = 0 To info.Count - 1
            listBeamMat(index).info(i) = info(i)
        Next
    End Sub

    ''' <summary>
    ''' Same copy for wall results; the lengths 11, 11, 26 and 7 match the arrays that calcWall
    ''' passes in.
    ''' </summary>
    Private Sub initWallMat(index As Integer, title As String, datf() As Double, dati() As Integer, resf() As Double, info() As Integer)
        ReDim Preserve listWallMat(index)
        ReDim listWallMat(index).datf(10)
        ReDim listWallMat(index).dati(10)
        ReDim listWallMat(index).resf(25)
        ReDim listWallMat(index).info(6)
        listWallMat(index).title = title
        For i = 0 To datf.Count - 1
            listWallMat(index).datf(i) = datf(i)
        Next
        For i = 0 To dati.Count - 1
            listWallMat(index).dati(i) = dati(i)
        Next
        For i = 0 To resf.Count - 1
            listWallMat(index).resf(i) = resf(i)
        Next
        For i = 0 To info.Count - 1
            listWallMat(index).info(i) = info(i)
        Next
    End Sub

    ''' <summary>
    ''' Same copy for cantilever results; the lengths 16, 11, 14 and 5 match the arrays that
    ''' calcCantiBeam passes in.
    ''' </summary>
    Private Sub initCantiBeamMat(index As Integer, title As String, datf() As Double, dati() As Integer, resf() As Double, info() As Integer)
        ReDim Preserve listCantiBeamMat(index)
        ReDim listCantiBeamMat(index).datf(15)
        ReDim listCantiBeamMat(index).dati(10)
        ReDim listCantiBeamMat(index).resf(13)
        ReDim listCantiBeamMat(index).info(4)
        listCantiBeamMat(index).title = title
        For i = 0 To datf.Count - 1
            listCantiBeamMat(index).datf(i) = datf(i)
        Next
        For i = 0 To dati.Count - 1
            listCantiBeamMat(index).dati(i) = dati(i)
        Next
        For i = 0 To resf.Count - 1
            listCantiBeamMat(index).resf(i) = resf(i)
        Next
        For i = 0 To info.Count - 1
            listCantiBeamMat(index).info(i) = info(i)
        Next
    End Sub

    ''' <summary>
    ''' Adds a group slot at index; nz and all eight dati entries start at -1, which the grouping
    ''' routines treat as unset, although at most five slots are used.
    ''' </summary>
    Private Sub initMembGroup(index As Integer, ByRef listGroup() As OneMembGroup)
        ReDim Preserve listGroup(index)
        ReDim listGroup(index).datf(7)
        ReDim listGroup(index).dati(7)
        listGroup(index).nz = -1
        For i = 0 To 7
            listGroup(index).dati(i) = -1
        Next
    End Sub

    ''' <summary>
    ''' Grows listWallBar to index+1 and allocates its six values; makeWallGroup calls this with 0
    ''' first, so slot 0 is never compared.
    ''' </summary>
    Private Sub initWallBar(index As Integer, ByRef listWallBar() As OneWallBar)
        ReDim Preserve listWallBar(index)
        ReDim listWallBar(index).dati(5)
    End Sub

    ''' <summary>
    ''' Checks one wall beam at three sections, each with a 16-slot block of resf: 0 dt, 1/2
    ''' long/short moment, 3/4 bending capacities, 5/6 bending ratios, 8/9 shear, 10/11 allowable
    ''' shear, 12/13 shear ratios. resf(7) holds the shear bar ratio, 48/49 the deflection result
    ''' and 50–54 the extra checks.
    ''' </summary>
    Private Sub matOneBeam(datf() As Double, dati() As Integer, ByRef resf() As Double, ByRef info() As Integer)

        Dim ud(2) As Integer
        Dim dtSide, barSum As Double
        Dim pwt, iGlv, eGlv, delta_w, delta_p As Double

        '結果出力領域の初期化
        For i = 0 To resf.Count - 1
            resf(i) = 0
        Next
        For i = 0 To info.Count - 1
            info(i) = 0
        Next

        '長期曲げ、短期曲げ、長期せん断
        beamDesign(datf, resf, ud)

        '曲げ補強筋量の検討と必要補強筋量の算定
        For i = 0 To 2

            '曲げ補強筋の総断面積barのdt(距離)の計算
            If ud(i) = 0 Then '上端筋か下端筋の選定
                dtSide = barDt(dati(0), dati(1), dati(4 + 4 * i), dati(5 + 4 * i), datf(3))
                barSum = barAt(dati(0)) * (dati(4 + 4 * i) + dati(5 + 4 * i))
            Else
                dtSide = barDt(dati(0), dati(1), dati(6 + 4 * i), dati(7 + 4 * i), datf(3))
                barSum = barAt(dati(0)) * (dati(6 + 4 * i) + dati(7 + 4 * i))
            End If

            '計算結果領域へ保存
            For j = 0 To 1
                ' Capacity = 0.875 × area × f × (d − dt) × 1e-6, with j = 0 using datf(6) and j =
                ' 1 using datf(7); e.g. area 861, f 195, d 600, dt 60 give about 79.3.
                resf(3 + j + 16 * i) = 0.875 * barSum * datf(6 + j) * (datf(1) - dtSide)
                resf(3 + j + 16 * i) *= 0.000001    'mm3(N・mm)→k(N・mｍ)変換
                ' A demand/capacity ratio above 1 adds to info(1) for long-term or info(2) for
                ' short-term bending, once per section.
                resf(5 + j + 16 * i) = resf(1 + j + 16 * i) / resf(3 + j + 16 * i)
                If resf(5 + j + 16 * i) > 1 Then
                    info(1 + j) += 1 'エラーカウント
                End If
            Next
            resf(16 * i) = dtSide '引抜耐力式参照用
        Next

        'せん断設計
        Dim alp(1), pw As Double
        ' alp(0) = min(fc/30, 0.49 + 0.01 fc); fc 24 gives min(0.8, 0.73) = 0.73, and alp(1) =
        ' 1.095.
        alp(0) = Math.Min(datf(2) / 30, 0.49 + 0.01 * datf(2))
        alp(1) = 1.5 * alp(0)
        ' E.g. 2 bars of barAt(0) = 71 with b 200 and dati(3) 200 give 142 / 40000 = 0.00355,
        ' stored below as 0.355.
        pw = dati(2) * barAt(dati(1)) / (datf(0) * dati(3))
        If pw < 0.002 Then
            info(5) += 1   '梁のせん断補強筋比が0.2%未満の場合
        End If
        resf(7) = 100 * pw  'せん断補強筋比
        For i = 0 To 2
            For j = 0 To 1
                resf(14 + j + 16 * i) = 1.0       'α(素数はアーチ機構の寄与)
                ' Section 1's short-term shear check is skipped, so resf(27) and resf(29) stay 0.
                If i = 1 And j = 1 Then
                    '短期検討はスキップ
                Else
                    ' Uses resf(16i), the dt from the same section's bending step, with alp(j) and
                    ' datf(8+j) for long-term (j = 0) or short-term (j = 1).
                    resf(10 + j + 16 * i) = beamQa(datf(0), datf(1), resf(16 * i), alp(j), datf(8 + j), 1, pw)
                    resf(12 + j + 16 * i) = resf(8 + j + 16 * i) / resf(10 + j + 16 * i)  'せん断検定比
                    If resf(12 + j + 16 * i) > 1.0 Then
                        info(3 + j) += 1
                    End If
                End If
            Next
        Next

        'たわみ検定
        pwt = 0.5 * (datf(14) + datf(24))   'p(mm)
        resf(49) = 999                  '/δ
        If pwt > 0.1 Then
            '部分集中荷重のたわみへの換算を行う(すべて上から加わるものとする)
            pwt = 1000 * pwt / datf(5)                     'w=P/l
            iGlv = datf(0) * datf(1) * datf(1) * datf(1) / 12  'mm4
            eGlv = 2100 * iGlv     'N・mm2
            ' delta_w is the uniform-load midspan deflection and delta_p the end-moment term from
            ' datf(11) + datf(21); resf(48) = 8 × their difference is stored only when delta_w is
            ' larger.
            delta_w = 5 * pwt * datf(5) * datf(5) * datf(5) * datf(5) / (384 * eGlv)
            delta_p = 1000000 * (datf(11) + datf(21)) * datf(5) * datf(5) / (16 * eGlv)
            If delta_w > delta_p Then
                resf(48) = 8 * (delta_w - delta_p) 'mm
                ' The span/deflection ratio is computed only when the deflection exceeds
                ' span/1000; e.g. span 3000 with deflection 15 gives 200, which is below 250, so
                ' info(6) counts it.
                If resf(48) > 0.001 * datf(5) Then
                    resf(49) = datf(5) / resf(48)
                    If resf(49) < 250 Then info(6) += 1
                End If
            End If
        End If

        '壁元要素の検討
        If dati(16) > 0 Then
            For i = 0 To 2
                If resf(4 + 16 * i) > 0.1 Then
                    resf(50 + i) = datf(26 + i) / resf(4 + 16 * i)
                    If resf(50 + i) > 1 Then
                        info(2) += 1
                    End If
                End If
            Next
            If resf(11) > 0.1 Then
                resf(53) = datf(29) / resf(11)
            End If
            If resf(43) > 0.1 Then
                resf(54) = datf(30) / resf(43)
            End If
            If resf(53) > 1 Or resf(54) > 1 Then
                info(4) += 1
            End If
        End If

        'エラーカウント
        For i = 1 To 6
            info(0) += info(i)
        Next

    End Sub

    ''' <summary>
    ''' For each section i, reads loads at datf(11+5i)…datf(15+5i) and sets ud(i), the long moment
    ''' resf(1+16i), the short moment resf(2+16i) (sections 0 and 2 only), the long shear
    ''' resf(8+16i) and the short shear resf(9+16i).
    ''' </summary>
    Private Sub beamDesign(datf() As Double, ByRef resf() As Double, ByRef ud() As Integer)
        '曲げ補強筋量の検討と必要補強筋量の算定
        For i = 0 To 2
            ud(i) = 0
            Dim mls As Double = datf(11 + 5 * i)
            Dim vl As Double = datf(13 + 5 * i)
            ' A section whose |M| and V are both below 0.1 keeps ud 0 and all zeros, so its ratios
            ' come out 0.
            If Math.Abs(mls) < 0.1 And vl < 0.1 Then Continue For '曲げおよびせん断力負担のない補強筋は無視する
            ' Section 1 switches to the second bar pair for a moment above 0.1; sections 0 and 2
            ' switch for a moment below 0.1.
            If mls > 0.1 And i = 1 Then         '上部補強筋
                ud(i) = 1
            ElseIf mls < 0.1 And i <> 1 Then    '下部補強筋
                ud(i) = 1
            End If
            ' The short-term moment is |M| + V, so M −30 with V 50 gives 80, and so does M 30;
            ' results under 0.1 are set to 0.
            If i <> 1 Then
                If mls > 0.1 Then
                    resf(2 + 16 * i) = mls + vl
                Else
                    resf(2 + 16 * i) = -mls + vl
                End If
                If resf(2 + 16 * i) < 0.1 Then
                    resf(2 + 16 * i) = 0
                End If
            End If
            resf(1 + 16 * i) = Math.Abs(mls)
            resf(8 + 16 * i) = Math.Abs(datf(14 + 5 * i))
            ' Short shear = long shear + datf(4) × datf(15+5i); with datf(4) = 2, a long shear of
            ' 40 and datf(15+5i) = 10 give 60.
            resf(9 + 16 * i) = resf(8 + 16 * i) + datf(4) * datf(15 + 5 * i)
        Next
    End Sub

    ''' <summary>
    ''' Returns the count-weighted average depth of one or two bar layers; kei1 and kei2 index both
    ''' tables and must lie in 0..10.
    ''' </summary>
    Private Function barDt(kei1 As Integer, kei2 As Integer, n1 As Integer, n2 As Integer, dt_s As Double) As Double
        Dim dt4, nd As Double
        Dim barD1() As Integer = {11, 14, 18, 21, 25, 28, 33, 36, 40, 43, 47}
        Dim barD2() As Integer = {10, 13, 16, 19, 22, 25, 29, 32, 35, 38, 41}
        ' E.g. dt_s 40, kei1 2, kei2 0 give 40 + 11 + 9 = 60; with n2 > 0 the second layer sits at
        ' 60 + max(1.5 × 16, 31.25) + 18 = 109.25, and n1 3, n2 2 give (180 + 218.5) / 5 = 79.7.
        dt4 = dt_s + barD1(kei2) + 0.5 * barD1(kei1)
        If n2 > 0 Then
            nd = 1.5 * barD2(kei1)
            If nd < 31.25 Then nd = 31.25
            nd = dt4 + nd + barD1(kei1)
            dt4 = (n1 * dt4 + n2 * nd) / (n1 + n2)
        End If
        barDt = dt4
    End Function


    ''' <summary>
    ''' Result = 0.001 × b × 0.875(d − dt) × (alp × fs + 0.5 × ft × pww); callers pass 1 as alp and
    ''' their own alp value as fs. pww caps pw at 0.012, then subtracts 0.002 and drops results
    ''' below 0.001, so pw 0.015 gives 0.010 and pw 0.0025 gives 0.
    ''' </summary>
    Private Function beamQa(b As Double, d As Double, dt As Double, fs As Double, ft As Double, alp As Double, pw As Double) As Double
        Dim pww As Double = If(pw > 0.012, 0.012, pw)
        pww -= 0.002
        If pww < 0.001 Then pww = 0
        beamQa = 0.001 * b * (d - dt) * 0.875 * (alp * fs + 0.5 * ft * pww)
    End Function

    ''' <summary>
    ''' Checks one wall column: pt against the storey minimum (info 4), shear (info 2), end bar area
    ''' (info 5), axial limit (info 3) and bending for N+Ne and N−Ne (info 1, up to 2).
    ''' </summary>
    Private Sub matOneWall(datf() As Double, dati() As Integer, ByRef resf() As Double, ByRef info() As Integer)
        Dim alp As Double
        Dim dat2() As Double

        For i = 0 To resf.Count - 1
            resf(i) = 0
        Next
        For i = 0 To info.Count - 1
            info(i) = 0
        Next

        alp = Math.Min(datf(2) / 30, 0.49 + 0.01 * datf(2))
        alp = 1.5 * alp        '柱の斜材形成割合
        ' pt is in percent, so it is compared directly with the storey minimum datf(10).
        resf(0) = 100 * dati(2) * barAt(dati(0)) / (datf(0) * dati(1))  'pt算定
        If resf(0) < datf(10) Then info(4) += 1
        ' Demand is datf(8) × Q, i.e. 2Q; capacity is datf(0) × 0.7875 × datf(1) × alp in N, e.g.
        ' 180 × 0.7875 × 1000 × 1.095 ≈ 155,200 N, which becomes 155.2 kN.
        resf(3) = datf(8) * datf(5)                              '必要せん断力
        resf(4) = datf(0) * 0.7875 * datf(1) * alp               '許容せん断力(N)
        resf(4) = resf(4) * 0.001                                      '許容せん断力(kN)
        resf(5) = resf(3) / resf(4)                                    'せん断検定比
        If resf(5) > 1 Then info(2) += 1                      '柱のせん断検定
        ' The provided area must reach 99% of the minimum: with a minimum of 2 × barAt(1) = 254,
        ' anything under 251.46 counts.
        resf(1) = dati(4) * barAt(dati(5))                       'Σat(mm2)
        resf(2) = dati(6) * barAt(dati(7))                       '片側の断面積
        If resf(1) < 0.99 * resf(2) Then info(5) += 1
        resf(6) = datf(6)                                        '必要引き抜き抵抗力(kN)
        resf(7) = datf(7)                                        '必要軸力(kN)

        'コンクリート強度に関する検討
        resf(25) = 0.001 * datf(2) * datf(0) * datf(1) * 0.4
        ' The limit is 0.4 × fc × datf(0) × datf(1) / 1000 kN; if either axial case exceeds it,
        ' info(3) is counted once.
        If resf(25) < datf(3) + datf(4) Or resf(25) < datf(3) - datf(4) Then    '軸力 N+Ne, N-Ne
            info(3) += 1
        End If

        ' This ratio is a fraction, not a percent, and wallMa receives it as pt.
        resf(24) = resf(1) / (datf(0) * datf(1))                     '柱引張側鉄筋比

        resf(8) = datf(3) + datf(4)                                  'N+Ne (kN)
        ' wallMa takes axial force in N, hence × 1000 on the kN value; its dat2(3) is the capacity
        ' moment for both end ratios, and 9.99 is stored when it is 0.1 or less.
        dat2 = wallMa(datf(0), datf(1), datf(2), datf(9), resf(24), 1000 * resf(8))
        resf(9) = dat2(0)
        resf(10) = dat2(1)
        resf(11) = dat2(2)
        resf(12) = dat2(3)
        If dat2(3) > 0.1 Then resf(13) = resf(6) / dat2(3) Else resf(13) = 9.99
        If dat2(3) > 0.1 Then resf(14) = resf(7) / dat2(3) Else resf(14) = 9.99
        ' resf(15) and resf(23) are axial force over the concrete limit; makeWallGroup uses them
        ' as datf(1).
        resf(15) = resf(8) / resf(25)        '曲げ検定
        If resf(13) > 1 Or resf(14) > 1 Then info(1) += 1

        resf(16) = datf(3) - datf(4)                                 'N-Ne (kN)
        dat2 = wallMa(datf(0), datf(1), datf(2), datf(9), resf(24), 1000 * resf(16))
        resf(17) = dat2(0)
        resf(18) = dat2(1)
        resf(19) = dat2(2)
        resf(20) = dat2(3)
        If dat2(3) > 0.1 Then resf(21) = resf(6) / dat2(3) Else resf(21) = 9.99
        If dat2(3) > 0.1 Then resf(22) = resf(7) / dat2(3) Else resf(22) = 9.99
        resf(23) = resf(16) / resf(25)        '曲げ検定
        If resf(21) > 1 Or resf(22) > 1 Then info(1) += 1

        For i = 1 To 5
            info(0) += info(i)
        Next
    End Sub

    ''' <summary>
    ''' Returns {mcu, mtu, mu, mr}, where mu is the smaller of the first two floored at 0; e.g. ns
    ''' 0, pt 0.005, fc 24, ft 295 give mcu ≈ 3.2, mtu 1.18, mu 1.18, and with t 180, l 1000, mr =
    ''' 212.4.
    ''' </summary>
    Private Function wallMa(t As Double, l As Double, fc As Double, ft As Double, pt As Double, ns As Double) As Double()
        Dim kn(3) As Double
        Dim v1, v2, mcu, mtu, mu, mr As Double

        'コンクリートが負担する曲げモーメントの計算
        v1 = 1 - 1.2 * ns / (t * l * fc)
        v2 = 1 + 1.2 * ns / (t * l * fc)
        mcu = (13.3303 * v1 * pt + 0.0667 * v2) * fc
        mtu = (0.8 * pt + 0.37 * ns / (t * l * ft)) * ft
        mu = Math.Min(mcu, mtu)
        If mu < 0 Then mu = 0
        mr = mu * t * l * l / 1000000
        kn(0) = mcu
        kn(1) = mtu
        kn(2) = mu
        kn(3) = mr
        wallMa = kn
    End Function

    ''' <summary>
    ''' Checks one cantilever: the sign of datf(10) picks bar pair dati(4)/dati(5) or
    ''' dati(6)/dati(7); bending uses datf(5), shear uses datf(6) with alp, an optional second check
    ''' follows, and the deflection over span datf(4) comes from datf(11).
    ''' </summary>
    Private Sub matOneCantiBeam(datf() As Double, dati() As Integer, ByRef resf() As Double, ByRef info() As Integer)

        Dim dtSide, barSum, pw, alp As Double
        Dim pwt, eGlv, delta_w As Double

        'info()   1:梁曲げ  2:梁せん断  3:せん断筋比  4:スパン

        '結果出力領域の初期化
        For i = 0 To resf.Count - 1
            resf(i) = 0
        Next
        For i = 0 To info.Count - 1
            info(i) = 0
        Next

        '検定用諸元
        If datf(10) > 0.1 Then
            dtSide = barDt(dati(0), dati(1), dati(4), dati(5), datf(3))
            barSum = barAt(dati(0)) * (dati(4) + dati(5))
        Else
            dtSide = barDt(dati(0), dati(1), dati(6), dati(7), datf(3))
            barSum = barAt(dati(0)) * (dati(6) + dati(7))
        End If
        resf(0) = dtSide
        resf(1) = Math.Abs(datf(10))
        resf(4) = Math.Abs(datf(11))

        '曲げ
        resf(2) = 0.875 * barSum * datf(5) * (datf(1) - dtSide)
        resf(2) *= 0.000001    'mm3(N・mm)→k(N・mｍ)変換
        resf(3) = resf(1) / resf(2)
        If resf(3) > 1 Then info(1) += 1

        'せん断
        alp = Math.Min(datf(2) / 30, 0.49 + 0.01 * datf(2))
        pw = dati(2) * barAt(dati(1)) / (datf(0) * dati(3))
        If pw < 0.002 Then info(3) += 1
        resf(7) = 100 * pw  'せん断補強筋比

        resf(5) = beamQa(datf(0), datf(1), dtSide, alp, datf(6), 1, pw)
        resf(6) = resf(4) / resf(5)
        If resf(6) > 1.0 Then info(2) += 1

        ' dati(8) adds a second check that uses datf(12) for bending, and 1.5 × alp with datf(13) for
        ' shear. Its failures add to the same info(1) and info(2) counts.
        If dati(8) > 0 Then
            resf(10) = 0.875 * barSum * datf(12) * (datf(1) - dtSide)
            resf(10) *= 0.000001    'mm3(N・mm)→k(N・mｍ)変換
            resf(11) = datf(14) / resf(10)
            If resf(11) > 1 Then
                info(1) += 1
            End If

            resf(12) = beamQa(datf(0), datf(1), dtSide, 1.5 * alp, datf(13), 1, pw)
            resf(13) = datf(15) / resf(12)
            If resf(13) > 1 Then
                info(2) += 1
            End If
        End If

        'たわみ

        resf(9) = 999
        ' Spreads the load datf(11) over span datf(4) as w, takes the cantilever tip deflection w
        ' l⁴/(8EI) times 8, and applies the same span/deflection limit of 250 as the beams.
        If datf(11) > 0.1 Then
            pwt = 1000 * datf(11) / datf(4) 'N/m
            eGlv = datf(0) * datf(1) * datf(1) * datf(1) / 12  'mm4
            eGlv = 2100 * eGlv     'N・mm2
            delta_w = pwt * datf(4) * datf(4) * datf(4) * datf(4) / (8 * eGlv)
            resf(8) = 8 * delta_w 'mm
            If resf(8) > 0.001 * datf(4) Then
                resf(9) = datf(4) / resf(8)
                If resf(9) < 250 Then info(4) += 1
            End If
        End If
        For i = 1 To 4
            info(0) += info(i)
        Next
    End Sub

    ''' <summary>
    ''' For each cantilever row, datf(10) and datf(11) carry the moment and shear, and datf(14) and
    ''' datf(15) the optional second demands when listCantiBeam dati(8) is positive; results are
    ''' stored at row i − 1.
    ''' </summary>
    Private Sub calcCantiBeam()
        Dim datf(15) As Double
        Dim dati(10) As Integer
        Dim resf(13) As Double
        Dim info(4) As Integer
        Dim sizeSD345 As Integer = shape.dati(8) + 1   'smallest listBeam size index taking SD345
        Dim m As Integer = 0

        'すべての片持梁について曲げやせん断に対する検討を行いデータファイルへ保存
        For i As Integer = 1 To listCantiBeam.Count - 1
            For j As Integer = 0 To datf.Count - 1
                datf(j) = 0
            Next
            For j As Integer = 0 To dati.Count - 1
                dati(j) = 0
            Next

            datf(0) = listCantiBeam(i).dati(0)
            datf(1) = listCantiBeam(i).dati(1)
            datf(2) = shape.dati(7)
            ' 40 or 50, chosen by listCantiBeam dati(4), is passed to barDt as dt_s; the same
            ' dati(4) is the first location value and the group key dati(10).
            datf(3) = If(listCantiBeam(i).dati(4) > 0, 40, 50)
            datf(4) = listCantiBeam(i).dati(2)
            Dim nostb As Integer = listCantiBeam(i).dati(3)
            If listBeam(nostb).dati(2) < sizeSD345 Then
                datf(5) = 195
                datf(12) = 295
            Else
                datf(5) = 215
                datf(12) = 345
            End If
            datf(6) = 195
            datf(10) = listCantiBeam(i).resf(0)
            datf(11) = listCantiBeam(i).resf(1)
            datf(13) = 295
            dati(0) = listBeam(nostb).dati(2) + 1
            dati(1) = listBeam(nostb).dati(15)
            dati(2) = listBeam(nostb).dati(16)
            dati(3) = listBeam(nostb).dati(17)
            ' Only the first four bar counts of the beam type, listBeam dati(3)–dati(6), are used.
            For ii As Integer = 0 To 3
                dati(4 + ii) = listBeam(nostb).dati(3 + ii)
            Next
            If listCantiBeam(i).dati(8) > 0 Then
                dati(8) = 1
                datf(14) = listCantiBeam(i).resf(4)
                datf(15) = listCantiBeam(i).resf(5)
            End If
            dati(9) = listCantiBeam(i).dati(3)
            dati(10) = listCantiBeam(i).dati(4)

            'パーツ別検討
            matOneCantiBeam(datf, dati, resf, info)
            If info(0) > 0 Then
                For ii As Integer = 1 To 4
                    If info(ii) > 0 Then
                        Dim err0 As String
                        Select Case ii
                            Case 1
                                err0 = "片持梁の曲げ耐力が不足しています"
                            Case 2
                                err0 = "片持梁のせん断耐力が不足しています"
                            Case 3
                                err0 = "片持梁のせん断補強筋比が規定値を下回ります"
                            Case Else
                                err0 = "片持梁の長期たわみ量がスパンの1/250を上回ります"
                        End Select
                        numInfo += 1 : initInfoList(numInfo, err0, 2, listCantiBeam(i).dati(4), listCantiBeam(i).dati(5), listCantiBeam(i).dati(6))
                    End If
                Next
            End If

            '梁材料の初期化
            Dim title As String = "片持梁 : " & listBeam(listCantiBeam(i).dati(3)).name
            title += placeName(listCantiBeam(i).dati(4), listCantiBeam(i).dati(5), listCantiBeam(i).dati(6))
            initCantiBeamMat(i - 1, title, datf, dati, resf, info)

            ' Writes the bending ratio resf(3) and the shear ratio resf(6) back to the source row.
            listCantiBeam(i).resf(2) = resf(3)
            listCantiBeam(i).resf(3) = resf(6)
            m += 1
        Next

        '梁部材のグループ化
        If m > 0 Then
            ' Grouping must run before writing because it sets the saved output fields.
            makeCantiBeamGroup()
            writeCantiBeamMat()
        End If
    End Sub


    ''' <summary>
    ''' Writes the integer 1901, the record count, and then the records to file number 1, so any
    ''' reader must take them in that order. An exception closes the file and is reported.
    ''' </summary>
    Private Sub writeBeamMat()
        ' Each file starts with its own kind number: 1901 for beams, 1902 for walls and 1903 for
        ' cantilevers.
        Dim kind As Integer = 1901
        Dim nump As Integer = listBeamMat.Count
        Try
            FileOpen(1, pathBeam, OpenMode.Binary, OpenAccess.Write)
            FilePut(1, kind)
            FilePut(1, nump)
            FilePut(1, listBeamMat)
            FileClose(1)
        Catch ex As Exception
            FileClose(1)
            showError("ファイルを保存できません")
        End Try
    End Sub

    ''' <summary>
    ''' Same layout as writeBeamMat with kind 1902 and listWallMat; all three writers use file
    ''' number 1, so each must close it before the next one opens.
    ''' </summary>
    Private Sub writeWallMat()
        Dim kind As Integer = 1902
        Dim nump As Integer = listWallMat.Count
        Try
            FileOpen(1, pathWall, OpenMode.Binary, OpenAccess.Write)
            FilePut(1, kind)
            FilePut(1, nump)
            FilePut(1, listWallMat)
            FileClose(1)
        Catch ex As Exception
            FileClose(1)
            showError("ファイルを保存できません")
        End Try
    End Sub

    Private Sub writeCantiBeamMat()
        Dim kind As Integer = 1903
        Dim nump As Integer = listCantiBeamMat.Count
        Try
            FileOpen(1, pathCantiBeam, OpenMode.Binary, OpenAccess.Write)
            FilePut(1, kind)
            FilePut(1, nump)
            FilePut(1, listCantiBeamMat)
            FileClose(1)
        Catch ex As Exception
            ' Closing here frees file number 1 for later writers even when the write fails.
            FileClose(1)
            showError("ファイルを保存できません")
        End Try
    End Sub

End Class
