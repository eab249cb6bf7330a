''' <summary>
''' Dialog that takes a subgroup count and appends two partitions of each group's values to the
''' shared sDocu text. There are iGroupSu groups, each holding iElement(i) items from dData. The OK
''' handler checks the count against every group's size and writes a heading. For each group it then
''' calls makeRowSubgroup (consecutive runs) and makeColSubgroup (positions interleaved by
''' remainder) before calling writeTheResults. Load docks the form in frmMain, centres it and shows
''' the current iSubGroup.
''' </summary>
Public Class dlgGrouping

    Private Sub OK_Button_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK
        iSubGroup = Val(txtSubGroup.Text)
        ' Val yields 0 for non-numeric text, so any entry outside 1 to the count of some group
        ' falls back to 2 subgroups.
        Dim i As Integer
        For i = 1 To iGroupSu
            If iSubGroup < 1 Or iSubGroup > iElement(i) Then iSubGroup = 2
        Next i

        sDocu = sDocu & "GROUPING INTO " & iSubGroup & " SUBGROUPS" & vbNewLine & vbNewLine

        ' iSubGroup is settled before this loop because both builders read it, and for each group
        ' the type A text comes before the type B text.
        For i = 1 To iGroupSu
            makeRowSubgroup(i)
            makeColSubgroup(i)
        Next i

        writeTheResults()
        Me.Close()
    End Sub

    Private Sub makeRowSubgroup(ByVal iGroup As Integer)
        Dim j, iInterval As Integer
        ' A run closes after each multiple of iInterval except at the last item; e.g. 7 items into
        ' 3 subgroups gives interval 2 and {1 2}{3 4}{5 6}{7}.
        iInterval = Int(iElement(iGroup) / iSubGroup)
        sDocu = sDocu & "GROUP " & iGroup & ", TYPE A " & vbNewLine
        sDocu = sDocu & "{ "
        For j = 1 To iElement(iGroup)
            sDocu = sDocu & wDD(dData(iGroup, j))
            If j < iElement(iGroup) Then
                If j Mod (iInterval) = 0 Then
                    sDocu = sDocu & " }" & vbNewLine
                    sDocu = sDocu & "{ "
                Else
                    sDocu = sDocu & " "
                End If
            End If
        Next j
        sDocu = sDocu & " }" & vbNewLine & vbNewLine
    End Sub

    Private Sub makeColSubgroup(ByVal iGroup As Integer)
        Dim j, k, iInterval As Integer
        iInterval = Int(iElement(iGroup) / iSubGroup)
        sDocu = sDocu & "GROUP " & iGroup & ", TYPE B " & vbNewLine
        For j = 1 To iSubGroup
            sDocu = sDocu & "{ "
            For k = 1 To iElement(iGroup)
                If j < iSubGroup Then
                    ' Item k goes to subgroup k Mod iSubGroup, and remainder 0 goes to the last
                    ' subgroup; e.g. 5 items into 2 gives {1 3 5} and {2 4}.
                    If (k Mod iSubGroup = j) Then
                        sDocu = sDocu & wDD(dData(iGroup, k)) & " "
                    End If
                Else
                    If (k Mod iSubGroup = 0) Then
                        sDocu = sDocu & wDD(dData(iGroup, k)) & " "
                    End If
                End If
            Next k
            sDocu = sDocu & "}" & vbNewLine
        Next j
        sDocu = sDocu & vbNewLine & vbNewLine
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgGrouping_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.MdiParent = frmMain
        With Me
            .Top = (frmMain.Height - Me.Height) / 2
            .Left = (frmMain.Width - Me.Width) / 2
        End With
        ' Shows the count already held in iSubGroup, which OK then overwrites from the text box.
        txtSubGroup.Text = iSubGroup
    End Sub
End Class
