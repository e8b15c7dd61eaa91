''' <summary>
''' Drives Form1 and its about box through their buttons and checks panels, list items, registry
''' values and files: the agreement gate, ticking of finds, the about box, the Logs button and the
''' scheduling of the next-boot cleaner after a repair. The constructor calls Sandbox.Ready and
''' clears the shared status flags before each test. Each test shows a real form, presses buttons
''' with PerformClick and reads back the result. Front_Panel stands for the panel the user currently
''' sees.
''' </summary>
Public Class Form_Tests
    Private Const Tool_Key As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Adware Removal Tool by DORMEVAN"

    Public Sub New()
        Sandbox.Ready()
        ' Closing asks for confirmation while a scan, results or a repair exist.
        Scan_Status = False
        Scan_result_found = False
        Repair_Status = False
        Schedule_for_removal_found = False
    End Sub

    ''' <summary>
    ''' BringToFront moves a control to index 0 of its parent's Controls, so the first Panel in the
    ''' collection is the one in front.
    ''' </summary>
    Private Function Front_Panel(ByVal form As Form1) As Control
        Return form.Controls.OfType(Of Panel).First
    End Function

    <Fact>
    Public Sub The_agreement_is_asked_until_it_is_accepted()
        ' DeleteValue with False does not throw when the value is absent, so the form starts as if
        ' the agreement was never answered.
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Adware Removal Tool by DORMEVAN").DeleteValue("AgreementAccepted", False)
        Using form As New Form1
            form.Show()
            ' Showing alone must record "0" for a missing answer.
            Assert.Equal("0", Microsoft.Win32.Registry.GetValue(Tool_Key, "AgreementAccepted", Nothing))
            Assert.Same(form.Panel_Agreement, Front_Panel(form))
            Assert.Contains("USER AGREEMENT", form.Panel_Agreement.Controls.OfType(Of RichTextBox).Single.Text)

            ' The update starts on the panel's next paint; the form is disposed before it paints.
            form.Button_IAgree.PerformClick()
            Assert.Equal("1", Microsoft.Win32.Registry.GetValue(Tool_Key, "AgreementAccepted", Nothing))
            Assert.Same(form.Panel_version_update, Front_Panel(form))
        End Using
    End Sub

    <Fact>
    Public Sub No_closes_the_tool_and_an_accepted_agreement_is_not_asked_again()
        Registry_Set(Tool_Key, "AgreementAccepted", "0")
        Dim form As New Form1
        form.Show()
        ' Declining disposes the form, which is why it is not in a Using block.
        form.Button_Idisagree.PerformClick()
        Assert.True(form.IsDisposed)

        Registry_Set(Tool_Key, "AgreementAccepted", "1")
        Using accepted_form As New Form1
            accepted_form.Show()
            Assert.Same(accepted_form.Panel_version_update, Front_Panel(accepted_form))
        End Using
    End Sub

    <Fact>
    Public Sub Select_All_and_De_select_All_tick_and_untick_every_find()
        Using form As New Form1
            form.Show()
            For Each kind As String In {"File", "Folder", "Registry Key"}
                form.ListResults.Items.Add(New ListViewItem({"ZqDemoAdware", kind, "path"}))
            Next
            ' One item is ticked beforehand, so De-select All has something to clear and Select
            ' All must tick the other two as well.
            form.ListResults.Items(1).Checked = True

            form.Button_Deselect_All.PerformClick()
            Assert.Empty(form.ListResults.CheckedItems)
            form.Button_Select_All.PerformClick()
            Assert.Equal(3, form.ListResults.CheckedItems.Count)
        End Using
    End Sub

    <Fact>
    Public Sub About_Author_shows_the_about_box_and_OK_closes_it()
        Using form As New Form1
            form.Show()
            form.AboutAuthorToolStripMenuItem2.PerformClick()
            Dim about As AboutBox2 = Global.Adware_Removal_Tool_by_DORMEVAN.My.MyProject.Forms.AboutBox2
            Assert.True(about.Visible)
            Assert.NotNull(about.PictureBox_Logo.Image)
            Assert.Equal("Version: " & App_Version, about.Label_Version.Text)

            about.Button_OK.PerformClick()
            ' Closing a form shown without ShowDialog disposes it.
            Assert.True(about.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub Logs_opens_the_Reports_folder_with_Explorer()
        ' A recorder in Explorer's place on the PATH keeps what it was asked to open.
        Dim recorder_folder As String = Path_In(Root, "recorder")
        Dim asked_file As String = Path_In(recorder_folder, "asked.txt")
        ' printf '%s' writes the first argument with no newline, so asked.txt holds exactly the
        ' path Explorer was given.
        Make_File("#!/bin/sh" & vbLf & "printf '%s' ""$1"" > '" & asked_file & "'" & vbLf, recorder_folder, "Explorer.exe")
        Process.Start("chmod", "+x """ & Path_In(recorder_folder, "Explorer.exe") & """").WaitForExit()
        Dim path_before As String = Environment.GetEnvironmentVariable("PATH")
        ' Prepending puts the recorder ahead of any real Explorer on the PATH.
        Environment.SetEnvironmentVariable("PATH", recorder_folder & IO.Path.PathSeparator & path_before)
        Try
            Using form As New Form1
                form.Show()
                form.Button_Logs.PerformClick()
                ' The launch does not wait for the program, so this polls up to 50 × 100 ms, five
                ' seconds, for the recorder's file.
                For wait As Integer = 1 To 50
                    If IO.File.Exists(asked_file) Then Exit For
                    Threading.Thread.Sleep(100)
                Next
            End Using
            Assert.Equal(Report_Directory_Path, IO.File.ReadAllText(asked_file))
        Finally
            ' Restored in Finally so a failed assertion does not leave the recorder on the PATH
            ' for later tests.
            Environment.SetEnvironmentVariable("PATH", path_before)
        End Try
    End Sub

    <Fact>
    Public Sub A_finished_repair_with_a_removal_scheduled_registers_the_next_boot_cleaner()
        ' With "0" the form opens on the agreement panel, as the first test shows, so the update
        ' panel never paints.
        Registry_Set(Tool_Key, "AgreementAccepted", "0")
        Startup.Main()
        IO.File.WriteAllText(cleansched_file_fullname, "file ->> locked.dat" & vbCrLf)
        Dim cleaner As String = Home_Directory & "\Repair_Process.exe"
        ' Deleted first so that its existence afterwards shows the repair put it there.
        If IO.File.Exists(cleaner) Then IO.File.Delete(cleaner)
        local_dataset.Tables(Table_checked_list_table_name).Rows.Clear()
        local_dataset.Tables(Table_Repair_Result_table_name).Rows.Clear()
        Dim main_form As Form1 = Global.Adware_Removal_Tool_by_DORMEVAN.My.MyProject.Forms.Form1
        ' A BackgroundWorker raises its completed event through the current
        ' SynchronizationContext; with this one it runs on the test thread while DoEvents pumps
        ' messages.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        main_form.Show()

        ' With nothing ticked, Clean asks nothing and the report stays empty.
        main_form.Button_Clean.PerformClick()
        Dim waited As Stopwatch = Stopwatch.StartNew()
        ' Finish becoming enabled marks the end of the repair; the loop gives up after 30 seconds.
        While Not main_form.Button_Finish.Enabled AndAlso waited.Elapsed.TotalSeconds < 30
            Application.DoEvents()
        End While

        Assert.Equal("Not Found - Click on 'Finish' button", main_form.Label_Finish_Msg.Text)
        Assert.True(IO.File.Exists(cleaner))
        ' RunOnce must name the cleaner, so Windows starts it once at the next logon.
        Assert.Equal(cleaner, Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce", "Schedule_for_cleaning", Nothing))
        main_form.Dispose()
    End Sub
End Class
