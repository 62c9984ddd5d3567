''' <summary>
''' Settings dialog. It returns OK only through the OK button. The Cancel button and Esc both return
''' Cancel.
''' </summary>
Public Class ConfigDialog
    Private sLang As String

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        sLang = "en-En"
    End Sub

    ''' <summary>
    ''' Polish text is used only when sLang is exactly "pl-PL", compared case-sensitively. Any other
    ''' value, including Nothing, gets English. The OK button keeps its designer text in both
    ''' languages.
    ''' </summary>
    Public Sub New(ByVal sLang As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.sLang = sLang
        If String.Compare(Me.sLang, "pl-PL") = 0 Then
            Me.LabelNCI.Text = My.Resources.Language.configDlgNewCallPl
            Me.CheckBoxOC.Text = My.Resources.Language.configDlgOpenContPl
            Me.CheckBoxOJ.Text = My.Resources.Language.configDlgOpenJourPl
            Me.GroupBoxCNF.Text = My.Resources.Language.configDlgContNotFoundPl
            Me.RadioButtonOBC.Text = My.Resources.Language.configDlgOpenBlankPl
            Me.RadioButtonDN.Text = My.Resources.Language.configDlgDoNothingPl
            Me.Cancel_Button.Text = My.Resources.Language.configDlgCancelBtPl
        Else
            Me.LabelNCI.Text = My.Resources.Language.configDlgNewCallEng
            Me.CheckBoxOC.Text = My.Resources.Language.configDlgOpenContEng
            Me.CheckBoxOJ.Text = My.Resources.Language.configDlgOpenJourEng
            Me.GroupBoxCNF.Text = My.Resources.Language.configDlgContNotFoundAng
            Me.RadioButtonOBC.Text = My.Resources.Language.configDlgOpenBlankEng
            Me.RadioButtonDN.Text = My.Resources.Language.configDlgDoNothingEng
            Me.Cancel_Button.Text = My.Resources.Language.configDlgCancelBtAng
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The not-found choice applies only when the contact card is opened, so the group box follows
    ''' CheckBoxOC. This runs only when the check state changes, so the designer starts the group
    ''' box disabled, as CheckBoxOC starts unchecked.
    ''' </summary>
    Private Sub CheckBoxOC_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxOC.CheckedChanged

        If CType(sender, CheckBox).Checked = False Then
            Me.GroupBoxCNF.Enabled = False
        Else
            Me.GroupBoxCNF.Enabled = True
        End If

    End Sub
End Class
