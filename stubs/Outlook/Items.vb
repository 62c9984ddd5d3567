' Stand-in for Outlook's contact, contact group and journal items: what Outlook would show of
' them, when the add-in displays or saves them, goes to standard output, a line each.

Public Class ContactItem
    Private Shared ReadOnly phones As String() = {"AssistantTelephoneNumber", "Business2TelephoneNumber", "BusinessTelephoneNumber", "CallbackTelephoneNumber", "CarTelephoneNumber", "CompanyMainTelephoneNumber", "Home2TelephoneNumber", "HomeTelephoneNumber", "MobileTelephoneNumber", "OtherTelephoneNumber", "PrimaryTelephoneNumber", "RadioTelephoneNumber"}
    Private Shared cards As Integer
    Private ReadOnly folder As Folder
    ''' <summary>Each card has its own number, so that a card shown again can be told from a new one.</summary>
    Private ReadOnly card As Integer = Threading.Interlocked.Increment(cards)

    Public Property FullName As String = ""
    Public Property AssistantTelephoneNumber As String = ""
    Public Property Business2TelephoneNumber As String = ""
    Public Property BusinessTelephoneNumber As String = ""
    Public Property CallbackTelephoneNumber As String = ""
    Public Property CarTelephoneNumber As String = ""
    Public Property CompanyMainTelephoneNumber As String = ""
    Public Property Home2TelephoneNumber As String = ""
    Public Property HomeTelephoneNumber As String = ""
    Public Property MobileTelephoneNumber As String = ""
    Public Property OtherTelephoneNumber As String = ""
    Public Property PrimaryTelephoneNumber As String = ""
    Public Property RadioTelephoneNumber As String = ""
    Public Property Saved As Boolean
    ''' <summary>40, olContact.</summary>
    Public ReadOnly Property [Class] As Integer = 40

    Public Sub New(ByVal folder As Folder)
        Me.folder = folder
    End Sub

    Public Sub Display()
        Dim numbers = phones.Where(Function(p) CallByName(Me, p, CallType.Get) <> "").Select(Function(p) p & " " & CallByName(Me, p, CallType.Get))
        Console.WriteLine("Contact displayed: " & If(Saved, FullName, "(new card " & card & ")") & "; " & String.Join("; ", numbers))
    End Sub

    Public Sub Save()
        folder.Items.Add(Me)
        Saved = True
    End Sub
End Class

Public Class DistListItem
    Public Property DLName As String
    ''' <summary>69, olDistributionList.</summary>
    Public ReadOnly Property [Class] As Integer = 69
End Class

Public Class JournalItem
    Private ReadOnly folder As Folder

    Public Property Subject As String

    Public Sub New(ByVal folder As Folder)
        Me.folder = folder
    End Sub

    Public Sub Display()
        Console.WriteLine("Journal entry displayed: " & Subject)
    End Sub

    Public Sub Save()
        folder.Items.Add(Me)
        Console.WriteLine("Journal entry saved: " & Subject)
    End Sub
End Class
