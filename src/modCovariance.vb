''' <summary>
''' The two samples are rows 1 and 2 of dData. The caller must already have filled dSum and dMean
''' for both rows.
''' </summary>
Module modCovariance
    ''' <summary>
    ''' Running total of X(i) * Y(i) across the paired rows. It is set by findXYHapAndMean and then
    ''' printed again in the table's Sum row and in the E(XY) line.
    ''' </summary>
    Dim XYhap As Double
    Dim XYmean As Double
    ''' <summary>
    ''' Covariance from the shortcut form. It is kept at module level so howCanFindCovariance can
    ''' print it after findCovariance has set it.
    ''' </summary>
    Dim CovXY As Double
    'dData(,)
    'dMean()
    'dSum()
    '
    Public Sub runCovariance()
        ' The covariance pairs X(i) with Y(i), so unequal lengths stop the report after the
        ' message.
        If iElement(1) <> iElement(2) Then
            ' On a length mismatch only this message reaches sDocu. No title or table is written.
            sDocu = sDocu & "  Number of elements of two samples must be the same!!!" & vbNewLine
            sDocu = sDocu & "  " & iElement(1) & " N.E. " & iElement(2) & vbNewLine
            Exit Sub
        End If
        '
        fillZeros()
        ' The three fields are module-level and keep their values between calls, so fillZeros runs
        ' first to clear them.
        writeTitle()
        '
        findXYHapAndMean()
        ' findCovariance reads XYmean, so it must follow findXYHapAndMean. The writers below only
        ' read the fields, so all calculation happens before any output.
        findCovariance()
        '
        makeXYXYTable()
        writeMeans()
        howCanFindCovariance()
        ' This second derivation works from deviations and its own loop bound iLess. It does not
        ' reuse XYhap or CovXY.
        howCanFindCovariance2()
    End Sub
    '
    Private Sub fillZeros()
        XYhap = 0
        XYmean = 0
        CovXY = 0
    End Sub
    Private Sub writeTitle()
        Dim sTemp As String
        sTemp = "COVARIANCE OF THE TWO GROUPS (" & sGroupName(1) & " AND " & sGroupName(2) & ")" & vbNewLine
        sTemp = sTemp & vbNewLine
        sDocu = sDocu & sTemp
    End Sub
    ''' <summary>
    ''' Adds the products of paired values and divides by the pair count. For example, X = 1, 2, 3
    ''' and Y = 2, 4, 6 give 2 + 8 + 18 = 28, so XYmean = 28 / 3 = 9.333.
    ''' </summary>
    Private Sub findXYHapAndMean()
        'find XY hap
        XYhap = 0
        Dim vTemp As Double
        ' Rows are indexed from 1. The loop uses iElement(1), which matches iElement(2) after the
        ' check in runCovariance.
        For i = 1 To iElement(1)
            vTemp = dData(1, i) * dData(2, i)
            XYhap = XYhap + vTemp
        Next
        'find XY mean
        XYmean = XYhap / iElement(1)
    End Sub
    Private Sub findCovariance()
        ' This is the shortcut form E(XY) - E(X)E(Y). Continuing the example: 9.333 - 2 * 4 =
        ' 1.333.
        CovXY = XYmean - dMean(1) * dMean(2)
    End Sub
    ''' <summary>
    ''' Builds the X, Y, XY table. The XY column is iIntLength * 2 + iDeci + 5 wide, because a
    ''' product can have about twice as many integer digits as either factor.
    ''' </summary>
    Private Sub makeXYXYTable()
        Dim sTemp As String = ""
        Dim iTemp As Integer
        '
        'make table
        iTemp = iIntLength * 2 + iDeci + 5
        sTemp = sTemp & "  TABLE" & vbNewLine & vbNewLine
        sTemp = sTemp & "     " & writeStringRight(iTotLength, "X") & writeStringRight(iTotLength, "Y") & writeStringRight(iTemp, "XY") & vbNewLine
        sTemp = sTemp & "  ---" & writeSymbol(iTotLength, "-") & writeSymbol(iTotLength, "-") & writeSymbol(iTemp, "-") & vbNewLine
        '
        Dim vTemp As Double
        For i = 1 To iElement(1)
            sTemp = sTemp & "     " & writeDAR(iTotLength, dData(1, i)) & writeDAR(iTotLength, dData(2, i))
            ' The product is worked out again here instead of stored. Each row shows one term of
            ' XYhap.
            vTemp = dData(1, i) * dData(2, i)
            sTemp = sTemp & writeDAR(iTemp, vTemp) & vbNewLine
        Next
        sTemp = sTemp & "  ---" & writeSymbol(iTotLength, "-") & writeSymbol(iTotLength, "-") & writeSymbol(iTemp, "-") & vbNewLine
        sTemp = sTemp & "  Sum"
        sTemp = sTemp & writeDAR(iTotLength, dSum(1))
        sTemp = sTemp & writeDAR(iTotLength, dSum(2))
        ' The Sum row mixes dSum values supplied by the caller with XYhap computed in this module.
        sTemp = sTemp & writeDAR(iTemp, XYhap) & vbNewLine
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine
        '
        sDocu = sDocu & sTemp
    End Sub
    Private Sub writeMeans()
        Dim sTemp As String = ""
        '
        ' means
        sTemp = sTemp & "    E(X)  = " & writeDouble(iDeci, dSum(1)) & " / " & iElement(1) & " = " & writeDouble(iDeci, dMean(1)) & vbNewLine
        sTemp = sTemp & "    E(Y)  = " & writeDouble(iDeci, dSum(2)) & " / " & iElement(2) & " = " & writeDouble(iDeci, dMean(2)) & vbNewLine
        ' E(XY) divides by iElement(1). This is safe to use for both samples because the counts
        ' were checked to be equal.
        sTemp = sTemp & "    E(XY) = " & writeDouble(iDeci, XYhap) & " / " & iElement(1) & " = " & writeDouble(iDeci, XYmean) & vbNewLine
        sTemp = sTemp & vbNewLine
        sDocu = sDocu & sTemp
    End Sub
    Private Sub howCanFindCovariance()
        Dim sTemp As String = ""
        '
        sTemp = sTemp & "    Population covariance: Cov(X,Y) = "
        ' Prints the shortcut formula with its actual numbers, for example 9.333 - 2 * 4 = 1.333.
        sTemp = sTemp & writeDouble(iDeci, XYmean) & " - " & writeDouble(iDeci, dMean(1)) & " * " & writeDouble(iDeci, dMean(2))
        sTemp = sTemp & " = " & writeDouble(iDeci, CovXY)
        sTemp = sTemp & vbNewLine & vbNewLine
        '
        sDocu = sDocu & sTemp
    End Sub
    ''' <summary>
    ''' This is the deviation form of the same covariance, looping over iLess rows. With the example
    ''' data the sum is (-1)(-2) + 0 + (1)(2) = 4.
    ''' </summary>
    Private Sub howCanFindCovariance2()
        Dim sTemp As String = ""
        Dim dMul As Double
        Dim i As Integer
        ' In this declaration all three variables are Double, not just the last one.
        Dim dCov, dCovS, dCovP As Double
        '
        sTemp = sTemp & "    or" & vbNewLine
        sTemp = sTemp & vbNewLine
        'column title
        sTemp = sTemp & "     No" & writeStringRight(iDeci + 9, "X")
        sTemp = sTemp & writeStringRight(iDeci + 7, "Y")
        sTemp = sTemp & writeStringRight(iDeci + 8, "X-E(X)")
        sTemp = sTemp & writeStringRight(iDeci + 8, "Y-E(Y)")
        sTemp = sTemp & writeStringRight(iDeci + 18, "[X-E(X)][Y-E(Y)]") & vbNewLine
        ' The rule width iDeci * 5 + 53 covers the five columns of the table.
        sTemp = sTemp & "    " & writeSymbol(iDeci * 5 + 53, "-") & vbNewLine
        dCov = 0
        '
        For i = 1 To iLess
            sTemp = sTemp & writeIntegerRight(7, i)
            sTemp = sTemp & writeDAR(iDeci + 9, dData(1, i))
            sTemp = sTemp & writeDAR(iDeci + 7, dData(2, i))
            sTemp = sTemp & writeDAR(iDeci + 7, dData(1, i) - dMean(1))
            sTemp = sTemp & writeDAR(iDeci + 8, dData(2, i) - dMean(2))
            dMul = (dData(1, i) - dMean(1)) * (dData(2, i) - dMean(2))
            ' dCov sums the deviation products. Divided by iLess it gives the same population
            ' value as CovXY, which is 1.333 in the example.
            dCov = dCov + dMul
            sTemp = sTemp & writeDAR(iDeci + 17, dMul)
            sTemp = sTemp & vbNewLine
        Next
        sTemp = sTemp & "    " & writeSymbol(iDeci * 5 + 53, "-") & vbNewLine
        sTemp = sTemp & "     Sum "
        sTemp = sTemp & writeDAR(iDeci + 7, dSum(1))
        sTemp = sTemp & writeDAR(iDeci + 7, dSum(2))
        ' The deviation-column totals are left blank. This padding equals the two deviation widths
        ' (iDeci + 7) + (iDeci + 8).
        sTemp = sTemp & writeSymbol(2 * iDeci + 15, " ")
        sTemp = sTemp & writeDAR(iDeci + 17, dCov) & vbNewLine
        sTemp = sTemp & vbNewLine
        '
        dCovP = dCov / iLess
        ' Dividing by n - 1 needs at least two pairs. In the example, 4 / 3 = 1.333 for the
        ' population and 4 / 2 = 2 for the sample.
        dCovS = dCov / (iLess - 1)
        ' Both results are printed over the same sum dCov, so the reader sees only the divisor
        ' change.
        sTemp = sTemp & "    Population covariance = " & writeDD(dCov) & " / " & iLess & " = " & writeDD(dCovP) & vbNewLine
        sTemp = sTemp & "    Sample covariance     = " & writeDD(dCov) & " / " & (iLess - 1) & " = " & writeDD(dCovS) & vbNewLine
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine
        '
        sDocu = sDocu & sTemp
    End Sub
End Module
