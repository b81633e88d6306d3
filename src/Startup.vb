''' <summary>
''' Detects the Windows version and processor architecture when the form loads and shows them, then
''' on Repair replaces the print spooler's exe and dll with copies embedded for that version. Load
''' stores the version in OS_version_found, and the click handler reads it to choose the resources,
''' so Load must run first. Repair stops spoolsv and runs subinacl from a temporary work folder to
''' set permissions. It then backs up, renames and overwrites the spooler files, clears queued jobs
''' and restores the registry and dll registration. Backup_Directory_Path must be set before
''' Backup_start runs, and folders that could not be deleted are removed at the next startup.
''' </summary>
Public Class Startup
    ' Read by Functions.Backup_start; ends with a separator.
    Public Shared Backup_Directory_Path As String

    Private Sub Startup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        OS_version_found = VersionNumber
        Bit_Artchitechture = system_structure
        Label_OSVersion.Text = "Windows: " & OSVersion
        Label_VersionNumber.Text = "Version found: " & OS_version_found
        Label_Bit_Artchitechture.Text = "Architecture: " & Bit_Artchitechture
    End Sub

    Private Sub Button_Repair_Click(sender As Object, e As EventArgs) Handles Button_Repair.Click
        ' Only xp, vista, 7, 8 and 8.1 have resources, named after the version: "windows 8.1" gives "81".
        Dim resource_name As String = OS_version_found.Replace("windows ", "").Replace(".", "")
        ' GetObject returns Nothing when no resource has that name, so "windows 2003" looks up
        ' "ps_exe_for_2003" and ends in the refusal below.
        Dim exe_file As Byte() = My.Resources.ResourceManager.GetObject("ps_exe_for_" & resource_name)
        ' This check comes before any process, file or folder is touched, so a refused version
        ' leaves the disk unchanged.
        If exe_file Is Nothing Then
            Label_Status.Text = "This tool cannot repair the print spooler of " & OS_version_found & ". Nothing was changed."
            Exit Sub
        End If
        Dim dll_file As Byte() = My.Resources.ResourceManager.GetObject("ps_dll_for_" & resource_name)
        Dim reg_file As Byte() = My.Resources.ResourceManager.GetObject("ps_reg_for_" & resource_name)
        Button_Repair.Enabled = False
        Label_Status.Text = "Repairing the print spooler..."
        Dim homedrive As String = Environment.GetEnvironmentVariable("homedrive")
        Dim system32_path As String = homedrive & "\Windows\System32\"
        Dim work_path As String = homedrive & "\PSRT_Temp\"
        Backup_Directory_Path = homedrive & "\PSRT_Backup\"

        ' The spooler is stopped first so that its exe and dll can be renamed and overwritten.
        Kill_Process_If_Contains("spoolsv")
        ' subinacl is run by name, so it is written to the work folder, made the current folder.
        make_dir_if_not_exist(work_path)
        My.Computer.FileSystem.WriteAllBytes(work_path & "subinacl.exe", My.Resources.subinacl, False)
        ' The starting folder is restored after the subinacl calls, so later code does not run
        ' from the work folder.
        Dim start_path As String = CurDir()
        ChDir(work_path)
        Get_Folder_Permission(system32_path & "spool")
        Get_Spooler_Permissions()
        ChDir(start_path)

        ' Backups are taken before renaming, because the rename moves the originals away from
        ' these names.
        Backup_start("spoolsv.exe", system32_path, OS_version_found)
        Backup_start("spoolss.dll", system32_path, OS_version_found)
        Rename_Start(system32_path, "spoolsv.exe", "spoolsv_old.exe")
        Rename_Start(system32_path, "spoolss.dll", "spoolss_old.dll")
        My.Computer.FileSystem.WriteAllBytes(system32_path & "spoolsv.exe", exe_file, False)
        My.Computer.FileSystem.WriteAllBytes(system32_path & "spoolss.dll", dll_file, False)
        delete_all_files_in_a_directory(system32_path & "spool\PRINTERS\")

        My.Computer.FileSystem.WriteAllBytes(work_path & "Spooler.reg", reg_file, False)
        ' Shell waits for reg to finish, and any exception is dropped so the remaining steps still
        ' run.
        Try
            Shell("Reg import """ & work_path & "Spooler.reg""", vbHide, True)
        Catch ex As Exception
        End Try
        Add_Registry_entries_by_command_line()
        Re_Registry_dll_files("""" & system32_path & "spoolss.dll""")

        delete_file(work_path & "subinacl.exe")
        delete_file(work_path & "Spooler.reg")
        delete_folder(work_path)
        If remainsdeletefolders.Count > 0 Then
            ' With leftovers A and B this builds: cmd /c rd /s /q "A" & rd /s /q "B".
            make_startup_reg("cmd /c rd /s /q """ & String.Join(""" & rd /s /q """, remainsdeletefolders) & """")
        End If
        Label_Status.Text = "The print spooler is repaired. Please restart the computer."
    End Sub
End Class
