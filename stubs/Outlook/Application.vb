' Stand-in for Outlook's object model: the application, its MAPI namespace, the contacts and
' journal folders, their items and AdvancedSearch, with only the members that the add-in calls
' (late bound, so by name).

Public Class Application
    Implements Microsoft.Office.Interop.Outlook.ApplicationEvents_11_Event

    Public Event AdvancedSearchComplete(ByVal SearchObject As Object) Implements Microsoft.Office.Interop.Outlook.ApplicationEvents_11_Event.AdvancedSearchComplete

    Private ReadOnly explorer As New Explorer
    Private ReadOnly session As New [NameSpace]
    Public ReadOnly Property Version As String

    ''' <summary>
    ''' Loads the contacts from a CSV file whose header names the contact properties; a row with a
    ''' DLName is a contact group of that name.
    ''' </summary>
    Public Sub New(ByVal contactsFile As String, ByVal version As String)
        Me.Version = version
        If contactsFile Is Nothing Then Return
        Dim lines As String() = IO.File.ReadAllLines(contactsFile)
        Dim fields As String() = lines(0).Split(","c)
        Dim group As Integer = Array.IndexOf(fields, "DLName")
        For Each line In lines.Skip(1)
            Dim values As String() = line.Split(","c)
            If group >= 0 AndAlso group < values.Length AndAlso values(group) <> "" Then
                session.Contacts.Items.Add(New DistListItem With {.DLName = values(group)})
                Continue For
            End If
            Dim contact As New ContactItem(session.Contacts)
            For i As Integer = 0 To Math.Min(fields.Length, values.Length) - 1
                If i <> group Then CallByName(contact, fields(i), CallType.Let, values(i))
            Next
            contact.Save()
        Next
    End Sub

    Public Function GetNamespace(ByVal Type As String) As [NameSpace]
        Return session
    End Function

    Public Function ActiveExplorer() As Explorer
        Return explorer
    End Function

    ''' <summary>2 (olContactItem) makes a contact, 4 (olJournalItem) a journal entry.</summary>
    Public Function CreateItem(ByVal ItemType As Integer) As Object
        If ItemType = 2 Then Return New ContactItem(session.Contacts)
        Return New JournalItem(session.Journal)
    End Function

    ''' <summary>Searches the folder that Scope names, quoted, and raises AdvancedSearchComplete when done.</summary>
    Public Function AdvancedSearch(ByVal Scope As String, ByVal Filter As String, ByVal SearchSubFolders As Boolean, ByVal Tag As String) As Search
        Dim folder As Folder = If(Scope = "'" & session.Contacts.FolderPath & "'", session.Contacts, session.Journal)
        Dim result As New Search(Tag, folder.Items.Where(Filter))
        RaiseEvent AdvancedSearchComplete(result)
        Return result
    End Function
End Class

Public Class [NameSpace]
    Public ReadOnly Contacts As New Folder("\\Personal Folders\Contacts")
    Public ReadOnly Journal As New Folder("\\Personal Folders\Journal")

    ''' <summary>10 (olFolderContacts) is the contacts folder, 11 (olFolderJournal) the journal.</summary>
    Public Function GetDefaultFolder(ByVal FolderType As Integer) As Folder
        Return If(FolderType = 10, Contacts, Journal)
    End Function
End Class

Public Class Folder
    Public ReadOnly Property FolderPath As String
    Public ReadOnly Property Items As New Items

    Public Sub New(ByVal folderPath As String)
        Me.FolderPath = folderPath
    End Sub
End Class

Public Class Search
    Public ReadOnly Property Tag As String
    Private ReadOnly found As Items

    Public Sub New(ByVal tag As String, ByVal found As Items)
        Me.Tag = tag
        Me.found = found
    End Sub

    Public Function Results() As Items
        Return found
    End Function
End Class

Public Class Items
    Private Shared ReadOnly condition As New Regex("(?:\[(\w+)\] =|(\S+) like) '(%?)((?:[^']|'')*)'")
    ''' <summary>The DASL properties of AdvancedSearch filters, by the contact property they name.</summary>
    Private Shared ReadOnly dasl As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"urn:schemas:contacts:secretaryphone", "AssistantTelephoneNumber"},
        {"urn:schemas:contacts:homePhone", "HomeTelephoneNumber"},
        {"urn:schemas:contacts:homephone2", "Home2TelephoneNumber"},
        {"urn:schemas:contacts:office2telephonenumber", "Business2TelephoneNumber"},
        {"urn:schemas:contacts:officetelephonenumber", "BusinessTelephoneNumber"},
        {"urn:schemas:contacts:organizationmainphone", "CompanyMainTelephoneNumber"},
        {"urn:schemas:contacts:mobileNumber", "MobileTelephoneNumber"},
        {"http://schemas.microsoft.com/mapi/proptag/0x3A1C001E", "MobileTelephoneNumber"},
        {"urn:schemas:contacts:othermobile", "CarTelephoneNumber"},
        {"urn:schemas:contacts:callbackphone", "CallbackTelephoneNumber"},
        {"urn:schemas:contacts:telephoneNumber", "BusinessTelephoneNumber"},
        {"urn:schemas:contacts:telephonenumber2", "Business2TelephoneNumber"},
        {"urn:schemas:contacts:otherTelephone", "OtherTelephoneNumber"}}

    Private ReadOnly list As New List(Of Object)

    Public ReadOnly Property Count As Integer
        Get
            Return list.Count
        End Get
    End Property

    ''' <summary>Counted from 1.</summary>
    Public Function Item(ByVal Index As Integer) As Object
        Return list(Index - 1)
    End Function

    ''' <summary>The first item that the filter finds, or Nothing.</summary>
    Public Function Find(ByVal Filter As String) As Object
        Return Where(Filter).list.FirstOrDefault()
    End Function

    Friend Sub Add(ByVal entry As Object)
        If Not list.Contains(entry) Then list.Add(entry)
    End Sub

    ''' <summary>
    ''' The items that the filter finds: its "[Property] = 'n'" conditions match exactly, its
    ''' "dasl like '%n'" conditions match the end; an empty property matches nothing, and any
    ''' condition is enough. A doubled quote reads as one. A contact group has no phone numbers.
    ''' </summary>
    Friend Function Where(ByVal filter As String) As Items
        Dim found As New Items
        For Each entry In list.OfType(Of ContactItem)
            For Each m As Match In condition.Matches(filter)
                Dim name As String = m.Groups(1).Value
                If Not m.Groups(1).Success AndAlso Not dasl.TryGetValue(m.Groups(2).Value, name) Then Continue For
                Dim value As String = CallByName(entry, name, CallType.Get)
                Dim n As String = m.Groups(4).Value.Replace("''", "'")
                If value <> "" AndAlso If(m.Groups(3).Value = "%", value.EndsWith(n), value = n) Then
                    found.Add(entry)
                    Exit For
                End If
            Next
        Next
        Return found
    End Function
End Class
