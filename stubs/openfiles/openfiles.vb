' Stand-in for Windows' openfiles.exe, which this machine lacks. Called as PelriNex calls it,
' "openfiles /query /FO CSV /v", it lists the regular files that this machine's processes hold
' open, read from /proc/PID/fd, in the layout that clsFileList.GetOpenFiles parses: four header
' lines; a line per open file with the quoted fields ID (the descriptor's number), Accessed By
' (the process owner), PID, Process Name and the file's full path; then an empty line.
Imports Mono.Unix

Module OpenFiles

    Sub Main()
        Console.WriteLine()
        Console.WriteLine("Files Opened Locally:")
        Console.WriteLine()
        Console.WriteLine("""ID"",""Accessed By"",""PID"",""Process Name"",""Open File (Path\executable)""")
        For Each sProc As String In Directory.GetDirectories("/proc")
            Dim sPid As String = Path.GetFileName(sProc)
            If Not sPid.All(AddressOf Char.IsDigit) Then Continue For
            Try
                Dim sUser As String = New UnixDirectoryInfo(sProc).OwnerUser.UserName
                Dim sName As String = File.ReadAllText(sProc & "/comm").Trim()
                For Each sFd As String In Directory.GetFileSystemEntries(sProc & "/fd")
                    Dim sTarget As String = New UnixSymbolicLinkInfo(sFd).ContentsPath
                    If Not sTarget.StartsWith("/") Then Continue For
                    Dim oTarget As New UnixFileInfo(sTarget)
                    If oTarget.Exists AndAlso oTarget.FileType = FileTypes.RegularFile Then
                        Console.WriteLine(String.Join(",", {Path.GetFileName(sFd), sUser, sPid, sName, sTarget}.Select(Function(s) """" & s & """")))
                    End If
                Next
            Catch ex As Exception
                ' The process has ended, or its descriptors can't be read.
            End Try
        Next
        Console.WriteLine()
    End Sub

End Module
