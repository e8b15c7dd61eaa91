<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One sandbox for the whole test run: the Windows folders the program reads from environment
''' variables, Mono's HKEY_LOCAL_MACHINE (in MONO_REGISTRY_PATH; tests.runsettings moves
''' HKEY_CURRENT_USER by HOME), the keys OScheck reads, and the update server stand-in reached through
''' http_proxy, from which Database.Main loads the definitions as the update worker does.
''' </summary>
Module Sandbox
    Public Root As String
    Private ReadOnly Lock As New Object

    Public Sub Ready()
        SyncLock Lock
            If Root IsNot Nothing Then Return
            Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "adware-tool-tests", "sandbox")
            If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
            Set_Folder("HOMEDRIVE", folder)
            Set_Folder("ProgramFiles", folder, "Program Files")
            Set_Folder("ProgramData", folder, "ProgramData")
            Set_Folder("SystemRoot", folder, "Windows")
            Set_Folder("USERPROFILE", folder, "Users", "user")
            Set_Folder("APPDATA", folder, "Users", "user", "AppData", "Roaming")
            Set_Folder("LOCALAPPDATA", folder, "Users", "user", "AppData", "Local")
            Set_Folder("temp", folder, "Users", "user", "AppData", "Local", "Temp")
            Set_Folder("MONO_REGISTRY_PATH", folder, "registry")
            For Each location As String() In {New String() {"Windows", "System32"}, New String() {"Users", "user", "Desktop"}, _
                                              New String() {"Users", "user", "AppData", "Local", "Google", "Chrome", "User Data", "Default"}}
                IO.Directory.CreateDirectory(Path_In(folder, location))
            Next
            Registry_Set("HKEY_LOCAL_MACHINE\Hardware\Description\System\CentralProcessor\0", "Identifier", "Intel64 Family 6 Model 85 Stepping 7")
            Registry_Set("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "productname", "Windows 10 Pro")
            For Each key_path As String In {"HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run", "HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\Main", _
                                            "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall", "HKEY_CLASSES_ROOT\CLSID"}
                Registry_Set(key_path, "ZqSeed", "")
            Next

            Dim server As Net.Sockets.TcpListener = UpdateServer.UpdateServer.Start(0, Definitions_File)
            Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & CType(server.LocalEndpoint, Net.IPEndPoint).Port)
            Load_Definitions()
            Root = folder
        End SyncLock
    End Sub

    Public ReadOnly Property Definitions_File As String
        Get
            Return IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "UpdateServer", "definitions.xml"))
        End Get
    End Property

    Private Sub Set_Folder(ByVal variable As String, ByVal folder As String, ByVal ParamArray parts As String())
        Dim full_path As String = Path_In(folder, parts)
        IO.Directory.CreateDirectory(full_path)
        Environment.SetEnvironmentVariable(variable, full_path)
    End Sub

    ''' <summary>
    ''' A path below a folder, or below the folder an environment variable names.
    ''' </summary>
    Public Function Path_In(ByVal folder As String, ByVal ParamArray parts As String()) As String
        Dim full_path As String = If(Environment.GetEnvironmentVariable(folder), folder)
        For Each part As String In parts
            full_path = IO.Path.Combine(full_path, part)
        Next
        Return full_path
    End Function

    ''' <summary>
    ''' Creates a file, and its folder, with the given text.
    ''' </summary>
    Public Function Make_File(ByVal text As String, ByVal folder As String, ByVal ParamArray parts As String()) As String
        Dim full_path As String = Path_In(folder, parts)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(full_path))
        IO.File.WriteAllText(full_path, text)
        Return full_path
    End Function

    ''' <summary>
    ''' Writes a value and closes its key, which makes Mono save it at once.
    ''' </summary>
    Public Sub Registry_Set(ByVal key_path As String, ByVal value_name As String, ByVal value_data As Object)
        Dim hive As Microsoft.Win32.RegistryKey = {Microsoft.Win32.Registry.CurrentUser, Microsoft.Win32.Registry.LocalMachine, Microsoft.Win32.Registry.ClassesRoot}.First(Function(root) key_path.StartsWith(root.Name & "\"))
        Using key As Microsoft.Win32.RegistryKey = hive.CreateSubKey(key_path.Substring(hive.Name.Length + 1))
            key.SetValue(value_name, value_data)
        End Using
    End Sub

    ''' <summary>
    ''' The program joins paths with backslashes, which Mono's IO reads as separators; this makes a
    ''' path it wrote comparable with one the tests built.
    ''' </summary>
    Public Function Normalized(ByVal full_path As String) As String
        Dim result As String = full_path.Replace("\", "/")
        While result.Contains("//")
            result = result.Replace("//", "/")
        End While
        Return result
    End Function

    ''' <summary>
    ''' The rows of one of the program's tables as "column 0|column 1|path", paths normalized.
    ''' </summary>
    Public Function Table_Rows(ByVal table_name As String) As List(Of String)
        Dim rows As New List(Of String)
        For Each row As DataRow In local_dataset.Tables(table_name).Rows
            rows.Add(row(0).ToString & "|" & row(1).ToString & "|" & Normalized(row(2).ToString))
        Next
        Return rows
    End Function

    ''' <summary>
    ''' Downloads and loads the definitions over empty lists, as the update worker does when the
    ''' program starts.
    ''' </summary>
    Public Sub Load_Definitions()
        For Each field As Reflection.FieldInfo In GetType(Database).GetFields()
            If field.Name.StartsWith("List_") Then CType(field.GetValue(Nothing), IList).Clear()
        Next
        Update_Status_Count = 0
        Database.Main()
    End Sub

    ''' <summary>
    ''' Readies a scan as if the program had just started on the sandbox as it is now, so that the
    ''' definitions' locations are those the test made; then Startup.Main readies the scan as
    ''' Button_Scan does.
    ''' </summary>
    Public Sub New_Scan(ByVal advanced As Boolean)
        Ready()
        Load_Definitions()
        StatusOfCancel = False
        Advanced_Search_Status = advanced
        Startup.Main()
    End Sub
End Module
