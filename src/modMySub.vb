' Builds a plain-text statistics report piece by piece. Each show or draw routine formats tables,
' confidence intervals or character diagrams from the shared arrays (dData, iElement, dMean,
' dSampleSD, dQuartile and others) and appends the text to the shared buffer sDocu.
' writeTheResults then copies that buffer into frmDocu's rich text box, optionally turning decimal
' points into commas, and empties it, so report routines run first and writeTheResults runs last.
' Most routines only read statistics that must already be filled for groups 1 to iGroupSu; a few
' compute their own sums. handleDecimal and findOverallMedian change shared values instead of
' producing text.
Option Explicit On
Imports System.Math

Module modMySub

    ''' <summary>
    ''' Shows frmDocu if it is hidden, converts decimals when isDecimalComma is set, and replaces
    ''' the text box content with sDocu. Only what was appended since the previous call appears,
    ''' because the buffer is emptied at the end.
    ''' </summary>
    Public Sub writeTheResults()
        If frmDocu.Visible = False Then
            frmDocu.Show()
        End If
        ' Ten separate replacements cover a point followed by each digit. For example "3.25"
        ' becomes "3,25", while a point followed by a space or a letter, as at the end of a
        ' sentence, is left unchanged. The window title records which separator is in effect.
        If isDecimalComma Then
            ' PUT COMMAS IN PLACE OF DECIMAL POINTS FOR SINGLE DIGITS 0 - 9
            sDocu = Replace$(sDocu, ".0", ",0")
            sDocu = Replace$(sDocu, ".1", ",1")
            sDocu = Replace$(sDocu, ".2", ",2")
            sDocu = Replace$(sDocu, ".3", ",3")
            sDocu = Replace$(sDocu, ".4", ",4")
            sDocu = Replace$(sDocu, ".5", ",5")
            sDocu = Replace$(sDocu, ".6", ",6")
            sDocu = Replace$(sDocu, ".7", ",7")
            sDocu = Replace$(sDocu, ".8", ",8")
            sDocu = Replace$(sDocu, ".9", ",9")
            frmDocu.Text = "Results (comma as a decimal separator)"
        Else
            frmDocu.Text = "Results (point as a decimal separator)"
        End If

        frmDocu.richText.Text = sDocu
        ' Placing the caret after the last character and focusing the box leaves the view at the
        ' end of the report.
        frmDocu.richText.SelectionStart = Len(frmDocu.richText.Text)
        frmDocu.richText.Focus()
        ' Emptying the buffer after display means the next report starts fresh. Any routine that
        ' appends to sDocu must be called before this one, or its text waits for the next call.
        sDocu = vbNullString
    End Sub

    ''' <summary>
    ''' Appends one row per group with its count and the precomputed mean, sample SD and SE. Nothing
    ''' is calculated here, so iElement, dMean, dSampleSD and dSE must already hold values for
    ''' groups 1 to iGroupSu.
    ''' </summary>
    Public Sub showBasicTable()
        Dim i As Integer
        Dim sDoc As String
        ' MAKE A TABLE OF BASIC STATISTICS
        sDoc = vbNullString
        sDoc &= "BASIC STATISTICS" & vbCrLf & vbCrLf
        ' The 14-character label "  Group      N" matches the 8 and 6 passed to writeIntegerRight
        ' for the index and count cells. The headers, the dashed rule and the data cells all pass
        ' the same iTotLength, so changing one of these without the others misaligns the columns.
        sDoc &= "  Group      N" & modMyFunction.writeStringRight(iTotLength, "Mean")
        sDoc &= modMyFunction.writeStringRight(iTotLength, "SD")
        sDoc &= modMyFunction.writeStringRight(iTotLength, "SE") & vbCrLf
        sDoc &= "  ------------" & modMyFunction.writeSymbol(iTotLength, "-")
        sDoc &= modMyFunction.writeSymbol(iTotLength, "-")
        sDoc &= modMyFunction.writeSymbol(iTotLength, "-") & vbCrLf

        ' With iGroupSu at zero the loop does not run, and only the title, header and rule are
        ' emitted.
        For i = 1 To iGroupSu
            sDoc &= modMyFunction.writeIntegerRight(8, i)
            sDoc &= modMyFunction.writeIntegerRight(6, iElement(i))
            sDoc &= modMyFunction.writeDAR(iTotLength, dMean(i))
            sDoc &= modMyFunction.writeDAR(iTotLength, dSampleSD(i))
            sDoc = sDoc & modMyFunction.writeDAR(iTotLength, dSE(i)) & vbCrLf
        Next i

        sDoc &= vbCrLf & vbCrLf

        ' The section is built in a local string and appended in one step, so report sections keep
        ' the order in which the routines are called.
        sDocu &= sDoc
    End Sub

    ''' <summary>
    ''' Uses the same layout as showBasicTable but prints only the group index i given by the
    ''' caller, under the label Sample. i must be a valid index into iElement, dMean, dSampleSD and
    ''' dSE.
    ''' </summary>
    Public Sub showBasicTableOne(ByVal i As Integer)
        Dim sDoc As String
        ' MAKE A TABLE OF BASIC STATISTICS
        sDoc = vbNullString
        sDoc &= "BASIC STATISTICS" & vbCrLf & vbCrLf
        sDoc &= "  Sample     N" & modMyFunction.writeStringRight(iTotLength, "Mean")
        sDoc &= modMyFunction.writeStringRight(iTotLength, "SD")
        sDoc &= modMyFunction.writeStringRight(iTotLength, "SE") & vbCrLf
        sDoc &= "  ------------" & modMyFunction.writeSymbol(iTotLength, "-")
        sDoc &= modMyFunction.writeSymbol(iTotLength, "-")
        sDoc &= modMyFunction.writeSymbol(iTotLength, "-") & vbCrLf
        sDoc &= modMyFunction.writeIntegerRight(8, i)
        sDoc &= modMyFunction.writeIntegerRight(6, iElement(i))
        sDoc &= modMyFunction.writeDAR(iTotLength, dMean(i))
        sDoc &= modMyFunction.writeDAR(iTotLength, dSampleSD(i))
        sDoc = sDoc & modMyFunction.writeDAR(iTotLength, dSE(i)) & vbCrLf
        sDoc &= vbCrLf & vbCrLf

        sDocu &= sDoc
    End Sub

    ''' <summary>
    ''' For each group, prints the interval from findLowCI and findHighCI. It then prints two lines
    ''' spelling out mean − T × SD / N ^ 0.5 and mean + T × SD / N ^ 0.5, so a reader can check each
    ''' bound by hand.
    ''' </summary>
    Public Sub showAllCI(ByVal sPercent As Single)
        Dim i As Integer
        Dim j As Integer
        Dim dHighCI As Double, dLowCI As Double, T As Double, sigma As Double
        Dim sDoc As String

        sDoc = vbNullString
        ' sPercent is concatenated with its default text form, so 95 prints as "95% CONFIDENCE
        ' INTERVALS…".
        sDoc &= sPercent & "% CONFIDENCE INTERVALS FOR THE MEAN " & vbCrLf
        For i = 1 To iGroupSu
            ' j, the group's count minus one, goes both to the interval functions and to
            ' findTfromRight. This keeps the printed T based on the same count as the bounds.
            j = iElement(i) - 1
            dLowCI = findLowCI(i, sPercent, j)
            dHighCI = findHighCI(i, sPercent, j)
            sDoc &= "  Group " & i & ": "
            sDoc &= "(" & modMyFunction.writeDouble(iDeci, dLowCI)
            sDoc &= ", " & modMyFunction.writeDouble(iDeci, dHighCI) & ")" & vbCrLf
            ' Despite its name, sigma here is a tail area, not a standard deviation: half of the
            ' leftover percentage, as a fraction. For example, sPercent = 95 gives (100 − 95) / 2
            ' / 100 = 0.025. It is recomputed on every pass although it does not depend on the
            ' group.
            sigma = (100 - sPercent) / 2 / 100
            T = findTfromRight(j, sigma)
            sDoc &= "    " & modMyFunction.writeDouble(iDeci, dMean(i))
            sDoc &= " - " & modMyFunction.writeDouble(iDeci, T)
            sDoc &= " * " & modMyFunction.writeDouble(iDeci, dSampleSD(i))
            ' The exponent 0.5 goes through the same wDD formatting call as the other figures, so
            ' it follows the same number style in the printed working.
            sDoc &= " / " & iElement(i) & " ^ " & modMyFunction.wDD(0.5)
            sDoc &= " = " & modMyFunction.writeDouble(iDeci, dLowCI) & vbCrLf

            sDoc &= "    " & modMyFunction.writeDouble(iDeci, dMean(i))
            sDoc &= " + " & modMyFunction.writeDouble(iDeci, T)
            sDoc &= " * " & modMyFunction.writeDouble(iDeci, dSampleSD(i))
            sDoc &= " / " & iElement(i) & " ^ " & modMyFunction.wDD(0.5)
            sDoc &= " = " & modMyFunction.writeDouble(iDeci, dHighCI) & vbCrLf
        Next
        sDoc &= vbCrLf & vbCrLf

        sDocu &= sDoc
    End Sub

    ''' <summary>
    ''' Works like showAllCI, but dGivenSD replaces each group's sample SD, both in the bounds from
    ''' findLowCIwithSigma and findHighCIwithSigma and in the printed working. T still comes from
    ''' findTfromRight using the group count minus one.
    ''' </summary>
    Public Sub showAllCIwithSigma(ByVal sPercent As Single, ByVal dGivenSD As Double)
        Dim i As Integer

        Dim j As Integer
        Dim dHighCI As Double, dLowCI As Double, T As Double, sigma As Double
        Dim sDoc As String

        sDoc = vbNullString
        ' The given SD appears once in the title because it is the same for every group.
        sDoc &= sPercent & "% CONFIDENCE INTERVALS FOR THE MEAN WITH STANDARD DEVIATION = " & modMyFunction.writeDouble(iDeci, dGivenSD) & vbCrLf
        For i = 1 To iGroupSu
            j = iElement(i) - 1
            dLowCI = findLowCIwithSigma(i, sPercent, j, dGivenSD)
            dHighCI = findHighCIwithSigma(i, sPercent, j, dGivenSD)
            ' Format(i, "#") writes the group index as a plain integer, so group 3 prints as "
            ' SAMPLE 3: ".
            sDoc &= " SAMPLE " & Format(i, "#") & ": "
            sDoc &= "(" & modMyFunction.writeDouble(iDeci, dLowCI)
            sDoc &= ", " & modMyFunction.writeDouble(iDeci, dHighCI) & ")" & vbCrLf
            ' Uses the same tail area as showAllCI: 99 gives 0.005, and 90 gives 0.05.
            sigma = (100 - sPercent) / 2 / 100
            T = findTfromRight(j, sigma)
            sDoc &= "    " & modMyFunction.writeDouble(iDeci, dMean(i))
            sDoc &= " - " & modMyFunction.writeDouble(iDeci, T)
            sDoc &= " * " & modMyFunction.writeDouble(iDeci, dGivenSD)
            sDoc &= " / " & iElement(i) & " ^ " & modMyFunction.wDD(0.5)
            sDoc &= " = " & modMyFunction.writeDouble(iDeci, dLowCI) & vbCrLf

            sDoc &= "    " & modMyFunction.writeDouble(iDeci, dMean(i))
            sDoc &= " + " & modMyFunction.writeDouble(iDeci, T)
            sDoc &= " * " & modMyFunction.writeDouble(iDeci, dGivenSD)
            sDoc &= " / " & iElement(i) & " ^ " & modMyFunction.wDD(0.5)
            sDoc &= " = " & modMyFunction.writeDouble(iDeci, dHighCI) & vbCrLf
        Next
        sDoc &= vbCrLf & vbCrLf

        sDocu &= sDoc
    End Sub

    ''' <summary>
    ''' Uses a normal critical value Z from findZfromRight instead of T, so no count is passed. A
    ''' positive dGivenSD is used for every group; zero or a negative value falls back to each
    ''' group's own dSampleSD. For that reason the title line is repeated per group, since the SD
    ''' shown can differ between groups.
    ''' </summary>
    Public Sub showAllCIwithNormalSigma(ByVal sPercent As Single, ByVal dGivenSD As Double)
        Dim i As Integer
        Dim dSigma As Double

        Dim dHighCI As Double, dLowCI As Double, Z As Double, sigma As Double
        Dim sDoc As String

        sDoc = vbNullString
        For i = 1 To iGroupSu
            ' The test is strictly greater than zero, so passing 0 is the way to request the
            ' sample SDs.
            If dGivenSD > 0 Then
                dSigma = dGivenSD
            Else
                dSigma = dSampleSD(i)
            End If
            sDoc &= sPercent & "% CONFIDENCE INTERVAL FOR THE MEAN WITH STANDARD DEVIATION = " & modMyFunction.writeDouble(iDeci, dSigma) & vbCrLf
            dLowCI = findLowCIwithNormalSigma(i, sPercent, dSigma)
            dHighCI = findHighCIwithNormalSigma(i, sPercent, dSigma)
            sDoc &= " SAMPLE " & Format(i, "#") & ": "
            sDoc &= "(" & modMyFunction.writeDouble(iDeci, dLowCI)
            sDoc &= ", " & modMyFunction.writeDouble(iDeci, dHighCI) & ")" & vbCrLf
            ' With sPercent = 90 the tail area is 0.05, and that is the right-tail area passed to
            ' findZfromRight.
            sigma = (100 - sPercent) / 2 / 100
            Z = findZfromRight(sigma)
            sDoc &= "    " & modMyFunction.writeDouble(iDeci, dMean(i))
            sDoc &= " - " & modMyFunction.writeDouble(iDeci, Z)
            sDoc &= " * " & modMyFunction.writeDouble(iDeci, dSigma)
            sDoc &= " / " & iElement(i) & " ^ " & modMyFunction.wDD(0.5)
            sDoc &= " = " & modMyFunction.writeDouble(iDeci, dLowCI) & vbCrLf

            sDoc &= "    " & modMyFunction.writeDouble(iDeci, dMean(i))
            sDoc &= " + " & modMyFunction.writeDouble(iDeci, Z)
            sDoc &= " * " & modMyFunction.writeDouble(iDeci, dSigma)
            sDoc &= " / " & iElement(i) & " ^ " & modMyFunction.wDD(0.5)
            sDoc &= " = " & modMyFunction.writeDouble(iDeci, dHighCI) & vbCrLf
        Next
        sDoc &= vbCrLf & vbCrLf

        sDocu &= sDoc
    End Sub

    ''' <summary>
    ''' Draws each group's interval as a row of jMax + 1 characters on one shared horizontal scale.
    ''' "(" marks the lower bound, ")" the upper bound, "*" the mean, and dashes fill the span. The
    ''' overall minimum, midpoint and maximum are printed under the frame.
    ''' </summary>
    Public Sub drawAllCI(ByVal sPercent As Single)
        Dim s As String, sFrame As String
        Dim i As Integer, j As Integer

        Dim value As Double, Step001 As Double, p As Double, q As Double
        Dim dCI(,) As Double, dUpper() As Double, dLower() As Double, distMean As Double
        Dim iCI(,) As Integer

        Dim jMax As Integer = 50        ' MUST BE MORE THAN or EQUAL TO 20 TO AVOID ERROR

        ' Arrays are sized by iGroupSu and used from index 1. The second index of dCI and iCI
        ' holds five positions in order: scale minimum, lower bound, mean, upper bound, scale
        ' maximum.
        ReDim dUpper(iGroupSu), dLower(iGroupSu), dCI(iGroupSu, 5), iCI(iGroupSu, 5)
        Dim sLine(iGroupSu, jMax) As String

        ' MAKE FRAME OF THE DIAGRAM
        For i = 1 To iGroupSu
            ' Every cell starts as one space so that unused positions print as blanks. Without
            ' this, empty strings would shorten the row and break the column alignment.
            For j = 0 To jMax
                sLine(i, j) = Space(1)
            Next
        Next i
        s = ""
        sFrame = ""
        For j = 0 To jMax
            ' The frame has "+" at both ends and in the middle (column 25 when jMax = 50), with
            ' "-" elsewhere. These ticks sit above the three numbers printed at the bottom.
            If j = 0 Or j = jMax Or j = Int(jMax / 2) Then sFrame &= "+" Else sFrame &= "-"
        Next

        ' FIND CONFIDENCE INTERVALS
        For i = 1 To iGroupSu
            ' Bounds are fetched here again with the group count minus one, independently of any
            ' earlier showAllCI call.
            dLower(i) = findLowCI(i, sPercent, iElement(i) - 1)
            dUpper(i) = findHighCI(i, sPercent, iElement(i) - 1)
        Next i
        ' GET THE EXTREME VALUES
        value = dLower(1)
        q = dUpper(1)
        For i = 1 To iGroupSu
            If dLower(i) < value Then value = dLower(i)
            If dUpper(i) > q Then q = dUpper(i)
        Next i

        ' DETERMINE A NEW MAXIMUM AND A NEW MINIMUM
        Step001 = (q - value) / jMax
        value -= Step001 * (jMax / 10)
        q += Step001 * (jMax / 10)
        Step001 = (q - value) / jMax
        ' Adding half a step before Int rounds each value to its nearest column instead of always
        ' truncating down.
        distMean = Step001 / 2

        ' MAKE A TABLE TO CHECK A DATA POSITION
        For i = 1 To iGroupSu
            dCI(i, 1) = value
            dCI(i, 2) = dLower(i)
            dCI(i, 3) = dMean(i)
            dCI(i, 4) = dUpper(i)
            dCI(i, 5) = q
        Next i
        ' When every bound is equal the step is zero. The division is skipped, and the else branch
        ' below places a single "*" in the middle column of each row.
        If Step001 > 0 Then
            For i = 1 To iGroupSu
                For j = 1 To 5
                    ' Continuing the example: mean 15 maps to Int((15 − 9 + 0.12) / 0.24) = 25,
                    ' lower bound 10 to 4, upper bound 20 to 46. The scale ends map to 0 and 50,
                    ' so every index stays within 0 to jMax.
                    iCI(i, j) = Int((dCI(i, j) - value + distMean) / Step001)
                Next j
            Next i
        End If

        ' DRAW A DIAGRAM
        If Step001 > 0 Then
            For i = 1 To iGroupSu
                ' Dashes fill the span first, then the brackets and the mean overwrite their
                ' cells. The mean is written last, so it stays visible if it shares a column with
                ' a bracket.
                For j = iCI(i, 2) To iCI(i, 4)
                    sLine(i, j) = "-"
                Next j
                sLine(i, iCI(i, 2)) = "("
                sLine(i, iCI(i, 4)) = ")"
                sLine(i, iCI(i, 3)) = "*"
            Next i
        Else
            For i = 1 To iGroupSu
                sLine(i, Int(jMax / 2)) = "*"
            Next
        End If

        s &= sPercent & "% CONFIDENCE INTERVAL DIAGRAM" & vbCrLf & vbCrLf
        s &= "  " & sFrame & vbCrLf
        For i = 1 To iGroupSu
            s &= "  "
            For j = 0 To jMax
                s &= sLine(i, j)
            Next

            ' The group name follows the row after two spaces, so longer names simply extend the
            ' line.
            s &= "  " & sGroupName(i) & vbCrLf
        Next

        s &= "  " & sFrame & vbCrLf

        s &= "  "
        ' Each label is given 12 and followed by 13 spaces, which together make 25, the distance
        ' between frame ticks when jMax is 50. If writeDoubleLeft returns 12 characters, these
        ' figures must change along with jMax to keep the labels under the ticks.
        s &= modMyFunction.writeDoubleLeft(12, iDeci, value) & "             "
        s &= modMyFunction.writeDoubleLeft(12, iDeci, (value + q) / 2) & "             "
        s &= modMyFunction.writeDoubleLeft(12, iDeci, q)
        s &= vbCrLf & vbCrLf

        sDocu &= s
    End Sub

    ''' <summary>
    ''' Draws the same diagram as drawAllCI, but fixed at two rows for groups 1 and 2 regardless of
    ''' iGroupSu. Both groups must hold data. An extra blank line follows the diagram.
    ''' </summary>
    Public Sub drawTwoCI(ByVal sPercent As Single)
        Dim s As String, sFrame As String
        Dim i As Integer, j As Integer

        Dim value As Double, Step001 As Double, p As Double, q As Double
        Dim dCI(,) As Double, upClim() As Double, lowClim() As Double, distMean As Double
        Dim iCI(,) As Integer

        ' iColSu fixes the number of rows, and with it the sizes of every array below.
        Dim iColSu As Integer = 2

        Dim jMax As Integer = 50        ' MUST BE MORE THAN or EQUAL TO 20 TO AVOID ERROR
        s = vbNullString
        ReDim upClim(iColSu), lowClim(iColSu), dCI(iColSu, 5), iCI(iColSu, 5)
        Dim sLine(iColSu, jMax) As String
        ' MAKE FRAME OF THE DIAGRAM
        For i = 1 To iColSu
            For j = 0 To jMax
                sLine(i, j) = Space(1)
            Next
        Next i
        sFrame = vbNullString
        For j = 0 To jMax
            If j = 0 Or j = jMax Or j = Int(jMax / 2) Then sFrame &= "+" Else sFrame &= "-"
        Next
        ' FIND CONFIDENCE INTERVALS
        For i = 1 To iColSu
            lowClim(i) = findLowCI(i, sPercent, iElement(i) - 1)
            upClim(i) = findHighCI(i, sPercent, iElement(i) - 1)
        Next i
        ' GET THE EXTREME VALUES
        value = lowClim(1)
        q = upClim(1)
        For i = 1 To iColSu
            If lowClim(i) < value Then value = lowClim(i)
            If upClim(i) > q Then q = upClim(i)
        Next i

        ' DETERMINE A NEW MAXIMUM AND A NEW MINIMUM
        Step001 = (q - value) / jMax
        value -= Step001 * (jMax / 10)
        q += Step001 * (jMax / 10)
        Step001 = (q - value) / jMax
        distMean = Step001 / 2

        ' MAKE A TABLE TO CHECK A DATA POSITION
        For i = 1 To iColSu
            dCI(i, 1) = value
            dCI(i, 2) = lowClim(i)
            dCI(i, 3) = dMean(i)
            dCI(i, 4) = upClim(i)
            dCI(i, 5) = q
        Next i
        If Step001 > 0 Then
            For i = 1 To iColSu
                For j = 1 To 5
                    iCI(i, j) = Int((dCI(i, j) - value + distMean) / Step001)
                Next j
            Next i
        End If

        ' DRAW A DIAGRAM
        If Step001 > 0 Then
            For i = 1 To iColSu
                For j = iCI(i, 2) To iCI(i, 4)
                    sLine(i, j) = "-"
                Next j
                sLine(i, iCI(i, 2)) = "("
                sLine(i, iCI(i, 4)) = ")"
                sLine(i, iCI(i, 3)) = "*"
            Next i
        Else
            For i = 1 To iColSu
                sLine(i, Int(jMax / 2)) = "*"
            Next
        End If


        s &= sPercent & "% CONFIDENCE INTERVAL DIAGRAM" & vbCrLf & vbCrLf
        s &= "  " & sFrame & vbCrLf
        For i = 1 To iColSu
            s &= "  "
            For j = 0 To jMax
                s &= sLine(i, j)
            Next

            s &= "  " & sGroupName(i) & vbCrLf
        Next i

        s &= "  " & sFrame & vbCrLf

        s &= "  "
        s &= modMyFunction.writeDoubleLeft(12, iDeci, value) & "             "
        s &= modMyFunction.writeDoubleLeft(12, iDeci, (value + q) / 2) & "             "
        s &= modMyFunction.writeDoubleLeft(12, iDeci, q)
        s &= vbCrLf & vbCrLf

        s &= vbCrLf
        sDocu &= s
    End Sub

    ''' <summary>
    ''' Uses the same scale, padding and column mapping as drawAllCI. The bounds come from
    ''' findLowCIwithSigma and findHighCIwithSigma with dGivenSD, and rows are labelled GROUP n
    ''' instead of with the stored group names.
    ''' </summary>
    Public Sub drawAllCIwithSigma(ByVal sPercent As Single, ByVal dGivenSD As Double)
        Dim s As String, sFrame As String
        Dim i As Integer

        Dim j As Integer
        Dim value As Double, Step001 As Double, p As Double, q As Double
        Dim dCI(,) As Double, dUpper() As Double, dLower() As Double, distMean As Double
        Dim iCI(,) As Integer
        Dim jMax As Integer = 50        ' MUST BE MORE THAN or EQUAL TO 20

        ReDim dUpper(iGroupSu), dLower(iGroupSu), dCI(iGroupSu, 5), iCI(iGroupSu, 5)
        Dim sLine(iGroupSu, jMax) As String

        ' TO AVOID ERROR
        s = vbNullString
        ' MAKE FRAME OF THE DIAGRAM
        For i = 1 To iGroupSu
            For j = 0 To jMax
                sLine(i, j) = Space(1)
            Next
        Next i
        sFrame = vbNullString
        For j = 0 To jMax
            If j = 0 Or j = jMax Or j = Int(jMax / 2) Then sFrame &= "+" Else sFrame &= "-"
        Next
        ' FIND CONFIDENCE INTERVALS
        For i = 1 To iGroupSu
            ' Every group uses the same given SD, so interval widths differ only through each
            ' group's count.
            dLower(i) = findLowCIwithSigma(i, sPercent, iElement(i) - 1, dGivenSD)
            dUpper(i) = findHighCIwithSigma(i, sPercent, iElement(i) - 1, dGivenSD)
        Next i
        ' GET THE EXTREME VALUES
        value = dLower(1)
        q = dUpper(1)
        For i = 1 To iGroupSu
            If dLower(i) < value Then value = dLower(i)
            If dUpper(i) > q Then q = dUpper(i)
        Next i

        ' DETERMINE A NEW MAXIMUM AND A NEW MINIMUM
        Step001 = (q - value) / jMax
        value -= Step001 * (jMax / 10)
        q += Step001 * (jMax / 10)
        Step001 = (q - value) / jMax
        distMean = Step001 / 2

        ' MAKE A TABLE TO CHECK A DATA POSITION
        For i = 1 To iGroupSu
            dCI(i, 1) = value
            dCI(i, 2) = dLower(i)
            dCI(i, 3) = dMean(i)
            dCI(i, 4) = dUpper(i)
            dCI(i, 5) = q
        Next i
        For i = 1 To iGroupSu
            For j = 1 To 5
                iCI(i, j) = Int((dCI(i, j) - value + distMean) / Step001)
            Next j
        Next i

        ' DRAW A DIAGRAM
        For i = 1 To iGroupSu
            ' Fills the dashes first and then writes the brackets and mean, so the mean wins on an
            ' overlap.
            For j = iCI(i, 2) To iCI(i, 4)
                sLine(i, j) = "-"
            Next j
            sLine(i, iCI(i, 2)) = "("
            sLine(i, iCI(i, 4)) = ")"
            sLine(i, iCI(i, 3)) = "*"
        Next i
        ' The title format depends on isDecimalComma. "0.0###" shows at least one and up to four
        ' decimals, so 95 prints as "95.0".
        If isDecimalComma Then
            s = Format(sPercent, "0,0###") & "% CI OF THE ROWS" & vbCrLf & vbCrLf
        Else
            s = Format(sPercent, "0.0###") & "% CI OF THE ROWS" & vbCrLf & vbCrLf
        End If
        s &= "  " & sFrame & vbCrLf
        For i = 1 To iGroupSu
            s &= "  "
            For j = 0 To jMax
                s &= sLine(i, j)
            Next

            ' Rows carry the group number only, not sGroupName.
            s &= "  GROUP " & i & vbCrLf
        Next

        s &= "  " & sFrame & vbCrLf

        s &= "  "
        s &= modMyFunction.writeDoubleLeft(12, iDeci, value) & "             "
        s &= modMyFunction.writeDoubleLeft(12, iDeci, (value + q) / 2) & "             "
        s &= modMyFunction.writeDoubleLeft(12, iDeci, q)
        s &= vbCrLf & vbCrLf

        sDocu &= s
    End Sub

    ''' <summary>
    ''' Works like drawAllCIwithSigma but with normal-based bounds. A positive dGivenSD is used for
    ''' every group, and otherwise each group's dSampleSD, matching the choice made in
    ''' showAllCIwithNormalSigma.
    ''' </summary>
    Public Sub drawAllCIwithNormalSigma(ByVal sPercent As Single, ByVal dGivenSD As Double)
        Dim s As String, sFrame As String
        Dim i As Integer
        Dim dSigma As Double

        Dim j As Integer
        Dim value As Double, Step001 As Double, p As Double, q As Double
        Dim dCI(,) As Double, dUpper() As Double, dLower() As Double, distMean As Double
        Dim iCI(,) As Integer
        Dim jMax As Integer = 50        ' MUST BE MORE THAN or EQUAL TO 20

        ReDim dUpper(iGroupSu), dLower(iGroupSu), dCI(iGroupSu, 5), iCI(iGroupSu, 5)
        Dim sLine(iGroupSu, jMax) As String

        ' TO AVOID ERROR
        ' MAKE FRAME OF THE DIAGRAM
        For i = 1 To iGroupSu
            For j = 0 To jMax
                sLine(i, j) = Space(1)
            Next
        Next i
        sFrame = vbNullString
        For j = 0 To jMax
            If j = 0 Or j = jMax Or j = Int(jMax / 2) Then sFrame &= "+" Else sFrame &= "-"
        Next
        ' FIND CONFIDENCE INTERVALS
        For i = 1 To iGroupSu
            ' The SD choice is repeated for each group, so with dGivenSD ≤ 0 the interval widths
            ' follow each group's own spread.
            If dGivenSD > 0 Then
                dLower(i) = findLowCIwithNormalSigma(i, sPercent, dGivenSD)
                dUpper(i) = findHighCIwithNormalSigma(i, sPercent, dGivenSD)
            Else
                dLower(i) = findLowCIwithNormalSigma(i, sPercent, dSampleSD(i))
                dUpper(i) = findHighCIwithNormalSigma(i, sPercent, dSampleSD(i))
            End If
        Next i
        ' GET THE EXTREME VALUES
        value = dLower(1)
        q = dUpper(1)
        For i = 1 To iGroupSu
            If dLower(i) < value Then value = dLower(i)
            If dUpper(i) > q Then q = dUpper(i)
        Next i

        ' DETERMINE A NEW MAXIMUM AND A NEW MINIMUM
        Step001 = (q - value) / jMax
        value -= Step001 * (jMax / 10)
        q += Step001 * (jMax / 10)
        Step001 = (q - value) / jMax
        distMean = Step001 / 2

        ' MAKE A TABLE TO CHECK A DATA POSITION
        For i = 1 To iGroupSu
            dCI(i, 1) = value
            dCI(i, 2) = dLower(i)
            dCI(i, 3) = dMean(i)
            dCI(i, 4) = dUpper(i)
            dCI(i, 5) = q
        Next i
        For i = 1 To iGroupSu
            For j = 1 To 5
                ' Half a step is added before Int, which rounds each bound and mean to the nearest
                ' of the 51 columns.
                iCI(i, j) = Int((dCI(i, j) - value + distMean) / Step001)
            Next j
        Next i

        ' DRAW A DIAGRAM
        For i = 1 To iGroupSu
            For j = iCI(i, 2) To iCI(i, 4)
                sLine(i, j) = "-"
            Next j
            sLine(i, iCI(i, 2)) = "("
            sLine(i, iCI(i, 4)) = ")"
            sLine(i, iCI(i, 3)) = "*"
        Next i
        If isDecimalComma Then
            s = Format(sPercent, "0,0###") & "% CI OF THE ROWS" & vbCrLf & vbCrLf
        Else
            s = Format(sPercent, "0.0###") & "% CI OF THE ROWS" & vbCrLf & vbCrLf
        End If
        s &= "  " & sFrame & vbCrLf
        For i = 1 To iGroupSu
            s &= "  "
            For j = 0 To jMax
                s &= sLine(i, j)
            Next

            s &= "  GROUP " & i & vbCrLf
        Next

        s &= "  " & sFrame & vbCrLf

        s &= "  "
        s &= modMyFunction.writeDoubleLeft(12, iDeci, value) & "             "
        s &= modMyFunction.writeDoubleLeft(12, iDeci, (value + q) / 2) & "             "
        s &= modMyFunction.writeDoubleLeft(12, iDeci, q)
        s &= vbCrLf & vbCrLf

        sDocu &= s
    End Sub

    ''' <summary>
    ''' Draws vertical intervals for the columns of dData rather than for the groups. It computes
    ''' its own mean and sample SD per column, takes one T value, and renders the bars bottom-up on
    ''' jMax + 1 text lines, with the scale values at the right edge.
    ''' </summary>
    Public Sub drawAllCIcol(ByVal sPercent As Single)
        Dim sOutput As String, r As String
        Dim i As Integer, j As Integer
        Dim maxv As Double, minv As Double, p As Double, t As Double, ls As Double
        Dim sums() As Double, sqsum() As Double, mean() As Double, sd() As Double
        Dim itn As Double, ci As Double
        Dim dCI(,) As Double, iCI(,) As Integer
        Dim jMax As Integer

        ' Here the first index of dData runs over observations (1 to iGroupSu). The number of
        ' columns is taken from iElement(1), so every observation row must hold that many values.
        Dim iColSu As Integer = iElement(1)
        Dim iObsSu As Integer = iGroupSu

        ' p is the one-sided tail area; for example, 95 gives (100 − 95) / 100 / 2 = 0.025.
        p = (100 - sPercent) / 100 / 2

        jMax = 18
        ReDim sums(iColSu), sqsum(iColSu), mean(iColSu), sd(iColSu), dCI(iColSu, 5), iCI(iColSu, 5)
        ' Each column gets three character slots, 3i − 2, 3i − 1 and 3i. The bar uses only the
        ' middle slot, leaving a blank on either side, and the column labels below are three
        ' characters wide to match.
        Dim sLine(3 * iColSu, jMax) As String

        For i = 1 To iColSu
            sums(i) = 0
            sqsum(i) = 0
        Next

        For i = 1 To (3 * iColSu)
            For j = 0 To jMax
                sLine(i, j) = Space(1)
            Next
        Next
        For i = 1 To iColSu
            For j = 1 To iObsSu
                ' Running sums and sums of squares feed the SD formula below without a second pass
                ' over the data.
                sums(i) = sums(i) + dData(j, i)
                sqsum(i) = sqsum(i) + dData(j, i) ^ 2
            Next

            mean(i) = sums(i) / iObsSu
            ' The sample SD is computed from the running sums as sqrt((Σx² − (Σx)² / n) / (n −
            ' 1)). For values 2, 4 and 6 this is (56 − 144 / 3) / 2 = 4, so the SD is 2. The
            ' formula needs at least two observations.
            sd(i) = ((sqsum(i) - (sums(i) ^ 2 / iObsSu)) / (iObsSu - 1)) ^ 0.5
        Next i

        ' FIND VALUES FOR THE CONFIDENCE INTERVAL  *****************************
        t = findTfromRight(iObsSu - 1, p)
        For i = 1 To iColSu
            ci = sd(i) / iObsSu ^ 0.5

            dCI(i, 2) = mean(i) - t * ci
            dCI(i, 3) = mean(i)
            dCI(i, 4) = mean(i) + t * ci
        Next i

        ' FIND THE EXTREME VALUES **********************************************
        minv = dCI(1, 2)
        maxv = dCI(1, 4)

        For i = 1 To iColSu
            If dCI(i, 2) < minv Then minv = dCI(i, 2)
            If dCI(i, 4) > maxv Then maxv = dCI(i, 4)
        Next

        ' DETERMINE A NEW MAXIMUM AND A NEW MINIMUM
        ls = (maxv - minv) / jMax

        minv = minv - 3 * (ls)
        maxv = maxv + 3 * (ls)
        ls = (maxv - minv) / jMax
        itn = ls / 2

        For i = 1 To iColSu
            dCI(i, 1) = minv
            dCI(i, 5) = maxv
        Next i

        If ls > 0 Then
            For i = 1 To iColSu
                For j = 1 To 5

                    iCI(i, j) = Int((dCI(i, j) - minv + itn) / ls)
                Next j
            Next i
        End If

        ' DRAW A DIAGRAM     ***********************************************
        If ls > 0 Then
            For i = 1 To iColSu
                For j = iCI(i, 2) To iCI(i, 4)
                    ' "|" fills the span, "-" caps both ends, and "*" marks the mean. They are
                    ' written in that order, so the mean wins if it shares a line with an end.
                    sLine(3 * i - 1, j) = "|"
                Next j
                sLine(3 * i - 1, iCI(i, 2)) = "-"
                sLine(3 * i - 1, iCI(i, 4)) = "-"
                sLine(3 * i - 1, iCI(i, 3)) = "*"
            Next i
        Else
            For i = 1 To iColSu
                ' With a zero step, every column shows only "*" on the middle line.
                sLine(3 * i - 1, Int(jMax / 2)) = "*"
            Next
        End If

        ' WRITE THE CONFIDENCE INTERVALS
        '***********************************************************************
        sOutput = vbNullString

        ' *******************************************************

        sOutput &= wSS(sPercent) & "% CI OF THE COLUMNS" & vbCrLf

        sOutput &= vbCrLf
        ' Lines are emitted from jMax down to 0 so that larger values appear higher. The left
        ' border gets "+" on the top, middle and bottom lines, which carry the three scale values
        ' on the right.
        For i = jMax To 0 Step -1
            If (i = jMax Or i = 0 Or i = Int(jMax / 2)) Then
                sOutput &= "  +"
            Else
                sOutput &= "  |"
            End If
            For k = 1 To 3 * iColSu
                sOutput &= sLine(k, i)
            Next

            If (i = jMax) Then
                ' The top, middle and bottom lines end with the scale maximum, the midpoint and
                ' the minimum; all other lines end with "|".
                sOutput &= "+ " & wDD(maxv)
            ElseIf (i = Int(jMax) / 2) Then

                sOutput &= "+ " & wDD((maxv + minv) / 2)
            ElseIf (i = 0) Then

                sOutput &= "+ " & wDD(minv)
            Else
                sOutput &= "| "
            End If

            sOutput &= vbCrLf
        Next

        sOutput &= vbCrLf
        sOutput &= "    "
        ' Labels are "C", the index, and a trailing space below 10. So "C1 " to "C9 " are three
        ' characters, like the slots, and "C10" is three characters without the space.
        For k = 1 To iColSu
            sOutput &= "C" & k
            If k < 10 Then
                sOutput &= " "
            End If
        Next

        sOutput &= vbCrLf

        ' ***************************************************

        sDocu &= sOutput
    End Sub

    ''' <summary>
    ''' Lists the raw values with one column per group and one line per position up to
    ''' iMaxElementNumber, then the group means. A value of exactly zero prints as blanks, so
    ''' positions past a shorter group's last value appear empty. The ZeroDiplay variant prints
    ''' zeros instead.
    ''' </summary>
    Public Sub showDataTable1D()
        Dim i As Integer, j As Integer
        Dim sDoc As String
        sDoc = vbNullString
        sDoc &= "DATA TABLE" & vbCrLf
        sDoc &= vbCrLf
        sDoc &= "    No"
        For i = 1 To iGroupSu
            ' Headers, rules, cells and means all pass iTotLength + 3, and the 6-wide row number
            ' matches the "    No" label.
            sDoc &= modMyFunction.writeStringRight(iTotLength + 3, sGroupName(i))
        Next i
        sDoc &= vbCrLf
        sDoc &= "  ----"
        For i = 1 To iGroupSu
            sDoc &= modMyFunction.writeSymbol(iTotLength + 3, "-")
        Next i
        sDoc &= vbCrLf
        For j = 1 To iMaxElementNumber
            sDoc &= modMyFunction.writeIntegerRight(6, j)
            For i = 1 To iGroupSu
                ' The test is on the value itself, so a real datum of 0 inside a group is blanked
                ' as well.
                If dData(i, j) <> 0 Then
                    sDoc &= modMyFunction.writeDRight(iTotLength + 3, dData(i, j))
                Else
                    sDoc &= modMyFunction.writeSymbol(iTotLength + 3, " ")
                End If
            Next i

            sDoc &= vbCrLf
        Next j

        sDoc &= "  ----"
        For i = 1 To iGroupSu
            sDoc &= modMyFunction.writeSymbol(iTotLength + 3, "-")
        Next i
        sDoc &= vbCrLf
        sDoc &= "  Mean"
        For j = 1 To iGroupSu
            ' Means are read from dMean, not recomputed from the printed cells.
            sDoc &= modMyFunction.writeDAR(iTotLength + 3, dMean(j))

        Next j

        sDoc &= vbCrLf
        sDoc &= vbCrLf
        sDoc &= vbCrLf
        sDocu &= sDoc
    End Sub

    ''' <summary>
    ''' Lists the raw values and then Sum, Mean and SD rows taken from dSum, dMean and dSampleSD.
    ''' Every cell uses the same [iS] width.
    ''' </summary>
    Public Sub showDataTable1DSumMeanSd()
        Dim s As String
        Dim i As Integer, j As Integer
        ' The brackets escape the name, because Is is a Visual Basic keyword and identifiers are
        ' not case-sensitive.
        Dim [iS] As Integer
        [iS] = iTotLength + 1

        s = vbNullString
        s &= "DATA TABLE" & vbCrLf
        s &= vbCrLf
        s &= "    No"
        For i = 1 To iGroupSu
        Next
        s &= vbCrLf
        s &= "  ----"
        For i = 1 To iGroupSu
            s &= modMyFunction.writeSymbol([iS], "-")
        Next
        s &= vbCrLf
        For j = 1 To iMaxElementNumber
            s &= modMyFunction.writeIntegerRight(6, j)
            For i = 1 To iGroupSu
                ' Cells use each value's unrounded ToString text, and zeros are not blanked. The
                ' summary rows go through writeDAR instead.
                s &= modMyFunction.writeStringRight([iS], dData(i, j).ToString)
            Next i

            s &= vbCrLf
        Next

        s &= "  ----"
        For i = 1 To iGroupSu
            s &= modMyFunction.writeSymbol([iS], "-")
        Next

        s &= vbCrLf
        s &= "   Sum"
        For j = 1 To iGroupSu
            s &= modMyFunction.writeDAR([iS], dSum(j))
        Next

        s &= vbCrLf
        s &= "  Mean"
        For j = 1 To iGroupSu
            s &= modMyFunction.writeDAR([iS], dMean(j))
        Next

        s &= vbCrLf
        s &= "    SD"
        For j = 1 To iGroupSu
            s &= modMyFunction.writeDAR([iS], dSampleSD(j))
        Next

        s &= vbCrLf
        s &= vbCrLf
        s &= vbCrLf

        sDocu &= s

    End Sub

    ''' <summary>
    ''' Produces the same table as showDataTable1D, except every cell goes through writeDAR. Zeros,
    ''' including those in slots past a group's last value, therefore appear as numbers.
    ''' </summary>
    Public Sub showDataTable1DZeroDiplay()
        Dim j As Integer
        Dim i As Integer
        Dim sDoc As String

        sDoc = vbNullString
        sDoc &= "DATA TABLE" & vbCrLf
        sDoc &= vbCrLf
        sDoc &= "    No"
        For i = 1 To iGroupSu
            sDoc &= modMyFunction.writeStringRight(iTotLength + 3, sGroupName(i))
        Next i

        sDoc &= vbCrLf
        sDoc &= "  ----"
        For i = 1 To iGroupSu
            sDoc &= modMyFunction.writeSymbol(iTotLength + 3, "-")
        Next i
        sDoc &= vbCrLf
        For j = 1 To iMaxElementNumber
            sDoc &= modMyFunction.writeIntegerRight(6, j)
            For i = 1 To iGroupSu
                sDoc &= modMyFunction.writeDAR(iTotLength + 3, dData(i, j))
            Next i

            sDoc &= vbCrLf
        Next j

        sDoc &= "  ----"
        For i = 1 To iGroupSu
            sDoc &= modMyFunction.writeSymbol(iTotLength + 3, "-")
        Next i
        sDoc &= vbCrLf
        sDoc &= "  Mean"
        For j = 1 To iGroupSu
            sDoc &= modMyFunction.writeDAR(iTotLength + 3, dMean(j))
        Next j

        sDoc &= vbCrLf
        sDoc &= vbCrLf
        sDoc &= vbCrLf
        sDocu &= sDoc
    End Sub

    ''' <summary>
    ''' Shows raw values through ToString, with zeros blanked, followed by a Median row read from
    ''' dQuartile(j, 2). The width here is iTotLength, not iTotLength + 3, and the row number is 8
    ''' wide to match "      No".
    ''' </summary>
    Public Sub showDataTable1DwithMedian()
        Dim i As Integer, j As Integer
        Dim sDoc As String
        sDoc = vbNullString
        sDoc &= "DATA TABLE" & vbCrLf
        sDoc &= vbCrLf
        sDoc &= "      No"
        For i = 1 To iGroupSu
            sDoc &= modMyFunction.writeStringRight(iTotLength, sGroupName(i))
        Next i
        sDoc &= vbCrLf
        sDoc &= "  ------"
        For i = 1 To iGroupSu
            sDoc &= modMyFunction.writeSymbol(iTotLength, "-")
        Next i
        sDoc &= vbCrLf
        For j = 1 To iMaxElementNumber
            sDoc &= modMyFunction.writeIntegerRight(8, j)
            For i = 1 To iGroupSu
                If dData(i, j) <> 0 Then
                    sDoc &= modMyFunction.writeStringRight(iTotLength, dData(i, j).ToString)
                Else
                    sDoc &= modMyFunction.writeSymbol(iTotLength, " ")
                End If
            Next i

            sDoc &= vbCrLf
        Next j

        sDoc &= "  ------"
        For i = 1 To iGroupSu
            sDoc &= modMyFunction.writeSymbol(iTotLength, "-")
        Next i
        sDoc &= vbCrLf
        sDoc &= "  Median"
        For j = 1 To iGroupSu
            ' The second quartile column of dQuartile is used as the median in every table here.
            sDoc &= modMyFunction.writeDAR(iTotLength, dQuartile(j, 2))
        Next j

        sDoc &= vbCrLf
        sDoc &= vbCrLf
        sDoc &= vbCrLf
        sDocu &= sDoc
    End Sub

    ''' <summary>
    ''' Same as showDataTable1DwithMedian, but zeros are printed instead of blanked.
    ''' </summary>
    Public Sub showDataTable1DwithMedianZeroDisplay()
        Dim i As Integer, j As Integer
        Dim sDoc As String
        sDoc = vbNullString
        sDoc &= "DATA TABLE" & vbCrLf
        sDoc &= vbCrLf
        sDoc &= "      No"
        For i = 1 To iGroupSu
            sDoc &= modMyFunction.writeStringRight(iTotLength, sGroupName(i))
        Next i
        sDoc &= vbCrLf
        sDoc &= "  ------"
        For i = 1 To iGroupSu
            sDoc &= modMyFunction.writeSymbol(iTotLength, "-")
        Next i
        sDoc &= vbCrLf
        For j = 1 To iMaxElementNumber
            sDoc &= modMyFunction.writeIntegerRight(8, j)
            For i = 1 To iGroupSu
                sDoc &= modMyFunction.writeStringRight(iTotLength, dData(i, j).ToString)
            Next i

            sDoc &= vbCrLf
        Next j

        sDoc &= "  ------"
        For i = 1 To iGroupSu
            sDoc &= modMyFunction.writeSymbol(iTotLength, "-")
        Next i
        sDoc &= vbCrLf
        sDoc &= "  Median"
        For j = 1 To iGroupSu
            sDoc &= modMyFunction.writeDAR(iTotLength, dQuartile(j, 2))
        Next j

        sDoc &= vbCrLf
        sDoc &= vbCrLf
        sDoc &= vbCrLf
        sDocu &= sDoc
    End Sub

    ''' <summary>
    ''' Produces a single-column table for group 1 over iLess rows. It adds 2 to the shared
    ''' iTotLength before formatting and does not subtract it afterwards, so any later call that
    ''' reads iTotLength sees the wider value.
    ''' </summary>
    Public Sub showTable1MeanMedian()
        Dim s As String
        iTotLength += 2
        s = vbNullString
        s &= "DATA TABLE" & vbCrLf
        s &= vbCrLf
        s &= "      No"
        s &= modMyFunction.writeStringRight(iTotLength, sGroupName(1)) & vbCrLf
        s &= "  ------" & modMyFunction.writeSymbol(iTotLength, "-") & vbCrLf

        For j = 1 To iLess
            ' HERE, DON'T USE writeIntegerRight(6, j) & _
            ' TO HAVE SPACE BETWEEN COLUMNS
            s &= modMyFunction.writeIntegerRight(8, j) & modMyFunction.writeDRight(iTotLength, dData(1, j)) & vbCrLf
        Next

        s &= "  ------" & modMyFunction.writeSymbol(iTotLength, "-") & vbCrLf
        ' The Mean goes through writeDAR and the Median through writeDRight, both at the widened
        ' iTotLength.
        s &= "  Mean  " & modMyFunction.writeDAR(iTotLength, dMean(1)) & vbCrLf
        s = s & "  Median" & modMyFunction.writeDRight(iTotLength, dQuartile(1, 2)) & vbCrLf
        s &= vbCrLf & vbCrLf

        sDocu &= s
    End Sub

    ''' <summary>
    ''' Produces a two-column table for groups 1 and 2 only, headed by sGroupShort.
    ''' makeShortGroupName(iTotLength) fills those names, so the call must stay ahead of the header
    ''' loop.
    ''' </summary>
    Public Sub showTable2MeanMedian()
        Dim i As Integer, j As Integer
        Dim sDoc As String
        sDoc = vbNullString
        sDoc &= "DATA TABLE" & vbCrLf
        sDoc &= vbCrLf
        sDoc &= "    No"
        makeShortGroupName(iTotLength)
        For i = 1 To 2
            sDoc &= modMyFunction.writeStringRight(iTotLength + 3, sGroupShort(i))
        Next i
        sDoc &= vbCrLf
        sDoc &= "  ----"
        For i = 1 To 2
            sDoc &= modMyFunction.writeSymbol(iTotLength + 3, "-")
        Next i
        sDoc &= vbCrLf
        For j = 1 To iMaxElementNumber
            sDoc &= modMyFunction.writeIntegerRight(6, j)
            For i = 1 To 2
                ' Zeros are blanked as in showDataTable1D, which hides both padding slots and real
                ' zero values.
                If dData(i, j) <> 0 Then
                    sDoc &= modMyFunction.writeDRight(iTotLength + 3, dData(i, j))
                Else
                    sDoc &= modMyFunction.writeSymbol(iTotLength + 3, " ")
                End If
            Next i

            sDoc &= vbCrLf
        Next j

        sDoc &= "  ----"
        For i = 1 To 2
            sDoc &= modMyFunction.writeSymbol(iTotLength + 3, "-")
        Next i
        sDoc &= vbCrLf
        sDoc &= "  Mean"
        For j = 1 To 2
            sDoc &= modMyFunction.writeDAR(iTotLength + 3, dMean(j))
        Next j

        sDoc &= vbCrLf
        ' The median row reads dQuartile(j, 2) for the same two groups.
        sDoc &= "  Med."
        For j = 1 To 2
            sDoc &= modMyFunction.writeDRight(iTotLength + 3, dQuartile(j, 2))
        Next j

        sDoc &= vbCrLf
        sDoc &= vbCrLf
        sDoc &= vbCrLf
        sDocu &= sDoc
    End Sub

    ''' <summary>
    ''' Extends showTable2MeanMedian with SD, skewness and kurtosis rows from dSampleSD, dSkewSample
    ''' and dKurtoSample. The label column is 10 characters wide, so each row number is followed by
    ''' 4 spaces to keep the values under their headers.
    ''' </summary>
    Public Sub showTable2MeanMedianSDSkewKurtosis()
        Dim i As Integer, j As Integer
        Dim sDoc As String
        sDoc = vbNullString
        sDoc &= "DATA TABLE" & vbCrLf
        sDoc &= vbCrLf
        sDoc &= "    No    "
        makeShortGroupName(iTotLength)
        For i = 1 To 2
            sDoc &= modMyFunction.writeStringRight(iTotLength + 3, sGroupShort(i))
        Next i
        sDoc &= vbCrLf
        sDoc &= "  ---------"
        For i = 1 To 2
            sDoc &= modMyFunction.writeSymbol(iTotLength + 3, "-")
        Next i
        sDoc &= vbCrLf
        For j = 1 To iMaxElementNumber
            ' 6 for the number plus 4 spaces makes the 10 characters of "    No    ".
            sDoc &= modMyFunction.writeIntegerRight(6, j) & "    "
            For i = 1 To 2
                If dData(i, j) <> 0 Then
                    sDoc &= modMyFunction.writeDRight(iTotLength + 3, dData(i, j))
                Else
                    sDoc &= modMyFunction.writeSymbol(iTotLength + 3, " ")
                End If
            Next i

            sDoc &= vbCrLf
        Next j

        sDoc &= "  ---------"
        For i = 1 To 2
            sDoc &= modMyFunction.writeSymbol(iTotLength + 3, "-")
        Next i
        sDoc &= vbCrLf
        sDoc &= "  Mean    "
        For j = 1 To 2
            sDoc &= modMyFunction.writeDAR(iTotLength + 3, dMean(j))
        Next j

        sDoc &= vbCrLf
        sDoc &= "  Mededian"
        For j = 1 To 2
            sDoc &= modMyFunction.writeDRight(iTotLength + 3, dQuartile(j, 2))
        Next j

        sDoc &= vbCrLf
        sDoc &= "  SD      "
        For j = 1 To 2
            sDoc &= modMyFunction.writeDAR(iTotLength + 3, dSampleSD(j))
        Next j

        sDoc &= vbCrLf
        sDoc &= "  Skewness"
        For j = 1 To 2
            sDoc &= modMyFunction.writeDAR(iTotLength + 3, dSkewSample(j))
        Next j

        sDoc &= vbCrLf
        sDoc &= "  Kurtosis"
        For j = 1 To 2
            sDoc &= modMyFunction.writeDAR(iTotLength + 3, dKurtoSample(j))
        Next j

        sDoc &= vbCrLf
        sDoc &= vbCrLf
        sDoc &= vbCrLf
        sDocu &= sDoc
    End Sub


    ''' <summary>
    ''' Variant of showTable2MeanMedian that prints zeros and uses the full sGroupName rather than
    ''' short names, so it does not need makeShortGroupName.
    ''' </summary>
    Public Sub showTable2MeanMedianZeroDisplay()
        Dim i As Integer, j As Integer
        Dim sDoc As String
        sDoc = vbNullString
        sDoc &= "DATA TABLE" & vbCrLf
        sDoc &= vbCrLf
        sDoc &= "    No"
        For i = 1 To 2
            sDoc &= modMyFunction.writeStringRight(iTotLength + 3, sGroupName(i))
        Next i
        sDoc &= vbCrLf
        sDoc &= "  ----"
        For i = 1 To 2
            sDoc &= modMyFunction.writeSymbol(iTotLength + 3, "-")
        Next i
        sDoc &= vbCrLf
        For j = 1 To iMaxElementNumber
            sDoc &= modMyFunction.writeIntegerRight(6, j)
            For i = 1 To 2
                sDoc &= modMyFunction.writeDRight(iTotLength + 3, dData(i, j))
            Next i

            sDoc &= vbCrLf
        Next j

        sDoc &= "  ----"
        For i = 1 To 2
            sDoc &= modMyFunction.writeSymbol(iTotLength + 3, "-")
        Next i
        sDoc &= vbCrLf
        sDoc &= "  Mean"
        For j = 1 To 2
            sDoc &= modMyFunction.writeDAR(iTotLength + 3, dMean(j))
        Next j

        sDoc &= vbCrLf
        sDoc &= "  Med."
        For j = 1 To 2
            sDoc &= modMyFunction.writeDRight(iTotLength + 3, dQuartile(j, 2))
        Next j

        sDoc &= vbCrLf
        sDoc &= vbCrLf
        sDoc &= vbCrLf
        sDocu &= sDoc
    End Sub

    ''' <summary>
    ''' Shows groups 1 and 2 with zeros blanked, followed by a Median row. colMax fixes the number
    ''' of columns at 2.
    ''' </summary>
    Public Sub showTableTwoSamplesMedian()
        Dim i As Integer, j As Integer
        Dim sDoc As String
        Dim colMax As Integer
        colMax = 2
        sDoc = vbNullString
        sDoc &= "DATA TABLE" & vbCrLf
        sDoc &= vbCrLf
        sDoc &= "      NO"
        For i = 1 To colMax
            sDoc &= modMyFunction.writeStringRight(iTotLength + 3, sGroupName(i))
        Next i
        sDoc &= vbCrLf
        sDoc &= "  ------"
        For i = 1 To colMax
            sDoc &= modMyFunction.writeSymbol(iTotLength + 3, "-")
        Next i
        sDoc &= vbCrLf
        For j = 1 To iMaxElementNumber
            sDoc &= modMyFunction.writeIntegerRight(8, j)
            For i = 1 To colMax
                If dData(i, j) <> 0 Then
                    sDoc &= modMyFunction.writeDAR(iTotLength + 3, dData(i, j))
                Else
                    sDoc &= modMyFunction.writeSymbol(iTotLength + 3, " ")
                End If
            Next i

            sDoc &= vbCrLf
        Next j

        sDoc &= "  ------"
        For i = 1 To colMax
            sDoc &= modMyFunction.writeSymbol(iTotLength + 3, "-")
        Next i
        sDoc &= vbCrLf
        sDoc &= "  Median"
        For j = 1 To colMax
            sDoc &= modMyFunction.writeDAR(iTotLength + 3, dQuartile(j, 2))
        Next j

        sDoc &= vbCrLf
        sDoc &= vbCrLf
        sDoc &= vbCrLf
        sDocu &= sDoc
    End Sub

    ''' <summary>
    ''' Treats dData as a grid with rows 1 to iGroupSu and columns 1 to iMaxElementNumber. Row means
    ''' come from dMean, while column means and the grand mean are computed here. The grand mean
    ''' divides the grand total by iGroupSu × iMaxElementNumber; for example, 2 rows by 3 columns
    ''' totalling 12 gives 2.
    ''' </summary>
    Public Sub showDataTable2D()
        Dim i As Integer, j As Integer
        Dim sTitle As String
        Dim ColSum() As Double, ColMeas() As Double, dTotMean As Double
        ' ReDim allocates fresh zero-filled arrays on each call, so the sums start at zero every
        ' time.
        ReDim ColSum(iMaxElementNumber), ColMeas(iMaxElementNumber)

        For j = 1 To iGroupSu
            For i = 1 To iMaxElementNumber
                ' Sums are taken down each column; the column index is the second index of dData.
                ColSum(i) += dData(j, i)
            Next
        Next

        For i = 1 To iMaxElementNumber
            ColMeas(i) = ColSum(i) / iGroupSu
            dTotMean += ColSum(i)
        Next

        dTotMean /= (iGroupSu * iMaxElementNumber)

        sTitle = vbNullString
        sTitle &= "DATA TABLE (2D)" & vbCrLf & vbCrLf

        sTitle &= "        |"
        For i = 1 To iMaxElementNumber
            ' Each header is "Col" in iTotLength − 2 plus a 2-wide number. Together they match the
            ' iTotLength used for the cells when the index fits in two characters.
            sTitle &= modMyFunction.writeStringRight(iTotLength - 2, "Col") & modMyFunction.writeIntegerRight(2, i)
        Next

        sTitle &= " |" & modMyFunction.writeStringRight(iTotLength, "Mean") & vbCrLf
        sTitle &= "  ------+"
        For i = 1 To iMaxElementNumber
            sTitle &= modMyFunction.writeSymbol(iTotLength, "-")
        Next

        sTitle &= "-+" & modMyFunction.writeSymbol(iTotLength, "-") & vbCrLf

        For j = 1 To iGroupSu
            sTitle &= "  Row" & modMyFunction.writeIntegerRight(2, j) & " |"

            For i = 1 To iMaxElementNumber
                sTitle &= modMyFunction.writeDAR(iTotLength, dData(j, i))
            Next

            ' The row mean is read from dMean(j), so it reflects however dMean was filled, not the
            ' cells printed on that row.
            sTitle &= " |" & modMyFunction.writeDAR(iTotLength, dMean(j)) & vbCrLf
        Next

        sTitle &= "  ------+"
        For i = 1 To iMaxElementNumber
            sTitle &= modMyFunction.writeSymbol(iTotLength, "-")
        Next

        sTitle &= "-+" & modMyFunction.writeSymbol(iTotLength, "-") & vbCrLf

        sTitle &= "  Mean  |"

        For i = 1 To iMaxElementNumber

            sTitle &= modMyFunction.writeDAR(iTotLength, ColMeas(i))
        Next

        sTitle &= " |" & modMyFunction.writeDAR(iTotLength, dTotMean) & vbCrLf

        sTitle &= vbCrLf & vbCrLf

        sDocu &= sTitle
    End Sub

    ''' <summary>
    ''' Same grid as showDataTable2D, but the cells use the values' ToString text instead of
    ''' writeDAR.
    ''' </summary>
    Public Sub showDataTable2DRaw()
        Dim i As Integer, j As Integer
        Dim sTitle As String
        Dim ColSum() As Double, columnMean() As Double, dTotMean As Double
        ReDim ColSum(iMaxElementNumber), columnMean(iMaxElementNumber)

        For j = 1 To iGroupSu
            For i = 1 To iMaxElementNumber
                ColSum(i) = ColSum(i) + dData(j, i)
            Next
        Next

        For i = 1 To iMaxElementNumber
            columnMean(i) = ColSum(i) / iGroupSu
            dTotMean += ColSum(i)
        Next

        dTotMean = dTotMean / (iGroupSu * iMaxElementNumber)

        sTitle = vbNullString
        sTitle &= "DATA TABLE" & vbCrLf & vbCrLf

        sTitle &= "        |"
        For i = 1 To iMaxElementNumber
            sTitle &= modMyFunction.writeStringRight(iTotLength - 2, "Col") & modMyFunction.writeIntegerRight(2, i)
        Next

        sTitle &= " |" & modMyFunction.writeStringRight(iTotLength, "Mean") & vbCrLf
        sTitle &= "  ------+"
        For i = 1 To iMaxElementNumber
            sTitle &= modMyFunction.writeSymbol(iTotLength, "-")
        Next

        sTitle &= "-+" & modMyFunction.writeSymbol(iTotLength, "-") & vbCrLf

        For j = 1 To iGroupSu
            sTitle &= "  Row" & modMyFunction.writeIntegerRight(2, j) & " |"

            For i = 1 To iMaxElementNumber
                sTitle &= modMyFunction.writeStringRight(iTotLength, dData(j, i).ToString)
            Next

            sTitle &= " |" & modMyFunction.writeDAR(iTotLength, dMean(j)) & vbCrLf
        Next

        sTitle &= "  ------+"
        For i = 1 To iMaxElementNumber
            sTitle &= modMyFunction.writeSymbol(iTotLength, "-")
        Next

        sTitle &= "-+" & modMyFunction.writeSymbol(iTotLength, "-") & vbCrLf

        sTitle &= "  Mean  |"

        For i = 1 To iMaxElementNumber

            sTitle &= modMyFunction.writeDAR(iTotLength, columnMean(i))
        Next

        sTitle &= " |" & modMyFunction.writeDAR(iTotLength, dTotMean) & vbCrLf

        sTitle &= vbCrLf & vbCrLf

        sDocu &= sTitle
    End Sub

    ''' <summary>
    ''' Variant that labels columns "Tr" and rows "S" and has no row-mean column. Below the data it
    ''' prints a Sum row and a Mean row for each column.
    ''' </summary>
    Public Sub showDataTable2DRaw2()
        Dim i As Integer, j As Integer
        Dim sTitle As String
        Dim ColSum() As Double, columnMean() As Double, dTotMean As Double
        ReDim ColSum(iMaxElementNumber), columnMean(iMaxElementNumber)

        For j = 1 To iGroupSu
            For i = 1 To iMaxElementNumber
                ColSum(i) = ColSum(i) + dData(j, i)
            Next
        Next

        For i = 1 To iMaxElementNumber
            columnMean(i) = ColSum(i) / iGroupSu
            dTotMean += ColSum(i)
        Next

        dTotMean = dTotMean / (iGroupSu * iMaxElementNumber)

        sTitle = vbNullString
        sTitle &= "DATA TABLE" & vbCrLf & vbCrLf

        sTitle &= "        |"
        For i = 1 To iMaxElementNumber
            sTitle &= modMyFunction.writeStringRight(iTotLength - 2, "Tr") & modMyFunction.writeIntegerRight(2, i)
        Next

        sTitle &= vbCrLf
        sTitle &= "  ------+"
        For i = 1 To iMaxElementNumber
            sTitle &= modMyFunction.writeSymbol(iTotLength, "-")
        Next

        sTitle &= vbCrLf
        For j = 1 To iGroupSu
            sTitle &= "    S" & modMyFunction.writeIntegerRight(2, j) & " |"
            For i = 1 To iMaxElementNumber
                sTitle &= modMyFunction.writeStringRight(iTotLength, dData(j, i).ToString)
            Next
            sTitle &= vbCrLf
        Next

        sTitle &= "  ------+"
        For i = 1 To iMaxElementNumber
            sTitle &= modMyFunction.writeSymbol(iTotLength, "-")
        Next

        sTitle &= vbCrLf

        sTitle &= "    Sum  "
        For i = 1 To iMaxElementNumber

            ' Column sums and means are the ones accumulated at the top of this routine.
            sTitle &= modMyFunction.writeDAR(iTotLength, ColSum(i))
        Next
        sTitle &= vbCrLf

        sTitle &= "    Mean "
        For i = 1 To iMaxElementNumber

            sTitle &= modMyFunction.writeDAR(iTotLength, columnMean(i))
        Next
        sTitle &= vbCrLf
        sTitle &= "  ------+"
        For i = 1 To iMaxElementNumber
            sTitle &= modMyFunction.writeSymbol(iTotLength, "-")
        Next

        sTitle &= vbCrLf

        sTitle &= vbCrLf & vbCrLf

        sDocu &= sTitle
    End Sub

    ''' <summary>
    ''' Prints the transpose. Each output row is one column index i of dData and each output column
    ''' one group j, so the right-hand Mean is the column mean ColMeas(i) and the bottom row shows
    ''' dMean for each group.
    ''' </summary>
    Public Sub showDataTable2DswitchRowCol()
        Dim i As Integer, j As Integer
        Dim sTitle As String

        Dim ColSum() As Double, ColMeas() As Double, dTotMean As Double
        ReDim ColSum(iMaxElementNumber), ColMeas(iMaxElementNumber)

        For j = 1 To iGroupSu
            For i = 1 To iMaxElementNumber
                ColSum(i) = ColSum(i) + dData(j, i)
            Next
        Next

        For i = 1 To iMaxElementNumber
            ColMeas(i) = ColSum(i) / iGroupSu
            dTotMean += ColSum(i)
        Next

        dTotMean = dTotMean / (iGroupSu * iMaxElementNumber)

        sTitle = vbNullString
        sTitle &= "DATA TABLE (2D, Switch Row and Col)" & vbCrLf & vbCrLf

        sTitle &= "        |"
        For j = 1 To iGroupSu
            sTitle &= modMyFunction.writeStringRight(iTotLength - 2, "Col") & modMyFunction.writeIntegerRight(2, j)
        Next

        sTitle &= " |" & modMyFunction.writeStringRight(iTotLength, "Mean") & vbCrLf
        sTitle &= "  ------+"
        For j = 1 To iGroupSu
            sTitle &= modMyFunction.writeSymbol(iTotLength, "-")
        Next

        sTitle &= "-+" & modMyFunction.writeSymbol(iTotLength, "-") & vbCrLf

        For i = 1 To iMaxElementNumber
            sTitle &= "  Row" & modMyFunction.writeIntegerRight(2, i) & " |"

            For j = 1 To iGroupSu
                ' dData(j, i) with j running across the output row produces the transpose.
                sTitle &= modMyFunction.writeDAR(iTotLength, dData(j, i))
            Next

            sTitle &= " |" & modMyFunction.writeDAR(iTotLength, ColMeas(i)) & vbCrLf
        Next

        sTitle &= "  ------+"
        For j = 1 To iGroupSu
            sTitle &= modMyFunction.writeSymbol(iTotLength, "-")
        Next

        sTitle &= "-+" & modMyFunction.writeSymbol(iTotLength, "-") & vbCrLf

        sTitle &= "  Mean  |"

        For i = 1 To iGroupSu

            sTitle &= modMyFunction.writeDAR(iTotLength, dMean(i))
        Next

        sTitle &= " |" & modMyFunction.writeDAR(iTotLength, dTotMean) & vbCrLf

        sTitle &= vbCrLf & vbCrLf

        sDocu &= sTitle
    End Sub

    ''' <summary>
    ''' Same transposed layout as showDataTable2DswitchRowCol, with cells written through ToString.
    ''' </summary>
    Public Sub showDataTable2DRawswitchRowCol()
        Dim i As Integer, j As Integer
        Dim sTitle As String
        Dim ColSum() As Double, columnMean() As Double, dTotMean As Double
        ReDim ColSum(iMaxElementNumber), columnMean(iMaxElementNumber)

        For j = 1 To iGroupSu
            For i = 1 To iMaxElementNumber
                ColSum(i) = ColSum(i) + dData(j, i)
            Next
        Next

        For i = 1 To iMaxElementNumber
            columnMean(i) = ColSum(i) / iGroupSu
            dTotMean += ColSum(i)
        Next

        dTotMean = dTotMean / (iGroupSu * iMaxElementNumber)

        sTitle = vbNullString
        sTitle &= "DATA TABLE (Switch rows and columns)" & vbCrLf & vbCrLf

        sTitle &= "        |"
        For j = 1 To iGroupSu
            sTitle &= modMyFunction.writeStringRight(iTotLength - 2, "Col") & modMyFunction.writeIntegerRight(2, j)
        Next

        sTitle &= " |" & modMyFunction.writeStringRight(iTotLength, "Mean") & vbCrLf
        sTitle &= "  ------+"
        For j = 1 To iGroupSu
            sTitle &= modMyFunction.writeSymbol(iTotLength, "-")
        Next

        sTitle &= "-+" & modMyFunction.writeSymbol(iTotLength, "-") & vbCrLf

        For i = 1 To iMaxElementNumber
            sTitle &= "  Row" & modMyFunction.writeIntegerRight(2, i) & " |"

            For j = 1 To iGroupSu
                sTitle &= modMyFunction.writeStringRight(iTotLength, dData(j, i).ToString)
            Next

            sTitle &= " |" & modMyFunction.writeDAR(iTotLength, columnMean(i)) & vbCrLf
        Next

        sTitle &= "  ------+"
        For j = 1 To iGroupSu
            sTitle &= modMyFunction.writeSymbol(iTotLength, "-")
        Next

        sTitle &= "-+" & modMyFunction.writeSymbol(iTotLength, "-") & vbCrLf

        sTitle &= "  Mean  |"

        For i = 1 To iGroupSu

            sTitle &= modMyFunction.writeDAR(iTotLength, dMean(i))
        Next

        sTitle &= " |" & modMyFunction.writeDAR(iTotLength, dTotMean) & vbCrLf

        sTitle &= vbCrLf & vbCrLf

        sDocu &= sTitle
    End Sub

    ''' <summary>
    ''' Pairs element j of group iGr1 with element j of group iGr2, for j up to iElement(iGr1). It
    ''' lists each difference D and D² and their totals. The two groups' sums come from dSum, while
    ''' the D totals are accumulated here; for example, 5 and 3 give D = 2 and D² = 4.
    ''' </summary>
    Public Sub showDataTableDifference(ByVal iGr1 As Integer, ByVal iGr2 As Integer)
        Dim i As Integer, j As Integer
        Dim sGroupOne As String, sGroupTwo As String
        Dim Diff As Double, DiffSq As Double, sumDiff As Double, sumDiffSq As Double
        Dim sDoc As String


        ' Column headers are the short forms "S." followed by the group numbers, such as "S.1" and
        ' "S.2".
        sGroupOne = "S." & iGr1
        sGroupTwo = "S." & iGr2

        sDoc = vbNullString
        sDoc &= "TABLE FOR DIFFERENCE OF " & sGroupName(iGr1) & " - " & sGroupName(iGr2) & vbCrLf
        sDoc &= vbCrLf
        sDoc &= "     N" & modMyFunction.writeStringRight(iTotLength, sGroupOne) & modMyFunction.writeStringRight(iTotLength, sGroupTwo)
        ' The D² column is iTotLength * 2 − 8 wide, for example 20 − 8 = 12 when iTotLength is 10.
        ' The header, rule, cells and total all use the same expression.
        sDoc &= modMyFunction.writeStringRight(iTotLength, "D") & modMyFunction.writeStringRight(iTotLength * 2 - 8, "D^2") & vbCrLf
        sDoc &= "  ----" & modMyFunction.writeSymbol(iTotLength, "-") & modMyFunction.writeSymbol(iTotLength, "-")
        sDoc &= modMyFunction.writeSymbol(iTotLength, "-") & modMyFunction.writeSymbol(iTotLength * 2 - 8, "-") & vbCrLf

        ' The totals are reset before the loop, so each call reports only the pairs it lists.
        sumDiff = 0
        sumDiffSq = 0

        For j = 1 To iElement(iGr1)
            Diff = dData(iGr1, j) - dData(iGr2, j)
            sumDiff += Diff
            DiffSq = Diff ^ 2
            sumDiffSq += DiffSq

            sDoc &= modMyFunction.writeIntegerRight(6, j)
            sDoc &= modMyFunction.writeStringRight(iTotLength, dData(iGr1, j).ToString)
            sDoc &= modMyFunction.writeStringRight(iTotLength, dData(iGr2, j).ToString)
            sDoc &= modMyFunction.writeDAR(iTotLength, Diff)
            sDoc &= modMyFunction.writeDAR(iTotLength * 2 - 8, DiffSq) & vbCrLf

        Next

        sDoc &= "  ----" & modMyFunction.writeSymbol(iTotLength, "-") & modMyFunction.writeSymbol(iTotLength, "-")
        sDoc &= modMyFunction.writeSymbol(iTotLength, "-") & modMyFunction.writeSymbol(iTotLength * 2 - 8, "-") & vbCrLf
        sDoc &= "   Sum"
        sDoc &= modMyFunction.writeDAR(iTotLength, dSum(iGr1))
        sDoc &= modMyFunction.writeDAR(iTotLength, dSum(iGr2))
        sDoc &= modMyFunction.writeDAR(iTotLength, sumDiff)
        sDoc &= modMyFunction.writeDAR(iTotLength * 2 - 8, sumDiffSq) & vbCrLf
        sDoc &= vbCrLf & vbCrLf

        sDocu &= sDoc
    End Sub

    ''' <summary>
    ''' Pairs group 1 as X with group 2 as Y and lists XY, X² and Y² for each pair, with column
    ''' totals. It then prints Sxx, Syy and Sxy together with their working.
    ''' </summary>
    Public Sub showXYX2Y2XYTable()     ' xyTable
        Dim sDoc As String
        Dim i As Integer
        Dim Sxx As Double
        Dim XY As Double, Xsq As Double, Ysq As Double, Syy As Double, sxy As Double
        Dim xSum As Double, ySum As Double, xysum As Double, xsqsum As Double, ysqsum As Double

        Dim dLength As Integer

        ' The product columns get iIntLength * 2 + iDeci + 5 characters; for example, iIntLength 3
        ' and iDeci 2 give 13.
        dLength = iIntLength * 2 + iDeci + 5
        sDoc = vbNullString
        sDoc &= "DATA TABLE" & vbCrLf & vbCrLf
        sDoc = sDoc & "     " & modMyFunction.writeStringRight(iTotLength, "X")
        sDoc = sDoc & modMyFunction.writeStringRight(iTotLength, "Y")
        sDoc = sDoc & modMyFunction.writeStringRight(dLength, "XY")
        sDoc = sDoc & modMyFunction.writeStringRight(dLength, "X^2")
        sDoc = sDoc & modMyFunction.writeStringRight(dLength, "Y^2") & vbCrLf
        sDoc = sDoc & "  ---" & modMyFunction.writeSymbol(iTotLength, "-")
        sDoc = sDoc & modMyFunction.writeSymbol(iTotLength, "-")
        sDoc = sDoc & modMyFunction.writeSymbol(dLength, "-")
        sDoc = sDoc & modMyFunction.writeSymbol(dLength, "-")
        sDoc = sDoc & modMyFunction.writeSymbol(dLength, "-") & vbCrLf
        xysum = 0.0# : xsqsum = 0.0# : ysqsum = 0.0#

        ' The rows cover iElement(1) pairs, while the corrected sums below divide by iLess and
        ' show iLess as the divisor in the printed working.
        For i = 1 To iElement(1)
            sDoc = sDoc & "     " & modMyFunction.writeStringRight(iTotLength, dData(1, i).ToString)
            sDoc = sDoc & modMyFunction.writeStringRight(iTotLength, dData(2, i).ToString)
            XY = dData(1, i) * dData(2, i)
            Xsq = dData(1, i) ^ 2
            Ysq = dData(2, i) ^ 2
            xysum = xysum + XY
            xsqsum = xsqsum + Xsq
            ysqsum = ysqsum + Ysq
            sDoc = sDoc & modMyFunction.writeDAR(dLength, XY)
            sDoc = sDoc & modMyFunction.writeDAR(dLength, Xsq)
            sDoc = sDoc & modMyFunction.writeDAR(dLength, Ysq) & vbCrLf
        Next i

        sDoc = sDoc & "  ---" & modMyFunction.writeSymbol(iTotLength, "-")
        sDoc = sDoc & modMyFunction.writeSymbol(iTotLength, "-")
        sDoc = sDoc & modMyFunction.writeSymbol(dLength, "-")
        sDoc = sDoc & modMyFunction.writeSymbol(dLength, "-")
        sDoc = sDoc & modMyFunction.writeSymbol(dLength, "-") & vbCrLf

        sDoc = sDoc & "  Sum"
        sDoc = sDoc & modMyFunction.writeDAR(iTotLength, dSum(1))
        sDoc = sDoc & modMyFunction.writeDAR(iTotLength, dSum(2))
        sDoc = sDoc & modMyFunction.writeDAR(dLength, xysum)
        sDoc = sDoc & modMyFunction.writeDAR(dLength, xsqsum)
        sDoc = sDoc & modMyFunction.writeDAR(dLength, ysqsum) & vbCrLf & vbCrLf

        xSum = dSum(1) : ySum = dSum(2)

        ' These are the corrected sums: Sxx = Σx² − (Σx)² / n, Syy in the same way, and Sxy = Σxy
        ' − ΣxΣy / n. For X = 1, 2, 3, Sxx = 14 − 36 / 3 = 2. The X and Y totals come from dSum(1)
        ' and dSum(2), not from this loop.
        Sxx = xsqsum - xSum ^ 2 / iLess
        Syy = ysqsum - ySum ^ 2 / iLess
        sxy = xysum - xSum * ySum / iLess

        sDoc = sDoc & "    Sxx = " & modMyFunction.writeDD(xsqsum) & " - " & modMyFunction.writeDD(xSum) & " ^ 2 / "
        sDoc = sDoc & iLess & " = " & modMyFunction.writeDD(Sxx) & vbCrLf
        sDoc = sDoc & "    Syy = " & modMyFunction.writeDD(ysqsum) & " - " & modMyFunction.writeDD(ySum) & " ^ 2 / "
        sDoc = sDoc & iLess & " = " & modMyFunction.writeDD(Syy) & vbCrLf
        sDoc = sDoc & "    Sxy = " & modMyFunction.writeDD(xysum) & " - (" & modMyFunction.writeDD(xSum) & ")("
        sDoc = sDoc & modMyFunction.writeDD(ySum) & ") / " & iLess & " = " & modMyFunction.writeDD(sxy) & vbCrLf

        sDoc = sDoc & vbCrLf

        sDoc &= vbCrLf

        sDocu &= sDoc
    End Sub


    ''' <summary>
    ''' Prints the stored text values sData regrouped by position: output group j lists the j-th
    ''' entry of every input group. Entries are separated by single spaces, with no space after the
    ''' last one before the closing brace.
    ''' </summary>
    Public Sub switchRowCol()
        Dim s As String
        Dim i As Integer, j As Integer
        s = vbNullString
        s &= "SWITCH THE ROWS AND THE COLUMNS" & vbCrLf & vbCrLf
        For j = 1 To iMaxElementNumber
            s &= "[Group " & j & "] = { "
            For i = 1 To iGroupSu
                If i = iGroupSu Then
                    s &= sData(i, j)
                Else
                    s &= sData(i, j) & " "
                End If
            Next i
            s &= " }" & vbCrLf
        Next j
        s &= vbCrLf
        sDocu &= s
    End Sub


    ''' <summary>
    ''' For each group, prints two lists of standard scores (x − mean) / SD, the first using dPopSD
    ''' and the second dSampleSD. For example, x = 7 with mean 5 and SD 2 gives 1. When the SD is
    ''' not positive, every score prints as 0 instead of being divided.
    ''' </summary>
    Public Sub findZvalues()
        Dim i As Integer, j As Integer
        Dim Z As Double
        Dim sDoc As String
        sDoc = vbNullString
        sDoc &= "Z-VALUES OF THE DATA" & vbCrLf
        sDoc &= vbCrLf
        For i = 1 To iGroupSu
            sDoc &= "  " & sGroupName(i) & vbCrLf & vbCrLf
            sDoc &= "  Standard scores when mean = " & modMyFunction.writeDD(dMean(i))
            sDoc &= "  and population SD = " & modMyFunction.writeDD(dPopSD(i)) & vbCrLf
            sDoc &= "  { "
            For j = 1 To iElement(i)
                If dPopSD(i) > 0 Then
                    Z = (dData(i, j) - dMean(i)) / dPopSD(i)
                Else : Z = 0
                End If
                sDoc &= modMyFunction.writeDouble(iDeci, Z) & Space(1)
            Next j
            sDoc &= "}" & vbCrLf
            sDoc &= vbCrLf
            sDoc &= "  Standard scores when mean = " & modMyFunction.writeDD(dMean(i))
            sDoc &= "  and sample SD = " & modMyFunction.writeDD(dSampleSD(i)) & vbCrLf
            sDoc &= "  { "
            For j = 1 To iElement(i)
                If dSampleSD(i) > 0 Then
                    Z = (dData(i, j) - dMean(i)) / dSampleSD(i)
                Else : Z = 0
                End If
                sDoc &= modMyFunction.writeDouble(iDeci, Z) & Space(1)
            Next j
            sDoc = sDoc & "}" & vbCrLf
            sDoc &= vbCrLf
            sDoc &= vbCrLf
        Next i

        sDocu &= sDoc
    End Sub

    ''' <summary>
    ''' For each group, prints dMin, then dQuartile(i, 1) to dQuartile(i, 3) in the order Q1,
    ''' median, Q3, then dMax. The five-segment rule matches those five cells. The quartiles are
    ''' only read from dQuartile; the closing note is fixed text.
    ''' </summary>
    Public Sub showQuartileInTable()
        ' MAKE A TABLE OF BASIC STATISTICS
        Dim j As Integer, i As Integer
        Dim sDoc As String
        sDoc = vbNullString
        sDoc &= "MINIMUM, FIRST QUARTILE, MEDIAN, THIRD QUARTILE AND MAXIMUM" & vbCrLf
        sDoc &= vbCrLf
        sDoc &= "  Sample" & modMyFunction.writeStringRight(iTotLength, "Min") & modMyFunction.writeStringRight(iTotLength, "Q1")
        sDoc &= modMyFunction.writeStringRight(iTotLength, "Med") & modMyFunction.writeStringRight(iTotLength, "Q3")
        sDoc &= modMyFunction.writeStringRight(iTotLength, "Max") & vbCrLf
        sDoc &= "  ------"
        For j = 1 To 5
            sDoc &= modMyFunction.writeSymbol(iTotLength, "-")
        Next j
        sDoc &= vbCrLf
        For i = 1 To iGroupSu
            sDoc &= modMyFunction.writeIntegerRight(8, i)
            sDoc &= modMyFunction.writeDAR(iTotLength, dMin(i))
            For j = 1 To 3
                sDoc &= modMyFunction.writeDAR(iTotLength, dQuartile(i, j))
            Next j
            sDoc = sDoc & modMyFunction.writeDAR(iTotLength, dMax(i)) & vbCrLf
        Next i
        sDoc &= "  ------"
        For j = 1 To 5
            sDoc &= modMyFunction.writeSymbol(iTotLength, "-")
        Next j
        sDoc &= vbCrLf
        sDoc &= "    (Q1 and Q3 are calculated by Tukey Method.)" & vbCrLf
        sDoc &= vbCrLf
        sDoc &= vbCrLf
        sDocu &= sDoc
    End Sub

    ''' <summary>
    ''' Closes every MDI child of frmMain except frmCode and frmDocu, compared by Name, so the code
    ''' and results windows stay open. MdiChildren returns an array, so closing forms inside the
    ''' loop does not disturb the iteration.
    ''' </summary>
    Public Sub unloadChildren()
        Dim frm As Form
        ' TO UNLOAD THE CHILD WINDOW
        For Each frm In frmMain.MdiChildren
            If frm.Name <> frmCode.Name And frm.Name <> frmDocu.Name Then frm.Close()
        Next
    End Sub

    ''' <summary>
    ''' Bins pairs into a 25-row by 61-column count grid, with group iGr1 as X and iGr2 as Y, and
    ''' prints it top row first. Each cell shows its count as a digit, "*" above 9, or a blank. The
    ''' axis values come from dMin and dMax of the two groups.
    ''' </summary>
    Public Sub drawScatterPlot(ByVal iGr1 As Integer, ByVal iGr2 As Integer, ByVal xLabel As String, ByVal yLabel As String)
        Dim k As Integer, m As Integer

        Dim xMax As Double, xMin As Double, yMax As Double, yMin As Double
        Dim dRangeX As Double, dRangeY As Double, ix As Integer, iy As Integer
        Dim dStepX As Double, dStepY As Double
        Dim imax As Integer = 24
        Dim jmax As Integer = 60
        Dim sDoc As String

        Dim mp(imax, jmax) As Integer

        sDoc = vbNullString

        m = iElement(1)

        For i = 0 To imax
            For j = 0 To jmax
                mp(i, j) = 0
            Next
        Next

        xMin = dMin(iGr1)
        xMax = dMax(iGr1)
        yMin = dMin(iGr2)
        yMax = dMax(iGr2)

        dRangeX = xMax - xMin
        ' The steps divide each range by jmax and imax, so the maximum maps exactly to the last
        ' column or row. For example, X from 0 to 60 gives a step of 1, and x = 60 lands in column
        ' 60.
        dStepX = dRangeX / jmax

        dRangeY = yMax - yMin
        dStepY = dRangeY / imax

        ' The number of pairs comes from group 1, so group iGr2 must have at least that many
        ' values. A group whose values are all equal has a zero step and goes to column or row 0.
        For k = 1 To m
            ix = If(dStepX <> 0, Int((dData(iGr1, k) - xMin) / dStepX), 0)
            iy = If(dStepY <> 0, Int((dData(iGr2, k) - yMin) / dStepY), 0)

            ' If either index passes the grid edge, both are moved together to the top-right
            ' corner cell.
            If ix > jmax Or iy > imax Then
                ix = jmax
                iy = imax
            End If

            ' mp is indexed by row (Y) first, then column (X).
            mp(iy, ix) = mp(iy, ix) + 1
        Next k
        sDoc &= "     +--------------+--------------+--------------+--------------+ " & vbCrLf

        ' Rows whose index is divisible by 6 (0, 6, 12, 18 and 24) get "+" ticks and a Y label
        ' equal to yMin + dStepY × i. The top row also carries the "Y" axis marker.
        For i = imax To 0 Step -1
            If i = imax Then
                sDoc &= "  Y +"
            ElseIf Int(i / 6) = (i / 6) Then
                sDoc &= "    +"
            Else
                sDoc &= "    |"
            End If

            For j = 0 To jmax
                If mp(i, j) = 0 Then
                    sDoc &= Space(1)

                ElseIf mp(i, j) > 9 Then
                    sDoc &= "*"
                Else
                    ' Counts of 1 to 9 are appended as their digit, so each cell stays one
                    ' character wide.
                    sDoc &= mp(i, j)
                End If
            Next j

            If Int(i / 6) = (i / 6) Then
                sDoc = sDoc & "+ " & modMyFunction.writeDFL(yMin + dStepY * 6 * Int(i / 6)) & vbCrLf
            Else
                sDoc &= "| " & vbCrLf
            End If
        Next i

        sDoc &= "     +--------------+--------------+--------------+--------------+ " & vbCrLf
        sDoc &= "     "
        ' X labels are placed every 15 columns, under the "+" marks of the border at columns 0,
        ' 15, 30, 45 and 60, with values xMin + dStepX × 15 × j.
        For j = 0 To 4
            sDoc &= modMyFunction.writeDAL(15, xMin + dStepX * 15 * j)
        Next
        sDoc &= vbCrLf
        sDoc = sDoc & "                                                                 " & xLabel & vbCrLf
        sDoc = sDoc & "  " & m & " pairs of data are plotted." & vbCrLf

        ' The footnote is added only when a "*" appears anywhere in the text built so far.
        If InStr(sDoc, "*") > 0 Then
            sDoc &= "  * represents more than 9 pairs of data." & vbCrLf
        End If

        sDoc &= vbCrLf
        sDoc &= vbCrLf
        sDocu &= sDoc
    End Sub

    ''' <summary>
    ''' Uses the same binning and layout as drawScatterPlot, adding a title, a fixed "X" caption and
    ''' the two group names. If a group's values are all equal, the step is zero, the division gives
    ''' 0 / 0, and converting the result to Integer raises an error. Execution then jumps to Errs,
    ''' which appends one error line and drops the partial plot held in sDoc.
    ''' </summary>
    Public Sub showScatterPlot(ByVal iGr1 As Integer, ByVal iGr2 As Integer)
        On Error GoTo Errs
        Dim k As Integer, m As Integer

        Dim xMax As Double, xMin As Double, yMax As Double, yMin As Double
        Dim dRangeX As Double, dRangeY As Double, ix As Integer, iy As Integer
        Dim dStepX As Double, dStepY As Double
        Dim imax As Integer = 24
        Dim jmax As Integer = 60
        Dim sDoc As String

        Dim mp(imax, jmax) As Integer

        sDoc = vbNullString

        ' The number of pairs is taken from group 1, so group iGr2 needs at least that many
        ' values.
        m = iElement(1)

        For i = 0 To imax
            For j = 0 To jmax
                mp(i, j) = 0
            Next
        Next

        xMin = dMin(iGr1)
        xMax = dMax(iGr1)
        yMin = dMin(iGr2)
        yMax = dMax(iGr2)

        dRangeX = xMax - xMin
        dStepX = dRangeX / jmax

        dRangeY = yMax - yMin
        dStepY = dRangeY / imax

        For k = 1 To m
            ix = Int((dData(iGr1, k) - xMin) / dStepX)
            iy = Int((dData(iGr2, k) - yMin) / dStepY)

            If ix > jmax Or iy > imax Then
                ix = jmax
                iy = imax
            End If

            mp(iy, ix) = mp(iy, ix) + 1
        Next k
        sDoc &= "SCATTER PLOT" & vbCrLf & vbCrLf
        sDoc &= "     +--------------+--------------+--------------+--------------+ " & vbCrLf

        For i = imax To 0 Step -1
            If i = imax Then
                sDoc &= "  Y +"
            ElseIf Int(i / 6) = (i / 6) Then
                sDoc &= "    +"
            Else
                sDoc &= "    |"
            End If

            For j = 0 To jmax
                If mp(i, j) = 0 Then
                    sDoc &= Space(1)

                ElseIf mp(i, j) > 9 Then
                    sDoc &= "*"
                Else
                    sDoc &= mp(i, j)
                End If
            Next j

            If Int(i / 6) = (i / 6) Then
                ' This Y label reads dMin(iGr2) directly, which equals yMin.
                sDoc = sDoc & "+ " & modMyFunction.writeDFL(dMin(iGr2) + dStepY * 6 * Int(i / 6)) & vbCrLf
            Else
                sDoc &= "| " & vbCrLf
            End If
        Next i

        sDoc &= "     +--------------+--------------+--------------+--------------+ " & vbCrLf
        sDoc &= "     "
        For j = 0 To 4
            sDoc &= modMyFunction.writeDAL(15, dMin(iGr1) + dStepX * 15 * j)
        Next

        sDoc &= vbCrLf
        sDoc = sDoc & "      X" & vbCrLf & vbCrLf
        sDoc = sDoc & "    X: " & sGroupName(iGr1) & vbCrLf
        sDoc = sDoc & "    Y: " & sGroupName(iGr2) & vbCrLf & vbCrLf

        sDoc = sDoc & "  " & m & " pairs of data are plotted." & vbCrLf

        If InStr(sDoc, "*") > 0 Then
            sDoc &= "  * represents more than 9 pairs of data." & vbCrLf
        End If

        sDoc &= vbCrLf
        sDoc &= vbCrLf
        sDocu &= sDoc
        Exit Sub
Errs:
        ' Only the error line reaches sDocu; the partly built plot in sDoc is not kept.
        sDocu &= "ERROR IN DRAWING SCATTER PLOT" & vbCrLf
    End Sub

    ''' <summary>
    ''' Copies every group's values into one array indexed 1 to iTotalElement, sorts it with a
    ''' pairwise exchange sort whose cost grows with the square of the count, and stores the median
    ''' in the shared dOverallMedian. iTotalElement must equal the sum of the iElement counts for
    ''' the array to hold every value.
    ''' </summary>
    Public Sub findOverallMedian()
        Dim i As Integer, j As Integer
        Dim arrayValue() As Double, a As Integer, msg As String
        Dim x As Double
        ReDim arrayValue(iTotalElement)
        '    Put data into a one-dimensional array
        a = 0
        For i = 1 To iGroupSu
            For j = 1 To iElement(i)
                a += 1
                arrayValue(a) = dData(i, j)
            Next
        Next
        '    Sort data in ascending order
        For i = 1 To iTotalElement - 1
            For j = i + 1 To iTotalElement
                If arrayValue(i) > arrayValue(j) Then
                    x = arrayValue(i)
                    arrayValue(i) = arrayValue(j)
                    arrayValue(j) = x
                End If
            Next
        Next
        '    Find overall median
        If (iTotalElement Mod 2) = 0 Then
            ' The division is floating point but exact here, because the count is even; for an odd
            ' count, adding 1 first keeps it exact as well.
            a = iTotalElement / 2
            dOverallMedian = (arrayValue(a) + arrayValue(a + 1)) / 2
        Else
            a = (iTotalElement + 1) / 2
            dOverallMedian = arrayValue(a)
        End If
    End Sub

    ''' <summary>
    ''' Plots each pair's difference X1 − X2, for groups 1 and 2 over the first iLess pairs, on a
    ''' 33-column strip that is symmetric about zero. Zero is at column 16 and is marked "|" where
    ''' no point falls. Output is appended directly to sDocu.
    ''' </summary>
    Public Sub showPlotsOfPairDifferences()
        Dim plots(,) As String
        Dim Diff(iLess) As Double
        Dim Maxi As Double, Mini As Double, Range As Double, point As Integer
        ' CALCULATE DIFFERENCES BETWEEN PAIRS
        For i = 1 To iLess
            Diff(i) = dData(1, i) - dData(2, i)
        Next i

        Mini = Diff(1)
        Maxi = Diff(1)
        For i = 1 To iLess
            If Diff(i) < Mini Then Mini = Diff(i)
            If Diff(i) > Maxi Then Maxi = Diff(i)

        Next i
        ' The scale runs from −M to +M, where M is the larger absolute difference: Range becomes
        ' the negative end and Maxi the positive end. For example, differences of −3 and 2 give
        ' Range = −3 and Maxi = 3.
        If Math.Abs(Mini) > Math.Abs(Maxi) Then
            Range = Mini
            Maxi = -1 * Mini
        Else
            Range = -1 * Maxi
        End If
        ' MAKE TABLE FRAME FOR THE PLOTTING OF PAIR DIFFERENCES
        ReDim plots(iLess, 32)

        For i = 1 To iLess
            ' FIND PLOT POINTS OF THE DIFFERENCES
            If Maxi - Range > 0 Then
                ' Each position is 32 × (d − Range) / (Maxi − Range), rounded by CInt. In the
                ' example, d = 2 gives about 26.7, so 27, and d = 0 gives 16, the centre.
                point = CInt(32 * (Diff(i) - Range) / (Maxi - Range))
            Else
                ' If all differences are zero the span is empty, so every point goes to the centre
                ' column.
                point = 16
            End If
            ' Clamping keeps every point within the 33 columns.
            If point < 0 Then point = 0
            If point > 32 Then point = 32
            For j = 0 To 32         ' FILL THE PLOT ROW WITH A BLANK
                If j = point Then plots(i, j) = "*" Else plots(i, j) = Space(1)
            Next j
        Next i

        '     FIND POSITION OF THE BLANK OF LINE 16
        For i = 1 To iLess
            ' The zero line is drawn only where no "*" already sits, so a zero difference shows as
            ' "*".
            If plots(i, 16) = Space(1) Then plots(i, 16) = "|"
        Next i

        '     PRINT PLOT RESULTS
        sDocu &= "PLOTS OF PAIR DIFFERENCES (X1 - X2)" & vbCrLf
        sDocu &= vbCrLf
        sDocu &= "    +----------------+----------------+ " & vbCrLf

        For i = 1 To iLess
            sDocu &= "    |"
            For j = 0 To 32
                sDocu &= plots(i, j)
            Next j

            sDocu &= "| Pair " & i & vbCrLf
        Next i
        sDocu &= "    ++---------------+---------------++ " & vbCrLf
        ' Under the strip the labels show the negative end, a literal 0 at the centre, and the
        ' positive end.
        sDocu &= "     " & modMyFunction.writeDAL(16, Range)
        sDocu = sDocu & "0" & modMyFunction.writeDAR(16, Maxi) & vbCrLf
        sDocu &= vbCrLf
        sDocu &= vbCrLf
    End Sub

    ''' <summary>
    ''' Produces the same plot for X2 − X1, so each point mirrors its position in
    ''' showPlotsOfPairDifferences and the end labels swap signs.
    ''' </summary>
    Public Sub showPlotsOfPairDifferences2()
        Dim plots(,) As String
        Dim Diff(iLess) As Double
        Dim Maxi As Double, Mini As Double, Range As Double, point As Integer
        ' CALCULATE DIFFERENCES BETWEEN PAIRS
        For i = 1 To iLess
            Diff(i) = dData(2, i) - dData(1, i)
        Next i

        Mini = Diff(1)
        Maxi = Diff(1)
        For i = 1 To iLess
            If Diff(i) < Mini Then Mini = Diff(i)
            If Diff(i) > Maxi Then Maxi = Diff(i)

        Next i
        If Math.Abs(Mini) > Math.Abs(Maxi) Then
            Range = Mini
            Maxi = -1 * Mini
        Else
            Range = -1 * Maxi
        End If
        ' MAKE TABLE FRAME FOR THE PLOTTING OF PAIR DIFFERENCES
        ReDim plots(iLess, 32)

        For i = 1 To iLess
            ' FIND PLOT POINTS OF THE DIFFERENCES
            If Maxi - Range > 0 Then
                point = CInt(32 * (Diff(i) - Range) / (Maxi - Range))
            Else
                point = 16
            End If
            If point < 0 Then point = 0
            If point > 32 Then point = 32
            For j = 0 To 32         ' FILL THE PLOT ROW WITH A BLANK
                If j = point Then plots(i, j) = "*" Else plots(i, j) = Space(1)
            Next j
        Next i

        '     FIND POSITION OF THE BLANK OF LINE 16
        For i = 1 To iLess
            If plots(i, 16) = Space(1) Then plots(i, 16) = "|"
        Next i

        '     PRINT PLOT RESULTS
        sDocu &= "PLOTS OF PAIR DIFFERENCES (X2 - X1)" & vbCrLf
        sDocu &= vbCrLf
        sDocu &= "    +----------------+----------------+ " & vbCrLf

        For i = 1 To iLess
            sDocu &= "    |"
            For j = 0 To 32
                sDocu &= plots(i, j)
            Next j

            sDocu &= "| Pair " & i & vbCrLf
        Next i
        sDocu &= "    ++---------------+---------------++ " & vbCrLf
        sDocu &= "     " & modMyFunction.writeDAL(16, Range)
        sDocu = sDocu & "0" & modMyFunction.writeDAR(16, Maxi) & vbCrLf
        sDocu &= vbCrLf
        sDocu &= vbCrLf
    End Sub

    ''' <summary>
    ''' If group 2's values over the first iLess pairs sum to about 1 (strictly between 0.99 and
    ''' 1.01), each is multiplied by group 1's total, and dSum(2) and dMean(2) are set to match. For
    ''' example, a group-1 total of 200 with group-2 values 0.25 and 0.75 makes them 50 and 150,
    ''' with dSum(2) = 200 and dMean(2) = 100. Otherwise nothing changes.
    ''' </summary>
    Public Sub handleDecimal()
        Dim sum As Double, sum2 As Double
        sum = 0
        sum2 = 0
        For i = 1 To iLess
            sum += dData(1, i)
            sum2 += dData(2, i)
        Next
        If sum2 < 1.01 And sum2 > 0.99 Then
            For i = 1 To iLess
                dData(2, i) = dData(2, i) * sum
            Next
            dSum(2) = sum
            dMean(2) = sum / iLess
        End If
    End Sub
End Module
