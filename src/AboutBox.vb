''' <summary>
''' About box. The OK button and Esc both close it.
''' </summary>
Public Class AboutBox

    ''' <summary>
    ''' Polish text is used only when sLang is exactly "pl-PL". Any other value gets English.
    ''' </summary>
    Public Sub New(ByVal sLang As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.PictureBoxLogo.Image = My.Resources.Language.winietka_about_IX20081
        Me.LabelNameAndVersion.Text = My.Resources.Language.abouttNameAndVersion
        Me.LabelRights.Text = My.Resources.Language.aboutRights
        Me.LabelCityAndDate.Text = My.Resources.Language.aboutCityAndDate
        If String.Compare(sLang, "pl-PL") = 0 Then
            Me.LabelHttp.Text = My.Resources.Language.httpPl
        Else
            Me.LabelHttp.Text = My.Resources.Language.httpEng
        End If
    End Sub
End Class
