<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These are WithEvents fields, so Handles clauses attach to whatever object a field holds.
    ''' Assigning a new control to a field moves its handlers to that control. Renaming a field
    ''' breaks every Handles clause that names it.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel_Setting As System.Windows.Forms.Panel
    Friend WithEvents Button_Scan As System.Windows.Forms.Button
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so handlers may update controls
    ''' directly. A slow handler freezes the window and delays the next Tick.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' DoWork runs on a thread-pool thread, so controls must not be read or written there. Progress
    ''' and results should go through ReportProgress and RunWorkerCompleted, which run on the UI
    ''' thread when the worker is started from the UI thread.
    ''' </summary>
    Friend WithEvents Worker_for_form1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Panel_Agreement As System.Windows.Forms.Panel
    Friend WithEvents Button_Idisagree As System.Windows.Forms.Button
    Friend WithEvents Button_IAgree As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label_Current_Status As System.Windows.Forms.Label
    Friend WithEvents Panel_Scan_Result As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ListResults As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Uninstall As System.Windows.Forms.Button
    Friend WithEvents Actions As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Clean As System.Windows.Forms.Button
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UninstallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutAuthorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContactUsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MakeADonationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FeedBackToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button_Logs As System.Windows.Forms.Button
    Friend WithEvents Label_Objects_Found1 As System.Windows.Forms.Label
    Friend WithEvents Label_Current_Location As System.Windows.Forms.Label
    Friend WithEvents Button_FeedBack As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents Button_Stop_Scanning As System.Windows.Forms.Button
    Friend WithEvents Label_objects_found2 As System.Windows.Forms.Label
    Friend WithEvents Panel_Repairing As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_Clean As System.Windows.Forms.GroupBox
    Friend WithEvents Label_Current_Status2 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents ListView_Cleaning_Report As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label_Current_Location2 As System.Windows.Forms.Label
    Friend WithEvents Button_Deselect_All As System.Windows.Forms.Button
    Friend WithEvents Button_Select_All As System.Windows.Forms.Button
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Panel_browser_reset As System.Windows.Forms.Panel
    Friend WithEvents Button_Next_onBrowser_Reset As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UninstallRemoveThisToolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogsReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutUsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DonateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContactUsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContactusToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetBrowsersToDefaultSettingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UninstallRemovalThisToolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogsReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetBroswersToItsDefaultSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutAuthorToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DonateToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FeedbackToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContactusToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UninstallRemoveThisToolToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogsReportsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetBrowsersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutAuthorToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DonateToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FeedbackToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContactusToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel_version_update As System.Windows.Forms.Panel
    Friend WithEvents Label_app_update_status As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' This worker follows the same thread rule. Calling RunWorkerAsync again while it is still
    ''' busy throws InvalidOperationException, so callers should check IsBusy first.
    ''' </summary>
    Friend WithEvents Background_Worker_for_update As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Cancellation only works when WorkerSupportsCancellation is True and DoWork polls
    ''' CancellationPending. CancelAsync alone does not stop the work.
    ''' </summary>
    Friend WithEvents Worker_for_Cleaning_Process As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Link_Reset_Edge As System.Windows.Forms.LinkLabel
    Friend WithEvents Link_Reset_IE As System.Windows.Forms.LinkLabel
    Friend WithEvents Link_Reset_Firefox As System.Windows.Forms.LinkLabel
    Friend WithEvents Link_Reset_Chrome As System.Windows.Forms.LinkLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox_Reset As System.Windows.Forms.GroupBox
    Friend WithEvents LinkLabel_edge As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel_GC As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel_IE As System.Windows.Forms.LinkLabel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel_FF As System.Windows.Forms.LinkLabel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button_Finish As System.Windows.Forms.Button
    Friend WithEvents LinkLabel_Save_repair_logs As System.Windows.Forms.LinkLabel
    Friend WithEvents Label_Finish_Msg As System.Windows.Forms.Label
    Friend WithEvents LinkLabel_Save_Scan_logs As System.Windows.Forms.LinkLabel
    Friend WithEvents Label_percentage_current As System.Windows.Forms.Label
    Friend WithEvents Label_App_Version As System.Windows.Forms.Label
    Friend WithEvents Label_db_version As System.Windows.Forms.Label
    Friend WithEvents Label_update_live As System.Windows.Forms.Label
    Friend WithEvents Timer_update As System.Windows.Forms.Timer
    Friend WithEvents LabelElapsedTime As System.Windows.Forms.Label
    Friend WithEvents Label_Stopwatch3 As System.Windows.Forms.Label
    Friend WithEvents Label_Stopwatch2 As System.Windows.Forms.Label
    Friend WithEvents SearchOptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BasicSearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdvancedSearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label_open_feedback_page As System.Windows.Forms.Label

    ''' <summary>
    ''' This field is Private despite being declared with Dim at class level, and it starts False
    ''' for every new form.
    ''' </summary>
    Dim Update_requested As Boolean = False
    ''' <summary>
    ''' The stopwatch is created stopped, and Elapsed stays zero until Start is called. Start
    ''' carries on from the time already accumulated, so a second run needs Restart or Reset, or it
    ''' adds to the first run's time.
    ''' </summary>
    Dim p_Stopwatch As New System.Diagnostics.Stopwatch

    ''' <summary>
    ''' The WithEvents control fields stay Nothing until InitializeComponent assigns them. Any code
    ''' added to this constructor that reads a control has to come after that call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even when disposing the component container
        ' throws. Skipping it would leave the window handle and the base form's resources
        ' unreleased.
        Try
            ' When disposing is False the call comes from the finalizer, and other managed objects
            ' may already be finalized, so the container is touched only on an explicit Dispose.
            ' The container can also be Nothing if the form never created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
