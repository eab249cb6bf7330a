''' <summary>
''' Builds a list of pseudo-random numbers and appends it to the shared document text. On OK,
''' readThreeNumbers fills the count and bound fields from the text boxes. The loop then writes a
''' block like "{ 3 7 1 }", using the Long bounds in integer mode and the Double bounds otherwise,
''' and writeTheResults runs after sDocu has been extended. OK, Cancel and disposal each call
''' activateOtherForms. The Long and Double bound pairs are kept in step so either mode can use
''' them.
''' </summary>
Public Class dlgRandomNumber
    Dim lngHowMany As Long
    Dim lngFrom As Long
    Dim lngTo As Long
    Dim dblFrom As Double
    Dim dblTo As Double

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK                          ' OK clicked
        Dim sHelp As String = ""
        ' readThreeNumbers must run before the header is built, because the header prints
        ' lngHowMany, dblFrom and dblTo.
        activateOtherForms()                                                            ' Activate other form
        readThreeNumbers()                                                              ' Read input
        sHelp = sHelp & CStr(lngHowMany) & " PSEUDO-RANDOM NUMBERS FROM "
        sHelp = sHelp & CStr(dblFrom) & " TO " & CStr(dblTo) & vbCrLf & vbCrLf
        sHelp = sHelp & "{ "                                                            ' Opening bracket
        Dim i As Long
        ' Randomize seeds Rnd from the system timer, so repeated runs give different sequences.
        Randomize()                                                                     ' Randomize !
        For i = 1 To lngHowMany                                                         ' Loop To write
            If chkInteger.Checked Then
                ' Rnd returns a value in [0, 1), so with From 1 and To 6 the expression Int(6 *
                ' Rnd() + 1) yields 1 to 6, and both bounds can appear.
                sHelp = sHelp & CStr(Int((lngTo - lngFrom + 1) * Rnd() + lngFrom)) & " "
            Else
                ' Here the upper bound is excluded: with From 0 and To 1 each value lies in [0,
                ' 1), formatted by writeDouble with iDeci.
                sHelp = sHelp & writeDouble(iDeci, (dblTo - dblFrom) * Rnd() + dblFrom) & " "
            End If
        Next i                                                                          ' Loop
        sHelp = sHelp & "}"                                                             ' Closing bracket
        ' The document text is extended before writeTheResults runs, so that call sees the new
        ' block.
        sDocu = sDocu & sHelp & vbCrLf & vbCrLf                                         ' Add Text
        writeTheResults()                                                               ' Write all the final results
        Me.Close()                                                                      ' Close me
        My.Forms.frmDocu.richText.Focus()                                               ' Focus First Form
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel                      ' Cancel clicked
        activateOtherForms()                                                            ' Activate other form
        ' Cancel clears sDocu entirely, not only this dialog's block.
        sDocu = ""                                                                      ' Clean up Docu
        Me.Close()                                                                      ' Close me
    End Sub

    Private Sub dlgRandomNumber_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Runs however the form goes away, including closes that skip both button handlers.
        activateOtherForms()                                                            ' Activate other form
    End Sub

    Private Sub dlgRandomNumber_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.MdiParent = My.Forms.frmMain                                                 ' Define MDI parent
        chkInteger.Checked = True                                                       ' Check Integers
        With Me                                                                         ' Adjust dlg to center MDI form
            ' Centres against the main form's outer size; the result of / is rounded when assigned
            ' to Top and Left.
            .Top = (My.Forms.frmMain.Height - .Height) / 2
            .Left = (My.Forms.frmMain.Width - .Width) / 2
        End With
    End Sub

    Private Sub readThreeNumbers()
        Dim lngHelp As Long
        Dim dblHelp As Double
        Dim sHelp As String = ""

        If IsNumeric(txtHowMany.Text) Then
            ' Math.Abs turns a negative count positive, so "-5" gives 5 numbers; empty or
            ' non-numeric text falls back to 12.
            lngHowMany = Math.Abs(Int(txtHowMany.Text))
        Else
            lngHowMany = 12
        End If

        If IsNumeric(txtFrom.Text) Then
            ' With comma decimal separators the text is changed to use a point before strToDouble
            ' parses it.
            If isDecimalComma Then
                sHelp = Replace(txtFrom.Text, ",", ".")
            Else
                sHelp = txtFrom.Text
            End If
            ' Negative bounds are kept, so "-5" is read as -5.
            dblFrom = strToDouble(sHelp)
            ' CLng rounds to nearest with ties to even, so 2.5 becomes 2 and 3.5 becomes 4 in
            ' integer mode.
            lngFrom = CLng(dblFrom)
        Else
            dblFrom = 0
            lngFrom = 0
        End If

        If IsNumeric(txtTo.Text) Then
            If isDecimalComma Then
                sHelp = Replace(txtTo.Text, ",", ".")
            Else
                sHelp = txtTo.Text
            End If
            dblTo = strToDouble(sHelp)
            lngTo = CLng(dblTo)
        Else
            ' A non-numeric To defaults to 9, giving the digits 0 to 9 when From also defaults.
            dblTo = 9
            lngTo = 9
        End If
        ' The order is decided on the rounded Long values, and the Double pair is swapped
        ' alongside so both pairs stay matched.
        If lngFrom > lngTo Then
            lngHelp = lngFrom
            lngFrom = lngTo
            lngTo = lngHelp
            dblHelp = dblFrom
            dblFrom = dblTo
            dblTo = dblHelp
        End If
    End Sub

End Class
