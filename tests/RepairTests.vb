Imports System.IO
Imports Microsoft.Win32
Imports Xunit

' Each test gets a stand-in Windows folder of its own, named by homedrive, as stubs/start lays it
' out; the registry is Mono's, in a folder of this run, and the stand-ins of stubs/ come first on PATH.
Public Class RepairTests
    ''' <summary>
    ''' The code under test joins paths with "\", so tests pass these with a trailing "\" and expect
    ''' backslashes in logged commands.
    ''' </summary>
    Private ReadOnly drive As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly system32 As String = Path.Combine(drive, "Windows", "System32")
    Private ReadOnly printers As String = Path.Combine(system32, "spool", "PRINTERS")

    ''' <summary>
    ''' The registry location is set before Registry is first used, and the stubs folder goes ahead
    ''' of the existing PATH so its tools are found first.
    ''' </summary>
    Shared Sub New()
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()))
        Dim stubs As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs"))
        Environment.SetEnvironmentVariable("PATH", stubs & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    ''' <summary>
    ''' Seeds an old exe, an old dll and one queued job, then points homedrive and the call log at
    ''' this test's folder; these variables are process-wide.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(printers)
        File.WriteAllText(Path.Combine(system32, "spoolsv.exe"), "old spoolsv.exe")
        File.WriteAllText(Path.Combine(system32, "spoolss.dll"), "old spoolss.dll")
        File.WriteAllText(Path.Combine(printers, "00001.SPL"), "stuck print job")
        Environment.SetEnvironmentVariable("homedrive", drive)
        Environment.SetEnvironmentVariable("PSRT_STUB_LOG", Path.Combine(drive, "calls.log"))
    End Sub

    ''' <summary>
    ''' Passing Nothing deletes the whole CurrentVersion key, and the False argument means no
    ''' exception when the key is already gone.
    ''' </summary>
    Private Shared Sub SetWindows(productname As String, identifier As String)
        If productname Is Nothing Then
            Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Microsoft\Windows NT\CurrentVersion", False)
        Else
            Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion").SetValue("productname", productname)
        End If
        Registry.LocalMachine.CreateSubKey("Hardware\Description\System\CentralProcessor\0").SetValue("Identifier", identifier)
    End Sub

    ''' <summary>
    ''' Show raises Load, so the labels and the shared version fields are filled before the window
    ''' is returned.
    ''' </summary>
    Private Shared Function OpenWindow(productname As String) As Startup
        SetWindows(productname, "Intel64 Family 6 Model 58")
        Dim window As New Startup()
        window.Show()
        Return window
    End Function

    <Fact>
    Public Sub Start_shows_the_windows_found()
        Using window As Startup = OpenWindow("Windows 7 Professional")
            Assert.Equal("Windows: Windows 7 Professional", window.Label_OSVersion.Text)
            ' "Windows 7 Professional" is reduced to "windows 7", and the "Intel64" identifier
            ' gives "x64".
            Assert.Equal("Version found: windows 7", window.Label_VersionNumber.Text)
            Assert.Equal("Architecture: x64", window.Label_Bit_Artchitechture.Text)
            Assert.Equal("windows 7", OS_version_found)
            Assert.Equal("x64", Bit_Artchitechture)
        End Using
    End Sub

    <Fact>
    Public Sub Repair_replaces_the_spooler_files_and_restores_the_service()
        ' "windows 8.1" becomes resource suffix "81", one of the versions with embedded files.
        Using window As Startup = OpenWindow("Windows 8.1 Pro")
            ' PerformClick runs the handler synchronously, so the status text is final when it is
            ' checked.
            window.Button_Repair.PerformClick()
            Assert.Equal("The print spooler is repaired. Please restart the computer.", window.Label_Status.Text)
        End Using
        ' The stand-in tools that Shell does not wait for end within two seconds.
        Threading.Thread.Sleep(2500)
        Assert.StartsWith("Placeholder for spoolsv.exe of Windows 8.1:", File.ReadAllText(Path.Combine(system32, "spoolsv.exe")))
        Assert.StartsWith("Placeholder for spoolss.dll of Windows 8.1:", File.ReadAllText(Path.Combine(system32, "spoolss.dll")))
        ' The renamed originals stay in System32 beside the new files, and the backup sits in a
        ' folder named by the version string, space included.
        Assert.Equal("old spoolsv.exe", File.ReadAllText(Path.Combine(system32, "spoolsv_old.exe")))
        Assert.Equal("old spoolss.dll", File.ReadAllText(Path.Combine(drive, "PSRT_Backup", "windows 8.1", "spoolss.dll")))
        Assert.Empty(Directory.GetFiles(printers))
        Assert.False(Directory.Exists(Path.Combine(drive, "PSRT_Temp")))
        Dim calls As String = File.ReadAllText(Path.Combine(drive, "calls.log"))
        ' These lines show that subinacl, reg, sc, regsvr32 and Msiexec were each invoked with the
        ' expected arguments.
        Assert.Contains("subinacl.exe /file=directoriesonly " & drive & "\Windows\System32\spool /setowner=administrators", calls)
        Assert.Contains("subinacl.exe /subkeyreg HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\services\Spooler /grant=system=f", calls)
        Assert.Contains("Reg import " & drive & "\PSRT_Temp\Spooler.reg", calls)
        Assert.Contains("sc config spooler start= auto", calls)
        Assert.Contains("regsvr32.exe /s " & drive & "\Windows\System32\spoolss.dll", calls)
        Assert.Contains("Msiexec /regserver", calls)
    End Sub

    <Fact>
    Public Sub Repair_refuses_a_version_without_resources()
        ' A snapshot of every file taken before the click; comparing it afterwards shows that no
        ' backup, work folder or file was created.
        Dim files As String() = Directory.GetFiles(drive, "*", SearchOption.AllDirectories)
        Using window As Startup = OpenWindow("Windows Server 2003 Standard")
            window.Button_Repair.PerformClick()
            ' The server name maps to "windows 2003", which has no resources.
            Assert.Equal("This tool cannot repair the print spooler of windows 2003. Nothing was changed.", window.Label_Status.Text)
        End Using
        Assert.Equal(files, Directory.GetFiles(drive, "*", SearchOption.AllDirectories))
        Assert.Equal("old spoolsv.exe", File.ReadAllText(Path.Combine(system32, "spoolsv.exe")))
    End Sub

    ''' <summary>
    ''' Identifiers with "x86" give "x86" and those with "Intel64" or "AMD64" give "x64"; a missing
    ''' product name gives "Unknown", and "Server 2008 R2" maps to "windows 2008".
    ''' </summary>
    <Theory>
    <InlineData("Microsoft Windows XP Professional", "x86 Family 6 Model 15", "windows xp", "x86")>
    <InlineData("Windows Vista (TM) Business", "Intel64 Family 6", "windows vista", "x64")>
    <InlineData("Windows 7 Ultimate", "AMD64 Family 16", "windows 7", "x64")>
    <InlineData("Windows 8 Pro", "Intel64 Family 6", "windows 8", "x64")>
    <InlineData("Windows Server 2008 R2 Enterprise", "Intel64 Family 6", "windows 2008", "x64")>
    <InlineData("Microsoft Windows XP", "x86 Family 6 Model 15", "windows xp", "x86")>
    <InlineData(Nothing, "Intel64 Family 6", "Unknown", "x64")>
    Public Sub VersionNumber_and_system_structure_read_the_registry(productname As String, identifier As String, version As String, architecture As String)
        SetWindows(productname, identifier)
        Assert.Equal(version, VersionNumber)
        Assert.Equal(architecture, system_structure)
    End Sub

    <Fact>
    Public Sub Rename_Start_replaces_an_earlier_copy_only_when_there_is_a_new_one()
        ' The first call must overwrite this earlier copy, and the second call, with no
        ' spoolsv.exe left to rename, must keep it.
        File.WriteAllText(Path.Combine(system32, "spoolsv_old.exe"), "earlier spoolsv.exe")
        Rename_Start(system32 & "\", "spoolsv.exe", "spoolsv_old.exe")
        Assert.Equal("old spoolsv.exe", File.ReadAllText(Path.Combine(system32, "spoolsv_old.exe")))
        Assert.False(File.Exists(Path.Combine(system32, "spoolsv.exe")))
        Rename_Start(system32 & "\", "spoolsv.exe", "spoolsv_old.exe")
        Assert.Equal("old spoolsv.exe", File.ReadAllText(Path.Combine(system32, "spoolsv_old.exe")))
    End Sub

    <Fact>
    Public Sub Backup_start_keeps_the_first_copy()
        ' The path ends with a separator, as Backup_start expects.
        Startup.Backup_Directory_Path = drive & "\Backup\"
        Backup_start("spoolsv.exe", system32 & "\", "first")
        File.WriteAllText(Path.Combine(system32, "spoolsv.exe"), "new spoolsv.exe")
        ' The exe has changed, so finding the old text afterwards shows that an existing backup is
        ' not overwritten.
        Backup_start("spoolsv.exe", system32 & "\", "first")
        Assert.Equal("old spoolsv.exe", File.ReadAllText(Path.Combine(drive, "Backup", "first", "spoolsv.exe")))
    End Sub

    <Fact>
    Public Sub delete_folder_keeps_what_it_could_not_remove()
        ' The folder does not exist, so it cannot be removed and must be kept in
        ' remainsdeletefolders.
        delete_folder(drive & "\missing")
        Assert.Contains(drive & "\missing", remainsdeletefolders)
    End Sub

    <Fact>
    Public Sub Kill_Process_If_Contains_ends_every_process_whose_name_holds_it()
        ' The copy has a lowercase name and the kill uses "PSRTSleeper", so the match must ignore
        ' case.
        File.Copy("/bin/sleep", Path.Combine(drive, "psrtsleeper"))
        Dim sleeper As Process = Process.Start(Path.Combine(drive, "psrtsleeper"), "30")
        Kill_Process_If_Contains("PSRTSleeper")
        ' Sleep was asked for 30 seconds, so an exit within 5 seconds shows that it was killed.
        Assert.True(sleeper.WaitForExit(5000))
    End Sub
End Class
