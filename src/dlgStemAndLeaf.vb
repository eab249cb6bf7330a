''' <summary>
''' Builds a text stem-and-leaf diagram of group 1's data and appends it, with a scale legend, to
''' the shared sDocu text. On load it proposes a line interval from the data range. On OK,
''' readInterval turns the chosen interval into a power of ten plus a flag that splits each stem
''' into a low and a high line. The data is divided by dScale so each stem spans 10 scaled units;
''' findMinMax bounds the stems, makeStringArray collects one leaf digit per value, and a diagram
''' routine prints the rows. This runs once on dData and once on dDataSorted, and the steps must
''' keep that order because each reads the fields the previous one set.
''' </summary>
Public Class dlgStemAndLeaf
    ''' <summary>
    ''' Scaled values of the first and last stem, always multiples of dModiInterval (10), set by
    ''' findMinMax.
    ''' </summary>
    Dim iFirstStep As Integer
    Dim iLastStep As Integer
    ''' <summary>
    ''' Number of stem rows; cLeaf and cLeaf5 are indexed 1 to iKesu and index 0 is unused.
    ''' </summary>
    Dim iKesu As Integer
    Dim dInterval As Double
    ''' <summary>
    ''' Divisor that maps raw data to scaled units: the leaf multiplier is dScale and the stem
    ''' multiplier is dScale * 10.
    ''' </summary>
    Dim dScale As Double
    Dim dModiInterval As Double
    ''' <summary>
    ''' One string of single-digit leaves per stem row; the row's count is the string's length.
    ''' cLeaf5 holds leaves 5 to 9 when isFive is set.
    ''' </summary>
    Dim cLeaf() As String
    Dim cLeaf5() As String
    Dim dModiMin As Double
    Dim dModiMax As Double
    Dim dModiData() As Double
    ''' <summary>
    ''' Only readInterval sets this, and only to True.
    ''' </summary>
    Dim isFive As Boolean = False

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        ' Clearing sDocu discards the diagram text so nothing is carried back to the calling plot
        ' dialog.
        sDocu = "" ' any other results to previous Plot Dialog
        activateOtherForms()
        Me.Close()
    End Sub
    Private Sub dlgStemAndLeaf_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        activateOtherForms()
    End Sub
    Private Sub dlgStemAndLeaf_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        Dim sTemp As String
        Dim sTemp2 As String
        Dim dTemp As Double
        ' Default interval is ten times findLessTen of group 1's range, shown with a decimal comma
        ' when that locale setting is on.
        dTemp = 10 * findLessTen(dMax(1), dMin(1))
        sTemp = CStr(dTemp)
        sTemp2 = sTemp
        If isDecimalComma Then
            sTemp2 = Replace(sTemp, ".", ",")
        End If

        If isDecimalComma Then
            With cboInterval
                .Items.Add("1000")
                .Items.Add("500")
                .Items.Add("100")
                .Items.Add("50")
                .Items.Add("10")
                .Items.Add("5")
                .Items.Add("1")
                .Items.Add("0,5")
                .Items.Add("0,1")
                .Items.Add("0,05")
                .Items.Add("0,01")
                .Items.Add("0,005")
                .Text = sTemp2
            End With
        Else
            With cboInterval
                .Items.Add("1000")
                .Items.Add("500")
                .Items.Add("100")
                .Items.Add("50")
                .Items.Add("10")
                .Items.Add("5")
                .Items.Add("1")
                .Items.Add("0.5")
                .Items.Add("0.1")
                .Items.Add("0.05")
                .Items.Add("0.01")
                .Items.Add("0.005")
                .Text = sTemp
            End With
        End If
        ' Buffer for the scaled values, indexed from 1 like dData.
        ReDim dModiData(iMaxElementNumber)
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        activateOtherForms()

        Dim iGr As Integer

        readInterval()

        ' Only group 1 is processed. Each pass rebuilds the scaled data, stem range and leaves
        ' before printing, because the diagram routines read those class fields.
        For iGr = 1 To 1
            makeNewDataSet(iGr)
            findMinMax()
            makeStringArray(iGr)
            makeDiagram(iGr)
            sayComment()
            ' Same steps on the sorted data, so the second diagram's leaves come out in sorted
            ' order within each row.
            makeNewDataSetSort(iGr)
            findMinMax()
            makeStringArray(iGr)
            makeDiagramSort(iGr)
            sayComment()
        Next iGr
        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub
    Private Sub readInterval()
        Dim dTemp As Double
        Dim sTemp As String
        Try
            ' CDbl follows the current culture, so "0,5" or "0.5" parses depending on the locale.
            ' Any parse failure falls to the Catch and uses 10.
            dTemp = CDbl(cboInterval.Text)
            dInterval = dTemp
            sTemp = dTemp.ToString
            sTemp = Replace(sTemp, "0", "")
            sTemp = Replace(sTemp, ".", "")
            sTemp = Replace(sTemp, ",", "")
            sTemp = Trim(sTemp)
            ' Zeros and separators are stripped, so an interval whose first significant digit is 5
            ' (500, 50, 0.5, 0.05) marks split stems. For example "0.05" becomes "5".
            If Mid(sTemp, 1, 1) = "5" Then isFive = True
            ' Snaps the interval down to a power of ten: 500 gives 100 and 0.05 gives 0.01. Values
            ' below 0.001, including zero and negatives, fall back to 10.
            If dTemp >= 1000 Then
                dInterval = 1000
            ElseIf dTemp >= 100 Then
                dInterval = 100
            ElseIf dTemp >= 10 Then
                dInterval = 10
            ElseIf dTemp >= 1 Then
                dInterval = 1
            ElseIf dTemp >= 0.1 Then
                dInterval = 0.1
            ElseIf dTemp >= 0.01 Then
                dInterval = 0.01
            ElseIf dTemp >= 0.001 Then
                dInterval = 0.001
            Else
                dInterval = 10
            End If
        Catch ex As Exception
            dInterval = 10
        End Try
    End Sub
    Private Sub makeNewDataSet(ByVal iGr As Integer)
        Dim i As Integer
        ' With split stems the scale is one step coarser, so a stem still spans 10 scaled units
        ' but each printed line covers half of it. For an interval of 50, dInterval is 10 and
        ' dScale is 10, so 370 becomes 37 and lands in stem 3 on the high line.
        If isFive Then
            dScale = dInterval
        Else
            dScale = dInterval / 10
        End If

        dModiInterval = 10
        For i = 1 To iElement(iGr)
            dModiData(i) = dData(iGr, i) / dScale
        Next i
        dModiMin = dMin(iGr) / dScale
        dModiMax = dMax(iGr) / dScale
    End Sub
    Private Sub makeNewDataSetSort(ByVal iGr As Integer)
        Dim i As Integer
        If isFive Then
            dScale = dInterval
        Else
            dScale = dInterval / 10
        End If

        dModiInterval = 10
        For i = 1 To iElement(iGr)
            dModiData(i) = dDataSorted(iGr, i) / dScale
        Next i
        dModiMin = dMin(iGr) / dScale
        dModiMax = dMax(iGr) / dScale
    End Sub
    Private Sub findMinMax()
        Dim dMin2 As Double
        Dim dMax2 As Double
        Try
            ' Rounding to 9 decimals removes division noise such as 36.999999999 before Int floors
            ' the value.
            dMin2 = Math.Round(dModiMin, 9)
            dMax2 = Math.Round(dModiMax, 9)

            ' Int floors toward negative infinity, so the stem start is the multiple of 10 at or
            ' below the minimum. For example, 23 gives 20 and -3 gives -10.
            iFirstStep = dModiInterval * Int(dMin2 / dModiInterval)
            iLastStep = dModiInterval * Int(dMax2 / dModiInterval)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub makeStringArray(ByVal iGr As Integer)
        ' Data is converted to string.  Stem is Integer and leaf is modies to String
        Dim i As Integer

        Dim sTemp As String ' for temporary store
        Dim iLoc As Integer ' for temporary store

        ' For a first step of 20 and a last step of 80 this gives 1 + 60/10 = 7 rows.
        iKesu = 1 + (iLastStep - iFirstStep) / dModiInterval
        ReDim cLeaf(iKesu)
        ReDim cLeaf5(iKesu)
        For i = 1 To iKesu
            cLeaf(i) = "" ' set everything zero
            cLeaf5(i) = ""
        Next i

        For i = 1 To iElement(iGr)
            ' Row index from the scaled value. For 37 with a first step of 20, Int(17/10) + 1 = 2.
            iLoc = Int((Math.Round(dModiData(i), 9) - iFirstStep) / dModiInterval) + 1
            ' The leaf is the first character of the value's remainder within its row. For 37 the
            ' remainder is 37 - 30 = 7, giving "7", and for 37.4 it is still "7".
            sTemp = Mid(Math.Round(dModiData(i), 9) - (iFirstStep + (iLoc - 1) * dModiInterval), 1, 1)
            If isFive Then
                If CDbl(sTemp) < 5 Then
                    cLeaf(iLoc) += sTemp
                Else
                    cLeaf5(iLoc) = cLeaf5(iLoc) + sTemp
                End If
            Else
                cLeaf(iLoc) = cLeaf(iLoc) + sTemp
            End If
        Next i
    End Sub
    Private Sub makeDiagram(ByVal iGr As Integer)
        Dim sTemp As String
        Dim i As Integer
        Dim iFirst As Integer
        Dim iCounter As Integer

        sTemp = ""
        sTemp += "STEM-AND-LEAF DIAGRAM FOR " + sGroupName(iGr) + vbCrLf
        sTemp += vbCrLf

        ' One pass per stem; the label iFirst is the scaled value divided by 10. For example, 30
        ' prints as stem 3.
        For i = iFirstStep To iLastStep Step CInt(dModiInterval)
            iFirst = i / dModiInterval
            iCounter = (i - iFirstStep) / dModiInterval + 1
            ' Each row shows its leaf count as a percentage of the group size, then the count in
            ' parentheses, then the stem and the leaves.
            sTemp += "  " + writeSingleRight(5, 1, Len(cLeaf(iCounter)) / iElement(iGr) * 100) + "%"
            sTemp += " (" + writeIntegerRight(4, Len(cLeaf(iCounter))) + ")"
            sTemp += writeIntegerRight(4, iFirst) + " |" + cLeaf(iCounter) + vbCrLf

            ' The high-leaf line repeats the stem label with "*" so digits 5 to 9 print on their
            ' own line.
            If isFive Then
                sTemp += "  " + writeSingleRight(5, 1, Len(cLeaf5(iCounter)) / iElement(iGr) * 100) + "%"
                sTemp += " (" + writeIntegerRight(4, Len(cLeaf5(iCounter))) + ")"
                sTemp += writeIntegerRight(4, iFirst) + "*|" + cLeaf5(iCounter) + vbCrLf
            End If
        Next i

        sTemp += "  --------------" + vbCrLf
        sTemp += "         (" + writeIntegerRight(4, iElement(iGr)) + ")" + vbCrLf
        sTemp += vbCrLf

        sDocu += sTemp
    End Sub
    Private Sub makeDiagramSort(ByVal iGr As Integer)
        Dim sTemp As String
        Dim i As Integer
        Dim iFirst As Integer
        Dim iCounter As Integer

        sTemp = ""
        ' Identical to makeDiagram apart from the title; it prints whatever cLeaf holds, so it
        ' must run after makeStringArray has been called on the sorted data.
        sTemp += "STEM-AND-LEAF DIAGRAM FOR " + sGroupName(iGr) + " (Sorted) " + vbCrLf
        sTemp += vbCrLf

        For i = iFirstStep To iLastStep Step CInt(dModiInterval)
            iFirst = i / dModiInterval
            iCounter = (i - iFirstStep) / dModiInterval + 1
            sTemp += "  " + writeSingleRight(5, 1, Len(cLeaf(iCounter)) / iElement(iGr) * 100) + "%"
            sTemp += " (" + writeIntegerRight(4, Len(cLeaf(iCounter))) + ")"
            sTemp += writeIntegerRight(4, iFirst) + " |" + cLeaf(iCounter) + vbCrLf

            If isFive Then
                sTemp += "  " + writeSingleRight(5, 1, Len(cLeaf5(iCounter)) / iElement(iGr) * 100) + "%"
                sTemp += " (" + writeIntegerRight(4, Len(cLeaf5(iCounter))) + ")"
                sTemp += writeIntegerRight(4, iFirst) + "*|" + cLeaf5(iCounter) + vbCrLf
            End If
        Next i

        sTemp += "  --------------" + vbCrLf
        sTemp += "         (" + writeIntegerRight(4, iElement(iGr)) + ")" + vbCrLf
        sTemp += vbCrLf

        sDocu += sTemp
    End Sub
    Private Sub sayComment()
        Dim sTemp As String
        sTemp = ""
        ' The legend uses the same dScale as the diagram just printed; each call appends it once,
        ' directly after each diagram.
        sTemp += "  Stem = numbers X " + wDD(dScale * 10)
        If isFive Then sTemp += " (* means stem with higher leaves)"
        sTemp += vbCrLf
        sTemp += "  Leaf = numbers X " + wDD(dScale) + vbCrLf
        sTemp += vbCrLf
        sTemp += vbCrLf

        sDocu += sTemp
    End Sub
End Class
