''' <summary>
''' Builds the population and sample covariance matrices of the rows of dData, treating each of the
''' iGroupSu rows as a variable observed iLess times, and appends both as text to sDocu. The row
''' means come from dMean. runCovMatrix sizes the arrays, turns the data into deviations from the
''' mean, sums cross-products for every pair of rows, divides, then prints. The loop counters a and
''' b are module fields shared by these methods.
''' </summary>
Module modCovMatrix
    Dim iSize As Integer
    Dim a As Integer, b As Integer  ' loop counters, apart from the shared Bitmap b
    Dim dVariation(,) As Double, dSumXY(,) As Double
    Dim dCovMatP(,) As Double, dCovMatS(,) As Double
    'dData(,)
    'dMean()
    'iGroupSu
    'iLess
    Public Sub runCovMatrix()
        initialValues()
        findVariation()
        '
        findSumXY()
        computeCovariance()
        showPopCovMatrix()
        showSamCovMatrix()
    End Sub
    Private Sub initialValues()
        iSize = iGroupSu
        ReDim dVariation(iGroupSu, iLess)
        ' A fresh ReDim leaves every cell at zero, and findSumXY relies on that for the
        ' off-diagonal sums, so this must run before it.
        ReDim dSumXY(iSize, iSize)
        ReDim dCovMatP(iSize, iSize)
        ReDim dCovMatS(iSize, iSize)
    End Sub
    Private Sub findVariation()
        For i = 1 To iGroupSu
            For j = 1 To iLess
                dVariation(i, j) = dData(i, j) - dMean(i)
            Next
        Next
    End Sub
    Private Sub findSumXY()
        For a = 1 To iSize
            dSumXY(a, a) = 0
        Next
        '
        For a = 1 To iSize
            For b = 1 To iSize
                For j = 1 To iLess
                    ' This sums cross-products of deviations; rows 1,2,3 and 2,4,6 have deviations
                    ' -1,0,1 and -2,0,2, giving 2 + 0 + 2 = 4, and the matrix comes out symmetric.
                    dSumXY(a, b) = dSumXY(a, b) + dVariation(a, j) * dVariation(b, j)
                Next
            Next
        Next
    End Sub
    Private Sub computeCovariance()
        For a = 1 To iSize
            For b = 1 To iSize
                ' The population form divides by n and the sample form by n - 1, so the sum 4 over
                ' three observations gives about 1.333 and 2.
                dCovMatP(a, b) = dSumXY(a, b) / iLess
                dCovMatS(a, b) = dSumXY(a, b) / (iLess - 1)
            Next
        Next
    End Sub
    Private Sub showPopCovMatrix()
        Dim sTemp As String = ""
        sTemp = sTemp & "COVARIANCE MATRIX (POPULATION)" & vbNewLine
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & "            "
        For a = 1 To iSize
            sTemp = sTemp & "    X" & writeIntegerLeft(iDeci + 2, a)
        Next
        sTemp = sTemp & vbNewLine
        '
        For a = 1 To iSize
            sTemp = sTemp & "    X" & writeIntegerLeft(2, a) & " { "
            For b = 1 To iSize
                sTemp = sTemp & " " & writeDAR(iDeci + 6, dCovMatP(a, b))
            Next
            sTemp = sTemp & " }" & vbNewLine
        Next
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine
        '
        sDocu = sDocu & sTemp
    End Sub
    Private Sub showSamCovMatrix()
        Dim sTemp As String = ""
        sTemp = sTemp & "COVARIANCE MATRIX (SAMPLE)" & vbNewLine
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & "            "
        For a = 1 To iSize
            sTemp = sTemp & "    X" & writeIntegerLeft(iDeci + 2, a)
        Next
        sTemp = sTemp & vbNewLine
        '
        For a = 1 To iSize
            sTemp = sTemp & "    X" & writeIntegerLeft(2, a) & " { "
            For b = 1 To iSize
                sTemp = sTemp & " " & writeDAR(iDeci + 6, dCovMatS(a, b))
            Next
            sTemp = sTemp & " }" & vbNewLine
        Next
        sTemp = sTemp & vbNewLine
        sTemp = sTemp & vbNewLine
        '
        sDocu = sDocu & sTemp
    End Sub
End Module
