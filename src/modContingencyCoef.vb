''' <summary>
''' Computes chi-square measures of association for the contingency table in dData (rows 1 to
''' iGroupSu, columns 1 to iLess) and appends them as text to sDocu. findContingencyCoef runs a
''' fixed chain: reset, marginal sums, expected counts, chi-square, p-value, coefficients, then
''' output. Each step reads module fields filled by the step before, so the order cannot change. For
''' a 2x2 table the chain repeats with the Yates-corrected chi-square, which overwrites dChi, dProb
''' and the coefficients after the uncorrected values are already written.
''' </summary>
Module modContingencyCoef
    Dim dExp(,) As Double
    Dim dChi As Double
    Dim dProb As Double
    Dim dPhi As Double
    Dim dCC As Double
    Dim dCramer As Double
    Dim dRowSum() As Double
    Dim dColSum() As Double
    Dim dSum As Double
    Dim iDF As Integer
    Dim iK As Integer
    'dData(,)
    '
    Public Sub findContingencyCoef()
        '
        fillZeros()
        '
        findRowColSum()
        findExpectedValues()
        findChiSquare()
        findPvalue()
        findCoefs()
        showDataTable2DRaw()
        showTitle()
        showChiAndP()
        showCoefs()
        '
        'check the case of chi-square for discrete variable
        If iGroupSu = 2 And iLess = 2 Then
            findChiSquareY()
            findPvalueY()
            findCoefsY()
            showTitle2()
            showChiAndP()
            showCoefs()
        End If
    End Sub
    Private Sub fillZeros()
        ' Module fields persist between calls, and findRowColSum and findChiSquare add onto
        ' dRowSum, dColSum, dSum and dChi, so those fields are reset here first; arrays are sized
        ' from index 0 but only index 1 upward is used.
        ReDim dExp(iGroupSu, iLess)
        ReDim dRowSum(iGroupSu)
        ReDim dColSum(iLess)
        For i = 1 To iGroupSu
            For j = 1 To iLess
                dExp(i, j) = 0
            Next
        Next
        '
        For i = 1 To iGroupSu
            dRowSum(i) = 0
        Next
        '
        For j = 1 To iLess
            dColSum(j) = 0
        Next
        '
        dChi = 0
        dProb = 0
        dPhi = 0
        dCC = 0
        dCramer = 0
        '
        dSum = 0
        '
        iDF = 0
    End Sub
    Private Sub findRowColSum()
        For i = 1 To iGroupSu
            For j = 1 To iLess
                dRowSum(i) = dRowSum(i) + dData(i, j)
                dColSum(j) = dColSum(j) + dData(i, j)
                dSum = dSum + dData(i, j)
            Next
        Next
    End Sub
    Private Sub findExpectedValues()
        For i = 1 To iGroupSu
            For j = 1 To iLess
                ' The expected count is the row total times the column total over the grand total;
                ' for the table 10,20 / 30,40, row 1 sums to 30, column 1 sums to 40 and the total
                ' is 100, so cell (1,1) expects 12.
                dExp(i, j) = dRowSum(i) * dColSum(j) / dSum
            Next
        Next
    End Sub
    Private Sub findChiSquare()
        '
        For i = 1 To iGroupSu
            For j = 1 To iLess
                ' This is the Pearson sum of squared differences over expected counts; the example
                ' table gives 4/12 + 4/18 + 4/28 + 4/42, about 0.794.
                dChi = dChi + (dData(i, j) - dExp(i, j)) ^ 2 / dExp(i, j)
            Next
        Next
    End Sub
    Private Sub findChiSquareY()
        Dim temp As Double
        dChi = 0
        '
        For i = 1 To iGroupSu
            For j = 1 To iLess
                temp = Math.Abs(dData(i, j) - dExp(i, j))
                ' The Yates correction takes 0.5 off each absolute difference, and cells within
                ' 0.5 of their expected count add nothing; the example table gives 2.25 over each
                ' expected count, about 0.446.
                If temp > 0.5 Then
                    dChi = dChi + (temp - 0.5) ^ 2 / dExp(i, j)
                Else
                End If
            Next
        Next
    End Sub
    Private Sub findPvalue()
        ' Degrees of freedom are (rows - 1) times (columns - 1), so 1 in the 2x2 case; the result
        ' is printed as P(>Chi-Square).
        iDF = (iGroupSu - 1) * (iLess - 1)
        dProb = findRightFromChi(dChi, iDF)
    End Sub
    Private Sub findPvalueY()
        iDF = (iGroupSu - 1) * (iLess - 1)
        dProb = findRightFromChi(dChi, iDF)
    End Sub
    Private Sub findCoefs()
        dPhi = (dChi / dSum) ^ 0.5
        dCC = (dChi / (dSum + dChi)) ^ 0.5
        'find k
        iK = iGroupSu
        If iLess < iGroupSu Then
            iK = iLess
        End If
        ' k is the smaller table dimension; with two rows or two columns, k - 1 is 1 and Cramer's
        ' V equals phi, about 0.089 for the example table.
        dCramer = (dChi / (dSum * (iK - 1))) ^ 0.5
    End Sub
    Private Sub findCoefsY()
        dPhi = (dChi / dSum) ^ 0.5
        dCC = (dChi / (dSum + dChi)) ^ 0.5
        'find k
        iK = iGroupSu
        If iLess < iGroupSu Then
            iK = iLess
        End If
        dCramer = (dChi / (dSum * (iK - 1))) ^ 0.5
    End Sub
    Private Sub showTitle()
        sDocu = sDocu & "MEASURES OF ASSOCIATION BETWEEN VARIABLES" & vbNewLine
        sDocu = sDocu & vbNewLine
        ' The note appears only for 2x2 tables, because only that shape gets a second,
        ' Yates-corrected block.
        If iGroupSu = 2 And iLess = 2 Then
            sDocu = sDocu & "  (without Yates correction)" & vbNewLine
        Else
        End If
        sDocu = sDocu & vbNewLine
    End Sub
    Private Sub showTitle2()
        sDocu = sDocu & "  (with Yates Correction)" & vbNewLine
        sDocu = sDocu & vbNewLine
    End Sub
    Private Sub showChiAndP()
        sDocu = sDocu & "    Chi-Square     = " & writeDD(dChi) & vbNewLine
        sDocu = sDocu & "    P(>Chi-Square) = " & writeDD(dProb) & vbNewLine
        sDocu = sDocu & vbNewLine
        sDocu = sDocu & vbNewLine
    End Sub
    Private Sub showCoefs()
        'Phi Coefficient
        sDocu = sDocu & "    Phi Coefficient         " & vbNewLine
        sDocu = sDocu & "    = ( " & writeDD(dChi) & " / " & writeDD(dSum) & " ) ^ 0.5 = " & writeDD(dPhi) & vbNewLine
        sDocu = sDocu & "    " & sayAssociation(dPhi) & vbNewLine
        sDocu = sDocu & "    Approx. Significance = " & writeDD(dProb) & vbNewLine
        sDocu = sDocu & vbNewLine
        sDocu = sDocu & vbNewLine
        ' Contingency Coefficient C
        sDocu = sDocu & "    Contingency Coefficient C" & vbNewLine
        sDocu = sDocu & "    = ( " & writeDD(dChi) & " / ( " & writeDD(dSum) & " + " & writeDD(dChi) & " )) ^ 0.5 = " & writeDD(dCC) & vbNewLine
        sDocu = sDocu & "    " & sayAssociation(dCC) & vbNewLine
        sDocu = sDocu & "    Approx. Significance = " & writeDD(dProb) & vbNewLine
        sDocu = sDocu & vbNewLine
        sDocu = sDocu & vbNewLine
        ' Cramer's V
        sDocu = sDocu & "    Cramer's V              " & vbNewLine
        sDocu = sDocu & "    = ( " & writeDD(dChi) & " / ( " & writeDD(dSum) & " * ( " & iK & " - 1 )) ^ 0.5 = " & writeDD(dCramer) & vbNewLine
        sDocu = sDocu & "    " & sayAssociation(dCramer) & vbNewLine
        sDocu = sDocu & "    Approx. Significance = " & writeDD(dProb) & vbNewLine
        sDocu = sDocu & vbNewLine
        sDocu = sDocu & vbNewLine
    End Sub
    Function sayAssociation(ByVal dVal As Double) As String
        Dim sTemp As String = ""
        ' Each band excludes its lower edge: 0.5 itself counts as moderate, 0.3 as low and 0.1 as
        ' little, so the example phi of 0.089 reads as little if any association.
        If dVal > 0.5 Then
            sTemp = sTemp & "High association"
        Else
            If dVal > 0.3 Then
                sTemp = sTemp & "Moderate association"
            Else
                If dVal > 0.1 Then
                    sTemp = sTemp & "Low association"
                Else
                    sTemp = sTemp & "Little if any association"
                End If
            End If
        End If
        '
        Return sTemp
    End Function
End Module
