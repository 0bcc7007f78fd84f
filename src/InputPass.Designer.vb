<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InputPass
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InputPass))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.PassError_Label = New System.Windows.Forms.Label()
        Me.Pass_TextBox = New System.Windows.Forms.TextBox()
        Me.ShowChars_CheckBox = New System.Windows.Forms.CheckBox()
        Me.EnterPass_label = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(61, 116)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 22
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackColor = System.Drawing.Color.WhiteSmoke
        Me.OK_Button.FlatAppearance.BorderSize = 0
        Me.OK_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK_Button.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 2
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.FlatAppearance.BorderSize = 0
        Me.Cancel_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cancel_Button.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 3
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'PassError_Label
        '
        Me.PassError_Label.BackColor = System.Drawing.Color.Transparent
        Me.PassError_Label.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PassError_Label.ForeColor = System.Drawing.Color.Red
        Me.PassError_Label.Location = New System.Drawing.Point(12, 9)
        Me.PassError_Label.Name = "PassError_Label"
        Me.PassError_Label.Size = New System.Drawing.Size(243, 23)
        Me.PassError_Label.TabIndex = 25
        Me.PassError_Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Pass_TextBox
        '
        Me.Pass_TextBox.BackColor = System.Drawing.Color.White
        Me.Pass_TextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pass_TextBox.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pass_TextBox.Location = New System.Drawing.Point(12, 55)
        Me.Pass_TextBox.Name = "Pass_TextBox"
        Me.Pass_TextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.Pass_TextBox.Size = New System.Drawing.Size(243, 22)
        Me.Pass_TextBox.TabIndex = 23
        '
        'ShowChars_CheckBox
        '
        Me.ShowChars_CheckBox.AutoSize = True
        Me.ShowChars_CheckBox.BackColor = System.Drawing.Color.Transparent
        Me.ShowChars_CheckBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ShowChars_CheckBox.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowChars_CheckBox.ForeColor = System.Drawing.Color.Black
        Me.ShowChars_CheckBox.Location = New System.Drawing.Point(12, 80)
        Me.ShowChars_CheckBox.Name = "ShowChars_CheckBox"
        Me.ShowChars_CheckBox.Size = New System.Drawing.Size(124, 18)
        Me.ShowChars_CheckBox.TabIndex = 24
        Me.ShowChars_CheckBox.Text = "Mostrar caracteres"
        Me.ShowChars_CheckBox.UseVisualStyleBackColor = False
        '
        'EnterPass_label
        '
        Me.EnterPass_label.AutoSize = True
        Me.EnterPass_label.BackColor = System.Drawing.Color.Transparent
        Me.EnterPass_label.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EnterPass_label.ForeColor = System.Drawing.Color.Black
        Me.EnterPass_label.Location = New System.Drawing.Point(12, 38)
        Me.EnterPass_label.Name = "EnterPass_label"
        Me.EnterPass_label.Size = New System.Drawing.Size(64, 14)
        Me.EnterPass_label.TabIndex = 26
        Me.EnterPass_label.Text = "Enter pass"
        '
        'InputPass
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(269, 152)
        Me.Controls.Add(Me.PassError_Label)
        Me.Controls.Add(Me.Pass_TextBox)
        Me.Controls.Add(Me.ShowChars_CheckBox)
        Me.Controls.Add(Me.EnterPass_label)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "InputPass"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Fichier protégé par mot de passe."
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents PassError_Label As System.Windows.Forms.Label
    Friend WithEvents Pass_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ShowChars_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EnterPass_label As System.Windows.Forms.Label
End Class
