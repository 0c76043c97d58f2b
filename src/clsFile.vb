' Records one file opened by a process and can later log it as an Outlook journal entry. The
' constructor stores the ids, application, user and path, and derives the name, extension and open
' time from the path. CreateJournalEntry reads those fields and saves a journal item that spans
' from the open time to the call. Text comparison mode makes the extension Select Case ignore
' case.
Option Compare Text

Imports System.IO
Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.VisualBasic.FileIO.FileSystem

<System.Serializable()> _
Public Class clsFile

    Private m_Fullpath As String = ""
    Private m_File As String = ""
    Private m_App As String = ""
    Private m_User As String = ""
    Private m_Extension As String = ""

    Private m_ProcId As Long = 0
    Private m_FileId As Long = 0

    ''' <summary>
    ''' Keeps this default only when Init fails before it reaches its own timestamp assignment.
    ''' </summary>
    Private m_Start As Date = CDate("01.01.2000")
    Private m_End As Date = Now()

    Private m_Status As FileStatus = FileStatus.Unknown

    ''' <summary>
    ''' The nonzero values are distinct powers of two, but nothing shown combines them.
    ''' </summary>
    Public Enum FileStatus
        Unknown = 0
        Opened = 2
        Closed = 4
        Deleted = 8
        Changed = 16
        Created = 32
    End Enum

    Public Property Status() As FileStatus
        Get
            Return Me.m_Status
        End Get
        Set(ByVal Value As FileStatus)
            Me.m_Status = Value
        End Set
    End Property

    Public Property OpenTime() As Date
        Get
            Return Me.m_Start
        End Get
        Set(ByVal Value As Date)
            Me.m_Start = Value
        End Set
    End Property

    Public ReadOnly Property ProcId() As Long
        Get
            Return Me.m_ProcId
        End Get
    End Property

    Public ReadOnly Property FileId() As Long
        Get
            Return Me.m_FileId
        End Get
    End Property

    Public ReadOnly Property Fullpath() As String
        Get
            Return Me.m_Fullpath
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return Me.m_File
        End Get
    End Property

    Public ReadOnly Property Extension() As String
        Get
            Return Me.m_Extension
        End Get
    End Property

    Public ReadOnly Property User() As String
        Get
            Return Me.m_User
        End Get
    End Property

    Private Sub Init(ByVal nFile As Long, ByVal nProc As Long, ByVal szFile As String, ByVal szApp As String, ByVal szUser As String)

        Me.m_Fullpath = szFile
        Me.m_App = szApp
        Me.m_User = szUser
        Me.m_ProcId = nProc
        Me.m_FileId = nFile

        ' If FileInfo rejects the path, the exception is swallowed, leaving Name and Extension
        ' empty and OpenTime at its default.
        Try

            Dim oFile As System.IO.FileInfo
            oFile = New System.IO.FileInfo(Me.m_Fullpath)

            Me.m_Extension = oFile.Extension
            Me.m_File = oFile.Name
            Me.m_Start = Now()

        Catch ex As System.Exception

        End Try

    End Sub


    Public Sub New(ByVal nFile As Long, ByVal nProc As Long, ByVal szFile As String, ByVal szApp As String, ByVal szUser As String)
        Me.Init(nFile, nProc, szFile, szApp, szUser)
    End Sub

    Public Sub CreateJournalEntry(ByVal oOutlookApp As Microsoft.Office.Interop.Outlook.Application)

        Dim oItem As JournalItem

        'only create journal entries for real files
        ' - which are not temporary files only opened
        ' - which really exist
        Try

            ' InStr returns a position, so any nonzero result counts as True and skips the file,
            ' e.g. "~$report.docx" gives 1.
            If InStr(m_File, "~$", CompareMethod.Text) Then
                Exit Sub
            End If
            ' If either check throws, the Catch swallows it and the entry is still created.
            If Not (FileExists(m_Fullpath)) Then Exit Sub

        Catch ex As System.Exception

        End Try

        oItem = oOutlookApp.CreateItem(OlItemType.olJournalItem)

        With oItem
            .Subject = m_File
            .Body = """file://" & m_Fullpath & """"
            .Importance = OlImportance.olImportanceHigh
            .Sensitivity = OlSensitivity.olNormal
            .Start = m_Start
            ' The entry's duration runs from OpenTime up to the moment this method is called.
            .End = Now()
            .Companies = "PrinoLio Outlook"

            ' Because of Option Compare Text, ".DOCX" also matches the Word case, and any unlisted
            ' extension falls to the generic type.
            Select Case m_Extension
                Case ".doc", ".docx", ".docm"
                    .Type = "Microsoft Word"

                Case ".xls", ".xlsx", ".xlsm"
                    .Type = "Microsoft Excel"

                Case ".ppt", ".pptx", ".pptm"
                    .Type = "Microsoft Powerpoint"

                Case ".pdf"
                    .Type = "PDF Reader"

                Case ".mdb", ".mde", ".accdb", ".accdw", ".accde", ".accdr"
                    .Type = "Microsoft Office Access"

                Case ".mpp"
                    .Type = "Microsoft Project"

                Case ".vsd"
                    .Type = "Microsoft Visio"

                Case Else
                    .Type = "File Journal Entry"
            End Select

            ' The text property holding the full path is added only if the item lacks it, and it
            ' is not added to folder fields.
            If .UserProperties("LinkToOriginal") Is Nothing Then

                Dim oPropFile As UserProperty = Nothing
                oPropFile = .UserProperties.Add("LinkToOriginal", OlUserPropertyType.olText, False, False)
                oPropFile.Value = Me.m_Fullpath

            End If

            ' Saving writes the item so that it appears in the journal.
            .Save()

        End With

    End Sub

End Class
