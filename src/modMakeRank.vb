''' <summary>
''' Ranks the values in dData and stores each rank in sRank at the value's group and element
''' position, with tied values sharing the mean of their positions. With iEach = 1 all groups are
''' pooled and ranked together; otherwise each group is ranked alone in the front of sDR.
''' howManyGroups and findTotalElement must run first, because they set iGr and size sDR for every
''' later step.
''' </summary>
Module modMakeRank
    Private iGr As Integer

    Private Structure DRGE
        Dim Data As Double
        Dim Rank As Single
        Dim Group As Integer
        Dim Element As Integer
    End Structure

    Private sDR() As DRGE

    Public Sub makeRank(ByVal iG As Integer, ByVal iEach As Integer)
        Dim i As Integer

        howManyGroups(iG)
        findTotalElement()

        If iEach = 1 Then
            copyDataGroupElement()
            sortData()
            findRank()
            copyRank2sRank()
        Else
            For i = 1 To iGr
                copyDataGroupElement1(i)
                sortData1(i)
                findRank1(i)
                copyRank2sRank1(i)
            Next
        End If
    End Sub

    Private Sub howManyGroups(ByVal iG As Integer)
        ' Any iG of 2 or less ranks exactly two groups; above 2, all iGroupSu groups are used.
        If iG > 2 Then
            iGr = iGroupSu
        Else
            iGr = 2
        End If
    End Sub

    Private Sub findTotalElement()
        Dim i As Integer

        iTotalElement = 0
        For i = 1 To iGr
            iTotalElement += iElement(i)
        Next

        ' sDR holds every element of the ranked groups from index 1. In per-group mode each group
        ' reuses the front part, which this size always covers.
        ReDim sDR(iTotalElement)
    End Sub

    Private Sub copyDataGroupElement()
        Dim i, j, k As Integer

        k = 0
        For i = 1 To iGr
            For j = 1 To iElement(i)
                k += 1
                sDR(k).Data = dData(i, j)
                sDR(k).Group = i
                sDR(k).Element = j
            Next
        Next
    End Sub

    Private Sub copyDataGroupElement1(ByVal iG As Integer)
        Dim i As Integer

        For i = 1 To iElement(iG)
            sDR(i).Data = dData(iG, i)
            sDR(i).Group = iG
            sDR(i).Element = i
        Next
    End Sub

    Private Sub sortData()
        Dim i, j As Integer
        Dim sB As DRGE

        ' Exchange sort, ascending by Data. Ties may swap order, which is harmless because each
        ' record carries its Group and Element and tied ranks are averaged.
        For i = 1 To iTotalElement - 1
            For j = i + 1 To iTotalElement
                If sDR(i).Data > sDR(j).Data Then
                    sB = sDR(i)
                    sDR(i) = sDR(j)
                    sDR(j) = sB
                End If
            Next
        Next
    End Sub

    Private Sub sortData1(ByVal iG As Integer)
        Dim i, j, iE As Integer
        Dim sB As DRGE

        iE = iElement(iG)

        For i = 1 To iE - 1
            For j = i + 1 To iE
                If sDR(i).Data > sDR(j).Data Then
                    sB = sDR(i)
                    sDR(i) = sDR(j)
                    sDR(j) = sB
                End If
            Next
        Next
    End Sub

    Private Sub findRank()
        Dim i, j, iSame As Integer
        Dim dVA As Double
        Dim fSumRank As Single

        ' Ranks start as sorted positions, and each run of equal values then gets their mean. For
        ' example, 10, 20, 20, 30 gives 1, 2.5, 2.5, 4, with the 20s getting (2 + 3) / 2 when 30
        ' ends their run.
        For i = 1 To iTotalElement
            sDR(i).Rank = i
        Next

        dVA = sDR(1).Data
        fSumRank = sDR(1).Rank
        iSame = 1

        For i = 2 To iTotalElement
            ' Because the data are ascending, > marks the start of a new run, and the finished run
            ' of iSame items just before i is overwritten.
            If sDR(i).Data > dVA Then
                fSumRank /= iSame
                For j = i - 1 To (i - iSame) Step -1
                    sDR(j).Rank = fSumRank
                Next
                dVA = sDR(i).Data
                fSumRank = sDR(i).Rank
                iSame = 1
            Else
                fSumRank += sDR(i).Rank
                iSame += 1
            End If
        Next
        ' The loop closes a run only when a larger value follows, so the last run is averaged
        ' here.
        fSumRank /= iSame

        For j = iTotalElement To (iTotalElement - iSame + 1) Step -1
            sDR(j).Rank = fSumRank
        Next
    End Sub

    ''' <summary>
    ''' Same tie averaging as findRank, over the first iElement(iG) slots only.
    ''' </summary>
    Private Sub findRank1(ByVal iG As Integer)
        Dim i, j, iSame, iE As Integer
        Dim dVA As Double
        Dim fSumRank As Single

        iE = iElement(iG)

        For i = 1 To iE
            sDR(i).Rank = i
        Next

        dVA = sDR(1).Data
        fSumRank = sDR(1).Rank
        iSame = 1

        For i = 2 To iE
            If sDR(i).Data > dVA Then
                fSumRank /= iSame
                For j = i - 1 To (i - iSame) Step -1
                    sDR(j).Rank = fSumRank
                Next
                dVA = sDR(i).Data
                fSumRank = sDR(i).Rank
                iSame = 1
            Else
                fSumRank += sDR(i).Rank
                iSame += 1
            End If
        Next
        fSumRank /= iSame

        For j = iE To (iE - iSame + 1) Step -1
            sDR(j).Rank = fSumRank
        Next
    End Sub

    Private Sub copyRank2sRank()
        Dim i As Integer

        For i = 1 To iTotalElement
            ' Ranks go back to each value's original group and element position, undoing the sort.
            sRank(sDR(i).Group, sDR(i).Element) = sDR(i).Rank
        Next
    End Sub

    Private Sub copyRank2sRank1(ByVal iG As Integer)
        Dim i, iE As Integer

        iE = iElement(iG)
        For i = 1 To iE
            sRank(iG, sDR(i).Element) = sDR(i).Rank
        Next
    End Sub
End Module
