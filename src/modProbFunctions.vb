Option Explicit On

''' <summary>
''' The inverse functions here bisect the matching tail function over a fixed range, so a critical
''' value outside that range comes back near its end.
''' </summary>
Module modProbFunctions
    ''' <summary>
    ''' This is the standard normal density, about 0.3989 at Z = 0.
    ''' </summary>
    Public Function findHeightFromZ(Z As Double) As Double
        'finds the height of the standard normal curve for a given Z value

        Dim dPI As Double = 3.141592654
        Dim dE As Double = 2.718281828

        findHeightFromZ = 1 / ((2 * dPI) ^ 0.5) * dE ^ (-(Z ^ 2) / 2)

    End Function


    Public Function findLeftFromZ(comingZ As Double) As Double

        'Returns the left tail area for a given Z value (i.e. the area below the given Z value)

        Dim A As Double, B As Double, c1 As Double, c2 As Double, c3 As Double, c4 As Double
        Dim bMinus As Boolean, W As Double, Z As Double

        If comingZ < 0 Then
            'if the given Z value is negative, set a boolean flag,
            'and find the corresponding positive
            bMinus = True
            Z = Math.Abs(comingZ)
        Else
            bMinus = False  'this flag will be inspected at the end.
            Z = comingZ 'this will be useful at the end...
        End If
        ' The polynomial in W = 1 / (1 + 0.2316419 Z) gives the upper tail only for Z >= 0. That
        ' is why Z was made non-negative above and the result is reflected below. At Z = 0, W = 1,
        ' the coefficients sum to 1.2533, and 0.3989 * 1.2533 = 0.5.
        A = 0.2316419
        B = 0.31938153
        c1 = -0.356563782
        c2 = 1.781477937
        c3 = -1.821255978
        c4 = 1.330274429

        W = 1 / (1 + (A * Z))
        findLeftFromZ = 1 - (findHeightFromZ(Z) * (B * W + c1 * (W ^ 2) + c2 * (W ^ 3) + c3 * (W ^ 4) + c4 * ((W ^ 5))))

        If bMinus Then
            'we would be here if the original Z were negative
            findLeftFromZ = 1 - findLeftFromZ
        End If


    End Function

    Public Function findRightFromZ(Z As Double) As Double

        'Returns the right tail area for a given Z value (i.e. the area above the given Z value)
        findRightFromZ = 1 - findLeftFromZ(Z)


    End Function

    Public Function findZfromRight(givenP As Double) As Double

        'find the Z value, given the right area
        'A binary search is undertaken using the function, findRightFromZ

        Dim startZ As Double, endZ As Double, cumP As Double, midZ As Double
        Dim counter As Integer

        ' The bisection assumes findRightFromZ falls as Z rises. 30 halvings of -12 to 12 leave a
        ' bracket about 2e-8 wide. A givenP outside 0 to 1 ends at one end of the range.
        startZ = -12
        endZ = 12

        For counter = 1 To 30
            midZ = (startZ + endZ) / 2  'this is the next Z value to be examined
            cumP = findRightFromZ(midZ)
            If cumP < givenP Then
                endZ = midZ
            ElseIf cumP > givenP Then
                startZ = midZ
            Else
                Exit For
            End If
        Next

        findZfromRight = midZ


    End Function

    ''' <summary>
    ''' By symmetry, the Z with left area p is minus the Z with right area p, so p = 0.025 gives
    ''' -1.96.
    ''' </summary>
    Public Function findZfromLeft(givenP As Double) As Double


        'the display value (returned from the binary search) is the Z corresponding to the left area.
        'The Z value is the negative of the display value, hence the -1 factor.

        findZfromLeft = -1 * findZfromRight(givenP)

    End Function

    Public Function alnorm(x As Double, upper As Boolean) As Double

        Dim zero As Double
        zero = 0.0

        Dim one As Double
        one = 1.0

        Dim half As Double
        half = 0.5

        Dim con As Double
        con = 1.28

        Const ltone As Double = 7.0
        Const ut As Double = 18.66

        Const i_p As Double = 0.398942280444
        Const q_r0 As Double = 0.39990348504
        Const q_r1 As Double = 0.398942280385

        Const a1 As Double = 5.75885480458
        Const a2 As Double = 2.62433121679
        Const a3 As Double = 5.92885724438

        Const b1 As Double = -29.8213557807
        Const b2 As Double = 48.6959930692

        Const c1 As Double = -3.8052E-08
        Const c2 As Double = 0.000398064794
        Const c3 As Double = -0.151679116635
        Const c4 As Double = 4.8385912808
        Const c5 As Double = 0.742380924027
        Const c6 As Double = 3.99019417011

        Const d1 As Double = 1.00000615302
        Const d2 As Double = 1.98615381364
        Const d3 As Double = 5.29330324926

        Const d4 As Double = -15.1508972451
        Const d5 As Double = 30.789933034

        Dim up As Boolean
        up = upper

        ' x is passed by value, so flipping its sign only affects this call. The forms below give
        ' the upper tail for x >= 0, so a negative x asks for the opposite tail of -x.
        If x < zero Then
            up = Not up         ' i.e. reverse the tail requested
            x = x * -1
        End If

        ' And binds tighter than Or, so this reads x <= 7 Or (up And x <= 18.66). Past those
        ' limits the upper area is taken as 0, so a lower-tail request returns exactly 1.
        If Not (x <= ltone Or up And x <= ut) Then
            GoTo 10
        End If

        Dim z As Double
        z = half * x * x

        ' Above 1.28 a continued fraction times exp(-x^2/2) gives the upper area. Below it, a
        ' rational form in z = x^2/2 gives 0.5 minus the central part. At x = 0 the result is 0.5.
        If x > con Then           ' this is the important calculation!!!
            alnorm = q_r1 * Math.Pow(Math.E, -1 * z) / (x + c1 + d1 / (x + c2 + d2 / (x + c3 + d3 / (x + c4 + d4 / (x + c5 + d5 / (x + c6))))))
        Else
            alnorm = half - x * (i_p - q_r0 * z / (z + a1 + b1 / (z + a2 + b2 / (z + a3))))
        End If
        GoTo 20
10:     alnorm = zero
20:
        ' Every branch above leaves the upper-tail area in alnorm, and it is converted here when
        ' the lower tail was asked for.
        If Not up Then
            alnorm = one - alnorm
        End If

        Exit Function

    End Function

    ''' <summary>
    ''' This is the right tail area for integer df by closed forms. X2 must not be negative, since
    ''' its square root feeds both branches.
    ''' </summary>
    Public Function findRightFromChi(X2 As Double, iDF As Integer) As Double

        Dim ans As Double, counter As Integer, D1 As Double, dNext As Double
        Dim dPI As Double = 3.141592654
        Dim rootX2 As Double

        rootX2 = X2 ^ 0.5

        ' For odd df the area is 2 Q(√x) + 2 φ(√x) (√x + x^(3/2)/3 + x^(5/2)/15 + ...) with
        ' (df-1)/2 terms. For df = 1 only 2 Q(√x) is kept.
        If (iDF / 2) > Int(iDF / 2) Then
            'i.e. iDF is an odd number
            ans = 0
            dNext = rootX2
            ans = ans + dNext
            For counter = 2 To (iDF - 1) / 2
                dNext = dNext * (rootX2 ^ 2) / (2 * counter - 1)
                ans = ans + dNext
            Next
            ' For df = 1 the loop is empty but the first term was already added, so it is cleared
            ' here.
            If iDF = 1 Then
                ans = 0
            End If
            ans = 2 * findRightFromZ(rootX2) + 2 * findHeightFromZ(rootX2) * ans

        Else
            'i.e. iDF is an even number
            ans = 0
            dNext = 1
            ans = ans + dNext
            For counter = 1 To (iDF - 2) / 2
                dNext = dNext * (rootX2 ^ 2) / (2 * counter)
                ans = ans + dNext
            Next
            ' For even df the area is e^(-x/2) (1 + x/2 + (x/2)^2/2! + ...) with df/2 terms, since
            ' √(2π) times the height at √x is e^(-x/2). For df = 2 and x = 5.991 this is 0.05.
            ans = Math.Pow((2 * dPI), 0.5) * findHeightFromZ(rootX2) * ans
        End If

        findRightFromChi = ans

    End Function

    Public Function findChiFromP(givenP As Double, iDF As Integer) As Double

        'A binary search is undertaken using the function, findRightFromChi

        Dim startX2 As Double, endX2 As Double, cumP As Double, midX2 As Double
        Dim counter As Integer

        ' The bisection assumes the right area falls as X2 rises. 35 halvings of 0 to 1000 leave
        ' about 3e-8. Critical values above 1000 come back as about 1000.
        startX2 = 0
        endX2 = 1000

        For counter = 1 To 35
            midX2 = (startX2 + endX2) / 2  'this is the next X2 value to be examined
            cumP = findRightFromChi(midX2, iDF)
            If cumP < givenP Then
                endX2 = midX2
            ElseIf cumP > givenP Then
                startX2 = midX2
            Else
                Exit For
            End If
        Next

        findChiFromP = midX2


    End Function

    Public Function findRightFromT(T As Double, iDF As Integer) As Double

        ' Student's t-distribution
        ' ========================

        '   INPUT ARGUMENTS:
        '         T = Integration limit = t value.
        '       DF  = D.F.



        Dim AAT As Double, counter As Long, temp As Double, dIntegralSum As Double
        Dim dPI As Double = 3.141592654

        AAT = Math.Abs(T)
        ' dIntegralSum is the two-sided central area P(|t| < |T|), so the right tail is half of
        ' what remains. Since |T| is used, a negative T gives the same result as its positive,
        ' never above 0.5.
        Dim theta As Double = Math.Atan(AAT / (iDF ^ 0.5))


        ' With df = 1 the area reduces to 2θ/π.
        If iDF = 1 Then
            'i.e. use quick formula
            dIntegralSum = (2 / dPI * theta)
        Else
            'use more complicated formula

            'first find dIntegralSUM
            If Int(iDF / 2) < iDF / 2 Then
                'i.e. iDF is odd
                dIntegralSum = 0
                ' For odd df the area is (2/π)(θ + sinθ (cosθ + (2/3) cos³θ + ...)). For df = 3
                ' only cosθ is kept.
                temp = Math.Cos(theta)
                dIntegralSum = dIntegralSum + temp
                For counter = 2 To (iDF - 3) Step 2
                    temp = temp * counter / (counter + 1) * (Math.Cos(theta) ^ 2)
                    dIntegralSum = dIntegralSum + temp
                Next counter
                dIntegralSum = 2 / dPI * (theta + System.Math.Sin(theta) * dIntegralSum)
            Else
                'i.e. iDF is even
                dIntegralSum = 0
                ' For even df the area is sinθ (1 + (1/2) cos²θ + (1·3)/(2·4) cos⁴θ + ...). For df
                ' = 2 it is sinθ alone, which is T/√(2 + T²).
                temp = 1
                dIntegralSum = dIntegralSum + temp
                For counter = 1 To (iDF - 3) Step 2
                    temp = temp * counter / (counter + 1) * (Math.Cos(theta) ^ 2)
                    dIntegralSum = dIntegralSum + temp
                Next counter
                dIntegralSum = Math.Sin(theta) * dIntegralSum
            End If
        End If

        findRightFromT = 0.5 - 0.5 * dIntegralSum

    End Function

    Public Function findTfromRight(iDF As Integer, dRight As Double) As Double

        'A binary search is undertaken using the function, findRightFromT

        Dim startT As Double, endT As Double, cumP As Double, midT As Double
        Dim counter As Integer

        ' This bisects 0 to 1e6 over 40 halvings, ending about 1e-6 wide. Only dRight up to 0.5
        ' can be met, and larger values return about 0.
        startT = 0
        endT = 1000000

        For counter = 1 To 40
            midT = (startT + endT) / 2  'this is the next T value to be examined
            cumP = findRightFromT(midT, iDF)
            If cumP < dRight Then
                endT = midT
            ElseIf cumP > dRight Then
                startT = midT
            Else
                Exit For
            End If
        Next


        findTfromRight = midT

    End Function

    Public Function findRightFromF(F As Double, N1 As Integer, N2 As Integer) As Double

        'variable N1 is numerator D.F.
        'variable N2 is denominator D.F.

        On Error Resume Next

        ' Under On Error Resume Next a failing statement is skipped, and the function returns
        ' whatever has been set by then.
        Dim A As Double, B As Double, dum As Double, ai As Double, aj As Double
        Dim up As Double, lb As Double, y As Double, w As Double, p1 As Double
        Dim p2 As Double, q As Double, fac As Double, tanArg As Double
        Dim x As Double, cum As Double
        Dim dPI As Double = 3.141592654

        ' F <= 0 returns 1.
        If F <= 0 Then
            cum = 1
            findRightFromF = cum
            Exit Function
        End If
        ' A is the beta variable N1 F / (N1 F + N2).
        A = N1 * F / (N1 * F + N2)
        B = 1 - A
        up = N1 * 0.5
        lb = N2 * 0.5
        p1 = up + lb - 1
        y = 0
        w = 0
        p2 = 0
        cum = 1
        dum = 1
        fac = 1
        ' lb steps down by 1 from N2/2 on each pass through label 10. It ends at 1 for even N2
        ' (label 20) or at 0.5 for odd N2 (label 30, with the square-root and arctangent terms).
        ' ai records the path: 0.25 at the start, plus 0.5 at 20, doubled at 30.
        ai = 0.25
10:     If Not (lb > 0.75) Then GoTo 30
        w = cum + w * y
        If lb <= 1.25 Then GoTo 20
        lb = lb - 1
        p1 = p1 - 1
        aj = B / lb
        y = p1 * aj
        p2 = (y + aj) * p2
        GoTo 10
20:     cum = 0
        tanArg = -1
        p1 = -1
        p2 = A * p2
        ai = ai + 0.5
        GoTo 40
30:     w = fac * w
        p2 = fac * p2
        q = B ^ 0.5
        dum = dum * q
        tanArg = (dum - q) / B
        p1 = -0.5
        fac = 2 / dPI
        ai = ai * 2
40:     If Not (ai <= 0.875) Then GoTo 60
        ' ai is at most 0.875 only after the first pass, so the series runs once more for the
        ' numerator df with lb = N1/2 and B replaced by A.
        lb = up
        p1 = lb + p1
        p2 = w
        w = 0
        B = A
        GoTo 10
60:     If ai < 1.125 Then
            cum = (4 / dPI) * Math.Atan(tanArg)
        End If
        x = 1 - (dum * (p2 - w) - cum)
        findRightFromF = x

    End Function

    Public Function findFfromRight(givenP As Double, N1 As Integer, N2 As Integer) As Double

        'find the F value, given the right area
        'A binary search is undertaken using the function, findRightFromF

        Dim startF As Double, endF As Double, cumP As Double, midF As Double
        Dim counter As Integer

        ' This bisects 0 to 1e6 over 40 halvings, since the right area falls as F rises.
        startF = 0
        endF = 1000000

        For counter = 1 To 40
            midF = (startF + endF) / 2  'this is the next F value to be examined
            cumP = findRightFromF(midF, N1, N2)
            If cumP < givenP Then
                endF = midF
            ElseIf cumP > givenP Then
                startF = midF
            Else
                Exit For
            End If
        Next

        findFfromRight = midF


    End Function

    Public Function findUfromLeft(M As Integer, N As Integer, dSigLevel As Double) As Long

        'Note that the following three functions in VB9 were based on a F90 translation
        'of a Fortran utility that is available called freq.for. The earliest
        'version of Bravivio in BASICA simply used the left tail area under the normal curve
        'to approximate the area in under the u curve. This function returns the u value corresponding to 
        'the given accumulated probability. If elsewhere in your program
        'you need to find the left area corresponding to a given u value, then
        'simply get a value for u by running this function and then run findLeftFromU.
        'allocate array of size MN+1

        Dim N1 As Integer, N2 As Integer

        If M > N Then
            N1 = M
            N2 = N
        Else
            N1 = N
            N2 = M
        End If
        If N2 < 1 Then

            ' With an empty group the function leaves here and returns 0.
            Exit Function
        End If


        'Note that these subroutines can only work with
        'relatively tiny lists because the array dimensions will be too big.
        'In the Bravivio context, this is quite irrelevant as we would
        'normally never do a group comparison with two groups of size 500 !

        'even though these arrays are big, the memory will not grow
        'to accommodate them all in the memory...


        Dim mn As Long = M * N + 1
        ' In this function the local array findRightFromF hides the module function of that name.
        ' Here it holds the cumulative probability P(U <= i) for i = 0 to M*N, not an F tail area.
        Dim frequency(mn) As Double, prob(mn) As Double, findRightFromF(mn) As Double

        Dim LL As Long
        LL = Int(2 + N2 + M * N / 2)
        Dim CSM(LL) As Double

        'CF(i) is the count frequency normalized to 1.0
        Dim counter01 As Integer
        ' Before the shift below, frequency(k) counts the ways to get U = k - 1. A single member
        ' of the smaller group gives each U from 0 to N1 exactly once, hence the N1 + 1 ones.
        For counter01 = 1 To N1 + 1
            frequency(counter01) = 1
        Next counter01
        For counter01 = N1 + 2 To mn
            frequency(counter01) = 0.0
        Next counter01
        CSM(1) = 0.0


        Dim SMX As Integer, counter02 As Integer, J As Integer
        Dim r1 As Integer, I As Integer, counter03 As Integer, counter04 As Integer
        Dim cumCount As Double

        ' Each outer pass adds one more member of the smaller group and folds the running counts
        ' through CSM. SMX is the largest U reachable so far. For M = N = 2 the counts for U = 0
        ' to 4 come out 1, 1, 2, 1, 1, a total of 6.
        SMX = N1 ' maximimum u value (tie scores in x's group)
        ' GENERATE THE them (data-dependent)
        For counter02 = 2 To N2
            CSM(counter02) = 0.0
            SMX = SMX + N1
            r1 = SMX + 2
            J = Int(1 + SMX / 2)
            I = counter02
            For counter03 = 1 To J
                I = I + 1
                r1 = r1 - 1

                'CF(1) = PU at u = 0
                'CF(2) = PU at u = 1
                'CF(3) = PU at u = 2...

                cumCount = frequency(counter03) + CSM(counter03)
                frequency(counter03) = cumCount
                CSM(I) = cumCount - frequency(r1)
                frequency(r1) = cumCount
            Next counter03
        Next counter02
        ' GENERATE them (obtain marginal sums)

        'By the end of the above For loop, we will have all the counts generated...
        'But they will be in this array with u values starting at zero

        For counter04 = 0 To mn - 1 '(the last count is not required)
            ' This moves the counts to zero-based indices so that frequency(u) is the count for U
            ' = u.
            frequency(counter04) = frequency(counter04 + 1)
        Next counter04

        'this should convert these counts, starting at zero, into true probabilities that sum to 1
        Dim tot As Double = 0
        For counter04 = 0 To mn - 1
            tot = tot + (frequency(counter04))
        Next counter04


        For counter04 = 0 To mn - 1
            prob(counter04) = frequency(counter04) / tot
        Next counter04

        'at this point, prob(i) stores the probability that u = i
        'now from this convert to cases where CF(0) = P(u=0), CF(1) = P(u=1), CF(2)= P(u=2)...

        findRightFromF(0) = prob(0)

        For counter04 = 1 To mn - 1
            findRightFromF(counter04) = findRightFromF(counter04 - 1) + prob(counter04)
        Next
        'finding the U score given pU 

        findUfromLeft = 0
        ' The cumulative never decreases, so this returns the largest u whose left area P(U <= u)
        ' does not exceed dSigLevel. If P(U = 0) alone is above dSigLevel, the result is -1. For M
        ' = N = 2 and 0.2 the result is 0, since P(U <= 0) = 1/6 and P(U <= 1) = 2/6.
        For counter02 = 0 To mn - 1
            If findRightFromF(counter02) > dSigLevel Then
                findUfromLeft = counter02 - 1
                Exit For
            End If
        Next 'find the U value corresponding to P
        Return findUfromLeft


    End Function

    Public Function findLeftfromU(M As Integer, N As Integer, lUvalue As Long) As Double

        'Note that this form of the subroutine returns the left area for a given u value.
        'In the older use of Bravivio, this function took as an argument the
        'accumulated probability calculated from an Excel function. The below form
        'of the program corresponds to Wilcox's version of mann.for which is based
        'on the older Fortran utility freq.

        On Error GoTo finish

        ' Any runtime error, such as lUvalue below 0 or above M*N, jumps to finish and returns 0.
        ' An empty group does the same.
        Dim N1 As Integer, N2 As Integer

        If M > N Then
            N1 = M
            N2 = N
        Else
            N1 = N
            N2 = M
        End If
        If N2 < 1 Then
            GoTo finish
        End If


        'Note that these subroutines can only work with
        'relatively tiny lists because the array dimensions will be too big.
        'In the Bravivio context, this is quite irrelevant as we would
        'normally never do a group comparison with two groups of size 500 !

        'even though the array is big, the memory will not grow
        'to accomodate it all in the memory...


        Dim mn As Long = M * N + 1
        ' As in findUfromLeft, this local array hides the function findRightFromF and holds P(U <=
        ' i).
        Dim frequency(mn) As Double, prob(mn) As Double, findRightFromF(mn) As Double

        Dim LL As Long
        LL = Int(2 + N2 + M * N / 2)
        Dim CSM(LL) As Double

        'CF(i) is the count frequency normalized to 1.0
        Dim counter01 As Integer
        For counter01 = 1 To N1 + 1
            frequency(counter01) = 1
        Next counter01
        For counter01 = N1 + 2 To mn
            frequency(counter01) = 0.0
        Next counter01


        CSM(1) = 0.0
        Dim SMX As Integer, counter02 As Integer, J As Integer
        Dim r1 As Integer, I As Integer, counter03 As Integer, counter04 As Integer
        Dim cumCount As Double

        SMX = N1 ' maximimum u value (tie scores in x's group)
        ' GENERATE THE them (data-dependent)
        For counter02 = 2 To N2
            CSM(counter02) = 0.0
            SMX = SMX + N1
            r1 = SMX + 2
            J = Int(1 + SMX / 2)
            I = counter02
            For counter03 = 1 To J
                I = I + 1
                r1 = r1 - 1

                'CF(1) = PU at u = 0
                'CF(2) = PU at u = 1
                'CF(3) = PU at u = 2...

                cumCount = frequency(counter03) + CSM(counter03)
                frequency(counter03) = cumCount
                CSM(I) = cumCount - frequency(r1)
                frequency(r1) = cumCount
            Next counter03
        Next counter02
        ' GENERATE them (obtain marginal sums)

        'By the end of the above For loop, we will have all the counts generated...
        'But they will be in this array with u values starting at zero

        For counter04 = 0 To mn - 1 '(the last count is not required)
            frequency(counter04) = frequency(counter04 + 1)
        Next counter04

        'this should convert these counts, starting at zero, into true probabilities that sum to 1
        Dim tot As Double = 0
        For counter04 = 0 To mn - 1
            tot = tot + (frequency(counter04))
        Next counter04


        For counter04 = 0 To mn - 1
            prob(counter04) = frequency(counter04) / tot
        Next counter04

        'at this point, prob(i) stores the probability that u = i
        'now from this convert to cases where CF(0) = P(u=0), CF(1) = P(u=1), CF(2)= P(u=2)...

        findRightFromF(0) = prob(0)

        For counter04 = 1 To mn - 1
            findRightFromF(counter04) = findRightFromF(counter04 - 1) + prob(counter04)
        Next

        ' For M = N = 2 and lUvalue = 1 this gives 2/6.
        findLeftfromU = findRightFromF(lUvalue)
finish:
    End Function

    Public Function findLeftfromUwithNormal(N1 As Integer, N2 As Integer, sU As Single) As Double

        'Bravivio 3.0 started on the theory that the U in a Mann-Whitney
        'is normally distributed. If so, when given an U we could find the Z
        'for which it relates and thus use the normal table.
        'This subroutine allows you to find the left area under the
        'Mann-Whitney with a given U value. The separate book has this
        'subroutine, but Bravivio usually calculates exact tail areas and these
        'are based on the older version of Bravivio (Bravivio 2.2). However, should
        'the Wilcoxon exact findLeftfromU not work, there is option in the Bravivio VB 9
        'that would allow you to revert back to using this subroutine to at
        'least give an approximate solution to the left tail area under the
        'Mann-Whitney U curve.

        'Of course, findLeftfromU (the exact probability generator) should be
        'used whenever possible

        On Error GoTo finish

        ' This is a normal approximation with mean N1 N2 / 2 and sd √(N1 N2 (N1 + N2 + 1) / 12),
        ' with no continuity correction. For N1 = N2 = 10 these are 50 and about 13.23. Any
        ' runtime error returns 0.
        Dim mu As Double = N1 * N2 / 2 'mu(u3)
        Dim sigma As Double 'sigma(U3) as a function of N1 and N2
        sigma = (N1 * N2 * (N1 + N2 + 1) / 12) ^ 0.5
        Dim dZ As Double

        dZ = (sU - mu) / sigma

        findLeftfromUwithNormal = findLeftFromZ(dZ)
finish:
    End Function

    Public Function findLeftCriticalValueInUwithNormal(N1 As Integer, N2 As Integer, dSigLevel As Double) As Double

        ' For N1 = N2 = 10 at 0.05 this gives 50 - 1.645 * 13.23 = 28.24, then 27.54 after the 0.7
        ' shift.
        Dim dN1 As Double = N1
        Dim dN2 As Double = N2
        Dim pU As Double = dN1 * dN2 / 2

        Dim sigma As Double = ((dN1 * dN2 * (dN1 + dN2 + 1)) / 12) ^ 0.5 'sd(U) = se(U)

        Dim tempZ As Double = findZfromRight(dSigLevel)
        findLeftCriticalValueInUwithNormal = pU - (tempZ * sigma)

        If N1 > 1 And N2 > 1 Then
            findLeftCriticalValueInUwithNormal = findLeftCriticalValueInUwithNormal - 0.7
        End If

    End Function

    Public Function findRightCriticalValueInUwithNormal(N1 As Integer, N2 As Integer, dSigLevel As Double) As Double

        ' This mirrors the left value without the 0.7 shift: 50 + 1.645 * 13.23 = 71.76 for N1 =
        ' N2 = 10 at 0.05.
        Dim pU As Double = N1 * N2 / 2
        Dim sigma As Double = (N1 * N2 * (N1 + N2 + 1) / 12) ^ 0.5
        Dim tempZ As Double = findZfromRight(dSigLevel)
        findRightCriticalValueInUwithNormal = pU + (tempZ * sigma)

    End Function

    ''' <summary>
    ''' This is the binomial probability C(N, X) P^X (1-P)^(N-X). X must lie between 0 and N, and X
    ''' = 0 gives (1-P)^N.
    ''' </summary>
    Public Function findPfromNPX(N As Integer, P As Double, X As Integer) As Double
        'UPDATE 3.0
        'Note: This function could not be accurate for very big df. For example,
        ' given n=100 and p=0.95 (or p = 0.99) what is the probability of 95 successes?
        'It's small, but this function causes a divide by zero (note: this is because
        'the counts become too big). In general, use of this function should be replaced with the 
        'binomial approximation to the normal for the special case where p = 0.5, but
        'when p <> 0.5 use the function used here.

        Dim importance As Double
        Dim counter As Integer, numsignUp As Integer, numsignDown As Integer

        'if p = 0.5 moved to find binomial for p=0.5 case.
        numsignUp = 1
        numsignDown = 1
        importance = 1


        ' Each pass multiplies in one ratio of the binomial coefficient, then pays off factors of
        ' P and 1-P while the product exceeds 1. numsignUp and numsignDown are one past the number
        ' of P and 1-P factors used.
        For counter = 1 To X
            importance = importance * (N + 1 - counter) / (X + 1 - counter) ' n - r + 1 terms in numerator, r in denominator
            'first, cancel as many terms as possible down to as few terms as possible (this is required for large n)

            Do While importance > 1
                If numsignUp <= X Then
                    importance = importance * P
                    numsignUp = numsignUp + 1
                End If

                If numsignDown <= (N - X) Then
                    importance = importance * (1 - P)
                    numsignDown = numsignDown + 1
                End If
            Loop
        Next counter

        ' The factors not yet used are applied here. For N = 3, X = 1 and P = 0.5 the product goes
        ' to 3, then 1.5 and 0.75 in the loop, then 0.375 = 3/8.
        For counter = numsignUp To X
            importance = importance * P
        Next counter

        For counter = numsignDown To N - X
            importance = importance * (1 - P)
        Next counter

        findPfromNPX = importance

    End Function

    ''' <summary>
    ''' This is the probability of this exact 2x2 table with its margins fixed: (A+B)! (C+D)! (A+C)!
    ''' (B+D)! / (N! A! B! C! D!). Denominator factors are divided out whenever the product exceeds
    ''' 1, so it stays near 1 instead of overflowing. For A = B = C = D = 1 this gives 16 / 24 =
    ''' 0.667.
    ''' </summary>
    Public Function findPfrom2by2Table(A As Integer, B As Integer, C As Integer, D As Integer) As Double

        Dim r1 As Integer, c1 As Integer, c2 As Integer, Prr As Double, N As Integer
        Dim counter1 As Integer, counter2 As Integer, counter3 As Integer, counter4 As Integer
        Dim counter5 As Integer, counter6 As Integer, counter7 As Integer, counter8 As Integer
        Dim counter9 As Integer, counter10 As Integer, counter11 As Integer, p As Integer
        'Fisher's Exact utility

        r1 = A + B
        p = C + D
        c1 = A + C
        c2 = B + D
        N = r1 + p
        Prr = 1.0
        ' Each counter is the next divisor still owed by its factorial: counter2 for A!, counter3
        ' for B!, counter4 for C!, counter5 for D! and counter10 for N!.
        counter2 = 1
        counter3 = 1
        counter4 = 1
        counter5 = 1
        counter10 = 1
        For counter1 = 1 To r1
            Prr = Prr * counter1
            Do While Prr > 1.0
                If counter2 <= A Then
                    Prr = Prr / counter2
                    counter2 = counter2 + 1
                End If
                If counter3 <= B Then
                    Prr = Prr / counter3
                    counter3 = counter3 + 1
                End If
                If counter4 <= C Then
                    Prr = Prr / counter4
                    counter4 = counter4 + 1
                End If
                If counter5 <= D Then
                    Prr = Prr / counter5
                    counter5 = counter5 + 1
                End If
                If counter10 <= N Then
                    Prr = Prr / counter10
                    counter10 = counter10 + 1
                End If
            Loop
        Next counter1
        For counter6 = 1 To p
            Prr = Prr * counter6
            Do While Prr > 1.0
                If counter2 <= A Then
                    Prr = Prr / counter2
                    counter2 = counter2 + 1
                End If
                If counter3 <= B Then
                    Prr = Prr / counter3
                    counter3 = counter3 + 1
                End If
                If counter4 <= C Then
                    Prr = Prr / counter4
                    counter4 = counter4 + 1
                End If
                If counter5 <= D Then
                    Prr = Prr / counter5
                    counter5 = counter5 + 1
                End If
                If counter10 <= N Then
                    Prr = Prr / counter10
                    counter10 = counter10 + 1
                End If
            Loop
        Next counter6
        For counter7 = 1 To c1
            Prr = Prr * counter7
            Do While Prr > 1.0
                If counter2 <= A Then
                    Prr = Prr / counter2
                    counter2 = counter2 + 1
                End If
                If counter3 <= B Then
                    Prr = Prr / counter3
                    counter3 = counter3 + 1
                End If
                If counter4 <= C Then
                    Prr = Prr / counter4
                    counter4 = counter4 + 1
                End If
                If counter5 <= D Then
                    Prr = Prr / counter5
                    counter5 = counter5 + 1
                End If
                If counter10 <= N Then
                    Prr = Prr / counter10
                    counter10 = counter10 + 1
                End If
            Loop
        Next counter7
        For counter11 = 1 To c2
            Prr = Prr * counter11
            Do While Prr > 1.0
                If counter2 <= A Then
                    Prr = Prr / counter2
                    counter2 = counter2 + 1
                End If
                If counter3 <= B Then
                    Prr = Prr / counter3
                    counter3 = counter3 + 1
                End If
                If counter4 <= C Then
                    Prr = Prr / counter4
                    counter4 = counter4 + 1
                End If
                If counter5 <= D Then
                    Prr = Prr / counter5
                    counter5 = counter5 + 1
                End If
                If counter10 <= N Then
                    Prr = Prr / counter10
                    counter10 = counter10 + 1
                End If
            Loop
        Next counter11

        ' This divides out whatever each factorial still owes. The later loops reuse counter2,
        ' counter3 and counter4 as loop variables. Each start value is read before that variable
        ' is overwritten, so these loops must keep this order.
        For counter8 = counter2 To A
            Prr = Prr / counter8
        Next counter8

        For counter9 = counter3 To B
            Prr = Prr / counter9
        Next counter9

        For counter2 = counter4 To C
            Prr = Prr / counter2
        Next counter2
        For counter3 = counter5 To D
            Prr = Prr / counter3
        Next counter3
        For counter4 = counter10 To N
            Prr = Prr / counter4
        Next counter4

        findPfrom2by2Table = Prr

    End Function

    ''' <summary>
    ''' This is the probability of the whole table in iRC for fixed margins: the row-total and
    ''' column-total factorials over the cell factorials and the grand-total factorial. Row iGroupSu
    ''' + 1 and column iLess + 1 hold the margins, and their corner holds the grand total.
    ''' </summary>
    Public Function findPfromHyperGeo(iRC(,) As Integer) As Double

        Dim iNum() As Integer, iDem() As Integer, T As Double, i As Integer, NN As Integer
        Dim I1 As Integer, j As Integer

        ' Both factor lists fill exactly 1 to NN, twice the grand total, only when the margins
        ' equal the sums of the cells.
        NN = 2 * iRC(modPublicVar.iGroupSu + 1, modPublicVar.iLess + 1)
        ReDim iNum(NN), iDem(NN)

        'numerator values contained in  C(a+1,Nless)*C(b+1,Nless)*...
        'these factors are the in first rows of the index RC which start in column lStart
        'the top L ine indicates that variables range from 1 to iGroupSu (it may or may not
        'extend to the margins)


        Dim iHigh As Integer

        i = 1
        For I1 = 1 To modPublicVar.iGroupSu
            iHigh = iRC(I1, modPublicVar.iLess + 1)
            Do While iHigh >= 1
                iNum(i) = iHigh
                i = i + 1
                iHigh = iHigh - 1
            Loop
        Next
        For j = 1 To modPublicVar.iLess
            iHigh = iRC(modPublicVar.iGroupSu + 1, j)
            Do While iHigh >= 1
                iNum(i) = iHigh
                i = i + 1
                iHigh = iHigh - 1
            Loop
        Next

        'denominator values contained in C(Ntot,a1)*C(Ntot,a2)*...
        'these factors are the in first column which starts in RC(1,modPublicVar.iLess + 1)

        i = 1
        For I1 = 1 To modPublicVar.iGroupSu
            For j = 1 To modPublicVar.iLess
                If iRC(I1, j) > 0 Then
                    iHigh = iRC(I1, j)
                    Do While iHigh >= 1
                        iDem(i) = iHigh
                        i = i + 1
                        iHigh = iHigh - 1
                    Loop
                End If
            Next
        Next
        iHigh = iRC(modPublicVar.iGroupSu + 1, modPublicVar.iLess + 1)
        Do While iHigh >= 1
            iDem(i) = iHigh
            i = i + 1
            iHigh = iHigh - 1
        Loop

        T = 1.0

        Dim c As Integer, D As Integer 'counters

        c = 1
        D = 1
        ' The loop multiplies while the product is below 1 and divides otherwise, keeping T near
        ' 1, and the two loops after it finish whichever list is left. For a 2x2 table of ones
        ' this gives 16 / 24 = 0.667, the same as findPfrom2by2Table.
        Do While c <= NN And D <= NN

            If T < 1 And c <= NN Then
                T = T * iNum(c)
                c = c + 1
            Else
                T = T / iDem(D)
                D = D + 1
            End If
        Loop

        For c = c To NN
            T = T * iNum(c)
        Next
        For D = D To NN
            T = T / iDem(D)
        Next

        findPfromHyperGeo = T

    End Function

    Public Function findPoissonProbability(dLambda As Double, iObs As Integer) As Double

        Dim importance As Double
        Dim counter As Integer

        ' This is e^-λ λ^k / k!. For λ = 2 and k = 3 it is 0.1353 * 8 / 6 = 0.180.
        importance = (2.718281828 ^ (-1 * dLambda)) * (dLambda ^ iObs)

        'alternative is to create products of many small fractions

        For counter = 1 To iObs
            importance = importance / counter
        Next counter

        findPoissonProbability = importance

    End Function

    ''' <summary>
    ''' This gives the exact P(W = X) for the signed-rank sum of N ranks by counting all 2^N sign
    ''' patterns. Cost grows as N * 2^N, and N must stay under 31 so that 2^N fits in an Integer.
    ''' </summary>
    Public Function findWilcoxonPDF(X As Integer, N As Integer) As Double

        'In Bravivio, N is number of observations (i.e. # of different signed ranks)
        Dim noFlop As Double, noTrials As Integer, newX As Integer, rankSum As Integer
        Dim diffRanks() As Integer, newNum As Integer, counter2 As Integer, counter4 As Integer
        Dim bits As Integer

        noFlop = 0

        'these are the total possible number of combinations
        noTrials = 2 ^ N
        ReDim diffRanks(N)

        For newX = 0 To noTrials - 1
            newNum = newX

            ' Bit k of newX, lowest first, decides whether rank k is counted. For N = 3 and X = 3
            ' the patterns {3} and {1, 2} match, giving 2/8 = 0.25.
            For counter2 = 1 To N
                bits = newNum \ 2
                diffRanks(counter2) = newNum Mod 2
                newNum = bits
            Next counter2


            rankSum = 0
            For counter4 = 1 To N
                rankSum = rankSum + diffRanks(counter4) * counter4
            Next counter4

            If X = rankSum Then noFlop = noFlop + 1

        Next newX
        noFlop = noFlop / noTrials

        findWilcoxonPDF = noFlop
    End Function

    Public Function prtrng(q As Double, v As Double, r As Double) As Double

        'prob_ of studentized ranges

        Dim C As Double, G As Double, GMID As Double, R1 As Double, GSTEP As Double, GK As Double
        Dim H As Double, V2 As Double, W0 As Double, X As Double, PZ As Double
        Dim PK As Double, PK1 As Double, PK2 As Double, PJ As Double, HJ As Double, EHJ As Double
        Dim pcutj As Double, pcutk As Double, stepSize As Double, vmax As Double
        Dim zero As Double, fifth As Double, half As Double, one As Double, two As Double
        Dim cv1 As Double, cv2 As Double, cvmax As Double
        Dim K As Integer, J As Integer, JJ As Integer, JUMP As Integer
        Dim jmin As Integer, jmax As Integer, kmin As Integer, kmax As Integer
        Dim IFault As Integer
        Dim VW(30) As Double, QW(30) As Double, cc(4) As Double


        '     ALGORITHM AS 190.2   APPL. STATIST. (1983) VOL.32, NO.2

        '     Calculates the probability of the studentized range statistic
        '     for q , v and r.  if IFAULT is returned non-zero then either
        '     v or r is out of range or q .LE. 0.0 and in this case prtrng
        '     is returned as 0.0

        '     NOTE - the accuracy of this routine has decreased as v approaches
        '            1.0.  it should not be used for v = 1.0.

        '     VALUES FOR ARGUMENT IN DATA STATEMENTS ARE FOR IBM 370

        pcutj = 0.00003
        pcutk = 0.0001
        stepSize = 0.45
        vmax = 120.0
        zero = 0.0
        fifth = 0.2
        half = 0.5
        one = 1.0
        two = 2.0
        cv1 = 0.193064705
        cv2 = 0.293525326
        cvmax = 0.39894228
        cc(1) = 0.318309886
        cc(2) = -0.00268132716
        cc(3) = 0.00347222222
        cc(4) = 0.0833333333
        jmin = 3
        jmax = 15
        kmin = 7
        kmax = 15
        prtrng = 0.0

        '     CHECK FOR IFAULT VALUES

        IFault = 0
        If (v < one) Or (r < two) Then IFault = 1

        ' If q <= 0, v < 1 or r < 2 the function returns 0. IFault is not passed back to the
        ' caller.
        If Not ((q <= zero) Or (IFault = 1)) Then

            G = stepSize * r ^ (-1 * fifth)
            GMID = half * Math.Log(r)
            R1 = r - one
            C = Math.Log(r * G * cvmax)

            If Not (v > vmax) Then
                H = stepSize * v ^ (-1 * half)
                V2 = v * half
                If v = one Then C = cv1
                If v = two Then C = cv2
                If Not (v = one Or v = two) Then
                    C = Math.Sqrt(V2) * cc(1) / (one + ((cc(2) / V2 + cc(3)) / V2 + cc(4)) / V2)
                End If
                C = Math.Log(C * r * G * H)
            End If

            GSTEP = G
            ' A QW(JJ) of zero or below marks a node not yet computed. Nodes are filled the first
            ' time the j loop reaches them and are reused for every later K. The -1 written one
            ' slot ahead keeps the next node marked until it is filled.
            QW(1) = -1 * one
            QW(jmax + 1) = -1 * one
            PK1 = one
            PK2 = one
            ' GSTEP takes the values 0, +G, -G, +2G, -2G and so on, so the outer sum moves out
            ' from GMID on both sides. After a positive step, GoTo 21 re-enters the body for its
            ' negative twin without advancing K.
            For K = 1 To kmax
                GSTEP = GSTEP - G
21:             GSTEP = -1 * GSTEP
                GK = GMID + GSTEP
                PK = zero
                If Not (PK2 <= pcutk And K > kmin) Then
                    W0 = C - GK * GK * half
                    PZ = alnorm(GK, True)
                    X = alnorm(GK - q, True) - PZ
                    If X > zero Then PK = Math.Exp(W0 + R1 * Math.Log(X))
                    ' For v above vmax, H was never set, so the v integral is skipped and only the
                    ' outer term PK is added.
                    If v > vmax Then GoTo 26

                    ' JUMP is 0 on the first pass, with H positive, and jmax on the second, after
                    ' H is negated at 25. So QW and VW hold the positive-H nodes in 1 to 15 and
                    ' the negative-H nodes in 16 to 30.
                    JUMP = -1 * jmax
22:                 JUMP = JUMP + jmax
                    For J = 1 To jmax
                        JJ = J + JUMP
                        If Not (QW(JJ) > zero) Then
                            HJ = H * J
                            If J < jmax Then QW(JJ + 1) = -1 * one
                            EHJ = Math.Exp(HJ)
                            QW(JJ) = q * EHJ
                            VW(JJ) = v * (HJ + half - EHJ * EHJ * half)
                        End If

                        PJ = zero
                        X = alnorm(GK - QW(JJ), True) - PZ
                        If X > zero Then PJ = Math.Exp(W0 + VW(JJ) + R1 * Math.Log(X))
                        PK = PK + PJ
                        ' An inner term at or below pcutj ends the j loop for this sign of H once
                        ' past jmin or kmin.
                        If Not (PJ > pcutj) Then
                            If JJ > jmin Or K > kmin Then GoTo 25
                        End If
                    Next J
25:                 H = -1 * H
                    ' H is negated twice per K, so it is positive again when the outer loop goes
                    ' on.
                    If H < zero Then GoTo 22
                End If

26:             prtrng = prtrng + PK
                ' The outer sum stops once two consecutive terms beyond kmin are at or below
                ' pcutk. The test before the W0 line also skips computing a term when the one two
                ' steps back was already that small.
                If K > kmin And PK <= pcutk And PK1 <= pcutk Then GoTo 99
                PK2 = PK1
                PK1 = PK
                If GSTEP > zero Then GoTo 21
            Next K
        End If
99:
    End Function



    Public Function qtrng(p As Double, v As Double, r As Double) As Double

        'references AS 190 program

        Dim Q As Double, XLO As Double, XHI As Double, PINT As Double
        Dim PPREV As Double, PDIFF As Double, UlEN As Double, qcode11 As Double
        Dim icode As Integer, maxit As Integer
        ' These names do not match their values: Zero is 0.001, one 0.75, two 0.8, three 0.9, four
        ' 0.99, five 0.995, six 1.75, seven 1.0, eight 2.0, nine 5.0 and ten 0.0001. Read every
        ' use below by value.
        Dim Big As Double = 0.0, Zero As Double = 0.001, one As Double = 0.75
        Dim two As Double = 0.8, three As Double = 0.9, four As Double = 0.99
        Dim five As Double = 0.995, six As Double = 1.75, seven As Double = 1.0
        Dim eight As Double = 2.0, nine As Double = 5.0, ten As Double = 0.0001
        Dim ifault As Integer, iFlag5 As Integer
        iFlag5 = 0

        ifault = 0
        maxit = 8

        'CHECK FOR IFAULT VALUES

        If (v < seven) Or (r < eight) Then ifault = 1
        ' Only p from 0.90 to 0.99, v >= 1 and r >= 2 are accepted. Otherwise the result is Big,
        ' which is still 0.
        If (p < three) Or (p > four) Then ifault = 2
        If (ifault = 0) Then

            'FIND INITIAL ESTIMATE AND STEP SIZE
            Q = qtrng0(p, v, r)
            PINT = prtrng(Q, v, r)
            If (iFlag5 <> 0) Then GoTo L20
            If (iFlag5 <> 0) Then GoTo L20
            Big = Q
            ' A first estimate already within 0.001 of p is returned as it is.
            If (Math.Abs(PINT - p) < Zero) Then GoTo L20
            ' The second point is the quantile at a probability always above p, pushed past p in
            ' proportion to the miss and clamped to 0.8 to 0.995.
            If (PINT > p) Then PINT = six * p - one * PINT
            If (PINT < p) Then XLO = p + (p - PINT) * (seven - p) / (seven - PINT) * one
            If (XLO < two) Then XLO = two
            If (XLO > five) Then XLO = five
            XHI = qtrng0(XLO, v, r)
            If (iFlag5 <> 0) Then GoTo L20
            'LOOP STARTS HERE

            For icode = 2 To maxit
                UlEN = prtrng(XHI, v, r)
                If (iFlag5 <> 0) Then GoTo L20
                PPREV = PINT - p
                PDIFF = UlEN - p
                ' Big is where the line through (Q, PPREV) and (XHI, PDIFF) crosses zero. When the
                ' two differences are within 0.0001 of each other, it falls back to the midpoint
                ' of Q and XHI.
                Big = (Q + XHI) / eight
                qcode11 = PDIFF - PPREV
                If (Math.Abs(qcode11) > ten) Then Big = (PDIFF * Q - PPREV * XHI) / qcode11
                ' Whichever point misses p by less stays in Q and PINT for the next step.
                If (Math.Abs(PPREV) < Math.Abs(PDIFF)) Then
                    'INTERPOLATE
                Else
                    'EXTRAPOLATE
                    Q = XHI
                    PINT = UlEN
                End If
                ' The search stops once the kept point is within 0.005 of p (Zero * nine). At most
                ' seven secant steps run.
                If (Math.Abs(PINT - p) < Zero * nine) Then GoTo L20
                XHI = Big
            Next icode
        End If
L20:
        If (iFlag5 <> 0) Then ifault = 9

        qtrng = Big
        Exit Function
    End Function

    Public Function qtrng0(p As Double, v As Double, r As Double) As Double


        Dim RLIB As Double
        Dim half As Double, one As Double, four As Double
        Dim PB As Double, PY As Double, PZ As Double, eqint As Double, Z1 As Double
        Dim Z As Double, Y As Double


        '     "RLIB" IN THE IBM 370 VERSION NEEDS TO BE SET FOR THAT MACHINE."
        RLIB = 120.0
        half = 0.5
        one = 1.0
        four = 4.0
        PB = 0.8843
        PY = 0.2368
        PZ = 1.214
        eqint = 1.208
        Z1 = 1.4142
        ' The deviate for 0.5 + 0.5p is used, and the df corrections below apply only for v under
        ' RLIB (120).
        Z = ppnd(half + half * p)
        If (v < RLIB) Then
            Z = Z + (Z * Z * Z + Z) / v / four
        End If
        Y = PB - PY * Z
        If (v < RLIB) Then Y = Y - PZ / v + eqint * Z / v
        qtrng0 = Z * (Y * Math.Log(r - one) + Z1)
        Exit Function
    End Function

    Public Function ppnd(p As Double) As Double

        Dim A0 As Double, A1 As Double, A2 As Double, A3 As Double
        Dim B1 As Double, B2 As Double, B3 As Double, B4 As Double
        Dim C0 As Double, C1 As Double, C2 As Double, C3 As Double
        Dim D1 As Double, D2 As Double
        Dim R As Double, q As Double
        Dim IFault As Integer

        '     Algorithm AS 66 Applied Statistics (1973) vol.22, p.424

        '     Produces the normal deviate Z corresponding to a given lower
        '     tail area of P; Z is accurate to about 1 part in 10**7.


        Const SPLIT As Double = 0.42
        Const IfTRUE As Double = 0.0
        Const One As Double = 1.0
        Const Half As Double = 0.5

        A0 = 2.50662823884
        A1 = -18.61500062529
        A2 = 41.39119773534
        A3 = -25.44106049637
        B1 = -8.4735109309
        B2 = 23.08336743743
        B3 = -21.06224101826
        B4 = 3.13082909833
        C0 = -2.78718931138
        C1 = -2.29796479134
        C2 = 4.85014127135
        C3 = 2.32121276858
        D1 = 3.54388924762
        D2 = 1.63706781897

        IFault = 0
        ' ppnd(0.5) is 0 and ppnd(0.975) is about 1.96.
        q = p - Half

        ' For p within 0.42 of 0.5 a rational function in (p - 0.5)^2 is used. Outside that, the
        ' tail form uses sqrt(-log) of the smaller tail area and restores the sign at the end.
        If (Math.Abs(q) > SPLIT) Then
            GoTo 5
        Else
            R = q * q
            ppnd = q * (((A3 * R + A2) * R + A1) * R + A0) / ((((B4 * R + B3) * R + B2) * R + B1) * R + One)
        End If
        Exit Function
5:      R = p
        If (q > IfTRUE) Then R = One - p
        ' For p <= 0 or p >= 1 there is no tail area to take a log of, so the result is 0. IfTRUE
        ' is just the constant 0.0.
        If (R <= IfTRUE) Then GoTo 7
        R = Math.Sqrt(-Math.Log(R))
        ppnd = (((C3 * R + C2) * R + C1) * R + C0) / ((D2 * R + D1) * R + One)
        If (q < IfTRUE) Then ppnd = -1.0 * ppnd
        Exit Function

7:      IFault = 1
        ppnd = IfTRUE
        Exit Function
    End Function

    Public Function RPRB(R As Double, S As Double, DF As Integer) As Double

        '     ALGORITHM AS 190.1  APPL.STATIST. (1983) VOL.32, NO.2

        Dim FF(33) As Double, PR(2) As Double
        Dim XX As Double, V1 As Double, V2 As Double, V3 As Double, D2 As Double, EU As Double
        Dim XMIN As Double, XMAX As Double, DX As Double, X2 As Double, XP As Double, EL As Double
        Dim AI As Double, AI1 As Double, AISUM As Double, U As Double, W As Double
        Dim ABD As Double, PDF As Double, T1 As Double, V As Double, TERM As Double
        Dim DEN As Double, quot As Double, WV As Double, ADD As Double, F As Double
        Dim NJP As Double
        Dim I As Integer, I1 As Integer, K As Integer, L As Integer

        NJP = 89

        ' The weights 1, 4, 2, 4, ..., 4, 1 over 33 points are Simpson's rule on 32 intervals,
        ' hence the divisions by 3 after each sum.
        FF(1) = 1.0
        FF(2) = 4.0
        FF(3) = 2.0
        FF(4) = 4.0
        FF(5) = 2.0
        FF(6) = 4.0
        FF(7) = 2.0
        FF(8) = 4.0
        FF(9) = 2.0
        FF(10) = 4.0
        FF(11) = 2.0
        FF(12) = 4.0
        FF(13) = 2.0
        FF(14) = 4.0
        FF(15) = 2.0
        FF(16) = 4.0
        FF(17) = 2.0
        FF(18) = 4.0
        FF(19) = 2.0
        FF(20) = 4.0
        FF(21) = 2.0
        FF(22) = 4.0
        FF(23) = 2.0
        FF(24) = 4.0
        FF(25) = 2.0
        FF(26) = 4.0
        FF(27) = 2.0
        FF(28) = 4.0
        FF(29) = 2.0
        FF(30) = 4.0
        FF(31) = 2.0
        FF(32) = 4.0
        FF(33) = 1.0

        XX = DF / 2.0 - 1.0
        ' Int drops the fractional part, so DF = 5 gives XX = 1.5 and K = 1.
        K = Int(XX)

        V1 = 0.0

        If (XX < 0.0) Then
            V1 = 0.572364943
        ElseIf (XX > 0.0) Then
            If (XX = 0.5) Then
                V1 = V1 - 0.120782238
            Else
                For I = 1 To K
                    AI = I
                    V1 = V1 + Math.Log(XX - AI + 1.0)
                Next I
                If (DF Mod 2 <> 0) Then
                    V1 = V1 - 0.120782238
                End If
            End If
        End If

        D2 = Math.Exp(0.693147181 + Math.Log(0.196349541 * DF) * DF / 2.0 - V1)
        EU = Math.Log(R + 1.0) * 100.0
        If (DF > EU) Then
            V2 = EU
        Else
            V2 = DF
        End If
        V3 = 5.2 + R * 0.5 - Math.Log(V2) - 1.0 / Math.Sqrt(R)
        If (V3 < 0.15) Then V3 = 0.15
        XMIN = R - V3
        ' The outer range is R minus to R plus V3, with V3 at least 0.15 and the lower end cut at
        ' 0.
        If (XMIN < 0.0) Then XMIN = 0.0
        XMAX = R + V3
        DX = (XMAX - XMIN) / 32.0
        X2 = 0.0

        For I = 2 To 33

            AI = I - 1
            XP = XMIN + DX * AI
            EL = (-0.918938533 - XP * XP / (R * R * 2.0) + Math.Log(4.0 * XP / R)) * DF
            AISUM = 0.0

            For I1 = 1 To 33

                AI1 = I1 - 1
                ' U runs from -7 to 4 in steps of 0.34375 over the 33 points.
                U = AI1 * 0.34375 - 7.0
                W = XP + U

                For L = 1 To 2
                    If (L = 2) Then W = U
                    ABD = Math.Abs(W)
                    PDF = 0.39894228 * Math.Exp(-1 * ABD * ABD / 2.0)
                    If (ABD > 3.7) Then
                        PR(L) = PDF * (Math.Sqrt(4.0 + ABD * ABD) - ABD) / 2.0
                    Else
                        T1 = 1.0 / (1.0 + 0.2316419 * ABD)
                        V = 0.31938153 * T1
                        V = V - 0.356563782 * T1 ^ 2
                        V = V + 1.781477937 * T1 ^ 3
                        V = V - 1.821255978 * T1 ^ 4
                        V = V + 1.330274429 * T1 ^ 5
                        PR(L) = PDF * V
                    End If
                    If (W > 0.0) Then PR(L) = 1.0 - PR(L)
                Next L

                TERM = 0.0
                DEN = PR(1) - PR(2)
                If Not (DEN <= 0.0) Then
                    quot = Math.Log(DEN)
                    WV = -0.918938533 - U * U / 2.0 + quot * (S - 1.0) + Math.Log(S)
                    ' Terms whose log lies below -NJP (-89) are left at 0 instead of calling Exp.
                    If (WV + NJP > 0.0) Then TERM = Math.Exp(WV)
                End If
                AISUM = AISUM + FF(I1) * TERM

            Next I1

            AISUM = 0.34375 * AISUM / 3.0
            ADD = 0.0

            DEN = (1.0 - AISUM) / XP

            If Not (DEN <= 0.0) Then
                EL = EL + Math.Log(DEN)
                If (EL + NJP > 0.0) Then
                    ADD = Math.Exp(EL)
                End If
            End If
            X2 = X2 + FF(I) * ADD

        Next I


        F = DX * X2 / 3.0 * D2
        RPRB = F

        Exit Function
    End Function

    Public Function findQfromP(P As Double, V As Double, R As Double) As Double

        Dim Q1 As Double, Q2 As Double, tempP As Double
        Dim tempQ As Double
        Const [lib] As Double = 30

        Dim i As Integer
        Q1 = 0
        Q2 = 1000
        tempQ = (Q1 + Q2) / 2
        ' This bisects Q from 0 to 1000 over 30 halvings, ending about 1e-6 wide. P is the upper
        ' area 1 - prtrng, which falls as Q rises. If prtrng rejects v or r it returns 0, tempP
        ' stays 1 and the result runs up to 1000.
        For i = 1 To [lib]
            tempP = 1 - prtrng(tempQ, V, R)

            If tempP < P Then
                Q2 = tempQ
            Else
                Q1 = tempQ
            End If
            tempQ = (Q1 + Q2) / 2
        Next i
        findQfromP = tempQ

    End Function

    Public Function prtrng_temp(q As Double, v As Double, r As Double) As Double

        'prob_ of studentized ranges


    End Function

    Public Function qtrng_temp(p As Double, v As Double, r As Double) As Double

        'references AS 190 program


    End Function

    Public Function qtrng0_temp(p As Double, v As Double, r As Double) As Double

    End Function


End Module
