<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgTcurve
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.radioTValueWithDF = New System.Windows.Forms.RadioButton
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.radioRightWithDF = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.radioTableWithDF = New System.Windows.Forms.RadioButton
        Me.radioFromTToRight = New System.Windows.Forms.RadioButton
        Me.radioFromZeroToT = New System.Windows.Forms.RadioButton
        Me.radioFromLeftToT = New System.Windows.Forms.RadioButton
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(223, 184)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radioFromLeftToT)
        Me.GroupBox1.Controls.Add(Me.radioFromZeroToT)
        Me.GroupBox1.Controls.Add(Me.TextBox4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TextBox5)
        Me.GroupBox1.Controls.Add(Me.radioTValueWithDF)
        Me.GroupBox1.Controls.Add(Me.TextBox3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.radioRightWithDF)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.radioTableWithDF)
        Me.GroupBox1.Controls.Add(Me.radioFromTToRight)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(364, 167)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(182, 137)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(49, 20)
        Me.TextBox4.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(243, 139)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "and DF ="
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(300, 137)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(49, 20)
        Me.TextBox5.TabIndex = 6
        '
        'radioTValueWithDF
        '
        Me.radioTValueWithDF.AutoSize = True
        Me.radioTValueWithDF.Location = New System.Drawing.Point(16, 137)
        Me.radioTValueWithDF.Name = "radioTValueWithDF"
        Me.radioTValueWithDF.Size = New System.Drawing.Size(135, 17)
        Me.radioTValueWithDF.TabIndex = 8
        Me.radioTValueWithDF.TabStop = True
        Me.radioTValueWithDF.Text = "t-Value when right tail ="
        Me.radioTValueWithDF.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(300, 114)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(49, 20)
        Me.TextBox3.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(243, 117)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "and DF ="
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(182, 114)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(49, 20)
        Me.TextBox2.TabIndex = 3
        '
        'radioRightWithDF
        '
        Me.radioRightWithDF.AutoSize = True
        Me.radioRightWithDF.Location = New System.Drawing.Point(16, 114)
        Me.radioRightWithDF.Name = "radioRightWithDF"
        Me.radioRightWithDF.Size = New System.Drawing.Size(160, 17)
        Me.radioRightWithDF.TabIndex = 4
        Me.radioRightWithDF.TabStop = True
        Me.radioRightWithDF.Text = "Area of the right tail when t ="
        Me.radioRightWithDF.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(216, 91)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "(1-5000)"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(130, 88)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(74, 20)
        Me.TextBox1.TabIndex = 2
        '
        'radioTableWithDF
        '
        Me.radioTableWithDF.AutoSize = True
        Me.radioTableWithDF.Location = New System.Drawing.Point(16, 88)
        Me.radioTableWithDF.Name = "radioTableWithDF"
        Me.radioTableWithDF.Size = New System.Drawing.Size(107, 17)
        Me.radioTableWithDF.TabIndex = 0
        Me.radioTableWithDF.TabStop = True
        Me.radioTableWithDF.Text = "t-Table from DF ="
        Me.radioTableWithDF.UseVisualStyleBackColor = True
        '
        'radioFromTToRight
        '
        Me.radioFromTToRight.AutoSize = True
        Me.radioFromTToRight.Location = New System.Drawing.Point(16, 42)
        Me.radioFromTToRight.Name = "radioFromTToRight"
        Me.radioFromTToRight.Size = New System.Drawing.Size(189, 17)
        Me.radioFromTToRight.TabIndex = 0
        Me.radioFromTToRight.TabStop = True
        Me.radioFromTToRight.Text = "Area under the curve from t to right"
        Me.radioFromTToRight.UseVisualStyleBackColor = True
        '
        'radioFromZeroToT
        '
        Me.radioFromZeroToT.AutoSize = True
        Me.radioFromZeroToT.Location = New System.Drawing.Point(16, 19)
        Me.radioFromZeroToT.Name = "radioFromZeroToT"
        Me.radioFromZeroToT.Size = New System.Drawing.Size(175, 17)
        Me.radioFromZeroToT.TabIndex = 11
        Me.radioFromZeroToT.TabStop = True
        Me.radioFromZeroToT.Text = "Area under the curve from 0 to t"
        Me.radioFromZeroToT.UseVisualStyleBackColor = True
        '
        'radioFromLeftToT
        '
        Me.radioFromLeftToT.AutoSize = True
        Me.radioFromLeftToT.Location = New System.Drawing.Point(16, 65)
        Me.radioFromLeftToT.Name = "radioFromLeftToT"
        Me.radioFromLeftToT.Size = New System.Drawing.Size(183, 17)
        Me.radioFromLeftToT.TabIndex = 12
        Me.radioFromLeftToT.TabStop = True
        Me.radioFromLeftToT.Text = "Area under the curve from left to t"
        Me.radioFromLeftToT.UseVisualStyleBackColor = True
        '
        'dlgTcurve
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(381, 225)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgTcurve"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Student's t-Distribution"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents radioTableWithDF As System.Windows.Forms.RadioButton
    Friend WithEvents radioFromTToRight As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents radioTValueWithDF As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents radioRightWithDF As System.Windows.Forms.RadioButton
    Friend WithEvents radioFromLeftToT As System.Windows.Forms.RadioButton
    Friend WithEvents radioFromZeroToT As System.Windows.Forms.RadioButton

End Class
