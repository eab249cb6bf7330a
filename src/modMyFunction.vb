''' <summary>
''' Shared helpers for a statistical program, in three groups. The first turns numbers into text,
''' padded to fixed column widths, with the decimal separator picked by the module-level
''' isDecimalComma flag. The second checks the loaded data groups and appends messages to the shared
''' sDocu text. The third holds numeric routines for confidence limits, degrees of freedom,
''' correlation, ranks, determinants, run probabilities and column rotations. Most formatters finish
''' by passing their text through choosePorC, so the separator rule is kept in one place. The
''' writers that switch on bFreeDeci use their own compact format when it is set, and otherwise fall
''' back to the fixed-decimal writers with the global iDeci. The data helpers read shared state
''' (iGroupSu, iElement, dData, dSum, dSqSum, dSampleVar, dMean, dSE, iLess), which must be filled
''' before they are called, and group elements are indexed from 1.
''' </summary>
Module modMyFunction
    ''' <summary>
    ''' Converts user-typed text to point form when the comma mode is on, so that later parsing sees
    ''' a dot; in point mode the text is returned unchanged, commas and all.
    ''' </summary>
    Public Function numCP(ByVal sComma As String) As String
        If isDecimalComma Then
            numCP = Replace(sComma, ",", ".")
        Else
            numCP = sComma
        End If
    End Function

    ''' <summary>
    ''' Val only recognises a dot as the decimal point and stops at the first other character, so
    ''' Val("3,5") gives 3. In comma mode the comma is swapped first, and "3,5" becomes 3.5. Text
    ''' that does not start with a number gives 0 instead of an error.
    ''' </summary>
    Function strToDouble(ByVal sRead As String) As Double
        If isDecimalComma Then
            strToDouble = Val(Replace(sRead, ",", "."))
        Else
            strToDouble = Val(sRead)
        End If
    End Function
    ''' <summary>
    ''' Builds a two-line notice naming the active separator, followed by a blank line, for display
    ''' above results.
    ''' </summary>
    Public Function writePointOrComma() As String
        writePointOrComma = ""
        If Not isDecimalComma Then
            writePointOrComma &= "Your current decimal separator is point(.)" + vbCrLf
            writePointOrComma &= "To change this, Tools - Options - Decimal separator - OK"
        Else
            writePointOrComma &= "Your current decimal separator is comma(,)" + vbCrLf
            writePointOrComma &= "To change this, Tools - Options - Decimal separator - OK"
        End If
        writePointOrComma &= vbCrLf & vbCrLf
    End Function
    ''' <summary>
    ''' Normalises every separator in already formatted text to the chosen style: in comma mode
    ''' "3.14" becomes "3,14", and in point mode "3,14" becomes "3.14". It replaces every
    ''' occurrence, so it must only get text with no other meaningful commas or dots.
    ''' </summary>
    Function choosePorC(ByVal sWrite As String) As String
        choosePorC = ""
        If isDecimalComma Then
            choosePorC = Replace(sWrite, ".", ",")
        Else
            choosePorC = Replace(sWrite, ",", ".")
        End If
    End Function
    ''' <summary>
    ''' Right-aligns an integer in a field of width i by putting spaces before it:
    ''' writeIntegerRight(5, 42) gives "   42". If the number is wider than i, the loop runs zero
    ''' times and the number comes back unpadded, never truncated.
    ''' </summary>
    Public Function writeIntegerRight(ByVal i As Integer, ByVal iExp As Integer) As String
        Dim j As Integer
        writeIntegerRight = ""
        Dim t As Integer = i - Len(CStr(iExp))
        For j = 1 To t
            writeIntegerRight &= " "
        Next j
        writeIntegerRight &= iExp
    End Function
    ''' <summary>
    ''' Same padding count as writeIntegerRight, but the spaces go after the number, giving a
    ''' left-aligned field: (5, 42) gives "42   ".
    ''' </summary>
    Public Function writeIntegerLeft(ByVal i As Integer, ByVal iExp As Integer) As String
        Dim j As Integer
        writeIntegerLeft = ""
        Dim t As Integer = i - Len(CStr(iExp))
        For j = 1 To t
            writeIntegerLeft &= " "
        Next j
        writeIntegerLeft = iExp & writeIntegerLeft
    End Function
    ''' <summary>
    ''' Long version of writeIntegerRight; a negative pad count again means no padding.
    ''' </summary>
    Public Function writeLongRight(ByVal i As Integer, ByVal lExp As Long) As String
        Dim j As Integer
        writeLongRight = ""
        Dim t As Integer = i - Len(CStr(lExp))
        For j = 1 To t
            writeLongRight &= " "
        Next j
        writeLongRight &= lExp
    End Function
    ''' <summary>
    ''' Formats a Single with a fixed number of decimals and then right-aligns it in iTotal
    ''' characters.
    ''' </summary>
    Public Function writeSingleRight(ByVal iTotal As Integer, ByVal iDecimal As Integer, ByVal X As Single) As String
        Dim sExit As String
        writeSingleRight = ""
        ' Only 0 to 6 decimals have their own pattern; any other iDecimal, negative ones included,
        ' falls through to four decimals.
        If iDecimal = 0 Then
            sExit = Format$(X, "0")
        ElseIf iDecimal = 1 Then
            sExit = Format$(X, "0.0")
        ElseIf iDecimal = 2 Then
            sExit = Format$(X, "0.00")
        ElseIf iDecimal = 3 Then
            sExit = Format$(X, "0.000")
        ElseIf iDecimal = 4 Then
            sExit = Format$(X, "0.0000")
        ElseIf iDecimal = 5 Then
            sExit = Format$(X, "0.00000")
        ElseIf iDecimal = 6 Then
            sExit = Format$(X, "0.000000")
        Else
            sExit = Format$(X, "0.0000")
        End If
        Dim j As Integer
        ' The width is measured before the separator swap, which is safe because choosePorC
        ' replaces one character with one character and never changes the length.
        Dim t As Integer = iTotal - Len(sExit)
        For j = 1 To t
            writeSingleRight &= " "
        Next j
        writeSingleRight &= sExit
        ' Format$ follows the current culture's decimal sign, so the result is normalised here to
        ' the separator the user chose.
        writeSingleRight = choosePorC(writeSingleRight)
    End Function
    ''' <summary>
    ''' Fixed-decimal text with no padding, using the same 0–6 decimal rule as the padded writers:
    ''' writeDouble(2, 3.14159) gives "3.14". It is also the fallback for writeDFL and the final
    ''' step of sDiff.
    ''' </summary>
    Public Function writeDouble(ByVal iDecimal As Integer, ByVal X As Double) As String
        writeDouble = ""
        If iDecimal = 0 Then
            writeDouble = Format$(X, "0")
        ElseIf iDecimal = 1 Then
            writeDouble = Format$(X, "0.0")
        ElseIf iDecimal = 2 Then
            writeDouble = Format$(X, "0.00")
        ElseIf iDecimal = 3 Then
            writeDouble = Format$(X, "0.000")
        ElseIf iDecimal = 4 Then
            writeDouble = Format$(X, "0.0000")
        ElseIf iDecimal = 5 Then
            writeDouble = Format$(X, "0.00000")
        ElseIf iDecimal = 6 Then
            writeDouble = Format$(X, "0.000000")
        Else
            writeDouble = Format$(X, "0.0000")
        End If
        writeDouble = choosePorC(writeDouble)
    End Function
    ''' <summary>
    ''' Right-aligned fixed-decimal Double: writeDoubleRight(8, 2, 3.14159) formats "3.14" and then
    ''' adds 4 leading spaces. writeD3R, writeD4R and writeDAR all delegate here when free decimals
    ''' are off.
    ''' </summary>
    Public Function writeDoubleRight(ByVal iTotal As Integer, ByVal iDecimal As Integer, ByVal X As Double) As String
        Dim sExit As String
        writeDoubleRight = ""
        sExit = ""
        If iDecimal = 0 Then
            writeDoubleRight = Format$(X, "0")
        ElseIf iDecimal = 1 Then
            writeDoubleRight = Format$(X, "0.0")
        ElseIf iDecimal = 2 Then
            writeDoubleRight = Format$(X, "0.00")
        ElseIf iDecimal = 3 Then
            writeDoubleRight = Format$(X, "0.000")
        ElseIf iDecimal = 4 Then
            writeDoubleRight = Format$(X, "0.0000")
        ElseIf iDecimal = 5 Then
            writeDoubleRight = Format$(X, "0.00000")
        ElseIf iDecimal = 6 Then
            writeDoubleRight = Format$(X, "0.000000")
        Else
            writeDoubleRight = Format$(X, "0.0000")
        End If
        Dim j As Integer
        ' A value wider than iTotal gives a non-positive count, so no spaces are added and the
        ' full text is kept.
        Dim t As Integer = iTotal - Len(writeDoubleRight)
        For j = 1 To t
            sExit &= " "
        Next j
        writeDoubleRight = sExit & writeDoubleRight
        writeDoubleRight = choosePorC(writeDoubleRight)
    End Function

    ''' <summary>
    ''' Formats a probability with the number of decimals held in the module-level iDeciP (4, 5, or
    ''' anything else, which means 6). Values too small to show a nonzero last digit are printed as
    ''' a "less than" marker instead.
    ''' </summary>
    Public Function writeProbRight(ByVal iTotal As Integer, ByVal X As Double) As String
        Dim sExit As String
        writeProbRight = ""
        sExit = ""
        ' Each threshold is half of the last displayed unit, so nothing is shown that would round
        ' to all zeros. With iDeciP = 4, 0.00003 prints as "<.0001", while 0.0123 prints as
        ' "0.0123". A value exactly at the threshold, or any negative value, also gets the marker.
        If iDeciP = 4 Then
            If X > 0.00005 Then
                writeProbRight = Format$(X, "0.0000")
            Else
                writeProbRight = "<.0001"
            End If
        ElseIf iDeciP = 5 Then
            If X > 0.000005 Then
                writeProbRight = Format$(X, "0.00000")
            Else
                writeProbRight = "<.00001"
            End If
        Else
            If X > 0.0000005 Then
                writeProbRight = Format$(X, "0.000000")
            Else
                writeProbRight = "<.000001"
            End If
        End If

        Dim j As Integer
        Dim t As Integer = iTotal - Len(writeProbRight)
        For j = 1 To t
            sExit += " "
        Next j
        writeProbRight = sExit + writeProbRight
        ' The marker literals are written with a dot, so they too pass through choosePorC and use
        ' the chosen separator.
        writeProbRight = choosePorC(writeProbRight)
    End Function

    ''' <summary>
    ''' Right-aligns X in its default CStr form, at whatever precision CStr gives. The pad count is
    ''' clamped at zero, so long values overflow the field rather than being cut.
    ''' </summary>
    Public Function writeDRight(ByVal iTotal As Integer, ByVal X As Double) As String
        Dim j As Integer
        writeDRight = ""
        Dim sExit As String = ""
        Dim t As Integer = iTotal - Len(CStr(X))
        If t < 0 Then t = 0
        For j = 1 To t
            writeDRight &= " "
        Next j
        sExit = writeDRight & X
        sExit = choosePorC(sExit)
        writeDRight = sExit
    End Function

    ''' <summary>
    ''' Left-aligned twin of writeDRight: the value comes first and the padding after it.
    ''' </summary>
    Public Function writeDLeft(ByVal iTotal As Integer, ByVal X As Double) As String
        Dim j As Integer
        writeDLeft = ""
        Dim sExit As String = ""
        Dim t As Integer = iTotal - Len(CStr(X))
        If t < 0 Then t = 0
        For j = 1 To t
            writeDLeft &= " "
        Next j
        sExit = X & writeDLeft
        sExit = choosePorC(sExit)
        writeDLeft = sExit
    End Function

    ''' <summary>
    ''' Single-precision version of writeDRight; CStr of a Single shows fewer digits than of the
    ''' same Double, which changes the width used for padding.
    ''' </summary>
    Public Function writeSRight(ByVal iTotal As Integer, ByVal X As Single) As String
        Dim j As Integer
        writeSRight = ""
        Dim sExit As String = ""
        Dim t As Integer = iTotal - Len(CStr(X))
        If t < 0 Then t = 0
        For j = 1 To t
            writeSRight &= " "
        Next j
        sExit = writeSRight & X
        sExit = choosePorC(sExit)
        writeSRight = sExit
    End Function
    ''' <summary>
    ''' Single-precision version of writeDLeft.
    ''' </summary>
    Public Function writeSLeft(ByVal iTotal As Integer, ByVal X As Single) As String
        Dim j As Integer
        writeSLeft = ""
        Dim sExit As String = ""
        Dim t As Integer = iTotal - Len(CStr(X))
        If t < 0 Then t = 0
        For j = 1 To t
            writeSLeft &= " "
        Next j
        sExit = X & writeSLeft
        sExit = choosePorC(sExit)
        writeSLeft = sExit
    End Function

    ''' <summary>
    ''' Left-aligned counterpart of writeDoubleRight: same decimal rule, with trailing spaces up to
    ''' iTotal. writeDAL uses it when free decimals are off.
    ''' </summary>
    Public Function writeDoubleLeft(ByVal iTotal As Integer, ByVal iDecimal As Integer, ByVal X As Double) As String
        Dim sExit As String
        writeDoubleLeft = ""
        sExit = ""
        If iDecimal = 0 Then
            writeDoubleLeft = Format$(X, "0")
        ElseIf iDecimal = 1 Then
            writeDoubleLeft = Format$(X, "0.0")
        ElseIf iDecimal = 2 Then
            writeDoubleLeft = Format$(X, "0.00")
        ElseIf iDecimal = 3 Then
            writeDoubleLeft = Format$(X, "0.000")
        ElseIf iDecimal = 4 Then
            writeDoubleLeft = Format$(X, "0.0000")
        ElseIf iDecimal = 5 Then
            writeDoubleLeft = Format$(X, "0.00000")
        ElseIf iDecimal = 6 Then
            writeDoubleLeft = Format$(X, "0.000000")
        Else
            writeDoubleLeft = Format$(X, "0.0000")
        End If
        Dim j As Integer
        Dim t As Integer = iTotal - Len(writeDoubleLeft)
        For j = 1 To t
            sExit = sExit & " "
        Next j
        writeDoubleLeft = writeDoubleLeft & sExit
        writeDoubleLeft = choosePorC(writeDoubleLeft)
    End Function
    ''' <summary>
    ''' Compact general-purpose format. Zero gives "0". Magnitudes below 1e-4 or above 1e7 switch to
    ''' scientific form with up to three mantissa decimals, so 0.00001234 gives "1.234e-5".
    ''' Everything else shows up to six decimals with trailing zeros dropped, so 2.5 gives "2.5".
    ''' </summary>
    Public Function writeDD(ByVal dValue As Double) As String
        writeDD = ""
        If dValue = 0.0 Then
            writeDD &= "0"
        ElseIf Math.Abs(dValue) < 1.0E-04 Then
            writeDD &= dValue.ToString("0.###e0")
        ElseIf Math.Abs(dValue) > 1.0E+07 Then
            writeDD &= dValue.ToString("0.###e0")
        Else
            writeDD &= Format$(dValue, "0.######")
        End If
        writeDD = choosePorC(writeDD)
    End Function
    ''' <summary>
    ''' Same rules and output as writeDD, under a shorter name; the overload below adds an explicit
    ''' decimal count.
    ''' </summary>
    Public Function wDD(ByVal dValue As Double) As String
        wDD = ""
        If dValue = 0.0 Then
            wDD &= "0"
        ElseIf Math.Abs(dValue) < 1.0E-04 Then
            wDD &= dValue.ToString("0.###e0")
        ElseIf Math.Abs(dValue) > 1.0E+07 Then
            wDD &= dValue.ToString("0.###e0")
        Else
            wDD &= Format$(dValue, "0.######")
        End If
        wDD = choosePorC(wDD)
    End Function
    ''' <summary>
    ''' Up to iDeci decimals with trailing zeros dropped: wDD(2.50, 3) gives "2.5". Here the
    ''' parameter iDeci hides the module-level iDeci, and a value of 2 or any value not listed (0
    ''' included) gives up to two decimals.
    ''' </summary>
    Public Function wDD(ByVal dValue As Double, ByVal iDeci As Integer) As String
        wDD = ""
        If iDeci = 1 Then
            wDD = dValue.ToString("0.#")
        ElseIf iDeci = 3 Then
            wDD = dValue.ToString("0.###")
        ElseIf iDeci = 4 Then
            wDD = dValue.ToString("0.####")
        ElseIf iDeci = 5 Then
            wDD = dValue.ToString("0.#####")
        ElseIf iDeci = 6 Then
            wDD = dValue.ToString("0.######")
        Else
            wDD = dValue.ToString("0.##")
        End If
        wDD = choosePorC(wDD)
    End Function
    ''' <summary>
    ''' Like the wDD overload, but the zeros are kept: wD(2.5, 3) gives "2.500". Unlisted counts, 0
    ''' included, give two decimals.
    ''' </summary>
    Public Function wD(ByVal dValue As Double, ByVal iDeci As Integer) As String
        wD = ""
        If iDeci = 1 Then
            wD = dValue.ToString("0.0")
        ElseIf iDeci = 3 Then
            wD = dValue.ToString("0.000")
        ElseIf iDeci = 4 Then
            wD = dValue.ToString("0.0000")
        ElseIf iDeci = 5 Then
            wD = dValue.ToString("0.00000")
        ElseIf iDeci = 6 Then
            wD = dValue.ToString("0.000000")
        Else
            wD = dValue.ToString("0.00")
        End If
        wD = choosePorC(wD)
    End Function
    ''' <summary>
    ''' Single-precision form of writeDD, with the same zero, scientific and six-decimal bands.
    ''' </summary>
    Public Function wSS(ByVal sValue As Single) As String
        wSS = ""
        If sValue = 0.0 Then
            wSS &= "0"
        ElseIf Math.Abs(sValue) < 1.0E-04 Then
            wSS &= sValue.ToString("0.###e0")
        ElseIf Math.Abs(sValue) > 1.0E+07 Then
            wSS &= sValue.ToString("0.###e0")
        Else
            wSS &= Format$(sValue, "0.######")
        End If
        wSS = choosePorC(wSS)
    End Function
    ''' <summary>
    ''' Right-aligned value for tables. When bFreeDeci is set it uses a compact form with up to
    ''' three decimals and switches to two-decimal scientific form below 1e-3 or above 1e7. When
    ''' bFreeDeci is not set it uses fixed decimals with the global iDeci.
    ''' </summary>
    Public Function writeD3R(ByVal iLen As Integer, ByVal dValue As Double) As String
        writeD3R = ""
        ' In free mode, 0.0005 gives "5e-4" and 12.3456 gives "12.346". Either result is then
        ' padded on the left to iLen characters.
        If bFreeDeci Then
            Dim sTemp As String = ""
            If dValue = 0.0 Then
                writeD3R &= "0"
            ElseIf Math.Abs(dValue) < 1.0E-03 Then
                writeD3R = dValue.ToString("0.##e0")
            ElseIf Math.Abs(dValue) > 1.0E+07 Then
                writeD3R &= dValue.ToString("0.##e0")
            Else
                writeD3R &= Format$(dValue, "0.###")
            End If
            Dim j As Integer
            Dim t As Integer = iLen - Len(writeD3R)
            For j = 1 To t
                sTemp &= " "
            Next j
            writeD3R = sTemp & writeD3R
        Else
            ' The fixed path takes its decimal count from the module-level iDeci, not from any
            ' argument, so changing that global changes every table printed through here.
            writeD3R = writeDoubleRight(iLen, iDeci, dValue)
        End If
        If isDecimalComma Then
            writeD3R = Replace(writeD3R, ".", ",")
        Else
            writeD3R = Replace(writeD3R, ",", ".")
        End If
        writeD3R = choosePorC(writeD3R)
    End Function
    ''' <summary>
    ''' Same as writeD3R but allows up to four plain decimals; the scientific cut-off stays at 1e-3
    ''' with a two-decimal mantissa, so 0.0005 still prints as "5e-4".
    ''' </summary>
    Public Function writeD4R(ByVal iLen As Integer, ByVal dValue As Double) As String
        writeD4R = ""
        If bFreeDeci Then
            Dim sTemp As String = ""
            If dValue = 0.0 Then
                writeD4R &= "0"
            ElseIf Math.Abs(dValue) < 1.0E-03 Then
                writeD4R = dValue.ToString("0.##e0")
            ElseIf Math.Abs(dValue) > 1.0E+07 Then
                writeD4R &= dValue.ToString("0.##e0")
            Else
                writeD4R &= Format$(dValue, "0.####")
            End If
            Dim j As Integer
            Dim t As Integer = iLen - Len(writeD4R)
            For j = 1 To t
                sTemp &= " "
            Next j
            writeD4R = sTemp & writeD4R
        Else
            writeD4R = writeDoubleRight(iLen, iDeci, dValue)
        End If
        writeD4R = choosePorC(writeD4R)
    End Function
    ''' <summary>
    ''' Right-aligned value whose free-format precision follows the global iDeci (0, 1, 3, 4, 5, 6,
    ''' with any other value meaning 2). The scientific threshold for each count is half of the last
    ''' displayed unit, so small values appear in exponent form instead of rounding to zero.
    ''' </summary>
    Public Function writeDAR(ByVal iLen As Integer, ByVal dValue As Double) As String
        writeDAR = ""
        If bFreeDeci Then
            Dim sTemp As String = ""

            ' With iDeci = 3, 0.0004 is below 0.0005 and prints as "4e-4", while 0.0006 prints as
            ' "0.001". With iDeci = 0, 0.3 prints as "3e-1".
            If iDeci = 0 Then
                If dValue = 0.0 Then
                    writeDAR &= "0"
                ElseIf Math.Abs(dValue) < 0.5 Then
                    writeDAR = dValue.ToString("0e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDAR &= dValue.ToString("0e0")
                Else
                    writeDAR &= Format$(dValue, "0")
                End If
            ElseIf iDeci = 1 Then
                If dValue = 0.0 Then
                    writeDAR &= "0"
                ElseIf Math.Abs(dValue) < 0.05 Then
                    writeDAR = dValue.ToString("0.#e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDAR &= dValue.ToString("0.#e0")
                Else
                    writeDAR &= Format$(dValue, "0.#")
                End If
            ElseIf iDeci = 3 Then
                If dValue = 0.0 Then
                    writeDAR &= "0"
                ElseIf Math.Abs(dValue) < 0.0005 Then
                    writeDAR = dValue.ToString("0.###e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDAR &= dValue.ToString("0.###e0")
                Else
                    writeDAR &= Format$(dValue, "0.###")
                End If
            ElseIf iDeci = 4 Then
                If dValue = 0.0 Then
                    writeDAR &= "0"
                ElseIf Math.Abs(dValue) < 0.00005 Then
                    writeDAR = dValue.ToString("0.####e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDAR &= dValue.ToString("0.####e0")
                Else
                    writeDAR &= Format$(dValue, "0.####")
                End If
            ElseIf iDeci = 5 Then
                If dValue = 0.0 Then
                    writeDAR &= "0"
                ElseIf Math.Abs(dValue) < 0.000005 Then
                    writeDAR = dValue.ToString("0.#####e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDAR &= dValue.ToString("0.#####e0")
                Else
                    writeDAR &= Format$(dValue, "0.#####")
                End If
            ElseIf iDeci = 6 Then
                If dValue = 0.0 Then
                    writeDAR &= "0"
                ElseIf Math.Abs(dValue) < 0.0000005 Then
                    writeDAR = dValue.ToString("0.######e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDAR &= dValue.ToString("0.######e0")
                Else
                    writeDAR &= Format$(dValue, "0.######")
                End If
            Else
                If dValue = 0.0 Then
                    writeDAR &= "0"
                ElseIf Math.Abs(dValue) < 0.005 Then
                    writeDAR = dValue.ToString("0.##e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDAR &= dValue.ToString("0.##e0")
                Else
                    writeDAR &= Format$(dValue, "0.##")
                End If
            End If
            Dim j As Integer
            Dim t As Integer = iLen - Len(writeDAR)
            For j = 1 To t
                sTemp &= " "
            Next j
            writeDAR = sTemp & writeDAR
        Else
            ' When free decimals are off, the same iDeci feeds the fixed-width path, so both modes
            ' agree on the decimal count.
            writeDAR = writeDoubleRight(iLen, iDeci, dValue)
        End If
        writeDAR = choosePorC(writeDAR)
    End Function
    ''' <summary>
    ''' Left-aligned twin of writeDAR: identical precision bands, but the padding goes after the
    ''' text, and the fixed mode uses writeDoubleLeft.
    ''' </summary>
    Public Function writeDAL(ByVal iLen As Integer, ByVal dValue As Double) As String
        writeDAL = ""
        If bFreeDeci Then
            Dim sTemp As String = ""

            If iDeci = 0 Then
                If dValue = 0.0 Then
                    writeDAL &= "0"
                ElseIf Math.Abs(dValue) < 0.5 Then
                    writeDAL = dValue.ToString("0e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDAL &= dValue.ToString("0e0")
                Else
                    writeDAL &= Format$(dValue, "0")
                End If
            ElseIf iDeci = 1 Then
                If dValue = 0.0 Then
                    writeDAL &= "0"
                ElseIf Math.Abs(dValue) < 0.05 Then
                    writeDAL = dValue.ToString("0.#e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDAL &= dValue.ToString("0.#e0")
                Else
                    writeDAL &= Format$(dValue, "0.#")
                End If
            ElseIf iDeci = 3 Then
                If dValue = 0.0 Then
                    writeDAL &= "0"
                ElseIf Math.Abs(dValue) < 0.0005 Then
                    writeDAL = dValue.ToString("0.###e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDAL &= dValue.ToString("0.###e0")
                Else
                    writeDAL &= Format$(dValue, "0.###")
                End If
            ElseIf iDeci = 4 Then
                If dValue = 0.0 Then
                    writeDAL &= "0"
                ElseIf Math.Abs(dValue) < 0.00005 Then
                    writeDAL = dValue.ToString("0.####e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDAL &= dValue.ToString("0.####e0")
                Else
                    writeDAL &= Format$(dValue, "0.####")
                End If
            ElseIf iDeci = 5 Then
                If dValue = 0.0 Then
                    writeDAL &= "0"
                ElseIf Math.Abs(dValue) < 0.000005 Then
                    writeDAL = dValue.ToString("0.#####e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDAL &= dValue.ToString("0.#####e0")
                Else
                    writeDAL &= Format$(dValue, "0.#####")
                End If
            ElseIf iDeci = 6 Then
                If dValue = 0.0 Then
                    writeDAL &= "0"
                ElseIf Math.Abs(dValue) < 0.0000005 Then
                    writeDAL = dValue.ToString("0.######e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDAL &= dValue.ToString("0.######e0")
                Else
                    writeDAL &= Format$(dValue, "0.######")
                End If
            Else
                If dValue = 0.0 Then
                    writeDAL &= "0"
                ElseIf Math.Abs(dValue) < 0.005 Then
                    writeDAL = dValue.ToString("0.##e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDAL &= dValue.ToString("0.##e0")
                Else
                    writeDAL &= Format$(dValue, "0.##")
                End If
            End If
            Dim j As Integer
            Dim t As Integer = iLen - Len(writeDAL)
            For j = 1 To t
                sTemp &= " "
            Next j
            writeDAL = writeDAL & sTemp
        Else
            writeDAL = writeDoubleLeft(iLen, iDeci, dValue)
        End If
        writeDAL = choosePorC(writeDAL)
    End Function
    ''' <summary>
    ''' writeDAR's precision bands with no padding at all, for values placed inside running text.
    ''' </summary>
    Public Function writeDFL(ByVal dValue As Double) As String
        writeDFL = ""
        Dim sTemp As String
        If bFreeDeci Then
            sTemp = ""
            If iDeci = 0 Then
                If dValue = 0.0 Then
                    writeDFL &= "0"
                ElseIf Math.Abs(dValue) < 0.5 Then
                    writeDFL = dValue.ToString("0e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDFL &= dValue.ToString("0e0")
                Else
                    writeDFL &= Format$(dValue, "0")
                End If
            ElseIf iDeci = 1 Then
                If dValue = 0.0 Then
                    writeDFL &= "0"
                ElseIf Math.Abs(dValue) < 0.05 Then
                    writeDFL = dValue.ToString("0.#e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDFL &= dValue.ToString("0.#e0")
                Else
                    writeDFL &= Format$(dValue, "0.#")
                End If
            ElseIf iDeci = 3 Then
                If dValue = 0.0 Then
                    writeDFL &= "0"
                ElseIf Math.Abs(dValue) < 0.0005 Then
                    writeDFL = dValue.ToString("0.###e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDFL &= dValue.ToString("0.###e0")
                Else
                    writeDFL &= Format$(dValue, "0.###")
                End If
            ElseIf iDeci = 4 Then
                If dValue = 0.0 Then
                    writeDFL &= "0"
                ElseIf Math.Abs(dValue) < 0.00005 Then
                    writeDFL = dValue.ToString("0.####e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDFL &= dValue.ToString("0.####e0")
                Else
                    writeDFL &= Format$(dValue, "0.####")
                End If
            ElseIf iDeci = 5 Then
                If dValue = 0.0 Then
                    writeDFL &= "0"
                ElseIf Math.Abs(dValue) < 0.000005 Then
                    writeDFL = dValue.ToString("0.#####e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDFL &= dValue.ToString("0.#####e0")
                Else
                    writeDFL &= Format$(dValue, "0.#####")
                End If
            ElseIf iDeci = 6 Then
                If dValue = 0.0 Then
                    writeDFL &= "0"
                ElseIf Math.Abs(dValue) < 0.0000005 Then
                    writeDFL = dValue.ToString("0.######e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDFL &= dValue.ToString("0.######e0")
                Else
                    writeDFL &= Format$(dValue, "0.######")
                End If
            Else
                If dValue = 0.0 Then
                    writeDFL &= "0"
                ElseIf Math.Abs(dValue) < 0.005 Then
                    writeDFL = dValue.ToString("0.##e0")
                ElseIf Math.Abs(dValue) > 1.0E+07 Then
                    writeDFL &= dValue.ToString("0.##e0")
                Else
                    writeDFL &= Format$(dValue, "0.##")
                End If
            End If
        Else
            ' Fixed mode gives exactly iDeci decimals through writeDouble, trailing zeros
            ' included, unlike the free mode, which drops them.
            writeDFL = writeDouble(iDeci, dValue)
        End If
        writeDFL = choosePorC(writeDFL)
    End Function
    ''' <summary>
    ''' Single-precision version of writeDAR. Its fixed mode goes through writeSingleRight, so
    ''' Format$ rounds the Single's own value.
    ''' </summary>
    Public Function writeSAR(ByVal iLen As Integer, ByVal sValue As Single) As String
        writeSAR = ""
        If bFreeDeci Then
            Dim sTemp As String = ""
            If iDeci = 0 Then
                If sValue = 0.0 Then
                    writeSAR &= "0"
                ElseIf Math.Abs(sValue) < 0.5 Then
                    writeSAR = sValue.ToString("0e0")
                ElseIf Math.Abs(sValue) > 1.0E+07 Then
                    writeSAR &= sValue.ToString("0e0")
                Else
                    writeSAR &= Format$(sValue, "0")
                End If
            ElseIf iDeci = 1 Then
                If sValue = 0.0 Then
                    writeSAR &= "0"
                ElseIf Math.Abs(sValue) < 0.05 Then
                    writeSAR = sValue.ToString("0.#e0")
                ElseIf Math.Abs(sValue) > 1.0E+07 Then
                    writeSAR &= sValue.ToString("0.#e0")
                Else
                    writeSAR &= Format$(sValue, "0.#")
                End If
            ElseIf iDeci = 3 Then
                If sValue = 0.0 Then
                    writeSAR &= "0"
                ElseIf Math.Abs(sValue) < 0.0005 Then
                    writeSAR = sValue.ToString("0.###e0")
                ElseIf Math.Abs(sValue) > 1.0E+07 Then
                    writeSAR &= sValue.ToString("0.###e0")
                Else
                    writeSAR &= Format$(sValue, "0.###")
                End If
            ElseIf iDeci = 4 Then
                If sValue = 0.0 Then
                    writeSAR &= "0"
                ElseIf Math.Abs(sValue) < 0.00005 Then
                    writeSAR = sValue.ToString("0.####e0")
                ElseIf Math.Abs(sValue) > 1.0E+07 Then
                    writeSAR &= sValue.ToString("0.####e0")
                Else
                    writeSAR &= Format$(sValue, "0.####")
                End If
            ElseIf iDeci = 5 Then
                If sValue = 0.0 Then
                    writeSAR &= "0"
                ElseIf Math.Abs(sValue) < 0.000005 Then
                    writeSAR = sValue.ToString("0.#####e0")
                ElseIf Math.Abs(sValue) > 1.0E+07 Then
                    writeSAR &= sValue.ToString("0.#####e0")
                Else
                    writeSAR &= Format$(sValue, "0.#####")
                End If
            ElseIf iDeci = 6 Then
                If sValue = 0.0 Then
                    writeSAR &= "0"
                ElseIf Math.Abs(sValue) < 0.0000005 Then
                    writeSAR = sValue.ToString("0.######e0")
                ElseIf Math.Abs(sValue) > 1.0E+07 Then
                    writeSAR &= sValue.ToString("0.######e0")
                Else
                    writeSAR &= Format$(sValue, "0.######")
                End If
            Else
                If sValue = 0.0 Then
                    writeSAR &= "0"
                ElseIf Math.Abs(sValue) < 0.005 Then
                    writeSAR = sValue.ToString("0.##e0")
                ElseIf Math.Abs(sValue) > 1.0E+07 Then
                    writeSAR &= sValue.ToString("0.##e0")
                Else
                    writeSAR &= Format$(sValue, "0.##")
                End If
            End If
            Dim j As Integer
            Dim t As Integer = iLen - Len(writeSAR)
            For j = 1 To t
                sTemp &= " "
            Next j
            writeSAR = sTemp & writeSAR
        Else
            writeSAR = writeSingleRight(iLen, iDeci, sValue)
        End If
        writeSAR = choosePorC(writeSAR)
    End Function
    ''' <summary>
    ''' Renders a comparison against a cut-off, such as " &lt; 0.05" when dValue is smaller and "
    ''' &gt; 0.05" otherwise; equal values also take the "&gt;" branch.
    ''' </summary>
    Public Function writeLT(ByVal dValue As Double, ByVal sValue As Single) As String
        writeLT = ""
        If (dValue < sValue) Then
            writeLT &= " < " & sValue
        Else
            writeLT &= " > " & sValue
        End If
        writeLT = choosePorC(writeLT)
    End Function
    ''' <summary>
    ''' Right-aligns text in iLength characters; longer text is returned whole, never trimmed.
    ''' </summary>
    Public Function writeStringRight(ByVal iLength As Integer, ByVal sWrite As String) As String
        Dim i, t As Integer
        writeStringRight = ""
        t = iLength - Len(sWrite)
        If t < 0 Then t = 0
        For i = 1 To t
            writeStringRight &= " "
        Next i
        writeStringRight &= sWrite
    End Function
    ''' <summary>
    ''' Left-aligns text with trailing spaces; as with writeStringRight, overlong text is not
    ''' trimmed.
    ''' </summary>
    Public Function writeStringLeft(ByVal iLength As Integer, ByVal sWrite As String) As String
        Dim i, t As Integer
        writeStringLeft = ""
        t = iLength - Len(sWrite)
        If t < 0 Then t = 0
        writeStringLeft &= sWrite
        For i = 1 To t
            writeStringLeft &= " "
        Next i
    End Function
    ''' <summary>
    ''' Repeats only the first character of sSymbol, so ("=-", 3) gives "===". An empty symbol or a
    ''' count of 0 or less gives an empty string.
    ''' </summary>
    Public Function writeSymbol(ByVal iHowMany As Integer, ByVal sSymbol As String) As String
        Dim i As Integer
        Dim sMe As String
        writeSymbol = ""
        sMe = Mid$(sSymbol, 1, 1)
        For i = 1 To iHowMany
            writeSymbol &= sMe
        Next i
    End Function

    ''' <summary>
    ''' Lower confidence limit for group lG: the mean minus a critical value from findTfromRight
    ''' times dSE(lG).
    ''' </summary>
    Public Function findLowCI(ByVal lG As Long, ByVal sPercent As Single, ByVal lDOF As Long) As Double
        Dim dProb As Double
        Dim dProbT As Double
        ' Converts a two-sided level in percent into one tail's area: 95 gives (5/2)/100 = 0.025,
        ' which is the right-tail probability looked up for lDOF degrees of freedom.
        dProb = ((100 - sPercent) / 2) / 100
        dProbT = findTfromRight(CInt(lDOF), dProb)
        findLowCI = dMean(lG) - (dProbT * dSE(lG))
    End Function
    ''' <summary>
    ''' Upper limit matching findLowCI: the same critical value added instead of subtracted, so the
    ''' two limits are symmetric about dMean(lG).
    ''' </summary>
    Public Function findHighCI(ByVal lG As Long, ByVal sPercent As Single, ByVal lDOF As Long) As Double
        Dim dProb As Double
        Dim dProbT As Double
        dProb = ((100 - sPercent) / 2) / 100
        dProbT = findTfromRight(CInt(lDOF), dProb)
        findHighCI = dMean(lG) + (dProbT * dSE(lG))
    End Function
    ''' <summary>
    ''' Like findLowCI, but the spread term is built from a supplied dSigma divided by the square
    ''' root of the group's element count, instead of dSE.
    ''' </summary>
    Public Function findLowCIwithSigma(ByVal lG As Long, ByVal sPercent As Single, ByVal lDOF As Long, ByVal dSigma As Double) As Double
        Dim dProb As Double
        Dim dProbT As Double
        dProb = ((100 - sPercent) / 2) / 100
        dProbT = findTfromRight(CInt(lDOF), dProb)
        findLowCIwithSigma = dMean(lG) - (dProbT * dSigma / (iElement(lG) ^ 0.5))
    End Function
    ''' <summary>
    ''' Upper limit matching findLowCIwithSigma.
    ''' </summary>
    Public Function findHighCIwithSigma(ByVal lG As Long, ByVal sPercent As Single, ByVal lDOF As Long, ByVal dSigma As Double) As Double
        Dim dProb As Double
        Dim dProbT As Double
        dProb = ((100 - sPercent) / 2) / 100
        dProbT = findTfromRight(CInt(lDOF), dProb)
        findHighCIwithSigma = dMean(lG) + (dProbT * dSigma / (iElement(lG) ^ 0.5))
    End Function
    ''' <summary>
    ''' Uses findZfromRight, so no degrees of freedom are involved: at 95 percent it looks up the
    ''' 0.025 right tail and subtracts that many dSigma/sqrt(n) from the mean.
    ''' </summary>
    Public Function findLowCIwithNormalSigma(ByVal lG As Long, ByVal sPercent As Single, ByVal dSigma As Double) As Double
        Dim dProb As Double
        Dim dProbT As Double
        dProb = ((100 - sPercent) / 2) / 100
        dProbT = findZfromRight(dProb)
        findLowCIwithNormalSigma = dMean(lG) - (dProbT * dSigma / (iElement(lG) ^ 0.5))
    End Function
    ''' <summary>
    ''' Upper limit matching findLowCIwithNormalSigma.
    ''' </summary>
    Public Function findHighCIwithNormalSigma(ByVal lG As Long, ByVal sPercent As Single, ByVal dSigma As Double) As Double
        Dim dProb As Double
        Dim dProbT As Double
        dProb = ((100 - sPercent) / 2) / 100
        dProbT = findZfromRight(dProb)
        findHighCIwithNormalSigma = dMean(lG) + (dProbT * dSigma / (iElement(lG) ^ 0.5))
    End Function
    ''' <summary>
    ''' Pooled degrees of freedom, n1 + n2 - 2: groups of 5 and 10 give 13.
    ''' </summary>
    Public Function findDFwhenEqualSD(ByVal i1 As Long, ByVal i2 As Long) As Long
        findDFwhenEqualSD = iElement(i1) - 1 + (iElement(i2) - 1)
    End Function
    ''' <summary>
    ''' Separate-variance degrees of freedom. Each group contributes a term a = variance / n. The
    ''' result is (a1 + a2)^2 divided by a1^2/(n1-1) + a2^2/(n2-1).
    ''' </summary>
    Public Function findDFwhenUnequalSD(ByVal i1 As Long, ByVal i2 As Long) As Long
        Dim dNumerator As Double
        Dim dDenominator As Double
        Dim dAns As Double
        dNumerator = (dSampleVar(i1) / iElement(i1) + dSampleVar(i2) / iElement(i2)) ^ 2
        ' Example: variances 4 and 9 with n1 = 5 and n2 = 10 give a1 = 0.8 and a2 = 0.9. The
        ' numerator is 1.7^2 = 2.89 and the denominator is 0.64/4 + 0.81/9 = 0.25, so the ratio is
        ' 11.56.
        dDenominator = ((dSampleVar(i1) / iElement(i1)) ^ 2) / (iElement(i1) - 1) + ((dSampleVar(i2) / iElement(i2)) ^ 2) / (iElement(i2) - 1)
        dAns = dNumerator / dDenominator
        ' CInt rounds to the nearest whole number, with halves going to the even neighbour, so
        ' 11.56 becomes 12.
        findDFwhenUnequalSD = CInt(dAns)
    End Function
    ''' <summary>
    ''' Pooled standard deviation. Each variance is weighted by its degrees of freedom: with n = 5
    ''' and 10 and variances 4 and 9, that is (16 + 81)/13 ≈ 7.46, whose square root is ≈ 2.73.
    ''' </summary>
    Public Function findPooledSD(ByVal i1 As Long, ByVal i2 As Long) As Double
        Dim dPooledVar As Double
        dPooledVar = ((iElement(i1) - 1) * dSampleVar(i1) + (iElement(i2) - 1) * dSampleVar(i2)) / (iElement(i1) + iElement(i2) - 2)
        findPooledSD = dPooledVar ^ 0.5
    End Function

    ''' <summary>
    ''' Sum of element-wise products of two groups, paired by position.
    ''' </summary>
    Public Function findSumXY(ByVal G1 As Long, ByVal G2 As Long) As Double
        Dim i As Integer
        Dim l As Long = iElement(G1)
        ' Only as many pairs as the shorter group has are used, so extra elements in the longer
        ' group are ignored.
        If iElement(G1) > iElement(G2) Then l = iElement(G2)
        Dim dPro As Double
        findSumXY = 0.0#
        For i = 1 To l
            dPro = dData(G1, i) * dData(G2, i)
            findSumXY += dPro
        Next i
    End Function
    ''' <summary>
    ''' Chooses more decimals as the magnitude shrinks, so small values keep about two significant
    ''' digits: 0.0456 falls in the below-0.1 band and prints as "0.046", while 12.3 prints as
    ''' "12.30".
    ''' </summary>
    Public Function writeWithSigDigit(ByVal X As Double, ByVal i As Integer) As String
        If Math.Abs(X) < 0.0001 Then
            writeWithSigDigit = Format(X, "0.000000")
        ElseIf Math.Abs(X) < 0.001 Then
            writeWithSigDigit = Format(X, "0.00000")
        ElseIf Math.Abs(X) < 0.01 Then
            writeWithSigDigit = Format(X, "0.0000")
        ElseIf Math.Abs(X) < 0.1 Then
            writeWithSigDigit = Format(X, "0.000")
        Else
            writeWithSigDigit = Format(X, "0.00")
        End If
        writeWithSigDigit = choosePorC(writeWithSigDigit)
    End Function
    ''' <summary>
    ''' Reads a fraction that may be typed as a percent: "5 %" loses its spaces and percent sign and
    ''' becomes 5/100 = 0.05, while "0.05" is taken as it is.
    ''' </summary>
    Public Function changePercent2Decimal(ByVal cPercent As String, ByVal sDefault As Single) As Single
        Dim s As String = Trim(cPercent)
        s = Replace(s, " ", "")
        Dim t As String = Replace(s, "%", "")
        ' A percent sign was present when removing it shortened the text; only then is the number
        ' divided by 100.
        If Len(s) > Len(t) Then
            If (IsNumeric(t)) Then
                changePercent2Decimal = CSng(t) / 100
            Else
                changePercent2Decimal = sDefault
            End If
        Else
            If (IsNumeric(s)) Then
                changePercent2Decimal = CSng(s)
            Else
                changePercent2Decimal = sDefault
            End If
        End If
        ' Any result not strictly between 0 and 1 is replaced by sDefault, so a bare "5" (meaning
        ' 5, not 5 %) falls back to the default, as does anything non-numeric.
        If changePercent2Decimal <= 0 Or changePercent2Decimal >= 1 Then changePercent2Decimal = sDefault
    End Function
    ''' <summary>
    ''' True when each group has the same element count as group 1. On a mismatch it appends an
    ''' explanation listing every group's count to sDocu, and the caller decides what to do next.
    ''' </summary>
    Public Function isEqualNoOfElement() As Boolean
        Dim j As Integer
        Dim sExit As String
        sExit = ""
        isEqualNoOfElement = True
        ' With iGroupSu at 0 the loop does not run and the result stays True.
        For j = 1 To iGroupSu
            If Not iElement(1) = iElement(j) Then
                isEqualNoOfElement = False
                Exit For
            End If
        Next j

        If Not isEqualNoOfElement Then
            sExit &= "All groups must have the same number of elements!" + vbCrLf + vbCrLf
            For j = 1 To iGroupSu
                sExit &= "    N(X" & j & ") = " & iElement(j) & vbCrLf
            Next j
            sExit &= vbCrLf + vbCrLf
            sDocu += sExit
        End If
    End Function
    ''' <summary>
    ''' Two-group version of isEqualNoOfElement: it compares groups 1 and 2 only and writes the same
    ''' kind of message to sDocu when they differ.
    ''' </summary>
    Public Function isEqualNoOfElementTwoSamples() As Boolean
        Dim j As Integer
        Dim sExit As String
        sExit = ""
        isEqualNoOfElementTwoSamples = True
        If iElement(1) = iElement(2) Then
            isEqualNoOfElementTwoSamples = True
        Else
            isEqualNoOfElementTwoSamples = False
        End If

        If Not isEqualNoOfElementTwoSamples Then
            sExit &= "Two samples must have the same number of elements!" + vbCrLf + vbCrLf
            For j = 1 To 2
                sExit &= "    N(X" & j & ") = " & iElement(j) & vbCrLf
            Next j
            sExit &= vbCrLf + vbCrLf
            sDocu += sExit
        End If
    End Function
    ''' <summary>
    ''' True only for exactly two groups holding exactly two elements each.
    ''' </summary>
    Public Function isTwoByTwoSample() As Boolean
        isTwoByTwoSample = False
        If iGroupSu = 2 AndAlso iElement(1) = 2 AndAlso iElement(2) = 2 Then
            isTwoByTwoSample = True
        Else
            isTwoByTwoSample = False
        End If
    End Function
    ''' <summary>
    ''' True only if every element of group iGr is exactly 0 or 1. The loop stops at the first other
    ''' value; an empty group returns False because the loop never runs.
    ''' </summary>
    Public Function is0and1Only(ByVal iGr As Integer) As Boolean
        Dim i As Integer
        Dim l As Integer = iElement(iGr)
        is0and1Only = False
        For i = 1 To l
            If dData(iGr, i) = 0.0 Or dData(iGr, i) = 1.0 Then
                is0and1Only = True
            Else
                is0and1Only = False
                Exit For
            End If
        Next i
    End Function
    ''' <summary>
    ''' Requires the two group totals in dSum to be exactly equal as Doubles; any difference,
    ''' however small, fails.
    ''' </summary>
    Public Function isEqualSum() As Boolean
        Dim sExit As String
        isEqualSum = True
        If Not dSum(1) = dSum(2) Then
            isEqualSum = False
            sExit = vbCrLf & "  SUMS OF ELEMENTS OF EACH GROUP MUST BE EQUAL!" & vbCrLf
            sExit &= "    SUM OF ELEMENTS IN GROUP 1 = " & Format$(dSum(1), "0.0#####") + vbCrLf
            sExit &= "    SUM OF ELEMENTS IN GROUP 2 = " & Format$(dSum(2), "0.0#####") + vbCrLf
            sExit &= vbCrLf

            sDocu &= sExit
            ' Unlike isTwoGroup and isAtLeastTwoGroup, this check sends the accumulated text out
            ' at once through writeTheResults, so callers need not do it themselves.
            writeTheResults()
        End If
    End Function
    ''' <summary>
    ''' Needs at least two groups, the same test as isAtLeastTwoGroup; only the message added to
    ''' sDocu differs. No output is triggered here.
    ''' </summary>
    Public Function isTwoGroup() As Boolean
        If (iGroupSu < 2) Then
            isTwoGroup = False
            sDocu += "TWO GROUPS OF DATA ARE REQUIRED!" + vbCrLf
        Else
            isTwoGroup = True
        End If
    End Function
    ''' <summary>
    ''' Appends its message to sDocu without calling writeTheResults, leaving output to the caller.
    ''' </summary>
    Public Function isAtLeastTwoGroup() As Boolean
        If (iGroupSu < 2) Then
            isAtLeastTwoGroup = False
            sDocu += "AT LEAST TWO GROUPS OF DATA ARE REQUIRED!" + vbCrLf
        Else
            isAtLeastTwoGroup = True
        End If
    End Function
    ''' <summary>
    ''' On failure appends the message and immediately calls writeTheResults.
    ''' </summary>
    Public Function isAtLeastThreeGroup() As Boolean
        Dim sExit As String = ""
        If (iGroupSu < 3) Then
            isAtLeastThreeGroup = False
            sExit &= vbCrLf
            sExit &= "  AT LEAST THREE GROUPS OF DATA ARE REQUIRED!"
            sExit &= vbCrLf
            sDocu &= sExit
            writeTheResults()
        Else
            isAtLeastThreeGroup = True
        End If
    End Function
    ''' <summary>
    ''' Only group 1's count is tested, so callers that need the limit for every group must first
    ''' make sure the counts are equal.
    ''' </summary>
    Public Function isLessEqualSevenElement() As Boolean
        Dim sExit As String
        If iElement(1) < 8 Then
            isLessEqualSevenElement = True
        Else
            isLessEqualSevenElement = False
            sExit = vbCrLf & "  THE NUMBER OF ELEMENTS IN EACH GROUP MUST BE 7 OR LESS!" & vbCrLf
            sDocu &= sExit
            writeTheResults()
        End If
    End Function
    ''' <summary>
    ''' Picks a power of ten at or below one tenth of the range, as a tick step. Range 0 to 250
    ''' gives 25: j rises 1, 10, 100 and stops above 25, then steps back to 10.
    ''' </summary>
    Public Function findLessTen(ByVal dMax As Double, ByVal dMin As Double) As Double
        Dim dTemp As Double = (dMax - dMin) / 10
        Dim j As Double = 1.0
        If dTemp > 1 Then
            Do While Not j > dTemp
                j *= 10
            Loop
            j /= 10.0
        Else
            ' For a tenth of the range at or below 1, j shrinks until it is smaller: 0.3 gives
            ' 0.1, and exactly 1 also gives 0.1 because the test needs j strictly below.
            Do While Not j < dTemp
                j /= 10.0
            Loop
        End If
        findLessTen = j
    End Function
    ''' <summary>
    ''' Pearson correlation between groups i and j from corrected sums. The sums of squares come
    ''' from dSqSum minus dSum squared over n. The cross product is accumulated here, and the ratio
    ''' is Sxy / sqrt(Sxx * Syy).
    ''' </summary>
    Public Function findCorrelation(ByVal i As Integer, ByVal j As Integer) As Double
        Dim dNoOf As Double = iElement(i)
        Dim V1 As Double
        Dim sumXY As Double
        Dim k As Integer
        Dim v As Double
        Dim Numerator As Double
        Dim sumY As Double
        Dim denominator As Double
        ' Group i's count is used as n for both groups, so group j must have at least that many
        ' elements.
        V1 = dSqSum(i) - (dSum(i) ^ 2 / dNoOf)
        sumY = dSqSum(j) - (dSum(j) ^ 2 / dNoOf)
        sumXY = 0.0#
        For k = 1 To dNoOf
            sumXY = sumXY + (dData(i, k) * dData(j, k))
        Next k

        ' Centred cross product: sum(xy) - sum(x) * sum(y) / n.
        Numerator = sumXY - dSum(i) * dSum(j) / dNoOf
        v = Numerator / (V1 * sumY) ^ 0.5
        findCorrelation = v
    End Function

    ''' <summary>
    ''' Pearson coefficient over the first iLess rows of a two-row array, where row 1 holds X and
    ''' row 2 holds Y. It uses the raw-sum form n*Sxy - Sx*Sy, divided by the square root of the
    ''' matching terms for X and for Y.
    ''' </summary>
    Public Function findPearsonCorCoef(ByVal dDataForReg(,) As Double) As Double
        'iGroup 1 => X >>>> Su(XY)/(SQRT(SU(x2)*SU(y2)))
        Dim i As Integer
        Dim dPearson As Double
        Dim dSumSingleX As Double = 0.0#
        Dim dSumSingleY As Double = 0.0#
        Dim dSumXY As Double = 0.0#
        Dim dSumPairX2 As Double = 0.0#
        Dim dSumPairY2 As Double = 0.0#
        Dim dSumX2 As Double = 0.0#
        Dim dSumY2 As Double = 0.0#
        For i = 1 To iLess
            dSumSingleX += dDataForReg(1, i)
            dSumSingleY += dDataForReg(2, i)
            dSumXY += dDataForReg(1, i) * dDataForReg(2, i)
            dSumX2 += dDataForReg(1, i) ^ 2
            dSumY2 += dDataForReg(2, i) ^ 2
        Next i
        dSumPairX2 = dSumSingleX ^ 2
        dSumPairY2 = dSumSingleY ^ 2

        ' If either row is constant its term is zero, and the Double division gives NaN or
        ' infinity instead of raising an error.
        dPearson = (iLess * dSumXY - dSumSingleX * dSumSingleY) / _
                   ((iLess * dSumX2 - dSumPairX2) ^ 0.5 * (iLess * dSumY2 - dSumPairY2) ^ 0.5)
        findPearsonCorCoef = dPearson
    End Function
    ''' <summary>
    ''' Checks a 12-character digit string whose positions 4, 8 and 12 must equal check digits
    ''' derived from the digits before them. Any failure, including a non-digit character, returns
    ''' False.
    ''' </summary>
    Public Function isTrueKey(ByVal sInputKey As String) As Boolean
        ' CInt on a non-digit character raises an error; this handler turns that into a False
        ' result.
        On Error GoTo L1
        Dim j As Integer
        Dim sKey As String
        Dim iKey() As Integer
        Dim iCompute As Integer
        sKey = sInputKey
        ReDim iKey(12)
        iCompute = 0
        ' The length must be exactly 12 before any digit is read.
        If Not Len(sKey) = 12 Then
            GoTo L1
        End If
        For j = 1 To 12
            ' iKey is filled from index 1; element 0 is left unused.
            iKey(j) = CInt(Mid$(sKey, j, 1))
        Next j

        ' Each check digit comes from a weighted running sum taken modulo a base (11, 31, then
        ' 41), subtracted from that base and reduced modulo 10 to a single digit.
        iCompute = iCompute + (iKey(1) * 3 + iKey(2) * 26 + iKey(3) * 6)
        j = iCompute Mod 11
        j = 11 - j
        j = j Mod 10
        If Not j = iKey(4) Then GoTo L1
        ' The running sum carries on across stages, so each later check digit also depends on
        ' every earlier digit, the earlier check digits included.
        iCompute = iCompute + iKey(4) * 24
        iCompute = iCompute + (iKey(5) * 8 + iKey(6) * 1 + iKey(7) * 12)
        j = iCompute Mod 31
        j = 31 - j
        j = j Mod 10
        If Not j = iKey(8) Then GoTo L1

        iCompute = iCompute + iKey(8) * 6
        iCompute = iCompute + (iKey(9) * 7 + iKey(10) * 13 + iKey(11) * 12)
        j = iCompute Mod 41
        j = 41 - j
        j = j Mod 10
        If Not j = iKey(12) Then GoTo L1

        isTrueKey = True
        Exit Function
L1:
        isTrueKey = False
    End Function

    ''' <summary>
    ''' Real cube root for negative input as well. Raising a negative base to the fractional power
    ''' 1/3 gives NaN, so the sign is split off first and -8 gives about -2.
    ''' </summary>
    Function cubeRoot(ByVal dNumber As Double) As Double
        cubeRoot = 1.0#
        If dNumber < 0.0# Then
            cubeRoot = -1.0# * Math.Abs(dNumber) ^ (1.0# / 3.0#)
        Else
            cubeRoot = dNumber ^ (1.0# / 3.0#)
        End If
    End Function
    ''' <summary>
    ''' Returns the text after the last backslash: "C:\data\a.txt" gives "a.txt", and a string with
    ''' no backslash is returned unchanged.
    ''' </summary>
    Public Function showFileNameOnly(ByVal sMyFile As String) As String
        Dim i As Integer
        Dim b As Integer
        Dim t As Integer
        Dim sFile As String = ""
        showFileNameOnly = ""
        ' The number of backslashes is found as the length lost when they are all removed; the
        ' loop then strips up to and including the first backslash that many times.
        sFile = Replace(sMyFile, "\", "")
        b = (Len(sMyFile)) - (Len(sFile))
        sFile = sMyFile
        For t = 1 To b
            i = InStr(sFile, "\")
            sFile = Mid$(sFile, i + 1, Len(sFile) - i)
        Next t
        showFileNameOnly = sFile
    End Function
    ''' <summary>
    ''' True when every element of every group is a whole number. Int rounds down, so the distance
    ''' from Int is the fractional part, and it is non-negative for negative values too: -2.5 gives
    ''' 0.5.
    ''' </summary>
    Public Function areDataIntegers() As Boolean
        Dim i, j, l As Integer
        Dim dTotal As Double = 0.0#
        areDataIntegers = False
        For j = 1 To iGroupSu
            For l = 1 To iElement(j)
                ' The fractional parts are summed and compared with exactly 0, so any non-integer
                ' anywhere makes the result False.
                dTotal += Math.Abs(dData(j, l) - Int(dData(j, l)))
            Next l
        Next j
        If dTotal = 0.0# Then
            areDataIntegers = True
        Else
            areDataIntegers = False
        End If
    End Function
    ''' <summary>
    ''' Returns False at the first negative element found in any group; zero counts as allowed.
    ''' </summary>
    Public Function areDataPositiveOrZero() As Boolean
        Dim i, j As Integer
        For i = 1 To iGroupSu
            For j = 1 To iElement(i)
                If dData(i, j) < 0.0# Then
                    areDataPositiveOrZero = False
                    Exit Function
                End If
            Next j
        Next i
        areDataPositiveOrZero = True
    End Function
    ''' <summary>
    ''' Formats dA - dB with as many decimals as the longer of the two inputs' default text forms.
    ''' 1.25 and 0.5 have 2 and 1 decimals, so 0.75 prints as "0.75".
    ''' </summary>
    Function sDiff(ByVal dA As Double, ByVal dB As Double) As String
        sDiff = ""
        Dim dC As Double = dA - dB
        Dim sDA As String = dA.ToString
        Dim sDB As String = dB.ToString
        Dim iDA As Integer
        Dim iDB As Integer
        Dim iD As Integer
        ' Decimals are counted after a literal dot in ToString's output; under a culture whose
        ' ToString uses a comma, no dot is found and the count is 0.
        If (InStr(sDA, ".") > 0) Then
            iDA = Len(sDA) - InStr(sDA, ".")
        Else
            iDA = 0
        End If
        If (InStr(sDB, ".") > 0) Then
            iDB = Len(sDB) - InStr(sDB, ".")
        Else
            iDB = 0
        End If
        If (iDA > iDB) Then
            iD = iDA
        Else
            iD = iDB
        End If
        ' writeDouble only handles 0 to 6 decimals, so inputs with more digits, for example
        ' 0.1234567, give a 4-decimal result.
        sDiff = writeDouble(iD, dC)
    End Function
    ''' <summary>
    ''' True when the summed absolute residuals between dY and dYp over the first iLess rows are
    ''' below 1e-4.
    ''' </summary>
    Function isPerfectRegression() As Boolean
        isPerfectRegression = False
        Dim r As Double = 0.0#
        Dim j As Integer
        For j = 1 To iLess
            r += Math.Abs(dY(j, 1) - dYp(j, 1))
        Next j
        If (r < 0.0001) Then
            isPerfectRegression = True
        Else
            isPerfectRegression = False
        End If
    End Function
    ''' <summary>
    ''' Parses plain numbers, or one "base^exponent" form: "2^10" gives 1024. Any other text gives
    ''' 0.
    ''' </summary>
    Function stringToDouble(ByVal sText As String) As Double
        Dim iNext As Integer
        Dim d1 As Double
        Dim d2 As Double
        stringToDouble = 0.0#
        ' The numeric case relies on implicit String-to-Double conversion, which follows the
        ' current culture.
        If IsNumeric(sText) Then
            stringToDouble = sText
            Return stringToDouble
        End If
        ' Only the first caret splits the text. Non-numeric text on either side makes the implicit
        ' conversion raise an error, not return 0.
        iNext = InStr(sText, "^")
        If iNext > 0 Then
            d1 = Mid$(sText, 1, iNext - 1)
            d2 = Mid$(sText, iNext + 1)
            stringToDouble = d1 ^ d2
            Return stringToDouble
        End If
    End Function
    ''' <summary>
    ''' Appends two iNo-by-iNo matrices side by side to sDocu, separated by " | ". Each cell uses
    ''' writeDAR with width 9, so the global bFreeDeci and iDeci control how the numbers look.
    ''' </summary>
    Private Sub showGaussJordan(ByVal iNo As Integer, ByVal dM1(,) As Double, ByVal dM2(,) As Double)
        Dim i, j As Integer
        For i = 1 To iNo
            For j = 1 To iNo
                sDocu &= writeDAR(9, dM1(i, j))
            Next j
            sDocu &= " | "
            For j = 1 To iNo
                sDocu &= writeDAR(9, dM2(i, j))
            Next j
            sDocu &= vbCrLf
        Next i
        sDocu &= vbCrLf
    End Sub
    ''' <summary>
    ''' Probability of exactly iRun runs in a sequence with iN1 items of one kind and iN2 of the
    ''' other. Factorials are never formed whole: each factorial is a countdown counter consumed one
    ''' factor per step. The code multiplies while the running value is below 1 and divides
    ''' otherwise, which keeps it near 1 and avoids overflow.
    ''' </summary>
    Public Function findProbOfRuns(ByVal iN1 As Integer, ByVal iN2 As Integer, ByVal iRun As Integer) As Double
        Dim dTP1 As Double = 1.0#
        Dim dP1 As Double = 1.0#
        Dim dP2 As Double = 1.0#
        ' iR is half the run count, rounded down: 4 runs give 2, and 5 runs also give 2.
        Dim iR As Integer = CInt(Int(iRun / 2))
        ' Each branch has 2n1 + 2n2 - 2 multiplying factors and the same number of dividing
        ' factors, so this step count equals the total number of factors.
        Dim iMaxStep As Integer = 4 * iN1 + 4 * iN2 - 4
        Dim p11 As Object
        Dim p12 As Object
        Dim r11 As Object
        Dim r12 As Object
        Dim n11 As Object
        Dim n12 As Object
        Dim n21 As Object
        Dim blnR11out As Boolean
        Dim p21 As Object
        Dim p22 As Object
        Dim blnR21out As Boolean
        Dim p31 As Object
        Dim p32 As Object
        Dim r31 As Object
        Dim r32 As Object
        Dim n31 As Object
        Dim n32 As Object
        Dim p41 As Object
        Dim p42 As Object
        Dim n41 As Object
        Dim state As Integer

        ' to understand, iN1=3, iN2=33, iruns=4, i=2
        If iN1 < 1 Or iN2 < 1 Or iR < 1 Or iN1 < iR Or iN2 < iR Then
            Return 0.0
        End If
        ' Even runs: 2 * C(n1-1, k-1) * C(n2-1, k-1) / C(n1+n2, n1). p11, p12, r11 and r12 supply
        ' (n1-1)!, (n2-1)!, n1! and n2!. n11, n12, p21, p22 and n21 supply (k-1)!, (n1-k)!, (k-1)!
        ' again, (n2-k)! and (n1+n2)!. With n1 = n2 = 2 and 2 runs this gives 2 / 6 = 1/3.
        If iRun Mod 2 = 0 Then
            p11 = iN1 - 1 : p12 = iN2 - 1
            r11 = iN1 : r12 = iN2
            n11 = iR - 1
            n12 = iN1 - iR
            p21 = iR - 1
            p22 = iN2 - iR
            n21 = iN1 + iN2

            ' The leading factor of 2 for even runs is applied at the start.
            dTP1 *= 2

            blnR11out = False
            For state = 1 To iMaxStep

                ' Multiplying factors are taken while the value is below 1. Once r12, the last
                ' multiplier, reaches 0, blnR11out forces every later step to divide.
                If dTP1 < 1.0# And Not blnR11out Then
                    If p11 > 0 Then
                        dTP1 *= p11
                        p11 -= 1
                    ElseIf p12 > 0 Then
                        dTP1 *= p12
                        p12 -= 1
                    ElseIf r11 > 0 Then
                        dTP1 *= r11
                        r11 -= 1
                    ElseIf r12 > 0 Then
                        dTP1 *= r12
                        r12 -= 1
                        If r12 = 0 Then blnR11out = True
                    Else
                    End If
                Else
                    ' Any step where the running value is at least 1 takes the next unused
                    ' divisor, in the fixed order listed.
                    If n11 > 0 Then
                        dTP1 /= n11
                        n11 -= 1
                    ElseIf n12 > 0 Then
                        dTP1 /= n12
                        n12 -= 1
                    ElseIf p21 > 0 Then
                        dTP1 /= p21
                        p21 -= 1
                    ElseIf p22 > 0 Then
                        dTP1 /= p22
                        p22 -= 1
                    ElseIf n21 > 0 Then
                        dTP1 /= n21
                        n21 -= 1
                    Else
                    End If
                End If
            Next state
        Else
            ' Odd runs add two terms over C(n1+n2, n1). dP1 is C(n1-1, k) * C(n2-1, k-1), built
            ' from the divisors k!, (n1-1-k)!, (k-1)! and (n2-k)!. With n1 = n2 = 2 and 3 runs,
            ' each term is 1/6, so the total is 1/3.
            p11 = iN1 - 1 : p12 = iN2 - 1
            r11 = iN1 : r12 = iN2
            n11 = iR
            n12 = iN1 - iR - 1
            p21 = iR - 1
            p22 = iN2 - iR
            n21 = iN1 + iN2
            dP1 = 1.0#
            blnR11out = False

            ' dP2 is the mirror term C(n2-1, k) * C(n1-1, k-1), built with its own counters and
            ' the same multiply-or-divide stepping.
            p31 = iN1 - 1 : p32 = iN2 - 1
            r31 = iN1 : r32 = iN2
            n31 = iR
            n32 = iN2 - iR - 1
            p41 = iR - 1
            p42 = iN1 - iR
            n41 = iN1 + iN2
            dP2 = 1.0#

            blnR21out = False

            For state = 1 To iMaxStep

                If dP1 < 1.0# And Not blnR11out Then

                    If p11 > 0 Then
                        dP1 *= p11
                        p11 -= 1
                    ElseIf p12 > 0 Then
                        dP1 *= p12
                        p12 -= 1
                    ElseIf r11 > 0 Then
                        dP1 *= r11
                        r11 -= 1
                    ElseIf r12 > 0 Then
                        dP1 *= r12
                        r12 -= 1
                        If r12 = 0 Then blnR11out = True
                    Else
                    End If
                Else
                    If n11 > 0 Then
                        dP1 /= n11
                        n11 -= 1
                    ElseIf n12 > 0 Then
                        dP1 /= n12
                        n12 -= 1
                    ElseIf p21 > 0 Then
                        dP1 /= p21
                        p21 -= 1
                    ElseIf p22 > 0 Then
                        dP1 /= p22
                        p22 -= 1
                    ElseIf n21 > 0 Then
                        dP1 /= n21
                        n21 -= 1
                    Else
                    End If
                End If

                ' C(n1-1, k) is zero when n1 - 1 < k, so dP1 is forced to 0 in that case.
                If iN1 < (iR + 1) Then dP1 = 0.0#

                If dP2 < 1.0# And Not blnR21out Then
                    If p31 > 0 Then
                        dP2 *= p31
                        p31 -= 1
                    ElseIf p32 > 0 Then
                        dP2 *= p32
                        p32 -= 1
                    ElseIf r31 > 0 Then
                        dP2 *= r31
                        r31 -= 1
                    ElseIf r32 > 0 Then
                        dP2 *= r32
                        r32 -= 1
                        If r32 = 0 Then blnR21out = True
                    Else
                    End If
                Else
                    If n31 > 0 Then
                        dP2 /= n31
                        n31 -= 1
                    ElseIf n32 > 0 Then
                        dP2 /= n32
                        n32 -= 1
                    ElseIf p41 > 0 Then
                        dP2 /= p41
                        p41 -= 1
                    ElseIf p42 > 0 Then
                        dP2 /= p42
                        p42 -= 1
                    ElseIf n41 > 0 Then
                        dP2 /= n41
                        n41 -= 1
                    Else
                    End If
                End If

                If iN2 < (iR + 1) Then dP2 = 0.0#
                ' The sum is refreshed each step, so after the last step it holds the finished
                ' total.
                dTP1 = dP1 + dP2
            Next state
        End If

        findProbOfRuns = dTP1
    End Function
    ''' <summary>
    ''' Copies a 1-based square matrix into a 0-based flat array in row-major order, with row r and
    ''' column c going to index (r-1)*isize + (c-1), then hands it to computeDet.
    ''' </summary>
    Public Function findDeterminant(ByVal isize As Integer, ByVal dorimatrix(,) As Double) As Double 'first matrix
        Dim v1 As Integer
        Dim v3 As Double
        Dim i, j As Integer
        v1 = isize * isize
        v3 = 0.0#
        ' VB's upper bound makes this array one longer than isize squared; the extra last slot is
        ' never read.
        Dim dor(v1) As Double
        For j = 0 To isize - 1
            For i = 0 To isize - 1
                dor(j * isize + i) = dorimatrix(j + 1, i + 1)
            Next i
        Next j
        v3 = computeDet(isize, dor)
        findDeterminant = v3
    End Function
    ''' <summary>
    ''' Determinant by cofactor expansion along row 0 of a flat row-major N-by-N array. Each minor
    ''' is built and evaluated recursively, so the cost grows factorially with N.
    ''' </summary>
    Public Function computeDet(ByVal N As Integer, ByVal dM() As Double) As Double
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim g As Integer
        Dim M As Integer = N - 1
        Dim dAns As Double
        Dim dVal As Double
        Dim dM2() As Double

        ' The recursion stops only at the 2x2 case, so N must be at least 2.
        If N = 2 Then
            Return dM(0) * dM(3) - dM(1) * dM(2)
        End If
        dAns = 0.0#
        ReDim dM2((N - 1) * (N - 1))
        ' For each column j of row 0, the minor keeps rows 1 to N-1 and every column except j.
        ' Each call allocates its own dM2, so deeper calls do not overwrite the caller's minor.
        For j = 0 To N - 1
            g = 0
            For k = 0 To N - 1
                For i = 0 To N - 1
                    If (i <> j) And (k <> 0) Then
                        dM2(g) = dM(N * k + i)
                        g += 1
                    End If
                Next i
            Next k
            dVal = computeDet(M, dM2)
            ' Cofactor signs alternate +, -, + along row 0 by column parity.
            If Not (j Mod 2 = 0) Then dVal = -1.0# * dVal
            dAns += dM(j) * dVal
        Next j

        Return dAns
    End Function
    ''' <summary>
    ''' Ranks the 1-based values dArray(1..iSize), giving tied values the average of the positions
    ''' they share: {5, 3, 5, 1} gives {3.5, 2, 3.5, 1}.
    ''' </summary>
    Public Function findRankOfArray( _
    ByVal iSize As Integer, ByVal dArray() As Double) As Single()
        Dim i, j, k As Integer
        Dim iC As Integer
        Dim dC As Double
        Dim dT() As Double = New Double(iSize) {}
        Dim dRank() As Integer = New Integer(iSize) {}
        For i = 1 To iSize
            dT(i) = dArray(i)
        Next i
        ' Exchange sort of the copy in ascending order, leaving dArray untouched so original
        ' positions can be matched later.
        For i = 1 To iSize - 1
            For j = i + 1 To iSize
                If dT(i) > dT(j) Then
                    dC = dT(i)
                    dT(i) = dT(j)
                    dT(j) = dC
                End If
            Next j
        Next i
        iC = 0
        ' dRank(j) becomes how many later sorted values equal dT(j). For 1, 3, 5, 5 that is 0, 0,
        ' 1, 0, so within a tie group the counts fall by one towards its last member.
        For j = 1 To iSize - 1
            For k = j + 1 To iSize
                If dT(j) = dT(k) Then
                    iC += 1
                    If k = iSize Then
                        dRank(j) = iC
                        iC = 0
                    End If
                Else
                    dRank(j) = iC
                    iC = 0
                    Exit For
                End If
            Next k
        Next j
        dRank(iSize) = 0
        Dim iCum(iSize) As Single
        ' The first tie group spans positions 1 to 1 + dRank(1), so its average position is 1 +
        ' dRank(1)/2.
        iCum(1) = 1.0# + dRank(1) / 2.0#
        For i = 2 To iSize
            ' A falling count means i belongs to the previous group and copies its average. A
            ' rising count starts a new group averaging i + dRank(i)/2. An equal count means a
            ' singleton at position i. For 1, 3, 5, 5 this gives 1, 2, 3.5, 3.5.
            If dRank(i - 1) > dRank(i) Then
                iCum(i) = iCum(i - 1)
            ElseIf dRank(i - 1) < dRank(i) Then
                iCum(i) = i + dRank(i) / 2.0#
            Else
                iCum(i) = i
            End If
        Next i
        'SORTING IS OVER
        Dim iFinal(iSize) As Single
        ' Each original value is mapped back by finding the first equal sorted value; all members
        ' of a tie group carry the same average, so which one is found does not matter.
        For i = 1 To iSize
            For j = 1 To iSize
                If dArray(i) = dT(j) Then
                    iFinal(i) = iCum(j)
                    Exit For
                End If
            Next j
        Next i
        findRankOfArray = iFinal
    End Function
    ''' <summary>
    ''' Tukey-style check: True if any group has a minimum more than 1.5 interquartile ranges below
    ''' the first quartile, or a maximum that far above the third. It stops at the first such group.
    ''' </summary>
    Public Function isThereOutlier() As Boolean
        isThereOutlier = False
        Dim g As Integer
        Dim dD As Double
        For g = 1 To iGroupSu
            ' The interquartile range is dQuartile(g, 3) minus dQuartile(g, 1).
            dD = dQuartile(g, 3) - dQuartile(g, 1)
            If dQuartile(g, 1) - dMin(g) > 1.5 * dD Then
                isThereOutlier = True
                Exit For
            End If
            If dMax(g) - dQuartile(g, 3) > 1.5 * dD Then
                isThereOutlier = True
                Exit For
            End If
        Next g
    End Function
    ''' <summary>
    ''' Width of the longest default text form among dArray(1..N), for sizing columns; element 0 is
    ''' ignored.
    ''' </summary>
    Public Function findDataLength(ByVal N As Integer, ByVal dArray() As Double) As Integer
        Dim j As Integer
        Dim s As String = ""
        findDataLength = 0
        For j = 1 To N
            s = dArray(j).ToString
            If s.Length > findDataLength Then findDataLength = s.Length
        Next
    End Function
    ''' <summary>
    ''' Unlike most helpers here, this scans a 0-based array from index 0 to its end; an empty array
    ''' makes the read of element 0 raise an error.
    ''' </summary>
    Public Function findMax(ByVal dArray() As Double) As Double
        Dim [iN] As Integer = dArray.Length - 1
        findMax = dArray(0)
        For i As Integer = 0 To [iN]
            If dArray(i) > findMax Then findMax = dArray(i)
        Next
    End Function

    ''' <summary>
    ''' Rotates pairs of columns until every pair is orthogonal within tolerance, then divides each
    ''' column by its length. The lengths are stored in column 0 and the array is returned. Rows and
    ''' columns 1 to UBound(X) are used.
    ''' </summary>
    Public Function findEigenFromSymmetricMatrix(ByVal X(,) As Double) As Double(,)
        Dim dSum As Double
        Dim dTan, dSinTheta, dCosTheta, dTau, dTol, dS As Double
        Dim iP As Integer
        Dim i, j, k, m As Integer
        Dim [iN] As Integer = UBound(X)
        Dim iMaxIt, iI1 As Integer
        Dim a1, a2, a3, a7 As Double
        Dim b([iN]) As Double
        Dim V([iN], [iN]) As Double
        ' Assigning an array copies only the reference, so V and X are the same array. The
        ' rotations and normalisation change the caller's matrix, and the returned array is that
        ' same object.
        V = X
        m = [iN]
        a3 = 0.0#
        For j = 1 To [iN]
            For i = 1 To [iN]
                a3 += V(i, j) * V(i, j)
            Next i
        Next j

        ' The tolerance is 1e-10 times the sum of all squared entries divided by the size, so it
        ' scales with the matrix's magnitude.
        dTol = 10 ^ (-10) * a3 / m
        ' iMaxIt is the number of distinct column pairs, n(n-1)/2. iP counts down pairs that
        ' needed no rotation in a row, and reaching 0 means a full round of pairs passed
        ' unchanged.
        iMaxIt = [iN] * ([iN] - 1) / 2
        iP = iMaxIt
        k = [iN] - 1
L1:
        For j = 1 To k
            ' i only supplies the start of the m loop, whose bounds are fixed on entry, so reusing
            ' i as the row counter below is harmless.
            i = j + 1
            For m = i To [iN]
                dSum = 0.0#
                a1 = 0.0#
                For i = 1 To [iN]
                    dSum += V(i, j) * V(i, m)
                    ' dSum becomes the dot product of columns j and m, and a1 the difference of
                    ' their squared lengths, because (a + b)(a - b) summed over the rows equals
                    ' |a|^2 - |b|^2.
                    a1 += (V(i, j) + V(i, m)) * (V(i, j) - V(i, m))
                Next i

                a2 = dSum + dSum
                dS = Math.Abs(a2)
                ' A pair is rotated if it is not yet orthogonal within tolerance, or if column j
                ' is shorter than column m. The second condition also orders the columns by
                ' decreasing length.
                If Not (dS - dTol < 0.0#) Or a1 < 0.0# Then
                    dTau = Math.Abs(a1)
                    If dS - dTau <= 0.0# Then
                        dTan = dS / dTau
                        dCosTheta = 1.0# / Math.Sqrt(1.0# + dTan * dTan)
                        dSinTheta = dTan * dCosTheta
                    Else
                        dTan = dTau / dS
                        dSinTheta = 1.0# / Math.Sqrt(1.0# + dTan * dTan)
                        dCosTheta = dTan * dSinTheta
                    End If
                    ' Half-angle step: from the cosine and sine of twice the rotation angle,
                    ' obtained through the tangent in whichever form stays at or below 1, it
                    ' derives the angle's own cosine and sine.
                    dCosTheta = Math.Sqrt((1.0# + dCosTheta) / 2.0#)
                    dSinTheta = dSinTheta / (dCosTheta + dCosTheta)
                    ' When column j is shorter, sine and cosine are exchanged so the rotation
                    ' moves the larger length into column j; the sign of the dot product sets the
                    ' direction of the turn.
                    If a1 < 0.0# Then
                        a7 = dSinTheta
                        dSinTheta = dCosTheta
                        dCosTheta = a7
                    End If
                    If a2 < 0.0# Then
                        dSinTheta = -1.0# * dSinTheta
                    End If
                    ' Applies the plane rotation to columns j and m row by row, keeping the old
                    ' column j in a7 because it is needed for both new columns.
                    For iI1 = 1 To [iN]
                        a7 = V(iI1, j)
                        V(iI1, j) = a7 * dCosTheta + V(iI1, m) * dSinTheta
                        V(iI1, m) = -1.0# * a7 * dSinTheta + V(iI1, m) * dCosTheta
                    Next iI1

                    ' Any rotation resets the run of unchanged pairs, and the jump to L2 skips the
                    ' countdown below.
                    iP = iMaxIt

                    GoTo L2
                End If

                ' Unchanged pairs count down; when a full round of them passes, the sweep loop is
                ' left for normalisation.
                iP -= 1
                If iP <= 0 Then GoTo L3
L2:
            Next m
        Next j

        GoTo L1

L3:

        ' Column lengths after convergence.
        For j = 1 To [iN]
            b(j) = 0.0#
            For i = 1 To [iN]
                b(j) = b(j) + V(i, j) * V(i, j)
            Next i
            b(j) = Math.Sqrt(b(j))
        Next j

        For j = 1 To [iN]
            For i = 1 To [iN]
                V(i, j) = V(i, j) / b(j)
            Next i
        Next j

        ' Column 0 is otherwise unused in the 1-based layout, so the column lengths are stored
        ' there for the caller to read next to the normalised columns.
        For i = 1 To [iN]
            V(i, 0) = b(i)
        Next i

        findEigenFromSymmetricMatrix = V

    End Function

End Module
