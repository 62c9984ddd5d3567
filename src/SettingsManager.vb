' Keeps settings in VB Collections. add queues key/value pairs, and saveSettings writes them as
' child elements of one Param root to an XML file in the log directory. readSettings loads
' elements into a separate read collection keyed by element name, falling back to an embedded XML
' resource when the file is missing. getValS and getValB look values up there.
Imports System
Imports System.IO
Imports System.Xml
Public Class SettingsManager
    ''' <summary>
    ''' add fills asKeyValSave and asKeySave in parallel, so both enumerate in the same order.
    ''' </summary>
    Private asKeyValSave, asKeySave, asKeyValRead As New Collection
    Private Shared sFile As String = "Cfg_OutlookPlugin_Galrolia.xml"
    Private Shared sPath As String = LogManager.getDirPath & "\" & sFile

    Public Sub New()

    End Sub
    Public Sub add(ByVal Key As String, ByVal Val As Object)
        ' Collection keys must be unique, so adding an existing key throws until clearSaveColl is
        ' called.
        asKeyValSave.Add(Val, Key)
        asKeySave.Add(Key, Key)
    End Sub
    Public Sub saveSettings()
        Try

            Dim xmlWriter As XmlTextWriter = New XmlTextWriter(sPath, Nothing)
            xmlWriter.WriteStartDocument()
            xmlWriter.WriteComment("Settings File For Galrolia ObdeFen")
            xmlWriter.WriteStartElement("Param", "")


            Dim iteKeyVal As IEnumerator = asKeyValSave.GetEnumerator()
            Dim iteKey As IEnumerator = asKeySave.GetEnumerator()

            ' Walks both collections in lockstep, so add("Lang","de") becomes <Lang>de</Lang>.
            While (iteKey.MoveNext())
                iteKeyVal.MoveNext()
                xmlWriter.WriteElementString(iteKey.Current, "", iteKeyVal.Current)
            End While
            xmlWriter.WriteEndElement()
            xmlWriter.WriteEndDocument()
            xmlWriter.Close()
        Catch e As IOException
            LogManager.addToLog(e.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Reads settings from file. 
    ''' If file not found default embedded settings are applied.
    ''' </summary>
    Public Sub readSettings()
        ' I/O errors other than a missing file, and a malformed file, are only logged.
        Try

            Try
                clearReadColl()
                ' Clearing first keeps a repeated read from hitting duplicate-key errors.
                read(sPath)
            Catch e As FileNotFoundException
                LogManager.addToLog("File not found: " & vbNewLine & sPath & vbNewLine & "Default Settings are going to be applied")

                clearReadColl()
                ' Line breaks are stripped so no whitespace nodes sit between elements, which the
                ' fixed read pattern in read depends on.
                Dim stringData As String = My.Resources.Language.GUISettings.Replace(vbCrLf, "")
                Dim sr As StringReader

                sr = New StringReader(stringData)
                read(sr)
                sr.Close()


            End Try

        Catch e As IOException
            LogManager.addToLog(e.ToString)
        Catch e As XmlException
            LogManager.addToLog(e.ToString)
        End Try
    End Sub
    Public Function getValS(ByVal Key As String) As String
        ' With zero or one item read, every key returns "-1".
        If asKeyValRead.Count > 1 Then
            Return asKeyValRead(Key).ToString
        End If
        Return "-1"
    End Function
    Public Function getValB(ByVal Key As String) As Boolean
        ' The placeholder "-1" of a setting that is not loaded reads as False.
        Return getValS(Key) <> "-1" AndAlso Convert.ToBoolean(getValS(Key))
    End Function
    Public Function getReadItemCount() As Integer
        Return asKeyValRead.Count
    End Function
    Public Sub clearSaveColl()
        asKeySave.Clear()
        asKeyValSave.Clear()
    End Sub
    Public Sub clearReadColl()
        asKeyValRead.Clear()
    End Sub
    Public Sub clearAll()
        asKeySave.Clear()
        asKeyValRead.Clear()
        asKeyValSave.Clear()
    End Sub
    Private Sub read(ByVal sPath As String)


        Using reader As XmlTextReader = New XmlTextReader(sPath)
            reader.XmlResolver = Nothing
            ' MoveToContent skips the declaration and comment and stops on the root element.
            reader.MoveToContent()

            ' Each pass moves to a child start tag, takes its name, reads its text, then moves
            ' onto the end tag. The closing Param tag also passes through and adds an entry
            ' "Param" with an empty value.
            While reader.Read()
                Dim name As String = reader.Name
                reader.Read()
                Dim val As String = reader.Value
                asKeyValRead.Add(val, name)
                reader.Read()

            End While
        End Using
    End Sub
    ''' <summary>
    ''' Parses in-memory text the same way as the path overload.
    ''' </summary>
    Private Sub read(ByVal xmlTextReader As TextReader)


        Dim reader As XmlTextReader = New XmlTextReader(xmlTextReader)
        reader.XmlResolver = Nothing
        reader.MoveToContent()

        While reader.Read()
            Dim name As String = reader.Name
            reader.Read()
            Dim val As String = reader.Value
            asKeyValRead.Add(val, name)
            reader.Read()

        End While
        reader.Close()
    End Sub
End Class
