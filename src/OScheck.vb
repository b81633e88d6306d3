Imports Microsoft.Win32
Module OScheck

    Public ReadOnly Property OSVersion() As String
        Get
            ' Returns "Unknown" only when the key itself is missing.
            Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion")
                If regKey Is Nothing Then
                    Return "Unknown"
                Else
                    Return CStr(regKey.GetValue("productname"))
                End If
            End Using
        End Get
    End Property
    Public ReadOnly Property system_structure() As String
        Get
            ' Any identifier without a lowercase "x86" gives "x64", e.g. "Intel64 Family 6". The
            ' key must exist, or the lookup throws.
            Using regKey As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("Hardware\Description\System\CentralProcessor\0")
                Dim Value As String = regKey.GetValue("Identifier").ToString
                If Value.Contains("x86") Then
                    Return "x86"
                Else
                    Return "x64"
                End If
            End Using
        End Get
    End Property
    Public OS_version_found As String = Nothing
    Public Bit_Artchitechture As String = Nothing
    Public ReadOnly Property VersionNumber() As String
        Get
            Dim version As String = OSVersion.ToLower & " "
            ' Matches need a space on both sides; the one added at the end lets a name that ends at
            ' the version, like "Microsoft Windows XP", match too. "Windows 8.1 Pro" skips " 8 "
            ' because "8" is followed by ".".
            If version.Contains(" xp ") Then
                Return "windows xp"
            ElseIf version.Contains(" vista ") Then
                Return "windows vista"
            ElseIf version.Contains(" 7 ") Then
                Return "windows 7"
            ElseIf version.Contains(" 8 ") Then
                Return "windows 8"
            ElseIf version.Contains(" 8.1 ") Then
                Return "windows 8.1"
            ElseIf version.Contains(" 2003") Then
                Return "windows 2003"
            ElseIf version.Contains(" 2008") Then
                Return "windows 2008"
            Else
                Return "Unknown"
            End If
        End Get
    End Property
End Module
