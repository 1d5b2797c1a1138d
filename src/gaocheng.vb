' Generates a simulated leveling record in an Excel workbook. FunCjsj reads the start and end
' benchmarks and the checked points from the input sheet into Vjsd. FunTxsj then walks that array,
' inserting randomly sized turning points until each point's elevation is within staff reach of
' the current instrument height, and writes every row to the level sheet. FunQD, FunZD,
' FunInsteadZD and FunMustZD each return one set of readings drawn by Xrand from bands that
' FunCjcs is expected to have set. Each sight carries the instrument height forward: a turning
' point's elevation is the height minus its reading, and the next height adds the new backsight.
Option Explicit On
Module gaocheng
    ''' <summary>
    ''' Start (Qszd) and end (Hszd) benchmarks; the end one also becomes the last Vjsd entry.
    ''' </summary>
    Public Qszd, Hszd As SZpoint
    ''' <summary>
    ''' Staff reading limits in metres; FunTxsj adds turning points until a point lies between these
    ''' distances below the instrument height.
    ''' </summary>
    Public TcMin, TcMax As Double
    ''' <summary>
    ''' Window used for inverted-staff points instead of TcMin/TcMax: the point must sit between
    ''' DcMin and DcMax metres above the instrument height.
    ''' </summary>
    Public DcMin, DcMax As Double
    ''' <summary>
    ''' Millimetre range of random error added to a design elevation when no measured value is
    ''' given; szdMin/szdMax does the same for the end benchmark.
    ''' </summary>
    Public InaMin, InaMax As Double
    Public szdMin, szdMax As Double
    ''' <summary>
    ''' Half-width in metres of the random band that each reading is drawn from.
    ''' </summary>
    Public speedZD As Double
    Public VarTitle As String
    Public ShowZdgc, ShowZjd, ShowMeters, ShowPjOnInfo As Boolean
    ''' <summary>
    ''' One entry per visible data row in input order, followed by one entry for the end benchmark.
    ''' </summary>
    Public Vjsd() As JSDdata
    Public Structure SZpoint
        Dim Name As String
        Dim Z As Double
    End Structure
    ''' <summary>
    ''' ScZ is the elevation actually sighted, SjZ the design value, and MustZD the number of
    ''' turning points forced in before the point.
    ''' </summary>
    Public Structure JSDdata
        Dim Zh As String
        Dim Pj As String
        Dim ScZ As Double
        Dim SjZ As Double
        Dim MustZD As Integer
        Dim InvertedRule As Boolean
    End Structure
    ''' <summary>
    ''' Qview is the reading on the new turning point, Hview the next backsight, Z the turning point
    ''' elevation and eyeHeiht the resulting instrument height.
    ''' </summary>
    Public Structure ZDdata
        Dim Qview As Double
        Dim Mview As Double
        Dim Hview As Double
        Dim eyeHeiht As Double
        Dim Z As Double
    End Structure
    ''' <summary>
    ''' Sets the bands every reading is drawn from; with these values, ordinary turning-point
    ''' readings fall in 0.2–0.8 m or 4.2–4.8 m.
    ''' </summary>
    Public Sub FunCjcs()
        '初始化参数
        TcMin = 0.2
        TcMax = 4.8
        DcMin = 0
        DcMax = 50
        InaMin = -3
        InaMax = 3
        szdMin = -2
        szdMax = 2
        speedZD = 0.6

        '显示转点高程
        ShowZdgc = False
        '显示转点间
        ShowZjd = True
        '显示米
        ShowMeters = True
        '显示检测信息
        ShowPjOnInfo = True
        '统一过渡点编号前缀
        VarTitle = "ZD"
        HPmode = 1
        JKmode = 1
        '操作激活表名称
        ActiveSheetName = "水准表"
        '需要保护的表名
        SaveSheetsName = "水准表,放线记录表,平面位置检测表"
        PmdMin = -5
        PmdMax = 5
    End Sub
    ''' <summary>
    ''' Reads the input sheet into Qszd, Hszd and Vjsd and sets IsCalcSZ, which FunTxsj checks
    ''' before writing anything.
    ''' </summary>
    Public Sub FunCjsj()
        '初始化数据，从导入表导入
        Dim rownum As Integer
        On Error GoTo err1

        ' Clearing first stops entries from an earlier run from surviving when fewer rows are read
        ' now.
        Erase Vjsd
        xlSheet = xlBook.Worksheets("数据输入")

        Dim mynum As Integer
        Dim strE As String
        Dim strF As String
        Dim strNote As String
        With xlSheet
            Qszd.Name = Trim(.Range("E5").Value)
            ' The start name "不计算" switches generation off without raising an error.
            If Qszd.Name = "不计算" Then
                IsCalcSZ = False
            Else
                IsCalcSZ = True
            End If
            Qszd.Z = myRound(Val(.Range("E6").Value), 3)
            Hszd.Name = Trim(.Range("F5").Value)
            Hszd.Z = myRound(Val(.Range("F6").Value), 3)
            mynum = 0

            ReDim Preserve Vjsd(mynum)

            ' Data starts at row 8. Hidden rows are skipped, and reading stops at the first
            ' visible row whose column A is empty.
            While Not (.Rows(rownum + 8 & ":" & rownum + 8).Hidden = False And Len(.Range("A" & rownum + 8).Value) = 0)
                If Len(.Range("A" & rownum + 8).Value) <> 0 And .Rows(rownum + 8 & ":" & rownum + 8).Hidden = False Then
                    ReDim Preserve Vjsd(mynum)

                    Vjsd(mynum).Zh = .Range("A" & rownum + 8).Text
                    Vjsd(mynum).Pj = FormatPj(.Range("B" & rownum + 8).Text)

                    strE = .Range("E" & rownum + 8).Value
                    strF = .Range("F" & rownum + 8).Value

                    ' An empty design cell gives 0, which FunTxsj later shows as blank design and
                    ' difference columns.
                    If Len(strE) = 0 Then
                        Vjsd(mynum).SjZ = myRound(Val(strE), 3)
                    Else
                        ' A leading "/" marks a point read with the staff inverted; the slash is
                        ' removed before the number is parsed.
                        If strE.Substring(0, 1) = "/" Then
                            Vjsd(mynum).SjZ = myRound(Val(Replace(strE, "/", "")), 3)
                            Vjsd(mynum).InvertedRule = True
                        Else
                            Vjsd(mynum).SjZ = myRound(Val(strE), 3)
                        End If
                    End If
                    If Len(strF) = 0 Then
                        ' With no measured value, one is made from the design value plus a random
                        ' millimetre offset, e.g. 100.000 and a draw of -2 gives 99.998.
                        Vjsd(mynum).ScZ = Vjsd(mynum).SjZ + myRound(Xrand(InaMin, InaMax + WhosYourDaddy) / 1000, 3)
                    Else
                        ' A measured value without "/" resets the inverted flag even if the design
                        ' cell set it, while an empty measured cell keeps the design cell's flag.
                        If strF.Substring(0, 1) = "/" Then
                            Vjsd(mynum).ScZ = myRound(Val(Replace(strF, "/", "")), 3)
                            Vjsd(mynum).InvertedRule = True
                        Else
                            Vjsd(mynum).InvertedRule = False
                            Vjsd(mynum).ScZ = myRound(Val(strF), 3)
                        End If
                    End If

                    If Vjsd(mynum).MustZD = 0 Then
                        If .Range("E" & rownum + 8).Comment Is Nothing And .Range("F" & rownum + 8).Comment Is Nothing Then
                            Vjsd(mynum).MustZD = 0
                        Else
                            ' The E cell's note takes precedence over the F cell's. A numeric note
                            ' gives that many forced turning points with the sign dropped; any
                            ' other note gives one.
                            strNote = If(.Range("E" & rownum + 8).Comment, .Range("F" & rownum + 8).Comment).Text
                            If IsNumeric(strNote) Then
                                Vjsd(mynum).MustZD = Math.Abs(Val(strNote))
                            Else
                                Vjsd(mynum).MustZD = 1
                            End If
                        End If
                        mynum = mynum + 1
                        rownum = rownum + 1
                    End If

                Else
                    rownum = rownum + 1
                End If
            End While

            '处理终点
            ReDim Preserve Vjsd(mynum)
            With Vjsd(mynum)
                .SjZ = Hszd.Z
                ' The end benchmark gets a random closing error of szdMin to szdMax millimetres,
                ' and a note on F6 sets its forced turning points in the same way as for data
                ' rows.
                .ScZ = Hszd.Z + Xrand(szdMin, szdMax) / 1000
                .Zh = Hszd.Name
            End With
            If .Range("F6").Comment Is Nothing Then
                Vjsd(mynum).MustZD = 0
            Else
                strNote = .Range("F6").Comment.Text
                If IsNumeric(strNote) Then
                    Vjsd(mynum).MustZD = Math.Abs(Val(strNote))
                Else
                    Vjsd(mynum).MustZD = 1
                End If
            End If
        End With
        Exit Sub
' Any failure reports the error number and turns generation off, so FunTxsj writes nothing.
err1:
        MsgBox(Err.Number, , "Error")
        IsCalcSZ = False
    End Sub
    ''' <summary>
    ''' Forced turning point: both readings are drawn around the middle of the staff range, 1.9–3.1
    ''' m with the defaults, so the instrument height moves by at most 1.2 m either way.
    ''' </summary>
    Public Function FunMustZD(ByVal ThisView As Double, ByVal thatZ As Double) As ZDdata
        With FunMustZD
            .Hview = Xrand(((TcMin + TcMax) / 2 - speedZD) * 1000, ((TcMin + TcMax) / 2 + speedZD) * 1000) / 1000
            .Qview = Xrand(((TcMin + TcMax) / 2 - speedZD) * 1000, ((TcMin + TcMax) / 2 + speedZD) * 1000) / 1000
            .Z = ThisView - .Qview
            .eyeHeiht = ThisView + .Hview - .Qview
        End With
    End Function
    ''' <summary>
    ''' Normal-staff step. If the target is more than TcMax below the instrument, a short backsight
    ''' and long foresight lower the height; otherwise the reverse raises it. E.g. height 105.0 and
    ''' target 100.0: a foresight of 4.5 puts the turning point at 100.5, and a backsight of 0.5
    ''' gives 101.0, leaving the target 1.0 m below, which ends the loop in FunTxsj.
    ''' </summary>
    Public Function FunZD(ByVal ThisView As Double, ByVal thatZ As Double) As ZDdata
        With FunZD
            If ThisView - thatZ > TcMax Then
                .Hview = Xrand(TcMin * 1000, (TcMin + speedZD) * 1000 + WhosYourDaddy) / 1000
                .Qview = Xrand((TcMax - speedZD) * 1000, TcMax * 1000 + WhosYourDaddy) / 1000
            Else
                .Hview = Xrand((TcMax - speedZD) * 1000, TcMax * 1000 + WhosYourDaddy) / 1000
                .Qview = Xrand(TcMin * 1000, (TcMin + speedZD) * 1000 + WhosYourDaddy) / 1000
            End If
            .Z = ThisView - .Qview
            .eyeHeiht = ThisView + .Hview - .Qview
        End With
    End Function
    ''' <summary>
    ''' Inverted-staff mirror of FunZD: a target more than TcMax above raises the height with a long
    ''' backsight and short foresight, and anything else lowers it.
    ''' </summary>
    Public Function FunInsteadZD(ByVal ThisView As Double, ByVal thatZ As Double) As ZDdata
        With FunInsteadZD
            If ThisView - thatZ < -TcMax Then
                .Hview = Xrand((TcMax - speedZD) * 1000, TcMax * 1000 + WhosYourDaddy) / 1000
                .Qview = Xrand(TcMin * 1000, (TcMin + speedZD) * 1000 + WhosYourDaddy) / 1000
            Else
                .Hview = Xrand(TcMin * 1000, (TcMin + speedZD) * 1000 + WhosYourDaddy) / 1000
                .Qview = Xrand((TcMax - speedZD) * 1000, TcMax * 1000 + WhosYourDaddy) / 1000
            End If
            .Z = ThisView - .Qview
            .eyeHeiht = ThisView + .Hview - .Qview

        End With
    End Function
    ''' <summary>
    ''' Backsight on the start benchmark, chosen from the first point's elevation. Beyond TcMax, the
    ''' reading goes to the end of the range facing the target. Within reach, it goes to
    ''' 0.9·TcMax–TcMax when the target is higher, or TcMin–2.5·TcMin when lower, falling back to
    ''' TcMin–TcMax if that sub-band would leave that range.
    ''' </summary>
    Public Function FunQD(ByVal QdZ As Double, ByVal thatZ As Double) As ZDdata
        With FunQD
            If Math.Abs(thatZ - QdZ) > TcMax Then
                If thatZ > QdZ Then
                    .Hview = Xrand((TcMax - speedZD) * 1000, TcMax * 1000) / 1000
                Else
                    .Hview = Xrand(TcMin * 1000, (TcMin + speedZD) * 1000) / 1000
                End If
            Else
                If thatZ > QdZ Then
                    If (TcMax * 0.9) < TcMin Then
                        .Hview = Xrand(TcMin * 1000, TcMax * 1000) / 1000
                    Else
                        .Hview = Xrand(TcMax * 0.9 * 1000, TcMax * 1000) / 1000
                    End If
                Else
                    If TcMin * 2.5 > TcMax Then
                        .Hview = Xrand(TcMin * 1000, TcMax * 1000) / 1000
                    Else
                        .Hview = Xrand(TcMin * 1000, TcMin * 2.5 * 1000) / 1000
                    End If
                End If
            End If
            .eyeHeiht = QdZ + .Hview
        End With
    End Function

    ''' <summary>
    ''' Builds the level sheet from Vjsd and returns 1, or 0 when generation is off or an error
    ''' occurs; it runs FunCjsj itself.
    ''' </summary>
    Public Function FunTxsj() As Integer
        Dim cscnum As Integer
        On Error GoTo err1
        FunCjsj()

        If IsCalcSZ = True Then
            Dim ThisView As Double
            Dim Xunit As Integer
            ' Readings are written in metres, or multiplied by 1000 for millimetres; elevations
            ' are always in metres.
            If ShowMeters = True Then
                Xunit = 1
            Else
                Xunit = 1000
            End If

            xlSheet = xlBook.Worksheets("水准表")
            xlSheet.Activate()
            Dim InsteadNum, jsjcount, mockj As Integer
            Dim ZDresult As ZDdata
            With xlSheet
                ' Old output is cleared from row 5 down; the start benchmark fills row 5, and
                ' sights begin at row 6.
                .Range("A5:I1048576").ClearContents()
                .Range("A5").Value = SelfTrim(Qszd.Name)
                .Range("G5").Value = Qszd.Z

                jsjcount = 6

                InsteadNum = 1

                ' cscnum is still 0 here, so the start backsight is chosen against the first
                ' entry.
                ZDresult = FunQD(Qszd.Z, Vjsd(cscnum).ScZ)
                .Range("B5").Value = ZDresult.Hview * Xunit
                .Range("E5").Value = ZDresult.eyeHeiht
                ThisView = ZDresult.eyeHeiht

                For cscnum = 0 To UBound(Vjsd)
                    ' Forced turning points come first; the loops below then add more until the
                    ' point is reachable.
                    If Vjsd(cscnum).MustZD > 0 Then
                        For mockj = 1 To Vjsd(cscnum).MustZD

                            ZDresult = FunMustZD(ThisView, Vjsd(cscnum).ScZ)

                            .Range("A" + CStr(jsjcount)).Value = VarTitle + CStr(InsteadNum)
                            .Range("B" + CStr(jsjcount)).Value = ZDresult.Hview * Xunit
                            .Range("D" + CStr(jsjcount)).Value = ZDresult.Qview * Xunit
                            .Range("E" + CStr(jsjcount)).Value = ZDresult.eyeHeiht
                            If ShowZdgc Then
                                .Range("F" + CStr(jsjcount)).Value = ZDresult.Z
                            End If
                            ThisView = ZDresult.eyeHeiht

                            jsjcount = jsjcount + 1
                            InsteadNum = InsteadNum + 1
                        Next
                    End If
                    If Vjsd(cscnum).InvertedRule = False Then
                        ' Loops until the point is strictly between TcMin and TcMax below the
                        ' instrument height; each pass writes a turning-point row and moves the
                        ' height.
                        While Not (ThisView - Vjsd(cscnum).ScZ < TcMax And ThisView - Vjsd(cscnum).ScZ > TcMin)
                            ZDresult = FunZD(ThisView, Vjsd(cscnum).ScZ)

                            .Range("A" + CStr(jsjcount)).Value = VarTitle + CStr(InsteadNum)
                            .Range("B" + CStr(jsjcount)).Value = ZDresult.Hview * Xunit
                            .Range("D" + CStr(jsjcount)).Value = ZDresult.Qview * Xunit
                            .Range("E" + CStr(jsjcount)).Value = ZDresult.eyeHeiht
                            If ShowZdgc Then
                                .Range("F" + CStr(jsjcount)).Value = ZDresult.Z
                            End If
                            ThisView = ZDresult.eyeHeiht

                            jsjcount = jsjcount + 1
                            InsteadNum = InsteadNum + 1
                        End While
                    Else
                        ' For an inverted staff, the point must be above the instrument, between
                        ' DcMin and DcMax metres.
                        While Not (ThisView - Vjsd(cscnum).ScZ > -DcMax And ThisView - Vjsd(cscnum).ScZ < -DcMin)
                            ZDresult = FunInsteadZD(ThisView, Vjsd(cscnum).ScZ)
                            .Range("A" + CStr(jsjcount)).Value = VarTitle + CStr(InsteadNum)
                            .Range("B" + CStr(jsjcount)).Value = ZDresult.Hview * Xunit
                            .Range("D" + CStr(jsjcount)).Value = ZDresult.Qview * Xunit
                            .Range("E" + CStr(jsjcount)).Value = ZDresult.eyeHeiht
                            If ShowZdgc Then
                                .Range("F" + CStr(jsjcount)).Value = ZDresult.Z
                            End If
                            ThisView = ZDresult.eyeHeiht

                            jsjcount = jsjcount + 1
                            InsteadNum = InsteadNum + 1
                        End While

                    End If
                    ' The offset either goes in its own column or is appended to the station name.
                    If ShowPjOnInfo Then
                        .Range("A" + CStr(jsjcount)).Value = SelfTrim(Vjsd(cscnum).Zh)
                        .Range("I" + CStr(jsjcount)).Value = Vjsd(cscnum).Pj
                    Else
                        .Range("A" + CStr(jsjcount)).Value = SelfTrim(Vjsd(cscnum).Zh & Vjsd(cscnum).Pj)
                    End If

                    .Range("F" + CStr(jsjcount)).Value = Vjsd(cscnum).ScZ
                    ' A zero design elevation is treated as absent, leaving G and H blank;
                    ' otherwise H holds measured minus design in millimetres.
                    If Vjsd(cscnum).SjZ = 0 Then
                        .Range("G" + CStr(jsjcount)).Value = ""
                        .Range("H" + CStr(jsjcount)).Value = ""
                    Else
                        .Range("G" + CStr(jsjcount)).Value = Vjsd(cscnum).SjZ
                        .Range("H" + CStr(jsjcount)).Value = (Vjsd(cscnum).ScZ - Vjsd(cscnum).SjZ) * 1000

                    End If

                    '非常重要，处理最后一个检定点
                    If cscnum = UBound(Vjsd) Then
                        .Range("D" + CStr(jsjcount)).Value = (ThisView - Vjsd(cscnum).ScZ) * Xunit
                    Else
                        If ShowZjd Then
                            .Range("C" + CStr(jsjcount)).Value = (ThisView - Vjsd(cscnum).ScZ) * Xunit
                        Else
                            .Range("D" + CStr(jsjcount)).Value = (ThisView - Vjsd(cscnum).ScZ) * Xunit
                        End If

                    End If

                    jsjcount = jsjcount + 1
                Next
                ' n is InsteadNum, one more than the number of turning points written; e.g. 8
                ' turning points give n=9 and ±18.
                .Range("I2").Value = "±6√n=±" & myRound(6 * InsteadNum ^ 0.5, 0)

            End With
            Return 1
        End If
        Return 0
err1:
        Return 0
    End Function
    ''' <summary>
    ''' Turns a numeric offset into a side-and-distance label, e.g. "-3.5" gives "左3.5米" and "2"
    ''' gives "右2米". Zero gives "中" unless zero is False, non-numeric text is returned trimmed, and
    ''' an error yields "-1".
    ''' </summary>
    Public Function FormatPj(ByVal strA As String, Optional ByVal zero As Boolean = True) As String
        On Error GoTo err1
        If strA = "" Then
            Return ""
        End If
        strA = Trim(strA)
        If IsNumeric(strA) Then
            If CDbl(strA) < 0 Then
                Return "左" + Format(Math.Abs(CDbl(strA)), "0.###") + "米"
            ElseIf CDbl(strA) = 0 Then
                If zero Then
                    Return "中"
                Else
                    Return "右" + Format(CDbl(strA), "0.###") + "米"
                End If
            Else
                Return "右" + Format(CDbl(strA), "0.###") + "米"
            End If
        End If
        Return strA
err1:
        Return "-1"
    End Function
    ''' <summary>
    ''' Removes every space, not only leading and trailing ones.
    ''' </summary>
    Public Function SelfTrim(ByVal X As String) As String
        Return Replace(X, " ", "")
    End Function
    ''' <summary>
    ''' Returns a whole number from lowerbound to upperbound inclusive, e.g. Xrand(-3, 3) gives one
    ''' of seven values. Callers scale metres by 1000 so a draw is in millimetres, and Double
    ''' arguments are rounded to Integer on the way in.
    ''' </summary>
    Public Function Xrand(ByVal lowerbound As Integer, ByVal upperbound As Integer) As Integer
        Randomize()
        Return Int((upperbound - lowerbound + 1) * Rnd() + lowerbound)
    End Function
    ''' <summary>
    ''' Returns text, not a number. Whole values come back unchanged; others are formatted with up
    ''' to Digit decimals and no trailing zeros, e.g. 1.23456 with 3 gives "1.235" and 2.5 gives
    ''' "2.5". Digit 0 rounds to a whole number.
    ''' </summary>
    Public Function myRound(ByVal SrcNumber As Double, Optional ByVal Digit As Integer = 2) As String

        Dim strx As String

        strx = New String("#"c, Digit)

        Digit = Math.Abs(Digit)
        If Fix(SrcNumber) = SrcNumber Then
            Return SrcNumber
        Else
            If Digit > 0 Then
                strx = "0." + strx
                Return Format(SrcNumber, strx)
            Else
                Return Format(SrcNumber, "0")
            End If
        End If
    End Function
End Module
