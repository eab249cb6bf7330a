' Runs Fisher's exact test of independence on the table held in the shared dData and dSum data and
' appends a plain-text report to sDocu. On OK the dialog reads the tail option and significance
' level and resets per-run state. It builds the observed table with its margins in iRCOri and a
' working copy in iRC, then prints the table and hypotheses. It then chooses a routine by shape:
' 2x2, 2x3 to 2x5, 3x2 to 5x2, or 3x3. Each routine enumerates every table with the same margins
' by looping over the free cells of iRC, scores each with findPfromHyperGeo, and sums the ones no
' more probable than the observed table. A 2x2 table also gets a per-table listing, a one-sided
' option and a normal approximation; other shapes whose expected counts all reach 7 get chi-square
' advice instead.
Option Explicit On

Public Class dlgFisherExact
    ''' <summary>
    ''' dT1 holds the probability of the observed table, set at the start of each doFisher routine;
    ''' dT2 holds the probability of the table currently being enumerated.
    ''' </summary>
    Dim dT1 As Double
    Dim dT2 As Double
    Dim dP1 As Double
    Dim dP2 As Double
    Dim dLeft As Double
    ''' <summary>
    ''' In the 2x2 case, dLeft and dRight sum the tables at most as probable as the observed one,
    ''' found before and after it in enumeration order; dTwo is the two-sided sum for the larger
    ''' shapes.
    ''' </summary>
    Dim dRight As Double
    Dim dTwo As Double
    ''' <summary>
    ''' iPosExact is the loop index where doFisher2By2 met the observed table; iPosGreater is the
    ''' index of the last table more probable than it, and zero means none was recorded.
    ''' </summary>
    Dim iPosExact As Integer
    Dim iPosGreater As Integer
    ''' <summary>
    ''' iRow and iCol are one past the row and column counts. That extra row holds the column
    ''' totals, that extra column holds the row totals, and (iRow, iCol) holds the grand total;
    ''' index 0 is never used.
    ''' </summary>
    Dim iRow As Integer
    Dim iCol As Integer
    ''' <summary>
    ''' iRCOri keeps the observed table unchanged. iRC starts as a copy, and its interior cells are
    ''' overwritten during enumeration while its margins stay fixed.
    ''' </summary>
    Dim iRCOri(,) As Integer
    Dim iRC(,) As Integer
    ''' <summary>
    ''' Counts the tables that pass every non-negativity check and so get scored.
    ''' </summary>
    Dim iHowManyTables As Integer
    ''' <summary>
    ''' 1 means one-tailed and 2 means two-tailed, as read from the option buttons.
    ''' </summary>
    Dim iWhichOpt As Integer
    ''' <summary>
    ''' The Single copy is what the report prints; the Double copy is what sayLess and sayComments
    ''' compare p-values against.
    ''' </summary>
    Dim sSigLevel As Single
    Dim dSigLevel As Double

    Private Sub dlgFisherExact_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        activateOtherForms()
    End Sub

    Private Sub dlgFisherExact_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The dialog is centred inside frmMain.
        Me.MdiParent = frmMain
        Me.Top = (frmMain.Height - Me.Height) / 2
        Me.Left = (frmMain.Width - Me.Width) / 2
        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Items.Add("0.5%")
            .Items.Add("0.1%")
            ' 5% together with the two-tailed option below are the defaults shown when the dialog
            ' opens.
            .Text = "5%"
        End With
        optOneTailed.Checked = False
        optTwoTailed.Checked = True
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' The order matters: fillZeros sizes the arrays before makeOriMatrix fills them, and
        ' showTable prints iRC before any doFisher routine overwrites its cells.
        activateOtherForms()
        readWhichOpt()
        readSigLevel()
        fillZeros()
        makeOriMatrix()
        showTable()
        showTitle()
        ' The 2x2 shape is tested before areAllExpSeven, so a 2x2 table always gets the exact test
        ' and the normal approximation. Every other shape gets chi-square advice when all its
        ' expected counts are at least 7, and is enumerated only if its shape is listed here.
        If iGroupSu = 2 And iLess = 2 Then
            doFisher2By2()
            sayProb()
            doNormalApprox()
        ElseIf areAllExpSeven() Then
            sayUseChiSquare()
        ElseIf iGroupSu = 2 And iLess = 3 Then
            doFisher2By3()
            sayProb2()
        ElseIf iGroupSu = 2 And iLess = 4 Then
            doFisher2By4()
            sayProb2()
        ElseIf iGroupSu = 2 And iLess = 5 Then
            doFisher2By5()
            sayProb2()
        ElseIf iGroupSu = 3 And iLess = 2 Then
            doFisher3By2()
            sayProb2()
        ElseIf iGroupSu = 4 And iLess = 2 Then
            doFisher4By2()
            sayProb2()
        ElseIf iGroupSu = 5 And iLess = 2 Then
            doFisher5By2()
            sayProb2()
        ElseIf iGroupSu = 3 And iLess = 3 Then
            doFisher3By3()
            sayProb2()
        Else
            sayTooBigDimension()
        End If

        ' This runs on every branch, after whatever result or message that branch appended to
        ' sDocu.
        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub readWhichOpt()
        If optOneTailed.Checked Then
            iWhichOpt = 1
        Else
            iWhichOpt = 2
        End If
    End Sub

    Private Sub readSigLevel()
        ' The combo text is converted with 0.05 passed as the second argument, so typed values as
        ' well as listed ones go through changePercent2Decimal.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
        dSigLevel = sSigLevel
    End Sub

    ''' <summary>
    ''' ReDim without Preserve gives fresh zero-filled arrays of size (iRow, iCol), so this must run
    ''' before makeOriMatrix. The dTwo cleared here is what the 2x4, 2x5, 3x2, 4x2, 5x2 and 3x3
    ''' routines add into, since only doFisher2By3 clears it itself.
    ''' </summary>
    Private Sub fillZeros()
        dT1 = 0
        dT2 = 0
        dP1 = 0
        dP2 = 0
        dLeft = 0
        dRight = 0
        dTwo = 0
        iPosExact = 0
        iPosGreater = 0
        iRow = iGroupSu + 1
        iCol = iLess + 1
        ReDim iRCOri(iRow, iCol)
        ReDim iRC(iRow, iCol)
        iHowManyTables = 0
    End Sub

    Private Sub makeOriMatrix()
        Dim i, j As Integer
        ' The grand total starts at zero and is built from dSum in the next loop.
        iRCOri(iRow, iCol) = 0
        For i = 1 To iGroupSu
            For j = 1 To iLess
                ' Each dData value is converted to Integer when stored, because the table arrays
                ' are Integer.
                iRCOri(i, j) = dData(i, j)
            Next j
        Next i
        For i = 1 To iGroupSu
            ' Row totals come from dSum rather than from adding up the cells, and the grand total
            ' is the sum of these row totals.
            iRCOri(i, iCol) = dSum(i)
            iRCOri(iRow, iCol) = iRCOri(iRow, iCol) + dSum(i)
        Next i
        For j = 1 To iLess
            ' Column totals, unlike row totals, are summed from the cells themselves.
            iRCOri(iRow, j) = 0
        Next j
        For i = 1 To iGroupSu
            For j = 1 To iLess
                iRCOri(iRow, j) = iRCOri(iRow, j) + dData(i, j)
            Next j
        Next i
        ' The copy includes the margin row and column, which the enumeration loops read as fixed
        ' constraints.
        For i = 1 To iRow
            For j = 1 To iCol
                iRC(i, j) = iRCOri(i, j)
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Prints iRC, which matches iRCOri only until enumeration starts. Each column takes 8
    ''' characters, so the dashes line up with the cells and labels.
    ''' </summary>
    Private Sub showTable()
        Dim i, j As Integer

        sDocu &= "CONTINGENCY TABLE" & vbCrLf
        sDocu &= vbCrLf
        sDocu &= "         |"
        For j = 1 To iLess
            sDocu &= writeStringRight(5, "C")
            ' Field widths of 5 for "C" and 3 for the number give 8 characters; the last column
            ' uses 5 + 2 + "|" = 8 instead, so the border falls where the dashes end.
            If j < iLess Then
                sDocu &= writeIntegerLeft(3, j)
            Else
                sDocu &= writeIntegerLeft(2, j) & "|"
            End If
        Next j
        sDocu &= "  TOTAL " & vbCrLf
        sDocu &= "  "
        For j = 1 To iLess
            sDocu &= "-------+"
        Next j
        sDocu &= "-------+--------" & vbCrLf
        For i = 1 To iGroupSu
            ' "     R" plus a 3-wide index plus "|" makes 10 characters, the same width as the
            ' header's leading "         |".
            sDocu &= "     R" & writeIntegerLeft(3, i) & "|"
            For j = 1 To iLess
                ' Each cell takes 6 characters plus a 2-character gap (or " |" at the end),
                ' matching the 8-character "-------+" segments.
                sDocu &= writeIntegerRight(6, iRC(i, j))
                If j < iLess Then
                    sDocu &= "  "
                Else
                    sDocu &= " |"
                End If
            Next j
            sDocu &= writeIntegerRight(6, iRC(i, iCol)) & vbCrLf
        Next i
        sDocu &= "  "
        For j = 1 To iLess
            sDocu &= "-------+"
        Next j
        sDocu &= "-------+--------" & vbCrLf
        sDocu &= "   TOTAL |"
        For j = 1 To iLess
            sDocu &= writeIntegerRight(6, iRC(iRow, j))
            If j < iLess Then
                sDocu &= "  "
            Else
                sDocu &= " |"
            End If
        Next j
        sDocu &= writeIntegerRight(6, iRC(iRow, iCol)) & vbCrLf
        sDocu &= vbCrLf
        sDocu &= vbCrLf
    End Sub

    Private Sub showTitle()
        Dim s As String = ""
        s &= "FISHER'S EXACT TEST" & vbCrLf
        s &= vbCrLf
        s = s & "  Ho: Row and column categories are independent, or" & vbCrLf
        s = s & "      There is no association between rows and columns." & vbCrLf
        s = s & "  Ha: Not Ho, or" & vbCrLf
        s = s & "      There is a significant association between rows and columns." & vbCrLf & vbCrLf
        ' sSigLevel is the Single value, so a 5% choice prints as 0.05.
        s &= "      (Significance Level = " & sSigLevel & ")" & vbCrLf
        s = s & vbCrLf
        s = s & vbCrLf

        sDocu = sDocu & s
    End Sub

    ''' <summary>
    ''' The expected count of a cell is row total × column total / grand total. For example, 20 × 15
    ''' / 40 = 7.5 passes, and the first cell under 7 returns False at once. For row i, the columns
    ''' checked run to iElement(i).
    ''' </summary>
    Function areAllExpSeven() As Boolean
        Dim i, j As Integer
        For i = 1 To iGroupSu
            For j = 1 To iElement(i)
                If iRC(i, iCol) * iRC(iRow, j) / iRC(iRow, iCol) < 7 Then
                    areAllExpSeven = False
                    Exit Function
                End If
            Next j
        Next i
        areAllExpSeven = True
    End Function

    ''' <summary>
    ''' Appended instead of any exact calculation when a shape other than 2x2 passes areAllExpSeven.
    ''' </summary>
    Private Sub sayUseChiSquare()
        sDocu = sDocu & "  When each value in your sample is greater than 9, "
        sDocu = sDocu & "you may use Chi-Square Independence Test instead of Fisher's Exact Test." & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub

    ''' <summary>
    ''' With all margins fixed, a 2x2 table is set by its top-left cell i, and the other three cells
    ''' follow from the margins. Each feasible table is listed with its probability and marked
    ''' against the observed one.
    ''' </summary>
    Private Sub doFisher2By2()
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim iLenMax As Integer = 0
        Dim iBoundMax As Integer
        ' No cell can exceed the grand total, so its digit count is enough width for every cell in
        ' the listing; for example, N = 125 gives width 3.
        iLenMax = Len(iRC(iRow, iCol).ToString)
        dT1 = findPfromHyperGeo(iRCOri)
        ' This bound can overshoot, and infeasible values are dropped by the negative checks. With
        ' row totals 3,2 and column totals 2,3, the bound is 5, but only i = 0, 1, 2 survive: i =
        ' 3 gives iRC(2,1) = 2 - 3 = -1.
        iBoundMax = iRC(1, iCol) + iRC(iRow, 1)
        For i = 0 To iBoundMax
            iRC(1, 1) = i
            iRC(1, 2) = iRC(1, iCol) - i
            If iRC(1, 2) < 0 Then
                Continue For
            End If
            iRC(2, 1) = iRC(iRow, 1) - iRC(1, 1)
            If iRC(2, 1) < 0 Then
                Continue For
            End If
            ' Cell (2,2) comes from column 2, and row 2's total then holds by itself because the
            ' column totals add up to the grand total.
            iRC(2, 2) = iRC(iRow, 2) - iRC(1, 2)
            If iRC(2, 2) < 0 Then
                Continue For
            End If
            iHowManyTables = iHowManyTables + 1
            dT2 = findPfromHyperGeo(iRC)
            sDocu &= "     P("
            For j = 1 To iGroupSu
                For k = 1 To iLess
                    sDocu &= writeIntegerRight(iLenMax, iRC(j, k))
                    If k < iLess Then
                        sDocu &= " "
                    Else
                        sDocu &= ""
                    End If
                Next k
                If j < iGroupSu Then
                    sDocu &= "/"
                Else
                    sDocu &= ""
                End If
            Next j
            ' Each probability is printed twice: with iDeciP decimals and in scientific form, such
            ' as 1.23e-4.
            sDocu &= ") = " & writeDouble(iDeciP, dT2) & "  (" & Format(dT2, "0.00e0") & ")"
            ' The observed table is recognised by matching cell (1,1) and an equal probability.
            ' Tables within a relative 1e-7 above dT1, which allows for rounding, count as no more
            ' probable. They go to dLeft until iPosExact has been set, and to dRight after that.
            If iRCOri(1, 1) = iRC(1, 1) And dT1 = dT2 Then
                sDocu &= "(*)" & vbCrLf
                iPosExact = i
            ElseIf dT2 = dT1 Then
                sDocu &= " * " & vbCrLf
                If iPosExact > 0 Then
                    dRight += dT2
                Else
                    dLeft += dT2
                End If
            ElseIf dT2 <= dT1 * (1 + 1E-7) Then
                sDocu &= " * " & vbCrLf
                If iPosExact > 0 Then
                    dRight += dT2
                Else
                    dLeft += dT2
                End If
            Else
                ' This is overwritten each time, so it ends as the index of the last table that is
                ' more probable than the observed one.
                iPosGreater = i
                sDocu &= vbCrLf
            End If
        Next i
        sDocu &= vbCrLf
    End Sub

    Private Sub sayProb()
        Dim ss As String
        Dim dProb As Double
        ' Each tail includes the observed probability once. The local dTwo shadows the field and
        ' adds both tails and the observed table. For example, dLeft 0.1, dT1 0.3 and dRight 0.05
        ' give left 0.4, right 0.35 and two-sided 0.45.
        Dim dleft1 = dLeft + dT1
        Dim dright1 = dT1 + dRight
        Dim dTwo = dLeft + dT1 + dRight
        sDocu &= "    " & iHowManyTables & " data tables are used to find p-value." & vbCrLf
        sDocu &= vbCrLf
        If iWhichOpt = 1 Then
            sDocu &= "    One-sided P = "
            ' When no more-probable table was recorded, both tails are printed, and the smaller
            ' one decides the verdict.
            If iPosGreater = 0 Then
                sDocu &= writeDD(dleft1) & "  OR  " & writeDD(dright1) & vbCrLf
                If dleft1 < dright1 Then
                    dProb = dleft1
                Else
                    dProb = dright1
                End If
                sDocu &= sayComments(dProb)
            Else
                ' If the observed table comes before the last more-probable table, those tables
                ' lie to its right, so the left tail is the one reported.
                If iPosExact < iPosGreater Then
                    sDocu &= writeDD(dleft1) & sayLess(dleft1) & vbCrLf & vbCrLf
                    sDocu &= sayComments(dleft1)
                Else
                    sDocu &= writeDD(dright1) & sayLess(dright1) & vbCrLf & vbCrLf
                    sDocu &= sayComments(dright1)
                End If
            End If
        Else
            ss = "    Two-sided P = " & writeDD(dTwo) & sayLess(dTwo) & vbCrLf & vbCrLf
            sDocu &= ss
            sDocu &= sayComments(dTwo)
        End If
        sDocu &= vbCrLf
        sDocu &= vbCrLf
    End Sub

    ''' <summary>
    ''' The comparison is strict, so a p-value exactly equal to the level prints " &gt; ".
    ''' </summary>
    Function sayLess(ByVal dProb As Double) As String
        Dim ss As String = ""
        If dProb < dSigLevel Then
            ss = ss & " < " & sSigLevel
        Else
            ss = ss & " > " & sSigLevel
        End If
        Return ss
    End Function

    ''' <summary>
    ''' This uses the same strict comparison as sayLess, so the printed sign and the verdict always
    ''' agree.
    ''' </summary>
    Function sayComments(ByVal dProb As Double) As String
        Dim ss As String = ""
        If dProb < dSigLevel Then
            ss = ss & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            ss = ss & "    There would be a significant association between rows and columns." & vbCrLf
        Else
            ss = ss & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            ss = ss & "    There is no evidence to support the alternative hypothesis." & vbCrLf
        End If
        Return ss
    End Function

    ''' <summary>
    ''' Approximates cell (1,1) as normal, using the hypergeometric mean and variance under fixed
    ''' margins, and reports Z both without and with a continuity correction. The local dTwo, dP1
    ''' and dP2 shadow the fields of the same name.
    ''' </summary>
    Private Sub doNormalApprox()
        Dim d As Double
        Dim dOne As Double
        Dim dTwo As Double
        Dim dTwoC As Double
        Dim dZ As Double
        Dim dZC As Double
        Dim dP1 As Double
        Dim dP2 As Double

        ' d is the expected count r1·c1/N. For the table [[2,1],[0,2]], this is 3·2/5 = 1.2.
        d = iRC(1, iCol) * iRC(iRow, 1) / iRC(iRow, iCol)
        ' The variance r1·c1·(N−r1)·(N−c1)/(N²·(N−1)) is built from d, then divided by N and by
        ' N−1. In the example, 1.2·2·3/5/4 = 0.36, giving a standard deviation of 0.6.
        dOne = d * (iRC(iRow, iCol) - iRC(1, iCol)) * (iRC(iRow, iCol) - iRC(iRow, 1))
        dOne /= iRC(iRow, iCol)
        dOne /= (iRC(iRow, iCol) - 1)
        dTwo = dOne ^ 0.5
        ' In the example, Z = (2 − 1.2)/0.6 ≈ 1.33.
        dZ = (iRCOri(1, 1) - d) / dTwo
        ' The correction moves the observed count half a unit toward the mean. In the example, (2
        ' − 0.5 − 1.2)/0.6 = 0.5; an observed count equal to the mean takes the else branch.
        If iRCOri(1, 1) > d Then
            dZC = (iRCOri(1, 1) - 0.5 - d) / dTwo
        Else
            dZC = (iRCOri(1, 1) + 0.5 - d) / dTwo
        End If

        ' The p-value comes from findRightFromZ for a positive Z and from findLeftFromZ otherwise;
        ' the two-sided output doubles it.
        If dZ > 0 Then
            dP1 = findRightFromZ(dZ)
        Else
            dP1 = findLeftFromZ(dZ)
        End If

        If dZC > 0 Then
            dP2 = findRightFromZ(dZC)
        Else
            dP2 = findLeftFromZ(dZC)
        End If

        sDocu &= "NORMAL APPROXIMATION" & vbCrLf & vbCrLf
        sDocu &= "    Z = " & writeDD(dZ) & "  (without continuity correction)" & vbCrLf
        If iWhichOpt = 1 Then
            If dZ > 0 Then
                sDocu &= "    P(>Z) = "
            Else
                sDocu &= "    P(<Z) = "
            End If
            sDocu = sDocu & writeDD(dP1) & sayLess(dP1) & vbCrLf & vbCrLf
            sDocu &= sayComments(dP1)
        Else
            sDocu &= "    P(>|Z|) = "
            ' This reuses dTwo, whose standard deviation is no longer needed because both Z values
            ' are already computed.
            dTwo = 2 * dP1
            sDocu = sDocu & writeDD(dTwo) & sayLess(dTwo) & vbCrLf & vbCrLf
            sDocu &= sayComments(dTwo)
        End If
        sDocu &= vbCrLf
        sDocu &= vbCrLf

        sDocu &= "    Z = " & writeDD(dZC) & "  (with continuity correction)" & vbCrLf
        If iWhichOpt = 1 Then
            If dZC > 0 Then
                sDocu &= "    P(>Z) = "
            Else
                sDocu &= "    P(<Z) = "
            End If
            sDocu = sDocu & writeDD(dP2) & sayLess(dP2) & vbCrLf & vbCrLf
            sDocu &= sayComments(dP2)
        Else
            sDocu &= "    P(>|Z|) = "
            dTwoC = 2 * dP2
            sDocu = sDocu & writeDD(dTwoC) & sayLess(dTwoC) & vbCrLf & vbCrLf
            sDocu &= sayComments(dTwoC)
        End If
        sDocu &= vbCrLf
        sDocu &= vbCrLf
    End Sub

    ''' <summary>
    ''' In a 2x3 table, cells a and b of row 1 are free; cell (1,3) and all of row 2 follow from the
    ''' margins. Tables with probability ≤ dT1 are summed into dTwo with no tolerance, unlike the
    ''' 2x2 routine.
    ''' </summary>
    Private Sub doFisher2By3()
        Dim a As Integer
        Dim b As Integer
        Dim iMaxa As Integer
        Dim iMaxb As Integer
        dT1 = findPfromHyperGeo(iRCOri)
        dTwo = 0
        iMaxa = iRC(1, iCol) + iRC(iRow, 1)
        For a = 0 To iMaxa
            iMaxb = iRC(1, iCol) + iRC(iRow, 2)
            For b = 0 To iMaxb
                iRC(1, 1) = a
                iRC(1, 2) = b
                iRC(1, 3) = iRC(1, iCol) - a - b
                If iRC(1, 3) < 0 Then
                    ' Continue For here moves on to the next b, skipping tables that would need a
                    ' negative cell.
                    Continue For
                End If
                iRC(2, 1) = iRC(iRow, 1) - iRC(1, 1)
                If iRC(2, 1) < 0 Then
                    Continue For
                End If
                iRC(2, 2) = iRC(iRow, 2) - iRC(1, 2)
                If iRC(2, 2) < 0 Then
                    Continue For
                End If
                iRC(2, 3) = iRC(iRow, 3) - iRC(1, 3)
                If iRC(2, 3) < 0 Then
                    Continue For
                End If
                iHowManyTables = iHowManyTables + 1
                dT2 = findPfromHyperGeo(iRC)
                If dT2 <= dT1 Then
                    dTwo += dT2
                End If
            Next b
        Next a
    End Sub

    ''' <summary>
    ''' Three free cells in row 1 give (r1+c1+1)(r1+c2+1)(r1+c3+1) iterations; for example, r1 = 10
    ''' with column totals of 8 gives 19³ = 6859 passes, most of them rejected.
    ''' </summary>
    Private Sub doFisher2By4()
        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim iMaxa As Integer
        Dim iMaxb As Integer
        Dim iMaxc As Integer
        dT1 = findPfromHyperGeo(iRCOri)
        iMaxa = iRC(1, iCol) + iRC(iRow, 1)
        For a = 0 To iMaxa
            iMaxb = iRC(1, iCol) + iRC(iRow, 2)
            For b = 0 To iMaxb
                iMaxc = iRC(1, iCol) + iRC(iRow, 3)
                For c = 0 To iMaxc
                    iRC(1, 1) = a
                    iRC(1, 2) = b
                    iRC(1, 3) = c
                    ' The last row-1 cell takes whatever is left of the row total, and each row-2
                    ' cell is its column total minus the row-1 cell.
                    iRC(1, 4) = iRC(1, iCol) - a - b - c
                    If iRC(1, 4) < 0 Then
                        Continue For
                    End If
                    iRC(2, 1) = iRC(iRow, 1) - iRC(1, 1)
                    If iRC(2, 1) < 0 Then
                        Continue For
                    End If
                    iRC(2, 2) = iRC(iRow, 2) - iRC(1, 2)
                    If iRC(2, 2) < 0 Then
                        Continue For
                    End If
                    iRC(2, 3) = iRC(iRow, 3) - iRC(1, 3)
                    If iRC(2, 3) < 0 Then
                        Continue For
                    End If
                    iRC(2, 4) = iRC(iRow, 4) - iRC(1, 4)
                    If iRC(2, 4) < 0 Then
                        Continue For
                    End If
                    iHowManyTables = iHowManyTables + 1
                    dT2 = findPfromHyperGeo(iRC)
                    If dT2 <= dT1 Then
                        dTwo += dT2
                    End If
                Next c
            Next b
        Next a
    End Sub

    ''' <summary>
    ''' With four free cells in row 1, row 1's fifth cell and all of row 2 are derived from the
    ''' margins, and the cost grows as the product of four loop ranges.
    ''' </summary>
    Private Sub doFisher2By5()
        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim d As Integer
        Dim iMaxa As Integer
        Dim iMaxb As Integer
        Dim iMaxc As Integer
        Dim iMaxd As Integer
        dT1 = findPfromHyperGeo(iRCOri)
        iMaxa = iRC(1, iCol) + iRC(iRow, 1)
        For a = 0 To iMaxa
            iMaxb = iRC(1, iCol) + iRC(iRow, 2)
            For b = 0 To iMaxb
                iMaxc = iRC(1, iCol) + iRC(iRow, 3)
                For c = 0 To iMaxc
                    iMaxd = iRC(1, iCol) + iRC(iRow, 4)
                    For d = 0 To iMaxd
                        iRC(1, 1) = a
                        iRC(1, 2) = b
                        iRC(1, 3) = c
                        iRC(1, 4) = d
                        iRC(1, 5) = iRC(1, iCol) - a - b - c - d
                        If iRC(1, 5) < 0 Then
                            Continue For
                        End If
                        iRC(2, 1) = iRC(iRow, 1) - iRC(1, 1)
                        If iRC(2, 1) < 0 Then
                            Continue For
                        End If
                        iRC(2, 2) = iRC(iRow, 2) - iRC(1, 2)
                        If iRC(2, 2) < 0 Then
                            Continue For
                        End If
                        iRC(2, 3) = iRC(iRow, 3) - iRC(1, 3)
                        If iRC(2, 3) < 0 Then
                            Continue For
                        End If
                        iRC(2, 4) = iRC(iRow, 4) - iRC(1, 4)
                        If iRC(2, 4) < 0 Then
                            Continue For
                        End If
                        iRC(2, 5) = iRC(iRow, 5) - iRC(1, 5)
                        If iRC(2, 5) < 0 Then
                            Continue For
                        End If
                        iHowManyTables = iHowManyTables + 1
                        dT2 = findPfromHyperGeo(iRC)
                        If dT2 <= dT1 Then
                            dTwo += dT2
                        End If
                    Next d
                Next c
            Next b
        Next a
    End Sub

    ''' <summary>
    ''' In a 3x2 table, column 1 of rows 1 and 2 is free, and row 3's column-1 cell uses the
    ''' column-1 total. Each column-2 cell is its row total minus its column-1 cell, so column 2's
    ''' total then holds by itself.
    ''' </summary>
    Private Sub doFisher3By2()
        Dim a As Integer
        Dim b As Integer
        Dim iMaxa As Integer
        Dim iMaxb As Integer
        dT1 = findPfromHyperGeo(iRCOri)
        iMaxa = iRC(1, iCol) + iRC(iRow, 1)
        For a = 0 To iMaxa
            iMaxb = iRC(2, iCol) + iRC(iRow, 1)
            For b = 0 To iMaxb
                iRC(1, 1) = a
                iRC(2, 1) = b
                iRC(3, 1) = iRC(iRow, 1) - a - b
                If iRC(3, 1) < 0 Then
                    Continue For
                End If
                iRC(1, 2) = iRC(1, iCol) - iRC(1, 1)
                If iRC(1, 2) < 0 Then
                    Continue For
                End If
                iRC(2, 2) = iRC(2, iCol) - iRC(2, 1)
                If iRC(2, 2) < 0 Then
                    Continue For
                End If
                iRC(3, 2) = iRC(3, iCol) - iRC(3, 1)
                If iRC(3, 2) < 0 Then
                    Continue For
                End If
                iHowManyTables = iHowManyTables + 1
                dT2 = findPfromHyperGeo(iRC)
                If dT2 <= dT1 Then
                    dTwo += dT2
                End If
            Next b
        Next a
    End Sub

    ''' <summary>
    ''' The 4x2 routine follows the 3x2 pattern, with one more free cell in column 1 and one more
    ''' derived column-2 cell.
    ''' </summary>
    Private Sub doFisher4By2()
        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim iMaxa As Integer
        Dim iMaxb As Integer
        Dim iMaxc As Integer
        dT1 = findPfromHyperGeo(iRCOri)
        iMaxa = iRC(1, iCol) + iRC(iRow, 1)
        For a = 0 To iMaxa
            iMaxb = iRC(2, iCol) + iRC(iRow, 1)
            For b = 0 To iMaxb
                iMaxc = iRC(3, iCol) + iRC(iRow, 1)
                For c = 0 To iMaxc
                    iRC(1, 1) = a
                    iRC(2, 1) = b
                    iRC(3, 1) = c
                    iRC(4, 1) = iRC(iRow, 1) - a - b - c
                    If iRC(4, 1) < 0 Then
                        Continue For
                    End If
                    iRC(1, 2) = iRC(1, iCol) - iRC(1, 1)
                    If iRC(1, 2) < 0 Then
                        Continue For
                    End If
                    iRC(2, 2) = iRC(2, iCol) - iRC(2, 1)
                    If iRC(2, 2) < 0 Then
                        Continue For
                    End If
                    iRC(3, 2) = iRC(3, iCol) - iRC(3, 1)
                    If iRC(3, 2) < 0 Then
                        Continue For
                    End If
                    iRC(4, 2) = iRC(4, iCol) - iRC(4, 1)
                    If iRC(4, 2) < 0 Then
                        Continue For
                    End If
                    iHowManyTables = iHowManyTables + 1
                    dT2 = findPfromHyperGeo(iRC)
                    If dT2 <= dT1 Then
                        dTwo += dT2
                    End If
                Next c
            Next b
        Next a
    End Sub

    ''' <summary>
    ''' The 5x2 routine follows the same pattern, with four free column-1 cells; only tables with
    ''' every derived cell non-negative are scored.
    ''' </summary>
    Private Sub doFisher5By2()
        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim d As Integer
        Dim iMaxa As Integer
        Dim iMaxb As Integer
        Dim iMaxc As Integer
        Dim iMaxd As Integer
        dT1 = findPfromHyperGeo(iRCOri)
        iMaxa = iRC(1, iCol) + iRC(iRow, 1)
        For a = 0 To iMaxa
            iMaxb = iRC(2, iCol) + iRC(iRow, 1)
            For b = 0 To iMaxb
                iMaxc = iRC(3, iCol) + iRC(iRow, 1)
                For c = 0 To iMaxc
                    iMaxd = iRC(4, iCol) + iRC(iRow, 1)
                    For d = 0 To iMaxd
                        iRC(1, 1) = a
                        iRC(2, 1) = b
                        iRC(3, 1) = c
                        iRC(4, 1) = d
                        iRC(5, 1) = iRC(iRow, 1) - a - b - c - d
                        If iRC(5, 1) < 0 Then
                            Continue For
                        End If
                        iRC(1, 2) = iRC(1, iCol) - iRC(1, 1)
                        If iRC(1, 2) < 0 Then
                            Continue For
                        End If
                        iRC(2, 2) = iRC(2, iCol) - iRC(2, 1)
                        If iRC(2, 2) < 0 Then
                            Continue For
                        End If
                        iRC(3, 2) = iRC(3, iCol) - iRC(3, 1)
                        If iRC(3, 2) < 0 Then
                            Continue For
                        End If
                        iRC(4, 2) = iRC(4, iCol) - iRC(4, 1)
                        If iRC(4, 2) < 0 Then
                            Continue For
                        End If
                        iRC(5, 2) = iRC(5, iCol) - iRC(5, 1)
                        If iRC(5, 2) < 0 Then
                            Continue For
                        End If
                        iHowManyTables = iHowManyTables + 1
                        dT2 = findPfromHyperGeo(iRC)
                        If dT2 <= dT1 Then
                            dTwo += dT2
                        End If
                    Next d
                Next c
            Next b
        Next a
    End Sub

    ''' <summary>
    ''' In a 3x3 table, the 2x2 block in the top left (a, b, c, d) is free. The third column of rows
    ''' 1 and 2 comes from the row totals, and row 3 comes from the column totals.
    ''' </summary>
    Private Sub doFisher3By3()
        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim d As Integer
        Dim iMaxa As Integer
        Dim iMaxb As Integer
        Dim iMaxc As Integer
        Dim iMaxd As Integer
        dT1 = findPfromHyperGeo(iRCOri)
        iMaxa = iRC(1, iCol) + iRC(iRow, 1)
        For a = 0 To iMaxa
            iMaxb = iRC(1, iCol) + iRC(iRow, 2)
            For b = 0 To iMaxb
                iMaxc = iRC(2, iCol) + iRC(iRow, 1)
                For c = 0 To iMaxc
                    iMaxd = iRC(2, iCol) + iRC(iRow, 2)
                    For d = 0 To iMaxd
                        iRC(1, 1) = a
                        iRC(1, 2) = b
                        iRC(2, 1) = c
                        iRC(2, 2) = d
                        iRC(1, 3) = iRC(1, iCol) - a - b
                        If iRC(1, 3) < 0 Then
                            Continue For
                        End If
                        iRC(2, 3) = iRC(2, iCol) - c - d
                        If iRC(2, 3) < 0 Then
                            Continue For
                        End If
                        iRC(3, 1) = iRC(iRow, 1) - a - c
                        If iRC(3, 1) < 0 Then
                            Continue For
                        End If
                        iRC(3, 2) = iRC(iRow, 2) - b - d
                        If iRC(3, 2) < 0 Then
                            Continue For
                        End If
                        ' Row 3's total needs no check: its three cells add up to N − r1 − r2,
                        ' which equals r3.
                        iRC(3, 3) = iRC(iRow, 3) - iRC(1, 3) - iRC(2, 3)
                        If iRC(3, 3) < 0 Then
                            Continue For
                        End If
                        iHowManyTables = iHowManyTables + 1
                        dT2 = findPfromHyperGeo(iRC)
                        If dT2 <= dT1 Then
                            dTwo += dT2
                        End If
                    Next d
                Next c
            Next b
        Next a
    End Sub

    ''' <summary>
    ''' Always reports the two-sided sum, whichever tail option was chosen.
    ''' </summary>
    Private Sub sayProb2()
        sDocu &= "    " & iHowManyTables & " data tables are used to find p-value." & vbCrLf
        sDocu &= vbCrLf
        sDocu &= "    Two-sided P = "
        sDocu = sDocu & writeDD(dTwo) & sayLess(dTwo) & vbCrLf & vbCrLf
        sDocu &= sayComments(dTwo)
        sDocu &= vbCrLf
        sDocu &= vbCrLf
    End Sub

    ''' <summary>
    ''' Appended when the shape fits no branch, naming the row and column counts.
    ''' </summary>
    Private Sub sayTooBigDimension()
        sDocu = sDocu & "  This version cannot handle " & iGroupSu & " rows and " & iLess & " columns." & vbCrLf
        sDocu = sDocu & "You may use Chi-Square Independent Test." & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub

End Class
