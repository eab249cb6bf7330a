' Runs a chi-square goodness-of-fit test on two rows of frequencies and appends the report text to
' sDocu. The OK handler drives a fixed sequence. It reads the significance level and which row is
' observed, then copies the rows so that row 1 is observed and row 2 is expected. It computes the
' statistic and its tail probability, then writes the raw table, the row legend, the title, the
' hypotheses, the result table and the conclusion. The fields carry values between these steps, so
' each step relies on the ones before it having run.
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports System.IO.StringWriter
Imports System.Math
Imports System.String
Imports System.Windows.Forms
Public Class dlgChiGood
    ''' <summary>
    ''' The significance level as a decimal, such as 0.05 for "5%".
    ''' </summary>
    Dim sSigLevel As Single
    ''' <summary>
    ''' Row numbers (1 or 2) of the observed and expected frequencies in dData; they are always
    ''' opposite values.
    ''' </summary>
    Dim iObs, iExp As Integer
    Dim bGTest As Boolean
    Dim iCol As Integer
    Dim dChiSq, dProb As Double
    ''' <summary>
    ''' Reordered copy of the data: row 1 holds observed and row 2 holds expected, using indices 1
    ''' to iCol with index 0 unused.
    ''' </summary>
    Dim dChiData(,) As Double
    ''' <summary>
    ''' Per-column O minus E, kept so showChiResult can print the table without recomputing it.
    ''' </summary>
    Dim dChiDiff() As Double
    Dim dGValue As Double
    Dim dProbG As Double
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        activateOtherForms()
        ' Clears the report text so nothing from this dialog is left in sDocu.
        sDocu = ""
        Me.Close()
    End Sub
    Private Sub dlgChiGood_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        activateOtherForms()
    End Sub
    Private Sub dlgChiGood_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.MdiParent = frmMain
        With Me
            ' Centers the dialog within the main MDI form.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With
        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            ' The default of 5% matches the 0.05 that readSigLevel passes to
            ' changePercent2Decimal.
            .Text = "5%"
        End With
        optOne.Checked = True
        optTwo.Checked = False
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        activateOtherForms()
        ' The order matters because each step reads fields set by the steps before it. The report
        ' text is appended in the order of these calls, so the raw table comes first.
        readSigLevel()
        readConditions()
        readChiData()
        findChiSqValue()
        findChiProb()
        showDataTable2DRaw()
        explainWhichOne()
        sayTitle()
        sayHypothesis()
        showChiResult()
        sayComment(dProb)
        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub
    Private Sub readSigLevel()
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05!)
    End Sub
    Private Sub readConditions()
        ' optOne means row 1 is observed and row 2 is expected; otherwise the roles swap.
        If optOne.Checked = True Then
            iObs = 1
            iExp = 2
        Else
            iObs = 2
            iExp = 1
        End If
    End Sub
    Private Sub readChiData()
        ' The number of columns is taken from iElement(1), and both rows are assumed to have that
        ' many values.
        iCol = iElement(1)
        ReDim dChiData(2, iCol)
        Dim i As Integer
        ' Copying observed into row 1 and expected into row 2 lets the later steps ignore which
        ' option was chosen.
        If iObs = 1 Then
            For i = 1 To iCol
                dChiData(1, i) = dData(1, i)
                dChiData(2, i) = dData(2, i)
            Next
        Else
            For i = 1 To iCol
                dChiData(1, i) = dData(2, i)
                dChiData(2, i) = dData(1, i)
            Next
        End If
    End Sub
    Private Sub findChiSqValue()
        ReDim dChiDiff(iCol)
        Dim i As Integer
        dChiSq = 0.0#
        For i = 1 To iCol
            dChiDiff(i) = dChiData(1, i) - dChiData(2, i)
            ' Adds (O-E)^2/E for each column; for example, O=10 and E=8 give 4/8 = 0.5.
            dChiSq = dChiSq + (dChiDiff(i) ^ 2) / dChiData(2, i)
        Next
    End Sub
    Private Sub findChiProb()
        ' Passes the statistic with iCol - 1 degrees of freedom, so 4 columns give 3.
        dProb = findRightFromChi(dChiSq, iCol - 1)
    End Sub
    Private Sub explainWhichOne()
        ' Shows which original row was treated as observed and which as expected, since the tables
        ' below list them only as O and E.
        sDocu = sDocu & "    Row " & iObs & ": Observed frequency" & vbCrLf
        sDocu = sDocu & "    Row " & iExp & ": Expected frequency" & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub
    Private Sub sayTitle()
        sDocu = sDocu & "CHI-SQUARE GOODNESS-OF-FITNESS TEST" & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub
    Private Sub sayHypothesis()
        sDocu = sDocu & "    Ho: The data meet the expected distribution." & vbCrLf
        sDocu = sDocu & "    Ha: The data do not meet the expected distribution." & vbCrLf
        sDocu = sDocu & "        (significance level = " & sSigLevel & ")" & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub
    Private Sub showChiResult()
        Dim sTab As String = ""
        Dim iDOF As Integer
        Dim i, j As Integer
        Dim dEV, dCrit As Double
        sTab = sTab & "  Col"
        sTab = sTab & writeStringRight(iTotLength, "O")
        sTab = sTab & writeStringRight(iTotLength, "E")
        sTab = sTab & writeStringRight(iTotLength, "O-E")
        sTab = sTab & writeStringRight(iTotLength + 2, "(O-E)^2")
        sTab = sTab & writeStringRight(iTotLength + 4, "(O-E)^2/E")
        sTab = sTab + vbCrLf
        sTab = sTab & "  ---"
        sTab = sTab & writeSymbol(iTotLength, "-")
        sTab = sTab & writeSymbol(iTotLength, "-")
        sTab = sTab & writeSymbol(iTotLength, "-")
        sTab = sTab & writeSymbol(iTotLength + 2, "-")
        sTab = sTab & writeSymbol(iTotLength + 4, "-")
        sTab = sTab + vbCrLf
        ' One row per column, in the same order as the computation; the last column repeats the
        ' term added into dChiSq.
        For j = 1 To iCol
            sTab = sTab & writeIntegerRight(5, j)
            sTab = sTab & writeStringRight(iTotLength, dChiData(1, j).ToString)
            sTab = sTab & writeStringRight(iTotLength, dChiData(2, j).ToString)
            sTab = sTab & writeDAR(iTotLength, dChiDiff(j))
            sTab = sTab & writeDAR(iTotLength + 2, dChiDiff(j) ^ 2)
            sTab = sTab & writeDAR(iTotLength + 4, dChiDiff(j) ^ 2 / dChiData(2, j))
            sTab = sTab + vbCrLf
        Next
        sTab = sTab & "  ---"
        sTab = sTab & writeSymbol(iTotLength, "-")
        sTab = sTab & writeSymbol(iTotLength, "-")
        sTab = sTab & writeSymbol(iTotLength, "-")
        sTab = sTab & writeSymbol(iTotLength + 2, "-")
        sTab = sTab & writeSymbol(iTotLength + 4, "-")
        sTab = sTab + vbCrLf
        sTab = sTab & "  Sum"
        ' Totals are looked up by the original row numbers, so each total stays matched to its
        ' role after the swap.
        sTab = sTab & writeStringRight(iTotLength, dSum(iObs).ToString)
        sTab = sTab & writeStringRight(iTotLength, dSum(iExp).ToString)
        sTab = sTab & writeSymbol(iTotLength, " ")
        sTab = sTab & writeSymbol(iTotLength + 2, " ")
        sTab = sTab & writeDAR(iTotLength + 4, dChiSq)
        sTab = sTab + vbCrLf + vbCrLf
        ' Degrees of freedom here come from iLess, and the critical value is looked up at
        ' sSigLevel with that count.
        iDOF = iLess - 1
        sTab = sTab + "    Degree of Freedom = " & iLess & " - 1 = " & iDOF & vbCrLf
        dEV = sSigLevel
        dCrit = findChiFromP(dEV, iDOF)
        sTab = sTab + "    Critical Value: ChiSq(" & sSigLevel & ", " & iDOF & ") = " & writeDD(dCrit) & vbCrLf + vbCrLf
        sTab = sTab + "    ChiSq = " & writeDD(dChiSq) & vbCrLf + vbCrLf
        sTab = sTab + "    P(>ChiSq) = " & writeDD(dProb) & writeLT(dProb, sSigLevel) + vbCrLf
        sTab = sTab + vbCrLf
        sDocu = sDocu + sTab
    End Sub
    Private Sub sayComment(ByVal dP As Double)
        Dim s As String = ""
        ' Rejects only when p is strictly below the level; for example, p = 0.03 with a level of
        ' 0.05 rejects, while p equal to the level fails to reject.
        If dP < sSigLevel Then
            s = s & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            s = s & "    The data do not meet the expected distribution." & vbCrLf
        Else
            s = s & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            s = s & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        s = s & vbCrLf
        s = s & vbCrLf
        sDocu = sDocu + s
    End Sub
    ''' <summary>
    ''' Mirrors readConditions. OK_Button_Click recomputes iObs and iExp from the option state
    ''' anyway, so these handlers only keep the fields current while the dialog is open.
    ''' </summary>
    Private Sub optOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optOne.Click
        If optOne.Checked = True Then
            iObs = 1
            iExp = 2
        Else
            iObs = 2
            iExp = 1
        End If
    End Sub
    Private Sub optTwo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTwo.Click
        If optTwo.Checked = True Then
            iObs = 2
            iExp = 1
        Else
            iObs = 1
            iExp = 2
        End If
    End Sub
End Class
