' Stand-in for office.dll and the Outlook interop assembly, which NuGet does not serve: only the
' two types that the add-in names, so that it builds and the stand-in Outlook can implement them.

Namespace Microsoft.Office.Core
    ''' <summary>A button of a command bar: its caption, and the event raised when it is clicked.</summary>
    Public Interface CommandBarButton
        Property Caption As String
        Event Click(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)
    End Interface
End Namespace

Namespace Microsoft.Office.Interop.Outlook
    ''' <summary>The Outlook application's event raised when an AdvancedSearch has finished.</summary>
    Public Interface ApplicationEvents_11_Event
        Event AdvancedSearchComplete(ByVal SearchObject As Object)
    End Interface
End Namespace
