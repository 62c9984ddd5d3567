' Stand-in for Outlook's explorer and its Office command bars: the menu bar that add-ins add
' popups and buttons to.

Public Class Explorer
    Public ReadOnly Property CommandBars As New CommandBars
End Class

Public Class CommandBars
    Public ReadOnly Property ActiveMenuBar As New CommandBar
End Class

Public Class CommandBar
    Public ReadOnly Property Controls As New CommandBarControls
End Class

Public Class CommandBarControls
    Implements IEnumerable

    Private ReadOnly list As New List(Of Object)

    ''' <summary>Type 10 (msoControlPopup) adds a popup, any other type a button.</summary>
    Public Function Add(Optional ByVal Type As Object = Nothing, Optional ByVal Id As Object = Nothing, Optional ByVal Parameter As Object = Nothing, Optional ByVal Before As Object = Nothing, Optional ByVal Temporary As Object = Nothing) As Object
        ' Id, Parameter, Before and Temporary are ignored, so the control always goes last,
        ' whereas Office inserts it at position Before.
        Dim control As Object = If(CInt(Type) = 10, New CommandBarPopup, New CommandBarButton)
        list.Add(control)
        Return control
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return list.GetEnumerator()
    End Function
End Class

Public Class CommandBarPopup
    Public Property Caption As String
    Public ReadOnly Property Controls As New CommandBarControls
End Class

Public Class CommandBarButton
    Implements Microsoft.Office.Core.CommandBarButton

    Public Property Caption As String Implements Microsoft.Office.Core.CommandBarButton.Caption
    Public Event Click(ByVal Ctrl As Microsoft.Office.Core.CommandBarButton, ByRef CancelDefault As Boolean) Implements Microsoft.Office.Core.CommandBarButton.Click

    ''' <summary>Clicks the button.</summary>
    Public Sub Execute()
        RaiseEvent Click(Me, False)
    End Sub
End Class
