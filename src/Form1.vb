' Runs the tool's whole user workflow on one form: an agreement gate at load, a definition and
' version check, a scan, a cleaning pass over the results the user checks, and a report with
' optional reboot scheduling. Each long step runs on a BackgroundWorker (Database.Main,
' Worker_for_form1, Repair_Process.main), while a timer on the UI thread polls shared fields such
' as p_CurrentLocation, p_Current_Status and P_Progressbar_Value into labels and bars. Results
' pass between steps through tables in local_dataset. Flags such as Scan_Status, Repair_Status,
' StatusOfCancel and Schedule_for_removal_found decide the close prompt and the finishing message.
' The update's completed handler is what enables Scan, so the order is load, agreement, update,
' Scan, then Clean.
Imports System.Security.Permissions
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Polls the scan's shared state on each tick and copies it into the scan panel. Any exception,
    ''' such as a missing table or an out-of-range value, abandons the rest of that Try block for
    ''' this tick only, and the next tick tries again.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' Once the result table holds at least one row, both found-labels turn red and bold.
            ' This tick never switches them back, so they stay highlighted afterwards.
            If local_dataset.Tables(Table_Scan_Result_Table_name).Rows.Count > 0 Then
                Me.Label_Objects_Found1.ForeColor = Color.Red
                Me.Label_objects_found2.ForeColor = Color.Red
                ' New Font(font, style) keeps the family and size and only ORs Bold into the
                ' existing style, so a label that was italic stays italic as well.
                Me.Label_Objects_Found1.Font = New Font(Me.Label_Objects_Found1.Font, Me.Label_Objects_Found1.Font.Style Or FontStyle.Bold)
                Me.Label_objects_found2.Font = New Font(Me.Label_objects_found2.Font, Me.Label_objects_found2.Font.Style Or FontStyle.Bold)
            End If

        Catch ex As Exception

        End Try

        ' Maps a cancel request on the scan worker to the shared StatusOfCancel flag, the same
        ' flag the Stop button sets directly.
        If Worker_for_form1.CancellationPending Then
            StatusOfCancel = True
        End If
        Try
            ' A zero count shows the free-text location from the worker. After the first counted
            ' object the label switches to the count, so 250 gives "Searched Object(s): 250".
            If scanned_counting = 0 Then
                Me.Label_Current_Location.Text = p_CurrentLocation
            Else
                Me.Label_Current_Location.Text = "Searched Object(s): " & scanned_counting
            End If

            Me.Label_Current_Status.Text = p_Current_Status
            Me.Label_percentage_current.Visible = True
            ' P_Progressbar_Value must stay within 0–100. ProgressBar.Value throws outside that
            ' range, and here that skips the elapsed-time and found-count updates for this tick.
            Me.Label_percentage_current.Text = P_Progressbar_Value & "%"
            Me.ProgressBar1.Value = P_Progressbar_Value
            ' The milliseconds pass through CInt, so beyond Int32.MaxValue (about 24.8 days) the
            ' conversion overflows and the catch below swallows it.
            Me.LabelElapsedTime.Text = "Elapsed time: " & ConvertTime(New System.TimeSpan(0, 0, 0, 0, CInt(p_Stopwatch.ElapsedMilliseconds)))

            ' FormatNumber with zero decimals groups digits by the current culture, so 1234 rows
            ' read "1,234 Object(s) Found" under an English culture.
            Me.Label_Objects_Found1.Text = FormatNumber(local_dataset.Tables(Table_Scan_Result_Table_name).Rows.Count, 0) & " Object(s) Found"
            Me.Label_objects_found2.Text = FormatNumber(local_dataset.Tables(Table_Scan_Result_Table_name).Rows.Count, 0) & " Object(s) Found"


        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Runs Repair_Process.main on a worker thread. Repair_Status is set first so that closing the
    ''' form during repair asks for confirmation. Cancellation is polled only before and after the
    ''' call, so a cancel made during main is recorded once main returns. An exception from main
    ''' ends DoWork and reaches the completed handler as e.Error.
    ''' </summary>
    Private Sub Worker_for_Cleaning_Process_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Worker_for_Cleaning_Process.DoWork
        Repair_Status = True

        If Worker_for_Cleaning_Process.CancellationPending Then
            StatusOfCancel = True
        End If
        Call Repair_Process.main()
        If Worker_for_Cleaning_Process.CancellationPending Then
            StatusOfCancel = True
        End If
    End Sub
    ''' <summary>
    ''' Runs on the UI thread after cleaning. It reports a stop or an error, copies the repair
    ''' result table into the report list, and flags a reboot when any cell mentions a failure. It
    ''' then writes the repair logs, picks one of three finishing messages and clears the status
    ''' flags. When a cleanup schedule file exists, it also registers the helper to run at the next
    ''' logon.
    ''' </summary>
    Private Sub Worker_for_Cleaning_Process_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Worker_for_Cleaning_Process.RunWorkerCompleted
        Dim items_left = False
        Call Active_form1()
        ' Both messages can appear in turn, so a stopped run that also failed shows the stop
        ' notice and then the error text.
        If StatusOfCancel = True Then
            MsgBox("The cleaning process has been stopped by user. Click on 'OK' to get result.", MsgBoxStyle.Exclamation)
        End If
        If e.Error IsNot Nothing Then
            MsgBox("The cleaning process couldn't finish: " & e.Error.Message & " Click on 'OK' to get result.", MsgBoxStyle.Exclamation)
        End If

        Try
            Dim column_count As Integer = local_dataset.Tables(Table_Repair_Result_table_name).Columns.Count
            ' Each result row becomes one ListViewItem whose subitems follow the table's column
            ' order.
            For i As Integer = 0 To local_dataset.Tables(Table_Repair_Result_table_name).Rows.Count - 1
                ' VB array bounds are inclusive, so this holds column_count + 1 strings. With 3
                ' columns it has 4 slots, and the last one stays Nothing.
                Dim row_string(column_count) As String
                For j As Integer = 0 To column_count - 1
                    row_string(j) = local_dataset.Tables(Table_Repair_Result_table_name).Rows(i)(j).ToString
                    ' The check is case-insensitive on every cell's text. A status such as
                    ' "Failed" lowers to "failed", contains "fail", and sets
                    ' Schedule_for_removal_found; this loop only sets the flag and never clears
                    ' it.
                    If local_dataset.Tables(Table_Repair_Result_table_name).Rows(i)(j).ToString.ToLower.Contains("fail") Then
                        Schedule_for_removal_found = True
                    End If
                Next
                Dim lstitem = New ListViewItem(row_string)
                ListView_Cleaning_Report.Items.Add(lstitem)
                ' items_left turns True once any row is added, so an empty result table leaves it
                ' False and leads to the "Not Found" outcome below.
                items_left = True
            Next
        Catch ex As Exception

        End Try
        If items_left = True Then
            LinkLabel_Save_repair_logs.Visible = True
        End If

        Try
            ' A failure while writing the log files is swallowed so the finishing UI below still
            ' runs.
            Call Create_Repair_Logs()
        Catch ex As Exception

        End Try

        Label_Current_Status2.Text = "Finished"
        ProgressBar2.Value = 100
        Call Active_form1()
        ' There are three outcomes. Rows with no error lead to the reboot or success message, no
        ' rows with no error lead to "Not Found", and any error leads to "Not Finished" even when
        ' rows were listed. Within the first outcome, one row containing "fail" is enough to ask
        ' for a reboot.
        If items_left = True AndAlso e.Error Is Nothing Then
            If Schedule_for_removal_found = True Then
                Label_Current_Location2.Text = "Finished but reboot requre once. Click on 'Reboot' button"
                Button_Finish.Text = "Reboot"
                Label_Finish_Msg.Text = "Reboot Require - Click on Reboot button (Recommended)"
                Label_Finish_Msg.ForeColor = Color.Red
                MsgBox("Reboot Require - There are some objects which counldn't removed properly and have scheduled for further removal on next boot." & vbNewLine & _
                       "Removal process need to reboot the computer once." & vbNewLine & vbNewLine & _
                       "Click on [OK] button to get result and then click on 'Reboot' button (Recommended)", MsgBoxStyle.Information)
            Else
                Label_Current_Location2.Text = "Finished"
                Button_Finish.Text = "Finish"
                Label_Finish_Msg.Text = "Successfully Finished - Click on Finish Button"
                Label_Finish_Msg.ForeColor = Color.Green
                MsgBox("Successfully Finished" & vbNewLine & "All the removal operations have been finished successfully. Click on [OK] button to get results.", MsgBoxStyle.Information)
            End If


        ElseIf e.Error Is Nothing Then
            Label_Finish_Msg.Text = "Not Found - Click on 'Finish' button"
            Label_Finish_Msg.ForeColor = Color.Green
        Else
            Label_Finish_Msg.Text = "Not Finished - Click on 'Finish' button"
            Label_Finish_Msg.ForeColor = Color.Red
        End If
        Button_Finish.Enabled = True
        GroupBox_Reset.BringToFront()
        ' Stopping Timer2 ends the progress polling, so after this handler returns the finishing
        ' texts and the full bar remain.
        Timer2.Stop()
        ' These three flags are cleared so FormClosing no longer prompts on their account.
        ' Schedule_for_removal_found is left as it is, so a pending reboot still triggers the
        ' close prompt.
        Repair_Status = False
        Scan_Status = False
        Scan_result_found = False
        ' When the cleanup schedule file exists, the embedded Repair_Process resource is written
        ' to Home_Directory and registered under the machine's RunOnce key, which Windows runs
        ' once at the next logon and then removes. The registry entry is made even if writing the
        ' executable failed.
        If My.Computer.FileSystem.FileExists(cleansched_file_fullname) Then
            Try
                File.WriteAllBytes(Home_Directory + "\Repair_Process.exe", My.Resources.Repair_Process)
            Catch ex As Exception

            End Try
            Call make_reg_entry("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce", "Schedule_for_cleaning", Home_Directory + "\Repair_Process.exe")
        End If
        Call Active_form1()
    End Sub
    ''' <summary>
    ''' Does the same polling as Timer1 for the cleaning panel, but without a Try.
    ''' P_Progressbar_Value must stay within the 0–100 range set in Button_Clean_Click, or the
    ''' ProgressBar assignment throws on the UI thread.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If Worker_for_Cleaning_Process.CancellationPending Then
            StatusOfCancel = True
        End If
        Me.Label_Current_Location2.Text = p_CurrentLocation
        Me.Label_Current_Status2.Text = p_Current_Status
        Me.ProgressBar2.Value = P_Progressbar_Value


    End Sub
    Private Sub Button_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Prepares the scan panel and runs Startup.Main synchronously on the UI thread. Only then does
    ''' it start Timer1 and the scan worker, so Startup.Main finishes before any polling or
    ''' background scanning begins.
    ''' </summary>
    Private Sub Button_Scan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Scan.Click
        Me.LabelElapsedTime.Visible = True
        Me.LabelElapsedTime.Text = "Elapsed Time: 00:00"
        ' This handler only ever sets Advanced_Search_Status, so an unchecked menu item leaves any
        ' earlier True in place.
        If AdvancedSearchToolStripMenuItem.Checked Then
            Advanced_Search_Status = True
        End If
        Me.Button_Scan.Enabled = True
        Me.Button_Logs.Enabled = False
        Me.Button_FeedBack.Enabled = False
        Me.Button_Uninstall.Enabled = False
        Me.AdvancedSearchToolStripMenuItem.Enabled = False
        Me.BasicSearchToolStripMenuItem.Enabled = False
        Me.ProgressBar1.Maximum = 100
        Me.ProgressBar1.Minimum = 0
        Me.Label_Objects_Found1.Visible = True
        Me.Button_Scan.Enabled = False
        Call Startup.Main()
        Timer1.Start()

        ' Stopwatch.Start resumes from any elapsed time already counted rather than restarting at
        ' zero.
        p_Stopwatch.Start()
        Me.Label_Current_Location.Text = "Updating"
        ' RunWorkerAsync throws InvalidOperationException when the worker is already running,
        ' hence the IsBusy guard.
        If Not Worker_for_form1.IsBusy Then
            Worker_for_form1.RunWorkerAsync()
        End If

        ' Raising Button_Stop_Scanning makes the stop button the visible one, and
        ' Button_Stop_Scanning_Click reverses this by raising Button_Scan.
        Me.Button_Stop_Scanning.BringToFront()
    End Sub

    ''' <summary>
    ''' Shows the agreement panel first and seeds the AgreementAccepted value with "0" when it is
    ''' missing. Only a stored value equal to 1, the "1" written by Button_IAgree_Click, skips the
    ''' agreement and starts the update straight away. The late-bound comparison converts the string
    ''' "1" to a number, while "0" leaves the agreement panel showing.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Panel_Agreement.BringToFront()
        If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Adware Removal Tool by DORMEVAN", "AgreementAccepted", Nothing) = Nothing Then
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Adware Removal Tool by DORMEVAN", "AgreementAccepted", "0", RegistryValueKind.String)

        End If
        If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Adware Removal Tool by DORMEVAN", "AgreementAccepted", Nothing) = 1 Then
            Call start_updating()

        End If
        Me.Text = "Adware Removal Tool by DORMEVAN - v" & App_Version
        Me.Label_App_Version.Text = "Application Version: " & App_Version
        Me.Label_db_version.Text = "Adware Definition Version: " & DB_Version
    End Sub

    Private Sub Button_exit_on_scan_result_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub Button_Next_update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' This does not start the update itself. It sets Update_requested, and the next Paint of
    ''' Panel_version_update starts the update worker.
    ''' </summary>
    Private Sub start_updating()
        ' Panel_Setting is raised first and Panel_version_update over it, so when the update panel
        ' is hidden on completion the settings panel is the one left showing.
        Me.Panel_Setting.BringToFront()
        Update_requested = True
        Me.Panel_version_update.BringToFront()

    End Sub


    Private Sub Button_IAgree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_IAgree.Click
        ' Stores "1" as a string, which Form1_Load compares against 1 on the next start.
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Adware Removal Tool by DORMEVAN", "AgreementAccepted", "1", RegistryValueKind.String)
        Call start_updating()
    End Sub

    Private Sub Button_Idisagree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Idisagree.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets the shared flag instead of calling CancelAsync, so the scan worker's
    ''' CancellationPending stays False and stopping relies on whatever reads StatusOfCancel. The
    ''' "Stopping Please wait" text reaches the label through Timer1 only while scanned_counting is
    ''' 0; otherwise the count keeps showing.
    ''' </summary>
    Private Sub Button_Stop_Scanning_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Stop_Scanning.Click
        StatusOfCancel = True
        Me.Button_Scan.BringToFront()
        p_CurrentLocation = "Stopping Please wait"
    End Sub

    Private Sub PictureBox8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox8.Click
        System.Diagnostics.Process.Start("http://vendor.example/donate")
    End Sub

    ''' <summary>
    ''' Asks for confirmation before closing while a scan, results or a repair are pending. On Yes
    ''' it clears the scan flags so FormClosing skips its own prompt, unless Repair_Status or
    ''' Schedule_for_removal_found is still set.
    ''' </summary>
    Private Sub Button_Exit_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Scan_Status = True Or Scan_result_found = True Or Repair_Status = True Then
            Dim msg = MsgBox("Are you sure you want to close it without repair? Click 'clean' button to start the repair process", MsgBoxStyle.YesNo)
            If msg = MsgBoxResult.Yes Then
                Scan_Status = False
                Scan_result_found = False
                Me.Close()
            End If

        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Copies the checked results into the checked-list table and starts the cleaning worker, with
    ''' Timer2 polling it. The worker starts even when nothing is checked, and the browser warning
    ''' appears only when something is.
    ''' </summary>
    Private Sub Button_Clean_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Clean.Click
        Button_Finish.Enabled = False
        If ListResults.CheckedItems.Count <> 0 Then
            MsgBox("Need to close all the web browsers in order to run repair process properly. All the web browsers will be closed automatically ones you click on 'OK' button. So please save your work and then click on 'OK' button.")
        End If


        Panel_Repairing.BringToFront()
        GroupBox_Clean.BringToFront()

        ' Resetting StatusOfCancel keeps an earlier scan stop from marking this cleaning run as
        ' cancelled.
        StatusOfCancel = False
        p_Current_Status = "Initializing"
        p_CurrentLocation = "Please Wait"
        P_Progressbar_Value = 10
        ProgressBar2.Maximum = 100
        ProgressBar2.Minimum = 0
        ProgressBar2.Value = 10
        P_Progressbar_Value = 10
        ' Each checked item must have at least three subitems, because SubItems(2) throws
        ' otherwise. Only these three columns are copied, in order, into the new row.
        For Each checked_item As ListViewItem In ListResults.CheckedItems

            Dim checked_row(2) As String
            checked_row(0) = checked_item.SubItems(0).Text
            checked_row(1) = checked_item.SubItems(1).Text
            checked_row(2) = checked_item.SubItems(2).Text
            local_dataset.Tables(Table_checked_list_table_name).Rows.Add(checked_row)
        Next
        ' Timer2 starts before the worker so the panel shows progress from the worker's first
        ' update.
        Timer2.Start()
        If Not Worker_for_Cleaning_Process.IsBusy Then
            Worker_for_Cleaning_Process.RunWorkerAsync()
        End If
    End Sub

    Private Sub Button_Select_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Select_All.Click
        Try
            ' Setting Checked on each item raises the list's item-check events once per item.
            For i As Integer = 0 To ListResults.Items.Count - 1
                ListResults.Items(i).Checked = True
            Next
        Catch ex As Exception

        End Try


    End Sub

    Private Sub Button_Deselect_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Deselect_All.Click
        Try
            For i As Integer = 0 To ListResults.Items.Count - 1
                ListResults.Items(i).Checked = False
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Removes Home_Directory, calls Create_Local_Database and removes the application's registry
    ''' key. It then writes and launches a script that deletes the executable after this process
    ''' exits, and finally closes the form. FormClosing can still ask for confirmation here if any
    ''' status flag is set.
    ''' </summary>
    Private Sub Button_Uninstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Uninstall.Click
        Dim msg = MsgBox("Are you sure you want to uninstall 'Adware Removal tool'?" & vbNewLine & "Note: All the Scan/Repair logs & Quarantine folder will be removed", MsgBoxStyle.YesNo)
        If msg = MsgBoxResult.Yes Then
            Folder_Removal(Home_Directory)
            Create_Local_Database()
            Registry_Key_Removal("HKEY_LOCAL_MACHINE\SOFTWARE\ <RegKey:> Adware Removal Tool by DORMEVAN")
            Call killitself()
            Me.Close()
        End If
    End Sub
    Private Sub killitself()
        ' The batch loops on "del" until the executable is gone, because the file stays locked
        ' while this process runs. Once the form closes and the process exits, the delete
        ' succeeds, and "del %0" then removes the script itself. The script overwrites any
        ' delete.bat in the temp folder and runs in a hidden window.
        Dim batch_script As String = ""
        Dim crlf As String = vbCrLf
        batch_script = batch_script & "echo off" & crlf
        batch_script = batch_script & ":Begin" & crlf
        batch_script = batch_script & "del " & Chr(34) & Application.ExecutablePath & Chr(34) & crlf
        batch_script = batch_script & "if exist " & Chr(34) & Application.ExecutablePath & Chr(34) & " goto Begin" & crlf
        batch_script = batch_script & "del %0" & crlf
        My.Computer.FileSystem.WriteAllText(Environment.GetEnvironmentVariable("temp") & "\delete.bat", batch_script, False)
        Shell(Environment.GetEnvironmentVariable("temp") & "\delete.bat", AppWinStyle.Hide)
    End Sub

    Private Sub Button_Logs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Logs.Click
        Dim PathToStartWithInExplorer = "Explorer.exe"
        ' The path is wrapped in quotes so a folder with spaces opens as one argument.
        Dim PathToOpenInExplorer = Chr(34) & Report_Directory_Path & Chr(34)
        System.Diagnostics.Process.Start(PathToStartWithInExplorer, PathToOpenInExplorer)

    End Sub

    Private Sub Button_FeedBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_FeedBack.Click
        System.Diagnostics.Process.Start("http://vendor.example/feedback")
    End Sub

    Private Sub Button_Next_onBrowser_Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Next_onBrowser_Reset.Click
        Me.Panel_Setting.BringToFront()
    End Sub

    Private Sub Button_Reboot_Later_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close with CloseReason.UserClosing can prompt; other reasons, such as a Windows
        ' shutdown, leave Cancel untouched. The prompt appears while any of the four status flags
        ' is True, and No keeps the form open.
        If e.CloseReason = CloseReason.UserClosing Then
            If Scan_Status = True Or Scan_result_found = True Or Repair_Status = True Or Schedule_for_removal_found = True Then
                Dim msg = MsgBox("Are you sure you want to close it?", MsgBoxStyle.YesNo)
                If msg = MsgBoxResult.Yes Then
                    e.Cancel = False
                Else
                    e.Cancel = True
                End If
            Else
                e.Cancel = False
            End If
        End If


    End Sub

    Private Sub Button_Donate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        System.Diagnostics.Process.Start("http://vendor.example/donate")
    End Sub

#Region "Many Extra tabs"
    ''' <summary>
    ''' Brings the window to the front by restoring it and activating it. Toggling TopMost on and
    ''' then off lifts it above other windows without leaving it pinned on top. Any failure is
    ''' swallowed so callers never fail on this step.
    ''' </summary>
    Public Sub Active_form1()
        Try
            Me.TopMost = True
            Me.WindowState = FormWindowState.Normal
            Me.Activate()
            Me.Refresh()
            Me.TopMost = True
            Me.TopMost = False
        Catch ex As Exception
        End Try
    End Sub
    Private Sub ExitToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem3.Click
        Me.Close()
    End Sub

    Private Sub ContactusToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContactusToolStripMenuItem4.Click
        System.Diagnostics.Process.Start("http://vendor.example/Contactus")
    End Sub

    Private Sub FeedbackToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FeedbackToolStripMenuItem2.Click
        System.Diagnostics.Process.Start("http://vendor.example/Feedback")
    End Sub

    Private Sub DonateToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DonateToolStripMenuItem2.Click
        System.Diagnostics.Process.Start("http://vendor.example/donate")
    End Sub

    Private Sub AboutAuthorToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutAuthorToolStripMenuItem2.Click
        Call My.Forms.AboutBox2.Show()
    End Sub

    Private Sub ResetBrowsersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetBrowsersToolStripMenuItem.Click
        Panel_browser_reset.BringToFront()
    End Sub

    Private Sub UninstallRemoveThisToolToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UninstallRemoveThisToolToolStripMenuItem1.Click
        ' Runs the same uninstall sequence as Button_Uninstall_Click, reached from the menu.
        Dim msg = MsgBox("Are you sure you want uninstall 'Adware Removal tool'?" & vbNewLine & "Note: All the Scan/Repair logs & Quarantine folder will be removed", MsgBoxStyle.YesNo)
        If msg = MsgBoxResult.Yes Then
            Folder_Removal(Home_Directory)
            Create_Local_Database()
            Registry_Key_Removal("HKEY_LOCAL_MACHINE\SOFTWARE\ <RegKey:> Adware Removal Tool by DORMEVAN")
            Call killitself()
            Me.Close()
        End If
    End Sub
    Private Sub LogsReportsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogsReportsToolStripMenuItem1.Click
        ' Does the same as Button_Logs_Click and opens Report_Directory_Path in Explorer.
        Dim PathToStartWithInExplorer = "Explorer.exe"
        Dim PathToOpenInExplorer = Chr(34) & Report_Directory_Path & Chr(34)
        System.Diagnostics.Process.Start(PathToStartWithInExplorer, PathToOpenInExplorer)
    End Sub

#End Region


#Region "Checking for Update"

    ''' <summary>
    ''' Paint fires repeatedly. Update_requested is cleared after the first start, so the update
    ''' worker starts only once per request.
    ''' </summary>
    Private Sub Panel_version_update_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel_version_update.Paint
        If Update_requested = True Then
            ' These buttons stay disabled until a successful
            ' Background_Worker_for_update_Completed enables them again, so a scan cannot start
            ' before the definitions are checked.
            Button_Scan.Enabled = False
            Button_Logs.Enabled = False
            Button_FeedBack.Enabled = False
            Button_Uninstall.Enabled = False
            ' Timer_update mirrors p_CurrentLocation into Label_update_live while the update runs,
            ' and the completed handler stops it.
            Timer_update.Start()
            Label_app_update_status.Text = "Please wait while checking"
            If Not Background_Worker_for_update.IsBusy Then
                Background_Worker_for_update.RunWorkerAsync()
            End If
            Update_requested = False
        End If
    End Sub
    Private Sub Background_Worker_for_update_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Background_Worker_for_update.DoWork
        ' Database.Main runs off the UI thread. The completed handler judges the outcome by
        ' Update_Status_Count and App_Version_on_server rather than by e.Error.
        Call Database.Main()
    End Sub

    Private Sub Timer_update_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_update.Tick
        Label_update_live.Text = p_CurrentLocation


    End Sub

    Private Sub Background_Worker_for_update_Completed(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Background_Worker_for_update.RunWorkerCompleted
        ' Runs on the UI thread after the definition update. It hides the update panel and closes
        ' the form unless the update completed, then shows the definition version. It offers the
        ' download page when the server reports a newer application version, and finally enables
        ' the main buttons.
        PictureBox2.Visible = False
        Panel_version_update.Visible = False
        Timer_update.Stop()
        ' A complete definition update leaves Update_Status_Count at exactly 4. Any other count
        ' disables scanning and closes the form, and the rest of this handler is skipped.
        If Update_Status_Count <> 4 Then
            Button_Scan.Enabled = False
            Button_Logs.Enabled = False
            Button_FeedBack.Enabled = True
            Button_Uninstall.Enabled = True
            Call Active_form1()
            MsgBox("Adware definition couldn't updated properly. Please close and run this Adware Removal Tool again.", MsgBoxStyle.Exclamation)
            Me.Close()
            Exit Sub
        End If
        Me.Text = "Adware Removal Tool by DORMEVAN - v" & App_Version
        Me.Label_App_Version.Text = "Application Version: " & App_Version
        ' A DB_Version of "nil", in any letter case, means no definition version was reported, so
        ' the label only turns red and keeps its earlier text.
        If Not DB_Version.ToLower = "nil" Then
            Me.Label_db_version.Text = "Adware Definition Version: " & DB_Version & " (Updated from Server)"
            Me.Label_db_version.ForeColor = Color.Green
        Else
            Me.Label_db_version.ForeColor = Color.Red
        End If
        ' For a String, "<> Nothing" compares against the empty string, so both a missing and an
        ' empty server version lead to the "couldn't connect" message and Close. A present value
        ' must parse as a Version of two to four numeric parts, such as "1.2.3", or the
        ' constructor below throws.
        If App_Version_on_server <> Nothing Then
            ' Both versions are compared part by part as numbers, so "1.10.0" is newer than "1.9.0".
            If New Version(App_Version_on_server) > New Version(Application.ProductVersion) Then
                Call Active_form1()
                Dim msg = MsgBox("Currently you're using an outdated version of Adware Removal Tool, click on [Yes] button to get Adware Removal Tool's downlod page where you can download the latest version: " + App_Version_on_server + ". OR click on [NO] button to use current version. [Adware definition has been successfully updated from server]", MsgBoxStyle.YesNo)
                If msg = MsgBoxResult.Yes Then
                    System.Diagnostics.Process.Start("https://www.vendor.example/adware-removal-tool/")
                    Panel_version_update.Visible = False
                Else
                    Panel_version_update.Visible = False
                End If
            Else
                Call Active_form1()
                Panel_version_update.Visible = False
            End If
        Else
            Call Active_form1()
            MsgBox("Sorry, couldn't connect to the server at this moment. Please use current version.", MsgBoxStyle.OkOnly)
            ' Close does not end the handler, so the buttons below are still enabled and the
            ' status text is still set afterwards.
            Me.Close()
        End If

        Button_Scan.Enabled = True
        Button_Logs.Enabled = True
        Button_FeedBack.Enabled = True
        Button_Uninstall.Enabled = True
        Label_Current_Status.Text = "Waiting for Action - Click on [Scan] Button"

    End Sub

    Private Sub HomeMenuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Panel_Setting.BringToFront()
    End Sub

#End Region

    Private Sub Link_Reset_IE_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Link_Reset_IE.LinkClicked
        Try
            MsgBox("Internet Explorer RESET - After click on 'OK' button you'll get next window. In that next window, click on 'Reset' button if you want to reset your Internet Explorer to its default settings or click on 'Cancel' button if you don't want to reset. Now click on 'OK'", MsgBoxStyle.Information)
            ' Opens the Internet Options reset dialog through RunDll32, and the user decides there
            ' whether anything is reset.
            Shell("RunDll32.exe InetCpl.cpl, ResetIEtoDefaults", AppWinStyle.NormalFocus)
        Catch ex As Exception

        End Try

    End Sub
    Private Sub Link_Reset_Chrome_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Link_Reset_Chrome.LinkClicked
        Try
            MsgBox("Google Chrome RESET - After click on 'OK' button you'll get next window. In that next window, click on 'Reset' button if you want to reset your Google Chrome to its default settings or click on 'Cancel' button if you don't want to reset.", MsgBoxStyle.Information)
            ' The browser path is built from the Program Files folder, which in a 32-bit process
            ' on 64-bit Windows is "Program Files (x86)". If the browser is not there, Shell
            ' throws and the catch silently drops the click.
            Shell(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + "\Google\Chrome\Application\chrome.exe chrome://settings/resetProfileSettings", AppWinStyle.NormalFocus)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Link_Reset_Firefox_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Link_Reset_Firefox.LinkClicked
        Try
            MsgBox("Firefox RESET - After click on 'OK' button you'll get next window. In that next window, click on 'Refresh Firefox' button if you want to reset your Mozilla Firefox to its default settings or click on 'close' button if you don't want to reset.", MsgBoxStyle.Information)
            ' Opens the browser's troubleshooting page, from which the user chooses whether to
            ' refresh it. A missing executable is swallowed, as with the other reset links.
            Shell(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + "\Mozilla Firefox\Firefox.exe about:support", AppWinStyle.NormalFocus)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Link_Reset_Edge_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Link_Reset_Edge.LinkClicked
        ' The reset for this browser is handled entirely by Browsers.Reset_edge.
        Call Browsers.Reset_edge()
    End Sub

    Private Sub LinkLabel_Save_repair_logs_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel_Save_repair_logs.LinkClicked
        Try
            Dim save_dialog As New SaveFileDialog
            save_dialog.Filter = "TXT Files (*.txt*)|*.txt"
            If save_dialog.ShowDialog = DialogResult.OK Then
                For i As Integer = 0 To ListView_Cleaning_Report.Items.Count - 1
                    ' Each report row is written as its first three columns joined by " ->> ", one
                    ' row per line.
                    Dim record_writing = ListView_Cleaning_Report.Items(i).SubItems(0).Text & " ->> " & ListView_Cleaning_Report.Items(i).SubItems(1).Text & " ->> " & ListView_Cleaning_Report.Items(i).SubItems(2).Text & vbNewLine
                    ' The first row replaces an existing file's content and the others are
                    ' appended to it.
                    My.Computer.FileSystem.WriteAllText(save_dialog.FileName, record_writing, i > 0)

                Next
                ' The confirmation depends on the file existing, so an empty report to a new file
                ' writes nothing and shows no message.
                If My.Computer.FileSystem.FileExists(save_dialog.FileName) Then MsgBox("Sucessfully Saved : " + save_dialog.FileName)
            End If
        Catch ex As Exception
            ' Any failure, including a report row with fewer than three subitems, is shown to the
            ' user rather than thrown.
            MsgBox("Couldn't save the result: " + ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub



End Class
