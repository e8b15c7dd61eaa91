' Detects where two browser executables are installed, fills empty Internet Explorer and
' start-menu registry values with Google-based defaults, and offers a registry-based reset of the
' MicrosoftEdge entry. get_brow_status probes fixed Program Files locations on the home drive and
' publishes the results in the module's public path fields. IE_defult_valueset walks a fixed list
' of registry locations and hands each write to Setvalue_Function_if_got_Empty, which fills only
' values that already exist and are empty, or to Set_SearchScope_if_got_Empty, which also writes a
' Google search-scope subkey. Every helper turns a full path such as
' HKEY_CURRENT_USER\Software\... into a hive object and opens the subkey writable, swallowing
' exceptions so that a missing key or denied access skips the write. Reset_edge asks the user
' first, then deletes the MicrosoftEdge key and judges success by whether that key is gone.
Imports Microsoft.Win32

Module Browsers
    ''' <summary>
    ''' get_brow_status sets Brow_MF_exe_path and Brow_GC_exe_path to a full executable path, or to
    ''' Nothing when neither Program Files folder contains the file.
    ''' </summary>
    Public Brow_MF_exe_path As String = Nothing
    Public Brow_GC_exe_path As String = Nothing
    Public Brow_IE_exe_path As String = Nothing
    Public Brow_MF_Version As String = Nothing
    Public Brow_GC_Version As String = Nothing
    Public Brow_IE_Version As String = Nothing
    Public Brow_IE_Edge_Version As String = Nothing
    Dim Path1 As New List(Of String)()
    ''' <summary>
    ''' Entry point that only refreshes the detected executable paths.
    ''' </summary>
    Sub main()
        get_brow_status()
    End Sub
    ''' <summary>
    ''' The 64-bit Program Files folder is probed before Program Files (x86), so when both copies
    ''' exist the first one wins. Each browser has its own Try, so a failure on one does not stop
    ''' the other, and a swallowed exception leaves that field at its previous value.
    ''' </summary>
    Public Sub get_brow_status()
        Try
            ' The drive comes from the homedrive variable, so C: gives C:\Program Files\Mozilla
            ' Firefox\firefox.exe. If the variable is unset, & treats Nothing as an empty string
            ' and the path starts with a backslash.
            If My.Computer.FileSystem.FileExists(Environment.GetEnvironmentVariable("homedrive") & "\Program Files\Mozilla Firefox\firefox.exe") = True Then
                Brow_MF_exe_path = Environment.GetEnvironmentVariable("homedrive") & "\Program Files\Mozilla Firefox\firefox.exe"
            Else
                If My.Computer.FileSystem.FileExists(Environment.GetEnvironmentVariable("homedrive") & "\Program Files (x86)\Mozilla Firefox\firefox.exe") Then
                    Brow_MF_exe_path = Environment.GetEnvironmentVariable("homedrive") & "\Program Files (x86)\Mozilla Firefox\firefox.exe"
                Else
                    Brow_MF_exe_path = Nothing
                End If
            End If
        Catch ex As Exception

        End Try
        Try
            If My.Computer.FileSystem.FileExists(Environment.GetEnvironmentVariable("homedrive") & "\Program Files\Google\Chrome\Application\chrome.exe") = True Then
                Brow_GC_exe_path = Environment.GetEnvironmentVariable("homedrive") & "\Program Files\Google\Chrome\Application\chrome.exe"
            Else
                If My.Computer.FileSystem.FileExists(Environment.GetEnvironmentVariable("homedrive") & "\Program Files (x86)\Google\Chrome\Application\chrome.exe") Then
                    Brow_GC_exe_path = Environment.GetEnvironmentVariable("homedrive") & "\Program Files (x86)\Google\Chrome\Application\chrome.exe"
                Else
                    Brow_GC_exe_path = Nothing
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fills the start, search and redirect values first, then the start-menu open commands, then
    ''' the default search scope. The HKEY_LOCAL_MACHINE WOW6432Node copies are always visited, but
    ''' the HKEY_CURRENT_USER ones only when OScheck.Bit_Artchitechture is exactly "x64". Values
    ''' that are missing or already hold data are left alone; the search-scope entry is the only
    ''' place where data is written regardless.
    ''' </summary>
    Public Sub IE_defult_valueset()
        'HKEY_LOCAL_MACHINE\Software\Microsoft\Internet Explorer\Main
        'Start Page
        Setvalue_Function_if_got_Empty("HKEY_LOCAL_MACHINE\Software\Microsoft\Internet Explorer\Main", "Start Page", "http://www.google.com", RegistryValueKind.String)
        'Search Page
        Setvalue_Function_if_got_Empty("HKEY_LOCAL_MACHINE\Software\Microsoft\Internet Explorer\Main", "Search Page", "http://www.google.com", RegistryValueKind.String)
        'Search Bar
        Setvalue_Function_if_got_Empty("HKEY_LOCAL_MACHINE\Software\Microsoft\Internet Explorer\Main", "Search Bar", "http://www.google.com", RegistryValueKind.String)
        'Start Page Redirect Cache
        Setvalue_Function_if_got_Empty("HKEY_LOCAL_MACHINE\Software\Microsoft\Internet Explorer\Main", "Start Page Redirect Cache", "http://www.google.com", RegistryValueKind.String)

        'HKEY_LOCAL_MACHINE\Software\WOW6432Node\Microsoft\Internet Explorer\Main
        'Start Page
        Setvalue_Function_if_got_Empty("HKEY_LOCAL_MACHINE\Software\WOW6432Node\Microsoft\Internet Explorer\Main", "Start Page", "http://www.google.com", RegistryValueKind.String)
        'Search Page
        Setvalue_Function_if_got_Empty("HKEY_LOCAL_MACHINE\Software\WOW6432Node\Microsoft\Internet Explorer\Main", "Search Page", "http://www.google.com", RegistryValueKind.String)
        'Search Bar
        Setvalue_Function_if_got_Empty("HKEY_LOCAL_MACHINE\Software\WOW6432Node\Microsoft\Internet Explorer\Main", "Search Bar", "http://www.google.com", RegistryValueKind.String)
        'Start Page Redirect Cache
        Setvalue_Function_if_got_Empty("HKEY_LOCAL_MACHINE\Software\WOW6432Node\Microsoft\Internet Explorer\Main", "Start Page Redirect Cache", "http://www.google.com", RegistryValueKind.String)

        'HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\Main
        'Start Page
        Setvalue_Function_if_got_Empty("HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\Main", "Start Page", "http://www.google.com", RegistryValueKind.String)
        'Search Page
        Setvalue_Function_if_got_Empty("HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\Main", "Search Page", "http://www.google.com", RegistryValueKind.String)
        'Search Bar
        Setvalue_Function_if_got_Empty("HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\Main", "Search Bar", "http://www.google.com", RegistryValueKind.String)
        'Start Page Redirect Cache
        Setvalue_Function_if_got_Empty("HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\Main", "Start Page Redirect Cache", "http://www.google.com", RegistryValueKind.String)

        'HKEY_CURRENT_USER\Software\WOW6432Node\Microsoft\Internet Explorer\Main if 64bit OS
        If OScheck.Bit_Artchitechture = "x64" Then
            'Start Page
            Setvalue_Function_if_got_Empty("HKEY_CURRENT_USER\Software\WOW6432Node\Microsoft\Internet Explorer\Main", "Start Page", "http://www.google.com", RegistryValueKind.String)
            'Search Page
            Setvalue_Function_if_got_Empty("HKEY_CURRENT_USER\Software\WOW6432Node\Microsoft\Internet Explorer\Main", "Search Page", "http://www.google.com", RegistryValueKind.String)
            'Search Bar
            Setvalue_Function_if_got_Empty("HKEY_CURRENT_USER\Software\WOW6432Node\Microsoft\Internet Explorer\Main", "Search Bar", "http://www.google.com", RegistryValueKind.String)
            'Start Page Redirect Cache
            Setvalue_Function_if_got_Empty("HKEY_CURRENT_USER\Software\WOW6432Node\Microsoft\Internet Explorer\Main", "Start Page Redirect Cache", "http://www.google.com", RegistryValueKind.String)
        End If

        'IE,FF,Chrome reset
        Setvalue_Function_if_got_Empty("HKEY_LOCAL_MACHINE\SOFTWARE\Clients\StartMenuInternet\Iexplore.exe\shell\open\command", "", """" & IE_programfile_path & "iexplore.exe""", RegistryValueKind.String)
        ' Each command is the program-folder value joined directly to the exe name and wrapped in
        ' quotes, so that value must end in a backslash: C:\Program Files\Internet Explorer\ gives
        ' "C:\Program Files\Internet Explorer\iexplore.exe". The empty value name targets the
        ' key's default value, which is written only if it already exists and is empty.
        Setvalue_Function_if_got_Empty("HKEY_LOCAL_MACHINE\SOFTWARE\Clients\StartMenuInternet\firefox.exe\shell\open\command", "", """" & Firefox_programfile_path & "firefox.exe""", RegistryValueKind.String)
        Setvalue_Function_if_got_Empty("HKEY_LOCAL_MACHINE\SOFTWARE\Clients\StartMenuInternet\Google Chrome\shell\open\command", "", """" & chrome_programfile_path & "chrome.exe""", RegistryValueKind.String)

        ' Same three command keys in the 32-bit registry view, only on x64.
        If OScheck.Bit_Artchitechture = "x64" Then
            'IE,FF,Chrome reset
            Setvalue_Function_if_got_Empty("HKEY_LOCAL_MACHINE\SOFTWARE\WOW6432Node\Clients\StartMenuInternet\Iexplore.exe\shell\open\command", "", """" & IE_programfile_path & "iexplore.exe""", RegistryValueKind.String)
            Setvalue_Function_if_got_Empty("HKEY_LOCAL_MACHINE\SOFTWARE\WOW6432Node\Clients\StartMenuInternet\firefox.exe\shell\open\command", "", """" & Firefox_programfile_path & "firefox.exe""", RegistryValueKind.String)
            Setvalue_Function_if_got_Empty("HKEY_LOCAL_MACHINE\SOFTWARE\WOW6432Node\Clients\StartMenuInternet\Google Chrome\shell\open\command", "", """" & chrome_programfile_path & "chrome.exe""", RegistryValueKind.String)
        End If


        ' Points DefaultScope at the fixed scope GUID and writes that scope's entry, in both hives
        ' and, on x64, in their WOW6432Node views.
        Set_SearchScope_if_got_Empty("HKEY_LOCAL_MACHINE\Software\Microsoft\Internet Explorer\SearchScopes", "DefaultScope", "{67C334C0-408D-4E6D-B5A7-0ADD6AFFA252}")
        Set_SearchScope_if_got_Empty("HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\SearchScopes", "DefaultScope", "{67C334C0-408D-4E6D-B5A7-0ADD6AFFA252}")
        If OScheck.Bit_Artchitechture = "x64" Then
            Set_SearchScope_if_got_Empty("HKEY_LOCAL_MACHINE\Software\WOW6432Node\Microsoft\Internet Explorer\SearchScopes", "DefaultScope", "{67C334C0-408D-4E6D-B5A7-0ADD6AFFA252}")
            Set_SearchScope_if_got_Empty("HKEY_CURRENT_USER\Software\WOW6432Node\Microsoft\Internet Explorer\SearchScopes", "DefaultScope", "{67C334C0-408D-4E6D-B5A7-0ADD6AFFA252}")
        End If


    End Sub

    ''' <summary>
    ''' Writes Value_Data only when the key opens, the value exists, and the value compares equal to
    ''' Nothing. A missing key, a missing value or a non-empty value leaves the registry unchanged,
    ''' and no key or value is ever created. FullPath must start with one of the five full hive
    ''' names, not a short form such as HKLM; otherwise root stays Nothing and nothing happens.
    ''' </summary>
    Private Sub Setvalue_Function_if_got_Empty(ByVal FullPath As String, ByVal value_name As String, ByVal Value_Data As String, ByVal type As RegistryValueKind)
        Dim subKey As Microsoft.Win32.RegistryKey = Nothing
        Dim root As Microsoft.Win32.RegistryKey = Nothing
        Dim subKeyString As String = String.Empty

        Try
            ' The hive name on the left of the backslash selects the root object below, and the
            ' remainder is opened relative to that root.
            Dim rootKeyString As String = SearchEngine_for_registry.LeftOf(FullPath, "\")
            subKeyString = SearchEngine_for_registry.RightOf(FullPath, "\")
            Select Case rootKeyString
                Case "HKEY_CLASSES_ROOT"
                    root = Microsoft.Win32.Registry.ClassesRoot

                Case "HKEY_CURRENT_USER"
                    root = Microsoft.Win32.Registry.CurrentUser

                Case "HKEY_LOCAL_MACHINE"
                    root = Microsoft.Win32.Registry.LocalMachine

                Case "HKEY_CURRENT_CONFIG"
                    root = Microsoft.Win32.Registry.CurrentConfig

                Case "HKEY_USERS"
                    root = Microsoft.Win32.Registry.Users
            End Select

            If root IsNot Nothing Then
                ' A writable open under HKEY_LOCAL_MACHINE can throw without elevated rights. The
                ' Catch swallows it and subKey stays Nothing, so the next block skips the write.
                subKey = root.OpenSubKey(subKeyString, True)
            End If
        Catch ex As Exception

        End Try
        Try
            ' The first GetValue rules out a missing value, so existing values are the only ones
            ' ever written. The second test uses = Nothing, which VB's loose comparison treats as
            ' true for an empty string. For example, a Start Page of "" is replaced with the
            ' Google address, while one that already holds a URL is kept.
            If subKey IsNot Nothing AndAlso subKey.GetValue(value_name) IsNot Nothing Then
                If subKey.GetValue(value_name) = Nothing Then
                    subKey.SetValue(value_name, Value_Data, type)
                End If
            End If
        Catch ex As Exception

        End Try
        Try
            ' Closing in its own Try runs even when the write above failed, so the handle opened
            ' here is always released.
            If subKey IsNot Nothing Then subKey.Close()
        Catch ex1 As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Opens the scope-list key only to confirm it exists and is writable. If it is, DefaultScope
    ''' is filled through Setvalue_Function_if_got_Empty, and then the Google entry is written under
    ''' a subkey named after Value_Data. Unlike DefaultScope, those entry values are overwritten
    ''' even when they already hold data, and My.Computer.Registry.SetValue creates the subkey if it
    ''' is missing.
    ''' </summary>
    Private Sub Set_SearchScope_if_got_Empty(ByVal Fullpath As String, ByVal value_name As String, ByVal Value_Data As String)
        Dim subKey As Microsoft.Win32.RegistryKey = Nothing
        Dim root As Microsoft.Win32.RegistryKey = Nothing
        Dim subKeyString As String = String.Empty

        Try
            Dim rootKeyString As String = SearchEngine_for_registry.LeftOf(Fullpath, "\")
            subKeyString = SearchEngine_for_registry.RightOf(Fullpath, "\")
            Select Case rootKeyString
                Case "HKEY_CLASSES_ROOT"
                    root = Microsoft.Win32.Registry.ClassesRoot

                Case "HKEY_CURRENT_USER"
                    root = Microsoft.Win32.Registry.CurrentUser

                Case "HKEY_LOCAL_MACHINE"
                    root = Microsoft.Win32.Registry.LocalMachine

                Case "HKEY_CURRENT_CONFIG"
                    root = Microsoft.Win32.Registry.CurrentConfig

                Case "HKEY_USERS"
                    root = Microsoft.Win32.Registry.Users
            End Select

            If root IsNot Nothing Then
                subKey = root.OpenSubKey(subKeyString, True)
            End If
        Catch ex As Exception

        End Try
        Try
            If subKey IsNot Nothing Then
                ' RegistryKey.ToString() returns the key's full name, beginning with the hive
                ' name, which is the format the helper parses. The helper opens and closes its own
                ' handle.
                Setvalue_Function_if_got_Empty(subKey.ToString(), value_name, Value_Data, RegistryValueKind.String)
                ' A Nothing value name sets the key's default value. All seven writes share one
                ' Try, so the first failure skips the rest, while subKey is still closed below.
                Try
                    'Start Page
                    My.Computer.Registry.SetValue(Fullpath & "\" & Value_Data, Nothing, "Google", RegistryValueKind.String)
                    My.Computer.Registry.SetValue(Fullpath & "\" & Value_Data, "DisplayName", "Google", RegistryValueKind.String)
                    My.Computer.Registry.SetValue(Fullpath & "\" & Value_Data, "FaviconPath", "http://www.google.com/favicon.ico", RegistryValueKind.String)
                    My.Computer.Registry.SetValue(Fullpath & "\" & Value_Data, "FaviconURL", "http://www.google.com/favicon.ico", RegistryValueKind.String)
                    My.Computer.Registry.SetValue(Fullpath & "\" & Value_Data, "OSDFileURL", "http://www.iegallery.com/en-us/AddOns/DownloadAddOn?resourceId=813", RegistryValueKind.String)
                    My.Computer.Registry.SetValue(Fullpath & "\" & Value_Data, "SuggestionsURL", "http://clients5.google.com/complete/search?q={searchTerms}&client=ie8&mw={ie:maxWidth}&sh={ie:sectionHeight}&rh={ie:rowHeight}&inputencoding={inputEncoding}&outputencoding={outputEncoding}", RegistryValueKind.String)
                    My.Computer.Registry.SetValue(Fullpath & "\" & Value_Data, "URL", "http://www.google.com/search?q={searchTerms}&sourceid=ie7&rls=com.microsoft:{language}:{referrer:source}&ie={inputEncoding?}&oe={outputEncoding?}", RegistryValueKind.String)
                Catch ex As Exception

                End Try

                subKey.Close()
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Choosing No returns without touching the registry. Choosing Yes deletes the MicrosoftEdge
    ''' subkey tree under the container storage key in HKEY_CLASSES_ROOT and reports the result in a
    ''' message box.
    ''' </summary>
    Sub Reset_edge()
        Dim result = MsgBox("Click on [YES] button to reset your MS Edge browser or click on [NO] if you don't want to reset.", MsgBoxStyle.YesNo)
        If result = MsgBoxResult.Yes Then
            Dim Reg_Location As String = "HKEY_CLASSES_ROOT\Local Settings\Software\Microsoft\Windows\CurrentVersion\AppContainer\Storage\microsoft.microsoftedge_8wekyb3d8bbwe\"
            Dim Entry As String = "MicrosoftEdge"
            ' Records the target key and current step in p_CurrentLocation and p_Current_Status
            ' before any registry work starts.
            p_CurrentLocation = Reg_Location & Entry
            p_Current_Status = "Removing Registry Keys"

            Dim key As Microsoft.Win32.RegistryKey = Nothing
            Dim root As Microsoft.Win32.RegistryKey = Nothing
            Dim subKeyString As String = String.Empty
            ' Resolves the hive the same way as the helpers above. A failed or denied writable
            ' open leaves key as Nothing, which is then reported as the browser not being found.
            Try
                Dim rootKeyString As String = SearchEngine_for_registry.LeftOf(Reg_Location, "\")
                subKeyString = SearchEngine_for_registry.RightOf(Reg_Location, "\")
                Select Case rootKeyString
                    Case "HKEY_CLASSES_ROOT"
                        root = Microsoft.Win32.Registry.ClassesRoot

                    Case "HKEY_CURRENT_USER"
                        root = Microsoft.Win32.Registry.CurrentUser

                    Case "HKEY_LOCAL_MACHINE"
                        root = Microsoft.Win32.Registry.LocalMachine

                    Case "HKEY_CURRENT_CONFIG"
                        root = Microsoft.Win32.Registry.CurrentConfig

                    Case "HKEY_USERS"
                        root = Microsoft.Win32.Registry.Users
                End Select


                If root IsNot Nothing Then
                    key = root.OpenSubKey(subKeyString, True)
                End If
            Catch ex As Exception

            End Try

            If key Is Nothing Then
                MsgBox("Not found MS Edge browser in this computer.", vbInformation)
                Exit Sub
            End If


            Try
                ' Errors from the delete are swallowed; the check below decides whether the reset
                ' succeeded.
                key.DeleteSubKeyTree(Entry)
            Catch ex As Exception
            End Try

            Dim del As Boolean = False
            Try
                ' Success means the entry can no longer be opened, so an entry that was already
                ' absent before the delete is also reported as reset.
                If key.OpenSubKey(Entry) Is Nothing Then
                    del = True
                End If
            Catch ex As Exception

            End Try

            If del Then
                MsgBox("MS Edge has been sucessfully resetted!", vbInformation)

            Else
                MsgBox("Failed to reset MS Edge browser.", vbCritical)
            End If
        End If
    End Sub

End Module
