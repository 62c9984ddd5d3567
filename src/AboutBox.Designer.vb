<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutBox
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
        Me.PictureBoxLogo = New System.Windows.Forms.PictureBox
        Me.LabelNameAndVersion = New System.Windows.Forms.Label
        Me.LabelRights = New System.Windows.Forms.Label
        Me.LabelCityAndDate = New System.Windows.Forms.Label
        Me.LabelHttp = New System.Windows.Forms.Label
        Me.OK_Button = New System.Windows.Forms.Button
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBoxLogo
        '
        Me.PictureBoxLogo.Location = New System.Drawing.Point(12, 12)
        Me.PictureBoxLogo.Name = "PictureBoxLogo"
        Me.PictureBoxLogo.Size = New System.Drawing.Size(160, 60)
        Me.PictureBoxLogo.TabIndex = 0
        Me.PictureBoxLogo.TabStop = False
        '
        'LabelNameAndVersion
        '
        Me.LabelNameAndVersion.AutoSize = True
        Me.LabelNameAndVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LabelNameAndVersion.Location = New System.Drawing.Point(12, 84)
        Me.LabelNameAndVersion.Name = "LabelNameAndVersion"
        Me.LabelNameAndVersion.TabIndex = 1
        '
        'LabelRights
        '
        Me.LabelRights.AutoSize = True
        Me.LabelRights.Location = New System.Drawing.Point(12, 108)
        Me.LabelRights.Name = "LabelRights"
        Me.LabelRights.TabIndex = 2
        '
        'LabelCityAndDate
        '
        Me.LabelCityAndDate.AutoSize = True
        Me.LabelCityAndDate.Location = New System.Drawing.Point(12, 128)
        Me.LabelCityAndDate.Name = "LabelCityAndDate"
        Me.LabelCityAndDate.TabIndex = 3
        '
        'LabelHttp
        '
        Me.LabelHttp.AutoSize = True
        Me.LabelHttp.Location = New System.Drawing.Point(12, 148)
        Me.LabelHttp.Name = "LabelHttp"
        Me.LabelHttp.TabIndex = 4
        '
        'OK_Button
        '
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Location = New System.Drawing.Point(297, 178)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'AboutBox
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.OK_Button
        Me.ClientSize = New System.Drawing.Size(376, 213)
        Me.Controls.Add(Me.PictureBoxLogo)
        Me.Controls.Add(Me.LabelNameAndVersion)
        Me.Controls.Add(Me.LabelRights)
        Me.Controls.Add(Me.LabelCityAndDate)
        Me.Controls.Add(Me.LabelHttp)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Galrolia"
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBoxLogo As System.Windows.Forms.PictureBox
    Friend WithEvents LabelNameAndVersion As System.Windows.Forms.Label
    Friend WithEvents LabelRights As System.Windows.Forms.Label
    Friend WithEvents LabelCityAndDate As System.Windows.Forms.Label
    Friend WithEvents LabelHttp As System.Windows.Forms.Label
    Friend WithEvents OK_Button As System.Windows.Forms.Button

End Class
