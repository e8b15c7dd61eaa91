Partial Public Class Form1
  Inherits System.Windows.Forms.Form

  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
    Me.Panel_Setting = New System.Windows.Forms.Panel()
    Me.Label_db_version = New System.Windows.Forms.Label()
    Me.GroupBox2 = New System.Windows.Forms.GroupBox()
    Me.Button_Logs = New System.Windows.Forms.Button()
    Me.Button_Uninstall = New System.Windows.Forms.Button()
    Me.Button_FeedBack = New System.Windows.Forms.Button()
    Me.Button_Scan = New System.Windows.Forms.Button()
    Me.Button_Stop_Scanning = New System.Windows.Forms.Button()
    Me.Actions = New System.Windows.Forms.GroupBox()
    Me.LabelElapsedTime = New System.Windows.Forms.Label()
    Me.Label_percentage_current = New System.Windows.Forms.Label()
    Me.Label_Objects_Found1 = New System.Windows.Forms.Label()
    Me.Label_Current_Status = New System.Windows.Forms.Label()
    Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
    Me.Label_Current_Location = New System.Windows.Forms.Label()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.PictureBox8 = New System.Windows.Forms.PictureBox()
    Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
    Me.Worker_for_form1 = New System.ComponentModel.BackgroundWorker()
    Me.Panel_Agreement = New System.Windows.Forms.Panel()
    Me.Label16 = New System.Windows.Forms.Label()
    Me.Label17 = New System.Windows.Forms.Label()
    Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
    Me.Button_Idisagree = New System.Windows.Forms.Button()
    Me.Button_IAgree = New System.Windows.Forms.Button()
    Me.Panel_version_update = New System.Windows.Forms.Panel()
    Me.Label_update_live = New System.Windows.Forms.Label()
    Me.PictureBox2 = New System.Windows.Forms.PictureBox()
    Me.Label_app_update_status = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.Panel_Scan_Result = New System.Windows.Forms.Panel()
    Me.Label_Stopwatch2 = New System.Windows.Forms.Label()
    Me.LinkLabel_Save_Scan_logs = New System.Windows.Forms.LinkLabel()
    Me.Button_Deselect_All = New System.Windows.Forms.Button()
    Me.Button_Select_All = New System.Windows.Forms.Button()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.ListResults = New System.Windows.Forms.ListView()
    Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label_objects_found2 = New System.Windows.Forms.Label()
    Me.Button_Clean = New System.Windows.Forms.Button()
    Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
    Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.UninstallRemoveThisToolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.LogsReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ResetBrowsersToDefaultSettingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.HelpToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
    Me.AboutUsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.DonateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ContactUsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ContactusToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
    Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.UninstallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
    Me.AboutAuthorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.FeedBackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.MakeADonationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ContactUsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.Panel_Repairing = New System.Windows.Forms.Panel()
    Me.Label_open_feedback_page = New System.Windows.Forms.Label()
    Me.LinkLabel_Save_repair_logs = New System.Windows.Forms.LinkLabel()
    Me.Button_Finish = New System.Windows.Forms.Button()
    Me.GroupBox3 = New System.Windows.Forms.GroupBox()
    Me.Label_Finish_Msg = New System.Windows.Forms.Label()
    Me.ListView_Cleaning_Report = New System.Windows.Forms.ListView()
    Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.GroupBox_Reset = New System.Windows.Forms.GroupBox()
    Me.Label_Stopwatch3 = New System.Windows.Forms.Label()
    Me.LinkLabel_edge = New System.Windows.Forms.LinkLabel()
    Me.LinkLabel_GC = New System.Windows.Forms.LinkLabel()
    Me.LinkLabel_IE = New System.Windows.Forms.LinkLabel()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.LinkLabel_FF = New System.Windows.Forms.LinkLabel()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.GroupBox_Clean = New System.Windows.Forms.GroupBox()
    Me.Label_Current_Location2 = New System.Windows.Forms.Label()
    Me.Label_Current_Status2 = New System.Windows.Forms.Label()
    Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
    Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
    Me.Panel_browser_reset = New System.Windows.Forms.Panel()
    Me.Button_Next_onBrowser_Reset = New System.Windows.Forms.Button()
    Me.GroupBox6 = New System.Windows.Forms.GroupBox()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.Link_Reset_Edge = New System.Windows.Forms.LinkLabel()
    Me.Link_Reset_IE = New System.Windows.Forms.LinkLabel()
    Me.Link_Reset_Firefox = New System.Windows.Forms.LinkLabel()
    Me.Link_Reset_Chrome = New System.Windows.Forms.LinkLabel()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.FileToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ExitToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
    Me.OptionsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
    Me.UninstallRemovalThisToolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.LogsReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.HelpToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
    Me.AboutAuthorToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
    Me.DonateToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
    Me.FeedbackToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ContactusToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ResetBroswersToItsDefaultSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.FileToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
    Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
    Me.FileToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ExitToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
    Me.OptionsToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
    Me.UninstallRemoveThisToolToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
    Me.LogsReportsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ResetBrowsersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.SearchOptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.BasicSearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.AdvancedSearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.HelpToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
    Me.AboutAuthorToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
    Me.DonateToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
    Me.FeedbackToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ContactusToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
    Me.PictureBox1 = New System.Windows.Forms.PictureBox()
    Me.Background_Worker_for_update = New System.ComponentModel.BackgroundWorker()
    Me.Worker_for_Cleaning_Process = New System.ComponentModel.BackgroundWorker()
    Me.Label_App_Version = New System.Windows.Forms.Label()
    Me.Timer_update = New System.Windows.Forms.Timer(Me.components)
    Me.Panel_Setting.SuspendLayout()
    Me.GroupBox2.SuspendLayout()
    Me.Actions.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel_Agreement.SuspendLayout()
    Me.Panel_version_update.SuspendLayout()
    CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel_Scan_Result.SuspendLayout()
    Me.Panel_Repairing.SuspendLayout()
    Me.GroupBox3.SuspendLayout()
    Me.GroupBox_Reset.SuspendLayout()
    Me.GroupBox_Clean.SuspendLayout()
    Me.Panel_browser_reset.SuspendLayout()
    Me.GroupBox6.SuspendLayout()
    Me.MenuStrip1.SuspendLayout()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Panel_Setting
    '
    Me.Panel_Setting.Controls.Add(Me.Label_db_version)
    Me.Panel_Setting.Controls.Add(Me.GroupBox2)
    Me.Panel_Setting.Controls.Add(Me.Actions)
    Me.Panel_Setting.Controls.Add(Me.GroupBox1)
    Me.Panel_Setting.Location = New System.Drawing.Point(4, 158)
    Me.Panel_Setting.MaximumSize = New System.Drawing.Size(580, 460)
    Me.Panel_Setting.Name = "Panel_Setting"
    Me.Panel_Setting.Size = New System.Drawing.Size(560, 380)
    Me.Panel_Setting.TabIndex = 1
    '
    'Label_db_version
    '
    Me.Label_db_version.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label_db_version.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label_db_version.Location = New System.Drawing.Point(240, 3)
    Me.Label_db_version.Name = "Label_db_version"
    Me.Label_db_version.Size = New System.Drawing.Size(309, 17)
    Me.Label_db_version.TabIndex = 26
    Me.Label_db_version.Text = "-"
    Me.Label_db_version.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.Button_Logs)
    Me.GroupBox2.Controls.Add(Me.Button_Uninstall)
    Me.GroupBox2.Controls.Add(Me.Button_FeedBack)
    Me.GroupBox2.Controls.Add(Me.Button_Scan)
    Me.GroupBox2.Controls.Add(Me.Button_Stop_Scanning)
    Me.GroupBox2.Location = New System.Drawing.Point(9, 127)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(541, 84)
    Me.GroupBox2.TabIndex = 17
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "Actions"
    '
    'Button_Logs
    '
    Me.Button_Logs.Location = New System.Drawing.Point(148, 29)
    Me.Button_Logs.Name = "Button_Logs"
    Me.Button_Logs.Size = New System.Drawing.Size(101, 35)
    Me.Button_Logs.TabIndex = 17
    Me.Button_Logs.Text = "Logs (Reports)"
    Me.Button_Logs.UseVisualStyleBackColor = True
    '
    'Button_Uninstall
    '
    Me.Button_Uninstall.Location = New System.Drawing.Point(420, 29)
    Me.Button_Uninstall.Name = "Button_Uninstall"
    Me.Button_Uninstall.Size = New System.Drawing.Size(108, 35)
    Me.Button_Uninstall.TabIndex = 3
    Me.Button_Uninstall.Text = "Uninstall this Tool"
    Me.Button_Uninstall.UseVisualStyleBackColor = True
    '
    'Button_FeedBack
    '
    Me.Button_FeedBack.Location = New System.Drawing.Point(288, 29)
    Me.Button_FeedBack.Name = "Button_FeedBack"
    Me.Button_FeedBack.Size = New System.Drawing.Size(100, 35)
    Me.Button_FeedBack.TabIndex = 15
    Me.Button_FeedBack.Text = "Feedback"
    Me.Button_FeedBack.UseVisualStyleBackColor = True
    '
    'Button_Scan
    '
    Me.Button_Scan.Location = New System.Drawing.Point(21, 29)
    Me.Button_Scan.Name = "Button_Scan"
    Me.Button_Scan.Size = New System.Drawing.Size(91, 35)
    Me.Button_Scan.TabIndex = 0
    Me.Button_Scan.Text = "Scan"
    Me.Button_Scan.UseVisualStyleBackColor = True
    '
    'Button_Stop_Scanning
    '
    Me.Button_Stop_Scanning.Location = New System.Drawing.Point(21, 29)
    Me.Button_Stop_Scanning.Name = "Button_Stop_Scanning"
    Me.Button_Stop_Scanning.Size = New System.Drawing.Size(91, 35)
    Me.Button_Stop_Scanning.TabIndex = 18
    Me.Button_Stop_Scanning.Text = "Stop Scanning"
    Me.Button_Stop_Scanning.UseVisualStyleBackColor = True
    '
    'Actions
    '
    Me.Actions.Controls.Add(Me.LabelElapsedTime)
    Me.Actions.Controls.Add(Me.Label_percentage_current)
    Me.Actions.Controls.Add(Me.Label_Objects_Found1)
    Me.Actions.Controls.Add(Me.Label_Current_Status)
    Me.Actions.Controls.Add(Me.ProgressBar1)
    Me.Actions.Controls.Add(Me.Label_Current_Location)
    Me.Actions.Location = New System.Drawing.Point(10, 20)
    Me.Actions.Name = "Actions"
    Me.Actions.Size = New System.Drawing.Size(540, 104)
    Me.Actions.TabIndex = 16
    Me.Actions.TabStop = False
    Me.Actions.Text = "Status"
    '
    'LabelElapsedTime
    '
    Me.LabelElapsedTime.AutoSize = True
    Me.LabelElapsedTime.ForeColor = System.Drawing.Color.Gray
    Me.LabelElapsedTime.Location = New System.Drawing.Point(7, 83)
    Me.LabelElapsedTime.Name = "LabelElapsedTime"
    Me.LabelElapsedTime.Size = New System.Drawing.Size(104, 13)
    Me.LabelElapsedTime.TabIndex = 24
    Me.LabelElapsedTime.Text = "Elapsed Time: 00:00"
    Me.LabelElapsedTime.Visible = False
    '
    'Label_percentage_current
    '
    Me.Label_percentage_current.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label_percentage_current.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label_percentage_current.Location = New System.Drawing.Point(442, 64)
    Me.Label_percentage_current.Name = "Label_percentage_current"
    Me.Label_percentage_current.Size = New System.Drawing.Size(86, 17)
    Me.Label_percentage_current.TabIndex = 17
    Me.Label_percentage_current.Text = "-"
    Me.Label_percentage_current.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.Label_percentage_current.Visible = False
    '
    'Label_Objects_Found1
    '
    Me.Label_Objects_Found1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label_Objects_Found1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label_Objects_Found1.Location = New System.Drawing.Point(356, 20)
    Me.Label_Objects_Found1.Name = "Label_Objects_Found1"
    Me.Label_Objects_Found1.Size = New System.Drawing.Size(173, 17)
    Me.Label_Objects_Found1.TabIndex = 4
    Me.Label_Objects_Found1.Text = "0 Object(s) Found"
    Me.Label_Objects_Found1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.Label_Objects_Found1.Visible = False
    '
    'Label_Current_Status
    '
    Me.Label_Current_Status.AutoSize = True
    Me.Label_Current_Status.Location = New System.Drawing.Point(7, 20)
    Me.Label_Current_Status.Name = "Label_Current_Status"
    Me.Label_Current_Status.Size = New System.Drawing.Size(10, 13)
    Me.Label_Current_Status.TabIndex = 2
    Me.Label_Current_Status.Text = "-"
    '
    'ProgressBar1
    '
    Me.ProgressBar1.BackColor = System.Drawing.SystemColors.Control
    Me.ProgressBar1.Location = New System.Drawing.Point(6, 41)
    Me.ProgressBar1.Name = "ProgressBar1"
    Me.ProgressBar1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.ProgressBar1.Size = New System.Drawing.Size(522, 20)
    Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
    Me.ProgressBar1.TabIndex = 16
    '
    'Label_Current_Location
    '
    Me.Label_Current_Location.ForeColor = System.Drawing.Color.Gray
    Me.Label_Current_Location.Location = New System.Drawing.Point(7, 66)
    Me.Label_Current_Location.MaximumSize = New System.Drawing.Size(520, 50)
    Me.Label_Current_Location.Name = "Label_Current_Location"
    Me.Label_Current_Location.Size = New System.Drawing.Size(430, 17)
    Me.Label_Current_Location.TabIndex = 3
    Me.Label_Current_Location.Text = "-"
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.Label3)
    Me.GroupBox1.Controls.Add(Me.Label8)
    Me.GroupBox1.Controls.Add(Me.PictureBox8)
    Me.GroupBox1.Location = New System.Drawing.Point(9, 218)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(541, 150)
    Me.GroupBox1.TabIndex = 25
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Request for Donation"
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label3.Location = New System.Drawing.Point(146, 73)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(253, 13)
    Me.Label3.TabIndex = 15
    Me.Label3.Text = "Click on donate button to make a donation."
    '
    'Label8
    '
    Me.Label8.AllowDrop = True
    Me.Label8.AutoSize = True
    Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label8.Location = New System.Drawing.Point(45, 29)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(458, 39)
    Me.Label8.TabIndex = 2
    Me.Label8.Text = resources.GetString("Label8.Text")
    Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'PictureBox8
    '
    Me.PictureBox8.BackColor = System.Drawing.SystemColors.Info
    Me.PictureBox8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.PictureBox8.Cursor = System.Windows.Forms.Cursors.Hand
    Me.PictureBox8.ErrorImage = Nothing
    Me.PictureBox8.Image = My.Resources.Resources.PayPal
    Me.PictureBox8.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.PictureBox8.InitialImage = Nothing
    Me.PictureBox8.Location = New System.Drawing.Point(228, 96)
    Me.PictureBox8.Name = "PictureBox8"
    Me.PictureBox8.Size = New System.Drawing.Size(80, 37)
    Me.PictureBox8.TabIndex = 14
    Me.PictureBox8.TabStop = False
    '
    'Timer1
    '
    Me.Timer1.Interval = 2
    '
    'Worker_for_form1
    '
    '
    'Panel_Agreement
    '
    Me.Panel_Agreement.Controls.Add(Me.Label16)
    Me.Panel_Agreement.Controls.Add(Me.Label17)
    Me.Panel_Agreement.Controls.Add(Me.RichTextBox1)
    Me.Panel_Agreement.Controls.Add(Me.Button_Idisagree)
    Me.Panel_Agreement.Controls.Add(Me.Button_IAgree)
    Me.Panel_Agreement.Location = New System.Drawing.Point(1, 159)
    Me.Panel_Agreement.Name = "Panel_Agreement"
    Me.Panel_Agreement.Size = New System.Drawing.Size(560, 380)
    Me.Panel_Agreement.TabIndex = 12
    '
    'Label16
    '
    Me.Label16.AutoSize = True
    Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label16.ForeColor = System.Drawing.SystemColors.Desktop
    Me.Label16.Location = New System.Drawing.Point(13, 4)
    Me.Label16.Name = "Label16"
    Me.Label16.Size = New System.Drawing.Size(97, 13)
    Me.Label16.TabIndex = 9
    Me.Label16.Text = "User Agreement"
    '
    'Label17
    '
    Me.Label17.AutoSize = True
    Me.Label17.Location = New System.Drawing.Point(13, 22)
    Me.Label17.Name = "Label17"
    Me.Label17.Size = New System.Drawing.Size(234, 13)
    Me.Label17.TabIndex = 7
    Me.Label17.Text = "Read cafrefully and choose the following option."
    '
    'RichTextBox1
    '
    Me.RichTextBox1.BackColor = System.Drawing.Color.White
    Me.RichTextBox1.Cursor = System.Windows.Forms.Cursors.Arrow
    Me.RichTextBox1.Location = New System.Drawing.Point(13, 42)
    Me.RichTextBox1.Name = "RichTextBox1"
    Me.RichTextBox1.ReadOnly = True
    Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
    Me.RichTextBox1.Size = New System.Drawing.Size(538, 282)
    Me.RichTextBox1.TabIndex = 5
    Me.RichTextBox1.Text = resources.GetString("RichTextBox1.Text")
    '
    'Button_Idisagree
    '
    Me.Button_Idisagree.Location = New System.Drawing.Point(12, 334)
    Me.Button_Idisagree.Name = "Button_Idisagree"
    Me.Button_Idisagree.Size = New System.Drawing.Size(100, 33)
    Me.Button_Idisagree.TabIndex = 1
    Me.Button_Idisagree.Text = "No, I disagree"
    Me.Button_Idisagree.UseVisualStyleBackColor = True
    '
    'Button_IAgree
    '
    Me.Button_IAgree.Location = New System.Drawing.Point(451, 334)
    Me.Button_IAgree.Name = "Button_IAgree"
    Me.Button_IAgree.Size = New System.Drawing.Size(100, 33)
    Me.Button_IAgree.TabIndex = 0
    Me.Button_IAgree.Text = "Yes, I agree"
    Me.Button_IAgree.UseVisualStyleBackColor = True
    '
    'Panel_version_update
    '
    Me.Panel_version_update.BackColor = System.Drawing.SystemColors.Control
    Me.Panel_version_update.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Panel_version_update.Controls.Add(Me.Label_update_live)
    Me.Panel_version_update.Controls.Add(Me.PictureBox2)
    Me.Panel_version_update.Controls.Add(Me.Label_app_update_status)
    Me.Panel_version_update.Controls.Add(Me.Label2)
    Me.Panel_version_update.Controls.Add(Me.Label6)
    Me.Panel_version_update.Location = New System.Drawing.Point(151, 205)
    Me.Panel_version_update.Name = "Panel_version_update"
    Me.Panel_version_update.Size = New System.Drawing.Size(272, 123)
    Me.Panel_version_update.TabIndex = 13
    '
    'Label_update_live
    '
    Me.Label_update_live.ForeColor = System.Drawing.Color.Gray
    Me.Label_update_live.Location = New System.Drawing.Point(10, 98)
    Me.Label_update_live.MaximumSize = New System.Drawing.Size(520, 50)
    Me.Label_update_live.Name = "Label_update_live"
    Me.Label_update_live.Size = New System.Drawing.Size(250, 22)
    Me.Label_update_live.TabIndex = 16
    Me.Label_update_live.Text = "-"
    Me.Label_update_live.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'PictureBox2
    '
    Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
    Me.PictureBox2.Location = New System.Drawing.Point(102, 46)
    Me.PictureBox2.Name = "PictureBox2"
    Me.PictureBox2.Size = New System.Drawing.Size(67, 51)
    Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
    Me.PictureBox2.TabIndex = 14
    Me.PictureBox2.TabStop = False
    '
    'Label_app_update_status
    '
    Me.Label_app_update_status.AutoSize = True
    Me.Label_app_update_status.Location = New System.Drawing.Point(3, 27)
    Me.Label_app_update_status.Name = "Label_app_update_status"
    Me.Label_app_update_status.Size = New System.Drawing.Size(135, 13)
    Me.Label_app_update_status.TabIndex = 13
    Me.Label_app_update_status.Text = "Please wait while checking"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.ForeColor = System.Drawing.SystemColors.Desktop
    Me.Label2.Location = New System.Drawing.Point(3, 10)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(130, 13)
    Me.Label2.TabIndex = 9
    Me.Label2.Text = "Checking for Updates" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Location = New System.Drawing.Point(115, 74)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(33, 13)
    Me.Label6.TabIndex = 15
    Me.Label6.Text = "Done"
    '
    'Panel_Scan_Result
    '
    Me.Panel_Scan_Result.Controls.Add(Me.Label_Stopwatch2)
    Me.Panel_Scan_Result.Controls.Add(Me.LinkLabel_Save_Scan_logs)
    Me.Panel_Scan_Result.Controls.Add(Me.Button_Deselect_All)
    Me.Panel_Scan_Result.Controls.Add(Me.Button_Select_All)
    Me.Panel_Scan_Result.Controls.Add(Me.Label4)
    Me.Panel_Scan_Result.Controls.Add(Me.ListResults)
    Me.Panel_Scan_Result.Controls.Add(Me.Label1)
    Me.Panel_Scan_Result.Controls.Add(Me.Label_objects_found2)
    Me.Panel_Scan_Result.Controls.Add(Me.Button_Clean)
    Me.Panel_Scan_Result.Location = New System.Drawing.Point(2, 160)
    Me.Panel_Scan_Result.MaximumSize = New System.Drawing.Size(560, 380)
    Me.Panel_Scan_Result.Name = "Panel_Scan_Result"
    Me.Panel_Scan_Result.Size = New System.Drawing.Size(560, 380)
    Me.Panel_Scan_Result.TabIndex = 15
    '
    'Label_Stopwatch2
    '
    Me.Label_Stopwatch2.AutoSize = True
    Me.Label_Stopwatch2.ForeColor = System.Drawing.Color.Gray
    Me.Label_Stopwatch2.Location = New System.Drawing.Point(451, 3)
    Me.Label_Stopwatch2.Name = "Label_Stopwatch2"
    Me.Label_Stopwatch2.Size = New System.Drawing.Size(104, 13)
    Me.Label_Stopwatch2.TabIndex = 30
    Me.Label_Stopwatch2.Text = "Elapsed Time: 00:00"
    '
    'LinkLabel_Save_Scan_logs
    '
    Me.LinkLabel_Save_Scan_logs.Cursor = System.Windows.Forms.Cursors.Default
    Me.LinkLabel_Save_Scan_logs.Location = New System.Drawing.Point(8, 334)
    Me.LinkLabel_Save_Scan_logs.Name = "LinkLabel_Save_Scan_logs"
    Me.LinkLabel_Save_Scan_logs.Size = New System.Drawing.Size(84, 13)
    Me.LinkLabel_Save_Scan_logs.TabIndex = 20
    Me.LinkLabel_Save_Scan_logs.TabStop = True
    Me.LinkLabel_Save_Scan_logs.Text = "Save this Result"
    Me.LinkLabel_Save_Scan_logs.Visible = False
    '
    'Button_Deselect_All
    '
    Me.Button_Deselect_All.Location = New System.Drawing.Point(474, 22)
    Me.Button_Deselect_All.Name = "Button_Deselect_All"
    Me.Button_Deselect_All.Size = New System.Drawing.Size(81, 29)
    Me.Button_Deselect_All.TabIndex = 19
    Me.Button_Deselect_All.Text = "De-select All"
    Me.Button_Deselect_All.UseVisualStyleBackColor = True
    '
    'Button_Select_All
    '
    Me.Button_Select_All.Location = New System.Drawing.Point(390, 22)
    Me.Button_Select_All.Name = "Button_Select_All"
    Me.Button_Select_All.Size = New System.Drawing.Size(80, 29)
    Me.Button_Select_All.TabIndex = 18
    Me.Button_Select_All.Text = "Select All"
    Me.Button_Select_All.UseVisualStyleBackColor = True
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(8, 34)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(237, 13)
    Me.Label4.TabIndex = 14
    Me.Label4.Text = "Deselect the objects if you don't want to remove."
    '
    'ListResults
    '
    Me.ListResults.CheckBoxes = True
    Me.ListResults.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
    Me.ListResults.FullRowSelect = True
    Me.ListResults.GridLines = True
    Me.ListResults.HideSelection = False
    Me.ListResults.Location = New System.Drawing.Point(10, 56)
    Me.ListResults.Name = "ListResults"
    Me.ListResults.Size = New System.Drawing.Size(545, 268)
    Me.ListResults.TabIndex = 12
    Me.ListResults.UseCompatibleStateImageBehavior = False
    Me.ListResults.View = System.Windows.Forms.View.Details
    '
    'ColumnHeader4
    '
    Me.ColumnHeader4.Text = "Name"
    Me.ColumnHeader4.Width = 133
    '
    'ColumnHeader5
    '
    Me.ColumnHeader5.Text = "Type"
    Me.ColumnHeader5.Width = 105
    '
    'ColumnHeader6
    '
    Me.ColumnHeader6.Text = "Path"
    Me.ColumnHeader6.Width = 1000
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(9, 16)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(40, 13)
    Me.Label1.TabIndex = 11
    Me.Label1.Text = "Result:"
    '
    'Label_objects_found2
    '
    Me.Label_objects_found2.AutoSize = True
    Me.Label_objects_found2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label_objects_found2.Location = New System.Drawing.Point(47, 16)
    Me.Label_objects_found2.Name = "Label_objects_found2"
    Me.Label_objects_found2.Size = New System.Drawing.Size(91, 13)
    Me.Label_objects_found2.TabIndex = 4
    Me.Label_objects_found2.Text = "0 Object(s) Found"
    '
    'Button_Clean
    '
    Me.Button_Clean.Location = New System.Drawing.Point(454, 334)
    Me.Button_Clean.Name = "Button_Clean"
    Me.Button_Clean.Size = New System.Drawing.Size(100, 38)
    Me.Button_Clean.TabIndex = 13
    Me.Button_Clean.Text = "Clean"
    Me.Button_Clean.UseVisualStyleBackColor = True
    '
    'FileToolStripMenuItem
    '
    Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem1})
    Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
    Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
    Me.FileToolStripMenuItem.Text = "File"
    '
    'ExitToolStripMenuItem1
    '
    Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
    Me.ExitToolStripMenuItem1.Size = New System.Drawing.Size(92, 22)
    Me.ExitToolStripMenuItem1.Text = "Exit"
    '
    'OptionsToolStripMenuItem
    '
    Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UninstallRemoveThisToolToolStripMenuItem, Me.LogsReportToolStripMenuItem, Me.ResetBrowsersToDefaultSettingToolStripMenuItem})
    Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
    Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
    Me.OptionsToolStripMenuItem.Text = "Options"
    '
    'UninstallRemoveThisToolToolStripMenuItem
    '
    Me.UninstallRemoveThisToolToolStripMenuItem.Name = "UninstallRemoveThisToolToolStripMenuItem"
    Me.UninstallRemoveThisToolToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
    Me.UninstallRemoveThisToolToolStripMenuItem.Text = "Uninstall - Remove this Tool"
    '
    'LogsReportToolStripMenuItem
    '
    Me.LogsReportToolStripMenuItem.Name = "LogsReportToolStripMenuItem"
    Me.LogsReportToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
    Me.LogsReportToolStripMenuItem.Text = "Logs (Report)"
    '
    'ResetBrowsersToDefaultSettingToolStripMenuItem
    '
    Me.ResetBrowsersToDefaultSettingToolStripMenuItem.Name = "ResetBrowsersToDefaultSettingToolStripMenuItem"
    Me.ResetBrowsersToDefaultSettingToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
    Me.ResetBrowsersToDefaultSettingToolStripMenuItem.Text = "Reset Browsers to default Setting"
    '
    'HelpToolStripMenuItem2
    '
    Me.HelpToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutUsToolStripMenuItem, Me.DonateToolStripMenuItem, Me.ContactUsToolStripMenuItem1, Me.ContactusToolStripMenuItem2})
    Me.HelpToolStripMenuItem2.Name = "HelpToolStripMenuItem2"
    Me.HelpToolStripMenuItem2.Size = New System.Drawing.Size(44, 20)
    Me.HelpToolStripMenuItem2.Text = "Help"
    '
    'AboutUsToolStripMenuItem
    '
    Me.AboutUsToolStripMenuItem.Name = "AboutUsToolStripMenuItem"
    Me.AboutUsToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
    Me.AboutUsToolStripMenuItem.Text = "About Author"
    '
    'DonateToolStripMenuItem
    '
    Me.DonateToolStripMenuItem.Name = "DonateToolStripMenuItem"
    Me.DonateToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
    Me.DonateToolStripMenuItem.Text = "Donate"
    '
    'ContactUsToolStripMenuItem1
    '
    Me.ContactUsToolStripMenuItem1.Name = "ContactUsToolStripMenuItem1"
    Me.ContactUsToolStripMenuItem1.Size = New System.Drawing.Size(147, 22)
    Me.ContactUsToolStripMenuItem1.Text = "Feedback"
    '
    'ContactusToolStripMenuItem2
    '
    Me.ContactusToolStripMenuItem2.Name = "ContactusToolStripMenuItem2"
    Me.ContactusToolStripMenuItem2.Size = New System.Drawing.Size(147, 22)
    Me.ContactusToolStripMenuItem2.Text = "Contactus"
    '
    'HelpToolStripMenuItem
    '
    Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem})
    Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
    Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
    Me.HelpToolStripMenuItem.Text = "File"
    '
    'ExitToolStripMenuItem
    '
    Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
    Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(92, 22)
    Me.ExitToolStripMenuItem.Text = "Exit"
    '
    'ToolsToolStripMenuItem
    '
    Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UninstallToolStripMenuItem, Me.ReportsToolStripMenuItem})
    Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
    Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
    Me.ToolsToolStripMenuItem.Text = "Options"
    '
    'UninstallToolStripMenuItem
    '
    Me.UninstallToolStripMenuItem.Name = "UninstallToolStripMenuItem"
    Me.UninstallToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
    Me.UninstallToolStripMenuItem.Text = "Uninstall (Remove this Tool)"
    '
    'ReportsToolStripMenuItem
    '
    Me.ReportsToolStripMenuItem.Name = "ReportsToolStripMenuItem"
    Me.ReportsToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
    Me.ReportsToolStripMenuItem.Text = "Logs (Reports)"
    '
    'HelpToolStripMenuItem1
    '
    Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
    Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(44, 20)
    Me.HelpToolStripMenuItem1.Text = "Help"
    '
    'AboutAuthorToolStripMenuItem
    '
    Me.AboutAuthorToolStripMenuItem.Name = "AboutAuthorToolStripMenuItem"
    Me.AboutAuthorToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
    Me.AboutAuthorToolStripMenuItem.Text = "About Author"
    '
    'FeedBackToolStripMenuItem
    '
    Me.FeedBackToolStripMenuItem.Name = "FeedBackToolStripMenuItem"
    Me.FeedBackToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
    Me.FeedBackToolStripMenuItem.Text = "FeedBack"
    '
    'MakeADonationToolStripMenuItem
    '
    Me.MakeADonationToolStripMenuItem.Name = "MakeADonationToolStripMenuItem"
    Me.MakeADonationToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
    Me.MakeADonationToolStripMenuItem.Text = "Make a Donation"
    '
    'ContactUsToolStripMenuItem
    '
    Me.ContactUsToolStripMenuItem.Name = "ContactUsToolStripMenuItem"
    Me.ContactUsToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
    Me.ContactUsToolStripMenuItem.Text = "Contact us"
    '
    'Panel_Repairing
    '
    Me.Panel_Repairing.Controls.Add(Me.Label_open_feedback_page)
    Me.Panel_Repairing.Controls.Add(Me.LinkLabel_Save_repair_logs)
    Me.Panel_Repairing.Controls.Add(Me.Button_Finish)
    Me.Panel_Repairing.Controls.Add(Me.GroupBox3)
    Me.Panel_Repairing.Controls.Add(Me.GroupBox_Reset)
    Me.Panel_Repairing.Controls.Add(Me.GroupBox_Clean)
    Me.Panel_Repairing.Location = New System.Drawing.Point(2, 158)
    Me.Panel_Repairing.MaximumSize = New System.Drawing.Size(560, 380)
    Me.Panel_Repairing.Name = "Panel_Repairing"
    Me.Panel_Repairing.Size = New System.Drawing.Size(560, 380)
    Me.Panel_Repairing.TabIndex = 18
    '
    'Label_open_feedback_page
    '
    Me.Label_open_feedback_page.AutoSize = True
    Me.Label_open_feedback_page.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label_open_feedback_page.Location = New System.Drawing.Point(206, 345)
    Me.Label_open_feedback_page.Name = "Label_open_feedback_page"
    Me.Label_open_feedback_page.Size = New System.Drawing.Size(135, 13)
    Me.Label_open_feedback_page.TabIndex = 33
    Me.Label_open_feedback_page.Text = "Opening Feedback Page..."
    Me.Label_open_feedback_page.Visible = False
    '
    'LinkLabel_Save_repair_logs
    '
    Me.LinkLabel_Save_repair_logs.Cursor = System.Windows.Forms.Cursors.Default
    Me.LinkLabel_Save_repair_logs.Location = New System.Drawing.Point(8, 334)
    Me.LinkLabel_Save_repair_logs.Name = "LinkLabel_Save_repair_logs"
    Me.LinkLabel_Save_repair_logs.Size = New System.Drawing.Size(84, 13)
    Me.LinkLabel_Save_repair_logs.TabIndex = 32
    Me.LinkLabel_Save_repair_logs.TabStop = True
    Me.LinkLabel_Save_repair_logs.Text = "Save this Result"
    Me.LinkLabel_Save_repair_logs.Visible = False
    '
    'Button_Finish
    '
    Me.Button_Finish.Location = New System.Drawing.Point(448, 339)
    Me.Button_Finish.Name = "Button_Finish"
    Me.Button_Finish.Size = New System.Drawing.Size(101, 35)
    Me.Button_Finish.TabIndex = 30
    Me.Button_Finish.Text = "Finish"
    Me.Button_Finish.UseVisualStyleBackColor = True
    '
    'GroupBox3
    '
    Me.GroupBox3.Controls.Add(Me.Label_Finish_Msg)
    Me.GroupBox3.Controls.Add(Me.ListView_Cleaning_Report)
    Me.GroupBox3.Location = New System.Drawing.Point(10, 133)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(540, 199)
    Me.GroupBox3.TabIndex = 14
    Me.GroupBox3.TabStop = False
    Me.GroupBox3.Text = "Repair Report"
    '
    'Label_Finish_Msg
    '
    Me.Label_Finish_Msg.Location = New System.Drawing.Point(7, 15)
    Me.Label_Finish_Msg.Name = "Label_Finish_Msg"
    Me.Label_Finish_Msg.Size = New System.Drawing.Size(522, 20)
    Me.Label_Finish_Msg.TabIndex = 29
    Me.Label_Finish_Msg.Text = "-"
    '
    'ListView_Cleaning_Report
    '
    Me.ListView_Cleaning_Report.BackColor = System.Drawing.SystemColors.MenuBar
    Me.ListView_Cleaning_Report.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
    Me.ListView_Cleaning_Report.FullRowSelect = True
    Me.ListView_Cleaning_Report.HideSelection = False
    Me.ListView_Cleaning_Report.Location = New System.Drawing.Point(8, 38)
    Me.ListView_Cleaning_Report.Name = "ListView_Cleaning_Report"
    Me.ListView_Cleaning_Report.Size = New System.Drawing.Size(519, 149)
    Me.ListView_Cleaning_Report.TabIndex = 13
    Me.ListView_Cleaning_Report.UseCompatibleStateImageBehavior = False
    Me.ListView_Cleaning_Report.View = System.Windows.Forms.View.Details
    '
    'ColumnHeader1
    '
    Me.ColumnHeader1.Text = "Action"
    Me.ColumnHeader1.Width = 71
    '
    'ColumnHeader2
    '
    Me.ColumnHeader2.Text = "Type"
    Me.ColumnHeader2.Width = 72
    '
    'ColumnHeader3
    '
    Me.ColumnHeader3.Text = "Path"
    Me.ColumnHeader3.Width = 1000
    '
    'GroupBox_Reset
    '
    Me.GroupBox_Reset.Controls.Add(Me.Label_Stopwatch3)
    Me.GroupBox_Reset.Controls.Add(Me.LinkLabel_edge)
    Me.GroupBox_Reset.Controls.Add(Me.LinkLabel_GC)
    Me.GroupBox_Reset.Controls.Add(Me.LinkLabel_IE)
    Me.GroupBox_Reset.Controls.Add(Me.Label10)
    Me.GroupBox_Reset.Controls.Add(Me.LinkLabel_FF)
    Me.GroupBox_Reset.Controls.Add(Me.Label9)
    Me.GroupBox_Reset.Location = New System.Drawing.Point(9, 6)
    Me.GroupBox_Reset.Name = "GroupBox_Reset"
    Me.GroupBox_Reset.Size = New System.Drawing.Size(543, 118)
    Me.GroupBox_Reset.TabIndex = 29
    Me.GroupBox_Reset.TabStop = False
    Me.GroupBox_Reset.Text = "Browser Reset Options (Optional)"
    '
    'Label_Stopwatch3
    '
    Me.Label_Stopwatch3.AutoSize = True
    Me.Label_Stopwatch3.ForeColor = System.Drawing.Color.Gray
    Me.Label_Stopwatch3.Location = New System.Drawing.Point(432, 14)
    Me.Label_Stopwatch3.Name = "Label_Stopwatch3"
    Me.Label_Stopwatch3.Size = New System.Drawing.Size(104, 13)
    Me.Label_Stopwatch3.TabIndex = 29
    Me.Label_Stopwatch3.Text = "Elapsed Time: 00:00"
    '
    'LinkLabel_edge
    '
    Me.LinkLabel_edge.AutoSize = True
    Me.LinkLabel_edge.Location = New System.Drawing.Point(197, 61)
    Me.LinkLabel_edge.Name = "LinkLabel_edge"
    Me.LinkLabel_edge.Size = New System.Drawing.Size(212, 13)
    Me.LinkLabel_edge.TabIndex = 27
    Me.LinkLabel_edge.TabStop = True
    Me.LinkLabel_edge.Text = "Click here to Reset Microsoft Edge Browser"
    '
    'LinkLabel_GC
    '
    Me.LinkLabel_GC.AutoSize = True
    Me.LinkLabel_GC.Location = New System.Drawing.Point(8, 40)
    Me.LinkLabel_GC.Name = "LinkLabel_GC"
    Me.LinkLabel_GC.Size = New System.Drawing.Size(173, 13)
    Me.LinkLabel_GC.TabIndex = 24
    Me.LinkLabel_GC.TabStop = True
    Me.LinkLabel_GC.Text = "Click here to Reset Google Chrome"
    '
    'LinkLabel_IE
    '
    Me.LinkLabel_IE.AutoSize = True
    Me.LinkLabel_IE.Location = New System.Drawing.Point(197, 42)
    Me.LinkLabel_IE.Name = "LinkLabel_IE"
    Me.LinkLabel_IE.Size = New System.Drawing.Size(177, 13)
    Me.LinkLabel_IE.TabIndex = 26
    Me.LinkLabel_IE.TabStop = True
    Me.LinkLabel_IE.Text = "Click here to Reset Internet Explorer"
    '
    'Label10
    '
    Me.Label10.Location = New System.Drawing.Point(8, 81)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(526, 33)
    Me.Label10.TabIndex = 28
    Me.Label10.Text = "Disclaimer:-" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Your browser's settings will be restored to its defaults" & _
    " settings like: Homepage, New Tab, Default Search etc." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
    '
    'LinkLabel_FF
    '
    Me.LinkLabel_FF.AutoSize = True
    Me.LinkLabel_FF.Location = New System.Drawing.Point(8, 60)
    Me.LinkLabel_FF.Name = "LinkLabel_FF"
    Me.LinkLabel_FF.Size = New System.Drawing.Size(166, 13)
    Me.LinkLabel_FF.TabIndex = 25
    Me.LinkLabel_FF.TabStop = True
    Me.LinkLabel_FF.Text = "Click here to Reset Mozilla Firefox"
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.Location = New System.Drawing.Point(7, 20)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(353, 13)
    Me.Label9.TabIndex = 23
    Me.Label9.Text = "Click on following links to reset your browser (Optional) but recommended."
    '
    'GroupBox_Clean
    '
    Me.GroupBox_Clean.Controls.Add(Me.Label_Current_Location2)
    Me.GroupBox_Clean.Controls.Add(Me.Label_Current_Status2)
    Me.GroupBox_Clean.Controls.Add(Me.ProgressBar2)
    Me.GroupBox_Clean.Location = New System.Drawing.Point(12, 6)
    Me.GroupBox_Clean.Name = "GroupBox_Clean"
    Me.GroupBox_Clean.Size = New System.Drawing.Size(539, 118)
    Me.GroupBox_Clean.TabIndex = 15
    Me.GroupBox_Clean.TabStop = False
    Me.GroupBox_Clean.Text = "Cleaning Status"
    '
    'Label_Current_Location2
    '
    Me.Label_Current_Location2.ForeColor = System.Drawing.Color.Silver
    Me.Label_Current_Location2.Location = New System.Drawing.Point(9, 62)
    Me.Label_Current_Location2.MaximumSize = New System.Drawing.Size(520, 50)
    Me.Label_Current_Location2.Name = "Label_Current_Location2"
    Me.Label_Current_Location2.Size = New System.Drawing.Size(520, 50)
    Me.Label_Current_Location2.TabIndex = 17
    Me.Label_Current_Location2.Text = "Current Location"
    '
    'Label_Current_Status2
    '
    Me.Label_Current_Status2.AutoSize = True
    Me.Label_Current_Status2.ForeColor = System.Drawing.SystemColors.HotTrack
    Me.Label_Current_Status2.Location = New System.Drawing.Point(7, 20)
    Me.Label_Current_Status2.Name = "Label_Current_Status2"
    Me.Label_Current_Status2.Size = New System.Drawing.Size(57, 13)
    Me.Label_Current_Status2.TabIndex = 16
    Me.Label_Current_Status2.Text = "Cleaning..."
    '
    'ProgressBar2
    '
    Me.ProgressBar2.Location = New System.Drawing.Point(7, 39)
    Me.ProgressBar2.Name = "ProgressBar2"
    Me.ProgressBar2.Size = New System.Drawing.Size(521, 20)
    Me.ProgressBar2.Style = System.Windows.Forms.ProgressBarStyle.Continuous
    Me.ProgressBar2.TabIndex = 15
    '
    'Timer2
    '
    Me.Timer2.Interval = 2
    '
    'Panel_browser_reset
    '
    Me.Panel_browser_reset.Controls.Add(Me.Button_Next_onBrowser_Reset)
    Me.Panel_browser_reset.Controls.Add(Me.GroupBox6)
    Me.Panel_browser_reset.Location = New System.Drawing.Point(2, 159)
    Me.Panel_browser_reset.MaximumSize = New System.Drawing.Size(580, 460)
    Me.Panel_browser_reset.Name = "Panel_browser_reset"
    Me.Panel_browser_reset.Size = New System.Drawing.Size(560, 376)
    Me.Panel_browser_reset.TabIndex = 19
    '
    'Button_Next_onBrowser_Reset
    '
    Me.Button_Next_onBrowser_Reset.Location = New System.Drawing.Point(447, 335)
    Me.Button_Next_onBrowser_Reset.Name = "Button_Next_onBrowser_Reset"
    Me.Button_Next_onBrowser_Reset.Size = New System.Drawing.Size(101, 35)
    Me.Button_Next_onBrowser_Reset.TabIndex = 18
    Me.Button_Next_onBrowser_Reset.Text = "Main Menu"
    Me.Button_Next_onBrowser_Reset.UseVisualStyleBackColor = True
    '
    'GroupBox6
    '
    Me.GroupBox6.Controls.Add(Me.Label7)
    Me.GroupBox6.Controls.Add(Me.Link_Reset_Edge)
    Me.GroupBox6.Controls.Add(Me.Link_Reset_IE)
    Me.GroupBox6.Controls.Add(Me.Link_Reset_Firefox)
    Me.GroupBox6.Controls.Add(Me.Link_Reset_Chrome)
    Me.GroupBox6.Controls.Add(Me.Label5)
    Me.GroupBox6.Location = New System.Drawing.Point(10, 8)
    Me.GroupBox6.Name = "GroupBox6"
    Me.GroupBox6.Size = New System.Drawing.Size(540, 320)
    Me.GroupBox6.TabIndex = 16
    Me.GroupBox6.TabStop = False
    Me.GroupBox6.Text = "Browser Reset Options (Optional)"
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Location = New System.Drawing.Point(11, 152)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(523, 26)
    Me.Label7.TabIndex = 23
    Me.Label7.Text = "Disclaimer:-" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Your browser's settings will be restored to its default" & _
    "s settings like: Homepage, New Tab, Default Search etc."
    '
    'Link_Reset_Edge
    '
    Me.Link_Reset_Edge.AutoSize = True
    Me.Link_Reset_Edge.Location = New System.Drawing.Point(18, 123)
    Me.Link_Reset_Edge.Name = "Link_Reset_Edge"
    Me.Link_Reset_Edge.Size = New System.Drawing.Size(212, 13)
    Me.Link_Reset_Edge.TabIndex = 22
    Me.Link_Reset_Edge.TabStop = True
    Me.Link_Reset_Edge.Text = "Click here to Reset Microsoft Edge Browser"
    '
    'Link_Reset_IE
    '
    Me.Link_Reset_IE.AutoSize = True
    Me.Link_Reset_IE.Location = New System.Drawing.Point(18, 100)
    Me.Link_Reset_IE.Name = "Link_Reset_IE"
    Me.Link_Reset_IE.Size = New System.Drawing.Size(177, 13)
    Me.Link_Reset_IE.TabIndex = 21
    Me.Link_Reset_IE.TabStop = True
    Me.Link_Reset_IE.Text = "Click here to Reset Internet Explorer"
    '
    'Link_Reset_Firefox
    '
    Me.Link_Reset_Firefox.AutoSize = True
    Me.Link_Reset_Firefox.Location = New System.Drawing.Point(17, 76)
    Me.Link_Reset_Firefox.Name = "Link_Reset_Firefox"
    Me.Link_Reset_Firefox.Size = New System.Drawing.Size(166, 13)
    Me.Link_Reset_Firefox.TabIndex = 20
    Me.Link_Reset_Firefox.TabStop = True
    Me.Link_Reset_Firefox.Text = "Click here to Reset Mozilla Firefox"
    '
    'Link_Reset_Chrome
    '
    Me.Link_Reset_Chrome.AutoSize = True
    Me.Link_Reset_Chrome.Location = New System.Drawing.Point(18, 53)
    Me.Link_Reset_Chrome.Name = "Link_Reset_Chrome"
    Me.Link_Reset_Chrome.Size = New System.Drawing.Size(173, 13)
    Me.Link_Reset_Chrome.TabIndex = 19
    Me.Link_Reset_Chrome.TabStop = True
    Me.Link_Reset_Chrome.Text = "Click here to Reset Google Chrome"
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(9, 28)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(353, 13)
    Me.Label5.TabIndex = 2
    Me.Label5.Text = "Click on following links to reset your browser (Optional) but recommended."
    '
    'FileToolStripMenuItem1
    '
    Me.FileToolStripMenuItem1.Name = "FileToolStripMenuItem1"
    Me.FileToolStripMenuItem1.Size = New System.Drawing.Size(37, 20)
    Me.FileToolStripMenuItem1.Text = "File"
    '
    'ExitToolStripMenuItem2
    '
    Me.ExitToolStripMenuItem2.Name = "ExitToolStripMenuItem2"
    Me.ExitToolStripMenuItem2.Size = New System.Drawing.Size(152, 22)
    Me.ExitToolStripMenuItem2.Text = "Exit"
    '
    'OptionsToolStripMenuItem1
    '
    Me.OptionsToolStripMenuItem1.Name = "OptionsToolStripMenuItem1"
    Me.OptionsToolStripMenuItem1.Size = New System.Drawing.Size(61, 20)
    Me.OptionsToolStripMenuItem1.Text = "Options"
    '
    'UninstallRemovalThisToolToolStripMenuItem
    '
    Me.UninstallRemovalThisToolToolStripMenuItem.Name = "UninstallRemovalThisToolToolStripMenuItem"
    Me.UninstallRemovalThisToolToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
    Me.UninstallRemovalThisToolToolStripMenuItem.Text = "Uninstall - Removal this tool"
    '
    'LogsReportsToolStripMenuItem
    '
    Me.LogsReportsToolStripMenuItem.Name = "LogsReportsToolStripMenuItem"
    Me.LogsReportsToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
    Me.LogsReportsToolStripMenuItem.Text = "Logs (Reports)"
    '
    'HelpToolStripMenuItem3
    '
    Me.HelpToolStripMenuItem3.Name = "HelpToolStripMenuItem3"
    Me.HelpToolStripMenuItem3.Size = New System.Drawing.Size(44, 20)
    Me.HelpToolStripMenuItem3.Text = "Help"
    '
    'AboutAuthorToolStripMenuItem1
    '
    Me.AboutAuthorToolStripMenuItem1.Name = "AboutAuthorToolStripMenuItem1"
    Me.AboutAuthorToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
    Me.AboutAuthorToolStripMenuItem1.Text = "About Author"
    '
    'DonateToolStripMenuItem1
    '
    Me.DonateToolStripMenuItem1.Name = "DonateToolStripMenuItem1"
    Me.DonateToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
    Me.DonateToolStripMenuItem1.Text = "Donate"
    '
    'FeedbackToolStripMenuItem1
    '
    Me.FeedbackToolStripMenuItem1.Name = "FeedbackToolStripMenuItem1"
    Me.FeedbackToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
    Me.FeedbackToolStripMenuItem1.Text = "Feedback"
    '
    'ContactusToolStripMenuItem3
    '
    Me.ContactusToolStripMenuItem3.Name = "ContactusToolStripMenuItem3"
    Me.ContactusToolStripMenuItem3.Size = New System.Drawing.Size(152, 22)
    Me.ContactusToolStripMenuItem3.Text = "Contactus"
    '
    'ResetBroswersToItsDefaultSettingsToolStripMenuItem
    '
    Me.ResetBroswersToItsDefaultSettingsToolStripMenuItem.Name = "ResetBroswersToItsDefaultSettingsToolStripMenuItem"
    Me.ResetBroswersToItsDefaultSettingsToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
    Me.ResetBroswersToItsDefaultSettingsToolStripMenuItem.Text = "Reset Broswers to its default settings"
    '
    'FileToolStripMenuItem2
    '
    Me.FileToolStripMenuItem2.Name = "FileToolStripMenuItem2"
    Me.FileToolStripMenuItem2.Size = New System.Drawing.Size(37, 20)
    Me.FileToolStripMenuItem2.Text = "File"
    '
    'CloseToolStripMenuItem
    '
    Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
    Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
    Me.CloseToolStripMenuItem.Text = "Close"
    '
    'MenuStrip1
    '
    Me.MenuStrip1.BackColor = System.Drawing.SystemColors.ControlLight
    Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem3, Me.OptionsToolStripMenuItem2, Me.HelpToolStripMenuItem4})
    Me.MenuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
    Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
    Me.MenuStrip1.Name = "MenuStrip1"
    Me.MenuStrip1.Size = New System.Drawing.Size(564, 24)
    Me.MenuStrip1.TabIndex = 21
    Me.MenuStrip1.Text = "MenuStrip1"
    '
    'FileToolStripMenuItem3
    '
    Me.FileToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem3})
    Me.FileToolStripMenuItem3.Name = "FileToolStripMenuItem3"
    Me.FileToolStripMenuItem3.Size = New System.Drawing.Size(37, 20)
    Me.FileToolStripMenuItem3.Text = "File"
    '
    'ExitToolStripMenuItem3
    '
    Me.ExitToolStripMenuItem3.Name = "ExitToolStripMenuItem3"
    Me.ExitToolStripMenuItem3.Size = New System.Drawing.Size(92, 22)
    Me.ExitToolStripMenuItem3.Text = "Exit"
    '
    'OptionsToolStripMenuItem2
    '
    Me.OptionsToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UninstallRemoveThisToolToolStripMenuItem1, Me.LogsReportsToolStripMenuItem1, Me.ResetBrowsersToolStripMenuItem, Me.SearchOptionToolStripMenuItem})
    Me.OptionsToolStripMenuItem2.Name = "OptionsToolStripMenuItem2"
    Me.OptionsToolStripMenuItem2.Size = New System.Drawing.Size(61, 20)
    Me.OptionsToolStripMenuItem2.Text = "Options"
    '
    'UninstallRemoveThisToolToolStripMenuItem1
    '
    Me.UninstallRemoveThisToolToolStripMenuItem1.Name = "UninstallRemoveThisToolToolStripMenuItem1"
    Me.UninstallRemoveThisToolToolStripMenuItem1.Size = New System.Drawing.Size(220, 22)
    Me.UninstallRemoveThisToolToolStripMenuItem1.Text = "Uninstall - Remove this tool"
    '
    'LogsReportsToolStripMenuItem1
    '
    Me.LogsReportsToolStripMenuItem1.Name = "LogsReportsToolStripMenuItem1"
    Me.LogsReportsToolStripMenuItem1.Size = New System.Drawing.Size(220, 22)
    Me.LogsReportsToolStripMenuItem1.Text = "Logs (Reports)"
    '
    'ResetBrowsersToolStripMenuItem
    '
    Me.ResetBrowsersToolStripMenuItem.Name = "ResetBrowsersToolStripMenuItem"
    Me.ResetBrowsersToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
    Me.ResetBrowsersToolStripMenuItem.Text = "Reset Browsers"
    '
    'SearchOptionToolStripMenuItem
    '
    Me.SearchOptionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BasicSearchToolStripMenuItem, Me.AdvancedSearchToolStripMenuItem})
    Me.SearchOptionToolStripMenuItem.Name = "SearchOptionToolStripMenuItem"
    Me.SearchOptionToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
    Me.SearchOptionToolStripMenuItem.Text = "Scan Options"
    '
    'BasicSearchToolStripMenuItem
    '
    Me.BasicSearchToolStripMenuItem.Checked = True
    Me.BasicSearchToolStripMenuItem.CheckOnClick = True
    Me.BasicSearchToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
    Me.BasicSearchToolStripMenuItem.Name = "BasicSearchToolStripMenuItem"
    Me.BasicSearchToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
    Me.BasicSearchToolStripMenuItem.Text = "Basic Mode"
    '
    'AdvancedSearchToolStripMenuItem
    '
    Me.AdvancedSearchToolStripMenuItem.CheckOnClick = True
    Me.AdvancedSearchToolStripMenuItem.Name = "AdvancedSearchToolStripMenuItem"
    Me.AdvancedSearchToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
    Me.AdvancedSearchToolStripMenuItem.Text = "Advanced Mode"
    '
    'HelpToolStripMenuItem4
    '
    Me.HelpToolStripMenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutAuthorToolStripMenuItem2, Me.DonateToolStripMenuItem2, Me.FeedbackToolStripMenuItem2, Me.ContactusToolStripMenuItem4})
    Me.HelpToolStripMenuItem4.Name = "HelpToolStripMenuItem4"
    Me.HelpToolStripMenuItem4.Size = New System.Drawing.Size(44, 20)
    Me.HelpToolStripMenuItem4.Text = "Help"
    '
    'AboutAuthorToolStripMenuItem2
    '
    Me.AboutAuthorToolStripMenuItem2.Name = "AboutAuthorToolStripMenuItem2"
    Me.AboutAuthorToolStripMenuItem2.Size = New System.Drawing.Size(147, 22)
    Me.AboutAuthorToolStripMenuItem2.Text = "About Author"
    '
    'DonateToolStripMenuItem2
    '
    Me.DonateToolStripMenuItem2.Name = "DonateToolStripMenuItem2"
    Me.DonateToolStripMenuItem2.Size = New System.Drawing.Size(147, 22)
    Me.DonateToolStripMenuItem2.Text = "Donate"
    '
    'FeedbackToolStripMenuItem2
    '
    Me.FeedbackToolStripMenuItem2.Name = "FeedbackToolStripMenuItem2"
    Me.FeedbackToolStripMenuItem2.Size = New System.Drawing.Size(147, 22)
    Me.FeedbackToolStripMenuItem2.Text = "Feedback"
    '
    'ContactusToolStripMenuItem4
    '
    Me.ContactusToolStripMenuItem4.Name = "ContactusToolStripMenuItem4"
    Me.ContactusToolStripMenuItem4.Size = New System.Drawing.Size(147, 22)
    Me.ContactusToolStripMenuItem4.Text = "Contactus"
    '
    'PictureBox1
    '
    Me.PictureBox1.BackColor = System.Drawing.SystemColors.InactiveBorder
    Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
    Me.PictureBox1.Location = New System.Drawing.Point(13, 33)
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.Size = New System.Drawing.Size(540, 107)
    Me.PictureBox1.TabIndex = 0
    Me.PictureBox1.TabStop = False
    '
    'Background_Worker_for_update
    '
    '
    'Worker_for_Cleaning_Process
    '
    '
    'Label_App_Version
    '
    Me.Label_App_Version.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label_App_Version.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label_App_Version.Location = New System.Drawing.Point(234, 141)
    Me.Label_App_Version.Name = "Label_App_Version"
    Me.Label_App_Version.Size = New System.Drawing.Size(319, 17)
    Me.Label_App_Version.TabIndex = 23
    Me.Label_App_Version.Text = "-"
    Me.Label_App_Version.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Timer_update
    '
    Me.Timer_update.Interval = 2
    '
    'Form1
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(564, 542)
    Me.Controls.Add(Me.Label_App_Version)
    Me.Controls.Add(Me.PictureBox1)
    Me.Controls.Add(Me.MenuStrip1)
    Me.Controls.Add(Me.Panel_version_update)
    Me.Controls.Add(Me.Panel_Setting)
    Me.Controls.Add(Me.Panel_Repairing)
    Me.Controls.Add(Me.Panel_Scan_Result)
    Me.Controls.Add(Me.Panel_Agreement)
    Me.Controls.Add(Me.Panel_browser_reset)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MaximumSize = New System.Drawing.Size(580, 580)
    Me.MinimumSize = New System.Drawing.Size(580, 580)
    Me.Name = "Form1"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Adware Removal Tool by DORMEVAN"
    Me.Panel_Setting.ResumeLayout(False)
    Me.GroupBox2.ResumeLayout(False)
    Me.Actions.ResumeLayout(False)
    Me.Actions.PerformLayout()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel_Agreement.ResumeLayout(False)
    Me.Panel_Agreement.PerformLayout()
    Me.Panel_version_update.ResumeLayout(False)
    Me.Panel_version_update.PerformLayout()
    CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel_Scan_Result.ResumeLayout(False)
    Me.Panel_Scan_Result.PerformLayout()
    Me.Panel_Repairing.ResumeLayout(False)
    Me.Panel_Repairing.PerformLayout()
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox_Reset.ResumeLayout(False)
    Me.GroupBox_Reset.PerformLayout()
    Me.GroupBox_Clean.ResumeLayout(False)
    Me.GroupBox_Clean.PerformLayout()
    Me.Panel_browser_reset.ResumeLayout(False)
    Me.GroupBox6.ResumeLayout(False)
    Me.GroupBox6.PerformLayout()
    Me.MenuStrip1.ResumeLayout(False)
    Me.MenuStrip1.PerformLayout()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
End Class
