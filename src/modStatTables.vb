''' <summary>
''' Builds text reports for the standard normal, Student t, chi-square and F distributions. Some
''' routines print full lookup tables over fixed grids; others print a single answer for values
''' passed in. Every public Sub follows the same path: it assembles a header with an ASCII curve
''' sketch in the local string sNumX, fills in the values by calling the find* routines, appends the
''' finished block to sDocu in one step, and then calls writeTheResults. The routines keep no state
''' of their own between calls apart from what they append to sDocu. So they can be called in any
''' order, and each call adds one more block after the earlier ones.
''' </summary>
Module modStatTables

    ''' <summary>
    ''' Prints the height of the standard normal curve for z from 0.00 up to 4.29. There is one row
    ''' per tenth and one column per hundredth, and each value comes from findHeightFromZ.
    ''' </summary>
    Public Sub showYofZcurve()

        Dim iZx, iZy, iNum As Integer
        Dim sNum, sNumX As String
        Dim dZ, dY As Double

        'ADD A HEADER.
        sNumX = ""
        sNumX = sNumX & " Y VALUES OF THE STANDARD NORMAL CURVE AT Z, Y(Z)" & vbCrLf
        sNumX = sNumX & " (Z-TABLE)" & vbCrLf & vbCrLf
        sNumX = sNumX & "                 ---             " & vbCrLf
        sNumX = sNumX & "              --- | ---          " & vbCrLf
        sNumX = sNumX & "            --    |    --        " & vbCrLf
        sNumX = sNumX & "          --      |   y| --      " & vbCrLf
        sNumX = sNumX & "     ___--        |    |   --___ " & vbCrLf
        sNumX = sNumX & "    --------------+----+---------" & vbCrLf
        sNumX = sNumX & "                  0    z         " & vbCrLf & vbCrLf
        ' The header digits 0 to 9 are the hundredths digit added to the row's z. Each header
        ' column is 7 characters wide, matching the two spaces plus the 5-character ".dddd" value
        ' written for each cell.
        sNumX = sNumX & "  z   |    0      1      2      3      4      5      6      7      8      9   " & vbCrLf
        sNumX = sNumX & " -----+-----------------------------------------------------------------------" & vbCrLf

        'BODY OF THE TABLE.
        For iZx = 0 To 4
            For iZy = 0 To 9
                ' Exit For leaves only the iZy loop. Because iZx = 4 is the last outer pass, the
                ' table ends after row 4.2, so the last value printed is for z = 4.29.
                If (iZx=4 And iZy=3) Then Exit For
                ' The row label uses floating division, so iZx = 1 and iZy = 2 give 1.2. The "0.0"
                ' format keeps the leading zero, so every label is 3 characters and, with the two
                ' spaces and " |", fills the 7-character "  z   |" column.
                sNumX = sNumX & "  " & Format(iZx + (iZy / 10), "0.0") & " |"
                For iNum = 0 To 9
                    ' Each cell's z is rebuilt from its integer parts rather than accumulated
                    ' along the row, so rounding error does not grow from cell to cell. For
                    ' example, row 1.2, column 5 gives 1 + 0.2 + 0.05 = 1.25.
                    dZ = iZx + (iZy * 0.1) + (iNum * 0.01)
                    dY = findHeightFromZ(dZ)

                    ' "#.0000" drops the leading zero, so 0.3989 prints as ".3989". A value of 1
                    ' or more would print one character wider and push the rest of the row right.
                    sNum = Format(dY, "#.0000")
                    sNumX = sNumX & "  " & sNum
                Next
                sNumX = sNumX & vbCrLf

                ' A divider line holding only "|" follows each row whose tenths digit is 4 or 9,
                ' splitting the table into blocks of five rows.
                If Not (iZx = 4 And iZy = 9) Then
                    If iZy = 4 Or iZy = 9 Then
                        sNumX = sNumX & "      |" & vbCrLf
                    End If
                End If

            Next
        Next

        'ADD A FOOTER.
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & "    www.stattables.example" & vbCrLf
        sNumX = sNumX & vbCrLf
        ' The block is appended to sDocu only once it is complete, so anything already in sDocu
        ' stays ahead of it, and writeTheResults is called after the append.
        sDocu = sDocu & sNumX
        writeTheResults()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Prints the area between 0 and z for z from 0.00 to 3.99. The outer loop stops at 3, giving
    ''' 40 rows of 10 values.
    ''' </summary>
    Public Sub showZarea()

        Dim iZx, iZy, iNum As Integer
        Dim sNum, sNumX As String
        Dim dZ, dP As Double

        'ADD A HEADER.
        sNumX = ""
        sNumX = sNumX & " AREAS UNDER THE STANDARD NORMAL CURVE BETWEEN 0 AND Z, P(0~Z)" & vbCrLf
        sNumX = sNumX & " (Z-TABLE)" & vbCrLf & vbCrLf
        sNumX = sNumX & "                 ---             " & vbCrLf
        sNumX = sNumX & "              --- |:---          " & vbCrLf
        sNumX = sNumX & "            --    |::::--        " & vbCrLf
        sNumX = sNumX & "          --      |::::| --      " & vbCrLf
        sNumX = sNumX & "     ___--        |::::|   --___ " & vbCrLf
        sNumX = sNumX & "    --------------+----+---------" & vbCrLf
        sNumX = sNumX & "                  0    z         " & vbCrLf & vbCrLf
        sNumX = sNumX & "  z   |    0      1      2      3      4      5      6      7      8      9   " & vbCrLf
        sNumX = sNumX & " -----+-----------------------------------------------------------------------" & vbCrLf

        'BODY OF THE TABLE.
        For iZx = 0 To 3
            For iZy = 0 To 9
                ' Same label scheme as the height table: iZx = 3 and iZy = 9 give "3.9", the last
                ' row.
                sNumX = sNumX & "  " & Format(iZx + (iZy / 10), "0.0") & " |"
                For iNum = 0 To 9
                    dZ = iZx + (iZy * 0.1) + (iNum * 0.01)
                    ' The area from 0 to z is taken as the area below z minus 0.5, the area below
                    ' 0 under the symmetric curve. For example, a left area of 0.8413 at z = 1.00
                    ' gives 0.3413, and z = 0.00 gives 0.
                    dP = findLeftFromZ(dZ) - 0.5

                    ' Every value here is below 1, so each cell prints as two spaces plus ".dddd",
                    ' 7 characters in all, matching the header spacing.
                    sNum = Format(dP, "#.0000")
                    sNumX = sNumX & "  " & sNum
                Next
                sNumX = sNumX & vbCrLf
                ' Dividers follow rows x.4 and x.9, except after row 3.9, the final row, so the
                ' table ends directly on its last values.
                If Not (iZx = 3 And iZy = 9) Then
                    If iZy = 4 Or iZy = 9 Then
                        sNumX = sNumX & "      |" & vbCrLf
                    End If
                End If
            Next
        Next

        'ADD A FOOTER.
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & "    www.stattables.example" & vbCrLf
        sNumX = sNumX & vbCrLf
        sDocu = sDocu & sNumX
        writeTheResults()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Prints the area beyond z over the same 0.00 to 3.99 grid as showZarea, with each cell taken
    ''' straight from findRightFromZ and no offset applied.
    ''' </summary>
    Public Sub showZareaR()

        Dim iZx, iZy, iNum As Integer
        Dim sNum, sNumX As String
        Dim dZ, dP As Double

        'ADD A HEADER.
        sNumX = ""
        sNumX = sNumX & " AREAS UNDER THE STANDARD NORMAL CURVE ABOVE Z, P(Z~INFINITY)" & vbCrLf
        sNumX = sNumX & " (Z-TABLE)" & vbCrLf & vbCrLf
        sNumX = sNumX & "                 ---             " & vbCrLf
        sNumX = sNumX & "              --- | ---          " & vbCrLf
        sNumX = sNumX & "            --    |    --        " & vbCrLf
        sNumX = sNumX & "          --      |    |:--      " & vbCrLf
        sNumX = sNumX & "     ___--        |    |:::--___ " & vbCrLf
        sNumX = sNumX & "    --------------+----+---------" & vbCrLf
        sNumX = sNumX & "                  0    z         " & vbCrLf & vbCrLf
        sNumX = sNumX & "  z   |    0      1      2      3      4      5      6      7      8      9   " & vbCrLf
        sNumX = sNumX & " -----+-----------------------------------------------------------------------" & vbCrLf

        'BODY OF THE TABLE.
        For iZx = 0 To 3
            For iZy = 0 To 9
                sNumX = sNumX & "  " & Format(iZx + (iZy / 10), "0.0") & " |"
                For iNum = 0 To 9
                    dZ = iZx + (iZy * 0.1) + (iNum * 0.01)
                    ' Unlike showZarea, no 0.5 is subtracted: the value printed is the whole tail
                    ' beyond z, so at z = 0.00 it prints ".5000" if the routine returns 0.5 there.
                    dP = findRightFromZ(dZ)

                    sNum = Format(dP, "#.0000")
                    sNumX = sNumX & "  " & sNum
                Next
                sNumX = sNumX & vbCrLf

                ' The same five-row blocks as the other z tables, with no divider after the last
                ' row, 3.9.
                If Not (iZx = 3 And iZy = 9) Then
                    If iZy = 4 Or iZy = 9 Then
                        sNumX = sNumX & "      |" & vbCrLf
                    End If
                End If
            Next
        Next

        'ADD A FOOTER.
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & "    www.stattables.example" & vbCrLf
        sNumX = sNumX & vbCrLf
        sDocu = sDocu & sNumX
        writeTheResults()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Prints the area below z over the 0.00 to 3.99 grid, using findLeftFromZ directly without the
    ''' 0.5 offset that showZarea subtracts.
    ''' </summary>
    Public Sub showZareaL()

        Dim iZx, iZy, iNum As Integer
        Dim sNum, sNumX As String
        Dim dZ, dP As Double

        'ADD A HEADER.
        sNumX = ""
        sNumX = sNumX & " AREAS UNDER THE STANDARD NORMAL CURVE BELOW Z, P(-INFINITY~Z)" & vbCrLf
        sNumX = sNumX & " (Z-TABLE)" & vbCrLf & vbCrLf
        sNumX = sNumX & "                 ---             " & vbCrLf
        sNumX = sNumX & "              ---:|:---          " & vbCrLf
        sNumX = sNumX & "            --::::|::::--        " & vbCrLf
        sNumX = sNumX & "          --::::::|::::| --      " & vbCrLf
        sNumX = sNumX & "     ___--::::::::|::::|   --___ " & vbCrLf
        sNumX = sNumX & "    --------------+----+---------" & vbCrLf
        sNumX = sNumX & "                  0    z         " & vbCrLf & vbCrLf
        sNumX = sNumX & "  z   |    0      1      2      3      4      5      6      7      8      9   " & vbCrLf
        sNumX = sNumX & " -----+-----------------------------------------------------------------------" & vbCrLf

        'BODY OF THE TABLE.
        For iZx = 0 To 3
            For iZy = 0 To 9
                sNumX = sNumX & "  " & Format(iZx + (iZy / 10), "0.0") & " |"
                For iNum = 0 To 9
                    dZ = iZx + (iZy * 0.1) + (iNum * 0.01)
                    dP = findLeftFromZ(dZ)

                    ' In the 3.9 row the left area can round to 1.0000, which "#.0000" prints with
                    ' its leading digit, one character longer than ".9999". Using one leading
                    ' space instead of two for that whole row keeps each cell at 7 characters.
                    If iZx = 3 And iZy = 9 Then
                        sNum = " " & Format(dP, "#.0000")
                    Else
                        sNum = "  " & Format(dP, "#.0000")
                    End If
                    sNumX = sNumX & sNum
                Next
                sNumX = sNumX & vbCrLf
                ' Dividers follow rows x.4 and x.9, except after the final row, 3.9.
                If Not (iZx = 3 And iZy = 9) Then
                    If iZy = 4 Or iZy = 9 Then
                        sNumX = sNumX & "      |" & vbCrLf
                    End If
                End If
            Next
        Next

        'ADD A FOOTER.
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & "    www.stattables.example" & vbCrLf
        sNumX = sNumX & vbCrLf
        sDocu = sDocu & sNumX
        writeTheResults()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Prints the area between two z values and the two tails outside them. The two ends may be
    ''' passed in either order.
    ''' </summary>
    Public Sub showZareaFromZtoZ(ByVal dFromHere As Double, ByVal dToHere As Double)

        Dim sNumX As String
        Dim dArea1, dArea2, dAreaB as Double
        Dim dZ1, dZ2 as Double

        ' Puts the smaller value in dZ1 so the area between them is never negative. For example,
        ' (1.5, -0.5) gives dZ1 = -0.5 and dZ2 = 1.5. Equal inputs give an area of 0 between them.
        If dFromHere < dToHere Then
            dZ1 = dFromHere
            dZ2 = dToHere
        Else
            dZ1 = dToHere
            dZ2 = dFromHere
        End If

        ' "0.0#####" prints at least one and at most six decimals, so 2 shows as "2.0" and 1.96 as
        ' "1.96".
        sNumX = " AREAS UNDER THE STANDARD NORMAL CURVE BETWEEN " & Format(dZ1, "0.0#####") & " AND " & Format(dZ2, "0.0#####") & vbCrLf & vbCrLf
        sNumX = sNumX & "                 ---             " & vbCrLf
        sNumX = sNumX & "              ---:::---          " & vbCrLf
        sNumX = sNumX & "            --  |::::::--        " & vbCrLf
        sNumX = sNumX & "          --    |::::::| --      " & vbCrLf
        sNumX = sNumX & "     ___--      |::::::|   --___ " & vbCrLf
        sNumX = sNumX & "    -------------------+---------" & vbCrLf
        sNumX = sNumX & "                z1     z2        " & vbCrLf
        sNumX = sNumX & vbCrLf

        ' All three areas are built from findLeftFromZ alone, so left + between + right always
        ' adds up to 1, apart from floating-point rounding. For example, left areas 0.3085 and
        ' 0.9332 give 0.3085 + 0.6247 + 0.0668.
        dAreaB = findLeftFromZ(dZ2) - findLeftFromZ(dZ1)    'BETWEEN
        dArea1 = findLeftFromZ(dZ1)                         'LEFT PART
        dArea2 = 1 - findLeftFromZ(dZ2)                     'RIGHT PART

        ' The probability line repeats the ordered dZ1 and dZ2, not the arguments as passed, so
        ' reversed input still reads as lower < Z < upper.
        sNumX = sNumX & "  P (" & Format(dZ1, "0.0#####") & " < Z < " & Format(dZ2, "0.0#####") & ") = "
        sNumX = sNumX & Format(dAreaB, "0.0#####") & vbCrLf & vbCrLf

        sNumX = sNumX & "  P (Z < " & Format(dZ1, "0.0#####") & ") = " & Format(dArea1, "0.0#####") & "    "
        sNumX = sNumX & "  P (" & Format(dZ2, "0.0#####") & " < Z) = " & Format(dArea2, "0.0#####") & vbCrLf
        sNumX = sNumX & vbCrLf

        'ADD TO THE DOCUMENT AND WRITE TO THE SCREEN.
        sDocu = sDocu & sNumX
        writeTheResults()

        Exit Sub

    End Sub

    ''' <summary>
    ''' For an area A, prints two answers: the z that bounds A symmetrically around 0, and the z
    ''' whose left area is A. For A between 0 and 1, both tail areas passed to findZfromRight also
    ''' lie between 0 and 1.
    ''' </summary>
    Public Sub showZvalueFromArea(ByVal dArea as Double)

        Dim sNumX As String
        Dim dZ as Double

        ' writeDD formats both the area in the title and the z results below, so they appear in
        ' the same style.
        sNumX = "Z-VALUES WITH AREA = " & writeDD(dArea) & vbCrLf & vbCrLf

        sNumX = sNumX & "                 ---             " & vbCrLf
        sNumX = sNumX & "              ---:::---          " & vbCrLf
        sNumX = sNumX & "            --:::::::::--        " & vbCrLf
        sNumX = sNumX & "          -- |:::::::::| --      " & vbCrLf
        sNumX = sNumX & "     ___--   |:::::::::|   --___ " & vbCrLf
        sNumX = sNumX & "    -------------------+---------" & vbCrLf
        sNumX = sNumX & "            -z         z         " & vbCrLf
        sNumX = sNumX & vbCrLf

        ' The area outside (-z, z) is split equally between the two tails, so the right tail
        ' passed is (1 - A) / 2. For example, A = 0.95 passes 0.025.
        dZ = findZfromRight((1 - dArea) / 2)

        sNumX = sNumX & "    z = " & writeDD(dZ) & " where P(-z < Area < z) = " & writeDD(dArea) & vbCrLf
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & vbCrLf

        sNumX = sNumX & "                 ---             " & vbCrLf
        sNumX = sNumX & "              ---:::---          " & vbCrLf
        sNumX = sNumX & "            --:::::::::--        " & vbCrLf
        sNumX = sNumX & "          --:::::::::::| --      " & vbCrLf
        sNumX = sNumX & "     ___--:::::::::::::|   --___ " & vbCrLf
        sNumX = sNumX & "    -------------------+---------" & vbCrLf
        sNumX = sNumX & "                       z         " & vbCrLf
        sNumX = sNumX & vbCrLf

        ' In the one-sided case all of 1 - A lies in the right tail. For example, A = 0.95 passes
        ' 0.05, twice the tail used in the symmetric case above.
        dZ = findZfromRight(1 - dArea)

        sNumX = sNumX & "    z = " & writeDD(dZ) & " where P(Area < z) = " & writeDD(dArea) & vbCrLf
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & vbCrLf

        'ADD TO THE DOCUMENT AND WRITE TO THE SCREEN.
        sDocu = sDocu & sNumX
        writeTheResults()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Prints t values for DF 1 to 35, then every tenth DF from 40 to 120, for six right-tail
    ''' areas. The column headings give the matching area between 0 and t, which is 0.5 minus the
    ''' right tail: 0.5 - 0.1 = 0.4 up to 0.5 - 0.0025 = 0.4975.
    ''' </summary>
    Public Sub showTvaluesFromZeroToT()

        Dim iZx As Integer
        Dim iZy As Integer
        Dim sNum, sNumX As String
        Dim dT As Double
        Dim dArea(6), dDeci(6) as Double

        'SET ALPHA VALUES FO T-DISTRIBUTION.
        dArea(1) = 80.0
        dArea(2) = 90.0
        dArea(3) = 95.0
        dArea(4) = 98.0
        dArea(5) = 99.0
        dArea(6) = 99.5

        'SET P VALUES FO T-DISTRIBUTION.
        dDeci(1) = 0.1
        dDeci(2) = 0.05
        dDeci(3) = 0.025
        dDeci(4) = 0.01
        dDeci(5) = 0.005
        dDeci(6) = 0.0025

        'ADD A HEADER.
        sNumX = ""
        sNumX = sNumX & " t-DISTRIBUTION (t-TABLE) or t-VALUES WHEN P(0 < X < t)" & vbCrLf & vbCrLf
        sNumX = sNumX & "                 ---             " & vbCrLf
        sNumX = sNumX & "              --- |:---          " & vbCrLf
        sNumX = sNumX & "            --    |::::--        " & vbCrLf
        sNumX = sNumX & "          --      |::::| --      " & vbCrLf
        sNumX = sNumX & "     ___--        |::::|   --___ " & vbCrLf
        sNumX = sNumX & "    --------------+----+---------" & vbCrLf
        sNumX = sNumX & "                  0    t         " & vbCrLf & vbCrLf
        sNumX = sNumX & "   DF |     t(0.4)   t(0.45)  t(0.475)   t(0.49)  t(0.495) t(0.4975) " & vbCrLf
        sNumX = sNumX & " -----+--------------------------------------------------------------" & vbCrLf

        'BODY OF THE TABLE.
        For iZx = 1 To 120

            ' Rows cover every DF up to 35, then only the DF values where iZx / 10 has no
            ' fractional part (40, 50, ..., 120). That gives 35 + 9 = 44 rows.
            If iZx <= 35 Or (Int(iZx / 10) = iZx / 10) Then

                ' writeIntegerRight(5, ...) plus " |" gives the row label the same 7-character
                ' lead as the "   DF |" heading.
                sNumX = sNumX & writeIntegerRight(5, iZx) & " |"
                For iZy = 1 To 6
                    ' The same right-tail call serves these "0 to t" columns: because the t curve
                    ' is symmetric, the t with right tail p also has area 0.5 - p between 0 and t.
                    dT = findTfromRight(iZx, dDeci(iZy))

                    sNum = writeDoubleRight(10, 3, dT)
                    sNumX = sNumX & sNum
                Next
                sNumX = sNumX & vbCrLf

                If Not (iZx = 120) Then
                    ' A "|" divider follows DF 5, 10, ..., 35. The iZx < 36 test keeps dividers
                    ' out of the tenths section, so the rows from 40 to 120 run together.
                    If (Int(iZx / 5) = iZx / 5 Or Int(iZx / 10) = iZx / 10) And iZx < 36 Then
                        sNumX = sNumX & "      |" & vbCrLf
                    End If
                End If

            End If
 
        Next

        sNumX = sNumX & vbCrLf

        'SHOW Z-VALUES.
        sNumX = sNumX & "    Z  "
        ' The final Z row uses the same six tail areas, widths and decimals as the table body, so
        ' each normal value sits under its t column and shows the value those columns approach as
        ' DF grows.
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.1))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.05))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.025))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.01))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.005))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.0025))
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & vbCrLf

        'ADD A FOOTER.
        sNumX = sNumX & "    www.stattables.example" & vbCrLf
        sNumX = sNumX & vbCrLf
        sDocu = sDocu & sNumX
        writeTheResults()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Prints the same DF rows and values as showTvaluesFromZeroToT. Only the title, the sketch and
    ''' the headings differ: here each heading names the right-tail area directly.
    ''' </summary>
    Public Sub showTvaluesFromTToRight()

        Dim iZx As Integer
        Dim iZy As Integer
        Dim sNum, sNumX As String
        Dim dT As Double
        Dim dArea(6), dDeci(6) as Double

        'SET ALPHA VALUES FO T-DISTRIBUTION.
        dArea(1) = 80.0
        dArea(2) = 90.0
        dArea(3) = 95.0
        dArea(4) = 98.0
        dArea(5) = 99.0
        dArea(6) = 99.5

        'SET P VALUES FO T-DISTRIBUTION.
        dDeci(1) = 0.1
        dDeci(2) = 0.05
        dDeci(3) = 0.025
        dDeci(4) = 0.01
        dDeci(5) = 0.005
        dDeci(6) = 0.0025

        'ADD A HEADER.
        sNumX = ""
        sNumX = sNumX & " t-DISTRIBUTION (t-TABLE) or t-VALUES WHEN P( > t)" & vbCrLf & vbCrLf
        sNumX = sNumX & "                 ---             " & vbCrLf
        sNumX = sNumX & "              --- | ---          " & vbCrLf
        sNumX = sNumX & "            --    |    --        " & vbCrLf
        sNumX = sNumX & "          --      |    |:--      " & vbCrLf
        sNumX = sNumX & "     ___--        |    |:::--___ " & vbCrLf
        sNumX = sNumX & "    --------------+----+---------" & vbCrLf
        sNumX = sNumX & "                  0    t         " & vbCrLf & vbCrLf
        sNumX = sNumX & "   DF |     t(0.1)   t(0.05)  t(0.025)   t(0.01)  t(0.005) t(0.0025) " & vbCrLf
        sNumX = sNumX & " -----+--------------------------------------------------------------" & vbCrLf

        'BODY OF THE TABLE.
        For iZx = 1 To 120

            ' The same 44-row selection: every DF up to 35, then multiples of 10 up to 120.
            If iZx <= 35 Or (Int(iZx / 10) = iZx / 10) Then

                sNumX = sNumX & writeIntegerRight(5, iZx) & " |"
                For iZy = 1 To 6
                    ' findTfromRight takes DF first and the tail area second, the reverse of
                    ' findRightFromT.
                    dT = findTfromRight(iZx, dDeci(iZy))

                    sNum = writeDoubleRight(10, 3, dT)
                    sNumX = sNumX & sNum
                Next
                sNumX = sNumX & vbCrLf

                If Not (iZx = 120) Then
                    If (Int(iZx / 5) = iZx / 5 Or Int(iZx / 10) = iZx / 10) And iZx < 36 Then
                        sNumX = sNumX & "      |" & vbCrLf
                    End If
                End If

            End If
 
        Next

        sNumX = sNumX & vbCrLf

        'SHOW Z-VALUES.
        sNumX = sNumX & "    Z  "
        ' The Z row lists the same six tails in the same order as dDeci, so it lines up with the
        ' columns above.
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.1))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.05))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.025))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.01))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.005))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.0025))
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & vbCrLf

        'ADD A FOOTER.
        sNumX = sNumX & "    www.stattables.example" & vbCrLf
        sNumX = sNumX & vbCrLf
        sDocu = sDocu & sNumX
        writeTheResults()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Prints the same values again, labelled by the area below t: a right tail p leaves 1 - p
    ''' below t, so the 0.1 tail gives the t(0.9) column.
    ''' </summary>
    Public Sub showTvaluesFromLeftToT()

        Dim iZx As Integer
        Dim iZy As Integer
        Dim sNum, sNumX As String
        Dim dT As Double
        Dim dArea(6), dDeci(6) as Double

        'SET ALPHA VALUES FO T-DISTRIBUTION.
        dArea(1) = 80.0
        dArea(2) = 90.0
        dArea(3) = 95.0
        dArea(4) = 98.0
        dArea(5) = 99.0
        dArea(6) = 99.5

        'SET P VALUES FO T-DISTRIBUTION.
        dDeci(1) = 0.1
        dDeci(2) = 0.05
        dDeci(3) = 0.025
        dDeci(4) = 0.01
        dDeci(5) = 0.005
        dDeci(6) = 0.0025

        'ADD A HEADER.
        sNumX = ""
        sNumX = sNumX & " t-DISTRIBUTION (t-TABLE) or t-VALUES WHEN P( < t)" & vbCrLf & vbCrLf
        sNumX = sNumX & "                 ---             " & vbCrLf
        sNumX = sNumX & "              ---:|:---          " & vbCrLf
        sNumX = sNumX & "            --::::|::::--        " & vbCrLf
        sNumX = sNumX & "          --::::::|::::| --      " & vbCrLf
        sNumX = sNumX & "     ___--::::::::|::::|   --___ " & vbCrLf
        sNumX = sNumX & "    --------------+----+---------" & vbCrLf
        sNumX = sNumX & "                  0    t         " & vbCrLf & vbCrLf
        sNumX = sNumX & "   DF |     t(0.9)   t(0.95)  t(0.975)   t(0.99)  t(0.995) t(0.9975) " & vbCrLf
        sNumX = sNumX & " -----+--------------------------------------------------------------" & vbCrLf

        'BODY OF THE TABLE.
        For iZx = 1 To 120

            If iZx <= 35 Or (Int(iZx / 10) = iZx / 10) Then

                sNumX = sNumX & writeIntegerRight(5, iZx) & " |"
                For iZy = 1 To 6
                    ' Still called with the right-tail value from dDeci; only the headings are
                    ' expressed as 1 minus that tail.
                    dT = findTfromRight(iZx, dDeci(iZy))

                    sNum = writeDoubleRight(10, 3, dT)
                    sNumX = sNumX & sNum
                Next
                sNumX = sNumX & vbCrLf

                If Not (iZx = 120) Then
                    ' Dividers follow DF 5 to 35 in steps of 5, as in the other t tables.
                    If (Int(iZx / 5) = iZx / 5 Or Int(iZx / 10) = iZx / 10) And iZx < 36 Then
                        sNumX = sNumX & "      |" & vbCrLf
                    End If
                End If

            End If
 
        Next

        sNumX = sNumX & vbCrLf

        'SHOW Z-VALUES.
        sNumX = sNumX & "    Z  "
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.1))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.05))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.025))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.01))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.005))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.0025))
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & vbCrLf

        'ADD A FOOTER.
        sNumX = sNumX & "    www.stattables.example" & vbCrLf
        sNumX = sNumX & vbCrLf
        sDocu = sDocu & sNumX
        writeTheResults()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Prints ten consecutive DF rows, from iDF to iDF + 9, for the six right-tail areas. The
    ''' bottom row lists normal values for the same tails.
    ''' </summary>
    Public Sub showTvaluesFromDF(ByVal iDF as integer)

        Dim iZx As Integer
        Dim iZy As Integer
        Dim sNumX As String
        Dim dT As Double
        Dim dArea(6), dDeci(6) as Double

        'SET ALPHA VALUES FO T-DISTRIBUTION.
        dArea(1) = 80.0
        dArea(2) = 90.0
        dArea(3) = 95.0
        dArea(4) = 98.0
        dArea(5) = 99.0
        dArea(6) = 99.5

        'SET P VALUES FO T-DISTRIBUTION.
        dDeci(1) = 0.1
        dDeci(2) = 0.05
        dDeci(3) = 0.025
        dDeci(4) = 0.01
        dDeci(5) = 0.005
        dDeci(6) = 0.0025

        'ADD A HEADER.
        sNumX = ""
        sNumX = sNumX & " VALUES OF t OF THE t-DISTRIBUTION" & vbCrLf
        sNumX = sNumX & " (t-TABLE)" & vbCrLf & vbCrLf
        sNumX = sNumX & "                 ---             " & vbCrLf
        sNumX = sNumX & "              --- | ---          " & vbCrLf
        sNumX = sNumX & "            --    |    --        " & vbCrLf
        sNumX = sNumX & "          --      |    |:--      " & vbCrLf
        sNumX = sNumX & "     ___--        |    |:::--___ " & vbCrLf
        sNumX = sNumX & "    --------------+----+---------" & vbCrLf
        sNumX = sNumX & "                  0    t         " & vbCrLf & vbCrLf
        sNumX = sNumX & "    DF |     t(0.1)   t(0.05)  t(0.025)   t(0.01)  t(0.005) t(0.0025) " & vbCrLf
        sNumX = sNumX & " ------+--------------------------------------------------------------" & vbCrLf

        'BODY OF THE TABLE.
        For iZx = iDF To iDF + 9
            ' Width 6 instead of the 5 used elsewhere, matching the wider "    DF |" heading so
            ' larger DF values fit. The Z row prefix below is one space longer for the same
            ' reason.
            sNumX = sNumX & writeIntegerRight(6, iZx) & " |"
            For iZy = 1 To 6
                ' In the first three columns, DF above 894, 2359 or 4428 respectively prints a
                ' fixed value instead of calling findTfromRight. These values are the standard
                ' normal values for tails 0.1, 0.05 and 0.025 rounded to three decimals. For
                ' example, with iDF = 5000 columns 1 to 3 are fixed and columns 4 to 6 are
                ' computed.
                If iZx>894 And iZy=1
                    sNumX = sNumX & writeDoubleRight(10, 3, 1.282)
                ElseIf iZx>2359 And iZy=2
                    sNumX = sNumX & writeDoubleRight(10, 3, 1.645)
                ElseIf iZx>4428 And iZy=3
                    sNumX = sNumX & writeDoubleRight(10, 3, 1.960)
                Else
                    dT = findTfromRight(iZx, dDeci(iZy))
                    sNumX = sNumX & writeDoubleRight(10, 3, dT)
                End If
            Next
            sNumX = sNumX & vbCrLf

            ' A blank line, rather than the "|" divider used in the other tables, follows each DF
            ' divisible by 5. For example, iDF = 3 prints rows 3 to 12 with breaks after 5 and 10.
            If Int(iZx / 5) = iZx / 5 Or Int(iZx / 10) = iZx / 10 Then
                sNumX = sNumX & vbCrLf
            End If
        Next

        sNumX = sNumX & vbCrLf

        'SHOW Z-VALUES.
        sNumX = sNumX & "     Z  "
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.1))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.05))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.025))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.01))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.005))
        sNumX = sNumX & writeDoubleRight(10, 3, findZfromRight(0.0025))
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & vbCrLf

        'ADD A FOOTER.
        sNumX = sNumX & "    www.stattables.example" & vbCrLf
        sNumX = sNumX & vbCrLf
        sDocu = sDocu & sNumX
        writeTheResults()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Prints the area of the t curve beyond a given t value for a given DF.
    ''' </summary>
    Public Sub showRightFromTandDF(ByVal iDF as Integer, ByVal dTvalue as Double)

        Dim sNumX As String
        Dim dP as Double

        'ADD A HEADER.
        sNumX = ""
        ' dTvalue and iDF are joined by default string conversion rather than Format, so they
        ' appear as that conversion gives them, while the result below uses "0.0#####".
        sNumX = sNumX & " AREAS UNDER THE t-CURVE ABOVE " & dTvalue & " WHEN DF IS " & iDF & vbCrLf & vbCrLf
        sNumX = sNumX & "                 ---             " & vbCrLf
        sNumX = sNumX & "              --- | ---          " & vbCrLf
        sNumX = sNumX & "            --    |    --        " & vbCrLf
        sNumX = sNumX & "          --      |    |:--      " & vbCrLf
        sNumX = sNumX & "     ___--        |    |:::--___ " & vbCrLf
        sNumX = sNumX & "    --------------+----+---------" & vbCrLf
        sNumX = sNumX & "                  0    t         " & vbCrLf
        sNumX = sNumX & vbCrLf

        ' findRightFromT takes the t value first and DF second, the reverse of findTfromRight.
        dP = findRightFromT(dTvalue, iDF)
 
        sNumX = sNumX & "    P(" & dTvalue & " < T) = " & Format(dP, "0.0#####") & "  (DF = " & iDF & ")" & vbCrLf
        sNumX = sNumX & vbCrLf

        'ADD TO THE DOCUMENT AND WRITE TO THE SCREEN.
        sDocu = sDocu & sNumX
        writeTheResults()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Works the other way round from showRightFromTandDF: it finds the t whose right-tail area is
    ''' dRightArea for the given DF.
    ''' </summary>
    Public Sub showTfromRightAreaAndDF(ByVal iDF As Integer, ByVal dRightArea as Double)

        Dim sNumX As String
        Dim dT As Double

        'ADD A HEADER.
        sNumX = ""
        sNumX = sNumX & " t-CURVE WHEN RIGHT TAIL AREA IS " & dRightArea & " AND DF IS " & iDF & vbCrLf
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & "                 ---             " & vbCrLf
        sNumX = sNumX & "              --- | ---          " & vbCrLf
        sNumX = sNumX & "            --    |    --        " & vbCrLf
        sNumX = sNumX & "          --      |    |:--      " & vbCrLf
        sNumX = sNumX & "     ___--        |    |:::--___ " & vbCrLf
        sNumX = sNumX & "    --------------+----+---------" & vbCrLf
        sNumX = sNumX & "                  0    t         " & vbCrLf
        sNumX = sNumX & vbCrLf

        ' DF comes first here, as in the table routines, and the area second.
        dT = findTfromRight(iDF, dRightArea)
 
        sNumX = sNumX & "    SOLVE FOR t: P(t < T) = " & dRightArea & " (DF = " & iDF & ")" & vbCrLf
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & "    t = " & Format(dT, "0.0#####") & vbCrLf
        sNumX = sNumX & vbCrLf

        'ADD TO THE DOCUMENT AND WRITE TO THE SCREEN.
        sDocu = sDocu & sNumX
        writeTheResults()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Prints chi-square values for the same 44 DF rows as the t tables (1 to 35, then 40 to 120 by
    ''' tens), in eight columns.
    ''' </summary>
    Public Sub showChiValues()

        Dim iZx As Integer
        Dim iZy As Integer
        Dim sNum, sNumX As String
        Dim dC as Double
        Dim dAlpha(8) as Double

        'SET ALPHA VALUES FO CHI-SQUARE DISTRIBUTION.
        dAlpha(1) = 0.995
        dAlpha(2) = 0.99
        dAlpha(3) = 0.975
        dAlpha(4) = 0.95
        dAlpha(5) = 0.05
        dAlpha(6) = 0.025
        dAlpha(7) = 0.01
        dAlpha(8) = 0.005

        'ADD A HEADER.
        sNumX = ""
        sNumX = sNumX & " VALUES OF CHI-SQUARE (ALPHA) OF THE CHI-SQUARE DISTRIBUTION" & vbCrLf
        sNumX = sNumX & " (CHI-SQUARE TABLE)              " & vbCrLf
        sNumX = sNumX & "                                 " & vbCrLf
        sNumX = sNumX & "    |     ---                    " & vbCrLf
        sNumX = sNumX & "    |   --   ---                 " & vbCrLf
        sNumX = sNumX & "    |  -        ----             " & vbCrLf
        sNumX = sNumX & "    | -           |:----         " & vbCrLf
        sNumX = sNumX & "    |-            |:::::---_____ " & vbCrLf
        sNumX = sNumX & "    +-------------+--------------" & vbCrLf
        sNumX = sNumX & "    0             X2             " & vbCrLf & vbCrLf
        sNumX = sNumX & "   DF |  X2(.995)  X2(.99) X2(.975)  X2(.95)  X2(.05) X2(.025)  X2(.01) X2(.005) " & vbCrLf
        sNumX = sNumX & " -----+--------------------------------------------------------------------------" & vbCrLf

        'BODY OF THE TABLE.
        For iZx = 1 To 120

            ' The row selection matches the t tables: every DF up to 35, then only multiples of
            ' 10.
            If iZx <= 35 Or (Int(iZx / 10) = iZx / 10) Then

                sNumX = sNumX & writeIntegerRight(5, iZx) & " |"
                For iZy = 1 To 8
                    ' findChiFromP takes the area first and DF second.
                    dC = findChiFromP(dAlpha(iZy), iZx)

                    sNum = writeDoubleRight(9, 3, dC)
                    sNumX = sNumX & sNum
                Next
                sNumX = sNumX & vbCrLf

                If Not (iZx = 120) Then
                    ' Dividers follow DF 5 to 35 in steps of 5, with none among the rows by tens.
                    If (Int(iZx / 5) = iZx / 5 Or Int(iZx / 10) = iZx / 10) And iZx < 36 Then
                        sNumX = sNumX & "      |" & vbCrLf
                    End If
                End If

            End If

        Next

        sNumX = sNumX & vbCrLf

        'ADD A FOOTER.
        sNumX = sNumX & "    www.stattables.example" & vbCrLf
        sNumX = sNumX & vbCrLf
        sDocu = sDocu & sNumX
        writeTheResults()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Prints the eight chi-square columns for ten consecutive DF values, from iDF to iDF + 9.
    ''' </summary>
    Public Sub showChiValuesOneDF(ByVal iDF As Integer)

        Dim iZx As Integer
        Dim iZy As Integer
        Dim sNum, sNumX As String
        Dim dC as Double
        Dim dAlpha(8) as Double

        'SET ALPHA VALUES FO CHI-SQUARE DISTRIBUTION.
        dAlpha(1) = 0.995
        dAlpha(2) = 0.99
        dAlpha(3) = 0.975
        dAlpha(4) = 0.95
        dAlpha(5) = 0.05
        dAlpha(6) = 0.025
        dAlpha(7) = 0.01
        dAlpha(8) = 0.005

        'ADD A HEADER.
        sNumX = ""
        sNumX = sNumX & " VALUES OF CHI-SQUARE (ALPHA) OF THE CHI-SQUARE DISTRIBUTION" & vbCrLf
        sNumX = sNumX & " (CHI-SQUARE TABLE)              " & vbCrLf
        sNumX = sNumX & "                                 " & vbCrLf
        sNumX = sNumX & "    |     ---                    " & vbCrLf
        sNumX = sNumX & "    |   --   ---                 " & vbCrLf
        sNumX = sNumX & "    |  -        ----             " & vbCrLf
        sNumX = sNumX & "    | -           |:----         " & vbCrLf
        sNumX = sNumX & "    |-            |:::::---_____ " & vbCrLf
        sNumX = sNumX & "    +-------------+--------------" & vbCrLf
        sNumX = sNumX & "    0             X2            " & vbCrLf & vbCrLf
        sNumX = sNumX & "   DF |  X2(.995)  X2(.99) X2(.975)  X2(.95)  X2(.05) X2(.025)  X2(.01) X2(.005) " & vbCrLf
        sNumX = sNumX & " -----+--------------------------------------------------------------------------" & vbCrLf

        'BODY OF THE TABLE.
        For iZx = iDF To iDF + 9
            sNumX = sNumX & writeIntegerRight(5, iZx) & " |"
            For iZy = 1 To 8
                ' Same area-then-DF call as the full table, so the values match the full table's
                ' rows wherever the DF ranges overlap.
                dC = findChiFromP(dAlpha(iZy), iZx)

                sNum = writeDoubleRight(9, 3, dC)
                sNumX = sNumX & sNum
            Next
            sNumX = sNumX & vbCrLf

            ' A "|" divider follows each DF divisible by 5. For example, iDF = 1 puts dividers
            ' after 5 and 10.
            If Int(iZx / 5) = iZx / 5 Or Int(iZx / 10) = iZx / 10 Then
                sNumX = sNumX & "      |" & vbCrLf
            End If
        Next

        sNumX = sNumX & vbCrLf

        'ADD A FOOTER.
        sNumX = sNumX & "    www.stattables.example" & vbCrLf
        sNumX = sNumX & vbCrLf
        sDocu = sDocu & sNumX
        writeTheResults()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Prints the right-tail area of the chi-square curve beyond dChi2 for the given DF.
    ''' </summary>
    Public Sub showRightFromDFandChi2(ByVal iDF as Integer, ByVal dChi2 as Double)

        Dim sNumX As String
        Dim dP as Double

        ' The area is computed before the header because the sketch itself shows it, on the line
        ' beside the shaded tail.
        dP = findRightFromChi(dChi2, iDF)

        'ADD A HEADER.
        sNumX = ""
        sNumX = sNumX & " RIGHT TAIL AREA WHEN DF IS " & iDF & " AND CHI-SQUARE IS " & dChi2 & vbCrLf
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & "    |     ---                    " & vbCrLf
        sNumX = sNumX & "    |   --   --- DF = " & iDF & vbCrLf
        sNumX = sNumX & "    |  -        ----      " & Format(dP, "0.0#####") & vbCrLf
        sNumX = sNumX & "    | -           |:---- /" & vbCrLf
        sNumX = sNumX & "    |-            |:::::---_____ " & vbCrLf
        sNumX = sNumX & "    +-------------+--------------" & vbCrLf
        ' dChi2 is joined with default string conversion, while the area is formatted with
        ' "0.0#####".
        sNumX = sNumX & "    0             " & dChi2 & vbCrLf
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & "    P(>"  & dChi2 & ") = " & Format(dP, "0.0#####") & vbCrLf
        sNumX = sNumX & vbCrLf

        'ADD TO THE DOCUMENT AND WRITE TO THE SCREEN.
        sDocu = sDocu & sNumX
        writeTheResults()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Works the other way round from showRightFromDFandChi2: it finds the chi-square value whose
    ''' right-tail area is dRight.
    ''' </summary>
    Public Sub showChi2FromDFandRight(ByVal iDF as Integer, ByVal dRight as Double)

        Dim sNumX As String
        Dim dChi2 as Double

        ' Computed first because the sketch's axis label prints the result. As in the tables, the
        ' area is passed before DF.
        dChi2 = findChiFromP(dRight, iDF)

        'ADD A HEADER.
        sNumX = ""
        sNumX = sNumX & " CHI-SQUARE VALUE WHEN DF IS " & iDF & " AND RIGHT TAIL AREA IS " & dRight & vbCrLf
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & "    |     ---                    " & vbCrLf
        sNumX = sNumX & "    |   --   --- DF = " & iDF & vbCrLf
        sNumX = sNumX & "    |  -        ----      " & dRight & vbCrLf
        sNumX = sNumX & "    | -           |:---- /" & vbCrLf
        sNumX = sNumX & "    |-            |:::::---_____ " & vbCrLf
        sNumX = sNumX & "    +-------------+--------------" & vbCrLf
        sNumX = sNumX & "    0             " & Format(dChi2, "0.0#####") & vbCrLf
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & "    P(>"  & Format(dChi2, "0.0#####") & ") = " & Format(dRight, "0.0#####") & vbCrLf
        sNumX = sNumX & vbCrLf

        'ADD TO THE DOCUMENT AND WRITE TO THE SCREEN.
        sDocu = sDocu & sNumX
        writeTheResults()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Prints an F table at a single right-tail area dRight. It has 10 numerator DF columns
    ''' starting at iDF1 and 30 denominator DF rows starting at iDF2, so findFfromRight is called
    ''' 300 times.
    ''' </summary>
    Public Sub showFvalues(ByVal iDF1 as Integer, ByVal iDF2 as Integer, ByVal dRight as Double)

        Dim iX1 As Integer
        Dim iX2 As Integer
        Dim sNumX As String
        Dim dF as Double

        sNumX = "F-TABLE: VALUES OF F OF THE F-DISTRIBUTION (ALPHA = " & dRight & ")" & vbCrLf
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & "    |     ---                    " & vbCrLf
        sNumX = sNumX & "    |   --   ---                 " & vbCrLf
        sNumX = sNumX & "    |  -        ----      " & dRight & vbCrLf
        sNumX = sNumX & "    | -           |:---- /       " & vbCrLf
        sNumX = sNumX & "    |-            |:::::---_____ " & vbCrLf
        sNumX = sNumX & "    +-------------+--------------" & vbCrLf
        sNumX = sNumX & "    0             F              " & vbCrLf
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & "          DEGREE OF NUMERATOR (V1)" & vbCrLf
        sNumX = sNumX & "   V2 |"

        'BODY OF THE TABLE.
        For iX1 = iDF1 To iDF1 + 9
            ' The column headings use width 8, the same width the values use below, so each
            ' numerator DF sits above its column.
            sNumX = sNumX & writeIntegerRight(8, iX1)
        Next
        sNumX = sNumX & vbCrLf

        sNumX = sNumX & " -----+---------------------------------------------------------------------------------" & vbCrLf

        ' Rows run from iDF2 to iDF2 + 29. For example, iDF2 = 1 gives denominator DF 1 to 30.
        For iX2 = iDF2 To iDF2 + 29
            sNumX = sNumX & writeIntegerRight(5, iX2) & " |"
            For iX1 = iDF1 To iDF1 + 9
                ' findFfromRight takes the tail area first, then the numerator DF, then the
                ' denominator DF.
                dF = findFfromRight(dRight, iX1, iX2)
                sNumX = sNumX & writeDoubleRight(8, 2, dF)
            Next
            sNumX = sNumX & vbCrLf
            ' A divider follows each denominator DF divisible by 5. For example, with iDF2 = 1
            ' there are six dividers, after 5, 10, ..., 30, the last one just before the closing
            ' blank line.
            If Int(iX2 / 5) = iX2 / 5 Then
                sNumX = sNumX & "      |" & vbCrLf
            End If
        Next

        sNumX = sNumX & vbCrLf

        'ADD A FOOTER.
        sNumX = sNumX & "    www.stattables.example" & vbCrLf
        sNumX = sNumX & vbCrLf
        sDocu = sDocu & sNumX
        writeTheResults()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Prints the right-tail area of the F curve beyond dFvalue for the numerator DF iDF1 and the
    ''' denominator DF iDF2.
    ''' </summary>
    Public Sub showRightFromV1V2F(ByVal iDF1 as Integer, ByVal iDF2 as Integer, ByVal dFvalue as Double)

        Dim sNumX As String
        Dim dP as Double

        ' findRightFromF takes the F value first, then the numerator DF, then the denominator DF.
        ' The call comes before the header because the sketch prints the result.
        dP = findRightFromF(dFvalue, iDF1, iDF2)

        'ADD A HEADER.
        sNumX = " RIGHT TAIL AREA OF THE F-DISTRIBUTION" & vbCrLf
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & "    |     ---   V1 = " & iDF1 & "  V2 = " & iDF2 & vbCrLf
        sNumX = sNumX & "    |   --   ---                 " & vbCrLf
        sNumX = sNumX & "    |  -        ----      " & Format(dP, "0.0#####") & vbCrLf
        sNumX = sNumX & "    | -           |:---- /       " & vbCrLf
        sNumX = sNumX & "    |-            |:::::---_____ " & vbCrLf
        sNumX = sNumX & "    +-------------+--------------" & vbCrLf
        sNumX = sNumX & "    0             " & dFvalue & vbCrLf
        sNumX = sNumX & vbCrLf
        sNumX = sNumX & "    P(>"  & dFvalue & ") = " & Format(dP, "0.0#####") & vbCrLf
        sNumX = sNumX & vbCrLf

        'ADD TO THE DOCUMENT AND WRITE TO THE SCREEN.
        sDocu = sDocu & sNumX
        writeTheResults()

        Exit Sub

    End Sub

End Module
