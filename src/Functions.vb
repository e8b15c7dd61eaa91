Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.IO
Module Functions
    Public StatusOfCancel As Boolean = False
    Public p_CurrentLocation As String = "Current Path"
    Public p_Current_Status As String = "Current Status"
    Public P_Progressbar_Value As Integer = 0
    Public Sub RenameStart(ByVal path1 As String, ByVal oldfilename As String, ByVal newfilename As String)
        Try
            If My.Computer.FileSystem.FileExists(path1 + newfilename) = True And My.Computer.FileSystem.FileExists(path1 + oldfilename) = True Then
                My.Computer.FileSystem.DeleteFile(path1 + newfilename)
            End If
        Catch ex As Exception
        End Try
        Try
            If My.Computer.FileSystem.FileExists(path1 + oldfilename) Then
                My.Computer.FileSystem.RenameFile(path1 + oldfilename, newfilename)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Backupstart(ByVal filename As String, ByVal path1 As String, ByVal backupfoldername As String)
        Try
            If My.Computer.FileSystem.DirectoryExists(Startup.Backup_Directory_Path + "\" + backupfoldername) Then
            Else
                My.Computer.FileSystem.CreateDirectory(Startup.Backup_Directory_Path + "\" + backupfoldername)
            End If
        Catch ex As Exception
        End Try
        Try
            If My.Computer.FileSystem.FileExists(Startup.Backup_Directory_Path + "\" + backupfoldername + "\" + filename) Then
            Else
                If My.Computer.FileSystem.FileExists(path1 + filename) Then
                    My.Computer.FileSystem.CopyFile(path1 + filename, Startup.Backup_Directory_Path + "\" + backupfoldername + "\" + filename)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub


    Public Sub Delay(ByVal dblSecs As Double)
        Try
            Now.AddSeconds(1.0 / 86400.0)
            Dim endTime As DateTime = Now.AddSeconds(1.0 / 86400.0).AddSeconds(dblSecs)
            Do While Now <= endTime
                Application.DoEvents()
            Loop
        Catch ex As Exception
        End Try
    End Sub


    Public Sub copystart(ByVal soruce_fullpath As String, ByVal destiation_dir As String)
        Try
            My.Computer.FileSystem.CopyFile(soruce_fullpath, destiation_dir, True)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub make_dir_if_not_exist(ByVal path1 As String)
        Try
            If My.Computer.FileSystem.DirectoryExists(path1) Then
            Else
                My.Computer.FileSystem.CreateDirectory(path1)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub killprocess_old(ByVal processname As String, ByVal timetoDelay As String)
        Try
            Dim p As Process() = Process.GetProcessesByName(processname)
            Array.ForEach(Of Process)(p, (Sub(p1 As Process)
                                              p1.Kill()
                                          End Sub))
        Catch ex As Exception
        End Try
        Delay(CDbl(timetoDelay))
    End Sub

    Public Sub Backup_folder_start(ByVal source_dir_path As String, ByVal destination_dir_Path As String)
        Try
            If My.Computer.FileSystem.DirectoryExists(destination_dir_Path) Then
            Else
                Copy_folder_Start(source_dir_path, destination_dir_Path)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Copy_folder_Start(ByVal soruce_path As String, ByVal destiation_path As String)
        Try
            My.Computer.FileSystem.CopyDirectory(soruce_path, destiation_path, True)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Backup_file_start(ByVal filename As String, ByVal source_location As String, ByVal destination_location As String)
        Try
            If My.Computer.FileSystem.DirectoryExists(destination_location) Then
            Else
                My.Computer.FileSystem.CreateDirectory(destination_location)
            End If
            If My.Computer.FileSystem.FileExists(source_location + "\" + filename) = True And My.Computer.FileSystem.FileExists(destination_location + "\" + filename) = False Then
                Copy_file_Start(source_location + "\" + filename, destination_location + "\" + filename)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Copy_file_Start(ByVal soruce_fullpath As String, ByVal destiation_fullpath As String)
        Try
            My.Computer.FileSystem.CopyFile(soruce_fullpath, destiation_fullpath, True)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub KillProcess_old2(ByVal processName As String)
        Try
            Dim myProcessArray As Process() = Process.GetProcessesByName(processName)
            For Each myProcess As Process In myProcessArray
                myProcess.Kill()
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Add_List(ByVal target_variable_list As List(Of String), ByVal Source_variable_list As List(Of String))
        For Each str As String In Source_variable_list
            target_variable_list.Add(str)
        Next
    End Sub

    Public Sub Write_text_to_a_file(ByVal Text_to_write As String, ByVal Filename_Withpath As String)
        Try
            Dim txt2 As String = Text_to_write + vbNewLine
            My.Computer.FileSystem.WriteAllText(Filename_Withpath, txt2, True)
        Catch ex As Exception
        End Try
        Text_to_write = Nothing
    End Sub

    Dim remainsdeletefiles As New List(Of String)
    Dim remainsdeletefolders As New List(Of String)
    Dim countupdate As Integer

    Public temptext As String

    Public Function ConvertTime(ByVal ts As TimeSpan) As String
        Dim _ReturnString As String = "00:00"
        If ts.Hours > 0 Then
            _ReturnString = String.Format("{0:0#}", ts.Hours) & ":" & String.Format("{0:0#}", ts.Minutes) & ":" & String.Format("{0:0#}", ts.Seconds)
        Else
            _ReturnString = String.Format("{0:0#}", ts.Minutes) & ":" & String.Format("{0:0#}", ts.Seconds)
        End If
        Return _ReturnString
    End Function

End Module
