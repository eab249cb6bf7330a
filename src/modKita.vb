''' <summary>
''' Appends to sDocu, for each group, a table of the distinct values in dDataSorted, how often each
''' occurs, and the group's element count. Equal values are counted only while adjacent, so each
''' group's row in dDataSorted must hold them together. The value column width comes from the
''' longest dData string in that group.
''' </summary>
Module modKita
    Public Sub countHowManyData()
        Dim sC As String
        Dim i, j, k, m, iCounter, iSer As Integer
        Dim dCurrentV As Double

        sC = ""
        sC = "COUNTING THE DATA" & vbCrLf
        sC &= vbCrLf

        iSer = 0

        For i = 1 To iGroupSu
            j = 1
            For k = 1 To iElement(i)
                m = Len(CStr(dData(i, k)))

                If m > j Then
                    j = m
                End If
            Next

            sC &= "  " & sGroupName(i) & vbCrLf
            sC &= vbCrLf
            sC &= "    No" & writeSymbol(j, " ") & "Data  Count " & vbCrLf
            sC &= "  " & writeSymbol(j + 16, "-") & vbCrLf

            iCounter = 0
            dCurrentV = dDataSorted(i, 1)

            ' A run is printed when a different value appears, and the last run is printed when k
            ' reaches the final element. For example, 2, 2, 5 prints 2 with count 2, then 5 with
            ' count 1.
            For k = 1 To iElement(i)
                If dDataSorted(i, k) = dCurrentV Then
                    iCounter += 1
                Else
                    iSer += 1
                    sC &= "   " & writeIntegerRight(3, iSer) & writeStringRight(j + 4, dCurrentV) & writeIntegerRight(7, iCounter) & vbCrLf
                    iCounter = 1
                    dCurrentV = dDataSorted(i, k)
                End If
                If k = iElement(i) Then
                    iSer += 1
                    sC &= "   " & writeIntegerRight(3, iSer) & writeDRight(j + 4, dCurrentV) & writeIntegerRight(7, iCounter) & vbCrLf
                    iCounter = 0
                End If
            Next
            sC &= "  " & writeSymbol(j + 16, "-") & vbCrLf
            sC &= "  " & writeSymbol(j + 7, " ") & writeIntegerRight(8, iElement(i)) & vbCrLf
            sC &= vbCrLf
            sC &= vbCrLf
            iSer = 0
        Next

        sDocu &= sC
    End Sub
End Module
