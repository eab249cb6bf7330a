''' <summary>The start, the File menu and the Data window's own menu.</summary>
Public Class WindowTests

    <Fact>
    Public Sub SaveTheResultsThenOpenThemAsData()
        Dim f As String = Path.Combine(Path.GetTempPath(), "bravivio-results.txt")
        File.Delete(f)
        Ui.Menu("[A] = { 1 2 3 4 10 }", Function(m) m.BasicToolStripMenuItem)
        Ui.Post(Sub() Ui.Forms.frmMain.SaveTheResultsToolStripMenuItem.PerformClick())
        Ui.AnswerDialog(f, "Save")
        Assert.Contains("Mean = 20 / 5 = 4", File.ReadAllText(f))
        File.WriteAllText(f, "[B] = { 5 6 }" & vbLf & "[C] = { 7 8 }")
        Ui.Post(Sub() Ui.Forms.frmMain.OpenADataFileToolStripMenuItem.PerformClick())
        Ui.AnswerDialog(f, "Open")
        Assert.Equal("[B] = { 5 6 }" & vbCrLf & "[C] = { 7 8 }", Ui.Run(Function() Ui.Forms.frmCode.richText.Text))
        Assert.EndsWith("bravivio-results.txt", Ui.Run(Function() Ui.Forms.frmCode.Text))
    End Sub

End Class
