''' <summary>
''' Tests run the main form and clsFileList against files that Hold keeps open, checking list box
''' lines of the form "status, tab, Opened or Closed, tab, name" and the journal entries saved
''' through the Outlook stub. A pass journals each newly opened file once, with status 2, if its
''' extension is tracked (in any letter case), but never a "~$" lock file or a missing file. A later
''' Tick lists closures as 4, or as 20 for a file that was written to. Drive-letter paths count as
''' Local and other paths as Server; a combined filter must match both parts. The registry supplies
''' the extensions and the interval in minutes, and files.bin is deleted only when EndLog is older
''' than StartLog.
''' </summary>
Public Class JournalTests
    Inherits TestBase

    <Fact>
    Public Sub PassAtStartJournalsEachTrackedFileThatIsHeldOpen()
        Hold("report.docx", "sheet.xlsx", "notes.txt", "~$report.docx")
        ShowMain()
        Assert.Contains("2" & vbTab & "Opened" & vbTab & "report.docx", Changes)
        Assert.Contains("2" & vbTab & "Opened" & vbTab & "sheet.xlsx", Changes)
        Assert.Contains("2" & vbTab & "Opened" & vbTab & "~$report.docx", Changes)
        Assert.DoesNotContain(Changes, Function(s) s.EndsWith("notes.txt"))
        Dim sReport As String = Path.Combine(Temp, "report.docx")
        Dim sEntries As String() = Journal()
        Assert.Equal(2, sEntries.Length)
        Dim sWord As String = sEntries.Single(Function(s) s.Contains("Subject: report.docx"))
        Assert.Contains("Body: ""file://" & sReport & """", sWord)
        Assert.Contains("Type: Microsoft Word", sWord)
        Assert.Contains("LinkToOriginal: " & sReport, sWord)
        Assert.Contains("Type: Microsoft Excel", sEntries.Single(Function(s) s.Contains("Subject: sheet.xlsx")))
    End Sub

    <Fact>
    Public Sub LaterPassesListClosedFilesAndJournalOnlyNewlyOpenedOnes()
        Hold("kept.docx")
        Dim oWritten As Process = Hold("written.xlsx")
        Dim oClosed As Process = Hold("closed.docx")
        ShowMain()
        File.AppendAllText(Path.Combine(Temp, "written.xlsx"), "more")
        Release(oWritten)
        Release(oClosed)
        Hold("new.docx")
        Main.lbFiles.Items.Clear()
        Tick()
        Assert.Equal({"2" & vbTab & "Opened" & vbTab & "new.docx", "20" & vbTab & "Closed" & vbTab & "written.xlsx", "4" & vbTab & "Closed" & vbTab & "closed.docx"}.OrderBy(Function(s) s), Changes.OrderBy(Function(s) s))
        Assert.Equal(4, Journal().Length)

        ' A normal close, then a restart: the saved list is kept.
        Hold("later.docx")
        Main.Close()
        ShowMain()
        Assert.Equal({"2" & vbTab & "Opened" & vbTab & "later.docx"}, Changes)
        Assert.Equal(5, Journal().Length)
    End Sub

    <Fact>
    Public Sub CustomFilesSettingTracksThoseExtensions()
        Registry.SetValue(Key, "Custom Files", "txt, log")
        Hold("a.txt", "b.log", "c.csv")
        ShowMain()
        Dim sEntries As String() = Journal()
        Assert.Equal(2, sEntries.Length)
        Assert.All(sEntries, Sub(s) Assert.Contains("Type: File Journal Entry", s))
    End Sub

    <Fact>
    Public Sub TimerRunsAtTheIntervalThatTheSettingNames()
        Registry.SetValue(Key, "Interval", "10")
        ShowMain()
        Assert.Equal(10 * 60 * 1000, Main.timerTrigger.Interval)
        Assert.True(Main.timerTrigger.Enabled)
    End Sub

    <Fact>
    Public Sub ScanReadsProcessAndDescriptorOfEachOpenFile()
        Dim oHolder As Process = Hold("ids.docx")
        Main.ReadRegistryValues()
        Dim oScan As New clsFileList
        oScan.GetOpenFiles()
        Dim oFile As clsFile = oScan.CompareAndUpdateList(New clsFileList("none.bin"), clsFileList.Filter.All).Cast(Of clsFile).Single(Function(f) f.Name = "ids.docx")
        Assert.Equal(oHolder.Id, oFile.ProcId)
        Assert.Equal(3, oFile.FileId)
        Assert.Equal(Path.Combine(Temp, "ids.docx"), oFile.Fullpath)
    End Sub

    <Fact>
    Public Sub FiltersSelectByDriveAndExtension()
        Main.ReadRegistryValues()
        Dim oKept As New clsFile(1, 10, "/srv/kept.docx", "app", "ann")
        SaveList("old.bin", oKept, New clsFile(2, 10, "C:\old\gone.docx", "app", "ann"), New clsFile(3, 10, "/srv/gone.txt", "app", "ann"))
        SaveList("new.bin", oKept, New clsFile(4, 11, "C:\docs\new.docx", "app", "bob"), New clsFile(5, 11, "/srv/new.txt", "app", "bob"))
        Dim Compare = Function(nFilter As clsFileList.Filter) New clsFileList("new.bin").CompareAndUpdateList(New clsFileList("old.bin"), nFilter).Cast(Of clsFile).Select(Function(f) f.Status & " " & f.Name).OrderBy(Function(s) s)
        Assert.Equal({"2 new.docx", "2 new.txt", "4 gone.docx", "4 gone.txt"}, Compare(clsFileList.Filter.All))
        Assert.Equal({"2 new.docx", "4 gone.docx"}, Compare(clsFileList.Filter.Local))
        Assert.Equal({"2 new.txt", "4 gone.txt"}, Compare(clsFileList.Filter.Server))
        Assert.Equal({"2 new.docx", "4 gone.docx"}, Compare(clsFileList.Filter.Office))
        Assert.Empty(Compare(clsFileList.Filter.Server Or clsFileList.Filter.Office))

        Dim Show = Function(nFilter As clsFileList.Filter)
                       Dim oBox As New ListBox
                       Call New clsFileList("new.bin").ShowListbox(oBox, nFilter)
                       Return oBox.Items.Cast(Of String).OrderBy(Function(s) s)
                   End Function
        Assert.Equal({"ann" & vbTab & "kept.docx", "bob" & vbTab & "new.docx", "bob" & vbTab & "new.txt"}, Show(clsFileList.Filter.All))
        Assert.Equal({"bob" & vbTab & "new.docx"}, Show(clsFileList.Filter.Local))
        Assert.Equal({"ann" & vbTab & "kept.docx", "bob" & vbTab & "new.txt"}, Show(clsFileList.Filter.Server))
        Assert.Equal({"ann" & vbTab & "kept.docx", "bob" & vbTab & "new.docx"}, Show(clsFileList.Filter.Office))
    End Sub

    <Fact>
    Public Sub ExtensionListFollowsTheSettings()
        Main.ReadRegistryValues()
        Assert.Equal("'.doc','.docx','.docm','.mdb', '.mde', '.accdb', '.accdw', '.accde', '.accdr','.xls','.xlsx','.xlsm','.ppt','.pptx','.pptm', '.vsd', '.vsdx', '.vsdm','.mpp'", Main.m_Extensions)
        For Each sType As String In {"Microsoft Word", "Microsoft Access", "Microsoft Excel", "Microsoft PowerPoint", "Microsoft Visio", "Microsoft Project"}
            Registry.SetValue(Key, sType, False)
        Next
        Main.ReadRegistryValues()
        Assert.Equal("", Main.m_Extensions)
        Registry.SetValue(Key, "Microsoft Excel", True)
        Registry.SetValue(Key, "Custom Files", " txt, ,log ,")
        Main.ReadRegistryValues()
        Assert.Equal("'.xls','.xlsx','.xlsm','.txt','.log'", Main.m_Extensions)
    End Sub

    <Fact>
    Public Sub StartClearsTheDataFolderOnlyAfterAnAbnormalEnd()
        Dim sData As String = FileIO.SpecialDirectories.CurrentUserApplicationData
        Dim sList As String = Path.Combine(sData, "files.bin")
        Dim sInner As String = Path.Combine(Directory.CreateDirectory(Path.Combine(sData, "inner")).FullName, "keep.bin")
        File.WriteAllText(sList, "")
        File.WriteAllText(sInner, "")
        Registry.SetValue(Key, "StartLog", Now.AddHours(-1))
        Registry.SetValue(Key, "EndLog", Now)
        Main.ReadRegistryValues()
        Assert.True(File.Exists(sList))
        ' A restart after an abnormal end.
        Global.PelriNex.My.MyProject.Forms.dlgJournal = Nothing
        Registry.SetValue(Key, "EndLog", Now.AddHours(-2))
        Main.ReadRegistryValues()
        Assert.False(File.Exists(sList))
        Assert.True(File.Exists(sInner))
    End Sub

    <Fact>
    Public Sub JournalEntryIsSkippedForLockAndMissingFilesAndTypedByExtension()
        Dim oOutlook As New Microsoft.Office.Interop.Outlook.Application
        For Each sName As String In {"~$lock.docx", "UPPER.DOCX", "paper.pdf"}
            File.WriteAllText(Path.Combine(Temp, sName), "")
            Call New clsFile(3, 1, Path.Combine(Temp, sName), "app", "ann").CreateJournalEntry(oOutlook)
        Next
        Call New clsFile(3, 1, Path.Combine(Temp, "missing.docx"), "app", "ann").CreateJournalEntry(oOutlook)
        Dim sEntries As String() = Journal()
        Assert.Equal(2, sEntries.Length)
        Assert.Contains("Type: Microsoft Word", sEntries.Single(Function(s) s.Contains("Subject: UPPER.DOCX")))
        Assert.Contains("Type: PDF Reader", sEntries.Single(Function(s) s.Contains("Subject: paper.pdf")))
    End Sub

End Class
