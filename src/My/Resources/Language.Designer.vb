Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  Klasa zasobu fortyzowanego typu itp.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class Language

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        '''<summary>
        '''  Zwraca zbuforowane wystąpienie ResourceManager używane przez tą klasę.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("obriNia.Language", GetType(Language).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Przesłania bieżącą właściwość CurrentUICulture bieżącego wątku dla wszystkich
        '''  przypadków przeszukiwania zasobów przy użyciu tej silnie określonej klasy zasobu.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property aboutCityAndDate() As String
            Get
                Return ResourceManager.GetString("aboutCityAndDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property aboutRights() As String
            Get
                Return ResourceManager.GetString("aboutRights", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property abouttNameAndVersion() As String
            Get
                Return ResourceManager.GetString("abouttNameAndVersion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property configDlgCancelBtAng() As String
            Get
                Return ResourceManager.GetString("configDlgCancelBtAng", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property configDlgCancelBtPl() As String
            Get
                Return ResourceManager.GetString("configDlgCancelBtPl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property configDlgContNotFoundAng() As String
            Get
                Return ResourceManager.GetString("configDlgContNotFoundAng", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property configDlgContNotFoundPl() As String
            Get
                Return ResourceManager.GetString("configDlgContNotFoundPl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property configDlgDoNothingEng() As String
            Get
                Return ResourceManager.GetString("configDlgDoNothingEng", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property configDlgDoNothingPl() As String
            Get
                Return ResourceManager.GetString("configDlgDoNothingPl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property configDlgNewCallEng() As String
            Get
                Return ResourceManager.GetString("configDlgNewCallEng", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property configDlgNewCallPl() As String
            Get
                Return ResourceManager.GetString("configDlgNewCallPl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property configDlgOpenBlankEng() As String
            Get
                Return ResourceManager.GetString("configDlgOpenBlankEng", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property configDlgOpenBlankPl() As String
            Get
                Return ResourceManager.GetString("configDlgOpenBlankPl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property configDlgOpenContEng() As String
            Get
                Return ResourceManager.GetString("configDlgOpenContEng", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property configDlgOpenContPl() As String
            Get
                Return ResourceManager.GetString("configDlgOpenContPl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property configDlgOpenJourEng() As String
            Get
                Return ResourceManager.GetString("configDlgOpenJourEng", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property configDlgOpenJourPl() As String
            Get
                Return ResourceManager.GetString("configDlgOpenJourPl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property configurationEng() As String
            Get
                Return ResourceManager.GetString("configurationEng", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property configurationPl() As String
            Get
                Return ResourceManager.GetString("configurationPl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property errorEng() As String
            Get
                Return ResourceManager.GetString("errorEng", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property errorGeneralEng() As String
            Get
                Return ResourceManager.GetString("errorGeneralEng", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property errorGeneralPl() As String
            Get
                Return ResourceManager.GetString("errorGeneralPl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property errorPl() As String
            Get
                Return ResourceManager.GetString("errorPl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GUISettings() As String
            Get
                Return ResourceManager.GetString("GUISettings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property httpEng() As String
            Get
                Return ResourceManager.GetString("httpEng", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property httpPl() As String
            Get
                Return ResourceManager.GetString("httpPl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property infoInLogEng() As String
            Get
                Return ResourceManager.GetString("infoInLogEng", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property infoInLogPl() As String
            Get
                Return ResourceManager.GetString("infoInLogPl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property journalTitEng() As String
            Get
                Return ResourceManager.GetString("journalTitEng", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property journalTitPl() As String
            Get
                Return ResourceManager.GetString("journalTitPl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgCONNECTION_ERROREng() As String
            Get
                Return ResourceManager.GetString("msgCONNECTION_ERROREng", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgCONNECTION_ERRORPl() As String
            Get
                Return ResourceManager.GetString("msgCONNECTION_ERRORPl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgLINEOPEN_ERROREng() As String
            Get
                Return ResourceManager.GetString("msgLINEOPEN_ERROREng", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgLINEOPEN_ERRORPl() As String
            Get
                Return ResourceManager.GetString("msgLINEOPEN_ERRORPl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgPROVIDERNOTFOUND_ERROREng() As String
            Get
                Return ResourceManager.GetString("msgPROVIDERNOTFOUND_ERROREng", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgPROVIDERNOTFOUND_ERRORPl() As String
            Get
                Return ResourceManager.GetString("msgPROVIDERNOTFOUND_ERRORPl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgRESTART_INFOEng() As String
            Get
                Return ResourceManager.GetString("msgRESTART_INFOEng", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgRESTART_INFOPl() As String
            Get
                Return ResourceManager.GetString("msgRESTART_INFOPl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property notFoundEng() As String
            Get
                Return ResourceManager.GetString("notFoundEng", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property notFoundPL() As String
            Get
                Return ResourceManager.GetString("notFoundPL", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property showLogEng() As String
            Get
                Return ResourceManager.GetString("showLogEng", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property showLogsPl() As String
            Get
                Return ResourceManager.GetString("showLogsPl", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Wyszukuje zasób typu System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property winietka_about_IX20081() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("winietka_about_IX20081", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Class
End Namespace
