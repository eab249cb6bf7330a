''' <summary>
''' The Results window: an MDI child beside the Data window (frmCode). writeTheResults puts every
''' report into richText.
''' </summary>
Public Class frmDocu

    Private Sub frmDocu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MdiParent = frmMain
    End Sub

    Private Sub frmDocu_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error Resume Next
        richText.Location = New Point(4, 4)
        richText.Size = New Size(Me.Width - 20, Me.Height - 44)
    End Sub
End Class
