Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Combo_Find As System.Windows.Forms.ComboBox
    Friend WithEvents Combo_Replace As System.Windows.Forms.ComboBox
    Friend WithEvents Btn_FindNext As System.Windows.Forms.Button
    Friend WithEvents Btn_ReplaceAll As System.Windows.Forms.Button
    Friend WithEvents Btn_Replace As System.Windows.Forms.Button
    Friend WithEvents Btn_Close As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RBtn_CurrentFolder As System.Windows.Forms.RadioButton
    Friend WithEvents RBtn_Subfolders As System.Windows.Forms.RadioButton
    Friend WithEvents Chk_MatchCase As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Txt_Path As System.Windows.Forms.TextBox
    Friend WithEvents Btn_SelectPath As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents Btn_Find As System.Windows.Forms.Button
    Friend WithEvents Lbl_Root As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents RTB_Log As System.Windows.Forms.RichTextBox
    Friend WithEvents Btn_About As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents RBtn_FindReplace As System.Windows.Forms.RadioButton
    Friend WithEvents RBtn_PrefixAppend As System.Windows.Forms.RadioButton
    Friend WithEvents Lbl_Find As System.Windows.Forms.Label
    Friend WithEvents Lbl_Replace As System.Windows.Forms.Label
    Friend WithEvents Btn_Append As System.Windows.Forms.Button
    Friend WithEvents Btn_AppendALL As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.Lbl_Find = New System.Windows.Forms.Label
        Me.Lbl_Replace = New System.Windows.Forms.Label
        Me.Combo_Find = New System.Windows.Forms.ComboBox
        Me.Combo_Replace = New System.Windows.Forms.ComboBox
        Me.Btn_FindNext = New System.Windows.Forms.Button
        Me.Btn_ReplaceAll = New System.Windows.Forms.Button
        Me.Btn_Replace = New System.Windows.Forms.Button
        Me.Btn_Close = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RBtn_Subfolders = New System.Windows.Forms.RadioButton
        Me.RBtn_CurrentFolder = New System.Windows.Forms.RadioButton
        Me.Chk_MatchCase = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Txt_Path = New System.Windows.Forms.TextBox
        Me.Btn_SelectPath = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.Label4 = New System.Windows.Forms.Label
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.Btn_Find = New System.Windows.Forms.Button
        Me.Lbl_Root = New System.Windows.Forms.Label
        Me.Btn_About = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.RTB_Log = New System.Windows.Forms.RichTextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Btn_Append = New System.Windows.Forms.Button
        Me.Btn_AppendALL = New System.Windows.Forms.Button
        Me.RBtn_FindReplace = New System.Windows.Forms.RadioButton
        Me.RBtn_PrefixAppend = New System.Windows.Forms.RadioButton
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Lbl_Find
        '
        Me.Lbl_Find.Location = New System.Drawing.Point(0, 34)
        Me.Lbl_Find.Name = "Lbl_Find"
        Me.Lbl_Find.Size = New System.Drawing.Size(96, 16)
        Me.Lbl_Find.TabIndex = 0
        Me.Lbl_Find.Text = "Find what:"
        '
        'Lbl_Replace
        '
        Me.Lbl_Replace.Location = New System.Drawing.Point(0, 58)
        Me.Lbl_Replace.Name = "Lbl_Replace"
        Me.Lbl_Replace.Size = New System.Drawing.Size(104, 16)
        Me.Lbl_Replace.TabIndex = 1
        Me.Lbl_Replace.Text = "Replace with:"
        '
        'Combo_Find
        '
        Me.Combo_Find.Location = New System.Drawing.Point(104, 32)
        Me.Combo_Find.Name = "Combo_Find"
        Me.Combo_Find.Size = New System.Drawing.Size(248, 21)
        Me.Combo_Find.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Combo_Find, "Type your FIND string here, or select one from your history.")
        '
        'Combo_Replace
        '
        Me.Combo_Replace.Location = New System.Drawing.Point(104, 56)
        Me.Combo_Replace.Name = "Combo_Replace"
        Me.Combo_Replace.Size = New System.Drawing.Size(248, 21)
        Me.Combo_Replace.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.Combo_Replace, "Type your REPLACE string here, or select one from your history.")
        '
        'Btn_FindNext
        '
        Me.Btn_FindNext.Location = New System.Drawing.Point(360, 32)
        Me.Btn_FindNext.Name = "Btn_FindNext"
        Me.Btn_FindNext.Size = New System.Drawing.Size(72, 24)
        Me.Btn_FindNext.TabIndex = 6
        Me.Btn_FindNext.Text = "Find Next"
        Me.ToolTip1.SetToolTip(Me.Btn_FindNext, "Click this to FIND the NEXT file with the search string in the filename.")
        '
        'Btn_ReplaceAll
        '
        Me.Btn_ReplaceAll.Location = New System.Drawing.Point(360, 80)
        Me.Btn_ReplaceAll.Name = "Btn_ReplaceAll"
        Me.Btn_ReplaceAll.Size = New System.Drawing.Size(72, 24)
        Me.Btn_ReplaceAll.TabIndex = 8
        Me.Btn_ReplaceAll.Text = "Replace All"
        Me.ToolTip1.SetToolTip(Me.Btn_ReplaceAll, "Click this to REPLACE ALL (rename all) files found with the search string in the f" & _
                "ilename.")
        '
        'Btn_Replace
        '
        Me.Btn_Replace.Location = New System.Drawing.Point(360, 56)
        Me.Btn_Replace.Name = "Btn_Replace"
        Me.Btn_Replace.Size = New System.Drawing.Size(72, 24)
        Me.Btn_Replace.TabIndex = 7
        Me.Btn_Replace.Text = "Replace"
        Me.ToolTip1.SetToolTip(Me.Btn_Replace, "Click this to REPLACE (rename) the selected file, or next file with the search st" & _
                "ring in the filename (you are asked to confirm).")
        '
        'Btn_Close
        '
        Me.Btn_Close.Location = New System.Drawing.Point(432, 128)
        Me.Btn_Close.Name = "Btn_Close"
        Me.Btn_Close.Size = New System.Drawing.Size(72, 24)
        Me.Btn_Close.TabIndex = 99
        Me.Btn_Close.Text = "Close"
        Me.ToolTip1.SetToolTip(Me.Btn_Close, "Click this to QUIT the application.")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RBtn_Subfolders)
        Me.GroupBox1.Controls.Add(Me.RBtn_CurrentFolder)
        Me.GroupBox1.Location = New System.Drawing.Point(136, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(216, 72)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Search"
        '
        'RBtn_Subfolders
        '
        Me.RBtn_Subfolders.Location = New System.Drawing.Point(8, 40)
        Me.RBtn_Subfolders.Name = "RBtn_Subfolders"
        Me.RBtn_Subfolders.Size = New System.Drawing.Size(200, 24)
        Me.RBtn_Subfolders.TabIndex = 11
        Me.RBtn_Subfolders.Text = "Current folder and ALL subfolders."
        Me.ToolTip1.SetToolTip(Me.RBtn_Subfolders, "Select this to search ALL subfolders within the folder selected.")
        '
        'RBtn_CurrentFolder
        '
        Me.RBtn_CurrentFolder.Checked = True
        Me.RBtn_CurrentFolder.Location = New System.Drawing.Point(8, 16)
        Me.RBtn_CurrentFolder.Name = "RBtn_CurrentFolder"
        Me.RBtn_CurrentFolder.Size = New System.Drawing.Size(192, 24)
        Me.RBtn_CurrentFolder.TabIndex = 10
        Me.RBtn_CurrentFolder.TabStop = True
        Me.RBtn_CurrentFolder.Text = "Files in current folder only."
        Me.ToolTip1.SetToolTip(Me.RBtn_CurrentFolder, "Select this to only search the directory selected.")
        '
        'Chk_MatchCase
        '
        Me.Chk_MatchCase.Location = New System.Drawing.Point(8, 80)
        Me.Chk_MatchCase.Name = "Chk_MatchCase"
        Me.Chk_MatchCase.TabIndex = 9
        Me.Chk_MatchCase.Text = "Match Case"
        Me.ToolTip1.SetToolTip(Me.Chk_MatchCase, "Select this if you want only EXACT matches based on the case.")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(0, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Search in:"
        '
        'Txt_Path
        '
        Me.Txt_Path.Location = New System.Drawing.Point(56, 8)
        Me.Txt_Path.Name = "Txt_Path"
        Me.Txt_Path.Size = New System.Drawing.Size(280, 20)
        Me.Txt_Path.TabIndex = 1
        Me.Txt_Path.Text = ""
        Me.ToolTip1.SetToolTip(Me.Txt_Path, "Type the FULL path to the directory you want to search (or click the button to th" & _
                "e right).")
        '
        'Btn_SelectPath
        '
        Me.Btn_SelectPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_SelectPath.Location = New System.Drawing.Point(334, 8)
        Me.Btn_SelectPath.Name = "Btn_SelectPath"
        Me.Btn_SelectPath.Size = New System.Drawing.Size(20, 20)
        Me.Btn_SelectPath.TabIndex = 2
        Me.Btn_SelectPath.Text = "..."
        Me.Btn_SelectPath.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.Btn_SelectPath, "Click here to browser for a specific directory.")
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.MyComputer
        Me.FolderBrowserDialog1.ShowNewFolderButton = False
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(144, 16)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Contents of:-"
        '
        'TreeView1
        '
        Me.TreeView1.ImageIndex = -1
        Me.TreeView1.Location = New System.Drawing.Point(0, 200)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageIndex = -1
        Me.TreeView1.Size = New System.Drawing.Size(432, 328)
        Me.TreeView1.TabIndex = 14
        '
        'Btn_Find
        '
        Me.Btn_Find.Location = New System.Drawing.Point(360, 8)
        Me.Btn_Find.Name = "Btn_Find"
        Me.Btn_Find.Size = New System.Drawing.Size(72, 24)
        Me.Btn_Find.TabIndex = 5
        Me.Btn_Find.Text = "Find"
        Me.ToolTip1.SetToolTip(Me.Btn_Find, "Click this to FIND all files with the search string in the filename.")
        '
        'Lbl_Root
        '
        Me.Lbl_Root.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Root.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Lbl_Root.Location = New System.Drawing.Point(7, 174)
        Me.Lbl_Root.Name = "Lbl_Root"
        Me.Lbl_Root.Size = New System.Drawing.Size(425, 24)
        Me.Lbl_Root.TabIndex = 16
        Me.Lbl_Root.Text = "Root:"
        '
        'Btn_About
        '
        Me.Btn_About.BackColor = System.Drawing.SystemColors.Control
        Me.Btn_About.Location = New System.Drawing.Point(432, 104)
        Me.Btn_About.Name = "Btn_About"
        Me.Btn_About.Size = New System.Drawing.Size(72, 24)
        Me.Btn_About.TabIndex = 90
        Me.Btn_About.Text = "About..."
        Me.ToolTip1.SetToolTip(Me.Btn_About, "Click this for About info - Contact email address and DONATE button - please dona" & _
                "te!")
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'RTB_Log
        '
        Me.RTB_Log.HideSelection = False
        Me.RTB_Log.Location = New System.Drawing.Point(112, 160)
        Me.RTB_Log.Name = "RTB_Log"
        Me.RTB_Log.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RTB_Log.Size = New System.Drawing.Size(8, 8)
        Me.RTB_Log.TabIndex = 18
        Me.RTB_Log.Text = ""
        Me.RTB_Log.Visible = False
        '
        'Btn_Append
        '
        Me.Btn_Append.Location = New System.Drawing.Point(432, 56)
        Me.Btn_Append.Name = "Btn_Append"
        Me.Btn_Append.Size = New System.Drawing.Size(72, 24)
        Me.Btn_Append.TabIndex = 102
        Me.Btn_Append.Text = "Append"
        Me.ToolTip1.SetToolTip(Me.Btn_Append, "Click this to APPEND to the selected file, or next file with the search string in" & _
                " the filename (you are asked to confirm).")
        '
        'Btn_AppendALL
        '
        Me.Btn_AppendALL.Location = New System.Drawing.Point(432, 80)
        Me.Btn_AppendALL.Name = "Btn_AppendALL"
        Me.Btn_AppendALL.Size = New System.Drawing.Size(72, 24)
        Me.Btn_AppendALL.TabIndex = 103
        Me.Btn_AppendALL.Text = "Append All"
        Me.ToolTip1.SetToolTip(Me.Btn_AppendALL, "Click this to APPEND ALL files found with the search string in the filename.")
        '
        'RBtn_FindReplace
        '
        Me.RBtn_FindReplace.Checked = True
        Me.RBtn_FindReplace.Location = New System.Drawing.Point(8, 107)
        Me.RBtn_FindReplace.Name = "RBtn_FindReplace"
        Me.RBtn_FindReplace.TabIndex = 100
        Me.RBtn_FindReplace.TabStop = True
        Me.RBtn_FindReplace.Text = "Find/Replace"
        '
        'RBtn_PrefixAppend
        '
        Me.RBtn_PrefixAppend.Location = New System.Drawing.Point(8, 126)
        Me.RBtn_PrefixAppend.Name = "RBtn_PrefixAppend"
        Me.RBtn_PrefixAppend.TabIndex = 101
        Me.RBtn_PrefixAppend.Text = "Prefix/Append"
        '
        'Form1
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(506, 528)
        Me.ControlBox = False
        Me.Controls.Add(Me.Txt_Path)
        Me.Controls.Add(Me.Combo_Replace)
        Me.Controls.Add(Me.Combo_Find)
        Me.Controls.Add(Me.Btn_Append)
        Me.Controls.Add(Me.Btn_AppendALL)
        Me.Controls.Add(Me.RBtn_PrefixAppend)
        Me.Controls.Add(Me.RBtn_FindReplace)
        Me.Controls.Add(Me.Btn_About)
        Me.Controls.Add(Me.Lbl_Root)
        Me.Controls.Add(Me.Btn_Find)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.Btn_SelectPath)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Chk_MatchCase)
        Me.Controls.Add(Me.Btn_Close)
        Me.Controls.Add(Me.Btn_Replace)
        Me.Controls.Add(Me.Btn_ReplaceAll)
        Me.Controls.Add(Me.Btn_FindNext)
        Me.Controls.Add(Me.Lbl_Replace)
        Me.Controls.Add(Me.Lbl_Find)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.RTB_Log)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "File: Find N Replace                                                                          v0.7b (Beta)"
        Me.ToolTip1.SetToolTip(Me, "File: Find N Replace")
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
