<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgKernelDensity
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtDend = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDstart = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.radioManual = New System.Windows.Forms.RadioButton()
        Me.radioAuto = New System.Windows.Forms.RadioButton()
        Me.txtBandwidth = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkTriweight = New System.Windows.Forms.CheckBox()
        Me.chkBiweight = New System.Windows.Forms.CheckBox()
        Me.chkEpanechnikov = New System.Windows.Forms.CheckBox()
        Me.chkGaussian = New System.Windows.Forms.CheckBox()
        Me.CheckBoxGraphic = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxGraphSize = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkUniform = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(200, 185)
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
        Me.GroupBox1.Controls.Add(Me.txtDend)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtDstart)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(167, 53)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Function Domain"
        '
        'txtDend
        '
        Me.txtDend.Location = New System.Drawing.Point(96, 19)
        Me.txtDend.Name = "txtDend"
        Me.txtDend.Size = New System.Drawing.Size(59, 20)
        Me.txtDend.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(80, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(10, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "-"
        '
        'txtDstart
        '
        Me.txtDstart.Location = New System.Drawing.Point(15, 19)
        Me.txtDstart.Name = "txtDstart"
        Me.txtDstart.Size = New System.Drawing.Size(59, 20)
        Me.txtDstart.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.radioManual)
        Me.GroupBox2.Controls.Add(Me.radioAuto)
        Me.GroupBox2.Controls.Add(Me.txtBandwidth)
        Me.GroupBox2.Location = New System.Drawing.Point(185, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(162, 80)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Bandwidth"
        '
        'radioManual
        '
        Me.radioManual.AutoSize = True
        Me.radioManual.Location = New System.Drawing.Point(11, 48)
        Me.radioManual.Name = "radioManual"
        Me.radioManual.Size = New System.Drawing.Size(63, 17)
        Me.radioManual.TabIndex = 2
        Me.radioManual.TabStop = True
        Me.radioManual.Text = "Manual:"
        Me.radioManual.UseVisualStyleBackColor = True
        '
        'radioAuto
        '
        Me.radioAuto.AutoSize = True
        Me.radioAuto.Location = New System.Drawing.Point(11, 25)
        Me.radioAuto.Name = "radioAuto"
        Me.radioAuto.Size = New System.Drawing.Size(72, 17)
        Me.radioAuto.TabIndex = 1
        Me.radioAuto.TabStop = True
        Me.radioAuto.Text = "Automatic"
        Me.radioAuto.UseVisualStyleBackColor = True
        '
        'txtBandwidth
        '
        Me.txtBandwidth.Location = New System.Drawing.Point(71, 47)
        Me.txtBandwidth.Name = "txtBandwidth"
        Me.txtBandwidth.Size = New System.Drawing.Size(75, 20)
        Me.txtBandwidth.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkUniform)
        Me.GroupBox3.Controls.Add(Me.chkTriweight)
        Me.GroupBox3.Controls.Add(Me.chkBiweight)
        Me.GroupBox3.Controls.Add(Me.chkEpanechnikov)
        Me.GroupBox3.Controls.Add(Me.chkGaussian)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 71)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(167, 142)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Kernel"
        '
        'chkTriweight
        '
        Me.chkTriweight.AutoSize = True
        Me.chkTriweight.Location = New System.Drawing.Point(14, 92)
        Me.chkTriweight.Name = "chkTriweight"
        Me.chkTriweight.Size = New System.Drawing.Size(69, 17)
        Me.chkTriweight.TabIndex = 3
        Me.chkTriweight.Text = "Triweight"
        Me.chkTriweight.UseVisualStyleBackColor = True
        '
        'chkBiweight
        '
        Me.chkBiweight.AutoSize = True
        Me.chkBiweight.Location = New System.Drawing.Point(14, 69)
        Me.chkBiweight.Name = "chkBiweight"
        Me.chkBiweight.Size = New System.Drawing.Size(66, 17)
        Me.chkBiweight.TabIndex = 2
        Me.chkBiweight.Text = "Biweight"
        Me.chkBiweight.UseVisualStyleBackColor = True
        '
        'chkEpanechnikov
        '
        Me.chkEpanechnikov.AutoSize = True
        Me.chkEpanechnikov.Location = New System.Drawing.Point(14, 46)
        Me.chkEpanechnikov.Name = "chkEpanechnikov"
        Me.chkEpanechnikov.Size = New System.Drawing.Size(95, 17)
        Me.chkEpanechnikov.TabIndex = 1
        Me.chkEpanechnikov.Text = "Epanechnikov"
        Me.chkEpanechnikov.UseVisualStyleBackColor = True
        '
        'chkGaussian
        '
        Me.chkGaussian.AutoSize = True
        Me.chkGaussian.Location = New System.Drawing.Point(15, 23)
        Me.chkGaussian.Name = "chkGaussian"
        Me.chkGaussian.Size = New System.Drawing.Size(70, 17)
        Me.chkGaussian.TabIndex = 0
        Me.chkGaussian.Text = "Gaussian"
        Me.chkGaussian.UseVisualStyleBackColor = True
        '
        'CheckBoxGraphic
        '
        Me.CheckBoxGraphic.AutoSize = True
        Me.CheckBoxGraphic.Location = New System.Drawing.Point(196, 107)
        Me.CheckBoxGraphic.Name = "CheckBoxGraphic"
        Me.CheckBoxGraphic.Size = New System.Drawing.Size(119, 17)
        Me.CheckBoxGraphic.TabIndex = 10
        Me.CheckBoxGraphic.Text = "Show graphic result"
        Me.CheckBoxGraphic.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(213, 127)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Size:"
        '
        'TextBoxGraphSize
        '
        Me.TextBoxGraphSize.Location = New System.Drawing.Point(244, 124)
        Me.TextBoxGraphSize.Name = "TextBoxGraphSize"
        Me.TextBoxGraphSize.Size = New System.Drawing.Size(41, 20)
        Me.TextBoxGraphSize.TabIndex = 21
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(291, 127)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "(200-600)"
        '
        'chkUniform
        '
        Me.chkUniform.AutoSize = True
        Me.chkUniform.Location = New System.Drawing.Point(14, 115)
        Me.chkUniform.Name = "chkUniform"
        Me.chkUniform.Size = New System.Drawing.Size(62, 17)
        Me.chkUniform.TabIndex = 4
        Me.chkUniform.Text = "Uniform"
        Me.chkUniform.UseVisualStyleBackColor = True
        '
        'dlgKernelDensity
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(358, 226)
        Me.Controls.Add(Me.TextBoxGraphSize)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CheckBoxGraphic)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgKernelDensity"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Kernel Density Estimation"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDend As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDstart As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtBandwidth As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkGaussian As System.Windows.Forms.CheckBox
    Friend WithEvents chkEpanechnikov As System.Windows.Forms.CheckBox
    Friend WithEvents radioManual As System.Windows.Forms.RadioButton
    Friend WithEvents radioAuto As System.Windows.Forms.RadioButton
    Friend WithEvents chkTriweight As System.Windows.Forms.CheckBox
    Friend WithEvents chkBiweight As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxGraphic As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxGraphSize As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkUniform As System.Windows.Forms.CheckBox

End Class
