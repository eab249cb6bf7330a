Module modReadCalcData2
    Public Sub initialJob2()
        'this module can get only one close curly paren 
        'the close paren can be an end data or connect middle of data
        'middle of data can be cut by using 3rd data
        '3rd data after } 2 }
        sCodeOri = frmCode.richText.Text
        sCode = sCodeOri
        'if the code has a false then the script must be stopped
        isLegalData = checkData2()
        If Not isLegalData Then
            GoTo errorParadigm
        End If
        'remove useless picture from richText
        makeMiddleParen()
        'check that 3rs data can be stated with 2 }
        check3Ddata()
        'if 3rd CRC data can not be stated
        '' it must be treated as error_readint data
        If Not isLegalData2 Then
            GoTo errorParadigm2
        End If
        'there is only one closed paren
        chooseOnlyInside()
        ' These steps must run in this order: countData fills iRowCol, which check3Ddata sized,
        ' and sets iHigh. Then redimArray sizes dData3 for readData3.
        countData()
        redimArray()
        readData3()
        ' Without this, a good run would fall through into the error formatting.
        Exit Sub
        'we have error
errorParadigm:
        dataFormat2()
        Exit Sub
errorParadigm2:
        dataformat4()    'Format data. The formatted code can be uploaded by BRAVIVIO!!!
    End Sub
    '===============================================================================================================
    ''   Check if the code has problem.
    '================================================================================================================
    Public Function checkData2() As Boolean
        Dim sNewRow As String = ""
        isLegalData = True 'data is ok
        Dim sCodeTemp As String = sCode
        If Len(Replace(sCodeTemp, " ", "")) < 2 Then
            isLegalData = False  'no data
            sNewRow = "THERE ARE NO DATA!" & vbCrLf
        End If
        'Check if the number of "{"" is the same as "}"
        If Not (Len(sCodeTemp) - Len(Replace(sCodeTemp, "{", "")) = Len(sCodeTemp) - Len(Replace(sCodeTemp, "}", ""))) Then
            isLegalData = False  'data stop
            sNewRow = sNewRow & "DIFFERENT NUMBER OF { AND }" & vbCrLf
        End If
        ' sNewRow is empty when both checks pass, so sDocu only grows with errors.
        sDocu = sDocu + sNewRow 'write the error record
        If Not isLegalData Then
            writeTheResults()
        End If
        Return isLegalData
    End Function
    'Make the data can be read more easy
    Private Sub makeMiddleParen()
        ''' remove Enter between data
        sCode = Replace(Replace(Replace(sCode, vbCrLf, " "), vbLf, " "), vbCr, " ")
        ''' remove " ." set data = " 0."
        sCode = Replace(sCode, " .", " 0.")
        ''' remove "{." set data = "{0."
        sCode = Replace(sCode, "{.", "{0.")
        ''' remove ". " set data = " "
        sCode = Replace(sCode, ". ", " ")
        ''' remove ".}""
        sCode = Replace(sCode, ".}", "}")
    End Sub
    '======================================================================================================================
    ''  Check if 3 dimentional code is stated with 2 { } and is readable
    '========================================================================================================================
    Private Sub check3Ddata()
        ' With no braces, iRow is 0 and sCodeTemp2(1) is out of range, so the handler marks the
        ' data unreadable.
        On Error GoTo error_
        isLegalData = True
        Dim sCodeTemp As String
        Dim sCodeTemp2(), sCode0, sLookCode As String
        Dim j, Lens As Long
        Dim iFour, i, iTemp, k As Integer
        Lens = Len(sCode)
        ' Starting with "0" makes every row string begin with 0. For example, "{ {1 2} {3 4} } {
        ' {5 6} {7 8} }" gives "0121210121210": two rows of "012121", so iRow is 2 and iCol is 2.
        sCode0 = "0" 'we must read this from 0 otherwise we will have confusing
        i = 0  'coloum
        iTemp = 0 ' for {
        k = 0  'row
        iFour = 0
        Dim m As Integer
        '' for how many zero has the same number as ""
        For j = 1 To Lens
            If Mid(sCode, j, 1) = "{" Then ' read 0.47,.4161 {}-> { {} }
                iTemp = iTemp + 1
                sCode0 = sCode0 & iTemp
            ElseIf Mid(sCode, j, 1) = "}" Then
                iTemp = iTemp - 1
                sCode0 = sCode0 & iTemp
            End If
        Next

        sLookCode = Replace(sCode0, "0", "")

        '' NUMBER OF ROW
        iRow = Len(sCode0) - Len(sLookCode) - 1
        ReDim sCodeTemp2(iRow)
        m = 1
        sCodeTemp2(m) += Mid(sCode0, 1, 1)
        For j = 2 To Lens

            '' Read the sequence of number from first to last
            If Mid(sCode0, j, 1) <> "0" Then
                sCodeTemp2(m) += Mid(sCode0, j, 1)
            ElseIf m < iRow Then
                m = m + 1
                sCodeTemp2(m) += Mid(sCode0, j, 1)
            End If

        Next
        '' The first len of this temp is the greatest length  code of no. 2
        sCodeTemp = sCodeTemp2(1)
        iCol = Len(sCodeTemp2(1)) - Len(Replace(sCodeTemp, "2", ""))
        ReDim iRowCol(iRow, iCol)
        For j = 1 To iRow
            ' Every row must have exactly the same brace depth pattern as the first row.
            If sCodeTemp2(1) <> sCodeTemp2(j) Then
                isLegalData = False
                Exit For
            End If

        Next


        ''check if there is a very wrong data ex ._._
        i = InStr(sCode0, "010")

        ' check the number of dimension for save memory( ReDim A(iMaxRow, iMaxCol))
        For j = 1 To Len(sCode0)
            If Mid(sCode0, j, 1) = "0" Then
                k = k + 1
            End If
        Next
        k = k - 1

        ''''======>if there are four dimensional data it will be mistake
        For j = 1 To Len(sCode0) - 2
            If Mid(sCode0, j, 3) = "123" Then
                iFour = iFour + 1
            End If
        Next
        ' "010" means an outer group with no inner braces, and k is the number of outer groups, so
        ' at least 2 rows and 2 columns are required.
        If i > 0 Or k < 2 Or iCol < 2 Or iFour > 0 Or Not isLegalData Then
            isLegalData2 = False  'data stop
        Else
            isLegalData2 = True
        End If


        Exit Sub
error_:
        isLegalData2 = False
    End Sub
    'choose the most outside curly paren 
    Private Sub chooseOnlyInside()
        Dim sTemp, sCodeTemp As String
        Dim m, iTemp, Lens As Long
        iTemp = 0
        sCodeTemp = sCode
        Lens = Len(sCodeTemp)
        sCode = ""
        For m = 1 To Lens
            sTemp = Mid(sCodeTemp, m, 1)
            If sTemp = "{" Then iTemp = iTemp + 1
            ' The depth is raised before this test, so the opening inner brace is kept. Text
            ' between inner groups at depth 1 is dropped. "{ {1 2} x {3 4} }" becomes "{{1 2}{3
            ' 4}}".
            If iTemp = 2 Or sTemp = "{" Or sTemp = "}" Then sCode = sCode + sTemp
            If sTemp = "}" Then iTemp = iTemp - 1
        Next
    End Sub
    '' count how many high in 3D
    Private Sub countData()
        Dim j, Lens As Long
        Dim sTemp As String, sCodeTemp1 As String
        Dim sCodeTemp2 As String
        Dim i, k, iHighTemp, iTemp As Integer
        iTemp = 0
        iHighTemp = 0
        iHigh = 0
        i = 1
        k = 0
        Lens = Len(sCode)
        ' Stopping at Lens - 1 leaves the final outer } unread, so i never passes iRow when
        ' iRowCol(i, k) is written.
        For j = 1 To Lens - 1
            sCodeTemp1 = Mid(sCode, j, 1)
            sCodeTemp2 = Mid(sCode, j + 1, 1)
            If sCodeTemp1 = "{" Then
                iTemp = iTemp + 1
            End If
            If iTemp = 2 Then
                ' A value starts where a digit or minus sign follows "{" or a space, matching the
                ' start test in readData3.
                If (sCodeTemp1 = "{" Or sCodeTemp1 = " ") And (IsNumeric(sCodeTemp2) Or sCodeTemp2 = "-") Then
                    iHighTemp = iHighTemp + 1
                End If
            End If
            If sCodeTemp1 = "}" Then
                iTemp = iTemp - 1
                If iHighTemp > iHigh Then iHigh = iHighTemp
                If iTemp = 0 Then
                    i = i + 1
                    k = 0
                End If
                If iTemp <> 0 Then
                    k = k + 1
                End If
                ' Index k = 0 only receives the zero written when a row closes. Cells start at k =
                ' 1.
                iRowCol(i, k) = iHighTemp
                iHighTemp = 0
            End If

        Next
    End Sub

    'Redimention the arrary
    Private Sub redimArray()
        ReDim dData3(iRow, iCol, iHigh)
    End Sub
    Private Sub readData3()
        Dim j, k, iEnd As Integer
        Dim sCodeTemp1 As String, sCodeTemp2 As String
        Dim Lens As Long
        Lens = Len(sCode)
        'pointer which record the step of data
        Dim i, m As Integer, iHighTemp As Integer
        i = 1
        m = 1
        iHighTemp = 0
        Dim btypePos As Boolean = False 'data type of data { num },  if it is false is mean at this point is not data
        Dim btypeNeg As Boolean = False 'data type of data{   } if it is false is mean at this point is not data
        For j = 1 To Lens - 1
            sCodeTemp1 = Mid(sCode, j, 1)
            sCodeTemp2 = Mid(sCode, j + 1, 1)


            '' Reset the point of Header First number
            If (sCodeTemp1 = "{" Or sCodeTemp1 = " ") And (IsNumeric(sCodeTemp2) Or sCodeTemp2 = "-") Then
                k = j + 1
                btypePos = True
                btypeNeg = False
            End If

            '' Reset the Point of Negative
            If IsNumeric(sCodeTemp1) And (sCodeTemp2 = " " Or sCodeTemp2 = "}") Then
                iEnd = j
                btypeNeg = True
            End If

            '' Read the Data
            If (btypePos And btypeNeg) Then
                ' Cells that countData found empty hold no values.
                Do While iRowCol(i, m) = 0
                    m = m + 1
                    If m > iCol Then
                        m = 1
                        i = i + 1
                    End If
                Loop
                iHighTemp = iHighTemp + 1
                dData3(i, m, iHighTemp) = Val(Mid(sCode, k, iEnd - k + 1))
                btypePos = False
                btypeNeg = False
                ' A cell is full once it holds as many values as countData found for it. The next
                ' value then goes to the next cell, and after iCol cells to the next row.
                If iHighTemp >= iRowCol(i, m) Then
                    iHighTemp = 0
                    m = m + 1
                End If
                If m > iCol Then
                    m = 1
                    i = i + 1
                End If
            End If


        Next
    End Sub
End Module
