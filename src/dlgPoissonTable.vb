''' <summary>
''' Builds a text table of Poisson probabilities for ten means that rise by 0.1 from a value typed
''' by the user. The table takes one of three forms, chosen by radio button: exact P(k), lower
''' cumulative P(&lt;=k) or upper cumulative P(&gt;=k). When OK is clicked, the fields are set in
''' order: flags and kStart from the input, then kRow and the arrays, then the means, then the exact
''' probabilities. The chosen form is then built from dPrExact and appended, with a legend, to the
''' shared string sDocu. Each step reads fields set by the steps before it, so the call order in
''' OK_Button_Click must be kept.
''' </summary>
Public Class dlgPoissonTable

    Private kStart As Integer
    Private kRow As Integer
    Private dTenMean() As Double
    Private dPrExact(,) As Double
    Private dPrCumul(,) As Double

    Private bFirst As Boolean
    Private bSecond As Boolean
    Private bExact As Boolean

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Call activateOtherForms()

        ' Each step reads fields set by the step before it: kStart sizes the arrays, and dPrExact
        ' must be filled before either cumulation copies it.
        Call readRadioButton()
        Call readTextValue()
        Call makeArray()
        Call setTenMeanValues()
        Call fillArrayWithPoissonP()
        ' Exact is tested first, but readRadioButton sets only one flag, so at most one branch
        ' applies.
        If bExact = True Then
            Call showPoissonTableExact()
        ElseIf bSecond = True Then
            Call makeCumulationSecond()
            Call showPoissonTableSecond()
        Else
            Call makeCumulationFirst()
            Call showPoissonTableFirst()
        End If

        Call sayComments()
        Call writeTheResults()
        ' The dialog closes after its text has been appended to sDocu, and focus then moves to the
        ' document editor.
        Me.Close()
        frmDocu.richText.Focus()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgPoissonTable_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = frmMain
        ' Centres the dialog inside frmMain; the Double result of the division is converted to
        ' Integer when it is assigned.
        Me.Top = (frmMain.Height - Me.Height) / 2
        Me.Left = (frmMain.Width - Me.Width) / 2

        Me.radioFirst.Checked = True
        Me.radioSecond.Checked = False
        Me.radioExact.Checked = False

    End Sub

    Private Sub readRadioButton()
        bFirst = False
        bSecond = False
        bExact = False

        If Me.radioFirst.Checked = True Then
            bFirst = True
        ElseIf Me.radioSecond.Checked = True Then
            bSecond = True
        Else
            bExact = True
        End If

    End Sub

    Private Sub readTextValue()
        Try
            kStart = Int(strToDouble(Me.txtN.Text))
            ' A whole-number entry names the top of its block of means, so it is moved down one.
            ' For example, "5" gives kStart 4 and means 4.1 to 5.0, and "4.3" also gives 4.
            If CType(Me.txtN.Text, Double) = kStart Then
                kStart -= 1
            End If
        Catch ex As Exception
            kStart = 0
        End Try

        ' The clamp keeps the means between 0.1 and 20.0; an entry of "0" becomes -1 above and is
        ' raised back to 0 here.
        If kStart < 0 Then
            kStart = 0
        ElseIf kStart > 19 Then
            kStart = 19
        End If

    End Sub

    Private Sub makeArray()
        ' The highest k listed grows with the mean, for example kStart 0 gives 6, 5 gives 16, 6
        ' gives 17, 7 gives 19, 15 gives 31 and 17 gives 33.
        If kStart < 6 Then
            kRow = 2 * kStart + 6
        ElseIf kStart < 16 Then
            ' Both branches multiply 1.5 by an even number, so the result is already a whole
            ' number before it is stored in kRow.
            If kStart Mod 2 = 0 Then
                kRow = 1.5 * kStart + 8
            Else
                kRow = 1.5 * (kStart - 1) + 10
            End If
        Else
            kRow = kStart + 16
        End If

        If kStart = 18 Then
            kRow = 35
        End If
        If kStart = 19 Then
            kRow = 36
        End If
        If kRow > 36 Then
            kRow = 36
        End If


        ' Rows run from 0 to kRow and columns from 1 to 10; row index 0 is used for k = 0, and
        ' column 0 is left unused.
        ReDim dPrExact(kRow, 10)
        ReDim dPrCumul(kRow, 10)
    End Sub

    Private Sub setTenMeanValues()
        Dim i As Integer
        ReDim dTenMean(10)
        For i = 1 To 10
            ' The division i / 10 is floating-point in VB, so kStart 4 gives 4.1, 4.2, … 5.0.
            dTenMean(i) = kStart + i / 10
        Next i
    End Sub


    Private Sub fillArrayWithPoissonP()
        Dim row, col As Integer
        For row = 0 To kRow
            For col = 1 To 10
                ' Each cell holds the value returned for mean dTenMean(col) and count k = row;
                ' both cumulative tables start from these values.
                dPrExact(row, col) = findPoissonProbability(dTenMean(col), row)
            Next col
        Next row
    End Sub

    Private Sub showPoissonTableExact()
        sDocu &= "POISSON PROBABILITIES" & vbCrLf & vbCrLf
        sDocu &= "  Tabulated values are P(k) where P(k) = e^(-m) * m^k / k!" & vbCrLf
        sDocu &= "  (Computations are rounded at the third decimal place.)" & vbCrLf & vbCrLf
        sDocu &= "  --------+-----------------------------------------------------------------------" & vbCrLf
        sDocu &= "    k \ m |"

        Dim row, col As Integer
        For col = 1 To 10
            sDocu &= writeDoubleRight(7, 1, dTenMean(col))
        Next col
        sDocu &= vbCrLf
        sDocu &= "  --------+-----------------------------------------------------------------------" & vbCrLf
        For row = 0 To kRow
            ' Puts a blank spacer line before rows 1, 6, 11 and so on. For row 0, (-1) Mod 5 is -1
            ' in VB, so no spacer appears there.
            If (row - 1) Mod 5 = 0 Then
                sDocu &= writeSymbol(6, " ") & "    |" & vbCrLf
            End If
            sDocu &= writeIntegerRight(6, row) & "    |"
            For col = 1 To 10
                sDocu &= writeDoubleRight(7, 3, dPrExact(row, col))
            Next col
            sDocu &= vbCrLf
        Next row
        sDocu &= "  --------+-----------------------------------------------------------------------" & vbCrLf
        sDocu &= vbCrLf
    End Sub

    Private Sub makeCumulationSecond()
        Dim row, col As Integer
        For row = 0 To kRow
            For col = 1 To 10
                dPrCumul(row, col) = dPrExact(row, col)
            Next col
        Next row

        ' Sums from the bottom row upward, so each cell becomes the total of P(j) for j from row
        ' to kRow. Probability for k above kRow is not included in these sums.
        For row = kRow - 1 To 0 Step -1
            For col = 1 To 10
                dPrCumul(row, col) += dPrCumul(row + 1, col)
            Next col
        Next row
    End Sub


    Private Sub showPoissonTableSecond()
        sDocu &= "CUMULATIVE POISSON PROBABILITIES" & vbCrLf & vbCrLf
        sDocu &= "  Tabulated values are P(>= k) where P(k) = e^(-m) * m^k / k!" & vbCrLf
        sDocu &= "  (Computations are rounded at the third decimal place.)" & vbCrLf & vbCrLf
        sDocu &= "  --------+-----------------------------------------------------------------------" & vbCrLf
        sDocu &= "    k \ m |"

        Dim row, col As Integer
        For col = 1 To 10
            sDocu &= writeDoubleRight(7, 1, dTenMean(col))
        Next col
        sDocu &= vbCrLf
        sDocu &= "  --------+-----------------------------------------------------------------------" & vbCrLf
        For row = 0 To kRow
            If (row - 1) Mod 5 = 0 Then
                sDocu &= writeSymbol(6, " ") & "    |" & vbCrLf
            End If
            sDocu &= writeIntegerRight(6, row) & "    |"
            For col = 1 To 10
                sDocu &= writeDoubleRight(7, 3, dPrCumul(row, col))
            Next col
            sDocu &= vbCrLf
        Next row
        sDocu &= "  --------+-----------------------------------------------------------------------" & vbCrLf
        sDocu &= vbCrLf
    End Sub


    Private Sub makeCumulationFirst()
        Dim row, col As Integer
        For row = 0 To kRow
            For col = 1 To 10
                dPrCumul(row, col) = dPrExact(row, col)
            Next col
        Next row

        ' A running sum downward makes each cell equal to P(0) + … + P(row) for its mean.
        For row = 1 To kRow
            For col = 1 To 10
                dPrCumul(row, col) += dPrCumul(row - 1, col)
            Next col
        Next row
    End Sub

    Private Sub showPoissonTableFirst()
        sDocu &= "CUMULATIVE POISSON PROBABILITIES" & vbCrLf & vbCrLf
        sDocu &= "  Tabulated values are P(<= k) where P(k) = e^(-m) * m^k / k!" & vbCrLf
        sDocu &= "  (Computations are rounded at the third decimal place.)" & vbCrLf & vbCrLf
        sDocu &= "  --------+-----------------------------------------------------------------------" & vbCrLf
        sDocu &= "    k \ m |"

        Dim row, col As Integer
        For col = 1 To 10
            sDocu &= writeDoubleRight(7, 1, dTenMean(col))
        Next col
        sDocu &= vbCrLf
        sDocu &= "  --------+-----------------------------------------------------------------------" & vbCrLf
        For row = 0 To kRow
            If (row - 1) Mod 5 = 0 Then
                sDocu &= writeSymbol(6, " ") & "    |" & vbCrLf
            End If
            sDocu &= writeIntegerRight(6, row) & "    |"
            For col = 1 To 10
                sDocu &= writeDoubleRight(7, 3, dPrCumul(row, col))
            Next col
            sDocu &= vbCrLf
        Next row
        sDocu &= "  --------+-----------------------------------------------------------------------" & vbCrLf
        sDocu &= vbCrLf
    End Sub

    Private Sub sayComments()
        ' Adds a legend for the k and m headings below whichever table was written.
        sDocu &= "    k: Number of observation" & vbCrLf
        sDocu &= "    m: Known mean" & vbCrLf
        sDocu &= vbCrLf
        sDocu &= "    www.stat-software.example" & vbCrLf

    End Sub

End Class
