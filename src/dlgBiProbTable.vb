''' <summary>
''' Builds a table of binomial probabilities for N trials, with columns for p from 0.1 to 0.9, and
''' appends it as text to the shared sDocu buffer. On OK it reads the chosen option and N, then
''' fills the exact-probability array from findPfromNPX. For the first two options it turns that
''' array into running sums from the top or from the bottom; the third option shows the exact
''' values. It then writes the title, the table and the footnotes, and hands sDocu to
''' writeTheResults. readNvalue must run before findBP, because only readNvalue sizes the arrays
''' from kN.
''' </summary>
Public Class dlgBiProbTable
    ' Unique variables
    Private kN As Integer = 10
    ''' <summary>
    ''' Indexed (k, y), where column y holds p = y/10; column 0 is never filled or shown.
    ''' </summary>
    Private dBiPrExact(,) As Double
    ''' <summary>
    ''' Holds running sums of dBiPrExact, either from k = 0 upward or from k = N downward, depending
    ''' on the chosen option.
    ''' </summary>
    Private dBiPrCumul(,) As Double

    ' Setting variables
    Private bFirst As Boolean
    Private bSecond As Boolean
    Private bExact As Boolean

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        modMySub2.activateOtherForms()

        ' readNvalue may append a warning to sDocu, so that warning appears above the title
        ' written by showTitle.
        Call readRadioButton()
        Call readNvalue()

        Call findBP()
        Call showTitle()

        ' bExact is never tested, because the Else branch covers it.
        If bFirst = True Then
            Call findCumulFirst()
            Call showTableFirst()
        ElseIf bSecond = True Then
            Call findCumulSecond()
            Call showTableSecond()
        Else
            Call showTableExact()
        End If

        Call sayComments()
        Call modMySub.writeTheResults()

        Me.Close()
        My.Forms.frmDocu.richText.Focus()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgBiProbTable_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.MdiParent = My.Forms.frmMain
        With Me
            .Top = CInt((My.Forms.frmMain.Height - .Height) / 2)
            .Left = CInt((My.Forms.frmMain.Width - .Width) / 2)
        End With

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

    Private Sub readNvalue()
        Try
            ' Non-numeric text makes CInt throw, and N then falls back to 10 without a note; a
            ' decimal entry is rounded, so 7.6 becomes 8.
            kN = CInt(txtN.Text)
        Catch ex As Exception
            kN = 10
        End Try
        ' Zero or negative N is replaced by 10, and a note is added to the output.
        If kN < 1 Then
            kN = 10
            sDocu = sDocu & "  N must be a natural number only. Bravivio set N = 10" & vbCrLf
            sDocu = sDocu & vbCrLf
        End If
        ' N is capped at 200, so an entry of 350 gives a 201-row table.
        If kN > 200 Then
            kN = 200
            sDocu = sDocu & "  Max N is set as 200." & vbCrLf
            sDocu = sDocu & vbCrLf
        End If

        ' ReDim bounds are inclusive, so N = 10 gives rows k = 0 to 10 and columns 0 to 9.
        ReDim dBiPrExact(kN, 9)
        ReDim dBiPrCumul(kN, 9)
    End Sub

    Private Sub findBP()
        Dim x As Integer
        Dim y As Integer
        Dim dP As Double

        ' Each cell gets findPfromNPX(kN, y/10, x); the exact table shows these values as P(k).
        For x = 0 To kN
            For y = 1 To 9
                dP = y / 10
                dBiPrExact(x, y) = findPfromNPX(kN, dP, x)
            Next y
        Next x
    End Sub

    Private Sub showTitle()
        If bFirst = True Then
            sDocu = sDocu & "CUMULATIVE BINOMIAL PROBABILITIES" & vbCrLf & vbCrLf
            sDocu = sDocu & "  Tabulated values are P(<= k)" & vbCrLf
        ElseIf bSecond = True Then
            sDocu = sDocu & "BINOMIAL PROBABILITIES" & vbCrLf & vbCrLf
            sDocu = sDocu & "  Tabulated values are P(>= k)" & vbCrLf
        Else
            sDocu = sDocu & "BINOMIAL PROBABILITIES" & vbCrLf & vbCrLf
            sDocu = sDocu & "  Tabulated values are P(k)" & vbCrLf
        End If
        sDocu = sDocu & "  (Computations are rounded at the third decimal place.)" & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub

    Private Sub findCumulFirst()
        Dim x As Integer
        Dim y As Integer
        For x = 0 To kN
            For y = 1 To 9
                dBiPrCumul(x, y) = dBiPrExact(x, y)
            Next y
        Next x

        ' Prefix sum: each row adds the finished row above it, so row 2 holds the exact values of
        ' rows 0 to 2, and row kN holds the total of all rows.
        For x = 1 To kN
            For y = 1 To 9
                dBiPrCumul(x, y) = dBiPrCumul(x, y) + dBiPrCumul(x - 1, y)
            Next y
        Next x
    End Sub

    Private Sub showTableFirst()
        sDocu = sDocu & "    N = " & CStr(kN) & vbCrLf
        sDocu = sDocu & "  --------+----------------------------------------------------------------" & vbCrLf
        sDocu = sDocu & "    k \ p |    0.1    0.2    0.3    0.4    0.5    0.6    0.7    0.8    0.9 " & vbCrLf
        sDocu = sDocu & "  --------+----------------------------------------------------------------" & vbCrLf
        Dim x As Integer
        Dim y As Integer
        For x = 0 To kN
            ' True for x = 1, 6, 11 and so on, which puts a blank separator line before those rows
            ' and groups the table as 0, 1–5, 6–10. For x = 0, VB's Mod gives -1, so no separator
            ' is written there.
            If (x - 1) Mod 5 = 0 Then
                sDocu = sDocu & writeSymbol(6, " ") & "    |" & vbCrLf
            End If
            sDocu = sDocu & writeIntegerRight(6, x) & "    |"
            For y = 1 To 9
                sDocu = sDocu & writeDoubleRight(7, 3, dBiPrCumul(x, y))
            Next y
            sDocu = sDocu & vbCrLf
        Next x
        sDocu = sDocu & "  --------+----------------------------------------------------------------" & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub

    Private Sub findCumulSecond()
        Dim x As Integer
        Dim y As Integer
        For x = 0 To kN
            For y = 1 To 9
                dBiPrCumul(x, y) = dBiPrExact(x, y)
            Next y
        Next x

        ' Suffix sum that starts at kN - 1: row kN keeps its exact value and row 0 ends up holding
        ' the sum of all rows.
        For x = kN - 1 To 0 Step -1
            For y = 1 To 9
                dBiPrCumul(x, y) = dBiPrCumul(x, y) + dBiPrCumul(x + 1, y)
            Next y
        Next x
    End Sub

    Private Sub showTableSecond()
        sDocu = sDocu & "    N = " & CStr(kN) & vbCrLf
        sDocu = sDocu & "  --------+----------------------------------------------------------------" & vbCrLf
        sDocu = sDocu & "    k \ p |    0.1    0.2    0.3    0.4    0.5    0.6    0.7    0.8    0.9 " & vbCrLf
        sDocu = sDocu & "  --------+----------------------------------------------------------------" & vbCrLf
        Dim x As Integer
        Dim y As Integer
        For x = 0 To kN
            ' Unlike showTableFirst, this table has no blank group lines.
            sDocu = sDocu & writeIntegerRight(6, x) & "    |"
            For y = 1 To 9
                sDocu = sDocu & writeDoubleRight(7, 3, dBiPrCumul(x, y))
            Next y
            sDocu = sDocu & vbCrLf
        Next x
        sDocu = sDocu & "  --------+----------------------------------------------------------------" & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub

    Private Sub showTableExact()
        sDocu = sDocu & "    N = " & CStr(kN) & vbCrLf
        sDocu = sDocu & "  --------+----------------------------------------------------------------" & vbCrLf
        sDocu = sDocu & "    k \ p |    0.1    0.2    0.3    0.4    0.5    0.6    0.7    0.8    0.9 " & vbCrLf
        sDocu = sDocu & "  --------+----------------------------------------------------------------" & vbCrLf

        Dim x As Integer
        Dim y As Integer
        For x = 0 To kN
            sDocu = sDocu & writeIntegerRight(6, x) & "    |"
            For y = 1 To 9
                ' Width 7 with 3 decimals lines each value up under the p headers above.
                sDocu = sDocu & writeDoubleRight(7, 3, dBiPrExact(x, y))
            Next y
            sDocu = sDocu & vbCrLf
        Next x
        sDocu = sDocu & "  --------+----------------------------------------------------------------" & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub

    Private Sub sayComments()
        sDocu = sDocu & "    k: Number of success" & vbCrLf
        sDocu = sDocu & "    p: Probability of success of one trial" & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "    www.stats-software.example" & vbCrLf
    End Sub

End Class
