Option Compare Text
Option Explicit On
Imports System.IO
Imports System.Collections

''' <summary>
''' Keeps a keyed collection of open-file records, filled either by deserializing a saved list from
''' the user's application data folder or by parsing the CSV output of the Windows openfiles tool.
''' GetOpenFiles replaces the contents with a fresh snapshot, ShowListbox writes matching entries to
''' a list box, and CompareAndUpdateList compares this snapshot with an earlier one to report files
''' opened and closed in between. The list is written back to disk only during finalization and only
''' when FlagSave is True, so a caller must set that flag for the list to persist.
''' </summary>
Public Class clsFileList

    ''' <summary>
    ''' Values are bit flags: Office, 31, is Word 1 + Excel 2 + Powerpoint 4 + Visio 8 + Project 16.
    ''' The Select Case blocks below test for equality, so a combination matches only where a case
    ''' lists it explicitly.
    ''' </summary>
    Public Enum Filter
        All = 0
        Word = 1
        Excel = 2
        Powerpoint = 4
        Visio = 8
        Project = 16
        Office = 31
        PDF = 32
        Server = 64
        Local = 128
    End Enum

    Private m_Files As Collection
    Private m_FileName As String = "filelist.bin"
    Private m_FlagSave As Boolean = False
    ''' <summary>
    ''' Extension checks search this string for the extension wrapped in single quotes, so each
    ''' listed extension must appear quoted that way.
    ''' </summary>
    Private m_FileExtensions As String = dlgJournal.m_Extensions

    Public Property FlagSave() As Boolean
        Get
            Return m_FlagSave
        End Get
        Set(ByVal value As Boolean)
            m_FlagSave = value
        End Set
    End Property

    Public Sub New(ByVal szFileName As String)
        Try
            ' Any failure, such as a missing or unreadable file, falls to the outer Catch, which
            ' starts with an empty collection but keeps the requested name so a later save goes to
            ' the same file.
            Dim objectStream As FileStream = New FileStream(Path.Combine(FileIO.SpecialDirectories.CurrentUserApplicationData, szFileName), FileMode.Open)
            Dim binary As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            m_FileName = szFileName
            Try
                m_Files = CType(binary.Deserialize(objectStream), Collection)
            Finally
                objectStream.Close()
            End Try
        Catch ex As Exception
            m_FileName = szFileName
            m_Files = New Collection
        End Try
    End Sub

    Public Sub New()
        ' This constructor never reads from disk, and a later save from it writes files.bin.
        m_FileName = "files.bin"
        m_Files = New Collection
    End Sub

    ''' <summary>
    ''' Runs only when the garbage collector finalizes the object, so the save happens at an
    ''' unpredictable time after the last reference is dropped. FileMode.Create overwrites any
    ''' earlier file, and any error while writing is discarded silently.
    ''' </summary>
    Protected Overrides Sub Finalize()
        If m_FlagSave Then
            Try
                Dim objectStream As FileStream = New FileStream(Path.Combine(FileIO.SpecialDirectories.CurrentUserApplicationData, m_FileName), FileMode.Create)
                Dim binary As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                Try
                    binary.Serialize(objectStream, m_Files)
                Finally
                    objectStream.Close()
                End Try
            Catch ex As Exception
            End Try
        End If
        MyBase.Finalize()
    End Sub

    Public Function GetFiles() As Boolean
        m_Files.Add(CStr(Now), "Objekt")
    End Function

    Public Sub GetOpenFiles()
        Try
            ' Clearing first means a failure to start the tool leaves the list empty rather than
            ' holding the previous snapshot.
            m_Files.Clear()
            Dim objProcess As New Process()
            objProcess.StartInfo.FileName = System.Environment.SystemDirectory & "\openfiles.exe"
            ' The verbose CSV form gives one quoted, comma-separated record per open file; output
            ' is decoded with code page 850 so accented characters in paths and user names come
            ' through.
            objProcess.StartInfo.Arguments = "/query /FO CSV /v"
            objProcess.StartInfo.UseShellExecute = False
            objProcess.StartInfo.CreateNoWindow = True
            objProcess.StartInfo.RedirectStandardOutput = True
            objProcess.StartInfo.StandardOutputEncoding = System.Text.Encoding.GetEncoding(850)
            Try
                objProcess.Start()
                objProcess.PriorityClass = ProcessPriorityClass.BelowNormal
                If objProcess.StandardOutput IsNot Nothing Then
                    Dim strLine As String = String.Empty
                    Dim Line As Object() = New Object(6) {}
                    Dim n As Integer
                    Do
                        strLine = objProcess.StandardOutput.ReadLine
                        If strLine IsNot Nothing Then
                            n = n + 1
                            ' The first four output lines are skipped as header text; after that,
                            ' the first blank line ends reading.
                            If n > 4 Then
                                If strLine = "" Then Exit Do
                                ' Commas inside a quoted field, as in a path, don't split it.
                                Line = Text.RegularExpressions.Regex.Split(strLine, ",(?=(?:[^""]*""[^""]*"")*[^""]*$)")
                                Dim szDatei As String
                                ' Column 4 holds the path; quotes are stripped before taking the
                                ' extension, and paths without an extension are skipped.
                                Dim szExtension As String = Path.GetExtension(Line(4).ToString.Replace("""", ""))
                                If Not szExtension = String.Empty Then
                                    If m_FileExtensions.Contains("'" & szExtension & "'") Then
                                        Try
                                            ' Splitting on the quote character gives empty,
                                            ' content, empty, so index 1 is the field without its
                                            ' quotes, e.g. "C:\x.docx" becomes C:\x.docx.
                                            szDatei = Line(4).split("""")(1)
                                            Dim objFile As New clsFile(Line(0).split("""")(1),
                                                                       Line(2).split("""")(1),
                                                                       szDatei,
                                                                       Line(3).split("""")(1),
                                                                       Line(1).split("""")(1))
                                            Try
                                                ' Keeps only paths whose text after the last dot is
                                                ' under six characters: for C:\a\b.docx, nLen 11 and
                                                ' nPos 7 give 4, so the file is added; a path with
                                                ' no dot or a longer tail is dropped.
                                                Dim nPos As Integer = InStrRev(objFile.Fullpath, ".")
                                                Dim nLen As Integer = Len(objFile.Fullpath)
                                                If nPos > 0 Then
                                                    If nLen - nPos < 6 Then
                                                        ' The key is ProcId.FileId; Collection.Add raises on
                                                        ' a duplicate key, which the Catch below absorbs, so
                                                        ' the first record seen with a given key is the one
                                                        ' kept.
                                                        m_Files.Add(objFile, objFile.ProcId & "." & objFile.FileId)
                                                    Else
                                                        objFile = Nothing
                                                    End If
                                                Else
                                                    objFile = Nothing
                                                End If
                                            Catch ex As Exception
                                                Dim openFile As clsFile = CType(m_Files(objFile.ProcId & "." & objFile.FileId), clsFile)
                                            End Try
                                        Catch ex As Exception
                                            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, "PrinoLio Outlook")
                                        End Try
                                    End If
                                End If
                            End If
                        End If
                    Loop While strLine IsNot Nothing
                    ' Waiting only after the output has been read to its end keeps the tool from
                    ' blocking on a full output pipe.
                    objProcess.WaitForExit()
                End If
            Catch ex As Exception
            Finally
                ' Runs even when Start failed; any exception raised here is absorbed by the outer
                ' Catch.
                objProcess.StandardOutput.Dispose()
                objProcess.Close()
            End Try
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ShowListbox(ByVal lbOutput As ListBox, ByVal Flags As Filter)
        Dim show As Boolean = False
        ' Every item must be a clsFile; the cast in For Each raises for an item of any other type.
        For Each objValue As clsFile In m_Files
            If Not objValue Is Nothing Then
                show = False
                Select Case Flags
                    Case Filter.All
                        show = True
                    Case Filter.Server
                        ' With Option Compare Text the drive test ignores case, so c: also counts
                        ' as local; every other prefix, including UNC paths and other drive
                        ' letters, counts as server.
                        If Not Microsoft.VisualBasic.Left(objValue.Fullpath, 2) = "C:" Then show = True
                    Case Filter.Local
                        If Microsoft.VisualBasic.Left(objValue.Fullpath, 2) = "C:" Then show = True
                    Case Filter.Office
                        If m_FileExtensions.Contains("'" & objValue.Extension & "'") Then show = True
                End Select
                If show Then lbOutput.Items.Add(objValue.User & vbTab & objValue.Name)
            End If
        Next
    End Sub

    Public Function CompareAndUpdateList(ByRef PreviousList As clsFileList,
                                         ByVal Flags As Filter) As Collection
        Dim LastChanges As New Collection
        Dim htCurrent As New Hashtable
        Dim htPrevious As New Hashtable
        Dim objFile As clsFile
        Dim show As Boolean
        For Each objFile In m_Files
            ' Keys use FileId.ProcId, the reverse of the Collection keys, but both tables use the
            ' same order so lookups match. Hashtable.Add raises on a duplicate key, and these
            ' loops have no Try around them.
            htCurrent.Add(objFile.FileId & "." & objFile.ProcId, objFile)
        Next
        For Each objFile In PreviousList.m_Files
            htPrevious.Add(objFile.FileId & "." & objFile.ProcId, objFile)
        Next
        For Each entry As DictionaryEntry In htCurrent
            Try
                ' The Hashtable indexer returns Nothing for a missing key instead of raising,
                ' which is how a file new to this snapshot is detected.
                objFile = htPrevious(entry.Key)
                If Not objFile Is Nothing Then
                    ' A file present in both snapshots keeps the earlier open time, so OpenTime
                    ' records when it was first seen rather than the latest poll; such files are
                    ' not reported.
                    entry.Value.OpenTime = objFile.OpenTime
                Else
                    objFile = entry.Value
                    ' Status is set on the clsFile object itself, so the record held in this list
                    ' changes too.
                    objFile.Status = clsFile.FileStatus.Opened

                    show = False
                    Select Case Flags
                        Case Filter.All
                            show = True
                        Case Filter.Server
                            If Not Microsoft.VisualBasic.Left(objFile.Fullpath, 2) = "C:" Then show = True
                        Case Filter.Local
                            If Microsoft.VisualBasic.Left(objFile.Fullpath, 2) = "C:" Then show = True
                        Case Filter.Office
                            If m_FileExtensions.Contains("'" & objFile.Extension & "'") Then show = True
                        ' Server Or Office evaluates to 64 + 31 = 95 and matches only when Flags
                        ' is exactly that value.
                        Case Filter.Server Or Filter.Office
                            If Not Microsoft.VisualBasic.Left(objFile.Fullpath, 2) = "C:" And m_FileExtensions.Contains("'" & objFile.Extension & "'") Then show = True
                    End Select
                    If show Then LastChanges.Add(objFile)
                End If
            Catch ex As Exception
            End Try
        Next
        ' Second pass finds files present only in the previous snapshot, meaning they were closed
        ' since then.
        For Each entry As DictionaryEntry In htPrevious
            Try
                objFile = htCurrent(entry.Key)
                If objFile Is Nothing Then
                    objFile = entry.Value
                    objFile.Status = clsFile.FileStatus.Closed

                    show = False
                    Select Case Flags
                        Case Filter.All
                            show = True
                        Case Filter.Server
                            If Not Microsoft.VisualBasic.Left(objFile.Fullpath, 2) = "C:" Then show = True
                        Case Filter.Local
                            If Microsoft.VisualBasic.Left(objFile.Fullpath, 2) = "C:" Then show = True
                        Case Filter.Office
                            If m_FileExtensions.Contains("'" & objFile.Extension & "'") Then show = True
                        Case Filter.Server Or Filter.Office
                            If Not Microsoft.VisualBasic.Left(objFile.Fullpath, 2) = "C:" And m_FileExtensions.Contains("'" & objFile.Extension & "'") Then show = True
                    End Select

                    If show Then
                        Try
                            Dim myFileInfo As New FileInfo(objFile.Fullpath)
                            ' A file written after it was first seen open gets Changed added to
                            ' Closed; if the file can't be read, the error is ignored and it is
                            ' reported as closed only.
                            If myFileInfo.LastWriteTime > objFile.OpenTime Then
                                objFile.Status = objFile.Status Or clsFile.FileStatus.Changed
                            End If
                        Catch ex As Exception
                        End Try
                        LastChanges.Add(entry.Value)
                    End If
                End If
            Catch ex As Exception
            End Try
        Next
        ' Newly opened files come first, then closed ones, each passed through the same filter.
        Return LastChanges
    End Function

End Class
