Module Get_Permissions
    Public Sub Get_Folder_Permission(ByVal folder_path As String)
        Dim folder_paths As String = """" + folder_path + """"
        If My.Computer.FileSystem.DirectoryExists(folder_path) Then
            Shell("subinacl.exe /file=directoriesonly " + folder_paths + " /setowner=administrators", vbHide)
            wait_until_finished("subinacl")
            Shell("subinacl.exe /file=directoriesonly " + folder_paths + " /grant=administrators=f", vbHide)
            wait_until_finished("subinacl")
            Shell("subinacl.exe /file=directoriesonly " + folder_paths + " /grant=system=f", vbHide)
            wait_until_finished("subinacl")
            Shell("subinacl.exe /file=directoriesonly " + folder_paths + " /grant=" + Environment.UserName + "=f", vbHide)
            wait_until_finished("subinacl")
        End If
    End Sub
    Public Sub Get_subFolder_Permission(ByVal folder_path As String)
        Dim folder_paths As String = """" + folder_path + """"
        Shell("subinacl.exe /subdirectories=directoriesonly " + folder_paths + " /setowner=administrators", vbHide)
        wait_until_finished("subinacl")
        Shell("subinacl.exe /subdirectories=directoriesonly " + folder_paths + " /grant=administrators=f", vbHide)
        wait_until_finished("subinacl")
        Shell("subinacl.exe /subdirectories=directoriesonly " + folder_paths + " /grant=system=f", vbHide)
        wait_until_finished("subinacl")
        Shell("subinacl.exe /subdirectories=directoriesonly " + folder_paths + " /grant=" + Environment.UserName + "=f", vbHide)
        wait_until_finished("subinacl")
    End Sub

    Public Sub Get_file_Permission(ByVal file_path As String)
        Dim file_paths As String = """" + file_path + """"
        If My.Computer.FileSystem.FileExists(file_path) Then
            Shell("subinacl.exe /file " + file_paths + " /setowner=administrators", vbHide)
            wait_until_finished("subinacl")
            Shell("subinacl.exe /file " + file_paths + " /grant=administrators=f", vbHide)
            wait_until_finished("subinacl")
            Shell("subinacl.exe /file " + file_paths + " /grant=system=f", vbHide)
            wait_until_finished("subinacl")
            Shell("subinacl.exe /file " + file_paths + " /grant=" + Environment.UserName + "=f", vbHide)
            wait_until_finished("subinacl")
        End If
    End Sub
    Public Sub Get_Registry_Permission(ByVal registry_path As String)
        Dim registry_paths As String = """" + registry_path + """"

        Shell("subinacl.exe /subkeyreg " + registry_paths + " /setowner=administrators", vbHide)
        wait_until_finished("subinacl")
        Shell("subinacl.exe /subkeyreg " + registry_paths + " /grant=administrators=f", vbHide)
        wait_until_finished("subinacl")
        Shell("subinacl.exe /subkeyreg " + registry_paths + " /grant=system=f", vbHide)
        wait_until_finished("subinacl")
        Shell("subinacl.exe /subkeyreg " + registry_paths + " /grant=" + Environment.UserName + "=f", vbHide)
        wait_until_finished("subinacl")
    End Sub
    Private Sub wait_until_finished(ByVal process_name As String)


        Dim result As Boolean = True
        Do
            result = False
            Dim processes() As Process = System.Diagnostics.Process.GetProcesses
            Dim running_process As Process
            For Each running_process In processes
                If running_process.ProcessName.ToLower.Contains(process_name) Then
                    result = True
                    Exit For
                End If
            Next
        Loop While result = True
    End Sub
    Public Sub set_folder_attrib(ByVal folderpath As String)
        Try
            SetAttr(folderpath, vbNormal)
        Catch ex As Exception
        End Try
        Try
            Dim folderobj As New System.IO.DirectoryInfo(folderpath)
            folderobj.Attributes = IO.FileAttributes.Normal
        Catch ex As Exception
        End Try
        Try
            System.IO.File.SetAttributes(folderpath, IO.FileAttributes.Normal)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub set_file_attrib(ByVal filepath As String)
        Try
            SetAttr(filepath, vbNormal)
        Catch ex As Exception
        End Try
        Try
            Dim myfile As New System.IO.FileInfo(filepath)
            myfile.Attributes = IO.FileAttributes.Normal
        Catch ex As Exception
        End Try
        Try
            System.IO.File.SetAttributes(filepath, IO.FileAttributes.Normal)
        Catch ex As Exception
        End Try
    End Sub
    Public Sub Kill_Process_If_Contains(ByVal Process_Name As String)
        If Not Process_Name = Nothing Then
            Try
                Dim processes() As Process = System.Diagnostics.Process.GetProcesses
                Dim running_process As Process
                For Each running_process In processes
                    If running_process.ProcessName.ToLower.Contains(Process_Name.ToLower) Then
                        Try
                            Dim myProcessArray As Process() = Process.GetProcessesByName(running_process.ProcessName)
                            For Each myProcess As Process In myProcessArray
                                Try
                                    myProcess.Kill()
                                Catch ex As Exception
                                End Try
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
