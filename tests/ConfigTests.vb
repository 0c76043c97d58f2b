Imports System.Reflection

Public Class ConfigTests
    Inherits TestBase

    ''' <summary>Clicks Configuration... on the main form; Answer gets the dialog once it is shown.</summary>
    Private Sub Configure(Answer As Action(Of dlgConfig))
        ' Answer runs from the Shown event, so each Answer in this class ends with Ok or Cancel to
        ' close the dialog.
        Dim oDialog As dlgConfig = Global.PelriNex.My.MyProject.Forms.dlgConfig
        Dim Shown As EventHandler = Sub() Answer(oDialog)
        AddHandler oDialog.Shown, Shown
        Main.btnConfig.PerformClick()
        ' Removing the handler keeps it from answering again when a later Configure shows the same
        ' default instance.
        RemoveHandler oDialog.Shown, Shown
    End Sub

    <Fact>
    Public Sub ConfigurationShowsTheSettingsAndOkStoresThemForTheMainForm()
        ' The last run ended normally, and this one is running: Ok keeps the saved list.
        Registry.SetValue(Key, "StartLog", Now.AddHours(-2))
        Registry.SetValue(Key, "EndLog", Now.AddHours(-1))
        ShowMain()
        Dim sTabs As String() = Nothing
        Dim bWord As Boolean
        Dim sCustom As String = Nothing
        Dim nInterval As Decimal
        Configure(Sub(oDialog)
                      ' The tab titles are followed by the selected tab's title, so the expected
                      ' {"File Extensions", "Info", "File Extensions"} means two tabs with the
                      ' first one selected.
                      sTabs = oDialog.TabControl1.TabPages.Cast(Of TabPage).Select(Function(t) t.Text).Concat({oDialog.TabControl1.SelectedTab.Text}).ToArray()
                      bWord = oDialog.cbxWord.Checked
                      sCustom = oDialog.txtCustomExtensions.Text
                      nInterval = oDialog.numInterval.Value
                      oDialog.cbxWord.Checked = False
                      oDialog.txtCustomExtensions.Text = "txt"
                      oDialog.numInterval.Value = 10
                      oDialog.btnOk.PerformClick()
                  End Sub)
        Assert.Equal({"File Extensions", "Info", "File Extensions"}, sTabs)
        ' With nothing stored yet, the dialog shows the defaults: Word checked, the custom list
        ' "pdf, mm, mmp, vc, vb, cpp" and 5 minutes.
        Assert.Equal({"True", "pdf, mm, mmp, vc, vb, cpp", "5"}, {CStr(bWord), sCustom, CStr(nInterval)})
        ' Ok writes the check box to the registry as the text "False", and the main form's
        ' extension list then drops '.doc' and takes the custom "txt" as '.txt'.
        Assert.Equal("False", Registry.GetValue(Key, "Microsoft Word", Nothing))
        Assert.DoesNotContain("'.doc'", Main.m_Extensions)
        Assert.Contains("'.txt'", Main.m_Extensions)
        ' The interval is stored in minutes and the timer counts milliseconds: 10 × 60 × 1000 =
        ' 600000.
        Assert.Equal(10 * 60 * 1000, Main.timerTrigger.Interval)
        Assert.True(File.Exists(Path.Combine(FileIO.SpecialDirectories.CurrentUserApplicationData, "files.bin")))

        ' A new dialog, as after a restart, shows what is stored.
        Global.PelriNex.My.MyProject.Forms.dlgConfig = Nothing
        ' Setting the My.Forms property to Nothing disposed the old dialog, so this opens a new
        ' one that must load its values from the registry.
        Configure(Sub(oDialog)
                      bWord = oDialog.cbxWord.Checked
                      sCustom = oDialog.txtCustomExtensions.Text
                      nInterval = oDialog.numInterval.Value
                      oDialog.btnCancel.PerformClick()
                  End Sub)
        Assert.Equal({"False", "txt", "10"}, {CStr(bWord), sCustom, CStr(nInterval)})
    End Sub

    <Fact>
    Public Sub CancelLeavesTheRegistryAsItWas()
        ShowMain()
        Dim sExtensions As String = Main.m_Extensions
        Configure(Sub(oDialog)
                      oDialog.cbxWord.Checked = False
                      oDialog.btnCancel.PerformClick()
                  End Sub)
        ' Cancel must write nothing, so the value stays absent and the read returns the default
        ' Nothing.
        Assert.Null(Registry.GetValue(Key, "Microsoft Word", Nothing))
        Assert.Equal(sExtensions, Main.m_Extensions)
    End Sub

    <Fact>
    Public Sub CustomExtensionsBoxDropsADot()
        Dim oBox As TextBox = Global.PelriNex.My.MyProject.Forms.dlgConfig.txtCustomExtensions
        Dim Press = Function(cKey As Char)
                        Dim oKey As New KeyPressEventArgs(cKey)
                        ' OnKeyPress is protected, so it is called through reflection; it raises
                        ' KeyPress, and Press returns KeyChar as the handlers left it, where a
                        ' null character means the key was dropped.
                        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oBox, {oKey})
                        Return oKey.KeyChar
                    End Function
        Assert.Equal(CChar(vbNullChar), Press("."c))
        Assert.Equal("x"c, Press("x"c))
        Assert.Equal(CChar(vbBack), Press(CChar(vbBack)))
    End Sub

    <Fact>
    Public Sub CloseHidesTheWindowAndTheTrayIconShowsItAgain()
        ShowMain()
        Main.btnHide.PerformClick()
        Assert.False(Main.Visible)
        ' NotifyIcon.OnClick is protected as well; calling it raises the icon's Click event, as a
        ' user's click would.
        GetType(NotifyIcon).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main.notifyIconIdle, {EventArgs.Empty})
        Assert.True(Main.Visible)
    End Sub

    <Fact>
    Public Sub StopJournalingEndsTheProgramAndRecordsTheSession()
        Dim sLog As String = Path.Combine(Global.PelriNex.My.MyProject.Application.Info.DirectoryPath, "session.log")
        ' Deleting the log first lets Single check that this run adds exactly one line.
        File.Delete(sLog)
        Dim oForm As dlgJournal = Main
        ShowMain()
        oForm.btnClose.PerformClick()
        Assert.True(oForm.IsDisposed)
        Assert.NotNull(Registry.GetValue(Key, "EndLog", Nothing))
        ' Each line holds fields split by ";": the quoted user name, then the session's start and
        ' end, and the end must lie between the start and now.
        Dim sFields As String() = File.ReadAllLines(sLog).Single().Split(";"c)
        Assert.Equal("""" & Global.PelriNex.My.MyProject.User.Name & """", sFields(0))
        Assert.InRange(CDate(sFields(2)), CDate(sFields(1)), Now)
    End Sub

    Private Sub Store(sFolder As String, sItem As String, ParamArray sLines As String())
        ' Each argument becomes one "Name: Value" line, the layout the Outlook stub reads, in a
        ' folder named after one of the stub's default folders.
        File.WriteAllLines(Path.Combine(Directory.CreateDirectory(Path.Combine(Temp, "store", sFolder)).FullName, sItem & ".txt"), sLines)
    End Sub

    <Fact>
    Public Sub MailJournalingJournalsRecentMailsOnce()
        ' The received time keeps its seconds, and the Hello entry's Start and End lines must show
        ' it unchanged; the other mails use whole minutes.
        Dim sReceived As String = Now.AddDays(-2).ToString("yyyy-MM-dd HH:mm:ss")
        Store("Inbox", "hello", "Subject: Hello", "SenderName: Alice", "SenderAddress: alice@example.org", "SentOn: " & sReceived, "Categories: Work")
        Store("Inbox", "old", "Subject: Old news", "SenderName: Alice", "SenderAddress: alice@example.org", "SentOn: " & Now.AddDays(-30).ToString("yyyy-MM-dd HH:mm"))
        Store("SentMail", "reply", "Subject: Re: Hello", "SenderName: Me", "SenderAddress: me@example.org", "SentOn: " & Now.AddDays(-1).ToString("yyyy-MM-dd HH:mm"))
        Store("Contacts", "alice", "FullName: Alice Example", "Email1Address: alice@example.org")
        ' An apostrophe in the address, and a mail without a sender, journal like the others.
        Store("Inbox", "quote", "Subject: Quote", "SenderName: Bob", "SenderAddress: o'brien@example.org", "SentOn: " & sReceived)
        Store("Inbox", "draft", "Subject: Draft", "SenderName: Carol", "SentOn: " & sReceived)
        Store("Contacts", "bob", "FullName: Bob O'Brien", "Email1Address: o'brien@example.org")
        Registry.SetValue(Key, "Outlook Inbox", False)
        Registry.SetValue(Key, "Outlook Sent Mails", False)
        Main.ReadRegistryValues()
        Main.CreateMailItemJournalEntries()
        ' With both folders switched off, nothing is journaled even though the mails are there.
        Assert.Empty(Journal())

        Registry.SetValue(Key, "Outlook Inbox", True)
        Registry.SetValue(Key, "Outlook Sent Mails", True)
        Main.ReadRegistryValues()
        Main.CreateMailItemJournalEntries()
        ' The second pass must add nothing: four entries means Hello, Quote, Draft and Re: Hello
        ' were each journaled once, and the 30-day-old mail not at all.
        Main.CreateMailItemJournalEntries()
        Dim sEntries As String() = Journal()
        Assert.Equal(4, sEntries.Length)
        ' Subjects take the form "[in] or [out], subject, (sender name [uje])"; the apostrophe in
        ' Bob's address must still find his contact.
        Assert.Contains("Link: Bob O'Brien", sEntries.Single(Function(s) s.Contains("Subject: [in] Quote (Bob [uje])")))
        Assert.DoesNotContain("Link:", sEntries.Single(Function(s) s.Contains("Subject: [in] Draft (Carol [uje])")))
        Dim sIn As String = sEntries.Single(Function(s) s.Contains("Subject: [in] Hello (Alice [uje])"))
        ' Start and End both take the mail's sent time, and the category is copied. The attachment
        ' line is the stub's record of the mail by its subject, and the link names the contact
        ' whose Email1Address matched the sender.
        For Each sLine As String In {"Type: E-mail Message", "Start: " & sReceived, "End: " & sReceived, "Categories: Work", "Attachment: Hello", "Link: Alice Example"}
            Assert.Contains(sLine, sIn)
        Next
        Assert.DoesNotContain("Link:", sEntries.Single(Function(s) s.Contains("Subject: [out] Re: Hello (Me [uje])")))
    End Sub

    <Fact>
    Public Sub InfoLinkStartsItsAddress()
        Dim oLink As LinkLabel = Global.PelriNex.My.MyProject.Forms.dlgConfig.LinkLabel1
        Dim oError As Exception = Assert.Throws(Of TargetInvocationException)(
            Sub() GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oLink, {New LinkLabelLinkClickedEventArgs(oLink.Links(0))}))
        ' There is no browser here, so Process.Start on the address fails.
        Assert.IsType(Of ComponentModel.Win32Exception)(oError.InnerException)
        ' The stack trace shows that the failure came from starting the address, not from the link
        ' handling before it.
        Assert.Contains("Process.Start", oError.InnerException.StackTrace)
    End Sub

End Class
