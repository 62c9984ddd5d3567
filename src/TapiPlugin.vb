''' <summary>
''' Connects Outlook to a native telephony library. onStart registers callBackFun with the library,
''' and each ring notification is passed to a background worker. Depending on the dialog settings,
''' the worker looks up the caller's number among Outlook contacts, opens a new prefilled card when
''' nothing matches, and writes a journal entry. The constructor chooses the lookup strategy once
''' from the Outlook version: a full scan with matchNumbers for older versions, or an AdvancedSearch
''' followed by an exact Find for newer ones. The settings live in ConfigDialog's controls; they are
''' loaded from SettingsManager at construction and saved through the menu added to Outlook's menu
''' bar. onStart must follow construction, and onStop ends the session.
''' </summary>
Public Class TapiPlugin

    ''' <summary>
    ''' Signature shared by findContactOld and findContactNew, so DoBgWork can call whichever one
    ''' the constructor picked.
    ''' </summary>
    Private Delegate Function P_FindContact(ByVal sNr As String) As Boolean
    ''' <summary>
    ''' Tag passed to AdvancedSearch; AdvancedSearchCompleted compares against it so that only
    ''' searches started here signal the event.
    ''' </summary>
    Private adSearchTag As String = "ADSEARCH"
    ''' <summary>
    ''' Starts unsignalled. advancedFindContact resets it before each search and waits on it, and
    ''' AdvancedSearchCompleted sets it from Outlook's completion event.
    ''' </summary>
    Private adSearchCompleted As System.Threading.ManualResetEvent = New System.Threading.ManualResetEvent(False)
#Region "Delegates"
    ''' <summary>
    ''' Native callback signature: a string pointer holding the caller's number and a message code
    ''' that is compared with the MSG_ constants.
    ''' </summary>
    Delegate Sub P_Fun(ByVal pStr As IntPtr, ByVal iMSG As Long)
#End Region

    ''' <summary>
    ''' Codes the native library returns from startSpy or passes to callBackFun. Only MSG_RING
    ''' starts a lookup, and onStart shows a message box for the four error codes only.
    ''' </summary>
    Private Shared MSG_ACCEPT As Integer = 300
    Private Shared MSG_RING As Integer = 200
    Private Shared MSG_SUCCES As Integer = 100
    Private Shared MSG_ERROR As Integer = 0
    Private Shared MSG_CONNECTION_ERROR As Integer = 1
    Private Shared MSG_LINEOPEN_ERROR As Integer = 2
    Private Shared MSG_PROVIDERNOTFOUND_ERROR As Integer = 3
    ''' <summary>
    ''' Office and Outlook enumeration values, passed late-bound as Object to Controls.Add,
    ''' GetDefaultFolder and CreateItem, or compared with an item's Class.
    ''' </summary>
    Private Shared msoControlPopup As Object = 10
    Private Shared msoControlButton As Object = 1
    Private Shared olFolderJournal As Object = 11
    Private Shared olJournalItem As Object = 4
    Private Shared olFolderContacts As Object = 10
    Private Shared olContactItem As Object = 2
    Private Shared olContact As Object = 40

    Private bgWorker As System.ComponentModel.BackgroundWorker 'bg pracujący w tle
    ''' <summary>
    ''' Contact cards created by addContact that may still be unsaved. They are kept so that a
    ''' repeat ring from the same number reuses the card instead of opening another.
    ''' </summary>
    Private lNotSavedContacts As List(Of Object) = New List(Of Object) 'contakty nowe nie zapisane
    ''' <summary>
    ''' Set once in the constructor according to the Outlook version.
    ''' </summary>
    Private pFindContact As P_FindContact 'wskazanie na funkcje do szukania kontaktu
    ''' <summary>
    ''' Holds the delegate passed to startSpy, so it stays reachable while the native side may still
    ''' call it.
    ''' </summary>
    Private pCallback As P_Fun 'wskaznik na funkcje zwrotna dll
    Private olApp As Object 'obiekt outlooka
    Private objContact As Object 'objekt kontaktu
    Private objContacts As Object 'objekt kontaktow
    Private objNameSpace As Object 'obiekt pracujacy w outlook
    Private objJournals As Object 'obiekt dziennika
    Private objJournal As Object 'obiekt dziennika
    Private cmdBars As Object 'pasek menu w Outlooku
    Private cmdGalroliaBar As Object 'pasek menu w Outlooku
    Private objButtConfig As Microsoft.Office.Core.CommandBarButton 'przycisk konfiguracji
    Private objButtLogs As Microsoft.Office.Core.CommandBarButton 'przycisk logów
    Private objButtAbout As Microsoft.Office.Core.CommandBarButton 'przycisk informacji
    Private aboutBox As AboutBox 'informacje o programie
    Private configBox As ConfigDialog 'konfiguracja
    Private smConfig As SettingsManager 'zarzadca plikow ustawien
    Private sLang As String = System.Globalization.CultureInfo.CurrentCulture.Name 'Lang 
    ''' <summary>
    ''' Major version from getVersionAsInt, for example 11 or 16; values up to 11 select
    ''' findContactOld.
    ''' </summary>
    Private iVersion As Integer 'wersja outlooka

    'Plik DLL
    Private Declare Function startSpy Lib "TAPIClient.dll" (ByVal pFun As P_Fun, ByRef iMSG As Long) As IntPtr
    ''' <summary>
    ''' stopSpy, like startSpy above, returns a pointer to a status text that is written to the log;
    ''' startSpy also reports a result code through iMSG.
    ''' </summary>
    Private Declare Function stopSpy Lib "TAPIClient.dll" () As IntPtr

    Public Sub New(ByVal applicationObject As Object)
        olApp = applicationObject
        ' MAPI namespace, used later to reach the default contacts and journal folders.
        objNameSpace = olApp.GetNamespace("MAPI")
        iVersion = getVersionAsInt(olApp)
        ' Outlook 2003 (11) and older get the contact scan of findContactOld.
        If (iVersion <= 11) Then
            pFindContact = AddressOf findContactOld
        Else
            pFindContact = AddressOf findContactNew
        End If
        smConfig = New SettingsManager
        configBox = New ConfigDialog(sLang)
        aboutBox = New AboutBox(sLang)
        readConfig()
        ' The worker runs DoBgWork away from the thread that calls callBackFun. The
        ' AdvancedSearchComplete handler registered next is what signals adSearchCompleted.
        bgWorker = New System.ComponentModel.BackgroundWorker
        AddHandler bgWorker.DoWork, AddressOf DoBgWork
        AddHandler CType(olApp, Microsoft.Office.Interop.Outlook.ApplicationEvents_11_Event).AdvancedSearchComplete, AddressOf AdvancedSearchCompleted

        'menu Galrolia
        cmdBars = olApp.ActiveExplorer.CommandBars
        ' The fifth argument of Controls.Add is Temporary, so the popup and its three buttons are
        ' not kept in Outlook's menu bar after the session.
        cmdGalroliaBar = cmdBars.ActiveMenuBar.Controls.Add(msoControlPopup, , , , True)
        cmdGalroliaBar.Caption = "Galrolia"
        objButtConfig = cmdGalroliaBar.Controls.Add(msoControlButton, , , , True)
        objButtLogs = cmdGalroliaBar.Controls.Add(msoControlButton, , , , True)
        objButtAbout = cmdGalroliaBar.Controls.Add(msoControlButton, , , , True)
        ' Polish captions are used only when the current culture name is exactly pl-PL; any other
        ' culture gets English, and the About caption is English in both cases.
        If (String.Compare(sLang, "pl-PL") = 0) Then
            objButtConfig.Caption = My.Resources.Language.configurationPl
            objButtLogs.Caption = My.Resources.Language.showLogsPl
        Else
            objButtConfig.Caption = My.Resources.Language.configurationEng
            objButtLogs.Caption = My.Resources.Language.showLogEng
        End If
        objButtAbout.Caption = "About"
        AddHandler objButtConfig.Click, AddressOf cmdBarButtConfig_Click
        AddHandler objButtLogs.Click, AddressOf cmdBarButtLogs_Click
        AddHandler objButtAbout.Click, AddressOf cmdBarButtAbout_Click
    End Sub

    Public Sub onStart()
        ' Receives the result code from startSpy. If it matches none of the four error codes, for
        ' example MSG_SUCCES, no message box appears.
        Dim iMSG As Long
        Try
            Me.pCallback = AddressOf Me.callBackFun
            Dim ptr As IntPtr = startSpy(pCallback, iMSG)
            addToLog(Runtime.InteropServices.Marshal.PtrToStringAuto(ptr))
            ' Every error code builds the same box shape: a general line, a code-specific line
            ' (absent for MSG_ERROR), a note that details are in the log, and a restart hint.
            If (String.Compare(sLang, "pl-PL") = 0) Then
                If (iMSG = MSG_CONNECTION_ERROR) Then
                    MsgBox(My.Resources.Language.errorGeneralPl & _
                                   vbNewLine & My.Resources.Language.msgCONNECTION_ERRORPl & _
                                   vbNewLine & My.Resources.Language.infoInLogPl & vbNewLine & vbNewLine & _
                                   My.Resources.Language.msgRESTART_INFOPl, MsgBoxStyle.Critical, "Galrolia: TAPI")
                ElseIf (iMSG = MSG_LINEOPEN_ERROR) Then
                    MsgBox(My.Resources.Language.errorGeneralPl & _
                                   vbNewLine & My.Resources.Language.msgLINEOPEN_ERRORPl & _
                                   vbNewLine & My.Resources.Language.infoInLogPl & vbNewLine & vbNewLine & _
                                   My.Resources.Language.msgRESTART_INFOPl, MsgBoxStyle.Critical, "Galrolia: TAPI")
                ElseIf (iMSG = MSG_PROVIDERNOTFOUND_ERROR) Then
                    MsgBox(My.Resources.Language.errorGeneralPl & _
                                   vbNewLine & My.Resources.Language.msgPROVIDERNOTFOUND_ERRORPl & _
                                   vbNewLine & My.Resources.Language.infoInLogPl & vbNewLine & vbNewLine & _
                                   My.Resources.Language.msgRESTART_INFOPl, MsgBoxStyle.Critical, "Galrolia: TAPI")
                ElseIf (iMSG = MSG_ERROR) Then
                    MsgBox(My.Resources.Language.errorGeneralPl & _
                                   vbNewLine & My.Resources.Language.infoInLogPl & vbNewLine & vbNewLine & _
                                   My.Resources.Language.msgRESTART_INFOPl, MsgBoxStyle.Critical, "Galrolia: TAPI")
                End If
            Else
                If (iMSG = MSG_CONNECTION_ERROR) Then
                    MsgBox(My.Resources.Language.errorGeneralEng & _
                                   vbNewLine & My.Resources.Language.msgCONNECTION_ERROREng & _
                                   vbNewLine & My.Resources.Language.infoInLogEng & vbNewLine & vbNewLine & _
                                   My.Resources.Language.msgRESTART_INFOEng, MsgBoxStyle.Critical, "Galrolia: TAPI")
                ElseIf (iMSG = MSG_LINEOPEN_ERROR) Then
                    MsgBox(My.Resources.Language.errorGeneralEng & _
                                   vbNewLine & My.Resources.Language.msgLINEOPEN_ERROREng & _
                                   vbNewLine & My.Resources.Language.infoInLogEng & vbNewLine & vbNewLine & _
                                   My.Resources.Language.msgRESTART_INFOEng, MsgBoxStyle.Critical, "Galrolia: TAPI")

                ElseIf (iMSG = MSG_PROVIDERNOTFOUND_ERROR) Then
                    MsgBox(My.Resources.Language.errorGeneralEng & _
                                   vbNewLine & My.Resources.Language.msgPROVIDERNOTFOUND_ERROREng & _
                                   vbNewLine & My.Resources.Language.infoInLogEng & vbNewLine & vbNewLine & _
                                   My.Resources.Language.msgRESTART_INFOEng, MsgBoxStyle.Critical, "Galrolia: TAPI")
                ElseIf (iMSG = MSG_ERROR) Then
                    MsgBox(My.Resources.Language.errorGeneralEng & _
                                   vbNewLine & My.Resources.Language.infoInLogEng & vbNewLine & vbNewLine & _
                                   My.Resources.Language.msgRESTART_INFOEng, MsgBoxStyle.Critical, "Galrolia: TAPI")
                End If
            End If
        Catch ex As Exception
            ' An exception from the native call or from marshalling shows a generic error and is
            ' logged with its stack trace.
            If (String.Compare(sLang, "pl-PL") = 0) Then
                MsgBox(My.Resources.Language.errorPl & vbNewLine & My.Resources.Language.msgRESTART_INFOPl, MsgBoxStyle.Critical, "Galrolia: TAPI")
            Else
                MsgBox(My.Resources.Language.errorEng & vbNewLine & My.Resources.Language.msgRESTART_INFOEng, MsgBoxStyle.Critical, "Galrolia: TAPI")
            End If
            addToLog(ex.ToString())
        End Try
    End Sub 'Start wątku

    Public Sub onStop()
        Try
            ' The native side is stopped first, before the worker that callBackFun hands rings to
            ' is disposed.
            Dim ptr As IntPtr = stopSpy()
            addToLog(Runtime.InteropServices.Marshal.PtrToStringAuto(ptr))
            ' Drops the references to tracked cards; the cards themselves are not closed here.
            lNotSavedContacts.Clear()
            configBox.Dispose()
            aboutBox.Dispose()
            bgWorker.Dispose()
        Catch ex As Exception
            addToLog(ex.ToString())
        End Try
    End Sub 'Koniec

    Private Sub addJournalEv(ByVal sNr As String, ByVal show As Boolean)
        objJournals = objNameSpace.GetDefaultFolder(olFolderJournal)
        objJournal = olApp.CreateItem(olJournalItem)
        If (String.Compare(sLang, "pl-PL") = 0) Then
            ' The subject is a language-dependent prefix followed by the raw number as received
            ' from the callback.
            objJournal.Subject = My.Resources.Language.journalTitPl + sNr
        Else
            objJournal.Subject = My.Resources.Language.journalTitEng + sNr
        End If
        ' The entry is saved before the optional Display, so it is recorded even when
        ' OpenJournalCard is off.
        objJournal.Save()
        If (show) Then
            objJournal.Display()
        End If
    End Sub

    ''' <summary>
    ''' Returns True when both numbers are non-empty and either are equal (when either is shorter
    ''' than 5 characters) or the shorter one is a suffix of the longer. Example: for 0123456789 and
    ''' 456789, both have at least 5 characters, sNrA is the ten-digit one, startidx = 10 - 6 = 4,
    ''' and indices 4 to 9 match 0 to 5, so the result is True. For 1234 against 01234, the strings
    ''' are compared exactly and the result is False.
    ''' </summary>
    Private Function matchNumbers(ByVal sBaseNumber As String, ByVal sMatchedNumber As String) As Boolean
        Dim ifind As Boolean = False
        If Not (String.IsNullOrEmpty(sBaseNumber) Or String.IsNullOrEmpty(sMatchedNumber)) Then
            If (sBaseNumber.Length < 5 Or sMatchedNumber.Length < 5) Then
                If (sBaseNumber = sMatchedNumber) Then
                    ifind = True
                End If
            Else
                Dim startidx As Integer
                Dim sNrA As String
                Dim sNrB As String
                ' On equal lengths sNrB is the base number, startidx becomes 0, and the loop
                ' compares the whole strings.
                If (sBaseNumber.Length > sMatchedNumber.Length) Then
                    sNrB = sMatchedNumber
                    sNrA = sBaseNumber
                Else
                    sNrB = sBaseNumber
                    sNrA = sMatchedNumber
                End If
                startidx = sNrA.Length - sNrB.Length
                ifind = True
                ' The comparison is character by character, so formatting matters: 12 345 678 does
                ' not match 12345678, because the spaces count.
                For idx As Integer = startidx To sNrA.Length - 1
                    If (sNrA(idx) <> sNrB(idx - startidx)) Then
                        ifind = False
                        Exit For
                    End If
                Next

            End If
        End If
        Return ifind
    End Function

    ''' <summary>
    ''' Scan used for Outlook 2003 and older: every telephone field of each contact is compared with
    ''' matchNumbers, and the first match is shown.
    ''' </summary>
    Private Function findContactOld(ByVal sNr As String) As Boolean
        'outlook 2003 - nie tracony do wycinka!!!
        Dim iCount As Integer
        Dim idx As Integer
        addToLog("findContactOld")
        objContacts = objNameSpace.GetDefaultFolder(olFolderContacts)
        findContactOld = False
        Try
            iCount = objContacts.Items.Count

            ' Outlook collections are indexed from 1. The loop stops at the first contact with a
            ' matching number. Other items, such as contact groups, have no numbers and are
            ' skipped. An exception is logged and leaves the result False unless a match was
            ' already shown.
            For idx = 1 To iCount
                objContact = objContacts.Items.Item(idx)
                If (objContact.Class <> olContact) Then Continue For
                If (matchNumbers(objContact.AssistantTelephoneNumber, sNr)) Or
                (matchNumbers(objContact.Business2TelephoneNumber, sNr)) Or
                (matchNumbers(objContact.BusinessTelephoneNumber, sNr)) Or
                (matchNumbers(objContact.CallbackTelephoneNumber, sNr)) Or
                (matchNumbers(objContact.CarTelephoneNumber, sNr)) Or
                (matchNumbers(objContact.CompanyMainTelephoneNumber, sNr)) Or
                (matchNumbers(objContact.Home2TelephoneNumber, sNr)) Or
                (matchNumbers(objContact.HomeTelephoneNumber, sNr)) Or
                (matchNumbers(objContact.MobileTelephoneNumber, sNr)) Or
                (matchNumbers(objContact.OtherTelephoneNumber, sNr)) Or
                (matchNumbers(objContact.PrimaryTelephoneNumber, sNr)) Or
                (matchNumbers(objContact.RadioTelephoneNumber, sNr)) Then
                    findContactOld = True
                    objContact.Display()
                    Exit For
                End If
            Next idx
        Catch ex As Exception
            addToLog(ex.ToString())
        End Try

    End Function 'szuka kontaktu

    ''' <summary>
    ''' Tries AdvancedSearch's suffix match first, then an exact-equality Find only if that found
    ''' nothing.
    ''' </summary>
    Private Function findContactNew(ByVal sNr As String) As Boolean
        Dim ifind As Boolean
        ifind = advancedFindContact(sNr)
        If (ifind = False) Then
            ifind = findContactByInter(sNr)
        End If
        Return ifind
    End Function

    Private Function findContactByInter(ByVal sNr As String) As Boolean
        Dim sFind As String
        ' Restriction string comparing twelve phone fields for exact equality. A Nothing number
        ' becomes empty, and each single quote is doubled so the number cannot end the quoted
        ' literal; for example, 12'3 becomes '12''3'.
        sFind = String.Format("[AssistantTelephoneNumber] = '{0}' or [Business2TelephoneNumber] = '{0}' or [BusinessTelephoneNumber] = '{0}' or [CallbackTelephoneNumber] = '{0}' or [CarTelephoneNumber] = '{0}' or [CompanyMainTelephoneNumber] = '{0}' or [Home2TelephoneNumber] = '{0}' or [HomeTelephoneNumber] = '{0}' or [MobileTelephoneNumber] = '{0}' or [OtherTelephoneNumber] = '{0}' or [PrimaryTelephoneNumber] = '{0}' or [RadioTelephoneNumber] = '{0}'", If(sNr, "").Replace("'", "''"))
        addToLog("findContactByInter")
        objContacts = objNameSpace.GetDefaultFolder(olFolderContacts)
        findContactByInter = False
        Try
            ' Find returns the first matching item or Nothing, so at most one card is displayed.
            objContact = objContacts.Items.Find(sFind)
            If Not (objContact Is Nothing) Then
                findContactByInter = True
                objContact.Display()
            End If
        Catch ex As Exception
            addToLog(ex.ToString())
        End Try
    End Function

    Private Function advancedFindContact(ByVal sNr As String) As Boolean
        Dim sFind As String
        Dim sFilter As String
        Dim oSearchObject As Object
        Dim oResults As Object
        Dim idx As Integer
        Dim ifound As Boolean = False

        ' This local objContacts hides the field of the same name; only the folder path is taken
        ' from it.
        Dim objContacts As Object = objNameSpace.GetDefaultFolder(olFolderContacts)

        ' The search scope is the default contacts folder path in single quotes; the third
        ' AdvancedSearch argument, False, keeps subfolders out of the search.
        sFilter = "'" & objContacts.FolderPath & "'"
        ' Each phone property is matched with like '%number', meaning the stored value ends with
        ' the caller's number; quotes are doubled as in findContactByInter. For example, a caller
        ' number 456789 matches a stored 0123456789.
        sFind = String.Format("urn:schemas:contacts:secretaryphone like '%{0}' or " &
                             "urn:schemas:contacts:homePhone like '%{0}' or " &
                             "urn:schemas:contacts:homephone2 like '%{0}' or " &
                             "urn:schemas:contacts:office2telephonenumber like '%{0}' or " &
                             "urn:schemas:contacts:officetelephonenumber like '%{0}' or " &
                             "urn:schemas:contacts:organizationmainphone like '%{0}' or " &
                             "urn:schemas:contacts:mobileNumber like '%{0}' or " &
                             "http://schemas.microsoft.com/mapi/proptag/0x3A1C001E like '%{0}' or " &
                             "urn:schemas:contacts:othermobile like '%{0}' or " &
                             "urn:schemas:contacts:callbackphone like '%{0}' or " &
                             "urn:schemas:contacts:telephoneNumber like '%{0}' or " &
                             "urn:schemas:contacts:telephonenumber2 like '%{0}' or " &
                             "urn:schemas:contacts:otherTelephone like '%{0}' or " &
                             "urn:schemas:contacts:ttytddphone like '%{0}'", If(sNr, "").Replace("'", "''"))

        addToLog("advancedFindContact")
        Try
            ' The event is reset before starting, so a signal left over from an earlier search
            ' cannot end this wait early.
            adSearchCompleted.Reset()
            oSearchObject = olApp.AdvancedSearch(sFilter, sFind, False, adSearchTag)
            ' Waits at most 1000 ms for AdvancedSearchCompleted; the results are read afterwards
            ' whether or not the signal came.
            adSearchCompleted.WaitOne(1000)
            If (oSearchObject Is Nothing = False) Then
                oResults = oSearchObject.Results()
                ' Every result is displayed, so several matching contacts open several cards;
                ' ifound is True if there was at least one.
                For idx = 1 To oResults.Count
                    ifound = True
                    oResults.Item(idx).Display()
                Next idx
            End If
        Catch ex As Exception
            addToLog(ex.ToString())
        End Try
        Return ifound
    End Function

    ''' <summary>
    ''' Handler for Outlook's AdvancedSearchComplete event, registered in the constructor; searches
    ''' with other tags are ignored.
    ''' </summary>
    Private Sub AdvancedSearchCompleted(ByVal SearchObject As Object)
        If (SearchObject.Tag = adSearchTag) Then
            adSearchCompleted.Set()
        End If
    End Sub

    ''' <summary>
    ''' Opens a card prefilled with the number, reusing a still-unsaved card made earlier for the
    ''' same business number.
    ''' </summary>
    Private Sub addContact(ByVal sNr As String)
        ' Saved cards are pruned first, so a card that was already saved is not reused; a new one
        ' is created instead.
        removeSavedFromNotSaved()
        Dim objContact As Object = Nothing
        'szukamy kontaktu nie stworzego
        For Each impCont In lNotSavedContacts
            ' Only BusinessTelephoneNumber is compared, with exact equality, because that is the
            ' only field set below.
            If impCont.BusinessTelephoneNumber = sNr Then
                objContact = impCont
                Exit For
            End If
        Next impCont

        If (objContact Is Nothing) Then
            objContact = olApp.CreateItem(olContactItem)
            objContact.BusinessTelephoneNumber = sNr
            addNotSaved(objContact)
        End If
        objContact.Display()
    End Sub 'dodaje kontakt

    ''' <summary>
    ''' Matching items are collected in a separate list and removed afterwards, because removing
    ''' while enumerating lNotSavedContacts would throw. An item whose Saved property throws is
    ''' treated as saved and dropped.
    ''' </summary>
    Private Sub removeSavedFromNotSaved()
        Dim tmpList As List(Of Object) = New List(Of Object)
        For Each impCont In lNotSavedContacts
            Try
                If impCont.Saved Then
                    tmpList.Add(impCont)
                End If
            Catch ex As Exception
                tmpList.Add(impCont)
            End Try
        Next impCont

        For Each impCont In tmpList
            removeFromNotSaved(impCont)
        Next impCont
    End Sub

    ''' <summary>
    ''' The Contains check makes removing an item that is not tracked a no-op.
    ''' </summary>
    Private Sub removeFromNotSaved(ByRef item As Object)
        If (lNotSavedContacts.Contains(item) = True) Then
            lNotSavedContacts.Remove(item)
        End If
    End Sub

    ''' <summary>
    ''' The Contains check keeps each card in the list at most once.
    ''' </summary>
    Private Sub addNotSaved(ByRef unSavedContact As Object)
        If (lNotSavedContacts.Contains(unSavedContact) = False) Then
            lNotSavedContacts.Add(unSavedContact)
        End If
    End Sub

    ''' <summary>
    ''' Opens a new prefilled card on every call, without the reuse and tracking that addContact
    ''' does.
    ''' </summary>
    Private Sub addContact_(ByVal sNr As String)
        Dim objContact As Object
        objContact = olApp.CreateItem(olContactItem)
        objContact.BusinessTelephoneNumber = sNr
        objContact.Display()
    End Sub

    ''' <summary>
    ''' Called by the native library with the caller's number and a message code. The string is
    ''' freed here, so each pointer is read once and must not be used after return.
    ''' </summary>
    Public Sub callBackFun(ByVal psNr As IntPtr, ByVal iMSG As Long)
        Try

            Dim sNr As String = Runtime.InteropServices.Marshal.PtrToStringAuto(psNr)

            addToLog("LCallBackFun iMSG: " + iMSG.ToString())
            addToLog("LCallBackFun Nr: " + sNr)

            If (iMSG = TapiPlugin.MSG_RING) Then
                ' Only rings start work. RunWorkerAsync throws while the worker is still busy with
                ' an earlier ring; the catch logs it, and that ring gets no lookup or journal
                ' entry.
                bgWorker.RunWorkerAsync(sNr)
            End If
        Catch ex As Exception
            addToLog(ex.ToString())
        Finally
            ' The pointer is freed as a BSTR in Finally, even when logging or starting the worker
            ' fails.
            Runtime.InteropServices.Marshal.FreeBSTR(psNr)
        End Try
    End Sub 'funkcja zwrotna z DLL

    ''' <summary>
    ''' Runs on the worker thread for one ring. With OpenContactCard on, the lookup chosen in the
    ''' constructor runs; if nothing matches and OpenBlankCard is selected, addContact opens a
    ''' prefilled card, while DoNothing leaves it at that. A journal entry is written in every case
    ''' and is shown only when OpenJournalCard is checked.
    ''' </summary>
    Private Sub DoBgWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Dim sNr As String = e.Argument.ToString()
        If (configBox.CheckBoxOC.Checked = True) Then
            If (pFindContact.Invoke(sNr) = False) Then
                If configBox.RadioButtonOBC.Checked = True Then
                    addContact(sNr)
                End If
            End If
        End If
        addJournalEv(sNr, configBox.CheckBoxOJ.Checked)
    End Sub 'funkcja asynchroniczna do wstawiania kontaktu i akcja

    Private Sub cmdBarButtAbout_Click(ByVal Ctrl As Object, ByRef CancelDefault As Boolean)
        'handle click event by displaying the appropriate form
        Try
            ' Shown modally; any error is only logged.
            aboutBox.ShowDialog()
        Catch ex As Exception
            addToLog(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Starts the path returned by getLogFile as a process, so the log opens in the program the
    ''' system associates with that file.
    ''' </summary>
    Private Sub cmdBarButtLogs_Click(ByVal Ctrl As Object, ByRef CancelDefault As Boolean)
        'display log
        Try
            Dim prc As System.Diagnostics.Process = New System.Diagnostics.Process()
            prc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            prc.StartInfo.FileName = getLogFile()
            prc.Start()
        Catch ex As Exception
            addToLog(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' On OK, the four control states are written under fixed keys after the previous save
    ''' collection is cleared. On Cancel, readConfig reloads the saved values, which undoes any
    ''' changes made in the dialog.
    ''' </summary>
    Private Sub cmdBarButtConfig_Click(ByVal Ctrl As Object, ByRef CancelDefault As Boolean)
        'handle click event by displaying the appropriate form
        Try
            If (configBox.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                smConfig.clearSaveColl()
                smConfig.add("OpenContactCard", configBox.CheckBoxOC.Checked)
                smConfig.add("OpenBlankCard", configBox.RadioButtonOBC.Checked)
                smConfig.add("DoNothing", configBox.RadioButtonDN.Checked)
                smConfig.add("OpenJournalCard", configBox.CheckBoxOJ.Checked)
                smConfig.saveSettings()
            Else
                readConfig()
            End If
        Catch ex As Exception
            addToLog(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Loads the saved values into the dialog controls, which are the live settings DoBgWork reads.
    ''' The values are applied only when more than three items were read, which covers the four keys
    ''' saved by the config button; otherwise the controls keep their current states.
    ''' </summary>
    Private Sub readConfig()
        smConfig.clearReadColl()
        smConfig.readSettings()
        If (smConfig.getReadItemCount() > 3) Then
            configBox.CheckBoxOC.Checked = smConfig.getValB("OpenContactCard")
            configBox.RadioButtonOBC.Checked = smConfig.getValB("OpenBlankCard")
            configBox.RadioButtonDN.Checked = smConfig.getValB("DoNothing")
            configBox.CheckBoxOJ.Checked = smConfig.getValB("OpenJournalCard")
        End If
    End Sub

    Private Function getVersionAsInt(ByVal oApplication As Object) As Integer
        Dim sVersion As String = oApplication.Version
        sVersion = sVersion(0) + sVersion(1)
        sVersion = sVersion.Replace(".", "")

        Return CInt(Val(sVersion))
    End Function

End Class
