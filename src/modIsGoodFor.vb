''' <summary>
''' Returns whether the rich text box on frmCode holds any text; when it is empty, sample X and Y
''' data sets are appended to sDocu. writeTheResults runs in both cases.
''' </summary>
Module modIsGoodFor
    Public Function isGoodForMultipleRegression() As Boolean
        Dim bGood As Boolean
        Dim sC As String

        sC = ""

        If Len(frmCode.richText.Text) = 0 Then
            bGood = False
            sC &= "  AT LEAST THREE SETS OF DATA ARE NEEDED. BELOW IS AN EXAMPLE." & vbCrLf
            sC &= vbCrLf
            sC &= "  X1 = {1 2 3 4 6}" & vbCrLf
            sC &= "  X2 = {3 4 1 5 6}" & vbCrLf
            sC &= "  X3 = {2 4 3 5 6}" & vbCrLf
            sC &= "  Y  = {12 14 23 21 34}" & vbCrLf
            sC &= vbCrLf
        Else
            bGood = True
        End If

        sDocu &= sC
        writeTheResults()

        Return bGood
    End Function
End Module
