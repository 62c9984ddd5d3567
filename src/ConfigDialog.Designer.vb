<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigDialog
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.LabelNCI = New System.Windows.Forms.Label
        Me.GroupBoxCNF = New System.Windows.Forms.GroupBox
        Me.RadioButtonDN = New System.Windows.Forms.RadioButton
        Me.RadioButtonOBC = New System.Windows.Forms.RadioButton
        Me.CheckBoxOJ = New System.Windows.Forms.CheckBox
        Me.CheckBoxOC = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBoxCNF.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(224, 231)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.OK_Button.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(7, 7)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(363, 218)
        Me.Panel1.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.LabelNCI)
        Me.Panel2.Controls.Add(Me.GroupBoxCNF)
        Me.Panel2.Controls.Add(Me.CheckBoxOJ)
        Me.Panel2.Controls.Add(Me.CheckBoxOC)
        Me.Panel2.Location = New System.Drawing.Point(10, 21)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(324, 165)
        Me.Panel2.TabIndex = 3
        '
        'LabelNCI
        '
        Me.LabelNCI.AutoSize = True
        Me.LabelNCI.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LabelNCI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNCI.Location = New System.Drawing.Point(3, 2)
        Me.LabelNCI.Name = "LabelNCI"
        Me.LabelNCI.Size = New System.Drawing.Size(227, 16)
        Me.LabelNCI.TabIndex = 3
        Me.LabelNCI.Text = "When new connection incoming:"
        '
        'GroupBoxCNF
        '
        Me.GroupBoxCNF.Controls.Add(Me.RadioButtonDN)
        Me.GroupBoxCNF.Controls.Add(Me.RadioButtonOBC)
        Me.GroupBoxCNF.Enabled = False
        Me.GroupBoxCNF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.GroupBoxCNF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBoxCNF.Location = New System.Drawing.Point(70, 53)
        Me.GroupBoxCNF.Name = "GroupBoxCNF"
        Me.GroupBoxCNF.Size = New System.Drawing.Size(244, 76)
        Me.GroupBoxCNF.TabIndex = 2
        Me.GroupBoxCNF.TabStop = False
        Me.GroupBoxCNF.Text = "When contact not foud:"
        '
        'RadioButtonDN
        '
        Me.RadioButtonDN.AutoSize = True
        Me.RadioButtonDN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioButtonDN.Location = New System.Drawing.Point(19, 47)
        Me.RadioButtonDN.Name = "RadioButtonDN"
        Me.RadioButtonDN.Size = New System.Drawing.Size(90, 20)
        Me.RadioButtonDN.TabIndex = 1
        Me.RadioButtonDN.Text = "Do nothing"
        Me.RadioButtonDN.UseVisualStyleBackColor = True
        '
        'RadioButtonOBC
        '
        Me.RadioButtonOBC.AutoSize = True
        Me.RadioButtonOBC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioButtonOBC.Location = New System.Drawing.Point(19, 21)
        Me.RadioButtonOBC.Name = "RadioButtonOBC"
        Me.RadioButtonOBC.Size = New System.Drawing.Size(125, 20)
        Me.RadioButtonOBC.TabIndex = 0
        Me.RadioButtonOBC.Text = "Open blank card"
        Me.RadioButtonOBC.UseVisualStyleBackColor = True
        '
        'CheckBoxOJ
        '
        Me.CheckBoxOJ.AutoSize = True
        Me.CheckBoxOJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.CheckBoxOJ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBoxOJ.Location = New System.Drawing.Point(17, 137)
        Me.CheckBoxOJ.Name = "CheckBoxOJ"
        Me.CheckBoxOJ.Size = New System.Drawing.Size(133, 20)
        Me.CheckBoxOJ.TabIndex = 1
        Me.CheckBoxOJ.Text = "Open journal card"
        Me.CheckBoxOJ.UseVisualStyleBackColor = True
        '
        'CheckBoxOC
        '
        Me.CheckBoxOC.AutoSize = True
        Me.CheckBoxOC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.CheckBoxOC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBoxOC.Location = New System.Drawing.Point(12, 30)
        Me.CheckBoxOC.Name = "CheckBoxOC"
        Me.CheckBoxOC.Size = New System.Drawing.Size(136, 20)
        Me.CheckBoxOC.TabIndex = 0
        Me.CheckBoxOC.Text = "Open contact card"
        Me.CheckBoxOC.UseVisualStyleBackColor = True
        '
        'ConfigDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.Dialog
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(376, 263)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ConfigDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Galrolia"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBoxCNF.ResumeLayout(False)
        Me.GroupBoxCNF.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CheckBoxOJ As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxOC As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxCNF As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonDN As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonOBC As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents LabelNCI As System.Windows.Forms.Label

End Class
