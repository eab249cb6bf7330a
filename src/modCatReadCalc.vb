''' <summary>
''' Turns the text typed in the code form into grouped, sorted data for the frequency report.
''' initialJobForCat runs the steps in a fixed order: normalize separators, validate braces, keep
''' only text inside braces, strip spaces and doubled braces, count groups and their items, check
''' group sizes, allocate arrays, split items, copy and sort them, and count runs of equal values.
''' The steps pass their work along through the shared sCode string and shared arrays. When
''' checkData or checkTwoOrMore fails, it appends a message to sDocu and the sequence stops.
''' </summary>
Friend Module modCatReadCalc

    Public Sub initialJobForCat()
        Dim a As Integer = 1, b As Integer = 1, c As String = ""

        sCodeOri = frmCode.richText.Text
        sCode = ""
        fillWhiteSpace(sCodeOri)

        isLegalData = checkData()
        If isLegalData = False Then
            Exit Sub
        End If

        chooseOnlyInside()
        deleteTwoBrackets()
        howManyGroup()
        howManyElement()
        isLegalData = checkTwoOrMore()
        If isLegalData = False Then
            Exit Sub
        End If

        findMaxNum()
        makeReDim()
        readData()
        makeClone()
        sortData()
        countSameData()
    End Sub

    Private Sub fillWhiteSpace(ByVal sCodeOri As String)
        Dim sCode2 As String = "", lLen As Long, str As String = ""

        lLen = Len(sCodeOri)
        ' With decimal commas on, every comma becomes a dot, so "1,5" stays 1.5 and commas no
        ' longer separate items; otherwise commas, like line feeds, turn into spaces below.
        If isDecimalComma = True Then
            str = Replace(sCodeOri, ",", ".")
        Else
            str = sCodeOri
        End If

        sCode = Replace(str, vbLf, " ")
        sCode = Replace(sCode, ",", " ")
    End Sub

    Public Function checkData() As Boolean
        Dim c As String = ""

        isLegalData = True
        With sCode
            If Len(Replace(.ToString, " ", "")) < 2 Then
                isLegalData = False
                c += "THERE ARE NO DATA!" + vbCrLf
            End If

            ' Each brace count is the length lost when that brace character is removed.
            If (Len(.ToString) - Len(Replace(.ToString, "{", ""))) <> (Len(.ToString) - Len(Replace(.ToString, "}", ""))) Then
                isLegalData = False
                c += "DIFFERENT NUMBER OF { AND }" + vbCrLf
            End If
        End With

        With sCode
            If (Len(.ToString) - Len(Replace(.ToString, "{", ""))) = 0 Or (Len(.ToString) - Len(Replace(.ToString, "}", ""))) = 0 Then
                isLegalData = False
                c += "DATA SHOULD BE ENCLOSED BY { AND }" + vbCrLf
            End If
        End With

        sDocu += c

        Return isLegalData
    End Function

    Private Sub chooseOnlyInside()
        Dim s As String = "", i As String = "", lLen As Long, lParen As Long = 0, j As Long

        s = sCode
        lLen = Len(s)
        sCode = ""
        ' The opening brace raises the depth before the keep test and the closing brace lowers it
        ' after, so both braces are kept, while text outside any braces is dropped: "x{a b}y"
        ' gives "{a b}".
        For j = 1 To lLen
            i = Mid(s, j, 1)
            If i = "{" Then
                lParen += 1
            End If

            If lParen > 0 Then
                sCode += i
            End If

            If i = "}" Then
                lParen -= 1
            End If
        Next j
    End Sub

    Private Sub deleteTwoBrackets()
        isNested = False

        Do While Not InStr(sCode, " {") = 0
            sCode = Replace(sCode, " {", "{")
        Loop
        Do While Not InStr(sCode, "{ ") = 0
            sCode = Replace(sCode, "{ ", "{")
        Loop

        Do While Not InStr(sCode, " }") = 0
            sCode = Replace(sCode, " }", "}")
        Loop
        Do While Not InStr(sCode, "} ") = 0
            sCode = Replace(sCode, "} ", "}")
        Loop

        ' Once spaces beside braces are gone, an outer pair wrapping the groups collapses: "{ {a}
        ' {b} }" becomes "{{a}{b}}" and then "{a}{b}", with isNested set.
        Do While Not InStr(sCode, "{{") = 0
            isNested = True
            sCode = Replace(sCode, "{{", "{")
        Loop

        Do While Not InStr(sCode, "}}") = 0
            sCode = Replace(sCode, "}}", "}")
        Loop
    End Sub

    Private Sub howManyGroup()
        Dim lParen As Long, RParen As Long

        With sCode
            lParen = (Len(sCode) - Len(Replace(.ToString, "{", ""))) / Len("{")
        End With
        With sCode
            RParen = (Len(sCode) - Len(Replace(.ToString, "}", ""))) / Len("}")
        End With

        ' When the counts differ, only a message is written; iGroupSu and the arrays are left
        ' unchanged.
        If lParen = RParen Then '} and { are the same
            iGroupSu = lParen
            ReDim iElement(iGroupSu)
            ReDim lParenPos(iGroupSu, 2)
            ReDim iLen(iGroupSu)
        Else
            MsgBox("The number of { and } must be equal.")
            sDocu += "THE NUMBER OF { AND } MUST BE EQUAL."
        End If
    End Sub
    Private Sub howManyElement()
        Dim a As Long, b As Integer, c As Integer, d As Long, sub1 As String, sub2 As String

        b = 0
        c = 0
        For a = 1 To iGroupSu
            iElement(a) = 0
        Next a
        ' Padding the braces and collapsing repeated spaces leaves exactly one space between
        ' tokens and around each brace, which both the element count below and readData depend on.
        sCode = Replace(sCode, "{", "{ ")
        sCode = Replace(sCode, "}", " }")
        Do While Not InStr(sCode, "  ") = 0
            sCode = Replace(sCode, "  ", " ")
        Loop
        sCode = Trim(sCode)

        d = Len(sCode)
        For a = 1 To d
            If Mid(sCode, a, 1) = "{" Then
                b = b + 1
                lParenPos(b, 1) = a
            End If
            If Mid(sCode, a, 1) = "}" Then
                c = c + 1
                lParenPos(c, 2) = a
            End If
        Next a
        For a = 1 To iGroupSu
            sub1 = Mid(sCode, lParenPos(a, 1), lParenPos(a, 2) - lParenPos(a, 1) + 1) 'from (1,1) to (1,2)
            sub2 = Replace(sub1, " ", "")
            ' A group such as "{ a b }" holds three spaces, one more than its items, so its count
            ' is 2.
            iElement(a) = Len(sub1) - Len(sub2) - 1
        Next a
        iLess = iElement(1)
    End Sub

    Public Function checkTwoOrMore() As Boolean
        Dim a As Integer

        checkTwoOrMore = True
        For a = 1 To iGroupSu
            ' Stops at the first group with fewer than two items, so the message is written once.
            If iElement(a) < 2 Then
                checkTwoOrMore = False
                sDocu += "At least two elements in each group are required!" + vbCrLf
                sDocu += vbCrLf
                Exit For
            End If
        Next a
    End Function

    Private Sub findMaxNum()
        Dim a As Integer

        iMaxElementNumber = iElement(1)
        For a = 1 To iGroupSu
            If iElement(a) > iMaxElementNumber Then
                iMaxElementNumber = iElement(a)
            End If
        Next a
    End Sub
    Private Sub makeReDim()
        ' Every array is sized to the largest group; indexes start at 1, so row and column 0 stay
        ' unused.
        ReDim sData(iGroupSu, iMaxElementNumber) 'primary data
        ReDim sDataSorted(iGroupSu, iMaxElementNumber) 'sorted data
        ReDim sSameData(iGroupSu, iMaxElementNumber) 'gathered data
        ReDim iSameData(iGroupSu, iMaxElementNumber) 'freq of data
        ReDim iHowManySame(iGroupSu)
    End Sub
    Private Sub readData()
        Dim a As Long, b As Integer, c As Boolean, lTempStart As Long, lTempEnd As Long, d As Boolean, k As Long

        c = False
        d = True

        For b = 1 To iGroupSu
            k = 0
            ' c and d flip together to mark whether a token is open. A token starts at a non-space
            ' and ends at the next space; in "{ a b }" it reads "a" at position 3 and "b" at
            ' position 5, and the space before "}" closes the last token.
            For a = lParenPos(b, 1) + 1 To lParenPos(b, 2) - 1
                If c = False And d = True And Mid(sCode, a, 1) <> " " Then
                    lTempStart = a
                    c = True
                    d = False
                End If
                If c = True And d = False And Mid(sCode, a, 1) = " " Then
                    lTempEnd = a - 1
                    k += 1
                    sData(b, k) = Mid(sCode, lTempStart, lTempEnd - lTempStart + 1)
                    c = False
                    d = True
                End If
            Next a
        Next b
    End Sub

    Private Sub makeClone()
        Dim a As Integer, b As Integer

        ' sData keeps input order for the position-based recoding and cross-tabulation, while only
        ' the copy is sorted.
        For a = 1 To iGroupSu
            For b = 1 To iElement(a)
                sDataSorted(a, b) = sData(a, b)
            Next b
        Next a
    End Sub
    Private Sub sortData()
        Dim a As Integer, b As Integer, c As Integer, sub1 As String

        For a = 1 To iGroupSu
            For b = 1 To iElement(a) - 1
                For c = b + 1 To iElement(a)
                    ' Values are compared as strings, so "10" sorts before "9".
                    If sDataSorted(a, b) > sDataSorted(a, c) Then
                        sub1 = sDataSorted(a, b)
                        sDataSorted(a, b) = sDataSorted(a, c)
                        sDataSorted(a, c) = sub1
                    End If
                Next c
            Next b
        Next a
    End Sub
    Private Sub countSameData()
        Dim a As Integer, b As Integer, c As Integer

        For a = 1 To iGroupSu
            For b = 1 To iElement(a)
                iSameData(a, b) = 0
            Next b
        Next a

        c = 1
        For a = 1 To iGroupSu
            sSameData(a, c) = sDataSorted(a, 1)
            iSameData(a, c) = 1
            For b = 2 To iElement(a)
                ' Equal values are adjacent after sorting, so each run becomes one distinct value
                ' with its count; sorted "a a b" gives "a" with 2 and "b" with 1, and iHowManySame
                ' is 2.
                If sSameData(a, c) = sDataSorted(a, b) Then
                    iSameData(a, c) += 1
                Else
                    c += 1
                    sSameData(a, c) = sDataSorted(a, b)
                    iSameData(a, c) = 1
                End If
            Next b
            iHowManySame(a) = c
            c = 1
        Next a
    End Sub
End Module
