' Stand-in for Microsoft Outlook's object model: Outlook is a host program that can't be had here,
' and no package registry serves its interop assembly. It holds only the types and members that
' PelriNex calls. Each default folder is a folder on disk under the folder that OUTLOOK_STORE names
' (else "Outlook" in the user's local application data): Inbox, SentMail, Journal and Contacts.
' Each item is a text file there, in lines "Name: Value".
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olJournalItem = 4
    End Enum

    Public Enum OlDefaultFolders
        olFolderSentMail = 5
        olFolderInbox = 6
        olFolderContacts = 10
        olFolderJournal = 11
    End Enum

    Public Enum OlImportance
        olImportanceHigh = 2
    End Enum

    Public Enum OlSensitivity
        olNormal = 0
    End Enum

    Public Enum OlUserPropertyType
        olText = 1
    End Enum

    Public Enum OlAttachmentType
        olOLE = 6
    End Enum

    <ProgId("Outlook.Application")>
    Public Class Application

        Public ReadOnly Property Session As New [NameSpace]

        ''' <summary>A new item goes to the default folder of its type.</summary>
        Public Function CreateItem(ItemType As OlItemType) As Object
            ' ItemType is ignored here: every new item is a journal item added to the Journal
            ' folder, whereas Outlook creates an item of the type asked for.
            Return Session.GetDefaultFolder(OlDefaultFolders.olFolderJournal).Items.Add()
        End Function

    End Class

    Public Class [NameSpace]

        Public Function GetDefaultFolder(FolderType As OlDefaultFolders) As Folder
            Return New Folder(FolderType)
        End Function

    End Class

    Public Class Folder

        Private ReadOnly m_Type As OlDefaultFolders
        Private ReadOnly m_Path As String

        Friend Sub New(FolderType As OlDefaultFolders)
            m_Type = FolderType
            Dim sStore As String = Environment.GetEnvironmentVariable("OUTLOOK_STORE")
            If String.IsNullOrEmpty(sStore) Then
                sStore = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Outlook")
            End If
            m_Path = Directory.CreateDirectory(Path.Combine(sStore, FolderType.ToString().Substring("olFolder".Length))).FullName
        End Sub

        Public ReadOnly Property Items As Items
            Get
                Dim oItems As New List(Of OutlookItem)
                For Each sFile As String In Directory.GetFiles(m_Path, "*.txt")
                    oItems.Add(NewItem(sFile))
                Next
                Return New Items(Me, oItems)
            End Get
        End Property

        ''' <summary>The item that the file holds, or a new one with a file name of its own.</summary>
        Friend Function NewItem(sFile As String) As OutlookItem
            If sFile Is Nothing Then sFile = Path.Combine(m_Path, Guid.NewGuid().ToString("N") & ".txt")
            Select Case m_Type
                Case OlDefaultFolders.olFolderJournal
                    Return New JournalItem(sFile)
                Case OlDefaultFolders.olFolderContacts
                    Return New ContactItem(sFile)
                Case Else
                    Return New MailItem(sFile)
            End Select
        End Function

    End Class

    Public Class Items
        Implements IEnumerable

        Private ReadOnly m_Folder As Folder
        Private ReadOnly m_Items As List(Of OutlookItem)

        Friend Sub New(oFolder As Folder, oItems As List(Of OutlookItem))
            m_Folder = oFolder
            m_Items = oItems
        End Sub

        Public Function Restrict(Filter As String) As Items
            Dim oConditions As List(Of Match) = Parse(Filter)
            Return New Items(m_Folder, m_Items.FindAll(Function(oItem) Matches(oItem, oConditions)))
        End Function

        Public Function Find(Filter As String) As Object
            Dim oConditions As List(Of Match) = Parse(Filter)
            Return m_Items.Find(Function(oItem) Matches(oItem, oConditions))
        End Function

        Public Function Add(Optional Type As Object = Nothing) As Object
            ' Type is ignored: the kind of item follows the folder, whereas Outlook creates an
            ' item of the class that Type names.
            Return m_Folder.NewItem(Nothing)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Items.GetEnumerator()
        End Function

        ' A filter is conditions "[Name] = value" or "[Name] > value", the value in double or
        ' single quotes (an apostrophe in them doubled), joined by OR.
        Private Shared Function Parse(Filter As String) As List(Of Match)
            Dim oConditions As New List(Of Match)
            For Each sCondition As String In Regex.Split(Filter, "\s+OR\s+", RegexOptions.IgnoreCase)
                Dim oMatch As Match = Regex.Match(sCondition, "^\s*\[(\w+)\]\s*([=>])\s*(?:""([^""]*)""|'((?:[^']|'')*)')\s*$")
                ' Any other syntax, such as AND, NOT or the < and <> operators that Outlook's
                ' filters accept, throws ArgumentException in this stub.
                If Not oMatch.Success Then Throw New ArgumentException("Cannot parse the condition: " & sCondition)
                oConditions.Add(oMatch)
            Next
            Return oConditions
        End Function

        ' Dates compare to the minute, other values as text that ignores letter case.
        Private Shared Function Matches(oItem As OutlookItem, oConditions As List(Of Match)) As Boolean
            For Each oMatch As Match In oConditions
                Dim sField As String = oItem.Field(oMatch.Groups(1).Value)
                Dim sValue As String = oMatch.Groups(3).Value & oMatch.Groups(4).Value.Replace("''", "'")
                If sField Is Nothing Then Continue For
                Dim dField, dValue As Date
                Dim nCompare As Integer
                If Date.TryParse(sField, dField) AndAlso Date.TryParse(sValue, dValue) Then
                    nCompare = ToMinute(dField).CompareTo(ToMinute(dValue))
                Else
                    nCompare = String.Compare(sField, sValue, StringComparison.OrdinalIgnoreCase)
                End If
                If If(oMatch.Groups(2).Value = "=", nCompare = 0, nCompare > 0) Then Return True
            Next
            Return False
        End Function

        Private Shared Function ToMinute(dValue As Date) As Date
            Return New Date(dValue.Ticks - dValue.Ticks Mod TimeSpan.TicksPerMinute)
        End Function

    End Class

    ''' <summary>What all items share: the "Name: Value" lines of their file.</summary>
    Public MustInherit Class OutlookItem

        Private ReadOnly m_File As String
        Private ReadOnly m_Fields As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        ' What was attached and what was linked: lines "Attachment: ..." and "Link: ...".
        Friend ReadOnly Lines As New List(Of String)

        Friend Sub New(sFile As String)
            m_File = sFile
            If Not File.Exists(sFile) Then Return
            For Each sLine As String In File.ReadAllLines(sFile)
                Dim n As Integer = sLine.IndexOf(":"c)
                If n <= 0 Then Continue For
                Dim sName As String = sLine.Substring(0, n).Trim()
                If sName = "Attachment" OrElse sName = "Link" Then
                    Lines.Add(sLine)
                Else
                    m_Fields(sName) = sLine.Substring(n + 1).Trim()
                End If
            Next
        End Sub

        Friend Property Field(sName As String) As String
            Get
                Dim sValue As String = Nothing
                m_Fields.TryGetValue(sName, sValue)
                Return sValue
            End Get
            Set(value As String)
                m_Fields(sName) = value
            End Set
        End Property

        Friend Property DateField(sName As String) As Date
            Get
                Return Date.Parse(Field(sName), CultureInfo.InvariantCulture)
            End Get
            Set(value As Date)
                Field(sName) = value.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            End Set
        End Property

        ''' <summary>Writes the item's file, the same file at each save.</summary>
        Public Sub Save()
            Dim sLines As New List(Of String)
            For Each oField As KeyValuePair(Of String, String) In m_Fields
                sLines.Add(oField.Key & ": " & oField.Value)
            Next
            sLines.AddRange(Lines)
            File.WriteAllLines(m_File, sLines)
        End Sub

    End Class

    Public Class JournalItem
        Inherits OutlookItem

        Friend Sub New(sFile As String)
            MyBase.New(sFile)
            UserProperties = New UserProperties(Me)
            Attachments = New Attachments(Me)
            Links = New Links(Me)
        End Sub

        Public ReadOnly Property UserProperties As UserProperties
        Public ReadOnly Property Attachments As Attachments
        Public ReadOnly Property Links As Links

        Public Property Subject As String
            Get
                Return Field("Subject")
            End Get
            Set(value As String)
                Field("Subject") = value
            End Set
        End Property

        Public Property Body As String
            Get
                Return Field("Body")
            End Get
            Set(value As String)
                Field("Body") = value
            End Set
        End Property

        Public Property Type As String
            Get
                Return Field("Type")
            End Get
            Set(value As String)
                Field("Type") = value
            End Set
        End Property

        Public Property Companies As String
            Get
                Return Field("Companies")
            End Get
            Set(value As String)
                Field("Companies") = value
            End Set
        End Property

        Public Property Categories As String
            Get
                Return Field("Categories")
            End Get
            Set(value As String)
                Field("Categories") = value
            End Set
        End Property

        Public Property Importance As OlImportance
            Get
                ' An item whose file has no Importance line throws here, whereas a new Outlook
                ' item reports olImportanceNormal.
                Return CType([Enum].Parse(GetType(OlImportance), Field("Importance")), OlImportance)
            End Get
            Set(value As OlImportance)
                Field("Importance") = value.ToString()
            End Set
        End Property

        Public Property Sensitivity As OlSensitivity
            Get
                ' Likewise, this throws without a Sensitivity line, where a new Outlook item
                ' reports olNormal.
                Return CType([Enum].Parse(GetType(OlSensitivity), Field("Sensitivity")), OlSensitivity)
            End Get
            Set(value As OlSensitivity)
                Field("Sensitivity") = value.ToString()
            End Set
        End Property

        Public Property Start As Date
            Get
                Return DateField("Start")
            End Get
            Set(value As Date)
                DateField("Start") = value
            End Set
        End Property

        Public Property [End] As Date
            Get
                Return DateField("End")
            End Get
            Set(value As Date)
                DateField("End") = value
            End Set
        End Property

    End Class

    Public Class MailItem
        Inherits OutlookItem

        Friend Sub New(sFile As String)
            MyBase.New(sFile)
        End Sub

        Public ReadOnly Property Subject As String
            Get
                Return Field("Subject")
            End Get
        End Property

        Public ReadOnly Property SenderName As String
            Get
                Return Field("SenderName")
            End Get
        End Property

        Public ReadOnly Property Sender As AddressEntry
            Get
                ' A mail with no SenderAddress line has no sender.
                Return If(Field("SenderAddress") Is Nothing, Nothing, New AddressEntry(Field("SenderAddress")))
            End Get
        End Property

        Public ReadOnly Property SentOn As Date
            Get
                Return DateField("SentOn")
            End Get
        End Property

        Public ReadOnly Property Categories As String
            Get
                Return Field("Categories")
            End Get
        End Property

    End Class

    Public Class AddressEntry

        Friend Sub New(sAddress As String)
            Address = sAddress
        End Sub

        Public ReadOnly Property Address As String

    End Class

    Public Class ContactItem
        Inherits OutlookItem

        Friend Sub New(sFile As String)
            MyBase.New(sFile)
        End Sub

        Public ReadOnly Property FullName As String
            Get
                Return Field("FullName")
            End Get
        End Property

        Public ReadOnly Property Email1Address As String
            Get
                Return Field("Email1Address")
            End Get
        End Property

    End Class

    Public Class UserProperties

        Private ReadOnly m_Item As OutlookItem

        Friend Sub New(oItem As OutlookItem)
            m_Item = oItem
        End Sub

        ''' <summary>The property of that name, or Nothing when the item has none.</summary>
        Default Public ReadOnly Property Item(Name As String) As UserProperty
            Get
                If m_Item.Field(Name) Is Nothing Then Return Nothing
                Return New UserProperty(m_Item, Name)
            End Get
        End Property

        Public Function Add(Name As String, Type As OlUserPropertyType, Optional AddToFolderFields As Boolean = True, Optional DisplayFormat As Object = Nothing) As UserProperty
            ' Type is ignored: every value is kept as text in the item's file.
            m_Item.Field(Name) = ""
            Return New UserProperty(m_Item, Name)
        End Function

    End Class

    Public Class UserProperty

        Private ReadOnly m_Item As OutlookItem
        Private ReadOnly m_Name As String

        Friend Sub New(oItem As OutlookItem, sName As String)
            m_Item = oItem
            m_Name = sName
        End Sub

        Public Property Value As Object
            Get
                Return m_Item.Field(m_Name)
            End Get
            Set(value As Object)
                m_Item.Field(m_Name) = CStr(value)
            End Set
        End Property

    End Class

    Public Class Attachment
    End Class

    Public Class Attachments

        Private ReadOnly m_Item As OutlookItem

        Friend Sub New(oItem As OutlookItem)
            m_Item = oItem
        End Sub

        ''' <summary>Records an item by its subject, anything else as its text.</summary>
        Public Function Add(Source As Object, Optional Type As Object = Nothing, Optional Position As Object = Nothing, Optional DisplayName As Object = Nothing) As Attachment
            Dim oSource As OutlookItem = TryCast(Source, OutlookItem)
            ' Only a line naming the source is kept in the item's file, whereas Outlook attaches a
            ' copy of the file or item.
            m_Item.Lines.Add("Attachment: " & If(oSource Is Nothing, CStr(Source), oSource.Field("Subject")))
            Return New Attachment
        End Function

    End Class

    Public Class Links

        Private ReadOnly m_Item As OutlookItem

        Friend Sub New(oItem As OutlookItem)
            m_Item = oItem
        End Sub

        Public Sub Add(Item As Object)
            ' Only the contact's FullName is recorded as a line, and anything that is not an item
            ' of this stub throws InvalidCastException; Outlook keeps a link to the contact
            ' itself.
            m_Item.Lines.Add("Link: " & DirectCast(Item, OutlookItem).Field("FullName"))
        End Sub

    End Class

End Namespace
