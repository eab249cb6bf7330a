''' <summary>
''' Turns the text in the frmCode rich text box, or text already placed in sCodeOri, into numeric
''' groups and per-group descriptive statistics. The three initialJob variants run the same chain.
''' Characters other than digits, signs, points and braces become spaces, and stray minus signs and
''' points are cleaned. The text is then validated and its braces are flattened to one level. After
''' that the groups are counted, the arrays are sized, the values are parsed into dData and a sorted
''' copy, and summary statistics are filled for each group. All steps share module-level state
''' (sCodeOri, sCode, iGroupSu, iElement, lParenPos and the result arrays), and each step expects
''' sCode in the form the previous one left it, so the order of calls matters. A failed check clears
''' isLegalData or isLegalData2, reports through sDocu or a message box, and ends the chain early.
''' </summary>
Module modReadCalcData

    ''' <summary>
    ''' Full chain for text typed in frmCode: parentheses count as braces, every group must hold at
    ''' least two values, and bracketed group names are read from sCodeOri. When a check fails the
    ''' Sub returns early, and the later steps do not run.
    ''' </summary>
    Sub initialJob()
        'for all flags
        Dim sTempCode As String = ""

        sCodeOri = frmCode.richText.Text
        ' Turning ( and ) into { and } lets parentheses delimit groups. The change is made in
        ' sCodeOri itself, so readGroupName2 later sees braces too.
        sCodeOri = Replace(sCodeOri, "(", "{")
        sCodeOri = Replace(sCodeOri, ")", "}")
        ' fillWhiteSpace appends to sCode, so sCode must start empty.
        sCode = ""

        'to find how many data on the first line.
        Call howManyDataInFirstLine()

        'to eliminate control characters
        Call fillWhiteSpace(sCodeOri)
        Call treatNegative()
        Call treatNegative2()

        'to check whether data are OK
        isLegalData = checkData()
        If isLegalData = False Then
            Exit Sub
        End If
        ' These three steps rewrite sCode into flat groups such as {1 2}{3 4}, with no space next
        ' to a brace. howManyElement and readData scan this layout by position.
        Call makeMiddleParen()
        Call chooseOnlyInside()
        Call deleteTwoBrackets()

        'isLegalData2=True if all data are OK.
        isLegalData2 = True

        'to find the number of groups and set the size of arrays
        Call howManyGroup()
        If isLegalData2 = False Then
            Exit Sub
        End If

        'for each group, to find the number of data and put their address
        Call howManyElement()
        '... and check whether the number of elements are 2 or more
        isLegalData = checkTwoOrMore()
        If isLegalData = False Then
            Exit Sub
        End If
        'to read the names of groups
        Call readGroupName2()

        ' findMaxNum must come before readData because it sizes dData to the largest group. The
        ' sort, the min/max steps and the total all read dData, so they follow it.
        Call findMaxNum()
        Call readData()
        Call makeClone()
        Call sortData()
        Call findMinMax()
        Call findTotMinMax()
        Call findTotalElement()

        ' Order matters: findMean uses dSum, findSumSqDev and findCentralMomentum use dMean, the
        ' variances use dSum and dSqSum, each SD uses its variance, findSE uses dSampleSD, and
        ' skewness and kurtosis use the central moments.
        For i As Integer = 1 To iGroupSu
            'for Gr.frmStatistics
            Call findSum(i)
            Call findSumSq(i)
            Call findMedian(i)
            Call findMean(i)
            Call findSumSqDev(i)
            Call findPopVar(i)
            Call findPopSD(i)
            Call findSampleVar(i)
            Call findSampleSD(i)
            Call findSE(i)
            Call findMode(i)
            Call findDataLength(i)
            Call findCentralMomentum(i)
            Call findSkewness(i)
            Call findKurtosis(i)
        Next i
    End Sub
    ''' <summary>
    ''' Same chain as initialJob, except that parentheses are left unchanged and checkTwoOrMore is
    ''' not called, so one-value groups pass. With one value the sample variance is 0/0, which gives
    ''' NaN. Skewness and kurtosis stay at zero because the second moment is zero.
    ''' </summary>
    Sub initialJobWithSingleElement()
        'for all flags
        Dim sTempCode As String = ""

        'to transfer data to sCodeOri
        sCodeOri = frmCode.richText.Text
        sCode = ""

        'to find how many data on the first line.
        Call howManyDataInFirstLine()

        'to eliminate control characters
        Call fillWhiteSpace(sCodeOri)
        Call treatNegative()
        Call treatNegative2()

        'to check whether data are OK
        isLegalData = checkData()
        If isLegalData = False Then
            Exit Sub
        End If
        Call makeMiddleParen()
        Call chooseOnlyInside()
        Call deleteTwoBrackets()
        'to find the number of groups and set the size of arrays
        isLegalData2 = True
        Call howManyGroup()
        If isLegalData2 = False Then
            Exit Sub
        End If

        'for each group, to find the number of data and put their address
        Call howManyElement()
        'to read the names of groups
        Call readGroupName2()

        Call findMaxNum()
        Call readData()
        Call makeClone()
        Call sortData()
        Call findMinMax()
        Call findTotMinMax()
        Call findTotalElement()

        For i As Integer = 1 To iGroupSu
            'for Gr.frmStatistics
            Call findSum(i)
            Call findSumSq(i)
            Call findMedian(i)
            Call findMean(i)
            Call findSumSqDev(i)
            Call findPopVar(i)
            Call findPopSD(i)
            Call findSampleVar(i)
            Call findSampleSD(i)
            Call findSE(i)
            Call findMode(i)
            Call findDataLength(i)
            Call findCentralMomentum(i)
            Call findSkewness(i)
            Call findKurtosis(i)

        Next i
    End Sub
    ''' <summary>
    ''' Leaves sCodeOri filled and sCode empty, the state initialJobAfterReading expects, since that
    ''' Sub neither reads the text box nor clears sCode.
    ''' </summary>
    Sub readCodeOnly()
        sCodeOri = frmCode.richText.Text
        'For flags per group read from txt, xls
        sCode = ""
    End Sub
    ''' <summary>
    ''' Skillings-Mack and Durbin data write a missing value as a dot standing alone inside the
    ''' braces, e.g. "{ 3.1 . 4.4 }". Each such dot in sCodeOri becomes dMissingValue, a whole
    ''' number below every value the initialJob before it read, so initialJobAfterReading keeps
    ''' the cell and missing cells sort ahead of the observed ones in each block. The dialogs
    ''' take dData &lt; dMissingValue + 0.5 as a missing cell.
    ''' </summary>
    Sub handleMissingValuesInSMtest()
        Dim sTemp As String = "", sChar As String
        Dim lIndex As Long, lParen As Long = 0

        ' Int floors, so the marker is a whole number below dTotMin: dTotMin 2.5 gives 1, and
        ' dTotMin -0.5 gives -2.
        dMissingValue = Int(dTotMin) - 1
        ' lParen tracks brace depth, so points outside any group are left alone.
        For lIndex = 1 To Len(sCodeOri)
            sChar = Mid(sCodeOri, lIndex, 1)
            If sChar = "{" Then
                lParen += 1
            ElseIf sChar = "}" Then
                lParen -= 1
            ElseIf sChar = "." And lParen > 0 Then
                ' Inside braces lIndex is at least 2, and Mid returns "" past the end.
                If Not IsNumeric(Mid(sCodeOri, lIndex - 1, 1)) And Not IsNumeric(Mid(sCodeOri, lIndex + 1, 1)) Then
                    ' A point with no digit on either side is taken as a missing cell. Points
                    ' inside numbers such as 3.1 or .5 have a digit neighbour and are copied
                    ' unchanged. The added spaces keep the marker apart from the characters around
                    ' it.
                    sChar = " " & CStr(dMissingValue) & " "
                End If
            End If
            sTemp &= sChar
        Next
        ' The parsing steps all start from sCodeOri, so they see the markers as ordinary numbers.
        sCodeOri = sTemp
    End Sub
    ''' <summary>
    ''' Parses sCodeOri as it stands, without reading frmCode or clearing sCode. readGroupName2 is
    ''' not called, so sGroupName keeps whatever it held before.
    ''' </summary>
    Sub initialJobAfterReading()

        'for all flags
        Dim sTempCode As String = ""

        'executed if you read from a .txt, .xls file
        'to find how many data on the first line.
        Call howManyDataInFirstLine()

        'to eliminate control characters
        Call fillWhiteSpace(sCodeOri)
        Call treatNegative()
        Call treatNegative2()

        'to check whether data are OK
        isLegalData = checkData()
        If isLegalData = False Then
            Exit Sub
        End If
        Call makeMiddleParen()
        Call chooseOnlyInside()
        Call deleteTwoBrackets()
        'to find the number of groups and set the size of arrays
        isLegalData2 = True
        Call howManyGroup()
        If isLegalData2 = False Then
            Exit Sub
        End If

        'for each group, to find the number of data and put their address
        Call howManyElement()
        '... and check whether the number of elements are 2 or more
        isLegalData = checkTwoOrMore()
        If isLegalData = False Then
            Exit Sub
        End If

        Call findMaxNum()
        Call readData()
        Call makeClone()
        Call sortData()
        Call findMinMax()
        Call findTotMinMax()
        Call findTotalElement()

        For i As Integer = 1 To iGroupSu
            'for Gr.frmStatistics
            Call findSum(i)
            Call findSumSq(i)
            Call findMedian(i)
            Call findMean(i)
            Call findSumSqDev(i)
            Call findPopVar(i)
            Call findPopSD(i)
            Call findSampleVar(i)
            Call findSampleSD(i)
            Call findSE(i)
            Call findMode(i)
            Call findDataLength(i)
            Call findCentralMomentum(i)
            Call findSkewness(i)
            Call findKurtosis(i)

        Next i
    End Sub
    ''' <summary>
    ''' Counts the numbers on the first data line into iSubGroup. From the first '{' it skips to the
    ''' first digit and cuts at the first line feed. It then removes points and commas so that 1.5
    ''' or 1,5 count once, and counts each digit followed by a non-digit. For example, '{1.5 2 30'
    ''' becomes '15 2 30', which counts as 3.
    ''' </summary>
    Private Sub howManyDataInFirstLine()
        ' With no '{', InStr gives 0 and Mid raises an error for a start of 0. The handler then
        ' leaves iSubGroup as it was.
        On Error GoTo ErrHandler
        Dim i As Integer = 1, iDataFound As Integer = 0, iLength As Integer, iTemp As Integer
        Dim sTemp As String
        iTemp = Len(sCodeOri)
        iLength = InStr(sCodeOri, "{")
        ' A length of iTemp - iLength stops one character before the end of the text.
        sTemp = Mid(sCodeOri, iLength, iTemp - iLength)
        Do While Not IsNumeric(Mid(sTemp, i, 1))
            i += 1
            If i > Len(sTemp) Then
                Exit Do
            End If
        Loop
        iLength = Len(sTemp)
        ' The appended vbCrLf ensures that a line feed exists even for one-line data. IndexOf is
        ' zero-based, so taking that many characters keeps everything before the line feed.
        sTemp = Mid(sTemp, i, iLength) & vbCrLf
        iLength = sTemp.IndexOf(vbLf)
        sTemp = Mid(sTemp, 1, iLength)
        sTemp = Replace(sTemp, ".", "")
        sTemp = Replace(sTemp, ",", "")
        ' The padding makes the last number end before a non-digit, so the loop to iLength - 1
        ' still counts it.
        sTemp = " " & sTemp & " "
        iLength = Len(sTemp)
        For i = 1 To iLength - 1
            If IsNumeric(Mid(sTemp, i, 1)) Then
                If IsNumeric(Mid(sTemp, i + 1, 1)) = False Then
                    iDataFound = iDataFound + 1
                End If
            End If
        Next i
        iSubGroup = iDataFound
        Exit Sub
ErrHandler:
    End Sub
    ''' <summary>
    ''' The parameter shadows the module's sCodeOri. Each input character adds exactly one character
    ''' to sCode. With isDecimalComma set, points become separators and commas become decimal
    ''' points, so '1,5' is later read as 1.5.
    ''' </summary>
    Private Sub fillWhiteSpace(ByVal sCodeOri As String)
        'paste valid parts of sCodeOri to sCode
        Dim sTemp As String = ""
        Dim lIndex As Long
        Dim lLen As Long
        Dim s As String = ""
        lLen = Len(sCodeOri)
        If isDecimalComma = True Then
            s = Replace(sCodeOri, ".", " ")
            s = Replace(s, ",", ".")
        Else
            s = sCodeOri
        End If
        For lIndex = 1 To lLen
            sTemp = Mid(s, lIndex, 1)

            ' Letters, tabs, line breaks and brackets all become spaces, which makes them number
            ' separators.
            If (IsNumeric(sTemp) Or sTemp = "-" Or sTemp = "." Or sTemp = "{" Or sTemp = "}") Then
                sCode = sCode & sTemp
            Else
                sCode = sCode & " "
            End If
        Next
    End Sub
    ''' <summary>
    ''' Blanks a minus sign whose next character is a point followed by a non-digit, such as '-. '
    ''' or '-.}', so that it cannot start a number. Other minus signs are left for treatNegative2.
    ''' </summary>
    Private Sub treatNegative()
        Dim sStr As String = sCode
        Dim sNextChar As String = ""
        Dim sNext2Char As String = ""
        sCode = ""
        Dim lLen As Long
        ' The loop runs two characters past the end. Mid returns an empty string there, so nothing
        ' is added.
        lLen = Len(sStr & "  ")
        Dim sTemp As String = ""
        Dim lIndex As Long
        For lIndex = 1 To lLen
            sTemp = Mid(sStr, lIndex, 1)
            If sTemp = "-" Then
                sNextChar = Mid(sStr, lIndex + 1, 1)
                If Not (IsNumeric(sNextChar)) Then
                    If sNextChar = "." Then
                        sNext2Char = Mid(sStr, lIndex + 2, 1)
                        If Not (IsNumeric(sNext2Char)) Then
                            sTemp = " "
                        End If
                    End If
                End If
            End If
            sCode = sCode & sTemp
        Next
    End Sub
    ''' <summary>
    ''' Blanks points not followed by a digit, puts a space before each minus sign, drops minus
    ''' signs followed by a space, and collapses runs of spaces. For example, '5-2 - 3' becomes '5
    ''' -2  - 3', then '5 -2   3', then '5 -2 3'.
    ''' </summary>
    Private Sub treatNegative2()
        Dim sStr As String = sCode
        Dim sTemp As String = ""
        sCode = ""
        Dim lLen As Long
        lLen = Len(sStr)
        Dim lIndex As Long
        ' The last character has no next character to test, so it is skipped here and appended
        ' unchanged after the loop.
        For lIndex = 1 To lLen - 1
            sTemp = Mid(sStr, lIndex, 1)
            If sTemp = "." And (Not IsNumeric(Mid(sStr, lIndex + 1, 1))) Then
                sCode = sCode & " "
            Else
                sCode = sCode & sTemp
            End If
        Next
        sCode = sCode & Right(sStr, 1)
        sCode = Replace(sCode, "-", " -")
        sCode = Replace(sCode, "- ", " ")
        While InStr(sCode, "  ") <> 0
            sCode = Replace(sCode, "  ", " ")
        End While

    End Sub
    ''' <summary>
    ''' Checks that braces are present and equal in number, that at least two non-space characters
    ''' remain, and that only digits, spaces, points and minus signs appear inside braces. The first
    ''' three checks add a message to sDocu. A runtime error also counts as a failure.
    ''' </summary>
    Function checkData() As Boolean
        On Error GoTo ErrHandler
        Dim sStr As String = ""
        Dim lLen As Long
        Dim bDoesPass As Boolean = True
        'check if left parens are equal to right parens.
        If Len(sCode) - Len(Replace(sCode, "{", "")) <> Len(sCode) - Len(Replace(sCode, "}", "")) Then
            bDoesPass = False
            sStr = sStr & "Different number of { and }" &
                   vbCrLf & vbCrLf
        End If
        'if there are no parens.
        If Len(sCode) - Len(Replace(sCode, "{", "")) = 0 _
                Or Len(sCode) - Len(Replace(sCode, "}", "")) = 0 Then
            bDoesPass = False
            sStr = sStr & "Data should be enclosed by { and }" & vbCrLf & vbCrLf
        End If

        ' This changes sCode for all later steps, so an empty group '{ }' is dropped rather than
        ' counted.
        sCode = sCode.Replace("{ }", "")

        'if there are no data.
        If Len(Replace(sCode, " ", "")) < 2 Then
            bDoesPass = False
            sStr = sStr & "There are no data!" & vbCrLf & vbCrLf
        End If

        Dim sTemp As String = ""
        Dim lParen As Long = 0
        Dim lIndex As Long
        lLen = Len(sCode)
        ' lParen counts depth, so characters between groups are not tested.
        For lIndex = 1 To lLen
            sTemp = Mid(sCode, lIndex, 1)
            If sTemp = "{" Then
                lParen = lParen + 1
            ElseIf sTemp = "}" Then
                lParen = lParen - 1
            ElseIf lParen > 0 Then
                If Not (IsNumeric(sTemp) Or sTemp = " " Or sTemp = "." Or sTemp = "-") Then
                    bDoesPass = False
                End If
            End If
        Next
        sDocu = sDocu & sStr
        checkData = bDoesPass
        Exit Function
ErrHandler:
        checkData = False
    End Function
    ''' <summary>
    ''' Adds a leading zero to .5 and -.5 and drops a point that ends a number. For example, ' -.5
    ''' 3.}' becomes ' -0.5 3}'.
    ''' </summary>
    Private Sub makeMiddleParen()
        sCode = Replace(sCode, " .", " 0.")
        sCode = Replace(sCode, " -.", " -0.")
        sCode = Replace(sCode, "{.", "{0.")
        sCode = Replace(sCode, ". ", " ")
        sCode = Replace(sCode, ".}", "}")
    End Sub
    ''' <summary>
    ''' Keeps only the text from a '{' through the '}' that closes it. Depth rises before the test
    ''' and falls after it, so both braces are kept and anything between groups is dropped. For
    ''' example, '  {1 2} 9 {3}' becomes '{1 2}{3}'.
    ''' </summary>
    Private Sub chooseOnlyInside()
        Dim sStr As String = ""
        Dim sTemp As String = ""
        Dim lIndex, lParen As Long
        lParen = 0
        sStr = sCode
        Dim lLen As Long
        lLen = Len(sStr)
        sCode = ""
        For lIndex = 1 To lLen
            sTemp = Mid(sStr, lIndex, 1)
            If sTemp = "{" Then
                lParen = lParen + 1
            End If
            If lParen > 0 Then
                sCode = sCode & sTemp
            End If
            If sTemp = "}" Then
                lParen = lParen - 1
            End If
        Next
    End Sub
    ''' <summary>
    ''' Removes spaces next to braces and merges doubled braces, setting isNested when '{{'
    ''' occurred. For example, '{{1 2} {3 4}}' becomes '{1 2}{3 4}'. Each loop repeats because one
    ''' Replace pass can leave a new pair behind: '{{{' becomes '{{'.
    ''' </summary>
    Private Sub deleteTwoBrackets()

        isNested = False
        Do While InStr(sCode, " {") <> 0
            sCode = Replace(sCode, " {", "{")
        Loop
        Do While InStr(sCode, "{ ") <> 0
            sCode = Replace(sCode, "{ ", "{")
        Loop
        Do While InStr(sCode, " }") <> 0
            sCode = Replace(sCode, " }", "}")
        Loop
        Do While InStr(sCode, "} ") <> 0
            sCode = Replace(sCode, "} ", "}")
        Loop
        Do While InStr(sCode, "{{") <> 0
            isNested = True
            sCode = Replace(sCode, "{{", "{")
        Loop
        Do While InStr(sCode, "}}") <> 0
            sCode = Replace(sCode, "}}", "}")
        Loop
    End Sub
    ''' <summary>
    ''' Sets iGroupSu to the number of '{' and sizes the per-group arrays for groups 1 to iGroupSu.
    ''' ReDim without Preserve also clears any earlier results. lParenPos holds each group's opening
    ''' and closing positions in columns 1 and 2, dQuartile holds Q1 to Q3 in columns 1 to 3, and
    ''' dMode uses column 0 for its count.
    ''' </summary>
    Private Sub howManyGroup()
        '''connecting with frmStatistics.vb or frmErrorBar.vb
        'here sCode(and sCodeOri) is completely controlled for two-brackets computation.
        'for each group, to find the number of data and put their address
        'sCodeOri has lost comas and tabs.
        Dim iLeft As Integer, iRight As Integer
        iLeft = Len(sCode) - Len(Replace(sCode, "{", ""))
        iRight = Len(sCode) - Len(Replace(sCode, "}", ""))
        If iLeft = iRight Then
            iGroupSu = iLeft
            ReDim iElement(iGroupSu)
            ReDim iElement(iGroupSu)
            ReDim lParenPos(iGroupSu, 2)

            'Arrays for flags per group:
            ReDim dSum(iGroupSu)
            ReDim dSqSum(iGroupSu)
            ReDim dSumSqDev(iGroupSu)
            ReDim dMin(iGroupSu)
            ReDim dMax(iGroupSu)
            ReDim dQuartile(iGroupSu, 3)
            ReDim dMean(iGroupSu)
            ReDim dPopVar(iGroupSu)
            ReDim dPopSD(iGroupSu)
            ReDim dSampleVar(iGroupSu)
            ReDim dSampleSD(iGroupSu)
            ReDim dSE(iGroupSu)
            ReDim dMode(iGroupSu, 100)
            ReDim iLen(iGroupSu)
            ReDim dCentraMomentum2(iGroupSu)
            ReDim dCentraMomentum3(iGroupSu)
            ReDim dCentraMomentum4(iGroupSu)
            ReDim dSkewness(iGroupSu)
            ReDim dSkewSample(iGroupSu)
            ReDim dKurtosis(iGroupSu)
            ReDim dKurtoSample(iGroupSu)

        Else
            ' Unequal counts clear both flags. The caller stops on isLegalData2.
            MsgBox("The number of { and } must be equal.")
            isLegalData = False
            isLegalData2 = False
        End If
    End Sub

    ''' <summary>
    ''' There is no nesting after deleteTwoBrackets, so the g-th '{' pairs with the g-th '}'.
    ''' </summary>
    Private Sub howManyElement()
        'View all letters from the first to the last in sCode.
        Dim i As Integer
        For i = 1 To iGroupSu
            iElement(i) = 0
        Next
        Dim lLen As Long, lRightCount As Long, lLeftCount As Long
        Dim lTemp As Long
        lLen = Len(sCode)
        For i = 1 To lLen
            If Mid(sCode, i, 1) = "{" Then
                lLeftCount = lLeftCount + 1
                lParenPos(lLeftCount, 1) = i
            End If
            If Mid(sCode, i, 1) = "}" Then
                lRightCount = lRightCount + 1
                lParenPos(lRightCount, 2) = i
            End If
        Next
        '.....to find the end of a number from the first point to the last one.
        For i = 1 To iGroupSu
            For lTemp = lParenPos(i, 1) To lParenPos(i, 2) - 1
                ' A number is counted wherever a non-digit is followed by a digit. A point before
                ' a digit is such a change too, so it is subtracted again. For example, '{1.5 -2}'
                ' gives '{1' +1, '.5' +1 -1, '-2' +1, for a total of 2.
                If (Not IsNumeric(Mid(sCode, lTemp, 1))) And IsNumeric(Mid(sCode, lTemp + 1, 1)) Then
                    iElement(i) = iElement(i) + 1
                End If
                If Mid(sCode, lTemp, 1) = "." And IsNumeric(Mid(sCode, lTemp + 1, 1)) Then
                    iElement(i) = iElement(i) - 1
                End If
            Next
        Next
        'for ShapiroTest iLess will be used in frmShapiroTest.
        iLess = iElement(1)

    End Sub

    ''' <summary>
    ''' Fails at the first group with fewer than two numbers and adds only one message, however many
    ''' groups are short.
    ''' </summary>
    Public Function checkTwoOrMore() As Boolean
        Dim bDoesPass As Boolean = True
        Dim i As Integer
        For i = 1 To iGroupSu
            If iElement(i) < 2 Then
                bDoesPass = False
                sDocu = sDocu & "At least two elements in each group are required!" & vbCrLf
                sDocu = sDocu & vbCrLf
                Exit For
            End If
        Next
        checkTwoOrMore = bDoesPass
    End Function


    ''' <summary>
    ''' Every group gets as many columns as the largest group. Shorter groups keep zeros past their
    ''' own count, so later loops stop at iElement(i).
    ''' </summary>
    Private Sub findMaxNum()
        iMaxElementNumber = iElement(1)
        Dim i As Integer
        For i = 1 To iGroupSu
            If iElement(i) > iMaxElementNumber Then
                iMaxElementNumber = iElement(i)
            End If
        Next

        ReDim dData(iGroupSu, iMaxElementNumber)
        ReDim dDataSorted(iGroupSu, iMaxElementNumber)
        ReDim sRank(iGroupSu, iMaxElementNumber)
    End Sub
    ''' <summary>
    ''' A number starts at a digit or '-' and ends at the next space or '}', and Val converts it.
    ''' Val always reads '.' as the decimal point. bInside and b always hold opposite values and
    ''' carry over between groups, but each group ends with '}', which closes any open number.
    ''' </summary>
    Private Sub readData()
        ' On an error the remaining values stay zero, and no message is given.
        On Error GoTo ErrHandler
        Dim bInside As Boolean = False, b As Boolean = True
        Dim lPos As Long, lstart As Long, lStop As Long
        Dim lPosCount As Long
        For lVal As Integer = 1 To iGroupSu    'group number
            lPosCount = 0
            For lPos = lParenPos(lVal, 1) To lParenPos(lVal, 2)
                If bInside = False And b = True And _
                        (IsNumeric(Mid(sCode, lPos, 1)) Or Mid(sCode, lPos, 1) = "-") Then
                    lstart = lPos
                    bInside = True
                    b = False
                End If
                If bInside = True And b = False _
                        And (Mid(sCode, lPos, 1) = " " Or Mid(sCode, lPos, 1) = "}") Then
                    Dim lLenTemp As Long = lPos - 1
                    lPosCount = lPosCount + 1
                    ' lLenTemp is the position of the number's last character. For example, '{12
                    ' -3}' gives 12, then -3.
                    dData(lVal, lPosCount) = Val(Mid(sCode, lstart, lLenTemp - lstart + 1))
                    bInside = False
                    b = True
                End If
            Next
        Next
        Exit Sub
ErrHandler:
    End Sub


    Private Sub makeClone()
        For i As Integer = 1 To iGroupSu
            For j As Integer = 1 To iElement(i)
                dDataSorted(i, j) = dData(i, j)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Exchange sort, ascending, over each group's first iElement(i) columns of dDataSorted. dData
    ''' keeps the input order.
    ''' </summary>
    Private Sub sortData()
        Dim sngTemp As Double
        For i As Integer = 1 To iGroupSu
            For j As Integer = 1 To iElement(i) - 1
                For k As Integer = j + 1 To iElement(i)
                    If dDataSorted(i, j) > dDataSorted(i, k) Then
                        sngTemp = dDataSorted(i, j)
                        dDataSorted(i, j) = dDataSorted(i, k)
                        dDataSorted(i, k) = sngTemp
                    End If
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Starts from the first value, so a one-value group still gets equal min and max.
    ''' </summary>
    Private Sub findMinMax()
        Dim sMin, sMax As Double
        For i As Integer = 1 To iGroupSu
            sMin = dData(i, 1)
            sMax = dData(i, 1)
            For j As Integer = 1 To iElement(i)
                If dData(i, j) < sMin Then
                    sMin = dData(i, j)
                End If
                If dData(i, j) > sMax Then
                    sMax = dData(i, j)
                End If
            Next
            dMin(i) = sMin
            dMax(i) = sMax
        Next
    End Sub

    ''' <summary>
    ''' Also sets the print widths. iIntLength is the number of characters in dTotMax rounded to a
    ''' whole number, minus sign included, and iTotLength adds iDeci plus 5. For example, 123.7
    ''' rounds to 124, so iIntLength is 3 and iTotLength is iDeci + 8.
    ''' </summary>
    Private Sub findTotMinMax()
        Dim lIntLength As Long
        dTotMin = dMin(1)
        dTotMax = dMax(1)
        For i As Integer = 1 To iGroupSu
            If dMin(i) < dTotMin Then
                dTotMin = dMin(i)
            End If
            If dMax(i) > dTotMax Then
                dTotMax = dMax(i)
            End If
        Next
        Try
            lIntLength = Convert.ToInt64(dTotMax)
            iIntLength = Len(lIntLength.ToString())
            iTotLength = iIntLength + iDeci + 5
        Catch ex As Exception
            ' Convert.ToInt64 throws for NaN or values outside the Int64 range, so fixed widths
            ' are used instead.
            iIntLength = 8
            iTotLength = 12
        End Try
    End Sub
    Private Sub findTotalElement()
        iTotalElement = 0
        For i As Integer = 1 To iGroupSu
            iTotalElement = iTotalElement + iElement(i)
        Next
    End Sub

    Private Sub findSum(ByVal i As Integer)
        dSum(i) = 0
        For j As Integer = 1 To iElement(i)
            dSum(i) = dSum(i) + dData(i, j)
        Next
    End Sub
    Private Sub findSumSq(ByVal i As Integer)
        dSqSum(i) = 0
        For j As Long = 1 To iElement(i)
            ' This sum of squares feeds the shortcut formulas in findPopVar and findSampleVar.
            dSqSum(i) = dSqSum(i) + dData(i, j) ^ 2
        Next
    End Sub

    ''' <summary>
    ''' Sorts a private copy and computes the quartile positions from the count n. Q2 is at (n+1)/2.
    ''' For odd n, Q1 is at (n+3)/4 and Q3 at (3n+1)/4; for even n they are at (n+2)/4 and (3n+2)/4.
    ''' Each position is whole or ends in .5; for example, n = 6 gives 2, 3.5 and 5.
    ''' </summary>
    Private Sub findMedian(ByVal i As Integer)
        Dim j As Long, k As Long, l As Long
        Dim sSort(iElement(i)) As Double
        '.....to make a clone
        For j = 1 To iElement(i)
            sSort(j) = dData(i, j)
        Next
        '.....to sort in the order of each group
        Dim dForSwap As Double
        For j = 1 To iElement(i) - 1
            For k = j + 1 To iElement(i)
                If sSort(j) > sSort(k) Then
                    dForSwap = sSort(j)
                    sSort(j) = sSort(k)
                    sSort(k) = dForSwap
                End If
            Next
        Next
        '.....to calculate Q2.
        l = iElement(i)
        Dim sngT As Single
        sngT = (l + 1) / 2
        Call findQ(i, 2, sngT, sSort)
        '.....to calculate Q1 & Q3.
        If l Mod 2 = 1 Then
            '.....for odd number of data.
            sngT = (l + 3) / 4
            Call findQ(i, 1, sngT, sSort)
            sngT = (3 * l + 1) / 4
            Call findQ(i, 3, sngT, sSort)
        Else
            '.....for even number of data.
            sngT = (l + 2) / 4
            Call findQ(i, 1, sngT, sSort)
            sngT = (3 * l + 2) / 4
            Call findQ(i, 3, sngT, sSort)
        End If
    End Sub
    ''' <summary>
    ''' sngT is a 1-based position in the sorted values. A whole position picks that value; a .5
    ''' position averages the value at its floor with the next one.
    ''' </summary>
    Private Sub findQ(ByVal i As Integer, ByVal j As Integer, ByVal sngT As Single, ByVal sngSort() As Double)
        ' An index outside the array, as with an empty group, goes to the handler, which adds a
        ' message and leaves dQuartile unchanged.
        On Error GoTo ErrHandler
        If sngT - Int(sngT) = 0 Then
            dQuartile(i, j) = sngSort(Int(sngT))
        Else
            dQuartile(i, j) = (sngSort(Int(sngT)) + sngSort(Int(sngT) + 1)) / 2
        End If
        Exit Sub
ErrHandler:
        sDocu = sDocu & "{ } may be used for the data set only. Please check your data set." & vbCrLf & vbCrLf
    End Sub


    Private Sub findMean(ByVal i As Integer)
        dMean(i) = dSum(i) / iElement(i)
    End Sub
    ''' <summary>
    ''' Two-pass sum of squared deviations around dMean, so findMean must run first.
    ''' </summary>
    Private Sub findSumSqDev(ByVal i As Integer)
        Dim sTemp As Double = 0
        For j As Long = 1 To iElement(i)
            sTemp = sTemp + (dData(i, j) - dMean(i)) ^ 2
        Next
        dSumSqDev(i) = sTemp
    End Sub
    Private Sub findPopVar(ByVal i As Integer)
        ' (Σx² − (Σx)²/n)/n. For example, {2,4,6} gives 56 − 144/3 = 8, so the population variance
        ' is 8/3 and the sample variance is 8/2 = 4.
        dPopVar(i) = (dSqSum(i) - dSum(i) ^ 2 / iElement(i)) / iElement(i)
    End Sub
    Private Sub findPopSD(ByVal i As Integer)
        dPopSD(i) = dPopVar(i) ^ (1 / 2)
    End Sub
    Private Sub findSampleVar(ByVal i As Integer)
        dSampleVar(i) = (dSqSum(i) - dSum(i) ^ 2 / iElement(i)) / (iElement(i) - 1)
    End Sub
    Private Sub findSampleSD(ByVal i As Integer)
        dSampleSD(i) = dSampleVar(i) ^ (1 / 2)
    End Sub
    Private Sub findSE(ByVal i As Integer)
        ' s/√n. For {2,4,6} this is 2/√3, about 1.155.
        dSE(i) = dSampleSD(i) / (iElement(i) ^ (1 / 2))
    End Sub
    ''' <summary>
    ''' Builds a table of distinct values and their counts in order of first appearance. It lists
    ''' every value whose count equals the highest in dMode(i, 1..) and stores how many in dMode(i,
    ''' 0). The threshold starts at 2, so {3,1,3,1,2} gives modes 3 and 1, and all-distinct data
    ''' give a count of 0.
    ''' </summary>
    Private Sub findMode(ByVal i As Integer)
        '0-row stores the numer of elements. i.e. d(0,0)=k in Mode(i,k).
        On Error GoTo ErrHandler
        Dim j, k As Integer, l As Long, m As Integer
        Dim dMos(iElement(i), 2) As Double
        Dim bDuplicate As Boolean = False
        dMos(1, 1) = dData(i, 1)
        dMos(1, 2) = 1
        m = 1
        For j = 2 To iElement(i)
            For k = 1 To m
                If dData(i, j) = dMos(k, 1) Then
                    dMos(k, 2) = dMos(k, 2) + 1
                    ' Tells the code after the inner loop whether the value matched an existing
                    ' row. It is reset for each value.
                    bDuplicate = True
                    Exit For
                End If
            Next
            If bDuplicate = False Then
                m = m + 1
                dMos(m, 1) = dData(i, j)
                dMos(m, 2) = 1
            End If
            bDuplicate = False
        Next
        l = 2
        For j = 1 To m
            If dMos(j, 2) > l Then
                l = dMos(j, 2)
            End If
        Next
        k = 1
        dMode(i, 0) = 0
        ' Rows beyond m have a count of 0, so they never match l, which is at least 2.
        For j = 1 To iElement(i)
            If dMos(j, 2) = l Then
                dMode(i, k) = dMos(j, 1)
                k = k + 1
                dMode(i, 0) = dMode(i, 0) + 1
            End If
        Next
        Exit Sub
ErrHandler:
        sDocu = sDocu & "{ } may be used for the data set only. Please check your data set." & vbCrLf & vbCrLf

    End Sub

    ''' <summary>
    ''' Takes the longest text form of a value in the group, at least 1. For example, CStr(-12.5)
    ''' has 5 characters.
    ''' </summary>
    Private Sub findDataLength(ByVal i As Integer)
        iLen(i) = 1
        For j As Integer = 1 To iElement(i)
            If Len(CStr(dData(i, j))) > iLen(i) Then
                iLen(i) = Len(CStr(dData(i, j)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Population central moments m2, m3 and m4, each a sum of powered deviations from dMean
    ''' divided by n.
    ''' </summary>
    Private Sub findCentralMomentum(ByVal i As Integer)
        '.....in order to calculate skewness and kurtosis.
        Dim d2 As Double = 0
        Dim d3 As Double = 0
        Dim d4 As Double = 0
        For j As Integer = 1 To iElement(i)
            d2 = d2 + (dData(i, j) - dMean(i)) ^ 2
            d3 = d3 + (dData(i, j) - dMean(i)) ^ 3
            d4 = d4 + (dData(i, j) - dMean(i)) ^ 4
        Next
        dCentraMomentum2(i) = d2 / iElement(i)
        dCentraMomentum3(i) = d3 / iElement(i)
        dCentraMomentum4(i) = d4 / iElement(i)
    End Sub
    Private Sub findSkewness(ByVal iGr As Integer)
        '.....n*Sum((x(i)-mean)^3)/Sum((x(i)-mean)^2)^1.5
        '......see 42 page of <Stat Lessons for the TI-92>
        Dim l As Integer = iElement(iGr)
        ' Skipped when all values are equal (m2 = 0). dSkewness is m3/m2^1.5, and dSkewSample
        ' multiplies it by √(n(n−1))/(n−2), which requires n above 2.
        If dCentraMomentum2(iGr) > 0 Then
            dSkewness(iGr) = dCentraMomentum3(iGr) / dCentraMomentum2(iGr) ^ 1.5
            dSkewSample(iGr) = Math.Sqrt(l * (l - 1)) / (l - 2) * dSkewness(iGr)
        End If
    End Sub
    Private Sub findKurtosis(ByVal iGr As Integer)
        '.....n*Sum((x(i)-mean)^4)/Sum((x(i)-mean)^2)^2-3
        '......see 42 page of <Stat Lessons for the TI-92>
        Dim l As Integer = iElement(iGr)
        If dCentraMomentum2(iGr) > 0 Then
            ' dKurtosis is m4/m2² with no 3 subtracted. dKurtoSample subtracts 3 inside its
            ' formula and requires n above 3. For example, b2 = 3 and n = 5 give 4/6·6 = 4.
            dKurtosis(iGr) = dCentraMomentum4(iGr) / dCentraMomentum2(iGr) ^ 2
            dKurtoSample(iGr) = ((l - 1) / ((l - 2) * (l - 3))) * ((l + 1) * (dKurtosis(iGr) - 3) + 6)
        End If
    End Sub
    ''' <summary>
    ''' Pairs the j-th '[' with the j-th ']' in sCodeOri, stopping once iGroupSu of each have been
    ''' found. An empty name or a runtime error falls back to Gr1, Gr2, … with bGroupName False.
    ''' </summary>
    Private Sub readGroupName()
        'For the case  {[Mango] 20 30 40}.
        On Error GoTo L1
        ReDim sGroupName(iGroupSu)
        ReDim sGroupShort(iGroupSu)

        Dim iTemp(iGroupSu, 2) As Integer
        Dim sStr As String = sCodeOri
        Dim lLen As Integer = Len(sStr)
        Dim j, k, m, n As Integer
        lLen = Len(sStr)
        j = 1
        k = 1
        Dim lIndex As Integer
        For lIndex = 1 To lLen
            If Mid(sStr, lIndex, 1) = "[" Then
                iTemp(j, 1) = lIndex
                j = j + 1
            End If
            If Mid(sStr, lIndex, 1) = "]" Then
                iTemp(k, 2) = lIndex
                k = k + 1
            End If
            If j > iGroupSu And k > iGroupSu Then
                Exit For
            End If
        Next
        For j = 1 To iGroupSu
            m = iTemp(j, 2) - iTemp(j, 1) - 1
            If m > 0 Then
                sGroupName(j) = Mid(sStr, iTemp(j, 1) + 1, m)
            Else
                GoTo L1
            End If
        Next
        bGroupName = True
        Exit Sub
L1:
        ReDim sGroupName(iGroupSu)
        For n = 1 To iGroupSu
            sGroupName(n) = "Gr" & n
        Next
        bGroupName = False
    End Sub

    ''' <summary>
    ''' Collects each '[...]' in order of appearance, brackets included. Names are numbered by the
    ''' order they are found, not by the group they sit in. More names than groups run past the end
    ''' of sGroupName and raise an error, which leads to the fallback.
    ''' </summary>
    Private Sub readGroupName2()
        ' for the case {[Mango] 20 30 40}.
        On Error GoTo L1
        ReDim sGroupName(iGroupSu)
        Dim lIndex1, lLen As Integer
        Dim sStr As String = sCodeOri
        lLen = Len(sStr)

        Dim bLeft, bRight As Boolean
        bLeft = False
        bRight = False
        Dim sNameTemp As String = ""
        Dim lCountName As Integer = 0
        For lIndex1 = 1 To lLen
            If Mid(sStr, lIndex1, 1) = "[" Then
                bLeft = True
                bRight = False
            ElseIf Mid(sStr, lIndex1, 1) = "]" Then
                bLeft = False
                bRight = True
            Else
            End If
            If bLeft = True Then
                sNameTemp = sNameTemp & Mid(sStr, lIndex1, 1)
                ' The Mid statement overwrites the character only in the local copy sStr.
                Mid(sStr, lIndex1, 1) = " "
            ElseIf bRight = True Then
                sNameTemp = sNameTemp & Mid(sStr, lIndex1, 1)
                Mid(sStr, lIndex1, 1) = " "
                lCountName = lCountName + 1
                sGroupName(lCountName) = sNameTemp
                bLeft = False
                bRight = False
                sNameTemp = ""
            Else
            End If
        Next lIndex1
        For lIndex1 = 1 To iGroupSu
            lCountName = Len(sGroupName(lIndex1))
            ' Strips the first and last characters, so '[Mango]' gives 'Mango'.
            sGroupName(lIndex1) = Mid(sGroupName(lIndex1), 2, lCountName - 2)
        Next
        Exit Sub
L1:
        ' The fallback clears bGroupName, while the success path leaves it unchanged.
        ReDim sGroupName(iGroupSu)
        Dim n As Integer
        For n = 1 To iGroupSu
            sGroupName(n) = "Gr" & n
        Next
        bGroupName = False
    End Sub
End Module
