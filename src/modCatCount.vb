''' <summary>
''' Builds the frequency part of the text report from group arrays already filled by the reading
''' code, appending all output to the shared sDocu string. countCategory runs a fixed sequence: a
''' title, then a frequency table per group, then a list that recodes each group's items as
''' positions in its sorted distinct values. Only when there are two or more groups does it add
''' cross-tabulations of pairs of groups. The sections read sData, sSameData, iSameData,
''' iHowManySame and iElement, so those must be filled before countCategory is called.
''' </summary>
Friend Module modCatCount
    Public Sub countCategory()
        makeTitle()
        oneGroupCount()
        changeLetterToNumber()

        If iGroupSu > 1 Then
            twoGroupCount()
        End If
    End Sub

    Private Sub makeTitle()
        sDocu += "FREQUENCY FOR EACH DATA IN A SAMPLE" + vbCrLf
        sDocu += vbCrLf
    End Sub

    Private Sub oneGroupCount()
        Dim a As Integer, b As Integer

        For a = 1 To iGroupSu
            sDocu += "  Group " + CStr(a) + vbCrLf
            sDocu += "    Data            Freq   Ratio  " + vbCrLf
            sDocu += "  --------------------------------" + vbCrLf
            For b = 1 To iHowManySame(a)
                sDocu += "    "
                sDocu += writeStringLeft(16, sSameData(a, b))
                sDocu += writeIntegerRight(4, iSameData(a, b))
                ' Ratio is the value's share of all items in the group, as a percentage; a group
                ' of 4 items that holds a value twice prints 50.00%.
                sDocu += writeDoubleRight(8, 2, (iSameData(a, b) / iElement(a)) * 100) + "%" + vbCrLf
            Next b

            sDocu += "  --------------------------------" + vbCrLf
            sDocu += "    Sum" + writeIntegerRight(17, iElement(a)) + vbCrLf 'sum
            sDocu += vbCrLf

            'data list
            sDocu += writeSymbol(13, " ")
            For b = 1 To iHowManySame(a)
                sDocu += sSameData(a, b) + " "
            Next b
            sDocu += vbCrLf

            'value
            sDocu += "  Group" + CStr(a) + " = { "
            For b = 1 To iHowManySame(a)
                ' Each count is padded to the width of its value's text so the counts line up
                ' under the data list printed above; for value "apple" with count 3 the padding is
                ' 5 - 1 = 4 spaces.
                sDocu += CStr(iSameData(a, b)) + writeSymbol(Len(sSameData(a, b)) - Len(iSameData(a, b).ToString), " ") + " "
            Next b
            sDocu += "}" + vbCrLf

            sDocu += vbCrLf
            sDocu += vbCrLf 'next group's result
        Next a
    End Sub

    Private Sub changeLetterToNumber()
        Dim a As Integer, c As Integer, d As Integer
        Dim sMessage As String = ""

        sMessage += "CHANGE LETTERS INTO NUMBERS" + vbCrLf
        sMessage += vbCrLf
        For a = 1 To iGroupSu
            sMessage += "  Group " + CStr(a) + ": { "
            ' Walks the items in their original input order and prints the 1-based position of
            ' each item's value in the sorted distinct list; distinct values are unique, so each
            ' item matches exactly once.
            For c = 1 To iElement(a)
                For d = 1 To iHowManySame(a)
                    If sData(a, c) = sSameData(a, d) Then sMessage += CStr(d) + " "
                Next d
            Next c
            sMessage += "}" + vbCrLf
            sMessage += vbCrLf
            For d = 1 To iHowManySame(a)
                sMessage += "    " + sSameData(a, d) + " --> " + CStr(d) + vbCrLf
            Next d
            sMessage += vbCrLf
        Next a
        sMessage += vbCrLf
        sMessage += vbCrLf

        sDocu += sMessage
    End Sub

    Private Sub twoGroupCount()
        Dim a As Integer, b As Integer
        Dim iCombi(,) As Integer

        For a = 1 To iGroupSu - 1
            For b = a + 1 To iGroupSu
                ' Unequal group sizes end the whole routine, so no later pair is tabulated either.
                If iElement(a) <> iElement(b) Then Exit Sub
                ReDim iCombi(iHowManySame(a), iHowManySame(b))
                Dim c As Integer, d As Integer, e As Integer

                For c = 1 To iHowManySame(a)
                    For d = 1 To iHowManySame(b)
                        iCombi(c, d) = 0
                    Next d
                Next c

                ' Items are paired by position: item c of group a and item c of group b together
                ' add one to the cell for their two distinct values.
                For c = 1 To iElement(a)
                    For d = 1 To iHowManySame(a)
                        For e = 1 To iHowManySame(b)
                            If sData(a, c) = sSameData(a, d) And sData(b, c) = sSameData(b, e) Then
                                iCombi(d, e) += 1
                            End If
                        Next e
                    Next d
                Next c

                sDocu += "  Group" + CStr(a) + " by Group" + CStr(b) + vbCrLf
                sDocu += vbCrLf
                sDocu += writeSymbol(17, " ")
                For d = 1 To iHowManySame(b)
                    sDocu += writeStringLeft(8, sSameData(b, d))
                Next d
                sDocu += vbCrLf

                For c = 1 To iHowManySame(a)
                    sDocu += "  " + writeStringLeft(10, sSameData(a, c)) + " = { "
                    For d = 1 To iHowManySame(b)
                        sDocu += writeIntegerLeft(8, iCombi(c, d))
                    Next d
                    sDocu += "}" + vbCrLf
                Next c
                sDocu += vbCrLf
                sDocu += vbCrLf
            Next b
        Next a
    End Sub
End Module
