' ezWallMat STAND-IN. The product's member-design program ezWallMat.exe is a separate program that
' can't be had; this stand-in is written from its callers only: MainModule.runMatExe, the files
' TCalcMat.writeBeamMat / writeWallMat / writeCantiBeamMat write, and frmMain.lnkPrintMat.
' ezWall starts it with one quoted argument:
'  - a .wr1 (壁梁), .wr2 (耐力壁) or .wr3 (片持梁) file: a window lists each member's title with its
'    computed results and check ratios; closing the window ends the program.
'  - the work folder (断面検定結果の印刷): the report of the three files found there (ezwall.wr1..3)
'    is written into that folder as the printout stand-in ezwmat.txt, with the pages numbered from
'    the registry value PageNum2 that lnkPrintMat leaves, and the next page number written back.
Imports System.IO
Imports Microsoft.Win32

Module MatMain

    ' One record as TCalcMat writes it: after the class number and the record count, FilePut of
    ' the whole structure array (title, datf, dati, resf, info, output).
    Structure OneMat
        Dim title As String
        Dim datf() As Double
        Dim dati() As Integer
        Dim resf() As Double
        Dim info() As Integer
        Dim output As Integer               '結果報告出力対象 (> 0 : 印刷する)
    End Structure

    Const keyStart As String = "Software\Structure\ezWall\Startup"
    Const reportName As String = "ezwmat.txt"

    Sub Main(ByVal args() As String)
        If args.Length = 0 Then Exit Sub
        ' A folder ending in a separator arrives with the closing quote escaped into the argument.
        Dim target As String = args(0).Trim(""""c)
        If Directory.Exists(target) Then
            printReport(target)
        ElseIf File.Exists(target) Then
            Dim list() As OneMat = Nothing
            Dim kind As Integer = readMat(target, list)
            Dim fr As New Form With {.Text = "ezWallMat - " & kindName(kind) & "の断面検定", .Size = New Size(760, 600),
                                     .StartPosition = FormStartPosition.CenterScreen}
            Dim tb As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both,
                                        .WordWrap = False, .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 9),
                                        .Text = String.Join(vbCrLf, memberTexts(kind, list, False))}
            fr.Controls.Add(tb)
            AddHandler fr.Shown, Sub() tb.Select(0, 0)
            Application.Run(fr)
        End If
    End Sub

    '== .wr1/.wr2/.wr3 を読む. 戻り値は部材の種類 (1901 壁梁, 1902 耐力壁, 1903 片持梁)
    Function readMat(ByVal path As String, ByRef list() As OneMat) As Integer
        Dim kind, num As Integer
        ' Array sizes of datf, dati, resf and info per kind (TCalcMat.initBeamMat, initWallMat,
        ' initCantiBeamMat); FileGet fills the arrays as they are dimensioned.
        Dim sizes(,) As Integer = {{30, 18, 54, 6}, {10, 10, 25, 6}, {15, 10, 13, 4}}
        FileOpen(1, path, OpenMode.Binary, OpenAccess.Read)
        Try
            FileGet(1, kind)
            FileGet(1, num)
            Dim k As Integer = kind - 1901
            ReDim list(num - 1)
            For i As Integer = 0 To num - 1
                ReDim list(i).datf(sizes(k, 0))
                ReDim list(i).dati(sizes(k, 1))
                ReDim list(i).resf(sizes(k, 2))
                ReDim list(i).info(sizes(k, 3))
            Next
            FileGet(1, list)
        Finally
            FileClose(1)
        End Try
        Return kind
    End Function

    Function kindName(ByVal kind As Integer) As String
        Return {"壁梁", "耐力壁", "片持梁"}(kind - 1901)
    End Function

    '== 部材ごとの結果の文字列. onlyOutput : 結果報告の対象 (output > 0) だけ
    Function memberTexts(ByVal kind As Integer, ByVal list() As OneMat, ByVal onlyOutput As Boolean) As List(Of String)
        Dim res As New List(Of String)
        For Each m As OneMat In list
            If onlyOutput And m.output <= 0 Then Continue For
            Dim r() As Double = m.resf
            Dim s As String = m.title & vbCrLf
            Select Case kind
                Case 1901
                    s &= "  B x D = " & m.datf(0) & " x " & m.datf(1) & " mm.  L = " & m.datf(5) & " mm" & vbCrLf
                    s &= "                    左端      中央      右端" & vbCrLf
                    s &= row("長期 M   kN･m", "0.0", r(1), r(17), r(33))
                    s &= row("長期 Ma  kN･m", "0.0", r(3), r(19), r(35))
                    s &= row("長期 M/Ma", "0.00", r(5), r(21), r(37))
                    s &= row("短期 M   kN･m", "0.0", r(2), r(18), r(34))
                    s &= row("短期 Ma  kN･m", "0.0", r(4), r(20), r(36))
                    s &= row("短期 M/Ma", "0.00", r(6), r(22), r(38))
                    s &= row("長期 Q   kN", "0.0", r(8), r(24), r(40))
                    s &= row("長期 Qa  kN", "0.0", r(10), r(26), r(42))
                    s &= row("長期 Q/Qa", "0.00", r(12), r(28), r(44))
                    s &= row("短期 Q   kN", "0.0", r(9), r(25), r(41))
                    s &= row("短期 Qa  kN", "0.0", r(11), r(27), r(43))
                    s &= row("短期 Q/Qa", "0.00", r(13), r(29), r(45))
                    If m.dati(16) > 0 Then
                        s &= row("積雪 M/Ma", "0.00", r(50), r(51), r(52))
                        s &= row("積雪 Q/Qa", "0.00", r(53), 0, r(54))
                    End If
                    s &= "  pw = " & r(7).ToString("0.00") & " %.  たわみ δ = " & r(48).ToString("0.0") & " mm.  L/δ = " & r(49).ToString("0") & vbCrLf
                Case 1902
                    s &= "  t = " & m.datf(0) & " mm.  L = " & m.datf(1) & " mm.  pt = " & r(0).ToString("0.00") & " %" & vbCrLf
                    s &= row("軸力 (+) N+Ne kN, Mr kN･m", "0.0", r(8), r(12))
                    s &= row("曲げ (+) 検定比", "0.00", r(13), r(14))
                    s &= row("軸力 (-) N-Ne kN, Mr kN･m", "0.0", r(16), r(20))
                    s &= row("曲げ (-) 検定比", "0.00", r(21), r(22))
                    s &= row("せん断 Q, Qa  kN", "0.0", r(3), r(4))
                    s &= row("せん断 Q/Qa", "0.00", r(5))
                    s &= row("曲げ補強筋 at, 必要 mm2", "0", r(1), r(2))
                Case Else
                    s &= "  B x D = " & m.datf(0) & " x " & m.datf(1) & " mm.  L = " & m.datf(4) & " mm" & vbCrLf
                    s &= row("曲げ M, Ma  kN･m", "0.0", r(1), r(2))
                    s &= row("曲げ M/Ma", "0.00", r(3))
                    s &= row("せん断 Q, Qa  kN", "0.0", r(4), r(5))
                    s &= row("せん断 Q/Qa", "0.00", r(6))
                    If m.dati(8) > 0 Then s &= row("積雪 M/Ma, Q/Qa", "0.00", r(11), r(13))
                    s &= "  pw = " & r(7).ToString("0.00") & " %.  たわみ δ = " & r(8).ToString("0.0") & " mm.  L/δ = " & r(9).ToString("0") & vbCrLf
            End Select
            s &= "  判定 : " & If(m.info(0) > 0, "NG", "OK") & vbCrLf
            res.Add(s)
        Next
        Return res
    End Function

    Private Function row(ByVal label As String, ByVal fmt As String, ByVal ParamArray v() As Double) As String
        Dim s As String = "  " & label.PadRight(18)
        For Each x As Double In v
            s &= x.ToString(fmt).PadLeft(10)
        Next
        Return s & vbCrLf
    End Function

    '== 作業フォルダの3ファイルの結果を1部材1頁で ezwmat.txt に書き, 次の頁番号をレジストリへ
    Sub printReport(ByVal folder As String)
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(keyStart)
        Dim page As Integer = CInt(key.GetValue("PageNum2", 1))
        Dim sb As New System.Text.StringBuilder
        For Each name As String In {"ezwall.wr1", "ezwall.wr2", "ezwall.wr3"}
            Dim p As String = Path.Combine(folder, name)
            If Not File.Exists(p) Then Continue For
            Dim list() As OneMat = Nothing
            Dim kind As Integer = readMat(p, list)
            For Each s As String In memberTexts(kind, list, True)
                sb.Append(kindName(kind) & "の断面検定" & vbCrLf & vbCrLf & s & vbCrLf & "- " & page & " -" & vbCrLf & vbFormFeed)
                page += 1
            Next
        Next
        File.WriteAllText(Path.Combine(folder, reportName), sb.ToString())
        key.SetValue("PageNum2", page)
        key.Close()
    End Sub

End Module
