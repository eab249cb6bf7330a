<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgGenerateNewDataSets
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
        Me.CheckBoxSquare = New System.Windows.Forms.CheckBox()
        Me.CheckBoxCube = New System.Windows.Forms.CheckBox()
        Me.CheckBoxProduct = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSquareRoot = New System.Windows.Forms.CheckBox()
        Me.CheckBoxCubeRoot = New System.Windows.Forms.CheckBox()
        Me.CheckBoxNaturalLog = New System.Windows.Forms.CheckBox()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(107, 191)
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
        Me.GroupBox1.Controls.Add(Me.CheckBoxNaturalLog)
        Me.GroupBox1.Controls.Add(Me.CheckBoxCubeRoot)
        Me.GroupBox1.Controls.Add(Me.CheckBoxSquareRoot)
        Me.GroupBox1.Controls.Add(Me.CheckBoxProduct)
        Me.GroupBox1.Controls.Add(Me.CheckBoxCube)
        Me.GroupBox1.Controls.Add(Me.CheckBoxSquare)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(241, 166)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Operation"
        '
        'CheckBoxSquare
        '
        Me.CheckBoxSquare.AutoSize = True
        Me.CheckBoxSquare.Location = New System.Drawing.Point(14, 25)
        Me.CheckBoxSquare.Name = "CheckBoxSquare"
        Me.CheckBoxSquare.Size = New System.Drawing.Size(88, 17)
        Me.CheckBoxSquare.TabIndex = 0
        Me.CheckBoxSquare.Text = "Square (X^2)"
        Me.CheckBoxSquare.UseVisualStyleBackColor = True
        '
        'CheckBoxCube
        '
        Me.CheckBoxCube.AutoSize = True
        Me.CheckBoxCube.Location = New System.Drawing.Point(14, 48)
        Me.CheckBoxCube.Name = "CheckBoxCube"
        Me.CheckBoxCube.Size = New System.Drawing.Size(79, 17)
        Me.CheckBoxCube.TabIndex = 1
        Me.CheckBoxCube.Text = "Cube (X^3)"
        Me.CheckBoxCube.UseVisualStyleBackColor = True
        '
        'CheckBoxProduct
        '
        Me.CheckBoxProduct.AutoSize = True
        Me.CheckBoxProduct.Location = New System.Drawing.Point(14, 71)
        Me.CheckBoxProduct.Name = "CheckBoxProduct"
        Me.CheckBoxProduct.Size = New System.Drawing.Size(86, 17)
        Me.CheckBoxProduct.TabIndex = 2
        Me.CheckBoxProduct.Text = "Product (XY)"
        Me.CheckBoxProduct.UseVisualStyleBackColor = True
        '
        'CheckBoxSquareRoot
        '
        Me.CheckBoxSquareRoot.AutoSize = True
        Me.CheckBoxSquareRoot.Location = New System.Drawing.Point(14, 94)
        Me.CheckBoxSquareRoot.Name = "CheckBoxSquareRoot"
        Me.CheckBoxSquareRoot.Size = New System.Drawing.Size(126, 17)
        Me.CheckBoxSquareRoot.TabIndex = 3
        Me.CheckBoxSquareRoot.Text = "Square root (X^(1/2))"
        Me.CheckBoxSquareRoot.UseVisualStyleBackColor = True
        '
        'CheckBoxCubeRoot
        '
        Me.CheckBoxCubeRoot.AutoSize = True
        Me.CheckBoxCubeRoot.Location = New System.Drawing.Point(14, 117)
        Me.CheckBoxCubeRoot.Name = "CheckBoxCubeRoot"
        Me.CheckBoxCubeRoot.Size = New System.Drawing.Size(117, 17)
        Me.CheckBoxCubeRoot.TabIndex = 4
        Me.CheckBoxCubeRoot.Text = "Cube root (X^(1/3))"
        Me.CheckBoxCubeRoot.UseVisualStyleBackColor = True
        '
        'CheckBoxNaturalLog
        '
        Me.CheckBoxNaturalLog.AutoSize = True
        Me.CheckBoxNaturalLog.Location = New System.Drawing.Point(14, 140)
        Me.CheckBoxNaturalLog.Name = "CheckBoxNaturalLog"
        Me.CheckBoxNaturalLog.Size = New System.Drawing.Size(140, 17)
        Me.CheckBoxNaturalLog.TabIndex = 5
        Me.CheckBoxNaturalLog.Text = "Natural Logarithm (Ln X)"
        Me.CheckBoxNaturalLog.UseVisualStyleBackColor = True
        '
        'dlgGenerateNewDataSets
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(265, 232)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgGenerateNewDataSets"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Generatete New Data Sets"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxNaturalLog As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxCubeRoot As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxSquareRoot As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxProduct As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxCube As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxSquare As System.Windows.Forms.CheckBox

End Class
