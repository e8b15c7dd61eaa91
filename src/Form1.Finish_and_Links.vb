Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The same button either reboots or finishes, chosen by its caption compared without case, so
    ''' "Reboot" or "REBOOT" both restart; any other caption opens the feedback page and closes the
    ''' form.
    ''' </summary>
    Private Sub Button_Finish_Click(sender As System.Object, e As System.EventArgs) Handles Button_Finish.Click
        If Button_Finish.Text.ToLower = "reboot" Then
            MsgBox("Computer will be rebooted ones you click on 'OK' button, so please save your work and then click on 'OK' button")
            ' Shutdown -r -t 10 restarts the computer after a ten-second countdown; Shell returns
            ' at once, so this handler ends before the restart.
            Shell("Shutdown -r -t 10", vbMinimizedFocus)
        Else
            Label_open_feedback_page.Visible = True
            Functions.Delay(1.0)
            Process.Start("http://feedback-site.example/feedback")
            Active_form1()
            Functions.Delay(0.5)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Writes each result row as its first three columns joined by " -&gt;&gt; ", e.g. ZqDemoAdware
    ''' -&gt;&gt; File -&gt;&gt; path, one line per row.
    ''' </summary>
    Private Sub LinkLabel_Save_Scan_logs_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel_Save_Scan_logs.LinkClicked
        Try
            Dim save_dialog As New SaveFileDialog
            save_dialog.Filter = "TXT Files (*.txt*)|*.txt"
            If save_dialog.ShowDialog() = DialogResult.OK Then
                For i As Integer = 0 To ListResults.Items.Count - 1
                    Dim record_writing As String = ListResults.Items(i).SubItems(0).Text + " ->> " + ListResults.Items(i).SubItems(1).Text + " ->> " + ListResults.Items(i).SubItems(2).Text + vbNewLine
                    ' The append flag i > 0 makes the first row replace any existing file and
                    ' every later row append, so the file holds just this list.
                    My.Computer.FileSystem.WriteAllText(save_dialog.FileName, record_writing, i > 0)
                Next
            End If
            ' Success rests only on the file existing afterwards: with no result rows nothing is
            ' written, so the message appears only if the chosen file already existed.
            If My.Computer.FileSystem.FileExists(save_dialog.FileName) Then
                MsgBox("Sucessfully Saved: " + save_dialog.FileName)
            End If
        Catch ex As Exception
            MsgBox("Couldn't save the result: " + ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub LinkLabel_GC_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel_GC.LinkClicked
        Try
            MsgBox("Google Chrome RESET - After click on 'OK' button you'll get next window. In that next window, click on 'Reset' button if you want to reset your Google Chrome to its default settings or click on 'Cancel' button if you don't want to reset.", MsgBoxStyle.Information)
            ' If chrome.exe is not at this Program Files path, Shell throws and the empty Catch
            ' drops it, so the user sees the notice but no browser.
            Shell(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Google\Chrome\Application\chrome.exe chrome://settings/resetProfileSettings", vbNormalFocus)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LinkLabel_FF_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel_FF.LinkClicked
        Try
            MsgBox("Firefox RESET - After click on 'OK' button you'll get next window. In that next window, click on 'Refresh Firefox' button if you want to reset your Mozilla Firefox to its default settings or click on 'close' button if you don't want to reset.", MsgBoxStyle.Information)
            ' about:support is the Firefox page that carries the Refresh button the notice
            ' describes.
            Shell(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Mozilla Firefox\Firefox.exe about:support", vbNormalFocus)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LinkLabel_IE_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel_IE.LinkClicked
        Try
            MsgBox("Internet Explorer RESET - After click on 'OK' button you'll get next window. In that next window, click on 'Reset' button if you want to reset your Internet Explorer to its default settings or click on 'Cancel' button if you don't want to reset. Now click on 'OK'", MsgBoxStyle.Information)
            ' RunDll32 calls ResetIEtoDefaults in InetCpl.cpl, the reset dialog the notice
            ' describes.
            Shell("RunDll32.exe InetCpl.cpl, ResetIEtoDefaults", vbNormalFocus)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LinkLabel_edge_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel_edge.LinkClicked
        Browsers.Reset_edge()
    End Sub

    Private Sub BasicSearchToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BasicSearchToolStripMenuItem.Click
        MsgBox("Basic Scan mode activated.")
        ' The two menu items act as a pair of options: each click ticks itself and unticks the
        ' other, and clicking the one already ticked only repeats the message.
        BasicSearchToolStripMenuItem.Checked = True
        AdvancedSearchToolStripMenuItem.Checked = False
    End Sub

    Private Sub AdvancedSearchToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AdvancedSearchToolStripMenuItem.Click
        MsgBox("Advanced Scan mode activated.")
        AdvancedSearchToolStripMenuItem.Checked = True
        BasicSearchToolStripMenuItem.Checked = False
    End Sub

End Class
