' Stand-in for Outlook, the host program that loads the add-in: it creates the add-in by its
' ProgId and connects it at start, shows the menu that the add-in added, and disconnects it on exit.
' Usage: Outlook.exe [contacts file [version]]; the version defaults to a current one, "11.0" is
' Outlook 2003. What Outlook would show goes to standard output, a line each.
Module Program

    <STAThread()>
    Sub Main(ByVal args As String())
        Dim app As New Application(If(args.Length > 0, args(0), Nothing), If(args.Length > 1, args(1), "16.0.0.0"))
        Dim addIn As IDTExtensibility2 = CreateObject("obriNia.Connect")
        Dim custom As Array = New Object() {}
        addIn.OnConnection(app, ext_ConnectMode.ext_cm_Startup, Nothing, custom)
        addIn.OnStartupComplete(custom)
        System.Windows.Forms.Application.Run(New MainWindow(app))
        addIn.OnBeginShutdown(custom)
        addIn.OnDisconnection(ext_DisconnectMode.ext_dm_HostShutdown, custom)
    End Sub

End Module

''' <summary>The main window: its menu bar shows the command bar controls that add-ins added.</summary>
Public Class MainWindow
    Inherits Form

    Public Sub New(ByVal app As Application)
        Text = "Outlook (stand-in)"
        Dim menu As New MenuStrip
        For Each control In app.ActiveExplorer().CommandBars.ActiveMenuBar.Controls
            menu.Items.Add(menuItem(control))
        Next
        MainMenuStrip = menu
        Controls.Add(menu)
    End Sub

    Private Shared Function menuItem(ByVal control As Object) As ToolStripMenuItem
        Dim item As New ToolStripMenuItem(CStr(control.Caption))
        If TypeOf control Is CommandBarPopup Then
            For Each child In control.Controls
                item.DropDownItems.Add(menuItem(child))
            Next
        Else
            AddHandler item.Click, Sub() control.Execute()
        End If
        Return item
    End Function

End Class
