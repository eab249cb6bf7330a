''' <summary>
''' Runs a Cochran Q test on the shared dData matrix when OK is pressed, treating rows 1..iGroupSu
''' as subjects and columns 1..iLess as treatments, and appends a data table, the statistic, the
''' critical value, the p-value and a decision to the shared sDocu text. OK_Button_Click fixes the
''' order: dichotomize the data, optionally transpose it through switchData, read the significance
''' level, reset the accumulators, compute the sums and then Q, and only then write the report
''' sections. The private fields carry sums and results from the computing steps to the reporting
''' steps, so they must be filled before any report method runs.
''' </summary>
Public Class dlgCochranQ
    Private sSigLevel As Single
    Private dSigLevel As Double
    Private isSetForSubject As Boolean

    Private dRowSum() As Double
    Private dColSum() As Double

    Private dN As Double
    Private dSS As Double
    Private dSp As Double
    Private dTestT As Double
    Private dProb As Double

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgCochranQ_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = frmMain
        With Me
            .Top = (frmMain.Height - Me.Height) / 2
            .Left = (frmMain.Width - Me.Width) / 2
        End With

        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"
        End With

        radioSubject.Checked = True
        radioTreatment.Checked = False
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        activateOtherForms()
        ' Dichotomizing runs before switchData, so any transposed text already holds only 0s and
        ' 1s.
        makeZeroOneOnly()
        checkRadioButton()
        If isSetForSubject = False Then Call switchData()
        readSigLevel()
        makeStartValues()

        findRCsum()
        findTestStatistic()
        makeTable()
        showTitle()
        showTTandP()
        addComments()
        writeTheResults()

        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub checkRadioButton()
        If radioSubject.Checked = True Then
            isSetForSubject = True
        Else
            isSetForSubject = False
        End If
    End Sub

    Private Sub makeZeroOneOnly()
        ' Maps every cell to 0 or 1 with a 0.5 cut, e.g. 0.7 becomes 1 and 0.49 becomes 0, since
        ' the Q statistic is defined only for binary outcomes.
        For i As Integer = 1 To iGroupSu
            For j As Integer = 1 To iLess
                If dData(i, j) < 0.5 Then
                    dData(i, j) = 0
                Else
                    dData(i, j) = 1
                End If
            Next
        Next
    End Sub

    Private Sub switchData()
        ' Writes each column j as one brace group of its iGroupSu values, so the text lists the
        ' data with its orientation swapped.
        Dim s As String = ""
        Dim ss As String = ""
        For j As Integer = 1 To iLess
            s = s & "{ "
            For i As Integer = 1 To iGroupSu
                s = s & dData(i, j) & " "
            Next
            s = s & " } "
        Next

        ' The user's frmCode text is saved and put back after initialJob runs on the swapped text,
        ' so the editor content is left as it was.
        ss = frmCode.richText.Text
        frmCode.richText.Text = s
        Call initialJob()
        frmCode.richText.Text = ss
    End Sub

    Private Sub readSigLevel()
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05!)
        ' The Single copy is printed in the report, and the Double copy is compared against the
        ' p-value in sayLess.
        dSigLevel = sSigLevel
    End Sub

    Private Sub makeStartValues()
        ' Arrays are redimensioned and zeroed on every run because findRCsum and findTestStatistic
        ' add into these fields rather than assigning them.
        ReDim dRowSum(iGroupSu)
        ReDim dColSum(iLess)
        For i As Integer = 1 To iGroupSu
            dRowSum(i) = 0
        Next
        For j As Integer = 1 To iLess
            dColSum(j) = 0
        Next

        dN = 0
        dSS = 0
        dSp = 0
        dTestT = 0
        dProb = 0
    End Sub

    ''' <summary>
    ''' One pass gives the row totals, the column totals and the grand total dN, which is the count
    ''' of 1s.
    ''' </summary>
    Private Sub findRCsum()
        For i As Integer = 1 To iGroupSu
            For j As Integer = 1 To iLess
                dRowSum(i) = dRowSum(i) + dData(i, j)
                dColSum(j) = dColSum(j) + dData(i, j)
                dN = dN + dData(i, j)
            Next
        Next
    End Sub

    Private Sub findTestStatistic()
        ' Numerator: squared deviations of the column totals from their mean dN/iLess. Example:
        ' rows (1,1,0) and (1,0,0) give column sums 2,1,0 and a mean of 1, so dSS = 1+0+1 = 2.
        For j As Integer = 1 To iLess
            dSS = dSS + ((dColSum(j) - (dN / iLess)) ^ 2)
        Next
        ' Denominator: each row adds R(k−R). A row that is all 0s or all 1s adds nothing. In the
        ' example this is 2·1 + 1·2 = 4.
        For i As Integer = 1 To iGroupSu
            dSp = dSp + (dRowSum(i) * (iLess - dRowSum(i)))
        Next
        ' Q = k(k−1)·SS/Sp, which in the example is 3·2·2/4 = 3, with k−1 = 2 degrees of freedom.
        dTestT = (iLess * (iLess - 1) * dSS) / dSp

        dProb = findRightFromChi(dTestT, iLess - 1)
    End Sub

    Private Sub makeTable()
        sDocu = sDocu & "DATA TABLE" & vbCrLf
        sDocu = sDocu & vbCrLf

        ' Each treatment column and the Sum column take 6 characters ("Tr" plus a 4-wide index),
        ' so the iLess+1 dash segments span them all.
        sDocu = sDocu & writeSymbol(10, " ")
        For j As Integer = 1 To iLess
            sDocu = sDocu & "Tr" & writeIntegerLeft(4, j)
        Next
        sDocu = sDocu & "Sum" & vbCrLf

        sDocu = sDocu & "  "
        For j As Integer = 1 To iLess + 1
            sDocu = sDocu & writeSymbol(6, "-")
        Next
        sDocu = sDocu & vbCrLf

        For i As Integer = 1 To iGroupSu
            sDocu = sDocu & "   Subj" & writeIntegerLeft(4, i)
            For j As Integer = 1 To iLess
                sDocu = sDocu & writeDoubleLeft(6, 0, dData(i, j))
            Next
            sDocu = sDocu & writeDoubleLeft(6, 0, dRowSum(i)) & vbCrLf
        Next

        sDocu = sDocu & "  "
        For j As Integer = 1 To iLess + 1
            sDocu = sDocu & writeSymbol(6, "-")
        Next
        sDocu = sDocu & vbCrLf

        sDocu = sDocu & "   Sum     "
        For j As Integer = 1 To iLess
            sDocu = sDocu & writeDoubleLeft(6, 0, dColSum(j))
        Next
        sDocu = sDocu & writeDoubleLeft(6, 0, dN) & vbCrLf

        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf

    End Sub


    Private Sub showTitle()
        sDocu = sDocu & "COCHRAN Q TEST" & vbCrLf
        sDocu = sDocu & vbCrLf

        sDocu = sDocu & "    Ho: The treatments are equally effective." & vbCrLf
        sDocu = sDocu & "    Ha: There is a difference in effectiveness among treatments." & vbCrLf
        sDocu = sDocu & vbCrLf

        sDocu = sDocu & vbCrLf
    End Sub

    Private Sub showTTandP()
        Dim s As String
        Dim dValue As Double

        s = ""
        ' Only the first and last terms of each sum are spelled out, and the middle terms are
        ' shown as "...".
        s = s & "    Numerator = (" & dColSum(1) & " - " & dN & "/" & iLess & ")^2 + ... + ("
        s = s & dColSum(iLess) & " - " & dN & "/" & iLess & ")^2 = " & writeDD(dSS) & vbCrLf
        s = s & "    Denominator = " & dRowSum(1) & "(" & iLess & " - " & dRowSum(1) & ") + ... + "
        s = s & dRowSum(iGroupSu) & "(" & iLess & " - " & dRowSum(iGroupSu) & ") = " & dSp & vbCrLf

        s = s & vbCrLf
        s = s & "    Test Statistic" & vbCrLf
        s = s & "    Q = " & iLess & " * (" & iLess & " - 1) * " & writeDD(dSS) & " / " & dSp & " = "
        s = s & writeDD(dTestT) & vbCrLf
        s = s & vbCrLf

        ' The critical value is computed only for display; the decision in addComments compares
        ' the p-value with the level.
        dValue = findChiFromP(dSigLevel, iLess - 1)
        s = s & "    Critical Value" & vbCrLf
        s = s & "    ChiSq(" & sSigLevel & ", " & iLess - 1 & ") = " & writeDD(dValue) & vbCrLf
        s = s & vbCrLf

        s = s & "    P-value" & vbCrLf
        s = s & "    P(>Q) = " & writeDD(dProb) & sayLess(dProb) & vbCrLf
        s = s & vbCrLf

        sDocu = sDocu & s
    End Sub

    Private Sub addComments()
        Dim s As String

        s = ""
        ' This uses the Single level, while sayLess compares against the Double copy.
        If dProb < sSigLevel Then
            s = s & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            s = s & "    At least one treatment is different in effectiveness." & vbCrLf
        Else
            s = s & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            s = s & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If
        s = s & vbCrLf
        s = s & vbCrLf

        sDocu = sDocu & s
    End Sub

    Function sayLess(ByVal dProb As Double) As String
        Dim s As String = ""

        ' Adds "<" or ">" plus the level after the printed p-value. A p-value equal to the level
        ' prints ">".
        If dProb < dSigLevel Then
            s = s & " < " & sSigLevel
        Else
            s = s & " > " & sSigLevel
        End If

        Return s
    End Function


End Class
