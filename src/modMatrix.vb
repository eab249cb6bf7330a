''' <summary>
''' Dense matrix routines on two-dimensional Double arrays indexed from 1. Index 0 of each dimension
''' is allocated but ignored, and the size is taken from the upper bound. Both inverters copy the
''' input and apply the same Gauss-Jordan row operations to the copy and to an identity matrix, so
''' the identity becomes the inverse. findInverseMatrix leaves its result in dCVi and logs each
''' stage to sDocu, while returnInverseMatrix returns the array, and both set isExistInverse.
''' findEigenFromSquareMatrix runs QR iteration with Householder reflections, using
''' makeIdentityMatrix, findSquareMatrixProduct and findTransposeSqMatrix, which each build a new
''' array of the same shape.
''' </summary>
Module modMatrix
    ''' <summary>
    ''' Inverts the iSize-by-iSize matrix in dCV into dCVi and returns False only when a pivot stays
    ''' zero after row additions. Example: [[2,1],[4,3]] ends with dCVi = [[1.5,-0.5],[-2,1]].
    ''' </summary>
    Public Function findInverseMatrix(ByVal iSize As Integer, ByVal dCV(,) As Double) As Boolean
        Dim dIdentity(,) As Double
        findInverseMatrix = True
        ReDim dIdentity(iSize, iSize)
        ReDim dCVi(iSize, iSize)
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim N As Integer
        Dim C As Double
        Dim r As Double
        Dim m As Integer

        ' Elimination runs on the copy dIdentity so the caller's dCV is not changed, while dCVi
        ' starts as the identity and receives every row operation.
        For i = 1 To iSize
            For j = 1 To iSize
                dIdentity(i, j) = dCV(i, j)
                If i = j Then
                    dCVi(i, j) = 1
                Else
                    dCVi(i, j) = 0
                End If
            Next
        Next

        ' Each pass N puts a 1 on the diagonal in column N and zeros below it; the state before
        ' the pass is appended to sDocu, one row per line with a blank line after.
        For N = 1 To iSize
            ' Display the matrix
            For i = 1 To iSize
                For j = 1 To iSize
                    sDocu = sDocu & "    " & dIdentity(i, j)
                Next
                sDocu = sDocu & vbNewLine
            Next
            sDocu = sDocu & vbNewLine

            ' A zero pivot is repaired by adding the following rows one at a time to row N,
            ' stopping at the first sum that makes the pivot nonzero; dCVi gets the same additions
            ' so the two stay in step.
            If dIdentity(N, N) = 0 Then
                For m = N + 1 To iSize
                    For j = 1 To iSize
                        ' This is perhaps wrong, since the matrix does not have a linear dependence.
                        dIdentity(N, j) = dIdentity(N, j) + dIdentity(m, j)
                        dCVi(N, j) = dCVi(N, j) + dCVi(m, j)
                        If j = iSize AndAlso dIdentity(N, N) <> 0 Then
                            Exit For
                        End If
                    Next j
                    If dIdentity(N, N) <> 0 Then Exit For
                Next m
            End If

            C = dIdentity(N, N)
            ' Dividing the row by its pivot makes dIdentity(N, N) equal 1; if no addition helped,
            ' the pivot is still 0 and the method returns False with dCVi only partly reduced.
            If C <> 0 Then
                For j = 1 To iSize
                    dIdentity(N, j) = dIdentity(N, j) / C
                    dCVi(N, j) = dCVi(N, j) / C
                Next
            Else
                Return False
            End If

            ' C is 1 after the division, so C * row i - r * row N clears column N in each lower
            ' row; in the example r = 4 turns row 2 into [0, 1] and dCVi row 2 into [-2, 1].
            C = dIdentity(N, N)
            For i = N To iSize
                If i <> N Then
                    r = dIdentity(i, N)
                    If r <> 0 Then
                        For k = 1 To iSize
                            dIdentity(i, k) = (C * dIdentity(i, k)) - (r * dIdentity(N, k))
                            dCVi(i, k) = (C * dCVi(i, k)) - (r * dCVi(N, k))
                        Next
                    End If
                End If
            Next
            sDocu = sDocu & vbNewLine & vbNewLine
        Next N

        ' Back substitution from the last column leftwards: each row above row i + 1 subtracts a
        ' multiple of it so column i + 1 becomes zero above the diagonal, which needs the leading
        ' 1 made earlier; in the example r = 0.5 turns dCVi row 1 into [1.5, -0.5].
        For i = iSize - 1 To 1 Step -1    '***40
            N = i
            Do While N >= 1    '***30
                r = dIdentity(N, i + 1)

                For k = 1 To iSize
                    dIdentity(N, k) = dIdentity(N, k) - (r * dIdentity(i + 1, k))
                    dCVi(N, k) = dCVi(N, k) - (r * dCVi(i + 1, k))
                Next
                N = N - 1
            Loop
        Next

        ' The diagonal is normally 1 by now, so the division keeps values as they are; a zero on
        ' the diagonal clears isExistInverse and ends the scan.
        isExistInverse = True
        For i = 1 To iSize
            If dIdentity(i, i) = 0 Then
                isExistInverse = False
                Exit For
            End If
            C = dIdentity(i, i)
            If C <> 0 Then
                For k = 1 To iSize
                    dIdentity(i, k) = dIdentity(i, k) / C
                    dCVi(i, k) = dCVi(i, k) / C
                Next
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Same elimination as findInverseMatrix without logging, returning the inverse. Any runtime
    ''' error, or a pivot that stays zero, jumps to L1, which clears isExistInverse.
    ''' </summary>
    Public Function returnInverseMatrix(ByVal iSize As Integer, ByVal dMatrix(,) As Double) As Double(,)
        On Error GoTo L1
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim N As Integer
        Dim C As Double
        Dim r As Double
        Dim m As Integer
        Dim dIdentity(,) As Double

        ReDim dIdentity(iSize, iSize)
        Dim dInverse(,) As Double
        ReDim dInverse(iSize, iSize)
        ' The return value holds the dInverse reference, so the row operations below change the
        ' array handed back, including on the early exit through L1.
        returnInverseMatrix = dInverse

        For i = 1 To iSize
            For j = 1 To iSize
                dIdentity(i, j) = dMatrix(i, j)
                If i = j Then
                    dInverse(i, j) = 1
                Else
                    dInverse(i, j) = 0
                End If
            Next
        Next

        For N = 1 To iSize
            ' Pivot repair as in findInverseMatrix, checked after each whole row has been added.
            If dIdentity(N, N) = 0 Then
                For m = N + 1 To iSize
                    For j = 1 To iSize
                        ' This is perhaps wrong, since the matrix does not have a linear dependence.
                        dIdentity(N, j) = dIdentity(N, j) + dIdentity(m, j)
                        dInverse(N, j) = dInverse(N, j) + dInverse(m, j)
                    Next j
                    If dIdentity(N, N) <> 0 Then
                        Exit For
                    End If
                Next m
            End If

            C = dIdentity(N, N)
            If C <> 0 Then
                For j = 1 To iSize
                    dIdentity(N, j) = dIdentity(N, j) / C
                    dInverse(N, j) = dInverse(N, j) / C
                Next
            Else
                GoTo L1
            End If

            C = dIdentity(N, N)
            For i = N To iSize
                If i <> N Then
                    r = dIdentity(i, N)
                    If r <> 0 Then
                        For k = 1 To iSize
                            dIdentity(i, k) = (C * dIdentity(i, k)) - (r * dIdentity(N, k))
                            dInverse(i, k) = (C * dInverse(i, k)) - (r * dInverse(N, k))
                        Next
                    End If
                End If
            Next
        Next N

        For i = iSize - 1 To 1 Step -1    '***40
            N = i
            Do While N >= 1    '***30
                r = dIdentity(N, i + 1)

                For k = 1 To iSize
                    dIdentity(N, k) = dIdentity(N, k) - r * dIdentity(i + 1, k)
                    dInverse(N, k) = dInverse(N, k) - r * dInverse(i + 1, k)
                Next
                N = N - 1

            Loop
        Next

        isExistInverse = True
        For i = 1 To iSize
            If dInverse(i, i) = 0 Then
                isExistInverse = False
                Exit For
            End If
            C = dIdentity(i, i)
            If C <> 0 Then
                For k = 1 To iSize
                    dIdentity(i, k) = dIdentity(i, k) / C
                    dInverse(i, k) = dInverse(i, k) / C
                Next
            End If
        Next i

        isExistInverse = True
        Exit Function

L1:
        isExistInverse = False
    End Function

    ''' <summary>
    ''' Applies 20 QR iterations to A0 and returns the last matrix, whose diagonal approaches the
    ''' eigenvalues where the iteration converges. A0 is only read, since a, temp and the products
    ''' are replaced by new arrays rather than written element by element.
    ''' </summary>
    Public Function findEigenFromSquareMatrix(ByVal A0(,) As Double) As Double(,)
        ' Goto page 358 in Numerical Analysis by Faires for this algorithm
        ' This algorithm uses the QR Method for finding the eigenvalue and
        ' eigenvectors

        Dim iSize, k As Integer
        Dim a(,), Q(,), R(,), dTemp(,) As Double
        Dim s As Double
        Dim dTheta(), dW(), dU() As Double
        Dim QR(,) As Double
        Dim Qc(,) As Double
        Dim QP(,) As Double
        Dim i, j, u1 As Integer

        Dim w As Double
        Dim temp(,) As Double
        Dim Z1(,) As Double
        Dim uu As Double

        Dim VZ1(,) As Double
        Dim ZZ1(,) As Double

        iSize = UBound(A0)
        ReDim a(iSize, iSize), Q(iSize, iSize), R(iSize, iSize)
        ReDim QR(iSize, iSize), Qc(iSize, iSize), QP(iSize, iSize)
        ReDim temp(iSize, iSize), Z1(iSize, iSize), VZ1(iSize, iSize)
        ReDim ZZ1(iSize, iSize)

        ReDim dTheta(iSize), dW(iSize), dU(iSize)


        a = A0

        ' Find Q(1)
        Q = makeIdentityMatrix(iSize)
        QR = makeIdentityMatrix(iSize)
        QP = makeIdentityMatrix(iSize)

        ' Each iteration factors a as Q R with one Householder reflection per column from 1 to
        ' iSize - 1, then forms R Q, which has the same eigenvalues.
        For k = 1 To 20
            temp = a
            For j = 1 To iSize - 1
                s = 0
                For i = 1 To iSize
                    dW(i) = temp(i, j)
                    s = s + (dW(i) ^ 2)
                Next i
                ' s is the norm of the whole column, so dU is a unit vector and w is the squared
                ' length of its part from row j down.
                s = s ^ 0.5

                w = 0

                For i = 1 To iSize
                    dU(i) = dW(i) / s
                    If i >= j Then
                        w = w + (dU(i) ^ 2)
                    End If
                Next i
                ' s takes the sign opposite to dU(j), so 1 - dU(j) / s is at least 1 and uu at
                ' least the square root of one half, keeping the division by uu below away from
                ' zero. A column that is zero from row j down leads to division by zero, giving
                ' infinity or NaN rather than an exception.
                If dU(j) > 0 Then
                    s = -1 * (w ^ 0.5)
                Else
                    s = w ^ 0.5
                End If

                ' dTheta is the unit vector of the reflection, zero above row j. Example: column
                ' (3, 4) with j = 1 gives s = -1 and dTheta = (0.894, 0.447), and the reflection
                ' maps the column to (-5, 0).
                For i = 1 To iSize
                    If i < j Then
                        dTheta(i) = 0

                    ElseIf i = j Then
                        uu = ((1 - (dU(i) / s)) / 2) ^ 0.5
                        dTheta(i) = uu
                    Else
                        dTheta(i) = dU(i) / (-2 * s * uu)
                    End If
                Next i

                ' QR is still the identity, so ZZ1 = I - 2 dTheta dTheta transposed; QP collects
                ' the reflections and temp moves one column further toward the upper triangular R.
                For i = 1 To iSize
                    For u1 = 1 To iSize
                        ZZ1(i, u1) = QR(i, u1) - 2 * dTheta(i) * dTheta(u1)
                    Next
                Next
                Z1 = findSquareMatrixProduct(ZZ1, QP)
                VZ1 = findSquareMatrixProduct(ZZ1, temp)
                QP = Z1
                temp = VZ1
            Next j

            ' After the last column VZ1 is R and Z1 is the product of the reflections, whose
            ' transpose is Q.
            R = VZ1
            Qc = findTransposeSqMatrix(Z1)
            ' This is the A2
            a = findSquareMatrixProduct(R, Qc)
            dTemp = findSquareMatrixProduct(Q, Qc)
            Q = dTemp

            ' QP is reset so the next iteration collects only its own reflections.
            QP = makeIdentityMatrix(iSize)
        Next

        Return a
    End Function

    ''' <summary>
    ''' Builds an (N, N) array with ones on the diagonal from 1 to N; row and column 0 stay zero.
    ''' </summary>
    Public Function makeIdentityMatrix(ByVal N As Integer) As Double(,)
        Dim i, j As Integer
        Dim dResult(,) As Double
        ReDim dResult(N, N)
        makeIdentityMatrix = dResult
        For i = 1 To N
            For j = 1 To N
                If i = j Then
                    dResult(i, j) = 1
                Else
                    dResult(i, j) = 0
                End If
            Next
        Next
    End Function

    ''' <summary>
    ''' Multiplies A by B over indices 1 to N, with N taken from the upper bound of A, so B needs at
    ''' least the same bounds.
    ''' </summary>
    Public Function findSquareMatrixProduct(ByVal A(,) As Double, ByVal B(,) As Double) As Double(,)
        Dim i, j, k, N As Integer
        Dim s As Double
        N = UBound(A)
        Dim dResult(,) As Double
        ReDim dResult(N, N)
        findSquareMatrixProduct = dResult

        For i = 1 To N
            For j = 1 To N
                s = 0
                For k = 1 To N
                    s = s + A(i, k) * B(k, j)
                Next k
                dResult(i, j) = s
            Next j
        Next i

    End Function

    ''' <summary>
    ''' dResult = A copies the array reference, so the ReDim array is dropped and the zeros are
    ''' written into the caller's array A, which is also what is returned.
    ''' </summary>
    Public Function fillAllZeros(ByVal A(,) As Double) As Double(,)
        Dim i, j, N As Integer

        N = UBound(A)
        Dim dResult(,) As Double
        ReDim dResult(N, N)

        dResult = A
        fillAllZeros = dResult

        For i = 1 To N
            For j = 1 To N
                dResult(i, j) = 0
            Next j
        Next i
    End Function

    ''' <summary>
    ''' Returns a new array holding A(j, i) at (i, j) for indices 1 to N.
    ''' </summary>
    Public Function findTransposeSqMatrix(ByVal A(,) As Double) As Double(,)
        Dim j, i, N As Integer

        N = UBound(A)
        Dim dResult(,) As Double
        ReDim dResult(N, N)
        findTransposeSqMatrix = dResult

        For i = 1 To N
            For j = 1 To N
                dResult(i, j) = A(j, i)
            Next j
        Next i
    End Function

    ''' <summary>
    ''' Returns the largest diagonal entry from 1 to N, starting from A(1, 1); a diagonal of 2, -1,
    ''' 5 gives 5. temp is an Object, so the comparison is late bound and CDbl converts the result
    ''' back.
    ''' </summary>
    Public Function findMaxFromDiagonal(ByVal A(,) As Double) As Double
        Dim N, i As Integer
        Dim temp As Object

        N = UBound(A)
        temp = A(1, 1)
        For i = 1 To N
            If A(i, i) > temp Then
                temp = A(i, i)
            End If
        Next
        Return CDbl(temp)
    End Function

End Module
