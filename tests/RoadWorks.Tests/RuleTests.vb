Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' Each theory row gives the azimuth, the start and end radius (0 for a straight), the turn Q, the
''' start point, the element length, the distance, the offset, and then the expected x, y and
''' azimuth.
''' </summary>
Public Class GeometryTests
    ''' <summary>
    ''' Row 2 is a right quarter arc of radius 100, so a length of 157.08 ends at (100, 100) facing
    ''' 90°. Row 4 is a clothoid to radius 100 over 50 m, which turns 50 / (2 × 100) = 0.25 rad =
    ''' 14.323945°. The last two rows show that a positive offset lies toward +y when the azimuth is
    ''' 0.
    ''' </summary>
    <Theory>
    <InlineData(45.0, 0, 0, 0, 1000, 2000, 100, 50, 0, 1035.355, 2035.355, 45.0)>
    <InlineData(0.0, 100, 100, 1, 0, 0, 200, 157.0796327, 0, 100, 100, 90.0)>
    <InlineData(0.0, -100, -100, -1, 0, 0, 200, 157.0796327, 0, 100, -100, 270.0)>
    <InlineData(0.0, 0, 100, 1, 0, 0, 50, 50, 0, 49.688, 4.148, 14.323945)>
    <InlineData(0.0, 0, -100, -1, 0, 0, 50, 50, 0, 49.688, -4.148, 345.676055)>
    <InlineData(0.0, 0, 0, 0, 0, 0, 20, 10, 5, 10, 5, 0.0)>
    <InlineData(0.0, 0, 0, 0, 0, 0, 20, 10, -5, 10, -5, 0.0)>
    Public Sub FunPMZSFollowsStraightArcAndClothoidToEitherSide(azimuth As Double, startR As Double, endR As Double, q As Integer, x0 As Double, y0 As Double, length As Double, at As Double, offset As Double, x As Double, y As Double, w As Double)
        ' A radius of 0 means straight and is passed as 1.0E+45, giving near-zero curvature. The
        ' azimuth goes in as radians.
        Dim element As New XyCalc.DataLinePer With {.QdW2 = azimuth * Math.PI / 180, .QdX = x0, .QdY = y0, .Length = length, .Q = q,
            .QdR = If(startR = 0, 1.0E+45, startR), .ZdR = If(endR = 0, 1.0E+45, endR)}
        Dim p = XyCalc.FunPMZS(element, at, offset, 90)
        Assert.Equal(x, p.X, 3)
        Assert.Equal(y, p.Y, 3)
        Assert.Equal(w, p.W, 5)
    End Sub

    <Fact>
    Public Sub DmsAndDegConvertBothWaysWithTheCarry()
        ' DMS writes 45.5° as 45.30 (45°30′), and DEG reads it back. 29.99999999999 carries
        ' through the seconds and minutes up to 30.
        Assert.Equal(45.3, XyCalc.DMS(45.5))
        Assert.Equal(45.5, XyCalc.DEG(45.3))
        Assert.Equal(-45.5, XyCalc.DEG(-45.3))
        Assert.Equal(30.0, XyCalc.DMS(29.99999999999))
        Assert.Equal(123.456789, XyCalc.DEG(XyCalc.DMS(123.456789)), 9)
    End Sub

    <Fact>
    Public Sub AddDLMakesChainagesContinuousThroughLongAndShortChains()
        strDLpath = TempFile(".DL")
        UnicodeFileWrite(strDLpath, "RoadworksFile2.0-DL" & vbCrLf & "1000,50" & vbCrLf & "2000,-30")
        Assert.Equal(1, FunOpenDL())
        ' The break 1000,50 leaves 900 and 1020 alone, while the flag picks the later pass, so
        ' 1020 maps to 1070 and 1000 to 1050. Past 1050, stations gain 50, so 1100 maps to 1150.
        ' The break 2000,-30 sends both 1970 and 2000 to 2020, and 2100 to 2120.
        Assert.Equal({900.0, 1020.0, 1070.0, 1050.0, 1050.0, 1150.0, 2020.0, 2020.0, 2120.0},
                     {XyCalc.AddDL(900), XyCalc.AddDL(1020), XyCalc.AddDL(1020, True), XyCalc.AddDL(1050), XyCalc.AddDL(1000, True), XyCalc.AddDL(1100), XyCalc.AddDL(1970), XyCalc.AddDL(2000), XyCalc.AddDL(2100)})
        ' GetDA splits a/b text into part 0 (a) and part 1 (b). A value with no slash gives 0 for
        ' part 1.
        Assert.Equal({-5.0, 60.0, 3.0, 0.0}, {XyCalc.GetDA("-5/60", 0), XyCalc.GetDA("-5/60", 1), XyCalc.GetDA("3", 0), XyCalc.GetDA("3", 1)})
    End Sub

    <Fact>
    Public Sub VerticalCurveGivesTangentsAndTheParabola()
        ' With no chain breaks loaded, stations are not shifted.
        PlanDL = Nothing
        Dim curve = ZdmModule.qsj("0", 10, "50", 11, "100", 10.5, 1000)
        Assert.Equal({35.0, 65.0}, {curve.Qdzh, curve.Zdzh})
        ' At 35, the first tangent point, the +2% grade gives 10 + 0.7 = 10.7.
        Assert.Equal(10.7, curve.Qdgc, 9)
        ' Station 20 lies before the curve, giving 10 + 0.4. At 50, the vertex's 11 drops by 15² /
        ' 2000 = 0.1125. Station 80 lies past the curve on -1%, giving 11 - 0.3.
        Assert.Equal({10.4, 10.8875, 10.7}, {Math.Round(ZdmModule.SqxGc(20, curve), 9), Math.Round(ZdmModule.SqxGc(50, curve), 9), Math.Round(ZdmModule.SqxGc(80, curve), 9)})
        ' A radius of 0 comes back as 0.0001.
        Assert.Equal(0.0001, ZdmModule.qsj("0", 10, "50", 11, "100", 10.5, 0).Rz)
    End Sub

    <Theory>
    <InlineData(1, 3.0, -3.0)>
    <InlineData(3, 3.0, -3.0)>
    <InlineData(4, 2.625, -2.625)>
    <InlineData(5, 2.375, -2.375)>
    <InlineData(2, 0.0, 0.0)>
    Public Sub CrossfallIsInterpolatedByTheChosenModel(model As Integer, right As Double, left As Double)
        strHPpath = TempFile(".HP")
        UnicodeFileWrite(strHPpath, caclHp.FileHPString & vbCrLf & "0,-2,2" & vbCrLf & "100,-4,4" & vbCrLf & "200,-4,4")
        Assert.Equal(1, caclHp.FunOpenHPFile(strHPpath))
        ' At station 50, halfway between 0 and 100, models 1 and 3 give the linear 3 on each side,
        ' models 4 and 5 give other values, and model 2 gives 0. A station past the last one, 200,
        ' gives -999999.
        caclHp.HPmode = model
        Assert.Equal(right, caclHp.funGetHP(50, 3), 9)
        Assert.Equal(left, caclHp.funGetHP(50, -3), 9)
        Assert.Equal(-999999.0, caclHp.funGetHP(250, 3))
    End Sub
End Class

Public Class RecordTests
    ''' <summary>Levelling input: BM1 at 10 to BM2 at 10.1, the points in rows from 8.</summary>
    Private Shared Function Levelling(ParamArray points() As Object) As Excel.Worksheet
        OpenTemplate()
        Fill("数据输入", "E5", "BM1", "E6", 10, "F5", "BM2", "F6", 10.1)
        ' points alternates name and elevation, so pair i \ 2 goes to row 8 + i \ 2.
        For i = 0 To points.Length - 1 Step 2
            Fill("数据输入", "A" & (i \ 2) + 8, points(i), "E" & (i \ 2) + 8, points(i + 1))
        Next
        Return Sheet("数据输入")
    End Function

    ''' <summary>The 水准表 rows from 5 as (A, B, C, D) until column A ends.</summary>
    Private Shared Function Rows() As List(Of Object())
        Dim s = Sheet("水准表")
        ' At most 200 rows are read.
        Return Enumerable.Range(5, 200).TakeWhile(Function(r) s.Range("A" & r).Value IsNot Nothing).Select(Function(r) New Object() {s.Range("A" & r).Value, s.Range("B" & r).Value, s.Range("C" & r).Value, s.Range("D" & r).Value}).ToList()
    End Function

    <Fact>
    Public Sub TurningPointsKeepReadingsInRangeTakeForcedOnesAndSkipHiddenRows()
        Dim input = Levelling("1", 10.5, "HIDDEN", 11, "2", 25, "3", 12, "4", 10.2)
        input.Rows("9:9").Hidden = True
        ' The notes on point 3's E cell and point 4's F cell are what the ZD checks below are tied
        ' to.
        input.Range("E11").AddComment("2")
        input.Range("F12").AddComment("1")
        Assert.Empty(Answering(Sub() Assert.Equal(1, gaocheng.FunTxsj())))
        Dim table = Rows()
        Assert.DoesNotContain(table, Function(r) CStr(r(0)) = "HIDDEN")
        For Each reading In table.SelectMany(Function(r) r.Skip(1)).Where(Function(v) v IsNot Nothing)
            ' Every rod reading written stays between TcMin and TcMax.
            Assert.InRange(CDbl(reading), TcMin, TcMax)
        Next
        Dim at3 = table.FindIndex(Function(r) CStr(r(0)) = "3")
        Assert.StartsWith("ZD", CStr(table(at3 - 2)(0)))
        Assert.StartsWith("ZD", CStr(table(table.FindIndex(Function(r) CStr(r(0)) = "4") - 1)(0)))
        Assert.Equal("BM2", table.Last()(0))
        Dim level = Sheet("水准表")
        ' The last row's H equals its F in millimetres less 10100, which is BM2's 10.1 m.
        Assert.Equal(CDbl(level.Range("F" & 4 + table.Count).Value) * 1000, CDbl(level.Range("H" & 4 + table.Count).Value) + 10100, 6)
    End Sub

    <Fact>
    Public Sub InvertedRulePointsAreReadBelowTheLineOfSight()
        Levelling("1", "/20", "2", 10.3)
        Assert.Equal(1, gaocheng.FunTxsj())
        Dim row = Rows().Single(Function(r) CStr(r(0)) = "1")
        ' The /20 point is read upside down, so its reading is negative and lies between -DcMax
        ' and -DcMin.
        Assert.InRange(CDbl(row(2)), -DcMax, -DcMin)
    End Sub

    <Theory>
    <InlineData("-2.5", True, "左2.5米")>
    <InlineData("3", True, "右3米")>
    <InlineData("0", True, "中")>
    <InlineData("0", False, "右0米")>
    <InlineData(" 盖梁 ", True, "盖梁")>
    <InlineData("", True, "")>
    Public Sub FormatPjNamesTheSide(text As String, zero As Boolean, expected As String)
        ' Negative offsets become 左 and positive ones 右. Zero becomes 中 only when zero is True.
        ' Text that is not a number is trimmed and kept.
        Assert.Equal(expected, gaocheng.FormatPj(text, zero))
    End Sub
End Class

Public Class FileTests
    <Fact>
    Public Sub OpenFunctionsRefuseAFileWithoutTheirHeader()
        Dim path = TempFile(".txt")
        UnicodeFileWrite(path, "RoadworksFile1.0" & vbCrLf & "0,1,2,3,4,5,6")
        strDxdPath = path : strPmpath = path : strZmpath = path : strDLpath = path
        ' Each of the seven opens returns 0: the first six meet the 1.0 header, and funOpenCfg is
        ' given a new .cfg path.
        Assert.Equal({0, 0, 0, 0, 0, 0, 0}, {FunOpenYZD(), FunOpenPM(), FunOpenZM(), FunOpenDL(), CInt(caclHp.FunOpenHPFile(path)), CInt(caclHp.FunOpenJKFile(path)), funOpenCfg(TempFile(".cfg"))})
    End Sub

    <Fact>
    Public Sub IniFilesAreReadAndWrittenAsTheProfileApiDoes()
        Dim path = TempFile(".ini")
        Assert.Equal("none", ReadINI("A", "x", "none", path))
        WriteINI("A", "x", "1", path)
        WriteINI("B", "y", "2", path)
        WriteINI("a", "Z", "3", path)
        ' Section and key names match regardless of case, so a/Z lands in [A], and A/X replaces x
        ' while taking the new spelling X.
        WriteINI("A", "X", "4", path)
        Assert.Equal({"[A]", "X=4", "Z=3", "[B]", "y=2"}, IO.File.ReadAllLines(path))
        ' Spaces around the key and the value are trimmed on read.
        IO.File.AppendAllText(path, "  Y2 =  盖梁  " & vbLf, Text.Encoding.Default)
        Assert.Equal({"4", "3", "盖梁", "none"}, {ReadINI("a", "X", "", path), ReadINI("A", "z", "", path), ReadINI("B", "y2", "", path), ReadINI("B", "x", "none", path)})
        ' ReadSection joins the section names with commas.
        Assert.Equal("A,B", ReadSection(path))
    End Sub
End Class
