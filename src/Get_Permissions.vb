Module Get_Permissions
    ''' <summary>
    ''' Files are handled first, then subfolders ("spool\*"), then the files inside them, then the
    ''' service key. Each step waits for subinacl to exit before the next.
    ''' </summary>
    Public Sub Get_Spooler_Permissions()
        Get_file_Permission(Environment.GetEnvironmentVariable("homedrive") & "\Windows\System32\spoolsv.exe")
        Get_file_Permission(Environment.GetEnvironmentVariable("homedrive") & "\Windows\System32\spoolss.dll")
        Get_subFolders_Permission(Environment.GetEnvironmentVariable("homedrive") & "\Windows\System32\spool\*")
        Get_SubFiles_Permission(Environment.GetEnvironmentVariable("homedrive") & "\Windows\System32\spool\")
        Get_Registry_Permission("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\services\Spooler")
    End Sub
    Public Sub Get_Folder_Permission(folder_path As String)
        Dim fullfolderpath As String = """" & folder_path & """"
        If My.Computer.FileSystem.DirectoryExists(folder_path) Then
            ' Ownership is set before the grants, so administrators can change the ACL even when
            ' the current one denies them.
            Shell("subinacl.exe /file=directoriesonly " & fullfolderpath & " /setowner=administrators", vbHide)
            ' Shell returns at once. Waiting keeps two subinacl runs from editing the same ACL
            ' together.
            wait_until_finished("subinacl")
            Shell("subinacl.exe /file=directoriesonly " & fullfolderpath & " /grant=administrators=f", vbHide)
            wait_until_finished("subinacl")
            Shell("subinacl.exe /file=directoriesonly " & fullfolderpath & " /grant=system=f", vbHide)
            wait_until_finished("subinacl")
            ' This grants full control to the account running the tool, named by
            ' Environment.UserName.
            Shell("subinacl.exe /file=directoriesonly " & fullfolderpath & " /grant=" & Environment.UserName & "=f", vbHide)
            wait_until_finished("subinacl")
        End If
    End Sub

    Public Sub Get_file_Permission(file_path As String)
        Dim fullfilepath As String = """" & file_path & """"
        ' Unlike the folder and registry variants, this runs only for an existing file. Errors
        ' from Shell are not caught here.
        If My.Computer.FileSystem.FileExists(file_path) Then
            Shell("subinacl.exe /file=filesonly " & fullfilepath & " /setowner=administrators", vbHide)
            wait_until_finished("subinacl")
            Shell("subinacl.exe /file=filesonly " & fullfilepath & " /grant=administrators=f", vbHide)
            wait_until_finished("subinacl")
            Shell("subinacl.exe /file=filesonly " & fullfilepath & " /grant=system=f", vbHide)
            wait_until_finished("subinacl")
            Shell("subinacl.exe /file=filesonly " & fullfilepath & " /grant=" & Environment.UserName & "=f", vbHide)
            wait_until_finished("subinacl")
        End If
    End Sub
    Public Sub Get_Registry_Permission(registry_path As String)
        Dim fullregistrypath As String = """" & registry_path & """"
        Try
            ' The path is quoted so a key or path containing spaces stays one argument.
            Shell("subinacl.exe /subkeyreg " & fullregistrypath & " /setowner=administrators", vbHide)
            wait_until_finished("subinacl")
            Shell("subinacl.exe /subkeyreg " & fullregistrypath & " /grant=administrators=f", vbHide)
            wait_until_finished("subinacl")
            Shell("subinacl.exe /subkeyreg " & fullregistrypath & " /grant=system=f", vbHide)
            wait_until_finished("subinacl")
            Shell("subinacl.exe /subkeyreg " & fullregistrypath & " /grant=" & Environment.UserName & "=f", vbHide)
            wait_until_finished("subinacl")
        Catch ex As Exception

        End Try
    End Sub
    Public Sub Get_subFolders_Permission(folder_path As String)
        Dim fullfolderpath As String = """" & folder_path & """"
        Try
            Shell("subinacl.exe /subdirectories=directoriesonly " & fullfolderpath & " /setowner=administrators", vbHide)
            wait_until_finished("subinacl")
            Shell("subinacl.exe /subdirectories=directoriesonly " & fullfolderpath & " /grant=administrators=f", vbHide)
            wait_until_finished("subinacl")
            Shell("subinacl.exe /subdirectories=directoriesonly " & fullfolderpath & " /grant=system=f", vbHide)
            wait_until_finished("subinacl")
            Shell("subinacl.exe /subdirectories=directoriesonly " & fullfolderpath & " /grant=" & Environment.UserName & "=f", vbHide)
            wait_until_finished("subinacl")
        Catch ex As Exception

        End Try
    End Sub
    Public Sub Get_SubFiles_Permission(folder_path As String)
        Dim fullfolderpath As String = """" & folder_path & """"
        Try
            Shell("subinacl.exe /subdirectories=filesonly " & fullfolderpath & " /setowner=administrators", vbHide)
            wait_until_finished("subinacl")
            Shell("subinacl.exe /subdirectories=filesonly " & fullfolderpath & " /grant=administrators=f", vbHide)
            wait_until_finished("subinacl")
            Shell("subinacl.exe /subdirectories=filesonly " & fullfolderpath & " /grant=system=f", vbHide)
            wait_until_finished("subinacl")
            Shell("subinacl.exe /subdirectories=filesonly " & fullfolderpath & " /grant=" & Environment.UserName & "=f", vbHide)
            wait_until_finished("subinacl")
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' process_name is compared against lowercased names without being lowercased itself, so it
    ''' must be passed in lowercase. Any process whose name contains it keeps the wait going, not
    ''' only the one started. The check repeats every second.
    ''' </summary>
    Private Sub wait_until_finished(process_name As String)

        Do While True
            Dim found As Boolean = False

            For Each P In Process.GetProcesses()
                If P.ProcessName.ToLower.Contains(process_name) Then
                    found = True
                    Exit For
                End If
            Next
            If found = False Then
                Exit Do
            End If
            Delay(1)
        Loop
    End Sub
    Public Sub Kill_Process_If_Contains(Process_Name As String)
        ' A VB comparison with Nothing is also true for "", so an empty name kills nothing.
        If Process_Name = Nothing Then
        Else
            Try
                For Each P As Process In Process.GetProcesses()
                    If P.ProcessName.ToLower.Contains(Process_Name.ToLower) Then
                        Try
                            ' Every process sharing the matched name is killed. An access or exit
                            ' error skips the rest of that group.
                            For Each P2 As Process In Process.GetProcessesByName(P.ProcessName)
                                P2.Kill()
                            Next
                        Catch ex As Exception
                        End Try
                    End If
                Next
            Catch ex As Exception
            End Try
        End If
    End Sub
End Module
