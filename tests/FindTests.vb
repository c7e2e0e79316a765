Imports System.Drawing

Public Class FindTests

    ''' <summary>
    ''' The five action buttons are compared as one array, so a failure shows which of them differs.
    ''' The tests expect them on after a Find with a match, and off after a refused or fruitless
    ''' Find or any change to its inputs.
    ''' </summary>
    Private Shared Sub AssertActions(ByVal user As User, ByVal enabled As Boolean)
        Dim main = user.Main
        Assert.Equal({enabled, enabled, enabled, enabled, enabled}, {main.Btn_FindNext.Enabled, main.Btn_Replace.Enabled, main.Btn_ReplaceAll.Enabled, main.Btn_Append.Enabled, main.Btn_AppendALL.Enabled})
    End Sub

    <Fact>
    Public Sub PickFolderPutsTheChoiceInSearchInAndRoot()
        ' With no names, MakeFolder gives an empty folder under the temporary folder, and the
        ' dialog's tree is then walked down to its full path.
        Dim folder = User.MakeFolder()
        Using user As New User()
            ' Press returns at once with a task that completes only when the click handler
            ' returns, here after the folder dialog closes, so the dialog can be driven in the
            ' meantime.
            Dim clicked = User.Press(user.Main.Btn_SelectPath)
            ' The dialog is taken to be the visible form that is not the main window.
            Dim dialog = User.WaitFor(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso f IsNot user.Main))
            Dim tree = dialog.Controls.OfType(Of TreeView).Single()
            Dim nodes = tree.Nodes(0).Nodes.Cast(Of TreeNode).ToList()
            Dim picked As TreeNode = Nothing
            ' Each path part is matched among the children of the nodes reached so far, starting
            ' under the tree's top node. For a path such as /tmp/ffr1 the parts are tmp, then
            ' ffr1. Expanding runs through Invoke because the tree belongs to the program's
            ' thread, and children are looked up only after that.
            For Each part In folder.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
                dialog.Invoke(Sub() nodes.ForEach(Sub(n) n.Expand()))
                picked = nodes.SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).First(Function(n) n.Text = part)
                nodes = {picked}.ToList()
            Next
            dialog.Invoke(Sub() tree.SelectedNode = picked)
            User.Press(dialog.Controls.OfType(Of Button).First(Function(b) b.Text = "OK"))
            Assert.True(clicked.Wait(10000))
            ' The choice is shown unquoted in Txt_Path but quoted in Lbl_Root.
            Assert.Equal(folder, user.Main.Txt_Path.Text)
            Assert.Equal("'" & folder & "'", user.Main.Lbl_Root.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FindInCurrentFolderFillsTreeGreysOthersSelectsFirstMatchAndGrows()
        ' Names ending in / are made as folders, so the root holds one folder and two files, and
        ' the folder holds one more match a level down.
        Dim folder = User.MakeFolder("report.txt", "notes.txt", "reports/", "reports/report2.txt")
        Using user As New User()
            Assert.Empty(user.Find(folder, "report"))
            Dim root = user.Main.TreeView1.Nodes(0)
            Assert.Equal(IO.Path.GetFileName(folder), root.Text)
            ' Folders come before files, and files sort by name, so notes.txt comes before
            ' report.txt.
            Assert.Equal({"reports", "notes.txt", "report.txt"}, User.Texts(root.Nodes))
            ' Without the subfolder option the folder is listed but not searched, so report2.txt
            ' never shows.
            Assert.Empty(root.Nodes(0).Nodes)
            ' Only the non-matching file is greyed; the folder reports matches 'report' and, as
            ' the first match in tree order, takes the selection.
            Assert.Equal(Color.LightGray, root.Nodes(1).ForeColor)
            Assert.NotEqual(Color.LightGray, root.Nodes(2).ForeColor)
            Assert.Same(root.Nodes(0), user.Main.TreeView1.SelectedNode)
            ' The window grows to 560 to show the tree, and the height is polled for up to five
            ' seconds.
            User.WaitFor(Function() user.Main.Height = 560, 5)
            AssertActions(user, True)
        End Using
    End Sub

    <Fact>
    Public Sub FindWithAllSubfoldersFindsNestedFiles()
        Dim folder = User.MakeFolder("notes.txt", "docs/", "docs/deep/", "docs/deep/report.txt")
        Using user As New User()
            user.Ui(Sub() user.Main.RBtn_Subfolders.PerformClick())
            Assert.Empty(user.Find(folder, "report"))
            ' FullPath joins node texts with the tree's backslash separator, whatever the
            ' platform's path separator is.
            Assert.Equal(IO.Path.GetFileName(folder) & "\docs\deep\report.txt", user.Main.TreeView1.SelectedNode.FullPath)
        End Using
    End Sub

    <Fact>
    Public Sub MatchCaseDecidesWhetherCaseCounts()
        Dim folder = User.MakeFolder("Report.txt")
        Using user As New User()
            ' Matching ignores case until Match Case is checked; with it checked, the same search
            ' finds nothing and the actions turn off.
            Assert.Empty(user.Find(folder, "report"))
            Assert.Equal("Report.txt", user.Main.TreeView1.SelectedNode.Text)
            user.Ui(Sub() user.Main.Chk_MatchCase.Checked = True)
            Assert.Equal({"No files found with 'report' in the filename."}, user.Find(folder, "report"))
            AssertActions(user, False)
        End Using
    End Sub

    <Fact>
    Public Sub FindRefusesBadInputWithItsMessage()
        Dim folder = User.MakeFolder("a.txt")
        Using user As New User()
            ' A path starting with a backslash is refused and the path box is cleared.
            Assert.Equal({"Invalid Directory - please select another folder"}, user.Find("\share", "a"))
            Assert.Equal("", user.Main.Txt_Path.Text)
            Assert.Equal({"You have not entered a search criteria"}, user.Find(folder, ""))
            Assert.Equal({"Wilcard characters ('*') cannot be used - maybe in the future!"}, user.Find(folder, "*.txt"))
            ' A folder that does not exist reaches GetFolder, whose exception message follows the
            ' program's error prefix.
            Dim missing = user.Find(folder & "/missing", "a")
            Assert.StartsWith("An Error occurred: " & vbCrLf & "Path not found: " & folder & "/missing", missing(0))
            Assert.Equal({"No files found with 'zzz' in the filename."}, user.Find(folder, "zzz"))
            AssertActions(user, False)
            ' After refused or fruitless searches the window is back at its short height of 185.
            User.WaitFor(Function() user.Main.Height = 185, 5)
        End Using
    End Sub

    <Fact>
    Public Sub HistoryKeepsTheLastFiveDistinctFindTexts()
        Dim folder = User.MakeFolder()
        Using user As New User()
            ' Seven searches with one repeat: the second a is not added again, so the list reaches
            ' a, b, c, d, e, and then f pushes out the oldest entry, a, leaving b to f.
            For Each findText In {"a", "b", "a", "c", "d", "e", "f"}
                user.Find(folder, findText)
            Next
            Assert.Equal({"b", "c", "d", "e", "f"}, user.Main.Combo_Find.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Public Sub ChangingPathFindTextOrScopeCollapsesAndDisablesActions()
        Dim folder = User.MakeFolder("a.txt")
        ' Each change follows a fresh Find that enabled the actions; even a trailing slash on the
        ' same folder counts as a change of path.
        Dim changes As Action(Of Form1)() = {
            Sub(main) main.Txt_Path.Text = folder & "/",
            Sub(main) main.Combo_Find.Text = "b",
            Sub(main) main.RBtn_Subfolders.PerformClick()}
        Using user As New User()
            For Each change In changes
                user.Find(folder, "a")
                AssertActions(user, True)
                user.Ui(Sub() change(user.Main))
                AssertActions(user, False)
                User.WaitFor(Function() user.Main.Height = 185, 5)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub FindNextMovesOnAndWrapsToTheTopOnce()
        ' a1.txt and a2.txt match 'a' and b.txt does not, so Find selects a1.txt.
        Dim folder = User.MakeFolder("a1.txt", "a2.txt", "b.txt")
        Using user As New User()
            user.Find(folder, "a")
            Assert.Equal("a1.txt", user.Main.TreeView1.SelectedNode.Text)
            Assert.Empty(user.Click(user.Main.Btn_FindNext))
            Assert.Equal("a2.txt", user.Main.TreeView1.SelectedNode.Text)
            ' Past the last match a single message tells of the wrap, and the selection returns to
            ' a1.txt.
            Assert.Equal({"Cannot find any more files with 'a' in the name. Starting from the top again!"}, user.Click(user.Main.Btn_FindNext))
            Assert.Equal("a1.txt", user.Main.TreeView1.SelectedNode.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FindNextWalksPastThousandsOfFoldersToTheNextMatch()
        ' With all subfolders searched, the matches lie in a, c and z. The 3000 folders b1 to
        ' b3000, each holding a non-matching n.txt, sort between a and c, so Find Next from k1.txt
        ' must pass all of them to reach the folder k_dir, and then k2.txt.
        Dim names As New List(Of String) From {"a/", "a/k1.txt", "c/", "c/k_dir/", "c/k_dir/n.txt", "z/", "z/k2.txt"}
        For i = 1 To 3000
            names.AddRange({"b" & i & "/", "b" & i & "/n.txt"})
        Next
        Dim folder = User.MakeFolder(names.ToArray())
        Using user As New User()
            user.Ui(Sub() user.Main.RBtn_Subfolders.PerformClick())
            user.Find(folder, "k")
            ' An empty message list means there was no wrap and no error on the way.
            Assert.Empty(user.Click(user.Main.Btn_FindNext))
            Assert.Equal("k_dir", user.Main.TreeView1.SelectedNode.Text)
            Assert.Empty(user.Click(user.Main.Btn_FindNext))
            Assert.Equal("k2.txt", user.Main.TreeView1.SelectedNode.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FindNextSaysNoMoreFilesOnceNothingMatches()
        Dim folder = User.MakeFolder("a.txt", "b.txt")
        Using user As New User()
            user.Find(folder, "a")
            ' Replacing 'a' with 'c' renames a.txt to c.txt, after which no name matches 'a'.
            user.Ui(Sub() user.Main.Combo_Replace.Text = "c")
            user.Click(user.Main.Btn_Replace, "Yes")
            ' One Find Next then shows the wrap message and, finding nothing after wrapping, a
            ' second message.
            Assert.Equal({"Cannot find any more files with 'a' in the name. Starting from the top again!", "No more files found!"}, user.Click(user.Main.Btn_FindNext))
        End Using
    End Sub

End Class
