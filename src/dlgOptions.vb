''' <summary>
''' Options dialog that edits the shared settings isDecimalComma, bFreeDeci, iDeci and iDeciP. On
''' load it fills the two combo boxes and the checkbox from the current values. On OK it maps the
''' chosen texts back to those variables, derives iDeciP, retitles frmDocu, rebuilds sDocu with
''' writePointOrComma and then calls writeTheResults. bFreeDeci is also written on every checkbox
''' toggle, so a toggle persists even when the dialog is cancelled.
''' </summary>
Public Class dlgOptions
    ''' <summary>
    ''' Leaves isDecimalComma, iDeci and iDeciP untouched, because only OK assigns them.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The dialog is centred using frmMain's outer size, and the Double from the division is
        ' rounded when it is assigned to the Integer Top and Left properties.
        Me.MdiParent = frmMain
        Me.Top = (frmMain.Height - Me.Height) / 2
        Me.Left = (frmMain.Width - Me.Width) / 2
        '.......................................................................................
        '...Separator and format
        With Me.cboSeparator
            .Items.Add("Point")
            .Items.Add("Comma")
            ' Preselects the entry that matches the current separator, so reopening the dialog
            ' shows what is in force.
            If Not isDecimalComma Then
                .Text = "Point"
            ElseIf isDecimalComma = True Then
                .Text = "Comma"
            Else
                .Text = "Point"
            End If
        End With

        ' Mirrors the shared flag into the checkbox, which also raises CheckedChanged and writes
        ' the same value back.
        If bFreeDeci Then
            Me.CheckBoxFreeDeci.Checked = True
        Else
            Me.CheckBoxFreeDeci.Checked = False
        End If

        ' The example texts are built with the separator now in force, and list position k shows
        ' "12" with k decimals, matching iDeci 0 to 6. For example, iDeci = 3 with comma shows
        ' "12,123". Any value outside 0 to 6 falls back to two decimals.
        If isDecimalComma Then
            With Me.cboDeci
                .Items.Add("12")
                .Items.Add("12,1")
                .Items.Add("12,12")
                .Items.Add("12,123")
                .Items.Add("12,1234")
                .Items.Add("12,12345")
                .Items.Add("12,123456")
                Select Case iDeci
                    Case 0
                        .Text = "12"
                    Case 1
                        .Text = "12,1"
                    Case 2
                        .Text = "12,12"
                    Case 3
                        .Text = "12,123"
                    Case 4
                        .Text = "12,1234"
                    Case 5
                        .Text = "12,12345"
                    Case 6
                        .Text = "12,123456"
                    Case Else
                        .Text = "12,12"
                End Select
            End With
        Else
            With Me.cboDeci
                .Items.Add("12")
                .Items.Add("12.1")
                .Items.Add("12.12")
                .Items.Add("12.123")
                .Items.Add("12.1234")
                .Items.Add("12.12345")
                .Items.Add("12.123456")
                Select Case iDeci
                    Case 0
                        .Text = "12"
                    Case 1
                        .Text = "12.1"
                    Case 2
                        .Text = "12.12"
                    Case 3
                        .Text = "12.123"
                    Case 4
                        .Text = "12.1234"
                    Case 5
                        .Text = "12.12345"
                    Case 6
                        .Text = "12.123456"
                    Case Else
                        .Text = "12.12"
                End Select
            End With
        End If

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        '........................................................................
        '...OK for saving changes made in the options
        '   This will change settings in modPublicVar and our Results will be
        '   refreshed.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Dim sTmp As String
        Dim sTmpP As String
        '...Free style
        If Me.CheckBoxFreeDeci.Checked Then
            bFreeDeci = True
        Else
            bFreeDeci = False
        End If

        ' Any text other than the two listed entries, such as typed text, is treated as point.
        sTmp = Me.cboSeparator.Text
        '...Separator
        If sTmp = "Point" Then
            isDecimalComma = False
        ElseIf sTmp = "Comma" Then
            isDecimalComma = True
        Else
            isDecimalComma = False
        End If
        '...Format
        If isDecimalComma Then
            ' The entries carry the separator in force at Load, which may just have been changed.
            sTmpP = Replace(Me.cboDeci.Text, ".", ",")
            ' For example, after switching from point to comma, the list still holds "12.123",
            ' which becomes "12,123" and gives iDeci = 3. Unrecognised text gives two decimals.
            If sTmpP = "12" Then
                iDeci = 0
            ElseIf sTmpP = "12,1" Then
                iDeci = 1
            ElseIf sTmpP = "12,12" Then
                iDeci = 2
            ElseIf sTmpP = "12,123" Then
                iDeci = 3
            ElseIf sTmpP = "12,1234" Then
                iDeci = 4
            ElseIf sTmpP = "12,12345" Then
                iDeci = 5
            ElseIf sTmpP = "12,123456" Then
                iDeci = 6
            Else
                iDeci = 2
            End If
        Else
            ' This mirrors the comma case: "12,1234" from a list built while comma was in force
            ' becomes "12.1234" and gives iDeci = 4.
            sTmpP = Replace(Me.cboDeci.Text, ",", ".")
            If sTmpP = "12" Then
                iDeci = 0
            ElseIf sTmpP = "12.1" Then
                iDeci = 1
            ElseIf sTmpP = "12.12" Then
                iDeci = 2
            ElseIf sTmpP = "12.123" Then
                iDeci = 3
            ElseIf sTmpP = "12.1234" Then
                iDeci = 4
            ElseIf sTmpP = "12.12345" Then
                iDeci = 5
            ElseIf sTmpP = "12.123456" Then
                iDeci = 6
            Else
                iDeci = 2
            End If
        End If
        '...P-Value format depends on the result iDeci
        If iDeci >= 4 Then
            iDeciP = iDeci
        Else
            iDeciP = 4
        End If

        '...Write the new Title of frmDocu
        If isDecimalComma Then
            frmDocu.Text = "Results (comma as a decimal separator)"
        Else
            frmDocu.Text = "Results (point as a decimal separator)"
        End If

        ' This runs only after every setting above has been assigned, so both calls happen with
        ' the new separator and decimal counts already in place.
        sDocu = writePointOrComma()

        Call writeTheResults()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Writes the shared flag immediately on each toggle rather than waiting for OK, so Cancel does
    ''' not undo a change made here.
    ''' </summary>
    Private Sub CheckBoxFreeDeci_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxFreeDeci.CheckedChanged
        If Me.CheckBoxFreeDeci.Checked Then
            bFreeDeci = True
        Else
            bFreeDeci = False
        End If
    End Sub
End Class
