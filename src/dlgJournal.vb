' Runs as a tray form that, on each timer tick, compares the files now open with the list kept in
' files.bin and writes an Outlook journal entry for each newly opened one, and on request journals
' recent inbox and sent mails. ReadRegistryValues loads the per-user settings into the m_ fields
' and the timer. It runs at load and again after the configuration dialog returns OK. StartLog,
' written at each settings read, and EndLog, written when the form closes, let the next load
' detect a run that ended without closing the form.
Option Compare Text
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports System.IO
Imports Microsoft.Office.Interop
Imports Microsoft.Win32

Public Class dlgJournal

  ''' <summary>
  ''' Used as the title of the message shown when Outlook cannot be reached.
  ''' </summary>
  Const c_Text As String = "PrinoLio"
  ''' <summary>
  ''' Built as quoted, comma-separated extensions, e.g. Word and Project only give
  ''' '.doc','.docx','.docm','.mpp'.
  ''' </summary>
  Public m_Extensions As String = ""
  ''' <summary>
  ''' Milliseconds. Each settings read replaces it with the registry minutes times 60000.
  ''' </summary>
  Private m_Interval As Integer = 30000
  Private m_Inbox As Boolean = True
  Private m_Sent As Boolean = True
  ''' <summary>
  ''' How many days before now the mail SentOn filter reaches.
  ''' </summary>
  Private m_DaysBack As Integer = 14
  ''' <summary>
  ''' Stays Nothing until the first ReadRegistryValues, which is how that method tells the load call
  ''' from later ones.
  ''' </summary>
  Private m_LastStart As Date
  Private m_LastEnd As Date

  Public oOutlookApp As Microsoft.Office.Interop.Outlook.Application = Nothing

  Private m_Session As New clsSession

  Public Declare Function ShowWindow Lib "user32" (ByVal hwnd As IntPtr, ByVal nCmdShow As nCmdShow) As Boolean
  Public Declare Function GetWindowThreadProcessId Lib "user32" (ByVal hWnd As Integer, ByRef lpdwProcessId As IntPtr) As IntPtr
  Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Long

  ''' <summary>
  ''' Show modes passed to ShowWindow. Several names share one value: 1, 3 and 10 each appear twice.
  ''' </summary>
  Public Enum nCmdShow As Integer
    SW_HIDE = 0
    SW_NORMAL = 1
    SW_SHOWNORMAL = 1
    SW_SHOWMINIMIZED = 2
    SW_MAXIMIZE = 3
    SW_SHOWMAXIMIZED = 3
    SW_SHOWNOACTIVATE = 4
    SW_SHOW = 5
    SW_MINIMIZE = 6
    SW_SHOWMINNOACTIVE = 7
    SW_SHOWNA = 8
    SW_RESTORE = 9
    SW_MAX = 10
    SW_SHOWDEFAULT = 10
  End Enum

  ''' <summary>
  ''' Shows only the idle tray icon, reads the settings, then runs one pass at once instead of
  ''' waiting a full timer interval.
  ''' </summary>
  Private Sub Form_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    btnTest.Visible = False
    notifyIconIdle.Visible = True
    NotifyIconWorking.Visible = False

    ReadRegistryValues()
    timerTrigger_Tick(Nothing, Nothing)

  End Sub

  Public Sub ReadRegistryValues()

    m_Extensions = String.Empty
    ' GetValue gives the default for a missing value only where the key exists, so the key is made
    ' first. A missing value falls back to True, so each Office type is tracked unless switched off.
    Registry.CurrentUser.CreateSubKey("Software\PelriNex\PrinoLio").Close()
    If Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Microsoft Word", CStr(True)) = True Then
      ' Every group ends with a comma so the next can follow; the last one is trimmed after all
      ' groups are added.
      m_Extensions &= "'.doc','.docx','.docm',"
    End If
    If Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Microsoft Access", CStr(True)) = True Then
      m_Extensions &= "'.mdb', '.mde', '.accdb', '.accdw', '.accde', '.accdr',"
    End If
    If Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Microsoft Excel", CStr(True)) = True Then
      m_Extensions &= "'.xls','.xlsx','.xlsm',"
    End If
    If Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Microsoft PowerPoint", CStr(True)) = True Then
      m_Extensions &= "'.ppt','.pptx','.pptm',"
    End If
    If Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Microsoft Visio", CStr(True)) = True Then
      m_Extensions &= " '.vsd', '.vsdx', '.vsdm',"
    End If
    If Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Microsoft Project", CStr(True)) = True Then
      m_Extensions &= "'.mpp',"
    End If

    ' Custom extensions are stored without dots, e.g. "txt, pdf" adds '.txt','.pdf',. Blank pieces
    ' from an empty value or doubled commas are skipped.
    Dim exts As String() = Split(CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Custom Files", "")), ",")
    If exts.GetLength(0) > 0 Then
      Dim sExt As String
      For Each sExt In exts
        If Trim(sExt) <> String.Empty Then
          m_Extensions &= "'." & Trim(sExt) & "',"
        End If
      Next
    End If
    ' With no type selected and no custom extension, the list ends up empty.
    m_Extensions = m_Extensions.TrimEnd(","c)

    ' Minutes to milliseconds: the default 5 gives 5 * 60 * 1000 = 300000. A value CInt cannot
    ' convert throws, and a Windows Forms timer rejects an interval below 1, so 0 minutes fails
    ' here.
    m_Interval = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Interval", "5")) * 60 * 1000
    timerTrigger.Interval = m_Interval
    ' Unlike the Office types, both mail folders default to off.
    m_Inbox = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Outlook Inbox", CStr(False)))
    m_Sent = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Outlook Sent Mails", CStr(False)))
    m_DaysBack = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Outlook days back", "14"))

    ' Since last start; only the first call, at load, reads the previous run's values.
    Dim bFirst As Boolean = (m_LastStart = Nothing)
    ' On the very first run both values fall back to Now. StartLog's Now is taken before EndLog's,
    ' so StartLog is not later and nothing is deleted.
    m_LastStart = CDate(Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "StartLog", Now))
    ' Last time abnormal termination
    m_LastEnd = CDate(Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "EndLog", Now))

    Dim sFile As String = Nothing
    ' StartLog later than EndLog at load means the previous run never recorded a normal end, so
    ' every top-level file in this application's per-user data folder is deleted. After Ok in the
    ' configuration, StartLog is this run's own, and the check is skipped.
    If bFirst And m_LastStart > m_LastEnd Then
      Dim AppDataPath As String = Microsoft.VisualBasic.FileIO.SpecialDirectories.CurrentUserApplicationData
      For Each sFile In Directory.GetFiles(AppDataPath, "*.*", SearchOption.TopDirectoryOnly)
        File.Delete(sFile)
      Next

    End If
    ' Records this run's start. The close handlers later write EndLog, so a run that never closes
    ' the form leaves StartLog later than EndLog for the next load.
    Registry.SetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "StartLog", Now)

  End Sub

  Private Sub btnDB_Click(sender As System.Object, e As System.EventArgs)

    Dim oFileList As New clsFileList("files2.bin")
    oFileList.GetOpenFiles()
    oFileList.FlagSave = True

    oFileList = Nothing
    GC.Collect()

  End Sub

  Private Sub btnCheckFiles_Click(sender As System.Object, e As System.EventArgs)

    Dim oFileList As New clsFileList()
    Dim oFileListCheck As New clsFileList("files2.bin")
    Dim aLastChanges As Collection
    ' Compares the open files with the files2.bin list, restricted to the Office filter, and lists
    ' each change as status, tab, name.
    aLastChanges = oFileList.CompareAndUpdateList(oFileListCheck, clsFileList.Filter.Office)

    Dim oFile As clsFile
    For Each oFile In aLastChanges
      lbFiles.Items.Add(CType(oFile.Status, String) & vbTab & oFile.Name)
    Next

  End Sub

  Private Sub btnProc_Click(sender As System.Object, e As System.EventArgs)

    Dim oProc As Process = System.Diagnostics.Process.GetProcessesByName("WINWORD")(0)
    Dim oMain As ProcessModule

    If Not oProc Is Nothing Then oMain = oProc.MainModule

  End Sub

  ''' <summary>
  ''' Each tick runs one full pass through ReadFiles.
  ''' </summary>
  Private Sub timerTrigger_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerTrigger.Tick

    Try
    Catch ex As Exception

    End Try

    ReadFiles()

  End Sub

  Private Sub ReadFiles()

    Dim olApp As Microsoft.Office.Interop.Outlook.Application
    Try

      ' The default-constructed list is filled from the files open now. The second is tied to
      ' files.bin and serves as the previous state for the comparison.
      Dim oFileList As New clsFileList
      Dim oFileListCheck As New clsFileList("files.bin")
      Dim aLastChanges As Collection

      ' The timer is off for the whole pass so ticks cannot overlap it. It is turned back on at the
      ' end, after an exception once its message is closed.
      timerTrigger.Enabled = False
      notifyIconIdle.Visible = False
      NotifyIconWorking.Visible = True

      oFileList.GetOpenFiles()

      olApp = GetOutlookObject()
      If olApp Is Nothing Then
        ' End stops the process at once, without running the Finally block or the close handlers.
        ' EndLog is then not written, so the next load treats the run as ended abnormally.
        MsgBox("Cannot create Outlook.Application object. Service will be closed.", MsgBoxStyle.Critical, c_Text)
        End
      End If

      aLastChanges = oFileList.CompareAndUpdateList(oFileListCheck, clsFileList.Filter.All)

      ' Only entries whose status has the Opened bit create journal entries; closed files are
      ' just listed.
      For Each oFile As clsFile In aLastChanges
        ' Each line is the numeric status, the text Opened or Closed taken from the Opened bit,
        ' and the file name, separated by tabs.
        lbFiles.Items.Add(CType(oFile.Status, String) & vbTab & IIf(oFile.Status And clsFile.FileStatus.Opened, "Opened", "Closed") & vbTab & oFile.Name)
        If oFile.Status And clsFile.FileStatus.Opened Then
          oFile.CreateJournalEntry(olApp)
        End If
      Next

      oFileList.FlagSave = True
      oFileListCheck = Nothing
      oFileList = Nothing
      GC.Collect()

    Catch ex As Exception
      timerTrigger.Enabled = False
      MsgBox(ex.Message, , "PelriNex Message")
    Finally
      timerTrigger.Enabled = True
      NotifyIconWorking.Visible = False
      notifyIconIdle.Visible = True
      olApp = Nothing
    End Try

  End Sub


  ''' <summary>
  ''' Attaches to an Outlook instance that is already running. If GetActiveObject throws, a new
  ''' instance is started on the local machine, and a failure there reaches the caller.
  ''' </summary>
  Private Function GetOutlookObject() As Microsoft.Office.Interop.Outlook.Application
    Try
      Return System.Runtime.InteropServices.Marshal.GetActiveObject("Outlook.Application")
    Catch ex As Exception
      Return CreateObject("Outlook.Application", "localhost")
    End Try
  End Function

  ''' <summary>
  ''' Clicking the idle tray icon brings the hidden form back in its normal size and gives it focus.
  ''' </summary>
  Private Sub notifyIconIdle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles notifyIconIdle.Click

    Me.Visible = True
    Me.WindowState = FormWindowState.Normal
    Me.Activate()

  End Sub

  ''' <summary>
  ''' The form hides as soon as it loses focus, so it behaves as a pop-up from the tray icon.
  ''' </summary>
  Private Sub dlgJournal_Deactivate(sender As Object, e As System.EventArgs) Handles Me.Deactivate
    Me.Visible = False
  End Sub

  Private Sub btnHide_Click(sender As System.Object, e As System.EventArgs) Handles btnHide.Click
    Me.Visible = False
  End Sub

  Private Sub dlgJournal_Closing(sender As Object, e As System.EventArgs) Handles Me.Closing
    Try
      ' Registry errors are swallowed so that writing EndLog can never stop the form from closing.
      Registry.SetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "EndLog", Now)
    Catch ex As Exception

    End Try
  End Sub

  Private Sub dlgJournal_FormClosed(sender As Object, e As System.EventArgs) Handles Me.FormClosed
    Try
      ' EndLog is written again here, then the session information is saved as the last step.
      Registry.SetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "EndLog", Now)
    Catch ex As Exception

    End Try
    m_Session.SaveInfo()
  End Sub

  Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
    Try
      ' Both tray icons are disposed before closing so neither is left in the notification area.
      NotifyIconWorking.Dispose()
      notifyIconIdle.Dispose()
      Me.Close()
    Catch ex As Exception

    End Try

  End Sub

  Private Sub CreateShortCut(sFile As String)

    ' Uses WScript.Shell to make a desktop shortcut named after sFile with fixed target, arguments
    ' and working folder.
    Dim WshShell As Object = CreateObject("WScript.Shell", "")
    Dim Desktop As Object = WshShell.SpecialFolders("Desktop")
    Dim Link As Object = WshShell.CreateShortcut(Desktop & "\" & sFile & ".lnk")
    Link.Arguments = "c:\windows\tips.txt"
    Link.Description = "Shortcut to Notepad.exe"
    Link.TargetPath = "c:\windows\notepad.exe"
    Link.WindowStyle = 1
    Link.WorkingDirectory = "c:\windows"
    Link.Save()

  End Sub

  Private Sub btnConfig_Click(sender As System.Object, e As System.EventArgs) Handles btnConfig.Click

    ' Settings are reloaded only on OK. The reload rebuilds the extension list and timer interval.
    ' It skips the abnormal-end check because m_LastStart is already set.
    If dlgConfig.ShowDialog = Windows.Forms.DialogResult.OK Then
      ReadRegistryValues()
    End If

  End Sub

  ' Journaling & E-Mail backsorting
  Private Sub btnGetMails_Click(sender As System.Object, e As System.EventArgs) Handles btnGetMails.Click
    Try
      CreateMailItemJournalEntries()
    Catch ex As Exception
      MsgBox(ex.Message, , "PelriNex Message")
    End Try
  End Sub


  Public Sub CreateMailItemJournalEntries()

    ' With both folders switched off, Outlook is not even contacted.
    If m_Inbox = False And m_Sent = False Then Exit Sub

    'Create an instance of the Outlook application.
    Dim oMyOutlook As Outlook.Application = GetOutlookObject()
    Dim oMyItems As Object

    Dim oFolder As Outlook.Folder
    oFolder = oMyOutlook.Session.GetDefaultFolder( _
              Outlook.OlDefaultFolders.olFolderJournal)

    Dim sRestrict As String
    ' Keeps mails sent after now minus m_DaysBack days, written in the current culture's short
    ' date and time. E.g. at noon with 14 days, only mails sent after noon 14 days earlier pass.
    sRestrict = "[SentOn] > " & Chr(34) & Format(Now.AddDays(-m_DaysBack), "g") & Chr(34)

    If m_Inbox = True Then

      Dim oFolderI As Outlook.Folder
      oFolderI = oMyOutlook.Session.GetDefaultFolder( _
                  Outlook.OlDefaultFolders.olFolderInbox)
      Dim oRestrictedItemsI As Outlook.Items
      oRestrictedItemsI = oFolderI.Items.Restrict(sRestrict)

      ' Items that are not MailItem, such as reports or meeting requests, are skipped. The [in] or
      ' [out] prefix goes into the journal subject.
      For Each oMyItems In oRestrictedItemsI

        If TypeOf oMyItems Is Outlook.MailItem Then
          createMailJournalEntry(oMyOutlook, oMyItems, "[in]")
        End If

      Next

    End If

    If m_Sent = True Then

      Dim oFolderO As Outlook.Folder
      oFolderO = oMyOutlook.Session.GetDefaultFolder( _
                  Outlook.OlDefaultFolders.olFolderSentMail)
      Dim oRestrictedItemsO As Outlook.Items
      oRestrictedItemsO = oFolderO.Items.Restrict(sRestrict)

      For Each oMyItems In oRestrictedItemsO

        If TypeOf oMyItems Is Outlook.MailItem Then
          createMailJournalEntry(oMyOutlook, oMyItems, "[out]")
        End If

      Next

    End If


  End Sub
  '
  ' Create Outlook jounal item per e-mail
  '
  Public Sub createMailJournalEntry(myOlApp As Microsoft.Office.Interop.Outlook.Application, thisMessage As Microsoft.Office.Interop.Outlook.MailItem, sPrefix As String)
    ' get the folder containing journal items
    Dim oJournals As Microsoft.Office.Interop.Outlook.Items
    oJournals = myOlApp.Session.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderJournal).Items

    Dim oTempContacts As Microsoft.Office.Interop.Outlook.Items
    Dim oNewContact As Microsoft.Office.Interop.Outlook.ContactItem
    oTempContacts = myOlApp.Session.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderContacts).Items

    ' Find returns Nothing when no contact has this address, and then no link is added; nor is one
    ' for a mail without a sender. An apostrophe in the address is doubled inside the quotes.
    If Not thisMessage.Sender Is Nothing Then oNewContact = CType(oTempContacts.Find("[Email1Address] = '" & Replace(thisMessage.Sender.Address, "'", "''") & "'"), Microsoft.Office.Interop.Outlook.ContactItem)

    Dim sRestrict As String
    ' Duplicate check at minute precision. A mail sent at 09:15:40 matches entries starting at
    ' 09:15 or 09:16. Any of those whose subject contains the mail subject ends the method. An
    ' empty mail subject matches every such entry, since all journal subjects carry a prefix.
    sRestrict = "[Start] = " & Chr(34) & Format(thisMessage.SentOn, "g") & Chr(34) & _
            " OR [Start] = " & Chr(34) & Format(thisMessage.SentOn.AddMinutes(1), "g") & Chr(34)
    Dim oRestrictedItems As Outlook.Items

    Dim oJournalItem As Microsoft.Office.Interop.Outlook.JournalItem

    oRestrictedItems = oJournals.Restrict(sRestrict)
    For Each oJournalItem In oRestrictedItems
      If InStr(oJournalItem.Subject, thisMessage.Subject) > 0 Then Exit Sub
    Next


    Dim oNewItem As Microsoft.Office.Interop.Outlook.JournalItem
    ' Adds an item of the journal folder's default type, which is then cast to JournalItem.
    oNewItem = CType(oJournals.Add(Type.Missing), Microsoft.Office.Interop.Outlook.JournalItem)

    With oNewItem
      ' set the start and end time to the time the message was sent
      .Start = thisMessage.SentOn
      .End = thisMessage.SentOn
      ' set the message subject to the entry subject
      .Subject = sPrefix & " " & thisMessage.Subject & " (" & thisMessage.SenderName & " [uje])"
      .Type = "E-mail Message"
      .Categories = thisMessage.Categories
      ' save the entry
      .Save()
      ' end the With block
    End With

    ' The item is saved once before the mail is embedded as an OLE attachment. The contact link is
    ' added next, and a second Save stores both.
    oNewItem.Attachments.Add(thisMessage, Microsoft.Office.Interop.Outlook.OlAttachmentType.olOLE, Type.Missing, Type.Missing)

    If Not oNewContact Is Nothing Then oNewItem.Links.Add(oNewContact)

    oNewItem.Save()

  End Sub
End Class
