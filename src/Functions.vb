Imports System.IO

Module Functions

    ''' <summary>
    ''' Deletes an existing target only when the source is also present, so a file renamed earlier
    ''' is kept if there is nothing to replace it. folder_path must end with a separator because names
    ''' are appended directly. All errors are swallowed.
    ''' </summary>
    Sub Rename_Start(folder_path As String, oldfilename As String, newfilename As String)
        Try
            If My.Computer.FileSystem.FileExists(folder_path & newfilename) And My.Computer.FileSystem.FileExists(folder_path & oldfilename) Then
                My.Computer.FileSystem.DeleteFile(folder_path & newfilename)
            End If
        Catch ex As Exception

        End Try

        Try
            If My.Computer.FileSystem.FileExists(folder_path & oldfilename) Then
                My.Computer.FileSystem.RenameFile(folder_path & oldfilename, newfilename)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Never overwrites an existing backup, so a rerun keeps the first copy taken.
    ''' Startup.Backup_Directory_Path and source_path must end with a separator.
    ''' </summary>
    Sub Backup_start(filename As String, source_path As String, backupfoldername As String)
        Try
            If Not My.Computer.FileSystem.DirectoryExists(Startup.Backup_Directory_Path & backupfoldername) Then
                My.Computer.FileSystem.CreateDirectory(Startup.Backup_Directory_Path & backupfoldername)
            End If
        Catch ex As Exception
        End Try
        Try
            If My.Computer.FileSystem.FileExists(Startup.Backup_Directory_Path & backupfoldername & "\" & filename) Then
            Else
                If My.Computer.FileSystem.FileExists(source_path & filename) Then
                    My.Computer.FileSystem.CopyFile(source_path & filename, Startup.Backup_Directory_Path & backupfoldername & "\" & filename)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    Sub Re_Registry_dll_files(dll_path As String)
        Try
            ' dll_path is passed unquoted, so a path with spaces must arrive already quoted. Shell
            ' does not wait, so these three commands may run at the same time.
            Shell("regsvr32.exe /s " & dll_path, vbHide)
        Catch ex As Exception
        End Try
        Try
            Shell("Msiexec /unregserver", vbHide)
        Catch ex As Exception
        End Try
        Try
            Shell("Msiexec /regserver", vbHide)
        Catch ex As Exception
        End Try
    End Sub
    Sub Add_Registry_entries_by_command_line()
        Try
            ' sc needs a space after each "=", as in "depend= RPCSS".
            Shell("sc config spooler depend= RPCSS", vbHide)
        Catch ex As Exception
        End Try
        Try
            Shell("sc config spooler type= own", vbHide)
        Catch ex As Exception
        End Try
        Try
            Shell("sc config spooler start= auto", vbHide)
        Catch ex As Exception

        End Try
        ' START Spooler REGISTRY KEY
        Try
            ' 0x10 is the own-process service type, matching "type= own" above.
            Shell("Reg add HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\services\Spooler /v Type /t REG_DWORD /d 0x00000010 /f", vbHide)
        Catch ex As Exception
        End Try
        Try
            Shell("Reg add HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\services\Spooler /v DependOnService /t REG_MULTI_SZ /d RPCSS /f", vbHide)
        Catch ex As Exception
        End Try
    End Sub
    Sub Delay(ByVal dblSecs As Double)
        Try
            ' The end time is dblSecs from now; DoEvents keeps the form responsive during the wait.
            Dim end_time As DateTime = Now.AddSeconds(dblSecs)

            Do Until Now > end_time
                Application.DoEvents()
            Loop

        Catch ex As Exception
        End Try
    End Sub

    Public Sub delete_file(fullfilename As String)
        Try
            Kill(fullfilename)
        Catch ex As Exception
        End Try
    End Sub

    Private files_list() As String
    Public Sub delete_all_files_in_a_directory(directory_path As String)
        Try
            ' On failure the list is empty, so the loop below runs zero times.
            files_list = Directory.GetFiles(directory_path, "*.*")
        Catch ex As Exception
            files_list = New String() {}
        End Try
        For i = 0 To files_list.Length - 1
            Try
                Kill(files_list(i))
            Catch ex As Exception
            End Try
        Next
        Dim input As String
        Try
            ' directory_path must end with "\" because the pattern is appended directly.
            input = """" & directory_path & "*.*" & """"
            ' del is built into cmd, not a program of its own, so cmd runs it.
            Shell("cmd /c del " & input & "/f /q", vbMinimizedFocus)
        Catch ex As Exception
        End Try
    End Sub
    Public remainsdeletefolders As New List(Of String)
    Public Sub delete_folder(fullfolderpath As String)
        Try
            Directory.Delete(fullfolderpath, True)
        Catch ex As Exception
            ' Paths that could not be removed are collected in remainsdeletefolders.
            remainsdeletefolders.Add(fullfolderpath)
        End Try
    End Sub
    Public Sub make_dir_if_not_exist(folder_path As String)
        Try
            If Not My.Computer.FileSystem.DirectoryExists(folder_path) Then
                My.Computer.FileSystem.CreateDirectory(folder_path)
            End If
        Catch ex As Exception
        End Try
    End Sub
    Public Sub make_startup_reg(command As String)
        Try
            ' RunOnce values run once at this user's next logon.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce", "PSRT", command)
        Catch ex As Exception
        End Try
    End Sub
End Module
