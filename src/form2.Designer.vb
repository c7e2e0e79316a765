<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class form2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Btn_Donate As System.Windows.Forms.Button
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Btn_Close As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents LBL_Donate As System.Windows.Forms.Label
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(form2))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Btn_Close = New System.Windows.Forms.Button
        Me.Btn_Donate = New System.Windows.Forms.Button
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LBL_Donate = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(680, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "'File: Find N Replace' - Written by T. Holloway"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Btn_Close
        '
        Me.Btn_Close.Location = New System.Drawing.Point(624, 367)
        Me.Btn_Close.Name = "Btn_Close"
        Me.Btn_Close.Size = New System.Drawing.Size(72, 32)
        Me.Btn_Close.TabIndex = 2
        Me.Btn_Close.Text = "Continue"
        Me.ToolTip1.SetToolTip(Me.Btn_Close, "Click to close the about window and return/load the main application.")
        '
        'Btn_Donate
        '
        Me.Btn_Donate.Image = CType(resources.GetObject("Btn_Donate.Image"), System.Drawing.Image)
        Me.Btn_Donate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_Donate.Location = New System.Drawing.Point(520, 367)
        Me.Btn_Donate.Name = "Btn_Donate"
        Me.Btn_Donate.Size = New System.Drawing.Size(104, 32)
        Me.Btn_Donate.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Btn_Donate, "Donate using PAYPAL (You do not have to register with paypal to donate).  Please " & _
                "donate!")
        '
        'LinkLabel1
        '
        Me.LinkLabel1.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.LinkLabel1.Location = New System.Drawing.Point(64, 368)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(93, 16)
        Me.LinkLabel1.TabIndex = 7
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "contact@mail.example"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.LinkLabel1, "Click here to EMAIL me, please email suggestions/comments/requests and any CONTRU" & _
                "CTIVE critisism.")
        Me.LinkLabel1.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(0, 368)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 16)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Contact me:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Timer1
        '
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.RichTextBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.RichTextBox1.DetectUrls = False
        Me.RichTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.HideSelection = False
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 24)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.RichTextBox1.Size = New System.Drawing.Size(696, 336)
        Me.RichTextBox1.TabIndex = 9
        Me.RichTextBox1.TabStop = False
        Me.RichTextBox1.Text = "This application is designed to find a given string in filenames within a selecte" & _
            "d directory (or subdirectories). " & Global.Microsoft.VisualBasic.ChrW(10) & "It can also (more importantly) be" & _
            " used to RENAME, APPEND or PREFIX any files that are found (individually, or ALL" & _
            " files found)." & Global.Microsoft.VisualBasic.ChrW(10) & "Basically it is a file version of the standard Find & Rep" & _
            "lace tool used within the likes of Word, Outlook, Excel etc. etc." & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(10) & "Standard" & _
            " Disclaimer:-" & Global.Microsoft.VisualBasic.ChrW(10) & "This is now BETA - Use it at your own risk. I take no respon" & _
            "sibility for any problems this may cause." & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(10) & "If you find this tool use" & _
            "ful - please donate using the paypal button provided below. (Everyone who donate" & _
            "s will be added to a list of users to receive updates). If you have any comments" & _
            ", suggestions, constructive criticism etc. please contact me using the email lin" & _
            "k below." & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(10) & "Change Log: V0.7b (1st BETA - correct Build)" & Global.Microsoft.VisualBasic.ChrW(10) & "* Added " & _
            "PREFIX/APPEND functionality" & Global.Microsoft.VisualBasic.ChrW(10) & "* Added Splash Image (ooo ahhh!)" & Global.Microsoft.VisualBasic.ChrW(10) & "* Amended" & _
            " Paypal button to just open a normal browser window." & Global.Microsoft.VisualBasic.ChrW(10) & "   (so you can see the actual web address)" & _
            "" & Global.Microsoft.VisualBasic.ChrW(10) & "   A friend mentioned that it looked a bit dodgy when you couldn't see the w" & _
            "ww.paypal.com address! - hopefully a few peeps will DONATE now!" & Global.Microsoft.VisualBasic.ChrW(10) & "* Better e" & _
            "rror handling." & Global.Microsoft.VisualBasic.ChrW(10) & "* Fixed to allow searching from ROOT directory (ie entire hard drive se" & _
            "archs now allowed)" & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(10) & "Change Log: V0.6a (2nd Alpha)" & Global.Microsoft.VisualBasic.ChrW(10) & "* Added mo" & _
            "re info here(!)." & Global.Microsoft.VisualBasic.ChrW(10) & "* Included LOG file creation for ""Replace ALL"" - detailing all fil" & _
            "es updated and details any failures." & Global.Microsoft.VisualBasic.ChrW(10) & "* Amended error messaging for ""Replace"" - " & _
            "now tells you exactly why it failed." & Global.Microsoft.VisualBasic.ChrW(10) & "* Added tooltips for ALL controls (Hover over" & _
            " a button/field for extra info about it)" & Global.Microsoft.VisualBasic.ChrW(10) & "* Couple of bug fixes (nothing majo" & _
            "r - don't panic!)" & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(10) & "To be done:" & Global.Microsoft.VisualBasic.ChrW(10) & "* Allo" & _
            "w history to be kept when application is closed" & Global.Microsoft.VisualBasic.ChrW(10) & "* Some kind of registration op" & _
            "tion (removal of 6 sec delay)." & Global.Microsoft.VisualBasic.ChrW(10) & "* Allow reversal (Undo)" & Global.Microsoft.VisualBasic.ChrW(10) & "* Help file or gui" & _
            "de of some kind"
        '
        'LBL_Donate
        '
        Me.LBL_Donate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_Donate.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.LBL_Donate.Location = New System.Drawing.Point(390, 376)
        Me.LBL_Donate.Name = "LBL_Donate"
        Me.LBL_Donate.Size = New System.Drawing.Size(128, 16)
        Me.LBL_Donate.TabIndex = 10
        Me.LBL_Donate.Text = "PLEASE DONATE -->"
        Me.LBL_Donate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(0, 384)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 16)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Donate Manually to:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label3.Location = New System.Drawing.Point(98, 385)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 16)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "donations@mail.example"
        '
        'form2
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(698, 400)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LBL_Donate)
        Me.Controls.Add(Me.Btn_Donate)
        Me.Controls.Add(Me.Btn_Close)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.RichTextBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "form2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About 'File: Find N Replace'                                                                                                              v0.7b (Beta)"
        Me.ResumeLayout(False)

    End Sub

End Class
