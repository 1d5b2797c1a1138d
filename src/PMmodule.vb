''' <summary>
''' Builds two stake-out check sheets in the workbook from the input sheet. FunWriteB1 reads the
''' station and backsight points and the visible point rows into PMjsdData, adding a random offset
''' to each design coordinate to make a measured one, then calls FunClacSZ unless A6 holds the skip
''' text. FunClacSZ writes both sheets, using AddSheet to extend row formatting and the azimuth,
''' distance and angle-text helpers. State passes through the shared xlSheet, xlBook and xlApp
''' objects and the CZD, HSD and PMjsdData fields, so FunWriteB1 must run before FunClacSZ.
''' </summary>
Module PMmodule

    Public Structure PMpoint
        Public Name As String
        Public X As Double
        Public Y As Double
        Public Z As Double
    End Structure

    Public Structure PMsrcData
        Public Zh As String '桩号
        Public Pj As String '偏距
        Public sjX As Double '设计X
        Public sjY As Double '设计Y
        Public scX As Double '实测X
        Public scY As Double '实测Y
    End Structure

    ''' <summary>
    ''' Filled by FunWriteB1 and read by FunClacSZ; after FunWriteB1 it holds at least one element.
    ''' </summary>
    Public PMjsdData As PMsrcData()

    Public CZD As PMpoint
    Public HSD As PMpoint

    ''' <summary>
    ''' Limits passed to Xrand for each offset; the result is divided by 1000 before it is added, so
    ''' they are in thousandths of the coordinate unit.
    ''' </summary>
    Public PmdMin, PmdMax As Double

    Public Sub FunWriteB1()
        '写中桩点及后视点，并计算水平角及和距离
        Dim i, j As Integer
        xlSheet = xlBook.Worksheets("数据输入")
        With xlSheet

            
            CZD.Name = Trim(.Range("A6").Value)
            ' The skip text only stops the call to FunClacSZ; the point rows are still read below.
            If CZD.Name = "不计算" Then
                IsCalcPM = False
            Else
                IsCalcPM = True
            End If
            CZD.X = Val(.Range("B4").Value)
            CZD.Y = Val(.Range("B5").Value)
            CZD.Z = Val(.Range("B6").Value)

            HSD.Name = Trim(.Range("C6").Value)
            HSD.X = Val(.Range("D4").Value)
            HSD.Y = Val(.Range("D5").Value)
            HSD.Z = Val(.Range("D6").Value)


            i = 0
            'A、取表格中的信息
            ReDim Preserve PMjsdData(i)
            ' j starts at 0, so reading begins at row 8. The loop ends at the first visible row
            ' with an empty column A. Hidden rows are skipped whatever they hold, so a hidden
            ' blank row does not end the list. Len compared with Nothing is a test against 0.
            Do Until .Rows(CStr(j + 8) & ":" & CStr(j + 8)).Hidden = False And Len(.Range("A" & CStr(j + 8)).Value) = Nothing
                If Len(.Range("A" & CStr(j + 8)).Value) <> Nothing And .Rows(CStr(j + 8) & ":" & CStr(j + 8)).Hidden = False Then
                    ReDim Preserve PMjsdData(i)

                    PMjsdData(i).Zh = .Range("A" & CStr(j + 8)).Text
                    PMjsdData(i).Pj = FormatPj(.Range("B" & CStr(j + 8)).Text, True)
                    PMjsdData(i).sjX = myRound(Val(.Range("C" & CStr(j + 8)).Value), 3)
                    PMjsdData(i).sjY = myRound(Val(.Range("D" & CStr(j + 8)).Value), 3)

                    ' E.g. design X 100.000 and an Xrand result of 3 give measured X 100.003.
                    PMjsdData(i).scX = PMjsdData(i).sjX + Xrand(PmdMin, PmdMax) / 1000 '实测X
                    PMjsdData(i).scY = PMjsdData(i).sjY + Xrand(PmdMin, PmdMax) / 1000 '实测Y

                    i = i + 1
                    j = j + 1
                Else
                    j = j + 1
                End If
            Loop

        End With

        If IsCalcPM = True Then
            Call FunClacSZ(CZD, HSD)
        End If


    End Sub
    Public Function FunClacSZ(P1 As PMpoint, P2 As PMpoint) As Integer

        ' Any error is shown and returns 0, leaving the sheets as far as they were written; success
        ' returns 1.
        On Error GoTo ErrHandler
        Dim S, IW As String

        ' Azimuth and distance from the station to the backsight, written into the header of both
        ' sheets.
        IW = FunCalcWstring(FunCalcW(P1, P2))
        S = FunCalcDistance(P1, P2)


        '写放线记录表
        xlSheet = xlBook.Worksheets("放线记录表")

        Dim i As Integer
        Dim PointA, PointB As PMpoint


        With xlSheet
            .Range("B3").Value = P1.Name
            .Range("D3").Value = "Ｘ＝" & P1.X
            .Range("D4").Value = "Ｙ＝" & P1.Y
            .Range("D5").Value = "Ｈ＝" & P1.Z
            .Range("G3").Value = P2.Name
            .Range("J3").Value = "Ｘ＝" & P2.X
            .Range("J4").Value = "Ｙ＝" & P2.Y
            .Range("J5").Value = "Ｈ＝" & P2.Z

            .Range("N3").Value = "S = " & myRound(CDbl(S), 3) & "  米"
            .Range("N4").Value = "ɑ = " & IW
            ' Cleared before AddSheet, so copying row 8 carries only its formatting down.
            .Range("A8:S1048576").ClearContents()

            AddSheet(UBound(PMjsdData))

            For i = 0 To UBound(PMjsdData)

                If ShowPjOnInfo = True Then '添加偏距
                    .Range("A" & CStr(i + 8)).Value = PMjsdData(i).Zh
                    .Range("P" & CStr(i + 8)).Value = PMjsdData(i).Pj
                Else
                    .Range("A" & CStr(i + 8)).Value = PMjsdData(i).Zh & PMjsdData(i).Pj
                End If

                .Range("C" & CStr(i + 8)).Value = PMjsdData(i).sjX  '设计X
                .Range("E" & CStr(i + 8)).Value = PMjsdData(i).sjY  '设计Y

                PointA.X = PMjsdData(i).sjX
                PointA.Y = PMjsdData(i).sjY

                PointB.X = PMjsdData(i).scX
                PointB.Y = PMjsdData(i).scY

                ' Uses the module's CZD rather than P1; the two are the same point when called
                ' from FunWriteB1.
                .Range("G" & CStr(i + 8)).Value = FunCalcWstring(FunCalcW(CZD, PointA)) '测角1
                .Range("I" & CStr(i + 8)).Value = myRound(FunCalcDistance(CZD, PointA), 3) '测距1

                .Range("K" & CStr(i + 8)).Value = FunCalcWstring(FunCalcW(CZD, PointB)) '测角2
                .Range("M" & CStr(i + 8)).Value = myRound(FunCalcDistance(CZD, PointB), 3) '测距2

                ' Reads back the cells already rounded to 3 places, e.g. I 52.341 and M 52.346
                ' give 5.
                .Range("O" & CStr(i + 8)).Value = myRound((.Range("M" & CStr(i + 8)).Value - .Range("I" & CStr(i + 8)).Value) * 1000, 0) '差值

            Next
        End With

        '写偏距检测表
        xlSheet = xlBook.Worksheets("平面位置检测表")

        With xlSheet
            .Range("B3").Value = P1.Name
            .Range("D3").Value = "Ｘ＝" & P1.X
            .Range("D4").Value = "Ｙ＝" & P1.Y
            .Range("D5").Value = "Ｈ＝" & P1.Z
            .Range("G3").Value = P2.Name
            .Range("J3").Value = "Ｘ＝" & P2.X
            .Range("J4").Value = "Ｙ＝" & P2.Y
            .Range("J5").Value = "Ｈ＝" & P2.Z
            .Range("M3").Value = "S =  " & myRound(CDbl(S), 3) & "  米"
            .Range("M4").Value = "ɑ =  " & IW
            .Range("A8:Q1048576").ClearContents()

            AddSheet(UBound(PMjsdData))

            For i = 0 To UBound(PMjsdData)

                If ShowPjOnInfo = True Then '添加偏距
                    .Range("A" & CStr(i + 8)).Value = PMjsdData(i).Zh
                    .Range("P" & CStr(i + 8)).Value = PMjsdData(i).Pj
                Else
                    .Range("A" & CStr(i + 8)).Value = PMjsdData(i).Zh & PMjsdData(i).Pj
                End If


                .Range("C" & CStr(i + 8)).Value = PMjsdData(i).sjX  '设计X
                .Range("E" & CStr(i + 8)).Value = PMjsdData(i).sjY  '设计Y
                .Range("G" & CStr(i + 8)).Value = PMjsdData(i).scX  '实测X
                .Range("I" & CStr(i + 8)).Value = PMjsdData(i).scY  '实测Y

                ' E.g. design 100.000 and measured 100.003 give 3; a Y shift of -0.004 gives -4 in
                ' M.
                .Range("K" & CStr(i + 8)).Value = myRound((PMjsdData(i).scX - PMjsdData(i).sjX) * 1000, 0) '偏差X
                .Range("M" & CStr(i + 8)).Value = myRound((PMjsdData(i).scY - PMjsdData(i).sjY) * 1000, 0) '偏差Y

                PointA.X = PMjsdData(i).sjX
                PointA.Y = PMjsdData(i).sjY
                PointB.X = PMjsdData(i).scX
                PointB.Y = PMjsdData(i).scY

                ' Plane distance between measured and design points in thousandths; with the
                ' shifts above, (3² + 4²)^0.5 gives 5.
                .Range("O" & CStr(i + 8)).Value = myRound(FunCalcDistance(PointB, PointA) * 1000, 0)

            Next
        End With
        ' Returns before the label, so the handler runs only after an error.
        Return 1

ErrHandler:
        MsgBox(Err.Description, , "Error")
        Return 0

    End Function


    Public Sub AddSheet(N As Integer)
        With xlSheet
            .Activate()
            ' N is the UBound, so copying starts at 13 points. For example, 20 points give N = 19,
            ' and row 8 is pasted over rows 9 to 27. The sheet is activated first because Select
            ' works only on the active sheet.
            If N > 11 Then
                .Range("A8:S8").Copy()
                .Range("A9:S" & CStr(N + 8)).Select()
                xlSheet.Paste()
                xlApp.CutCopyMode = False
                .Range("A8").Select()
            End If
        End With
    End Sub

    Public Function FunCalcDistance(PointA As PMpoint, PointB As PMpoint) As Double
        ' Plane distance only; Z is ignored.
        FunCalcDistance = ((PointB.X - PointA.X) ^ 2 + (PointB.Y - PointA.Y) ^ 2) ^ 0.5
    End Function
    ''' <summary>
    ''' Azimuth in degrees, clockwise from +X toward +Y, in [0, 360). For example, dX 1 and dY 1
    ''' give 45, dX 0 and dY 1 give 90, and dX 1 and dY -1 give 315. Equal points give 0.
    ''' </summary>
    Public Function FunCalcW(PointA As PMpoint, PointB As PMpoint) As Double
        If PointB.Y - PointA.Y = 0 Then
            If PointB.X - PointA.X <> 0 Then
                FunCalcW = 90 - 90 * Math.Sign(PointB.X - PointA.X)
            Else
                FunCalcW = 0
            End If
        Else
            FunCalcW = 180 - 90 * Math.Sign(PointB.Y - PointA.Y) - Math.Atan((PointB.X - PointA.X) / (PointB.Y - PointA.Y)) * 180 / Math.PI
        End If
    End Function
    Public Function FunCalcWstring(W As Double) As String
        ' Degrees divided by 24 are treated as a fraction of a day, so [h] shows whole degrees
        ' past 24. For example, 45.5 gives 45°30′00.00″.
        FunCalcWstring = xlApp.WorksheetFunction.Text((W / 24), "[h]°mm′ss.00″")
    End Function
End Module
