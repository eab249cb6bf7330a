''' <summary>
''' Builds a text report, appended to the shared sDocu string, on inverting the square matrix taken
''' from dData. runFindInverseMatrix drives every step. It sizes and clears the module arrays, then
''' copies rows and columns 1 to iSize of dData and prints them. It then gets the determinant and
''' either reports that no inverse exists or computes the inverse and its determinant-scaled form,
''' prints both, and prints the product of the original and the inverse as a check. All arrays are
''' used from index 1, so row and column 0 stay unused.
''' </summary>
Module modInverseMatrix
    Private iSize As Integer
    Private dOriMatrix(,) As Double
    Private dInvMatrix(,) As Double
    Private dCheckIdentity(,) As Double
    Private dDeterminant As Double
    Private iInvMatrix(,) As Double

    ''' <summary>
    ''' Shows the input first so the report keeps it even when no inverse exists. The adjugate
    ''' must be built before it is printed or checked.
    ''' </summary>
    Public Sub runFindInverseMatrix()
        initializeValues()

        readOriMat()
        showOriMatrix()

        dDeterminant = findDeterminant(iSize, dOriMatrix)

        ' Only an exact zero takes this branch; any other determinant, however small, goes on to
        ' the inverse.
        If dDeterminant = 0 Then
            sayNoInverse()
        Else
            findInvMatrix()
            findIntPartOfInverseMatrix()
            sayDeterminant()
            showInvMatrix()
            checkTheAnswer()
        End If
    End Sub

    Private Sub initializeValues()
        ' ReDim without Preserve runs on every call, so a new size from iLess discards earlier
        ' results.
        iSize = iLess
        ReDim dOriMatrix(iSize, iSize)

        ReDim dInvMatrix(iSize, iSize)
        ReDim dCheckIdentity(iSize, iSize)
        ReDim iInvMatrix(iSize, iSize)

        ' dCheckIdentity must start at zero because checkTheAnswer accumulates into it with +=.
        For i = 1 To iSize
            For j = 1 To iSize
                dCheckIdentity(i, j) = 0
            Next
        Next
    End Sub

    Private Sub readOriMat()
        For i = 1 To iSize
            For j = 1 To iSize
                dOriMatrix(i, j) = dData(i, j)
            Next
        Next
    End Sub

    Private Sub showOriMatrix()
        Dim i, j, [iS] As Integer
        Dim sS As String
        Dim sC As String

        sC = ""
        ' Column width is the longest entry string plus two. For example, entries 3, -12 and 7
        ' give width 5, so every column right-aligns with at least two spaces of gap.
        [iS] = 0
        For i = 1 To iSize
            For j = 1 To iSize
                sS = dOriMatrix(i, j).ToString
                If Len(sS) > [iS] Then
                    [iS] = Len(sS)
                End If
            Next
        Next

        [iS] += 2

        sC &= "ORIGINAL MATRIX" & vbCrLf
        sC &= vbCrLf

        For i = 1 To iSize
            sC &= "  {"
            For j = 1 To iSize
                sC &= writeStringRight([iS], dOriMatrix(i, j).ToString)
            Next
            sC &= " }" & vbCrLf
        Next

        sC &= vbCrLf
        sC &= vbCrLf
        sDocu &= sC
    End Sub

    Private Sub sayNoInverse()
        Dim sC As String

        sC = ""
        sC &= "  Inverse matrix does not exist!" & vbCrLf
        sC &= vbCrLf
        sC &= vbCrLf
        sDocu &= sC
    End Sub

    Private Sub findInvMatrix()
        dInvMatrix = returnInverseMatrix(iSize, dOriMatrix)
    End Sub

    ''' <summary>
    ''' Determinant times inverse is the adjugate, which is whole when the input is. It is kept as
    ''' a Double, so fractional entries and entries beyond the Integer range stay as they are.
    ''' </summary>
    Private Sub findIntPartOfInverseMatrix()
        Dim i, j As Integer

        For i = 1 To iSize
            For j = 1 To iSize
                iInvMatrix(i, j) = dDeterminant * dInvMatrix(i, j)
            Next
        Next
    End Sub

    Private Sub sayDeterminant()
        sDocu &= "DETERMINANT = " & dDeterminant & vbCrLf
        sDocu &= vbCrLf
        sDocu &= vbCrLf
    End Sub

    Private Sub showInvMatrix()
        Dim i, j, [iS] As Integer
        Dim sS As String
        Dim sC As String

        sC = ""
        sC &= "INVERSE MATRIX" & vbCrLf
        sC &= vbCrLf

        For i = 1 To iSize
            ' The middle row, Int((iSize+1)/2), carries the 1/determinant prefix: row 2 for both
            ' iSize 3 and iSize 4. Other rows are padded by five spaces plus the determinant's
            ' length, which matches two spaces, "1/", the determinant and a space, so the braces
            ' line up.
            If (i = Int((iSize + 1) / 2)) Then
                sC &= "  1/" & dDeterminant & " {"
            Else
                sC &= "     " & writeSymbol(Len(dDeterminant.ToString), " ") & "{"
            End If

            [iS] = 0
            ' The width is taken over every entry of the scaled matrix, not just this row, so all
            ' rows share one column width.
            For j = 1 To iSize
                For k = 1 To iSize
                    sS = writeDouble(iDeci, iInvMatrix(j, k)).ToString
                    If Len(sS) > [iS] Then
                        [iS] = Len(sS)
                    End If
                Next
            Next

            [iS] += 2

            For j = 1 To iSize
                ' Each entry is printed as determinant times inverse, the same values stored in
                ' iInvMatrix.
                sC &= writeDAR([iS], dDeterminant * dInvMatrix(i, j))
            Next
            sC &= " }" & vbCrLf
        Next
        sC &= vbCrLf
        sC &= "  or" & vbCrLf
        sC &= vbCrLf

        ' The plain inverse gets its own width, since its entries can differ in length from the
        ' scaled ones.
        [iS] = 0
        For i = 1 To iSize
            For j = 1 To iSize
                sS = writeDouble(iDeci, dInvMatrix(i, j)).ToString
                If Len(sS) > [iS] Then
                    [iS] = Len(sS)
                End If
            Next
        Next

        [iS] += 2

        For i = 1 To iSize
            sC &= "  {"
            For j = 1 To iSize
                sC &= writeDAR([iS], dInvMatrix(i, j))
            Next
            sC &= " }" & vbCrLf
        Next
        sC &= vbCrLf
        sC &= vbCrLf

        sDocu &= sC
    End Sub

    Private Sub checkTheAnswer()
        Dim i, j, k, [iS] As Integer
        Dim sS As String
        Dim sC As String

        sC = ""

        For i = 1 To iSize
            For j = 1 To iSize
                For k = 1 To iSize
                    ' Multiplies by the computed inverse itself, so the check tests that inverse.
                    dCheckIdentity(i, j) += dOriMatrix(i, k) * dInvMatrix(k, j)
                Next
            Next
        Next

        For i = 1 To iSize
            For j = 1 To iSize
                ' Rounds to six decimals so tiny floating-point residue prints as 0. CInt rounds
                ' halves to even and throws OverflowException once an entry times 1000000 leaves
                ' the Integer range, about ±2147.
                dCheckIdentity(i, j) = CInt(1000000 * dCheckIdentity(i, j)) / 1000000
            Next
        Next

        [iS] = 0
        For i = 1 To iSize
            For j = 1 To iSize
                sS = writeDouble(iDeci, dCheckIdentity(i, j)).ToString
                If Len(sS) > [iS] Then
                    [iS] = Len(sS)
                End If
            Next
        Next

        [iS] += 2

        sC &= "MATRIX PRODUCT OF TWO MATRICES ABOVE (FOR CHECKING)" & vbCrLf
        sC &= vbCrLf

        For i = 1 To iSize
            sC &= "  {"
            For j = 1 To iSize
                sC &= writeDAR([iS], dCheckIdentity(i, j))
            Next
            sC &= " }" & vbCrLf
        Next
        sC &= vbCrLf
        sC &= "  (If the matrix product is not an identity matrix, the matrix we found is not the inverse matrix.)" & vbCrLf
        sC &= vbCrLf
        sC &= vbCrLf

        sDocu &= sC
    End Sub
End Module
