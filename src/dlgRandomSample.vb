''' <summary>
''' Draws a pseudo-random sample from each data group and writes it as text into sDocu. Pressing OK
''' reads the same-order checkbox and the requested size, sets a per-group size in lHowMany, fills
''' lRndNumber with distinct 1-based element indices, optionally sorts them, then formats the chosen
''' values and calls writeTheResults. Generation, sorting and formatting all loop over lHowMany, so
''' readHowManyData must run first. Cancel empties sDocu instead.
''' </summary>
Public Class dlgRandomSample
    'Form-level variables
    Dim isSameOrder As Boolean
    ''' <summary>
    ''' Sample size per group, indexed 1 to iGroupSu; slot 0 is not used.
    ''' </summary>
    Dim lHowMany() As Long
    ''' <summary>
    ''' Row i holds the chosen element indices of group i in columns 1 to lHowMany(i).
    ''' </summary>
    Dim lRndNumber(,) As Long

    '******************************************
    Private Sub readSameOrder()
        If chkSameOrder.Checked = True Then
            isSameOrder = True
        Else
            isSameOrder = False
        End If
    End Sub
    '**************************************************
    Private Sub readHowManyData()

        Dim i As Integer
        Dim iValSearch As Integer

        ReDim lHowMany(0 To iGroupSu)

        ' Negative entries are made positive, so "-5" asks for 5; non-numeric text asks for
        ' iMaxElementNumber values.
        If IsNumeric(txtHowManyData.Text) = True Then
            iValSearch = Math.Abs(CInt(Val(txtHowManyData.Text)))
        Else
            iValSearch = iMaxElementNumber
        End If

        ' The column bound never exceeds iMaxElementNumber, which is still large enough for every
        ' capped lHowMany(i).
        If iValSearch > iMaxElementNumber Then
            ReDim lRndNumber(0 To iGroupSu, 0 To iMaxElementNumber)
        Else
            ReDim lRndNumber(0 To iGroupSu, 0 To iValSearch)

        End If

        For i = 1 To iGroupSu
            ' A group can't give more values than it has: asking for 10 from a group of 6 sets
            ' lHowMany to 6.
            If iValSearch > iElement(i) Then
                lHowMany(i) = iElement(i)
            Else
                lHowMany(i) = iValSearch

            End If
        Next i

    End Sub
    '**************************************************
    Private Sub rearrangeData()

        Dim i As Integer
        Dim j As Integer
        Dim ive As Integer
        Dim lTemp As Long

        ' Exchange sort of columns 1 to lHowMany(i) into ascending order, so the sample follows
        ' the order of the data.
        For i = 1 To iGroupSu
            For j = 1 To lHowMany(i) - 1
                For ive = j + 1 To lHowMany(i)
                    If lRndNumber(i, j) > lRndNumber(i, ive) Then
                        lTemp = lRndNumber(i, j)
                        lRndNumber(i, j) = lRndNumber(i, ive)
                        lRndNumber(i, ive) = lTemp
                    End If
                Next ive
            Next j
        Next i

    End Sub
    '***************************************************
    Private Sub generateRandomNumber()
        Dim i As Integer
        Dim j As Integer
        Dim errore As Boolean
        Dim lTemp As Long

        errore = False

        Randomize()
        For i = 1 To iGroupSu
            j = 1
            ' A duplicate draw leaves j unchanged, so the loop draws again until lHowMany(i)
            ' distinct indices exist.
            Do While j <= lHowMany(i)

                ' Gives a whole number from 1 to iElement(i).
                lTemp = Int(iElement(i) * Rnd() + 1)
                Dim ive As Integer
                ' Column j is still zero here, so only the values already accepted can match.
                For ive = 1 To j
                    If lTemp = lRndNumber(i, ive) Then
                        errore = True
                        Exit For
                    Else
                        errore = False
                    End If
                Next ive
                If errore = False Then
                    lRndNumber(i, j) = lTemp
                    j = j + 1
                    If j > 100 * lHowMany(i) Then
                        Exit Do
                    End If
                End If
            Loop
        Next i
    End Sub

    '**************************************************
    Private Sub selectSample()
        Dim i As Integer
        Dim j As Integer

        ' The text is rebuilt from scratch on each OK.
        sDocu = "PSEUDO-RANDOM SAMPLE FROM THE DATA SET GIVEN." + vbCrLf + vbCrLf

        For i = 1 To iGroupSu

            sDocu = sDocu + "RANDOM SAMPLE FROM GROUP " + CStr((i)) + " (N = " + CStr(lHowMany(i)) + ")" + vbCrLf + "{"

            For j = 1 To lHowMany(i)
                If j < lHowMany(i) Then
                    ' Each sampled index picks that element of group i from dData.
                    sDocu = sDocu + wDD(dData(i, lRndNumber(i, j))) + " "
                Else
                    sDocu = sDocu + wDD(dData(i, lRndNumber(i, j))) + "}" + vbCrLf + vbCrLf
                End If
            Next j
            ' An empty group skips the inner loop, so its brace is closed here.
            If lHowMany(i) = 0 Then
                sDocu = sDocu + "}" + vbCrLf + vbCrLf
            End If

        Next i

    End Sub
    '**************************************************
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK

        activateOtherForms()
        readSameOrder()
        readHowManyData()
        generateRandomNumber()
        ' Sorting must come after generation and before selectSample formats the values.
        If isSameOrder = True Then
            rearrangeData()
        End If

        selectSample()
        writeTheResults()

        Me.Close()

        frmDocu.richText.Focus()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel

        activateOtherForms()

        ' Clearing sDocu means a cancelled dialog leaves no sample text behind.
        sDocu = ""
        Me.Close()

    End Sub

    Private Sub dlgRandomSample_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        activateOtherForms()

    End Sub

    Private Sub dlgRandomSample_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.MdiParent = frmMain
        ' Centers the dialog within frmMain.
        Me.Top = (frmMain.Height - Me.Height) / 2
        Me.Left = (frmMain.Width - Me.Width) / 2

    End Sub
End Class
