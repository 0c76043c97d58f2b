Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Gives each test its own data folder, Outlook store and settings (the README's test command
''' points HOME, and so the registry, at a temporary folder), puts the openfiles stand-in on PATH,
''' and ends the processes and forms that the test started.
''' </summary>
Public MustInherit Class TestBase
    Implements IDisposable

    Protected Const Key As String = "HKEY_CURRENT_USER\Software\PelriNex\PrinoLio"
    Protected ReadOnly Temp As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
    Private ReadOnly m_Holders As New List(Of Process)

    Protected Sub New()
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Temp, "config"))
        Environment.SetEnvironmentVariable("OUTLOOK_STORE", Path.Combine(Temp, "store"))
        Dim sPath As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/openfiles/bin/Release/net48/path"))
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(sPath) Then
            Environment.SetEnvironmentVariable("PATH", sPath & ":" & Environment.GetEnvironmentVariable("PATH"))
        End If
        Registry.CurrentUser.DeleteSubKeyTree("Software\PelriNex", False)
    End Sub

    ''' <summary>The main form's default instance, through which the program joins its parts.</summary>
    Protected ReadOnly Property Main As dlgJournal
        Get
            Return Global.PelriNex.My.MyProject.Forms.dlgJournal
        End Get
    End Property

    Protected ReadOnly Property Changes As String()
        Get
            Return Main.lbFiles.Items.Cast(Of String)().ToArray()
        End Get
    End Property

    ''' <summary>The text of each journal entry in the store, but those for files of other tests or programs.</summary>
    Protected Function Journal() As String()
        Dim sFolder As String = Path.Combine(Temp, "store", "Journal")
        If Not Directory.Exists(sFolder) Then Return {}
        Return Directory.GetFiles(sFolder).Select(Function(s) File.ReadAllText(s)).Where(Function(s) s.Contains(Temp) OrElse Not s.Contains("file://")).ToArray()
    End Function

    ''' <summary>Starts a process that holds these files in Temp open until it is ended.</summary>
    Protected Function Hold(ParamArray sNames As String()) As Process
        For Each sName As String In sNames
            File.AppendAllText(Path.Combine(Temp, sName), "")
        Next
        Dim sOpen As String = String.Join(" ", sNames.Select(Function(s, i) (i + 3) & "<'" & s & "'"))
        Dim oHolder As Process = Process.Start(New ProcessStartInfo("bash", "-c ""exec " & sOpen & "; echo; exec sleep 600""") With {
            .WorkingDirectory = Temp, .UseShellExecute = False, .RedirectStandardOutput = True})
        oHolder.StandardOutput.ReadLine()
        m_Holders.Add(oHolder)
        Return oHolder
    End Function

    Protected Shared Sub Release(oHolder As Process)
        oHolder.Kill()
        oHolder.WaitForExit()
    End Sub

    ''' <summary>Shows the main form, which makes its pass at start, and lets the saved list be written.</summary>
    Protected Sub ShowMain()
        Main.Show()
        Settle()
    End Sub

    ''' <summary>One tick of the main form's timer, as its interval ends.</summary>
    Protected Sub Tick()
        GetType(Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main.timerTrigger, {EventArgs.Empty})
        Settle()
    End Sub

    Private Shared Sub Settle()
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    ''' <summary>Saves files as a list that New clsFileList(sName) reads back.</summary>
    Protected Shared Sub SaveList(sName As String, ParamArray oFiles As clsFile())
        Dim oList As New Collection
        For Each oFile As clsFile In oFiles
            oList.Add(oFile)
        Next
        Using oStream As New FileStream(Path.Combine(FileIO.SpecialDirectories.CurrentUserApplicationData, sName), FileMode.Create)
            Call New BinaryFormatter().Serialize(oStream, oList)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each oHolder As Process In m_Holders.Where(Function(p) Not p.HasExited)
            Release(oHolder)
        Next
        Global.PelriNex.My.MyProject.Forms.dlgJournal = Nothing
        Global.PelriNex.My.MyProject.Forms.dlgConfig = Nothing
    End Sub

End Class
