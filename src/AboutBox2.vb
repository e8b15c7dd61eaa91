Partial Public Class AboutBox2
    Inherits System.Windows.Forms.Form

    Friend WithEvents PictureBox_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Product_Name As System.Windows.Forms.Label
    Friend WithEvents Label_Version As System.Windows.Forms.Label
    Friend WithEvents Label_Author As System.Windows.Forms.Label
    Friend WithEvents Button_OK As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.PictureBox_Logo = New System.Windows.Forms.PictureBox()
        Me.Label_Product_Name = New System.Windows.Forms.Label()
        Me.Label_Version = New System.Windows.Forms.Label()
        Me.Label_Author = New System.Windows.Forms.Label()
        Me.Button_OK = New System.Windows.Forms.Button()
        CType(Me.PictureBox_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox_Logo
        '
        Me.PictureBox_Logo.Image = My.Resources.Resources.DORMEVAN_Logo
        Me.PictureBox_Logo.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox_Logo.Name = "PictureBox_Logo"
        Me.PictureBox_Logo.Size = New System.Drawing.Size(128, 128)
        Me.PictureBox_Logo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Logo.TabStop = False
        '
        'Label_Product_Name
        '
        Me.Label_Product_Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label_Product_Name.Location = New System.Drawing.Point(152, 24)
        Me.Label_Product_Name.Name = "Label_Product_Name"
        Me.Label_Product_Name.AutoSize = True
        Me.Label_Product_Name.Text = "Adware Removal Tool by DORMEVAN"
        '
        'Label_Version
        '
        Me.Label_Version.Location = New System.Drawing.Point(152, 56)
        Me.Label_Version.Name = "Label_Version"
        Me.Label_Version.AutoSize = True
        Me.Label_Version.Text = "Version: " & App_Version
        '
        'Label_Author
        '
        Me.Label_Author.Location = New System.Drawing.Point(152, 84)
        Me.Label_Author.Name = "Label_Author"
        Me.Label_Author.AutoSize = True
        Me.Label_Author.Text = "Author: DORMEVAN"
        '
        'Button_OK
        '
        Me.Button_OK.Location = New System.Drawing.Point(353, 117)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(75, 23)
        Me.Button_OK.TabIndex = 0
        Me.Button_OK.Text = "OK"
        '
        'AboutBox2
        '
        Me.AcceptButton = Me.Button_OK
        Me.ClientSize = New System.Drawing.Size(440, 152)
        Me.Controls.Add(Me.PictureBox_Logo)
        Me.Controls.Add(Me.Label_Product_Name)
        Me.Controls.Add(Me.Label_Version)
        Me.Controls.Add(Me.Label_Author)
        Me.Controls.Add(Me.Button_OK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutBox2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About Author"
        CType(Me.PictureBox_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Close ends the dialog. Button_OK is also the form's AcceptButton, so pressing Enter clicks
    ''' it and takes this same path.
    ''' </summary>
    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        Me.Close()
    End Sub
End Class
