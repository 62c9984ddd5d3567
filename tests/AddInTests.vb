''' <summary>What the add-in does, through Connect as the host loads it.</summary>
Public Class AddInTests

    Private Const Ring As String = "Journal entry saved: Phone call: "

    <Fact>
    Public Sub StartWithOutlook_AddsTheMenuAndOpensTheLine()
        Using host As New Host()
            ' The three buttons of the Galrolia popup, in order; a normal start opens no dialog.
            Assert.Equal({"Configuration", "Show logs", "About"}, host.Menu().Select(Function(b) b.Caption))
            Assert.Contains("TAPIClient: line open", Host.Log())
            Assert.Empty(host.Dialogs)
        End Using
        ' With ext_cm_AfterStartup, OnStartupComplete is never called, yet a ring must still be
        ' journaled.
        Using host As New Host(afterStartup:=True)
            host.Ring("601234567")
            Assert.Contains(Ring & "601234567", host.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub LineThatCannotStart_ShowsItsMessage_InEnglishOrPolish()
        ' An empty TAPICLIENT_LINE gives the English no-provider message; the dialog string is its
        ' title, a bar, then the message.
        Using host As New Host(lineFile:="")
            Assert.StartsWith("Galrolia: TAPI|The phone line could not be started." & vbCrLf & "No TAPI provider was found." & vbCrLf & "Details are in the log file.", host.Dialogs.Single())
        End Using
        Host.Polish(Sub()
                        ' A path that does not exist fails too, and under pl-PL the message is
                        ' Polish.
                        Using host As New Host(lineFile:="/no/such/line")
                            Assert.Contains("Nie można otworzyć linii telefonicznej.", host.Dialogs.Single())
                        End Using
                    End Sub)
    End Sub

    <Fact>
    Public Sub RingOnCurrentOutlook_ShowsEverySuffixMatch_ThenFallsBackToExactFind()
        Using host As New Host()
            host.Ring("601234567")
            ' The like conditions match the end of a stored phone, so 601234567 finds Jan
            ' Kowalski's +48601234567.
            Assert.Contains("Contact displayed: Jan Kowalski; MobileTelephoneNumber +48601234567", host.Shown)
            host.Ring("1234567")
            ' 1234567 ends both Jan Kowalski's and Anna Nowak's numbers, so every match is shown:
            ' Jan a second time, Anna once.
            Assert.Equal(2, host.Count("Contact displayed: Jan Kowalski"))
            Assert.Contains("Contact displayed: Anna Nowak; BusinessTelephoneNumber 221234567", host.Shown)
            ' PrimaryTelephoneNumber has no DASL name in the stub's Items, so only an exact find
            ' can reach Front Desk's 100.
            host.Ring("100")
            Assert.Contains("Contact displayed: Front Desk; PrimaryTelephoneNumber 100", host.Shown)
            Assert.DoesNotContain("(new card", host.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub RingOnOutlook2003_ShowsTheFirstMatch_ShortNumbersOnlyExactly()
        Using host As New Host("11.0")
            host.Ring("1234567")
            ' Jan Kowalski comes before Anna Nowak in the contacts, so he alone is the first
            ' match.
            Assert.Contains("Contact displayed: Jan Kowalski", host.Shown)
            Assert.DoesNotContain("Anna Nowak", host.Shown)
            ' Old Office's 991234 ends in 1234, so the blank card shows this short number is
            ' looked for only exactly.
            host.Ring("1234")
            Assert.Contains("Contact displayed: (new card", host.Shown)
            Assert.Contains("findContactOld", Host.Log())
        End Using
    End Sub

    <Fact>
    Public Sub UnknownCaller_GetsOneBlankCard_OrNothing()
        Using host As New Host()
            host.Ring("555")
            host.Ring("555")
            ' An unsaved card is shown with its own card number, so the same first line twice
            ' means the second ring reopened the one blank card; the unknown number goes in as the
            ' business phone.
            Dim card As String = host.Shown.Split({vbLf}, StringSplitOptions.None).First()
            Assert.EndsWith("; BusinessTelephoneNumber 555", card)
            Assert.Equal(2, host.Count(card))
            host.Answer = Sub(dialog)
                              ' RadioButtonDN stops the blank card: 556 is still journaled, but
                              ' the contact count stays at 2.
                              Host.Find(Of RadioButton)(dialog, "RadioButtonDN").Checked = True
                              dialog.AcceptButton.PerformClick()
                          End Sub
            host.Click("Configuration")
            host.Ring("556")
            Assert.Contains(Ring & "556", host.Shown)
            Assert.Equal(2, host.Count("Contact displayed"))
        End Using
    End Sub

    <Fact>
    Public Sub EachCall_SavesAJournalEntry_ShownOnlyWhenChecked_InPolishForPlPL()
        Using host As New Host()
            host.Ring("601234567")
            Assert.Contains(Ring & "601234567", host.Shown)
            Assert.DoesNotContain("Journal entry displayed", host.Shown)
            host.Answer = Sub(dialog)
                              ' Checking CheckBoxOJ makes later entries displayed as well as
                              ' saved.
                              Host.Find(Of CheckBox)(dialog, "CheckBoxOJ").Checked = True
                              dialog.AcceptButton.PerformClick()
                          End Sub
            host.Click("Configuration")
            host.Ring("555")
            Assert.Contains("Journal entry displayed: Phone call: 555", host.Shown)
        End Using
        Host.Polish(Sub()
                        Using host As New Host()
                            ' Under pl-PL, two captions and the journal subject turn Polish, while
                            ' About stays English.
                            Assert.Equal({"Konfiguracja", "Pokaż logi", "About"}, host.Menu().Select(Function(b) b.Caption))
                            host.Ring("555")
                            Assert.Contains("Journal entry saved: Rozmowa telefoniczna: 555", host.Shown)
                        End Using
                    End Sub)
    End Sub

    <Fact>
    Public Sub OtherLineEvent_IsOnlyLogged()
        Using host As New Host()
            Dim before As Integer = Host.Log().Length
            ' A line with a space is another event: its code and number are only logged, so
            ' Host.Ring waits just for the log to grow.
            host.Ring("300 601234567")
            Dim logged As String = Host.Log().Substring(before)
            Assert.Contains("LCallBackFun iMSG: 300", logged)
            Assert.Contains("LCallBackFun Nr: 601234567", logged)
            Assert.DoesNotContain("FindContact", logged)
            Assert.Equal("", host.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub Configure_OkSavesTheSettings_CancelReadsThemBack()
        Using host As New Host()
            host.Answer = Sub(dialog)
                              ' An assertion failing inside an answer is rethrown by
                              ' Host.Answering once the dialog is closed.
                              Assert.Contains("When contact not found:", host.Dialogs.Last())
                              Host.Find(Of CheckBox)(dialog, "CheckBoxOC").Checked = False
                              Assert.False(Host.Find(Of GroupBox)(dialog, "GroupBoxCNF").Enabled)
                              dialog.AcceptButton.PerformClick()
                          End Sub
            host.Click("Configuration")
            ' OK writes every setting, the unchanged ones too, as one XML document.
            Assert.Equal("<?xml version=""1.0""?><!--Settings File For Galrolia ObdeFen--><Param><OpenContactCard>False</OpenContactCard><OpenBlankCard>True</OpenBlankCard><DoNothing>False</DoNothing><OpenJournalCard>False</OpenJournalCard></Param>", IO.File.ReadAllText(Host.Settings))
            host.Answer = Sub(dialog)
                              Host.Find(Of CheckBox)(dialog, "CheckBoxOC").Checked = True
                              ' Cancel must drop this change: the third opening finds CheckBoxOC
                              ' still unchecked.
                              dialog.CancelButton.PerformClick()
                          End Sub
            host.Click("Configuration")
            host.Answer = Sub(dialog)
                              Assert.False(Host.Find(Of CheckBox)(dialog, "CheckBoxOC").Checked)
                              dialog.CancelButton.PerformClick()
                          End Sub
            host.Click("Configuration")
        End Using
    End Sub

    <Fact>
    Public Sub Settings_AreTheDefaultsWithoutAFile_AndTheSavedOnesAtTheNextStart()
        Using host As New Host()
            host.Ring("555")
            Assert.Contains("Contact displayed: (new card", host.Shown)
            Assert.DoesNotContain("Journal entry displayed", host.Shown)
        End Using
        Assert.False(New SettingsManager().getValB("OpenContactCard"))
        ' With OpenContactCard False no card is shown, not even the blank one that OpenBlankCard
        ' True asks for.
        Using host As New Host(settings:="<Param><OpenContactCard>False</OpenContactCard><OpenBlankCard>True</OpenBlankCard><DoNothing>False</DoNothing><OpenJournalCard>True</OpenJournalCard></Param>")
            host.Ring("555")
            Assert.DoesNotContain("Contact displayed", host.Shown)
            Assert.Contains("Journal entry displayed", host.Shown)
        End Using
    End Sub

    ''' <summary>
    ''' Mono here opens no document through the desktop: for a file that exists but is not a
    ''' program, Process.Start fails with "Access denied" (and a missing file with "Cannot find").
    ''' </summary>
    <Fact>
    Public Sub ShowLogs_HandsTheLogFileToTheDesktop()
        Using host As New Host()
            host.Click("Show logs")
            ' The failure of Process.Start is logged with the click handler's name.
            Assert.Contains("Access denied", Host.Log())
            Assert.Contains("cmdBarButtLogs_Click", Host.Log())
        End Using
    End Sub

    <Fact>
    Public Sub About_ShowsTheAboutBox()
        Using host As New Host()
            host.Answer = Sub(dialog)
                              Assert.NotNull(Host.Find(Of PictureBox)(dialog, "PictureBoxLogo").Image)
                              dialog.AcceptButton.PerformClick()
                          End Sub
            host.Click("About")
            ' Each control adds its text, a bar and its children's texts; after the empty message
            ' field, the textless logo adds two empty fields.
            Assert.Equal("Galrolia||||Galrolia TAPI for Outlook 1.0||All rights reserved.||2008||More on the product's web page.||OK|", host.Dialogs.Single())
        End Using
    End Sub

    <Fact>
    Public Sub Log_WritesTimestampedEntries_AndRotatesAbove500000Bytes()
        Dim file As String = Host.local(LogManager.getLogFile())
        ' 500001 bytes is one past the 500000-byte limit, so the next entry rotates the log,
        ' keeping the old content whole under the name with .log replaced by $.
        IO.File.WriteAllText(file, New String("x"c, 500001))
        LogManager.addToLog("after rotation")
        Assert.Equal(500001, New IO.FileInfo(file.Replace(".log", "$")).Length)
        Assert.Matches("^File created At: \r\n.+\r\n\r\n\r?\n# At:.+\r\nafter rotation\r\n\r?\n$", IO.File.ReadAllText(file))
        LogManager.addToLog("next")
        Assert.Matches("after rotation\r\n\r?\n# At:.+\r\nnext\r\n\r?\n$", IO.File.ReadAllText(file))
        Using host As New Host()
            Using lock As New IO.FileStream(file, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
                ' With the file locked, the write fails as an IOException shown in a dialog, which
                ' Answering closes.
                host.Answering(Sub() LogManager.addToLog("while locked"))
            End Using
            Assert.Contains("IOException", host.Dialogs.Single())
            ' A time limit on another thread turns a write left blocked after the failure into a
            ' failure, not a hang.
            Assert.True(Task.Run(Sub() LogManager.addToLog("after the lock")).Wait(5000))
        End Using
    End Sub

    <Fact>
    Public Sub StopWithOutlook_ClosesTheLine()
        Dim host As New Host()
        ' Dispose disconnects the add-in as the host does on exit.
        host.Dispose()
        Assert.Contains("TAPIClient: line closed", Host.Log())
        IO.File.AppendAllText(Host.Line, "601234567" & vbLf)
        Threading.Thread.Sleep(500)
        Assert.Equal("", host.Shown)
    End Sub

End Class
