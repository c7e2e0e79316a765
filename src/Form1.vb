''' <summary>
''' Finds files whose names contain a search text and renames them. The selected file can have the
''' first occurrence replaced, a prefix added, or text added before its extension, either one at a
''' time with confirmation or for all matches at once with an RTF log. Find reads a folder into
''' TreeView1 through Scripting.FileSystemObject, greys the names that do not match and selects the
''' first match. Find Next, the single renames and the batch loops all move by calling
''' NextNodeStart, which sets the shared NodeFound flag and TreeView1.SelectedNode. A node's disk
''' path is rebuilt as RootNodeRealPath followed by the node's FullPath. SrchType, taken from
''' Chk_MatchCase, decides whether matching ignores case.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Starts the form 185 high, showing only the inputs; Btn_Find_Click grows it to 560 when a
    ''' match is found. The action buttons start disabled because they all act on NodeFound and on
    ''' the selected node, which only a Find sets.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Height = 185
        Me.Width = 440
        ' Shows the current directory because PopulateList searches that directory when Txt_Path
        ' is empty.
        Lbl_Root.Text = "'" & System.IO.Directory.GetCurrentDirectory & "'"

        Btn_FindNext.Enabled = False
        Btn_Replace.Enabled = False
        Btn_ReplaceAll.Enabled = False
        Btn_Append.Enabled = False
        Btn_AppendALL.Enabled = False

    End Sub

    ''' <summary>
    ''' True when the last NextNodeStart selected a match. The single rename methods refuse to run
    ''' while it is False, and the batch loops run only while it stays True.
    ''' </summary>
    Public NodeFound As Boolean
    ''' <summary>
    ''' Text placed before a node's FullPath to get its disk path. It is the drive root, such as
    ''' 'C:\', when a drive is searched, and otherwise the parent of the searched folder.
    ''' </summary>
    Public RootNodeRealPath As String
    ''' <summary>
    ''' Binary makes InStr and Replace case-sensitive, while Text ignores case. Find, Find Next and
    ''' the Replace methods set it from Chk_MatchCase. The Prefix and Append methods use whatever
    ''' value was set last.
    ''' </summary>
    Public SrchType As CompareMethod
    ''' <summary>
    ''' Error text of the last failed RenameFile, or empty after a success; the single rename
    ''' methods show it in their failure message.
    ''' </summary>
    Public RenameError As String

    ''' <summary>
    ''' Rebuilds TreeView1 from the folder in Txt_Path and sets RootNodeRealPath, so that later
    ''' renames can turn a node back into a disk path. Every exit, including the error path, passes
    ''' through Finish, which unlocks the form and restores the cursor.
    ''' </summary>
    Private Function PopulateList()
        'Add all files that meet requirements
        On Error GoTo ErrorHandler

        ' Image slots in the tree: 0 is the root, 1 a folder, 2 a file and 3 a selected file.
        ' Other methods test index 2 to tell files from folders, and index 1 to leave folders
        ' uncoloured.
        TreeView1.ImageList = ImageList1
        Dim objFSO, objFolder As Object
        Dim RootNode As TreeNode
        Dim BlnIsRoot As Boolean = False
        Dim StrStartDir As String = Txt_Path.Text

        ' A drive root such as 'C:\' is cut to its letter 'C'. It is rebuilt below as 'C:' for
        ' GetFolder and as 'C:\' for the label and RootNodeRealPath.
        If Microsoft.VisualBasic.Right(StrStartDir, 2) = ":\" Then
            'Check to see if it is root directory
            BlnIsRoot = True
            StrStartDir = Microsoft.VisualBasic.Left(StrStartDir, 1)
        End If

        ' An empty path falls back to the current directory, the same folder that Lbl_Root shows
        ' at start.
        If StrStartDir = "" Then
            'Start directory
            StrStartDir = System.IO.Directory.GetCurrentDirectory
        End If

        ' Clearing drops the previous search's nodes, grey colours and selection, so each Find
        ' starts from fresh, uncoloured nodes.
        TreeView1.Nodes.Clear()

        ' The COM object is late bound through Object variables, so its members (GetFolder, name,
        ' SubFolders, Files) are resolved only at run time.
        objFSO = CreateObject("Scripting.FileSystemObject")
        If BlnIsRoot Then
            objFolder = objFSO.GetFolder(StrStartDir & ":")
            RootNodeRealPath = StrStartDir & ":\"
            ' The drive root node is labelled 'C:\' itself, so its children's FullPath begins
            ' 'C:\\'. The rename methods drop those four characters so that the drive is not
            ' written twice.
            RootNode = TreeView1.Nodes.Add(RootNodeRealPath)
        Else
            objFolder = objFSO.GetFolder(StrStartDir)
            ' RootNodeRealPath becomes the parent of the searched folder: the folder name, its last
            ' occurrence in the path, is removed and the root node is labelled with that name.
            ' Example: 'C:\Docs\Photos' gives 'C:\Docs\' and a root node 'Photos'. The texts are
            ' reversed so that Replace's first occurrence is that last one.
            RootNodeRealPath = StrReverse(Replace(StrReverse(StrStartDir), StrReverse(objFolder.name), "", 1, 1, CompareMethod.Text))
            ' The root node carries the searched folder's name. A file's FullPath therefore starts
            ' with that name, and RootNodeRealPath supplies the parent folder before it.
            RootNode = TreeView1.Nodes.Add(objFolder.name)
        End If
        RootNode.SelectedImageIndex = 0
        RootNode.ImageIndex = 0

        If BlnIsRoot = True Then
            ' A recursive listing of a whole drive asks first. Declining leaves only the root
            ' node, so the Find that follows reports no match.
            If RBtn_Subfolders.Checked = True Then
                'Populate files and folders
                'Just do it...if you really want to check the whole disk click "Yes"!!!
                If MsgBox("Are you SURE you want to search the entire hard drive?!!?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "This may take a while!") = MsgBoxResult.Yes Then
                    ' ListFileInfo calls DoEvents, which lets clicks through while the drive is
                    ' read; locking the controls keeps them from being used during the listing.
                    FormLockDown(True)
                    Me.Cursor = Cursors.WaitCursor
                    ListFileInfo(RootNode, StrStartDir & ":\")
                Else
                    MsgBox("Operation Cancelled", MsgBoxStyle.Exclamation, "Cancelled")
                End If
            Else
                'List the contents of the root folder only
                'Populate files and folders
                Me.Cursor = Cursors.WaitCursor
                ' With RBtn_Subfolders unchecked, ListFileInfo lists this level only and does not
                ' recurse.
                ListFileInfo(RootNode, StrStartDir & ":\")
            End If
        Else
            'List CONTENTS of the folder selected
            'Populate files and folders
            Me.Cursor = Cursors.WaitCursor
            ListFileInfo(RootNode, StrStartDir)
        End If
Finish:
        ' Re-enables every control that FormLockDown lists, the action buttons included;
        ' Btn_Find_Click sets those buttons again from NodeFound after this returns.
        FormLockDown(False)
        Me.Cursor = Cursors.Default
        Exit Function
ErrorHandler:
        ' An error here (for example from GetFolder on a missing folder) is reported, and Resume
        ' Finish still unlocks the form.
        MsgBox("An Error occurred: " & vbCrLf & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error: " & Err.Number)
        Resume Finish
    End Function
    ''' <summary>
    ''' Adds a child node for each subfolder of strLocation and then one for each file, so within
    ''' one parent the folders are added before the files. It recurses into each subfolder only when
    ''' RBtn_Subfolders is checked; otherwise subfolders appear as nodes without children.
    ''' </summary>
    Private Function ListFileInfo(ByVal parent_node As TreeNode, ByVal strLocation As String)
        'List all the sub Directories
        Dim objFSO, objFolder As Object, objSubFolder, objFile As Object
        Dim NewChildFolderNode As TreeNode, NewChildFileNode As TreeNode

        ' The handler belongs to this call alone. A folder that cannot be read shows one message
        ' and ends only its own listing, and any nodes already added for it stay in the tree. The
        ' caller's loop then goes on with the next subfolder.
        On Error GoTo ErrorHandler
        objFSO = CreateObject("Scripting.FileSystemObject")
        objFolder = objFSO.GetFolder(strLocation)

        For Each objSubFolder In objFolder.SubFolders
            NewChildFolderNode = parent_node.Nodes.Add(objSubFolder.name)
            NewChildFolderNode.ImageIndex = 1
            NewChildFolderNode.SelectedImageIndex = 1
            ' The child's disk path is built by appending '\' and the subfolder name to this
            ' level's path.
            If RBtn_Subfolders.Checked = True Then ListFileInfo(NewChildFolderNode, strLocation & "\" & objSubFolder.name)
            ' Lets the window repaint and handle messages during a long listing.
            System.Windows.Forms.Application.DoEvents()
        Next

        For Each objFile In objFolder.Files
            NewChildFileNode = parent_node.Nodes.Add(objFile.name)
            ' Files get image 2 and show image 3 when selected. Index 2 is what the single rename
            ' methods check to accept a node as a file.
            NewChildFileNode.ImageIndex = 2
            NewChildFileNode.SelectedImageIndex = 3
            System.Windows.Forms.Application.DoEvents()
        Next
Finish:
        Exit Function
ErrorHandler:
        MsgBox("An Error occurred: " & vbCrLf & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error: " & Err.Number)
        Resume Finish
    End Function
    ''' <summary>
    ''' Runs one search step from the selected node and records in NodeFound whether a match was
    ''' selected. On a match it also focuses the tree and restores the cursor; with no match the
    ''' cursor stays as the caller set it. When the walk fails, it has already moved the selection
    ''' past the last node to Nothing, which is why callers reset the selection to the root
    ''' afterwards.
    ''' </summary>
    Private Function NextNodeStart()
        ' Reaching the end of the tree leaves SelectedNode as Nothing inside NextNodeSearch, and
        ' the error this raises jumps straight to Finish with NodeFound still False. Callers read
        ' that False as "no further match", so this handler is what ends every Find Next and every
        ' batch loop.
        On Error GoTo Finish
        ' NextNodeSearch only ever sets the flag to True, so it must be cleared before each
        ' search.
        NodeFound = False
        NextNodeSearch(TreeView1.SelectedNode, Combo_Find.Text)
Finish:
        If NodeFound = True Then
            TreeView1.SelectedNode.TreeView.Focus()
            Me.Cursor = Cursors.Default
        End If
    End Function
    ''' <summary>
    ''' Looks for the next node after the starting node whose text contains SearchStr. The children
    ''' of parent_node are tested in order, each followed by its own subtree, so a match inside a
    ''' folder is found before that folder's later siblings. Once a node without children is
    ''' reached, the search switches to the loop below, which walks on from TreeView1.SelectedNode.
    ''' A match is reported by selecting it and setting NodeFound.
    ''' </summary>
    Private Function NextNodeSearch(ByVal parent_node As TreeNode, ByVal SearchStr As String)
        ' Search for a node with the indicated text.
        Dim child_nodes As TreeNodeCollection

        ' Process the child nodes.
        child_nodes = parent_node.Nodes
        ' For a starting node without children (a file, or the match already selected), the Else
        ' branch moves on before it tests anything. This is what makes Find Next skip the current
        ' match.
        If parent_node.Nodes.Count > 0 Then
            ' Display the child nodes.
            For Each new_node As TreeNode In child_nodes
                ' A match found in a deeper recursive call ends each enclosing loop through this
                ' test.
                If NodeFound = True Then
                    GoTo Finish
                End If

                ' InStr returns the 1-based position of the text, or 0 when it is absent, and any
                ' nonzero position counts as True. Example: 'holiday.jpg' searched for 'day' gives
                ' 5.
                If InStr(new_node.Text, SearchStr, SrchType) Then
                    TreeView1.SelectedNode = new_node
                    NodeFound = True
                    GoTo Finish
                End If

                If NodeFound = False Then
                    ' Searches this child's subtree before moving to the next sibling.
                    NextNodeSearch(new_node, SearchStr)
                End If
            Next
        Else
            'Last node
            TreeView1.SelectedNode = TreeView1.SelectedNode.NextVisibleNode

            ' A node without children is a file or an empty folder, so the search carries on
            ' through the nodes after it in display order, in this one loop so that a long walk
            ' does not deepen the stack. For a node that has children, its first child, that
            ' child's first child and so on are tested; the walk then goes on after the node.
            Do Until NodeFound = True
                ' NextVisibleNode skips the children of a collapsed node. Within this loop, the
                ' nodes under a node with children are tested only through the chain of first
                ' children below. The node's own text is not tested in this branch.
                If TreeView1.SelectedNode.Nodes.Count > 0 Then
                    Dim first_node As TreeNode = TreeView1.SelectedNode
                    Do While first_node.Nodes.Count > 0 And NodeFound = False
                        ' Steps down to the first child at each level until a node without
                        ' children is reached or a match is found.
                        first_node = first_node.Nodes(0)
                        If InStr(first_node.Text, SearchStr, SrchType) Then
                            TreeView1.SelectedNode = first_node
                            NodeFound = True
                        End If
                    Loop
                    ' The selection still points at the node with children, so the walk goes on
                    ' from it in display order.
                    If NodeFound = False Then TreeView1.SelectedNode = TreeView1.SelectedNode.NextVisibleNode
                Else
                    'Test to see if right node
                    If InStr(TreeView1.SelectedNode.Text, SearchStr, SrchType) Then
                        ' The selection already points at this node, so only the flag needs
                        ' setting.
                        NodeFound = True
                        Exit Do
                    Else
                        ' At the last visible node this sets the selection to Nothing. The next
                        ' pass then fails on .Nodes, and that error ends the search in
                        ' NextNodeStart's handler.
                        TreeView1.SelectedNode = TreeView1.SelectedNode.NextVisibleNode
                    End If
                End If
            Loop
        End If
Finish:
    End Function
    ''' <summary>
    ''' Marks the whole result of a search at once by walking every node under parent_nodes, whether
    ''' expanded or not. A match is expanded with all its descendants and selected, so the last
    ''' match visited stays selected until Btn_Find_Click moves the selection to the root.
    ''' Non-matching files are greyed and folders keep their colour. Nothing is reset to its normal
    ''' colour here; the freshly built tree from PopulateList supplies uncoloured nodes.
    ''' </summary>
    Private Sub FindAllNodes(ByVal parent_nodes As TreeNodeCollection, ByVal SearchStr As String)
        Dim blnFound As Boolean
        Dim tnTreeNode As TreeNode
        For Each tnTreeNode In parent_nodes
            If InStr(tnTreeNode.Text, SearchStr, SrchType) Then
                tnTreeNode.Expand()
                tnTreeNode.ExpandAll()
                TreeView1.SelectedNode = tnTreeNode
            ElseIf tnTreeNode.ImageIndex = 1 Then
                'Folders keep their colour
            Else
                tnTreeNode.ForeColor = System.Drawing.Color.LightGray
            End If

            ' The walk continues below a match too, so matches nested inside a matching folder are
            ' also expanded.
            FindAllNodes(tnTreeNode.Nodes, SearchStr)
        Next
    End Sub
    ''' <summary>
    ''' Renames the file at OriginalFilename by setting the Name property of the FileSystemObject
    ''' file, which keeps it in the same folder, and then relabels the selected node. The caller
    ''' must therefore have selected the node the path was built from. On failure it returns False,
    ''' leaves the node unchanged and keeps the error text in RenameError. In both cases one line is
    ''' added to RTB_Log, which the batch methods save as their log.
    ''' </summary>
    Private Function RenameFile(ByVal OriginalFilename As String, ByVal Newfilename As String) As Boolean
        On Error GoTo ErrorHandler
        ' Cleared so that a message from an earlier failure is not shown after this call succeeds.
        RenameError = ""
        Dim objFSO As Object
        Dim objFile As Object

        objFSO = Microsoft.VisualBasic.CreateObject("Scripting.FileSystemObject")
        objFile = objFSO.Getfile(OriginalFilename)
        objFile.name = Newfilename
        ' Reached only after the disk rename succeeded. The node keeps its place in the tree, so
        ' the next search continues after it.
        TreeView1.SelectedNode.Text = Newfilename
        RenameFile = True
        RTB_Log.Text = RTB_Log.Text & vbCrLf & "File '" & OriginalFilename & "' Was renamed '" & Newfilename & "'"
Finish:
        Exit Function
ErrorHandler:
        RenameFile = False
        RenameError = Err.Description
        RTB_Log.Text = RTB_Log.Text & vbCrLf & "File '" & OriginalFilename & "' Failed! (" & Err.Description & ")"
        ' The error is cleared, and the False result and RenameError are what the caller reads.
        Err.Clear()
        Resume Finish
    End Function
    ''' <summary>
    ''' Renames the selected match after confirmation by replacing the first occurrence of the
    ''' search text with the replace text, then moves to the next match. Editing Combo_Find disables
    ''' this action's button, so Combo_Find.Text is the text the tree was last searched with.
    ''' </summary>
    Private Sub ReplaceSingle()
        On Error GoTo ErrorHandler
        'Replace nodes that meet the search criteria
        Dim strNewFileName As String

        ' NodeFound is False after a search that found nothing, such as a finished batch or an
        ' exhausted Find Next.
        If NodeFound = False Then
            'No File selected...start from scratch
            MsgBox("No file selected!", MsgBoxStyle.Information, "Select a file first!")
            Btn_Replace.Enabled = False
            Btn_ReplaceAll.Enabled = False
            Btn_AppendALL.Enabled = False
            Btn_Append.Enabled = False
        Else
            ' A selected folder (image index other than 2) is passed over by searching on until a
            ' matching file is selected. When no match remains, NodeFound becomes False and the
            ' user is told.
            Do Until TreeView1.SelectedNode.ImageIndex = 2 Or NodeFound = False
                NextNodeStart()
                If NodeFound = False Then
                    MsgBox("Cannot rename folders - please select a FILE!", MsgBoxStyle.Information, "Select a file first!")
                    GoTo Finish
                End If
            Loop
            If NodeFound = False Then Exit Sub

            If Chk_MatchCase.Checked = True Then
                SrchType = CompareMethod.Binary
            Else
                SrchType = CompareMethod.Text
            End If

            ' Example for a drive search: RootNodeRealPath 'C:\' and FullPath 'C:\\Sub\a.txt' join
            ' to 'C:\C:\\Sub\a.txt', which has ':\' at position 5. The first four characters
            ' 'C:\\' are then dropped from FullPath, giving 'C:\Sub\a.txt'. For 'C:\Docs\Photos',
            ' the join 'C:\Docs\' & 'Photos\a.txt' has no later ':\' and is kept as it is.
            Dim strOriginalFilePath As String = RootNodeRealPath & TreeView1.SelectedNode.FullPath
            ' Starting at position 3 skips the drive's own ':\' at position 2, so only a second
            ' drive prefix is found.
            If InStr(3, strOriginalFilePath, ":\") Then
                strOriginalFilePath = RootNodeRealPath & Microsoft.VisualBasic.Right(TreeView1.SelectedNode.FullPath, Microsoft.VisualBasic.Len(TreeView1.SelectedNode.FullPath) - 4)
            End If
            ' Collapses doubled separators, such as those left in RootNodeRealPath when Txt_Path
            ' ends in '\' ('C:\Docs\Photos\' gives 'C:\Docs\\').
            strOriginalFilePath = Replace(strOriginalFilePath, "\\", "\")
            Dim strOriginalNodeName = TreeView1.SelectedNode.Text

            ' The user may have clicked another node since the search. This check limits renames
            ' to names that contain the search text, under the current case rule.
            If InStr(strOriginalNodeName, Combo_Find.Text, SrchType) = 0 Then
                MsgBox("Selected file does not contain the search string - please select another file!", MsgBoxStyle.Exclamation, "Invalid file selected!")
                GoTo Finish
            End If
            ' Only the first occurrence is replaced (start 1, count 1). Example: 'IMG_IMG.jpg'
            ' with 'IMG' replaced by 'Pic' becomes 'Pic_IMG.jpg'.
            strNewFileName = Replace(strOriginalNodeName, Combo_Find.Text, Combo_Replace.Text, 1, 1, SrchType)

            Dim RtnValue As Boolean
            If MsgBox("Are you sure you want to rename '" & strOriginalNodeName & "' to '" & strNewFileName & "' ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Please Confirm...") = vbYes Then
                RtnValue = RenameFile(strOriginalFilePath, strNewFileName)
                If RtnValue = True Then
                    'Find next
                    NextNodeStart()
                Else
                    MsgBox("Couldn't rename file '" & strOriginalNodeName & "' due to errors." & vbCrLf & "(" & RenameError & ")", MsgBoxStyle.Exclamation, "Rename file failed...")
                    ' After a failed rename the search restarts from the root, so the selection
                    ' becomes the first match in the tree.
                    TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
                    NextNodeStart()
                End If
            Else
                TreeView1.SelectedNode = TreeView1.SelectedNode
            End If
            ' A search that ran out of matches leaves the selection as Nothing, so the root is
            ' selected before focusing.
            If TreeView1.SelectedNode Is Nothing Then
                TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
            End If
            TreeView1.SelectedNode.TreeView.Focus()
        End If

Finish:
        Exit Sub
ErrorHandler:
        MsgBox("An Error occurred: " & vbCrLf & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error: " & Err.Number)
        Resume Finish
    End Sub
    ''' <summary>
    ''' Renames every match from the current one on, without asking for each file, replacing the
    ''' first occurrence of the search text in each name. It then saves RTB_Log as an RTF log and
    ''' disables the action buttons, so the next action needs a new Find.
    ''' </summary>
    Private Sub ReplaceALL()
        On Error GoTo ErrorHandler
        Dim strLogFileName, NewDate, strNewFileName, strOriginalFilePath, strOriginalNodeName As String
        'Replace nodes that meet the search criteria

        Dim TotalRenamed, TotalNotRenamed, TotalSearched As Double
        ' Builds the stamp used in the log file name. A month below 10 gets a leading zero, so 3
        ' becomes '03'. The ':' characters of the time become '-' because Windows file names
        ' cannot contain ':'.
        If Microsoft.VisualBasic.Month(Microsoft.VisualBasic.Today) < 10 Then
            NewDate = "Date '" & Microsoft.VisualBasic.Year(Microsoft.VisualBasic.Today) & "0" & Microsoft.VisualBasic.Month(Microsoft.VisualBasic.Today) & Microsoft.VisualBasic.Day(Microsoft.VisualBasic.Today) & "' Time '" & Replace(Microsoft.VisualBasic.TimeOfDay, ":", "-") & "'"
        Else
            NewDate = "Date '" & Microsoft.VisualBasic.Year(Microsoft.VisualBasic.Today) & Microsoft.VisualBasic.Month(Microsoft.VisualBasic.Today) & Microsoft.VisualBasic.Day(Microsoft.VisualBasic.Today) & "' Time '" & Replace(Microsoft.VisualBasic.TimeOfDay, ":", "-") & "'"
        End If
        ' The log is written into the folder typed in Txt_Path, adding a separator only when the
        ' path has no trailing '\'. An empty path leaves the bare name, so the log goes into the
        ' current directory, which is the folder that Find searched.
        If Microsoft.VisualBasic.Right(Txt_Path.Text, 1) = "\" Or Txt_Path.Text = "" Then
            strLogFileName = Txt_Path.Text & "File - Find N Replace Log (" & NewDate & ").rtf"
        Else
            strLogFileName = Txt_Path.Text & "\File - Find N Replace Log (" & NewDate & ").rtf"
        End If

        If Chk_MatchCase.Checked = True Then
            SrchType = CompareMethod.Binary
        Else
            SrchType = CompareMethod.Text
        End If
        TotalRenamed = 0
        TotalNotRenamed = 0
        TotalSearched = 0
        ' Assigning rather than appending starts a new log, so rename lines left from earlier
        ' single renames are dropped, even if the user then declines.
        RTB_Log.Text = "'File: Find N Replace' Log." & vbCrLf & "Replace operation started: " & Microsoft.VisualBasic.Today & " at " & Microsoft.VisualBasic.TimeOfDay & vbCrLf & vbCrLf
        If MsgBox("Are you sure you want to rename ALL files with '" & Combo_Find.Text & "' in the filename ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Please Confirm...") = vbYes Then
            Dim RtnValue As Boolean
            Me.Cursor = Cursors.WaitCursor
            ' Starts at the match left selected by the last Find or Find Next, or at the next match
            ' after a node that the user selected and that does not match, and renames each later
            ' match without asking. It ends when NextNodeStart finds no more. Renamed nodes keep
            ' their place in the tree, so the search continues after them.
            If InStr(TreeView1.SelectedNode.Text, Combo_Find.Text, SrchType) = 0 Then NextNodeStart()
            ' Each match goes to RenameFile, with no check of its image index. A failure is
            ' counted and logged, and the loop goes on.
            Do While NodeFound = True
                ' Same drive-prefix handling as in ReplaceSingle.
                strOriginalFilePath = RootNodeRealPath & TreeView1.SelectedNode.FullPath
                If InStr(3, strOriginalFilePath, ":\") Then
                    strOriginalFilePath = RootNodeRealPath & Microsoft.VisualBasic.Right(TreeView1.SelectedNode.FullPath, Microsoft.VisualBasic.Len(TreeView1.SelectedNode.FullPath) - 4)
                End If
                strOriginalNodeName = TreeView1.SelectedNode.Text
                strNewFileName = Replace(strOriginalNodeName, Combo_Find.Text, Combo_Replace.Text, 1, 1, SrchType)

                RtnValue = RenameFile(strOriginalFilePath, strNewFileName)
                If RtnValue = True Then
                    TotalRenamed = TotalRenamed + 1
                Else
                    TotalNotRenamed = TotalNotRenamed + 1
                End If
                TotalSearched = TotalSearched + 1
                'Find next
                NextNodeStart()
            Loop
            Me.Cursor = Cursors.Default
            RTB_Log.Text = RTB_Log.Text & vbCrLf & vbCrLf & "Operation completed: " & Microsoft.VisualBasic.Today & " at " & Microsoft.VisualBasic.TimeOfDay
            RTB_Log.Text = RTB_Log.Text & vbCrLf & vbCrLf & "Report Summary:- "
            RTB_Log.Text = RTB_Log.Text & vbCrLf & TotalRenamed & " file(s) were renamed."
            RTB_Log.Text = RTB_Log.Text & vbCrLf & TotalNotRenamed & " file(s) were not renamed due to errors."
            RTB_Log.Visible = True
            ' RichNoOleObjs writes RTF without OLE objects. An error while saving reaches the
            ' handler after all renames are done.
            RTB_Log.SaveFile(strLogFileName, RichTextBoxStreamType.RichNoOleObjs)
            RTB_Log.Visible = False
            MsgBox(TotalRenamed & " file(s) were renamed." & vbCrLf & TotalNotRenamed & " file(s) were not renamed due to errors." & vbCrLf & vbCrLf & "Refer to log file '" & strLogFileName & "' for more details." & vbTab, MsgBoxStyle.Information, "Summary...")
            ' The loop has ended with NodeFound False, so the buttons are disabled until the next
            ' Find.
            Btn_FindNext.Enabled = False
            Btn_Replace.Enabled = False
            Btn_ReplaceAll.Enabled = False
            Btn_AppendALL.Enabled = False
            Btn_Append.Enabled = False
        End If

        ' The search that ended the loop leaves the selection as Nothing, so the root is selected
        ' before focusing.
        If TreeView1.SelectedNode Is Nothing Then
            TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
        End If
        TreeView1.SelectedNode.TreeView.Focus()
Finish:
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fatal error.")
        Err.Clear()
        Resume Finish
    End Sub
    ''' <summary>
    ''' Same flow as ReplaceSingle, but the new name is the replace text placed before the whole
    ''' original name; the search text only decides which files qualify. SrchType is not set here,
    ''' so the case rule is the one left by the last Find, Find Next or Replace.
    ''' </summary>
    Private Sub PrefixSingle()
        On Error GoTo ErrorHandler
        'Replace nodes that meet the search criteria
        Dim strNewFileName As String

        If NodeFound = False Then
            'No File selected...start from scratch
            MsgBox("No file selected!", MsgBoxStyle.Information, "Select a file first!")
            Btn_Replace.Enabled = False
            Btn_ReplaceAll.Enabled = False
            Btn_AppendALL.Enabled = False
            Btn_Append.Enabled = False
        Else
            Do Until TreeView1.SelectedNode.ImageIndex = 2 Or NodeFound = False
                NextNodeStart()
                If NodeFound = False Then
                    MsgBox("Cannot rename folders - please select a FILE!", MsgBoxStyle.Information, "Select a file first!")
                    GoTo Finish
                End If
            Loop
            If NodeFound = False Then Exit Sub

            Dim strOriginalFilePath As String = RootNodeRealPath & TreeView1.SelectedNode.FullPath
            If InStr(3, strOriginalFilePath, ":\") Then
                strOriginalFilePath = RootNodeRealPath & Microsoft.VisualBasic.Right(TreeView1.SelectedNode.FullPath, Microsoft.VisualBasic.Len(TreeView1.SelectedNode.FullPath) - 4)
            End If

            Dim strOriginalNodeName = TreeView1.SelectedNode.Text

            ' Limits the prefix to names that contain the search text, even when the user clicked
            ' another node.
            If InStr(strOriginalNodeName, Combo_Find.Text, SrchType) = 0 Then
                MsgBox("Selected file does not contain the search string - please select another file!", MsgBoxStyle.Exclamation, "Invalid file selected!")
                GoTo Finish
            End If

            ' Example: 'notes.txt' prefixed with 'old_' becomes 'old_notes.txt'.
            strNewFileName = Combo_Replace.Text & strOriginalNodeName

            Dim RtnValue As Boolean
            If MsgBox("Are you sure you want to rename '" & strOriginalNodeName & "' to '" & strNewFileName & "' ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Please Confirm...") = MsgBoxResult.Yes Then
                RtnValue = RenameFile(strOriginalFilePath, strNewFileName)
                If RtnValue = True Then
                    'Find next
                    NextNodeStart()
                Else
                    MsgBox("Couldn't rename file '" & strOriginalNodeName & "' due to errors." & vbCrLf & "(" & RenameError & ")", MsgBoxStyle.Exclamation, "Rename file failed...")
                    ' After a failure, the next selection is the first match from the top of the
                    ' tree.
                    TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
                    NextNodeStart()
                End If
            Else
                TreeView1.SelectedNode = TreeView1.SelectedNode
            End If
            If TreeView1.SelectedNode Is Nothing Then
                TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
            End If
            TreeView1.SelectedNode.TreeView.Focus()
        End If

Finish:
        Exit Sub
ErrorHandler:
        MsgBox("An Error occurred: " & vbCrLf & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error: " & Err.Number)
        Resume Finish
    End Sub
    ''' <summary>
    ''' Batch form of PrefixSingle: each match from the current one on gets the replace text in
    ''' front of its name, and the outcome is counted, logged and saved as with ReplaceALL.
    ''' </summary>
    Private Sub PrefixALL()
        On Error GoTo ErrorHandler
        Dim strLogFileName, NewDate, strNewFileName, strOriginalFilePath, strOriginalNodeName As String
        'Prefix nodes that meet the search criteria

        Dim TotalRenamed, TotalNotRenamed, TotalSearched As Double
        If Microsoft.VisualBasic.Month(Microsoft.VisualBasic.Today) < 10 Then
            NewDate = "Date '" & Microsoft.VisualBasic.Year(Microsoft.VisualBasic.Today) & "0" & Microsoft.VisualBasic.Month(Microsoft.VisualBasic.Today) & Microsoft.VisualBasic.Day(Microsoft.VisualBasic.Today) & "' Time '" & Replace(Microsoft.VisualBasic.TimeOfDay, ":", "-") & "'"
        Else
            NewDate = "Date '" & Microsoft.VisualBasic.Year(Microsoft.VisualBasic.Today) & Microsoft.VisualBasic.Month(Microsoft.VisualBasic.Today) & Microsoft.VisualBasic.Day(Microsoft.VisualBasic.Today) & "' Time '" & Replace(Microsoft.VisualBasic.TimeOfDay, ":", "-") & "'"
        End If
        If Microsoft.VisualBasic.Right(Txt_Path.Text, 1) = "\" Or Txt_Path.Text = "" Then
            strLogFileName = Txt_Path.Text & "File - Find N Replace Log (" & NewDate & ").rtf"
        Else
            strLogFileName = Txt_Path.Text & "\File - Find N Replace Log (" & NewDate & ").rtf"
        End If

        TotalRenamed = 0
        TotalNotRenamed = 0
        TotalSearched = 0
        ' Starts a new log, replacing any earlier text in RTB_Log.
        RTB_Log.Text = "'File: Find N Replace' Log." & vbCrLf & "Prefix operation started: " & Microsoft.VisualBasic.Today & " at " & Microsoft.VisualBasic.TimeOfDay & vbCrLf & vbCrLf
        If MsgBox("Are you sure you want to prefix ALL files with '" & Combo_Find.Text & "' in the filename ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Please Confirm...") = vbYes Then
            Dim RtnValue As Boolean
            Me.Cursor = Cursors.WaitCursor
            ' Selects the first match after the current node when the current node is not itself a
            ' match.
            If InStr(TreeView1.SelectedNode.Text, Combo_Find.Text, SrchType) = 0 Then NextNodeStart()
            Do While NodeFound = True
                strOriginalFilePath = RootNodeRealPath & TreeView1.SelectedNode.FullPath
                If InStr(3, strOriginalFilePath, ":\") Then
                    strOriginalFilePath = RootNodeRealPath & Microsoft.VisualBasic.Right(TreeView1.SelectedNode.FullPath, Microsoft.VisualBasic.Len(TreeView1.SelectedNode.FullPath) - 4)
                End If
                strOriginalNodeName = TreeView1.SelectedNode.Text

                ' The whole original name is kept after the prefix.
                strNewFileName = Combo_Replace.Text & strOriginalNodeName

                RtnValue = RenameFile(strOriginalFilePath, strNewFileName)
                If RtnValue = True Then
                    TotalRenamed = TotalRenamed + 1
                Else
                    TotalNotRenamed = TotalNotRenamed + 1
                End If
                TotalSearched = TotalSearched + 1
                'Find next
                NextNodeStart()
            Loop
            Me.Cursor = Cursors.Default
            RTB_Log.Text = RTB_Log.Text & vbCrLf & vbCrLf & "Operation completed: " & Microsoft.VisualBasic.Today & " at " & Microsoft.VisualBasic.TimeOfDay
            RTB_Log.Text = RTB_Log.Text & vbCrLf & vbCrLf & "Report Summary:- "
            RTB_Log.Text = RTB_Log.Text & vbCrLf & TotalRenamed & " file(s) were renamed."
            RTB_Log.Text = RTB_Log.Text & vbCrLf & TotalNotRenamed & " file(s) were not renamed due to errors."
            RTB_Log.Visible = True
            ' Saved into the folder in Txt_Path, or the current directory when it is empty, as in
            ' ReplaceALL.
            RTB_Log.SaveFile(strLogFileName, RichTextBoxStreamType.RichNoOleObjs)
            RTB_Log.Visible = False
            MsgBox(TotalRenamed & " file(s) were renamed." & vbCrLf & TotalNotRenamed & " file(s) were not renamed due to errors." & vbCrLf & vbCrLf & "Refer to log file '" & strLogFileName & "' for more details." & vbTab, MsgBoxStyle.Information, "Summary...")
            Btn_FindNext.Enabled = False
            Btn_Replace.Enabled = False
            Btn_ReplaceAll.Enabled = False
            Btn_AppendALL.Enabled = False
            Btn_Append.Enabled = False
        End If

        If TreeView1.SelectedNode Is Nothing Then
            TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
        End If
        TreeView1.SelectedNode.TreeView.Focus()
Finish:
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fatal error.")
        Err.Clear()
        Resume Finish
    End Sub
    ''' <summary>
    ''' Same flow as ReplaceSingle, but the replace text is inserted just before the file's
    ''' extension, and only names containing the search text qualify. Like PrefixSingle, it uses the
    ''' SrchType left by the last Find, Find Next or Replace.
    ''' </summary>
    Private Sub AppendSingle()
        'Append a string before the extension
        On Error GoTo ErrorHandler
        Dim strOriginalExtension As String
        Dim strNewFileName As String

        If NodeFound = False Then
            'No File selected...start from scratch
            MsgBox("No file selected!", MsgBoxStyle.Information, "Select a file first!")
            Btn_Replace.Enabled = False
            Btn_ReplaceAll.Enabled = False
            Btn_AppendALL.Enabled = False
            Btn_Append.Enabled = False
        Else
            Do Until TreeView1.SelectedNode.ImageIndex = 2 Or NodeFound = False
                NextNodeStart()
                If NodeFound = False Then
                    MsgBox("Cannot rename folders - please select a FILE!", MsgBoxStyle.Information, "Select a file first!")
                    GoTo Finish
                End If
            Loop
            If NodeFound = False Then Exit Sub

            Dim strOriginalFilePath As String = RootNodeRealPath & TreeView1.SelectedNode.FullPath
            If InStr(3, strOriginalFilePath, ":\") Then
                strOriginalFilePath = RootNodeRealPath & Microsoft.VisualBasic.Right(TreeView1.SelectedNode.FullPath, Microsoft.VisualBasic.Len(TreeView1.SelectedNode.FullPath) - 4)
            End If
            Dim strOriginalNodeName = TreeView1.SelectedNode.Text

            Dim RtnValue As Boolean
            ' The text from the last '.' on is taken as the extension; a name without one gets the
            ' text at its end. Example: 'report.txt' with '_v2' becomes 'report_v2.txt'.
            Dim strOriginalNodeNameWithoutExtension As String = System.IO.Path.GetFileNameWithoutExtension(TreeView1.SelectedNode.Text)
            strOriginalExtension = System.IO.Path.GetExtension(TreeView1.SelectedNode.Text)

            If InStr(strOriginalNodeName, Combo_Find.Text, SrchType) = 0 Then
                MsgBox("Selected file does not contain the search string - please select another file!", MsgBoxStyle.Exclamation, "Invalid file selected!")
                GoTo Finish
            End If

            ' The split is at the last dot, so 'archive.tar.gz' with '_old' becomes
            ' 'archive.tar_old.gz'. A name without a dot, such as 'README', becomes 'README_old'.
            strNewFileName = strOriginalNodeNameWithoutExtension & Combo_Replace.Text & strOriginalExtension
            If MsgBox("Are you sure you want to rename '" & strOriginalNodeName & "' to '" & strNewFileName & "' ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Please Confirm...") = vbYes Then
                RtnValue = RenameFile(strOriginalFilePath, strNewFileName)
                If RtnValue = True Then
                    'Find next
                    NextNodeStart()
                Else
                    MsgBox("Couldn't rename file '" & strOriginalNodeName & "' due to errors." & vbCrLf & "(" & RenameError & ")", MsgBoxStyle.Exclamation, "Rename file failed...")
                    ' After a failure, the next selection is the first match from the top of the
                    ' tree.
                    TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
                    NextNodeStart()
                End If
            Else
                TreeView1.SelectedNode = TreeView1.SelectedNode
            End If
            If TreeView1.SelectedNode Is Nothing Then
                TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
            End If
            TreeView1.SelectedNode.TreeView.Focus()
        End If

Finish:
        Exit Sub
ErrorHandler:
        MsgBox("An Error occurred: " & vbCrLf & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error: " & Err.Number)
        Resume Finish
    End Sub
    ''' <summary>
    ''' Batch form of AppendSingle: each match from the current one on gets the replace text before
    ''' its extension, and the outcome is counted, logged and saved as with ReplaceALL.
    ''' </summary>
    Private Sub AppendALL()
        On Error GoTo ErrorHandler
        Dim strOriginalExtension As String
        Dim strLogFileName, NewDate, strNewFileName, strOriginalFilePath, strOriginalNodeName As String
        'Append nodes that meet the search criteria

        Dim TotalRenamed, TotalNotRenamed, TotalSearched As Double
        If Microsoft.VisualBasic.Month(Microsoft.VisualBasic.Today) < 10 Then
            NewDate = "Date '" & Microsoft.VisualBasic.Year(Microsoft.VisualBasic.Today) & "0" & Microsoft.VisualBasic.Month(Microsoft.VisualBasic.Today) & Microsoft.VisualBasic.Day(Microsoft.VisualBasic.Today) & "' Time '" & Replace(Microsoft.VisualBasic.TimeOfDay, ":", "-") & "'"
        Else
            NewDate = "Date '" & Microsoft.VisualBasic.Year(Microsoft.VisualBasic.Today) & Microsoft.VisualBasic.Month(Microsoft.VisualBasic.Today) & Microsoft.VisualBasic.Day(Microsoft.VisualBasic.Today) & "' Time '" & Replace(Microsoft.VisualBasic.TimeOfDay, ":", "-") & "'"
        End If
        If Microsoft.VisualBasic.Right(Txt_Path.Text, 1) = "\" Or Txt_Path.Text = "" Then
            strLogFileName = Txt_Path.Text & "File - Find N Replace Log (" & NewDate & ").rtf"
        Else
            strLogFileName = Txt_Path.Text & "\File - Find N Replace Log (" & NewDate & ").rtf"
        End If

        TotalRenamed = 0
        TotalNotRenamed = 0
        TotalSearched = 0
        ' Starts a new log, replacing any earlier text in RTB_Log.
        RTB_Log.Text = "'File: Find N Replace' Log." & vbCrLf & "Append operation started: " & Microsoft.VisualBasic.Today & " at " & Microsoft.VisualBasic.TimeOfDay & vbCrLf & vbCrLf
        If MsgBox("Are you sure you want to append ALL files with '" & Combo_Find.Text & "' in the filename ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Please Confirm...") = vbYes Then
            Dim RtnValue As Boolean
            Dim strOriginalNodeNameWithoutExtension As String
            Me.Cursor = Cursors.WaitCursor
            ' Selects the first match after the current node when the current node is not itself a
            ' match.
            If InStr(TreeView1.SelectedNode.Text, Combo_Find.Text, SrchType) = 0 Then NextNodeStart()
            Do While NodeFound = True
                strOriginalFilePath = RootNodeRealPath & TreeView1.SelectedNode.FullPath
                If InStr(3, strOriginalFilePath, ":\") Then
                    strOriginalFilePath = RootNodeRealPath & Microsoft.VisualBasic.Right(TreeView1.SelectedNode.FullPath, Microsoft.VisualBasic.Len(TreeView1.SelectedNode.FullPath) - 4)
                End If
                strOriginalNodeName = TreeView1.SelectedNode.Text
                ' Same split at the extension as AppendSingle.
                strOriginalNodeNameWithoutExtension = System.IO.Path.GetFileNameWithoutExtension(TreeView1.SelectedNode.Text)
                strOriginalExtension = System.IO.Path.GetExtension(TreeView1.SelectedNode.Text)

                strNewFileName = strOriginalNodeNameWithoutExtension & Combo_Replace.Text & strOriginalExtension

                RtnValue = RenameFile(strOriginalFilePath, strNewFileName)
                If RtnValue = True Then
                    TotalRenamed = TotalRenamed + 1
                Else
                    TotalNotRenamed = TotalNotRenamed + 1
                End If
                TotalSearched = TotalSearched + 1
                'Find next
                NextNodeStart()
            Loop
            Me.Cursor = Cursors.Default
            RTB_Log.Text = RTB_Log.Text & vbCrLf & vbCrLf & "Operation completed: " & Microsoft.VisualBasic.Today & " at " & Microsoft.VisualBasic.TimeOfDay
            RTB_Log.Text = RTB_Log.Text & vbCrLf & vbCrLf & "Report Summary:- "
            RTB_Log.Text = RTB_Log.Text & vbCrLf & TotalRenamed & " file(s) were renamed."
            RTB_Log.Text = RTB_Log.Text & vbCrLf & TotalNotRenamed & " file(s) were not renamed due to errors."
            RTB_Log.Visible = True
            ' Saved into the folder in Txt_Path, or the current directory when it is empty.
            RTB_Log.SaveFile(strLogFileName, RichTextBoxStreamType.RichNoOleObjs)
            RTB_Log.Visible = False
            MsgBox(TotalRenamed & " file(s) were renamed." & vbCrLf & TotalNotRenamed & " file(s) were not renamed due to errors." & vbCrLf & vbCrLf & "Refer to log file '" & strLogFileName & "' for more details." & vbTab, MsgBoxStyle.Information, "Summary...")
            Btn_FindNext.Enabled = False
            Btn_Replace.Enabled = False
            Btn_ReplaceAll.Enabled = False
            Btn_AppendALL.Enabled = False
            Btn_Append.Enabled = False
        End If

        ' The exhausted search leaves the selection as Nothing, so the root is selected before
        ' focusing.
        If TreeView1.SelectedNode Is Nothing Then
            TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
        End If
        TreeView1.SelectedNode.TreeView.Focus()
Finish:
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fatal error.")
        Err.Clear()
        Resume Finish
    End Sub
    ''' <summary>
    ''' Opens the dialog at the current path, and copies the chosen folder only when OK is pressed.
    ''' That copy raises Txt_Path_TextChanged, which disables the action buttons until the next
    ''' Find.
    ''' </summary>
    Private Sub Btn_SelectPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_SelectPath.Click
        'Select directory to use as the Root
        If Txt_Path.Text = "" Then
            FolderBrowserDialog1.SelectedPath = ""
        Else
            FolderBrowserDialog1.SelectedPath = Txt_Path.Text
        End If
        FolderBrowserDialog1.Description = "Which directory would you like to search through?"
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Txt_Path.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Ends the application's message loop, closing all of its forms.
    ''' </summary>
    Private Sub Btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Close.Click
        'Quit application
        System.Windows.Forms.Application.Exit()
    End Sub

    ''' <summary>
    ''' Checks the inputs, records the search text in the history, rebuilds the tree, greys the
    ''' names that do not match, and then selects the first match in tree order. The action buttons
    ''' are enabled only when a match was selected.
    ''' </summary>
    Private Sub Btn_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Find.Click
        'Search the treeview for the first instance of the text in the FIND field.
        On Error GoTo ErrorHandler

        ' A path starting with '\' has no drive letter, so it is rejected and cleared.
        If Microsoft.VisualBasic.Left(Txt_Path.Text, 1) = "\" Then
            MsgBox("Invalid Directory - please select another folder", MsgBoxStyle.Information)
            Txt_Path.Text = ""
            GoTo Finish
        End If

        If Microsoft.VisualBasic.Len(Combo_Find.Text) = 0 Then
            MsgBox("You have not entered a search criteria", MsgBoxStyle.Exclamation, "No Search Parameters")
            GoTo Finish
        End If

        ' Matching is a plain substring test with InStr, so '*' would be looked for literally;
        ' such input is refused instead.
        If InStr(Combo_Find.Text, "*") Then
            MsgBox("Wilcard characters ('*') cannot be used - maybe in the future!", MsgBoxStyle.Information, "Sorry but...")
            GoTo Finish
        End If

        ' Keeps at most five distinct entries in the history. Adding a sixth makes the count 6,
        ' and the oldest entry, at index 0, is removed.
        If Combo_Find.Items.Contains(Combo_Find.Text) = False Then
            Combo_Find.Items.Add(Combo_Find.Text)
            If Combo_Find.Items.Count > 5 Then
                Combo_Find.Items.RemoveAt(0)
            End If
        End If

        Me.Cursor = Cursors.WaitCursor
        ' Suspends redrawing while the tree is built, so that nodes are not painted one by one.
        TreeView1.BeginUpdate()
        PopulateList()
        TreeView1.EndUpdate()

        ' SrchType must be set before FindAllNodes uses it.
        If Chk_MatchCase.Checked = True Then
            SrchType = CompareMethod.Binary
        Else
            SrchType = CompareMethod.Text
        End If
        ' Nodes.Item(0) is the root node that PopulateList adds. If the listing failed before the
        ' root was added, this line raises and goes to the handler.
        FindAllNodes(TreeView1.Nodes.Item(0).Nodes, Combo_Find.Text)
        ' Starting at the root makes NextNodeStart select the first match in tree order, not the
        ' last one FindAllNodes selected.
        TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
        NextNodeStart()

        If NodeFound = True Then
            TreeView1.SelectedNode.TreeView.Focus()
            ' Grows the form to show the tree, which is hidden below the inputs at the height of
            ' 185.
            Me.Height = 560
            Btn_FindNext.Enabled = True
            Btn_ReplaceAll.Enabled = True
            Btn_Replace.Enabled = True
            Btn_AppendALL.Enabled = True
            Btn_Append.Enabled = True
        Else
            Btn_FindNext.Enabled = False
            Btn_ReplaceAll.Enabled = False
            Btn_Replace.Enabled = False
            Btn_AppendALL.Enabled = False
            Btn_Append.Enabled = False
            TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
            MsgBox("No files found with '" & Combo_Find.Text & "' in the filename.", MsgBoxStyle.Information)
        End If

        Me.Cursor = Cursors.Default
        TreeView1.SelectedNode.TreeView.Focus()

Finish:
        Exit Sub

ErrorHandler:
        MsgBox("An Error occurred: " & vbCrLf & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error: " & Err.Number)
        Resume Finish
    End Sub

    ''' <summary>
    ''' Moves to the next match after the selection. When none remains, it says so and searches
    ''' again from the root, and if that also fails it leaves the root selected. SrchType is read
    ''' again here, so a change to Match Case applies from this search on.
    ''' </summary>
    Private Sub Btn_FindNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_FindNext.Click
        'Find next occurance of search phrase
        On Error GoTo ErrorHandler

        If Chk_MatchCase.Checked = True Then
            SrchType = CompareMethod.Binary
        Else
            SrchType = CompareMethod.Text
        End If

        Me.Cursor = Cursors.WaitCursor
        NextNodeStart()
        If NodeFound = False Then
            MsgBox("Cannot find any more files with '" & Combo_Find.Text & "' in the name. Starting from the top again!", MsgBoxStyle.Information)
            ' Wraps around to search from the top of the tree.
            TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
            NextNodeStart()
            If NodeFound = False Then
                MsgBox("No more files found!", MsgBoxStyle.Information, "Can't find anything else")
                TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
            End If
        End If
        TreeView1.SelectedNode.TreeView.Focus()
        Me.Cursor = Cursors.Default
Finish:
        Exit Sub

ErrorHandler:
        MsgBox("An Error occurred: " & vbCrLf & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error: " & Err.Number)
        Resume Finish
    End Sub

    ''' <summary>
    ''' Records the replace text in a five-entry history like that of the search text, then picks
    ''' the action from the button's caption. ChangeDisplay sets that caption to 'Replace' or
    ''' 'Prefix', so the caption holds the current mode.
    ''' </summary>
    Private Sub Btn_Replace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Replace.Click
        'Replace current selected node text and name
        On Error GoTo ErrorHandler

        If Combo_Replace.Items.Contains(Combo_Replace.Text) = False Then
            Combo_Replace.Items.Add(Combo_Replace.Text)
            If Combo_Replace.Items.Count > 5 Then
                Combo_Replace.Items.RemoveAt(0)
            End If
        End If
        If Btn_Replace.Text = "Replace" Then
            ReplaceSingle()
        Else
            PrefixSingle()
        End If
Finish:
        Exit Sub
ErrorHandler:
        MsgBox("An Error occurred: " & vbCrLf & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error: " & Err.Number)
        Resume Finish
    End Sub

    ''' <summary>
    ''' Picks between ReplaceALL and PrefixALL by the caption that ChangeDisplay set, after
    ''' recording the replace text in the history.
    ''' </summary>
    Private Sub Btn_ReplaceAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_ReplaceAll.Click
        'Rename all files found, by replacing or prefixing
        On Error GoTo ErrorHandler
        If Combo_Replace.Items.Contains(Combo_Replace.Text) = False Then
            Combo_Replace.Items.Add(Combo_Replace.Text)
            If Combo_Replace.Items.Count > 5 Then
                Combo_Replace.Items.RemoveAt(0)
            End If
        End If
        If Btn_ReplaceAll.Text = "Replace All" Then
            ReplaceALL()
        Else
            PrefixALL()
        End If
Finish:
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fatal error.")
        Err.Clear()
        Resume Finish
    End Sub

    ''' <summary>
    ''' Always appends, whatever the mode, after recording the replace text in the history.
    ''' </summary>
    Private Sub Btn_Append_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Append.Click
        'Append to current selected node text and name
        On Error GoTo ErrorHandler

        If Combo_Replace.Items.Contains(Combo_Replace.Text) = False Then
            Combo_Replace.Items.Add(Combo_Replace.Text)
            If Combo_Replace.Items.Count > 5 Then
                Combo_Replace.Items.RemoveAt(0)
            End If
        End If
        AppendSingle()
Finish:
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fatal error.")
        Err.Clear()
        Resume Finish
    End Sub

    ''' <summary>
    ''' Always runs the batch append, after recording the replace text in the history.
    ''' </summary>
    Private Sub Btn_AppendALL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_AppendALL.Click
        'Append to all files found
        On Error GoTo ErrorHandler
        If Combo_Replace.Items.Contains(Combo_Replace.Text) = False Then
            Combo_Replace.Items.Add(Combo_Replace.Text)
            If Combo_Replace.Items.Count > 5 Then
                Combo_Replace.Items.RemoveAt(0)
            End If
        End If
        AppendALL()
Finish:
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fatal error.")
        Err.Clear()
        Resume Finish
    End Sub

    ''' <summary>
    ''' Changing the scope makes the current tree stale, so the action buttons are disabled and the
    ''' form shrinks until the next Find.
    ''' </summary>
    Private Sub RBtn_Subfolders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBtn_Subfolders.CheckedChanged
        If RBtn_Subfolders.Checked = False Then
            RBtn_Subfolders.Checked.Equals(True)
            RBtn_CurrentFolder.Checked.Equals(False)
        End If
        Btn_FindNext.Enabled = False
        Btn_ReplaceAll.Enabled = False
        Btn_Replace.Enabled = False
        Btn_AppendALL.Enabled = False
        Btn_Append.Enabled = False
        Me.Height = 185
    End Sub

    ''' <summary>
    ''' Changing the scope makes the current tree stale, so Find Next, Replace and Replace All are
    ''' disabled and the form shrinks back to the inputs.
    ''' </summary>
    Private Sub RBtn_CurrentFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBtn_CurrentFolder.CheckedChanged
        If RBtn_CurrentFolder.Checked = False Then
            RBtn_Subfolders.Checked.Equals(False)
            RBtn_CurrentFolder.Checked.Equals(True)
        End If
        Btn_FindNext.Enabled = False
        Btn_ReplaceAll.Enabled = False
        Btn_Replace.Enabled = False
        Me.Height = 185
    End Sub

    ''' <summary>
    ''' Shows form2 as a modal dialog with its Close button labelled 'Close', and disposes of it
    ''' once it is closed.
    ''' </summary>
    Private Sub Btn_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_About.Click
        'Show about frm
        Dim FrmAbt As New form2, RtnValue As DialogResult
        FrmAbt.Btn_Close.Text = "Close"
        RtnValue = FrmAbt.ShowDialog(Me)
        If RtnValue = Windows.Forms.DialogResult.OK Then
        End If

        FrmAbt.Dispose()
    End Sub

    ''' <summary>
    ''' The tree and NodeFound belong to the old search text, so every action button is disabled and
    ''' the form shrinks until the next Find.
    ''' </summary>
    Private Sub Combo_Find_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo_Find.TextChanged
        Btn_FindNext.Enabled = False
        Btn_Replace.Enabled = False
        Btn_ReplaceAll.Enabled = False
        Btn_AppendALL.Enabled = False
        Btn_Append.Enabled = False
        Me.Height = 185
    End Sub

    ''' <summary>
    ''' Shows the new root in the label and its tooltip. The old tree no longer matches the path, so
    ''' the action buttons are disabled and the form shrinks.
    ''' </summary>
    Private Sub Txt_Path_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_Path.TextChanged
        Lbl_Root.Text = "'" & Txt_Path.Text & "'"
        Btn_FindNext.Enabled = False
        Btn_Replace.Enabled = False
        Btn_ReplaceAll.Enabled = False
        Btn_AppendALL.Enabled = False
        Btn_Append.Enabled = False
        ToolTip1.SetToolTip(Lbl_Root, "Root folder = '" & Txt_Path.Text & "'")
        Me.Height = 185
    End Sub

    ''' <summary>
    ''' Shows Form3 and then form2, each modally, before the main form is used. Each ShowDialog
    ''' blocks this handler until that dialog closes.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim FrmInst As New Form3, RtnValue As DialogResult
        Dim FrmAbt As New form2
        RtnValue = FrmInst.ShowDialog(Me)
        If RtnValue = Windows.Forms.DialogResult.OK Then
        End If
        FrmInst.Dispose()

        ' On this display of form2, its Close button is disabled and captioned 'Wait...'.
        FrmAbt.Btn_Close.Enabled = False
        FrmAbt.Btn_Close.Text = "Wait..."
        RtnValue = FrmAbt.ShowDialog(Me)
        If RtnValue = Windows.Forms.DialogResult.OK Then
        End If

        FrmAbt.Dispose()

        Me.Text = "File: Find N Replace                                                        v0.7b (Beta)"
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Keeps the two mode buttons opposite, then relabels the form. The captions that ChangeDisplay
    ''' sets are what the Replace and Replace All handlers read to choose an action.
    ''' </summary>
    Private Sub RBtn_FindReplace_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBtn_FindReplace.CheckedChanged
        If RBtn_FindReplace.Checked = True Then
            'change to find/replace
            RBtn_PrefixAppend.Checked = False
            ChangeDisplay("FindNReplace")
        Else
            'change to prefix/append
            RBtn_PrefixAppend.Checked = True
            ChangeDisplay("PrefixOrAppend")
        End If
    End Sub
    ''' <summary>
    ''' Switches captions, tooltips and layout between the two modes. Close and About sit 80 pixels
    ''' in from the form width, which gives 440 - 80 = 360 and 512 - 80 = 432. The tree is 8 pixels
    ''' narrower than the form, 432 or 504.
    ''' </summary>
    Private Sub ChangeDisplay(ByVal strdisplaytype As String)
        If strdisplaytype = "FindNReplace" Then
            Btn_Replace.Text = "Replace"
            Btn_ReplaceAll.Text = "Replace All"
            Lbl_Find.Text = "Find what:"
            Lbl_Replace.Text = "Replace with:"
            Chk_MatchCase.Visible = True
            Me.Width = 440
            Btn_Close.Left = 360
            Btn_Close.Top = 128
            Btn_About.Left = 360
            Btn_About.Top = 104
            TreeView1.Width = 432
            Me.Text = "File: Find N Replace                                                        v0.7b (Beta)"
            ToolTip1.SetToolTip(Btn_Replace, "Click this to REPLACE (rename) the selected file, or next file with the search string in the filename (you are asked to confirm).")
            ToolTip1.SetToolTip(Btn_ReplaceAll, "Click this to REPLACE ALL (rename all) files found with the search string in the filename.")
            ToolTip1.SetToolTip(Combo_Replace, "Type your REPLACE string here, or select one from your history.")
        Else
            Btn_Replace.Text = "Prefix"
            Btn_ReplaceAll.Text = "Prefix All"
            Btn_Append.Text = "Append"
            Btn_AppendALL.Text = "Append All"
            Lbl_Find.Text = "Find what:"
            Lbl_Replace.Text = "Prefix/Append with:"
            Chk_MatchCase.Visible = True
            Me.Width = 512
            Btn_Close.Left = 432
            Btn_Close.Top = 128
            Btn_About.Left = 432
            Btn_About.Top = 104
            TreeView1.Width = 504
            Me.Text = "File: Find N Replace                                                                          v0.7b (Beta)"
            ToolTip1.SetToolTip(Btn_Replace, "Click this to PREFIX the selected file, or next file with the search string in the filename (you are asked to confirm).")
            ToolTip1.SetToolTip(Btn_ReplaceAll, "Click this to PREFIX ALL files found with the search string in the filename.")
            ToolTip1.SetToolTip(Combo_Replace, "Type your PREFIX/APPEND string here, or select one from your history.")
        End If
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' True locks the form, disabling the listed controls, and False enables them.
    ''' </summary>
    Private Function FormLockDown(ByVal Locked As Boolean)
        Dim Unlocked As Boolean
        If Locked = True Then
            Unlocked = False
        Else
            Unlocked = True
        End If
        ' When unlocking, Btn_FindNext and the rename buttons are enabled too. Btn_Find_Click
        ' resets them from NodeFound after PopulateList returns.
        Txt_Path.Enabled = Unlocked
        Btn_About.Enabled = Unlocked
        Btn_Append.Enabled = Unlocked
        Btn_AppendALL.Enabled = Unlocked
        Btn_Close.Enabled = Unlocked
        Btn_Find.Enabled = Unlocked
        Btn_FindNext.Enabled = Unlocked
        Btn_Replace.Enabled = Unlocked
        Btn_ReplaceAll.Enabled = Unlocked
        Btn_SelectPath.Enabled = Unlocked
        RBtn_CurrentFolder.Enabled = Unlocked
        RBtn_FindReplace.Enabled = Unlocked
        RBtn_PrefixAppend.Enabled = Unlocked
        RBtn_Subfolders.Enabled = Unlocked
        Chk_MatchCase.Enabled = Unlocked
        Combo_Find.Enabled = Unlocked
        Combo_Replace.Enabled = Unlocked
    End Function
End Class
