' Builds a plain-text frequency table for each data group and appends it to the shared sDocu text.
' Loading proposes a start from dMin(1) and a class width from findLessTen. OK reads the start and
' width once and writes a title. Then, for each group, it fixes the first and last bounds, the
' decimals, the label width and the class count, then counts, cumulates, formats and adds a
' legend. The steps pass state through class fields, so their order matters: findLastValue needs
' the sStart that findFirstValue sets, and later steps need sLast.
Imports System.Math
Imports System.Convert

Public Class dlgFrequencyTable

    ''' <summary>
    ''' Class width. It is always positive once readInterval has run, falling back to 10.
    ''' </summary>
    Dim sInterval As Double
    Dim iDeciPosition As Integer
    ''' <summary>
    ''' Decimals used for the class bounds: the larger of the decimal counts of sStart and
    ''' sInterval.
    ''' </summary>
    Dim iDeciLength As Integer
    Dim sStart As Double
    Dim sLast As Double
    ''' <summary>
    ''' Trimmed length of the upper bound's text. It sets the width of both bound columns and pads
    ''' the header lines to match.
    ''' </summary>
    Dim iUpperLimitLength

    Dim iHowManyCat As Integer
    ''' <summary>
    ''' These arrays are sized by makeZero to indexes 0..iHowManyCat. Index j is the class from
    ''' sStart + j*sInterval up to, but not including, the next bound.
    ''' </summary>
    Dim iFrequency() As Integer
    Dim iCumulFreq() As Integer
    Dim dCumulRelFreq() As Double

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        activateOtherForms()
        ' Cancelling clears sDocu, so any text queued for output is discarded.
        sDocu = ""
        Me.Close()
    End Sub

    Private Sub dlgFrequencyTable_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sIntervalDefault As String ' default interval, not considering decimal separator
        Dim sIntervalDefault2 As String ' default interval, taking into account decimal separator

        Me.MdiParent = frmMain
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With
        ' The start box shows group 1's minimum but stays disabled until CheckBox1 allows a custom
        ' start.
        Me.txtStart.Text = wDD(dMin(1))
        Me.CheckBox1.Checked = False
        Me.txtStart.Enabled = False

        ' The default width is derived from group 1's range only.
        sIntervalDefault = findLessTen(dMax(1), dMin(1))
        sIntervalDefault2 = sIntervalDefault
        ' readInterval parses with IsNumeric and CDbl, which follow the current culture, so the
        ' default must use the comma here.
        If isDecimalComma = True Then
            sIntervalDefault2 = Replace(sIntervalDefault, ".", ",")
        End If

        ' The list entries use the culture's separator so that a picked item passes IsNumeric and
        ' CDbl.
        If isDecimalComma = True Then
            With cboInterval
                .Items.Add("10000")
                .Items.Add("1000")
                .Items.Add("100")
                .Items.Add("50")
                .Items.Add("20")
                .Items.Add("10")
                .Items.Add("5")
                .Items.Add("2")
                .Items.Add("1")
                .Items.Add("0,5")
                .Text = sIntervalDefault2
            End With
        Else
            With cboInterval
                .Items.Add("10000")
                .Items.Add("1000")
                .Items.Add("100")
                .Items.Add("50")
                .Items.Add("20")
                .Items.Add("10")
                .Items.Add("5")
                .Items.Add("2")
                .Items.Add("1")
                .Items.Add("0.5")
                .Text = sIntervalDefault
            End With
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim i As Integer

        Me.DialogResult = Windows.Forms.DialogResult.OK
        activateOtherForms()

        ' Start and width are read once for all groups. The per-group loop then adjusts sStart.
        readStart()
        readInterval()
        writeTitle()

        For i = 1 To iGroupSu
            findFirstValue(i)
            findLastValue(i)
            readDecimal()
            findMaxLength(i)

            ' Equals the howManyInterval from findLastValue. Min 3, max 27 and width 10 give start
            ' 0, last 30 and 3 classes.
            iHowManyCat = Int(Round((sLast - sStart) / sInterval, 10))

            makeZero(iHowManyCat)
            findFrequency(i)
            findCumulativeFrequency(i)
            makeTable(i)
            addComments()
        Next i

        ' All groups' text accumulates in sDocu before it is written out once here.
        writeTheResults()

        Me.Close()
        frmDocu.richText.Focus()

    End Sub

    Private Sub readStart()
        If CheckBox1.Checked = True Then
            ' Val reads the leading number of the text and gives 0 if there is none.
            sStart = Val(numCP(txtStart.Text))
        Else
            sStart = dMin(1)
        End If
    End Sub

    Private Sub readInterval()
        Dim readIn As String
        Dim errorWhenReadIn As Boolean = False
        Dim postiveOrNot As Boolean

        readIn = cboInterval.Text
        If IsNumeric(readIn) = True Then
            postiveOrNot = CDbl(readIn) > 0
            If postiveOrNot = True Then
                sInterval = CDbl(readIn)
            Else
                ' The note lands in sDocu before the title, so it appears above the table.
                sDocu = sDocu & "    ! Interval must be a positive number. Now it is set as 10."
                errorWhenReadIn = True
                sInterval = 10
            End If
        Else
            sDocu = sDocu & "    ! Interval must be a positive number. Now it is set as 10."
            errorWhenReadIn = True
            sInterval = 10
        End If
        If errorWhenReadIn = True Then sDocu = sDocu & vbCrLf & vbCrLf & vbCrLf
    End Sub

    Private Sub readDecimal()
        Dim iStartDecimal As Integer
        Dim iIntervalDecimal As Integer

        ' Counts the digits after the separator from string lengths. For example, 2.5 gives 3 - 1
        ' - 1 = 1, while a whole number gives -1, which is clamped to 0 below.
        iStartDecimal = Len(sStart.ToString) - Len(Int(sStart).ToString) - 1
        iIntervalDecimal = Len(sInterval.ToString) - Len(Int(sInterval).ToString) - 1

        If iStartDecimal < 0 Then iStartDecimal = 0
        If iIntervalDecimal < 0 Then iIntervalDecimal = 0

        If iStartDecimal > iIntervalDecimal Then
            iDeciLength = iStartDecimal
        Else
            iDeciLength = iIntervalDecimal
        End If
    End Sub

    Private Sub writeTitle()
        Dim sString As String = ""

        ' title
        sString += "FREQUENCY TABLE" & vbCrLf
        sString += vbCrLf


        sDocu = sDocu & sString
    End Sub

    Private Sub findFirstValue(ByVal i As Integer)
        Dim start As Integer = 0

        If CheckBox1.Checked = True Then
            ' With a custom start, sStart is only ever lowered to the group's minimum. Because it
            ' is a field, a lowered value carries into later groups.
            If sStart > dMin(i) Then sStart = dMin(i)
        Else
            If dMin(i) < 0 Then
                ' For a negative minimum, steps down to the nearest multiple at or below it. For
                ' example, a minimum of -7 with width 10 gives -10.
                While sInterval * start > dMin(i)
                    start = start - 1
                End While
                sStart = sInterval * start
            Else
                ' For a non-negative minimum, takes the largest multiple at or below it. A minimum
                ' of 3 gives 0, and a minimum of 20 gives 20 itself.
                While sInterval * start <= dMin(i)
                    start = start + 1
                End While
                sStart = sInterval * (start - 1)
            End If
        End If
    End Sub

    Private Sub findLastValue(ByVal i As Integer)
        Dim howManyInterval As Integer

        ' The +1 guarantees the maximum lies below sLast. A maximum of 27 from start 0 with width
        ' 10 gives 3 classes, and a maximum of exactly 30 gives 4, so 30 falls in the class that
        ' starts at 30.
        howManyInterval = Int(Round((dMax(i) - sStart) / sInterval, 10)) + 1
        sLast = sStart + sInterval * howManyInterval
    End Sub

    Private Sub findMaxLength(ByVal i As Object)
        Dim sUpperLimit As String

        ' The width comes from the trimmed text that writeSingleRight gives for sLast, the largest
        ' bound printed.
        sUpperLimit = writeSingleRight(12, iDeciLength, sLast)
        iUpperLimitLength = Len(Trim(sUpperLimit))

    End Sub

    Private Sub makeZero(ByVal k As Object)
        ReDim iFrequency(iHowManyCat)
        ReDim iCumulFreq(iHowManyCat)
        ReDim dCumulRelFreq(iHowManyCat)

        Dim i As Integer

        ' k is iHowManyCat, so every element, including the last index, is reset.
        For i = 0 To k
            iFrequency(i) = 0
            iCumulFreq(i) = 0
            dCumulRelFreq(i) = 0
        Next i
    End Sub

    Private Sub findFrequency(ByVal i As Integer)
        Dim j As Integer
        Dim iCat As Integer

        For j = 1 To iElement(i)
            ' Zero-based floor index. A value equal to a class's upper bound falls into the next
            ' class, matching the "<= X <" labels. Rounded first: (1.4 - 1) / 0.2 alone is
            ' 1.9999999999999996.
            iCat = Int(Round((dData(i, j) - sStart) / sInterval, 10))
            ' Because sStart is at or below the group minimum and sLast is above its maximum, each
            ' index stays inside the array.
            iFrequency(iCat) += 1
        Next j
    End Sub

    Private Sub findCumulativeFrequency(ByVal i As Integer)
        Dim j As Integer

        iCumulFreq(0) = iFrequency(0)
        ' The cumulative relative frequency is the running count divided by the group's element
        ' count. In the last class it reaches 1.
        dCumulRelFreq(0) = CDbl(iCumulFreq(0)) / CDbl(iElement(i))

        For j = 1 To iHowManyCat - 1
            iCumulFreq(j) = iCumulFreq(j - 1) + iFrequency(j)
            dCumulRelFreq(j) = CDbl(iCumulFreq(j)) / CDbl(iElement(i))
        Next j

    End Sub

    Private Sub makeTable(ByVal iGr As Object)
        Dim sString As String = ""
        Dim j As Integer

        ' group name
        sString += "  " & sGroupName(iGr) & vbCrLf
        sString += vbCrLf

        'title for table
        sString += "    "
        ' Pads by twice the bound width so that "Interval" sits over the two bound columns.
        For j = 1 To iUpperLimitLength * 2
            sString += " "
        Next j
        sString += "Interval  Freq    R.Freq    Midpoint    C.Freq    C.R.Freq" & vbCrLf

        sString += "    "
        For j = 1 To iUpperLimitLength * 2
            sString += "-"
        Next j
        sString += "----------------------------------------------------------" & vbCrLf

        ' the table
        For j = 0 To iHowManyCat - 1
            sString += "    "
            ' Each bound is computed as sStart + j*sInterval rather than by repeated addition, so
            ' errors do not build up across rows.
            sString += writeSingleRight(iUpperLimitLength, iDeciLength, sStart + j * sInterval)
            sString += " <= X < "
            sString += writeSingleRight(iUpperLimitLength, iDeciLength, sStart + (j + 1) * sInterval)
            sString += writeIntegerRight(6, iFrequency(j))
            sString += writeSingleRight(10, 4, 1.0 * iFrequency(j) / iElement(iGr))
            ' The midpoint gets one more decimal than the bounds. For example, start 0 with width
            ' 5 gives 2.5.
            sString += writeSingleRight(12, iDeciLength + 1, sStart + (j + 0.5) * sInterval)
            sString += writeIntegerRight(10, iCumulFreq(j))
            sString += writeDoubleRight(12, 4, dCumulRelFreq(j))
            sString += vbCrLf
        Next j

        sString += "    "
        For j = 1 To iUpperLimitLength * 2
            sString += "-"
        Next j
        sString += "----------------------------------------------------------" & vbCrLf

        sString += "         "
        For j = 1 To iUpperLimitLength * 2
            sString += " "
        Next j
        sString += "Sum"
        ' The relative-frequency total is printed as a fixed 1.0000, not summed from the rows.
        sString += writeIntegerRight(6, iElement(iGr)) & "    1.0000" & vbCrLf


        sDocu = sDocu & sString & vbCrLf
    End Sub

    ''' <summary>
    ''' The legend is appended after every group's table, not once per document.
    ''' </summary>
    Private Sub addComments()
        Dim sString As String = ""

        sString += "    R.Freq   = Relative Frequency" & vbCrLf
        sString += "    C.Freq   = Cumulative Frequency" & vbCrLf
        sString += "    C.R.Freq = Cumulative Relative Frequency" & vbCrLf
        sString += vbCrLf
        sString += vbCrLf

        sDocu = sDocu & sString
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' The start box is editable only while a custom start is chosen. readStart ignores the box
        ' otherwise.
        If CheckBox1.Checked = True Then
            txtStart.Enabled = True
        Else
            txtStart.Enabled = False
        End If
    End Sub

End Class
