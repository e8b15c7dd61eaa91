' Runs the scan on a BackgroundWorker thread, then shows its outcome on the UI thread. DoWork
' calls the file, folder, shortcut, registry and browser searches in turn. It publishes a status
' text and a progress value through shared fields, and returns early when StatusOfCancel is set.
' RunWorkerCompleted reads the rows those searches left in the scan result table of local_dataset,
' fills ListResults, writes the scan logs and clears the cancel and running flags. The panel and
' message shown next depend on Scan_result_found, which this handler sets only when that table has
' at least one row.
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scan_Status stays True from here until the completed handler clears it, including when a
    ''' cancel check exits early.
    ''' </summary>
    Private Sub Worker_for_form1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Worker_for_form1.DoWork
        Scan_Status = True

        ' Cancellation is checked only between stages, so a stage already running finishes before
        ' the flag is noticed; there is no check between the shortcut and registry stages.
        If StatusOfCancel = True Then
            Exit Sub
        End If

        p_Current_Status = "Searching for Files"
        P_Progressbar_Value = 10
        Action_file_search()
        Action_direct_file_finder()

        If StatusOfCancel = True Then
            Exit Sub
        End If

        p_Current_Status = "Searching for Folders"
        P_Progressbar_Value = 40
        Action_folder_search()
        Action_direct_folder_finder()

        If StatusOfCancel = True Then
            Exit Sub
        End If

        p_Current_Status = "Searching for Infected Shortcuts"
        P_Progressbar_Value = 60
        Action_Shortcut_Find()

        p_Current_Status = "Searching in Registry"
        P_Progressbar_Value = 70
        Action_direct_regkey_finder()
        Action_Registry_search()

        If StatusOfCancel = True Then
            Exit Sub
        End If

        p_Current_Status = "Searching for Browser Infection"
        P_Progressbar_Value = 95
        Action_brow_search()
        P_Progressbar_Value = 100

        If StatusOfCancel = True Then
            Exit Sub
        End If

    End Sub

    Private Sub Worker_for_form1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Worker_for_form1.RunWorkerCompleted

        'Here code for, when process or searching has been completed. All variables, lables, label.text and message box, are defined here.
        Dim Elapsed_time_String As String = "Elapsed time: "
        Dim system_startup_message_finish As String = "The scan has been successfully finished. "

        p_Stopwatch.Stop()
        ' The stopwatch milliseconds become a TimeSpan for ConvertTime; for example, 90500 ms
        ' gives 1 minute 30.5 seconds.
        Dim ts As New TimeSpan(0, 0, 0, 0, p_Stopwatch.ElapsedMilliseconds)
        Scan_Elapsed_time = Elapsed_time_String & ConvertTime(ts)
        Label_Stopwatch2.Text = Scan_Elapsed_time
        Label_Stopwatch3.Text = Scan_Elapsed_time
        Active_form1()

        Button_Scan.Enabled = True 'Here enabling buttons
        Button_Logs.Enabled = True
        Button_FeedBack.Enabled = True 'Here feedback button is enabled.
        Button_Uninstall.Enabled = True

        Label_Current_Location.Text = "Finished"
        Label_Current_Status.Text = "Finished"
        ProgressBar1.Value = 100

        Try
            Dim ColumnCount As Integer = local_dataset.Tables(Table_Scan_Result_Table_name).Columns.Count
            Dim row_index As Integer
            Dim column_index As Integer

            For row_index = 0 To local_dataset.Tables(Table_Scan_Result_Table_name).Rows.Count - 1
                Dim row(ColumnCount) As String
                For column_index = 0 To ColumnCount - 1
                    row(column_index) = local_dataset.Tables(Table_Scan_Result_Table_name).Rows(row_index).Item(column_index).ToString()
                Next
                Dim listviewadd As New ListViewItem(row)
                ListResults.Items.Add(listviewadd)
                ' Using row_index as the item index assumes ListResults held no items before this
                ' loop.
                ListResults.Items(row_index).Checked = True
                Scan_result_found = True
            Next
        Catch
        End Try

        'Code to display the stop message and to create the scan report.
        If StatusOfCancel = True Then
            ' With the prefix set to Nothing, VB string concatenation makes the later message
            ' start at "Found:".
            system_startup_message_finish = Nothing
            Active_form1()
            MsgBox("The scaning has stopped by user. Click on 'OK' to get results.", MsgBoxStyle.Exclamation)
        End If
        ' Clearing the flag here keeps the next DoWork from exiting at its first cancel check.
        StatusOfCancel = False

        Scan_Status = False
        Create_Scan_Logs()
        Timer1.Stop()

        'Code to display result when no infection is found.
        If Scan_result_found = False Then

            ' The cleaning worker is started only when idle, because RunWorkerAsync on a busy
            ' BackgroundWorker throws.
            If Worker_for_Cleaning_Process.IsBusy <> True Then
                Worker_for_Cleaning_Process.RunWorkerAsync()
            End If

            Active_form1()
            ' SystemModal keeps the box above other windows.
            MsgBox(system_startup_message_finish & "Found: " & local_dataset.Tables(Table_Scan_Result_Table_name).Rows.Count.ToString & " Object(s). Click on [OK] button for more options.", MsgBoxStyle.SystemModal)
            Panel_Repairing.BringToFront()
        Else
            'This code is local user scan (for end user).
            LinkLabel_Save_Scan_logs.Visible = True
            ' When results were found, the result panel is shown and the cleaning worker is not
            ' started.
            Panel_Scan_Result.BringToFront()
            Active_form1()
            MsgBox(system_startup_message_finish & "Found: " & local_dataset.Tables(Table_Scan_Result_Table_name).Rows.Count.ToString & " Object(s). Click on [OK] button to get result then click on [Clean] button to start repair process.", MsgBoxStyle.SystemModal)
        End If

    End Sub

End Class
