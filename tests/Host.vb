<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the stand-in Outlook with the add-in loaded, the way the stand-in host does, on a line
''' file and contacts of the test's own; collects what Outlook shows and answers its dialogs.
''' </summary>
Public Class Host
    Implements IDisposable

    Public Const Contacts As String = "FullName,MobileTelephoneNumber,BusinessTelephoneNumber,PrimaryTelephoneNumber,DLName" & vbLf &
        ",,,,Family" & vbLf & "Jan Kowalski,+48601234567,," & vbLf & "Anna Nowak,,221234567," & vbLf & "Front Desk,,,100" & vbLf & "Old Office,,,991234"
    Public Shared ReadOnly Line As String = IO.Path.GetFullPath("line.txt")
    Public Shared ReadOnly Settings As String = local(LogManager.getDirPath() & "\Cfg_OutlookPlugin_Galrolia.xml")

    Public ReadOnly App As Outlook.Application
    Public ReadOnly AddIn As Extensibility.IDTExtensibility2 = CreateObject("obriNia.Connect")
    ''' <summary>What each dialog showed: its title and texts.</summary>
    Public ReadOnly Dialogs As New List(Of String)
    ''' <summary>Answers a dialog; without it, each dialog is closed as by Esc.</summary>
    Public Answer As Action(Of Form)
    Private ReadOnly output As New IO.StringWriter
    Private custom As Array = New Object() {}

    ''' <param name="settings">The settings file to start with; without it there is none.</param>
    ''' <param name="afterStartup">Enables the add-in in an Outlook already started, which calls no OnStartupComplete.</param>
    Public Sub New(Optional ByVal version As String = "16.0.0.0", Optional ByVal lineFile As String = Nothing, Optional ByVal settings As String = Nothing, Optional ByVal afterStartup As Boolean = False)
        If settings Is Nothing Then IO.File.Delete(Host.Settings) Else IO.File.WriteAllText(Host.Settings, settings)
        IO.File.WriteAllText(Line, "")
        Environment.SetEnvironmentVariable("TAPICLIENT_LINE", If(lineFile, Line))
        Dim file As String = IO.Path.GetFullPath("test-contacts.csv")
        IO.File.WriteAllText(file, Contacts)
        Console.SetOut(IO.TextWriter.Synchronized(output))
        App = New Outlook.Application(file, version)
        Answering(Sub()
                      AddIn.OnConnection(App, If(afterStartup, Extensibility.ext_ConnectMode.ext_cm_AfterStartup, Extensibility.ext_ConnectMode.ext_cm_Startup), Nothing, custom)
                      If Not afterStartup Then AddIn.OnStartupComplete(custom)
                  End Sub)
    End Sub

    Public Shared Function local(ByVal path As String) As String
        Return path.Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function

    ''' <summary>Runs the action under the culture pl-PL.</summary>
    Public Shared Sub Polish(ByVal action As Action)
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("pl-PL")
        Try
            action()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    ''' <summary>Reads the log while the add-in may be writing it.</summary>
    Public Shared Function Log() As String
        Using reader As New IO.StreamReader(New IO.FileStream(local(LogManager.getLogFile()), IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite))
            Return reader.ReadToEnd()
        End Using
    End Function

    Public ReadOnly Property Shown As String
        Get
            Return output.ToString()
        End Get
    End Property

    ''' <summary>How many times Outlook showed the text.</summary>
    Public Function Count(ByVal text As String) As Integer
        Return Shown.Split({text}, StringSplitOptions.None).Length - 1
    End Function

    ''' <summary>Writes an event to the line and waits until the add-in has logged it, and for a ring also written its journal entry.</summary>
    Public Sub Ring(ByVal text As String)
        Dim logged As Integer = Log().Length
        Dim saved As Integer = Count("Journal entry saved")
        IO.File.AppendAllText(Line, text & vbLf)
        Dim deadline As Date = Date.Now.AddSeconds(10)
        While Date.Now < deadline AndAlso (Log().Length = logged OrElse (Not text.Contains(" ") AndAlso Count("Journal entry saved") = saved))
            Threading.Thread.Sleep(50)
        End While
        ' the worker is free again once its completion has been handed on
        Threading.Thread.Sleep(300)
    End Sub

    ''' <summary>Clicks a button of the add-in's Galrolia menu.</summary>
    Public Sub Click(ByVal caption As String)
        Answering(Sub() Menu().First(Function(b) b.Caption = caption).Execute())
    End Sub

    Public Function Menu() As List(Of Outlook.CommandBarButton)
        Dim popup = App.ActiveExplorer().CommandBars.ActiveMenuBar.Controls.Cast(Of Object).OfType(Of Outlook.CommandBarPopup).Single(Function(p) p.Caption = "Galrolia")
        Return popup.Controls.Cast(Of Outlook.CommandBarButton).ToList()
    End Function

    ''' <summary>Runs the action on this thread, answering each modal dialog that it opens.</summary>
    Public Sub Answering(ByVal action As Action)
        Dim timer As New Timer With {.Interval = 100}
        Dim answered As New HashSet(Of Form)
        Dim failed As Exception = Nothing
        AddHandler timer.Tick, Sub()
                                   For Each form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible AndAlso answered.Add(f)).ToList()
                                       Dim message = form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                       Dialogs.Add(form.Text & "|" & If(message?.GetValue(form), "") & "|" & texts(form))
                                       Try
                                           If Answer Is Nothing Then form.Close() Else Answer(form)
                                       Catch ex As Exception
                                           failed = ex
                                           form.Close()
                                       End Try
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        ' a failed assertion in an answer is the test's, not the add-in's to log
        If failed IsNot Nothing Then Throw failed
    End Sub

    Private Shared Function texts(ByVal control As Control) As String
        Return String.Join("|", control.Controls.Cast(Of Control).Select(Function(c) c.Text & "|" & texts(c)))
    End Function

    ''' <summary>Finds a control of a dialog by its name.</summary>
    Public Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return form.Controls.Find(name, True).Cast(Of T).Single()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        AddIn.OnBeginShutdown(custom)
        AddIn.OnDisconnection(Extensibility.ext_DisconnectMode.ext_dm_HostShutdown, custom)
        Console.SetOut(New IO.StreamWriter(Console.OpenStandardOutput()) With {.AutoFlush = True})
    End Sub
End Class
