''' <summary>
''' Parses the text in frmCode's rich text box into labeled numbers and computes descriptive
''' statistics for each cell of the data. FirstWork runs a fixed pipeline: the bracket layout sets
''' JaCa (the number of label levels), a count of the numbers sizes the arrays, and each {} group is
''' normalized. Labels and values are then split into the parallel arrays Ja1Na/Ja2Na/Ja3Na/JaDa,
''' distinct label lists and per-cell counts are built, and the values are copied into dData/dData2.
''' Module-level state passes results from step to step, and bGoodCode plus the sDocu message text
''' record failures, so the calls only work in this order. Sum, variance, standard deviation and
''' quartiles are then stored for each first- and second-level cell.
''' </summary>
Module modReadSetData
    Public Sub FirstWork()
        Call readCode()
        ' Each later step runs only while bGoodCode is still True, because each one reads arrays
        ' or counts that the step before it filled in.
        bGoodCode = countSymbol()
        If bGoodCode = True Then bGoodCode = countNumbers()
        If bGoodCode = True Then Call decideArraySize()
        If bGoodCode = True Then Call arrangeNumbers()
        If bGoodCode = True Then Call addFakeGroupName()
        If bGoodCode = True Then Call readNameData()
        If bGoodCode = True Then Call setGroupName()
        If bGoodCode = True Then Call setGroup2Name()
        If bGoodCode = True Then Call setGroup3Name()
        If bGoodCode = True Then Call setElementSize()
        If bGoodCode = True Then Call copyData()
        Call setArraySize()
        Call sortDataInSpot()

        ' For one-level data setGroup2Name leaves Ja2Su at 0, so the inner loop body never runs
        ' and only two-level or three-level data gets statistics here.
        Dim i, j As Integer
        For i = 1 To Ja1Su
            For j = 1 To Ja2Su
                ' sortDataInSpot has to run first, because findQuartiles reads the ascending copy
                ' in dData2Sort.
                Call findSumMeanEtc(i, j)
                Call findQuartiles(i, j)
            Next j
        Next i


    End Sub


    Private Sub readCode()
        ' The untouched text is kept in sCodeOri because arrangeNumbers later resets sCode from
        ' it.
        sCodeOri = frmCode.richText.Text
        sCode = sCodeOri
    End Sub

    ''' <summary>
    ''' Checks the bracket shape and sets JaCa to the number of label levels in front of each {}
    ''' group. It returns False and appends a message to sDocu when the shape is unusable.
    ''' </summary>
    Public Function countSymbol() As Boolean
        countSymbol = True
        Dim sT As String

        Dim i As Integer
        Dim iLength As Integer
        iLength = Len(sCode)

        Dim sA, sBig, sSmall, sB, sC As String
        sA = ""
        sBig = ""
        ' Keeps only bracket characters, in order. For example, "[A][x]{1 2}[A][y]{3}" gives
        ' "[][]{}[][]{}".
        For i = 1 To iLength
            sA = Mid(sCode, i, 1)
            If sA = "[" Or sA = "]" Or sA = "{" Or sA = "}" Then sBig = sBig & sA
        Next i

        ' A string with fewer than two bracket characters cannot hold even one {} pair.
        If Len(sBig) < 2 Then
            countSymbol = False
            sDocu = sDocu & "Data must be enclosed by { and }." & vbNewLine
        Else
            ' Whole-pattern removal decides the layout, trying three levels first. "[][]{}[][]{}"
            ' is left unchanged by the "[][][]{}" pattern but is emptied by "[][]{}", so JaCa is
            ' 2. A mixed string such as "[][]{}[]{}" empties under none of the patterns and is
            ' rejected.
            sB = Replace(sBig, "[][][]{}", "")
            sC = Replace(sBig, "[][]{}", "")
            sT = Replace(sBig, "[]{}", "")
            sSmall = Replace(sBig, "{}", "")
            If Len(sB) = 0 Then
                JaCa = 3
            ElseIf Len(sC) = 0 Then
                JaCa = 2
            ElseIf Len(sT) = 0 Then
                JaCa = 1
            ElseIf Len(sSmall) = 0 Then
                JaCa = 0
            Else
                countSymbol = False
                sDocu = sDocu & "Please check the usage of [] and {}" & vbNewLine
            End If

        End If

    End Function

    ''' <summary>
    ''' Sets iTotalElement to the number of values across all {} groups by applying the same
    ''' character filter that doArrange uses. It always returns True.
    ''' </summary>
    Public Function countNumbers() As Boolean
        countNumbers = True
        iTotalElement = 0
        Dim sA, sB, sD As String
        Dim bInBrace, bJustSpace As Boolean
        Dim i, iLength As Integer

        sB = ""
        iLength = Len(sCode)
        Dim sTmp As String

        If isDecimalComma = True Then sTmp = "," Else sTmp = "."

        sD = Mid(sCode, 1, 1)
        ' The loop below starts at the second character, so the brace state for the first
        ' character is set here.
        If sD = "{" Then bInBrace = True Else bInBrace = False
        bJustSpace = False

        For i = 2 To iLength
            sD = Mid(sCode, i, 1)
            If bInBrace = True Then
                ' Inside braces, only digits, minus signs and the active decimal separator are
                ' kept. Any run of other characters becomes a single space.
                If IsNumeric(sD) = True Or sD = "-" Or sD = sTmp Then
                    sB = sB & sD
                    bJustSpace = False
                Else
                    If bJustSpace = False Then
                        sB = sB & " "
                        bJustSpace = True
                    End If
                End If
            End If

            ' The flags are updated after the character has been handled, so a closing brace is
            ' itself turned into a separator. For example, "{1 2.5}{3}" collects "1 2.5 3 ".
            If sD = "{" Then bInBrace = True
            If sD = "}" Then bInBrace = False
        Next i

        sB = Replace(sB, "}", " ")
        If isDecimalComma = True Then
            ' some computer has decimal point only, but need decimal comma in Taiwan
            sB = Replace(sB, " ,", " 0,")
        Else
            ' A value that begins with the separator gets a leading zero, so " .5" becomes " 0.5".
            sB = Replace(sB, " .", " 0.")
        End If
        sB = Trim(sB)

        Dim sC As String
        sC = Replace(sB, " ", "")
        ' The count equals the number of spaces plus one. For example, "1 2.5 3" has two spaces,
        ' which gives 3 elements.
        iTotalElement = Len(sB) - Len(sC) + 1
    End Function

    Private Sub decideArraySize()

        ' These arrays are used from index 1 to iTotalElement, and slot 0 stays empty.
        ReDim Ja1Na(iTotalElement)
        ReDim Ja2Na(iTotalElement)
        ReDim Ja3Na(iTotalElement)
        ReDim JaDa(iTotalElement)
    End Sub

    ''' <summary>
    ''' Rebuilds sCoreCode from the original text. Bracket labels are kept with their brackets, each
    ''' {} group is replaced by its doArrange form, and text outside both kinds of bracket is
    ''' dropped.
    ''' </summary>
    Private Sub arrangeNumbers()

        sCoreCode = ""
        sCode = sCodeOri

        Dim sA As String
        sA = ""

        Dim i, iLength As Integer
        Dim sB As String
        sB = ""

        iLength = Len(sCode)
        Dim bIn1, bIn2 As Boolean
        bIn1 = False
        bIn2 = False

        For i = 1 To iLength
            sA = Mid(sCode, i, 1)
            ' Because "[" sets bIn1 before the append below, the opening bracket is kept. The
            ' closing bracket has to be appended explicitly after bIn1 is cleared.
            If sA = "[" Then bIn1 = True
            If sA = "]" Then bIn1 = False : sCoreCode = sCoreCode & sA
            If bIn1 = True Then sCoreCode = sCoreCode & sA

            If sA = "{" Then bIn2 = True
            ' The whole group, closing brace included, is passed to doArrange, and the buffer is
            ' cleared for the next group.
            If sA = "}" Then bIn2 = False : sB = sB & sA : sCoreCode = sCoreCode & doArrange(sB) : sB = ""
            If bIn2 = True Then sB = sB & sA
        Next i

    End Sub

    ''' <summary>
    ''' Normalizes one "{...}" group to single-space-separated values with a trailing " }". For
    ''' example, "{1, .5 x}" with a decimal point becomes "{1 0.5 }". readNameData depends on that
    ''' trailing space to store the last value.
    ''' </summary>
    Public Function doArrange(ByVal sT As String) As String
        doArrange = ""

        Dim sA As String
        sA = sT

        Dim i, iLength As Integer
        Dim bInBrace, bJustSpace As Boolean
        Dim sB, sC As String

        sC = ""

        iLength = Len(sA)
        Dim sTmp As String

        If isDecimalComma = True Then sTmp = "," Else sTmp = "."

        sC = Mid(sA, 1, 1)
        If sC = "{" Then bInBrace = True Else bInBrace = False
        bJustSpace = False

        For i = 2 To iLength
            sC = Mid(sA, i, 1)
            If bInBrace = True Then
                If IsNumeric(sC) = True Or sC = "-" Or sC = sTmp Then
                    doArrange = doArrange & sC
                    bJustSpace = False
                Else
                    If bJustSpace = False Then
                        doArrange = doArrange & " "
                        bJustSpace = True
                    End If
                End If
            End If


            If sC = "{" Then bInBrace = True
            If sC = "}" Then bInBrace = False
        Next i

        doArrange = Replace(doArrange, "}", " ")
        doArrange = Replace(doArrange, "{", " ")
        If isDecimalComma = True Then
            ' some computer has decimal point only, but need decimal comma in Taiwan
            doArrange = Replace(doArrange, " ,", " 0,")
        Else
            doArrange = Replace(doArrange, " .", " 0.")
        End If
        doArrange = Trim(doArrange)

        doArrange = "{" & doArrange & " }"
    End Function

    ''' <summary>
    ''' When no labels exist (JaCa = 0), gives each {} group the label "[Group n]", numbered in
    ''' order. It then sets JaCa to 1 so that the later steps treat the data as one-level.
    ''' </summary>
    Private Sub addFakeGroupName()
        Dim i, iLength As Integer
        Dim iFakeGroupTotal As Integer
        iFakeGroupTotal = 0

        If JaCa = 0 Then
            iFakeGroupTotal = iFakeGroupTotal + 1
            sCoreCode = "[Group " & iFakeGroupTotal & "]" & sCoreCode

            iLength = Len(sCoreCode)
            ' IndexOf is zero-based, and index 0 cannot match because a label was just put in
            ' front of the text.
            i = sCoreCode.IndexOf("}{")

            While i > 0
                iFakeGroupTotal = iFakeGroupTotal + 1
                Dim sP1, sP2, sP3 As String
                ' At zero-based index i, Left(i + 1) keeps everything through the "}", and Mid
                ' from i + 2 keeps the rest, starting at the "{". The new label goes between them.
                sP1 = Microsoft.VisualBasic.Left(sCoreCode, i + 1)
                sP2 = Microsoft.VisualBasic.Mid(sCoreCode, i + 2, iLength - i - 1)
                sCoreCode = sP1 & "[Group " & iFakeGroupTotal & "]" & sP2

                i = sCoreCode.IndexOf("}{")
                iLength = Len(sCoreCode)
            End While

            JaCa = 1
        End If

    End Sub

    ''' <summary>
    ''' Walks sCoreCode and stores every value in JaDa together with its labels in
    ''' Ja1Na/Ja2Na/Ja3Na, at the same index from 1 upward. On any runtime error it marks the data
    ''' as bad.
    ''' </summary>
    Private Sub readNameData()
        Dim iLength As Integer
        iLength = Len(sCoreCode)

        Dim i, iCount As Integer
        Dim sA, sB As String

        iCount = 0

        Dim sG1, sG2, sG3 As String
        sG1 = ""
        sG2 = ""
        sG3 = ""

        sA = ""
        Dim sTmp As String
        sTmp = ""

        Dim bIn1, bIn2 As Boolean
        bIn1 = False
        bIn2 = False
        On Error GoTo ErrHandle
        Dim k, j As Integer

        k = 0
        For i = 1 To iLength

            sA = Mid(sCoreCode, i, 1)

            ' k counts the labels in front of the current group, so the first, second and third
            ' bracket text go to sG1, sG2 and sG3.
            If sA = "[" Then
                bIn1 = True
                k = k + 1
            End If

            If sA = "]" Then
                bIn1 = False
                ' sTmp includes the "[" because bIn1 is set before the character is appended. The
                ' "[" is stripped here.
                If k = 1 Then sG1 = Replace(sTmp, "[", "")
                If k = 2 Then sG2 = Replace(sTmp, "[", "")
                If k = 3 Then sG3 = Replace(sTmp, "[", "")
                sTmp = ""
            End If

            If bIn1 = True Then sTmp = sTmp & sA

            If sA = "{" Then
                ' Resetting k here makes the labels of the next group start again at level 1. The
                ' sG values stay set until new labels replace them.
                k = 0
                bIn2 = True
            End If
            If sA = "}" Then bIn2 = False


            If bIn2 = True Then
                ' Each space ends one value. The first value of a group still carries the "{" that
                ' was appended when bIn2 became True.
                If sA = " " Then
                    iCount = iCount + 1
                    Ja1Na(iCount) = sG1
                    Ja2Na(iCount) = sG2
                    Ja3Na(iCount) = sG3
                    sTmp = Replace(sTmp, "{", "")
                    ' Commas are turned into points before Val, which reads only a point as the
                    ' decimal mark.
                    JaDa(iCount) = Val(Replace(sTmp, ",", "."))
                    sTmp = ""
                Else
                    sTmp = sTmp & sA
                End If
            End If

        Next i

        Exit Sub
ErrHandle:
        sDocu = sDocu & "Errors in data format." & vbNewLine
        bGoodCode = False

    End Sub

    ''' <summary>
    ''' Builds sGroupName as the distinct first-level labels, in the order they first appear, from
    ''' index 1. For example, labels A, A, B give A and B, and Ja1Su is 2. Ja1Su is 0 when the first
    ''' element has no first-level label.
    ''' </summary>
    Private Sub setGroupName()
        Dim bx As Boolean
        bx = False
        Dim i, j, iTotalGroup As Integer
        iTotalGroup = 1
        ReDim sGroupName(1)
        sGroupName(1) = Ja1Na(1)

        Dim sA As String

        For i = 2 To iTotalElement
            sA = Ja1Na(i)

            For j = 1 To iTotalGroup
                If sA = sGroupName(j) Then
                    bx = True
                    Exit For
                Else
                    bx = False
                End If
            Next j

            If bx = False Then
                iTotalGroup = iTotalGroup + 1
                ReDim Preserve sGroupName(iTotalGroup)
                sGroupName(iTotalGroup) = sA
            End If

        Next i


        If sGroupName(1) = "" Then
            Ja1Su = 0
        Else
            Ja1Su = iTotalGroup
        End If

    End Sub

    ''' <summary>
    ''' Works the same way as setGroupName for second-level labels, producing sGroup2Name and Ja2Su.
    ''' </summary>
    Private Sub setGroup2Name()
        Dim bx As Boolean
        bx = False
        Dim i, j, iTotalGroup As Integer
        iTotalGroup = 1
        ReDim sGroup2Name(1)
        sGroup2Name(1) = Ja2Na(1)

        Dim sA As String

        For i = 2 To iTotalElement
            sA = Ja2Na(i)

            For j = 1 To iTotalGroup
                If sA = sGroup2Name(j) Then
                    bx = True
                    Exit For
                Else
                    bx = False
                End If
            Next j

            If bx = False Then
                iTotalGroup = iTotalGroup + 1
                ReDim Preserve sGroup2Name(iTotalGroup)
                sGroup2Name(iTotalGroup) = sA
            End If

        Next i


        If sGroup2Name(1) = "" Then
            Ja2Su = 0
        Else
            Ja2Su = iTotalGroup
        End If

    End Sub

    ''' <summary>
    ''' Works the same way as setGroupName for third-level labels, producing sGroup3Name and Ja3Su.
    ''' </summary>
    Private Sub setGroup3Name()
        Dim bx As Boolean
        bx = False
        Dim i, j, iTotalGroup As Integer
        iTotalGroup = 1
        ReDim sGroup3Name(1)
        sGroup3Name(1) = Ja3Na(1)

        Dim sA As String

        For i = 2 To iTotalElement
            sA = Ja3Na(i)

            For j = 1 To iTotalGroup
                If sA = sGroup3Name(j) Then
                    bx = True
                    Exit For
                Else
                    bx = False
                End If
            Next j

            If bx = False Then
                iTotalGroup = iTotalGroup + 1
                ReDim Preserve sGroup3Name(iTotalGroup)
                sGroup3Name(iTotalGroup) = sA
            End If

        Next i


        If sGroup3Name(1) = "" Then
            Ja3Su = 0
        Else
            Ja3Su = iTotalGroup
        End If
    End Sub

    ''' <summary>
    ''' Counts how many values fall in each group (iElement), in each first/second-level cell
    ''' (jElement) and in each three-level cell (kElement).
    ''' </summary>
    Private Sub setElementSize()
        Dim i, H1, H2, M1, M2, L1, L2, N1, N2, N3 As Integer

        If JaCa = 1 Then
            ReDim iElement(Ja1Su)
            For i = 1 To Ja1Su
                iElement(i) = 0
            Next i

            For i = 1 To iTotalElement
                ' Slot 0 of sGroupName is never assigned, so every label found here gets an index
                ' from 1 to Ja1Su.
                M2 = Array.IndexOf(sGroupName, Ja1Na(i))
                iElement(M2) = iElement(M2) + 1
            Next i

        End If

        ' Three-level data is counted by its first two levels here as well, since FirstWork's
        ' statistics read jElement and dData2 for every layout with a second level.
        If JaCa >= 2 Then
            ReDim jElement(Ja1Su, Ja2Su)
            For i = 1 To Ja1Su
                For M1 = 1 To Ja2Su
                    jElement(i, M1) = 0
                Next M1
            Next i

            For i = 1 To iTotalElement
                H1 = Array.IndexOf(sGroupName, Ja1Na(i))
                H2 = Array.IndexOf(sGroup2Name, Ja2Na(i))

                jElement(H1, H2) = jElement(H1, H2) + 1
            Next i

        End If

        If JaCa = 3 Then
            ReDim kElement(Ja1Su, Ja2Su, Ja3Su)
            For i = 1 To Ja1Su
                For M1 = 1 To Ja2Su
                    For L2 = 1 To Ja3Su
                        kElement(i, M1, L2) = 0
                    Next L2
                Next M1
            Next i

            For i = 1 To iTotalElement
                H1 = Array.IndexOf(sGroupName, Ja1Na(i))
                H2 = Array.IndexOf(sGroup2Name, Ja2Na(i))
                L2 = Array.IndexOf(sGroup3Name, Ja3Na(i))

                kElement(H1, H2, L2) = kElement(H1, H2, L2) + 1
            Next i

        End If

    End Sub

    ''' <summary>
    ''' Returns the largest count in a first-level group, or 0 when there are no groups. copyData
    ''' uses it to size the last dimension of dData.
    ''' </summary>
    Public Function findMaxElement1() As Integer
        findMaxElement1 = 0
        Dim i As Integer
        For i = 1 To Ja1Su
            If iElement(i) > findMaxElement1 Then findMaxElement1 = iElement(i)
        Next i
    End Function

    ''' <summary>
    ''' Returns the largest count in any first/second-level cell, which sets the last dimension of
    ''' dData2.
    ''' </summary>
    Public Function findMaxElement2() As Integer
        findMaxElement2 = 0
        Dim i, j As Integer
        For i = 1 To Ja1Su
            For j = 1 To Ja2Su
                If jElement(i, j) > findMaxElement2 Then findMaxElement2 = jElement(i, j)
            Next j
        Next i
    End Function

    ''' <summary>
    ''' Scatters JaDa into dData(group, k) or dData2(g1, g2, k), where k is the running count for
    ''' that cell held in DO1/DO2. Values therefore keep their input order within each cell.
    ''' </summary>
    Private Sub copyData()
        On Error GoTo ErrHandle
        Dim XN, i, k, M1, M2, M3, XNM As Integer
        If JaCa = 1 Then
            XNM = findMaxElement1()
            ReDim dData(Ja1Su, XNM)
            Dim DO1(Ja1Su) As Integer
            For i = 1 To Ja1Su
                DO1(i) = 0
            Next i

            For i = 1 To iTotalElement
                M2 = Array.IndexOf(sGroupName, Ja1Na(i))
                DO1(M2) = DO1(M2) + 1
                dData(M2, DO1(M2)) = JaDa(i)
            Next i

        End If

        If JaCa >= 2 Then
            XNM = findMaxElement2()
            ReDim dData2(Ja1Su, Ja2Su, XNM)
            ' dData2Sort gets the same shape so that sortDataInSpot can fill it.
            ReDim dData2Sort(Ja1Su, Ja2Su, XNM)

            Dim DO2(Ja1Su, Ja2Su) As Integer

            For i = 1 To Ja1Su
                For M1 = 1 To Ja2Su
                    DO2(i, M1) = 0
                Next M1
            Next i

            For i = 1 To iTotalElement
                M2 = Array.IndexOf(sGroupName, Ja1Na(i))
                XN = Array.IndexOf(sGroup2Name, Ja2Na(i))
                DO2(M2, XN) = DO2(M2, XN) + 1
                dData2(M2, XN, DO2(M2, XN)) = JaDa(i)
            Next i

        End If

        Exit Sub
ErrHandle:
        bGoodCode = False
    End Sub

    ''' <summary>
    ''' Fresh ReDim arrays start at zero, which findSumMeanEtc needs because it accumulates into
    ''' them. Quartile slots 0 to 4 hold the minimum, Q1, the median, Q3 and the maximum.
    ''' </summary>
    Private Sub setArraySize()
        ReDim dSpotSum(Ja1Su, Ja2Su)
        ReDim dSpotSS(Ja1Su, Ja2Su)
        ReDim dSpotSSD(Ja1Su, Ja2Su)
        ReDim dSpotMean(Ja1Su, Ja2Su)
        ReDim dSpotVar(Ja1Su, Ja2Su)
        ReDim dSpotSD(Ja1Su, Ja2Su)
        ReDim dSpotQuartile(Ja1Su, Ja2Su, 4)
    End Sub

    ''' <summary>
    ''' Computes the sum and the sum of squares, then the mean, then the squared deviations in a
    ''' second pass, then the sample variance (n - 1) and its square root. For example, {2, 4, 6}
    ''' gives a sum of 12, a mean of 4, squared deviations totalling 8, a variance of 4 and an SD of
    ''' 2.
    ''' </summary>
    Private Sub findSumMeanEtc(ByVal G1 As Integer, _
    ByVal G2 As Integer)
        Dim i As Integer

        For i = 1 To jElement(G1, G2)
            dSpotSum(G1, G2) = dSpotSum(G1, G2) + dData2(G1, G2, i)
            dSpotSS(G1, G2) = dSpotSS(G1, G2) + dData2(G1, G2, i) ^ 2
        Next i

        dSpotMean(G1, G2) = dSpotSum(G1, G2) / jElement(G1, G2)

        For i = 1 To jElement(G1, G2)
            dSpotSSD(G1, G2) = dSpotSSD(G1, G2) + (dData2(G1, G2, i) - dSpotMean(G1, G2)) ^ 2
        Next i

        dSpotVar(G1, G2) = dSpotSSD(G1, G2) / (jElement(G1, G2) - 1)
        dSpotSD(G1, G2) = dSpotVar(G1, G2) ^ (1 / 2)

    End Sub

    ''' <summary>
    ''' Copies each cell and sorts the copy in place in ascending order with an exchange sort.
    ''' dData2 keeps the original input order.
    ''' </summary>
    Private Sub sortDataInSpot()
        Dim i, j, k, x1, y1 As Integer
        Dim s As Double

        For i = 1 To Ja1Su
            For j = 1 To Ja2Su
                For k = 1 To jElement(i, j)
                    dData2Sort(i, j, k) = dData2(i, j, k)
                Next k
            Next j
        Next i

        For i = 1 To Ja1Su
            For j = 1 To Ja2Su
                For x1 = 1 To jElement(i, j) - 1
                    For y1 = x1 + 1 To jElement(i, j)
                        If dData2Sort(i, j, x1) > dData2Sort(i, j, y1) Then
                            s = dData2Sort(i, j, x1)
                            dData2Sort(i, j, x1) = dData2Sort(i, j, y1)
                            dData2Sort(i, j, y1) = s
                        End If
                    Next y1
                Next x1
            Next j
        Next i

    End Sub

    ''' <summary>
    ''' Uses the sorted copy of the cell. The median position is (n + 1) / 2, and the quartile
    ''' positions depend on whether n is odd or even. Every position comes out as a whole number or
    ''' a half.
    ''' </summary>
    Private Sub findQuartiles(ByVal G1 As Integer, _
    ByVal G2 As Integer)
        Dim j, iDataTwo, Xnumber As Integer
        Dim sngT As Single
        Dim dSSort(jElement(G1, G2)) As Double

        For j = 1 To jElement(G1, G2)
            dSSort(j) = dData2Sort(G1, G2, j)
        Next j

        dSpotQuartile(G1, G2, 0) = dData2Sort(G1, G2, 1)
        dSpotQuartile(G1, G2, 4) = dData2Sort(G1, G2, jElement(G1, G2))

        iDataTwo = jElement(G1, G2)

        sngT = (iDataTwo + 1) / 2
        findQ(G1, G2, 2, sngT, dSSort)

        Dim bOdd As Boolean
        ' For odd n = 5, the median is at position 3, Q1 at (5 + 3) / 4 = 2 and Q3 at (15 + 1) / 4
        ' = 4.
        If iDataTwo Mod 2 = 1 Then

            sngT = (iDataTwo + 3) / 4
            findQ(G1, G2, 1, sngT, dSSort)
            sngT = (3 * iDataTwo + 1) / 4
            findQ(G1, G2, 3, sngT, dSSort)

        Else

            ' For even n = 4, the median is at 2.5, Q1 at (4 + 2) / 4 = 1.5 and Q3 at (12 + 2) / 4
            ' = 3.5. Each is the average of the two neighbouring values.
            sngT = (iDataTwo + 2) / 4
            findQ(G1, G2, 1, sngT, dSSort)
            sngT = (3 * iDataTwo + 2) / 4
            findQ(G1, G2, 3, sngT, dSSort)

        End If

    End Sub

    ''' <summary>
    ''' Stores the quartile j. A whole position selects that sorted value, and a half position
    ''' averages the values at floor(position) and floor(position) + 1. An indexing error adds a
    ''' format message to sDocu.
    ''' </summary>
    Private Sub findQ(ByVal G1 As Integer, _
    ByVal G2 As Integer, _
    ByVal j As Integer, _
    ByVal sngT As Single, _
    ByVal sngSort() As Double)

        On Error GoTo ErrHandle

        If sngT - Int(sngT) = 0 Then
            dSpotQuartile(G1, G2, j) = sngSort(Int(sngT))
        Else
            dSpotQuartile(G1, G2, j) = (sngSort(Int(sngT)) + sngSort(Int(sngT + 1))) / 2
        End If

        Exit Sub
ErrHandle:
        sDocu = sDocu & "{ } may be used for the data set only. Please check your data set." & vbNewLine & vbNewLine

    End Sub

End Module
