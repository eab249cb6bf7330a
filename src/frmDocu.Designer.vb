<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocu
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.richText = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        '
        'richText
        '
        Me.richText.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.richText.Location = New System.Drawing.Point(4, 4)
        Me.richText.Name = "richText"
        Me.richText.Size = New System.Drawing.Size(480, 265)
        Me.richText.TabIndex = 0
        Me.richText.Text = ""
        Me.richText.WordWrap = False
        '
        'frmDocu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(492, 273)
        Me.Controls.Add(Me.richText)
        Me.Name = "frmDocu"
        Me.Text = "Results"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents richText As System.Windows.Forms.RichTextBox
End Class
