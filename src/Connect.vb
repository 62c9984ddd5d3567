Imports Extensibility
''' <summary>
''' The GUID and ProgId are the COM identity the host loads the add-in by. Changing either one
''' breaks the existing registration.
''' </summary>
<Runtime.InteropServices.GuidAttribute("B6CB5887-C0D5-42B9-A544-0318113C5D04"), Runtime.InteropServices.ProgIdAttribute("obriNia.Connect")> _
Public Class Connect
    Implements IDTExtensibility2

    Private applicationObject, addInInstance As Object
    Private oPlugin As TapiPlugin

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' OnConnection has already stored applicationObject, so the plugin is built only after the
    ''' host has finished starting. An add-in enabled after that gets no such call from the host,
    ''' so OnConnection makes it.
    ''' </summary>
    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete
        oPlugin = New TapiPlugin(applicationObject)
        oPlugin.onStart()
    End Sub

    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown
        ' Relies on OnStartupComplete having created oPlugin, at the host's start or on connection.
        oPlugin.onStop()
    End Sub

    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
    End Sub

    Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection
        ' At the host's shutdown OnBeginShutdown has stopped the plugin already.
        If RemoveMode = Extensibility.ext_DisconnectMode.ext_dm_UserClosed Then oPlugin.onStop()
    End Sub

    Public Sub OnConnection(ByVal application As Object, ByVal connectMode As Extensibility.ext_ConnectMode, ByVal addInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection
        applicationObject = application
        addInInstance = addInInst
        If connectMode <> Extensibility.ext_ConnectMode.ext_cm_Startup Then OnStartupComplete(custom)

    End Sub


End Class
