''' <summary>
''' Checks the rename modes end to end. Each test makes a temporary folder, runs Find, sets the mode
''' and the replacement text with UseMode, then clicks a rename button through User.Click.
''' User.Click answers the first box with the given reply, answers any later box with OK, and
''' returns the text of each box. Results are read back from disk with NamesIn, which leaves out the
''' .rtf log that bulk renames write into the folder and that User.Log reads.
''' </summary>
Public Class RenameTests

    ''' <summary>
    ''' Both steps run in one call on the program's thread, with the mode switched first; leaving
    ''' prefixAppend False keeps the find-and-replace mode the window starts in.
    ''' </summary>
    Private Shared Sub UseMode(ByVal user As User, ByVal replaceText As String, Optional ByVal prefixAppend As Boolean = False)
        user.Ui(Sub()
                    If prefixAppend Then user.Main.RBtn_PrefixAppend.PerformClick()
                    user.Main.Combo_Replace.Text = replaceText
                End Sub)
    End Sub

    <Fact>
    Public Sub ModeSwitchChangesCaptionsTooltipsAndWidth()
        Using user As New User()
            Dim main = user.Main
            user.Ui(Sub() main.RBtn_PrefixAppend.PerformClick())
            ' Switching to prefix/append relabels both replace buttons and the label, and rewrites
            ' the tooltip.
            Assert.Equal({"Prefix", "Prefix All", "Prefix/Append with:"}, {main.Btn_Replace.Text, main.Btn_ReplaceAll.Text, main.Lbl_Replace.Text})
            Assert.StartsWith("Click this to PREFIX the selected file", main.ToolTip1.GetToolTip(main.Btn_Replace))
            ' The window widens from 440 to 512, enough to keep Append All inside the client area,
            ' and switching back restores 440.
            User.WaitFor(Function() main.Width = 512, 5)
            Assert.True(main.Btn_AppendALL.Right <= main.ClientSize.Width)
            user.Ui(Sub() main.RBtn_FindReplace.PerformClick())
            Assert.Equal({"Replace", "Replace All", "Replace with:"}, {main.Btn_Replace.Text, main.Btn_ReplaceAll.Text, main.Lbl_Replace.Text})
            Assert.StartsWith("Click this to REPLACE (rename)", main.ToolTip1.GetToolTip(main.Btn_Replace))
            User.WaitFor(Function() main.Width = 440, 5)
        End Using
    End Sub

    <Fact>
    Public Sub ReplaceRenamesTheFirstOccurrenceAfterConfirmation()
        ' Replace changes only the first occurrence and ignores case, so in Aa_a.txt the leading A
        ' becomes b, giving ba_a.txt.
        Dim folder = User.MakeFolder("Aa_a.txt")
        Using user As New User()
            user.Find(folder, "a")
            UseMode(user, "b")
            Assert.Equal({"Are you sure you want to rename 'Aa_a.txt' to 'ba_a.txt' ?"}, user.Click(user.Main.Btn_Replace, "Yes"))
            Assert.Equal({"ba_a.txt"}, User.NamesIn(folder))
            ' The searched folder's name, ffr, also stands in its parent's name.
            Dim nested = User.MakeFolder("ffr/", "ffr/a.txt") & "/ffr"
            ' Only the file's own name changes: a.txt becomes b.txt inside the same folder,
            ' however often the search text also occurs in the folder's path.
            user.Find(nested, "a")
            Assert.Equal({"Are you sure you want to rename 'a.txt' to 'b.txt' ?"}, user.Click(user.Main.Btn_Replace, "Yes"))
            Assert.Equal({"b.txt"}, User.NamesIn(nested))
        End Using
    End Sub

    <Fact>
    Public Sub ReplaceAllRenamesEveryMatchWritesTheLogAndShowsTheSummary()
        Dim folder = User.MakeFolder("q1.txt", "q2.txt", "y.txt")
        Using user As New User()
            user.Find(folder, "q")
            UseMode(user, "z")
            ' The first box asks for confirmation and is answered Yes, and the summary that
            ' follows is answered OK by default.
            Dim shown = user.Click(user.Main.Btn_ReplaceAll, "Yes")
            Assert.Equal("Are you sure you want to rename ALL files with 'q' in the filename ?", shown(0))
            Assert.StartsWith("2 file(s) were renamed." & vbCrLf & "0 file(s) were not renamed due to errors.", shown(1))
            ' q1 and q2 become z1 and z2 while y.txt stays as it is; names are in ordinal order,
            ' with the log left out.
            Assert.Equal({"y.txt", "z1.txt", "z2.txt"}, User.NamesIn(folder).Where(Function(n) Not n.EndsWith(".rtf")))
            Dim log = User.Log(folder)
            ' The log records the start, each new name and the same count as the summary.
            Assert.Contains("Replace operation started", log)
            Assert.Contains("Was renamed 'z2.txt'", log)
            Assert.Contains("2 file(s) were renamed.", log)
            ' Replace All turns itself off once it has run.
            Assert.False(user.Main.Btn_ReplaceAll.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub RenameOntoATakenNameFailsAndIsCountedAsNotRenamed()
        ' Renaming a1.txt to b1.txt lands on the existing b1.txt, so that rename raises an error.
        Dim folder = User.MakeFolder("a1.txt", "a2.txt", "b1.txt")
        Using user As New User()
            user.Find(folder, "a")
            UseMode(user, "b")
            Dim shown = user.Click(user.Main.Btn_Replace, "Yes")
            ' The second box reports the failure, and the selection stays on a1.txt.
            Assert.StartsWith("Couldn't rename file 'a1.txt' due to errors.", shown(1))
            Assert.Equal("a1.txt", user.Main.TreeView1.SelectedNode.Text)
            ' Replace All fails again on a1.txt but turns a2.txt into b2.txt, so the summary
            ' counts one of each and the log marks a1.txt as failed.
            shown = user.Click(user.Main.Btn_ReplaceAll, "Yes")
            Assert.StartsWith("1 file(s) were renamed." & vbCrLf & "1 file(s) were not renamed due to errors.", shown(1))
            Assert.Equal({"a1.txt", "b1.txt", "b2.txt"}, User.NamesIn(folder).Where(Function(n) Not n.EndsWith(".rtf")))
            Assert.Contains("a1.txt' Failed!", User.Log(folder))
        End Using
    End Sub

    <Fact>
    Public Sub SingleRenameSkipsFoldersAndRefusesWhatItCannotRename()
        Dim folder = User.MakeFolder("a_dir/", "a.txt", "b.txt")
        Using user As New User()
            ' Folders sort first, so Find selects a_dir. The third entry, b.txt, picked by hand,
            ' has no 'a' and is refused without a confirmation box.
            user.Find(folder, "a")
            Assert.Equal("a_dir", user.Main.TreeView1.SelectedNode.Text)
            user.Ui(Sub() user.Main.TreeView1.SelectedNode = user.Main.TreeView1.Nodes(0).Nodes(2))
            UseMode(user, "c")
            Assert.Equal({"Selected file does not contain the search string - please select another file!"}, user.Click(user.Main.Btn_Replace))
            user.Ui(Sub() user.Main.TreeView1.SelectedNode = user.Main.TreeView1.Nodes(0).Nodes(0))
            Assert.Equal({"Are you sure you want to rename 'a.txt' to 'c.txt' ?"}, user.Click(user.Main.Btn_Replace, "Yes"))
            user.Find(folder, "a")
            ' A fresh Find selects a_dir again and Replace refuses folders, so in the end only
            ' a.txt has been renamed.
            Assert.Equal({"Cannot rename folders - please select a FILE!"}, user.Click(user.Main.Btn_Replace))
            Assert.Equal({"a_dir", "b.txt", "c.txt"}, User.NamesIn(folder))
        End Using
    End Sub

    <Fact>
    Public Sub PrefixPutsTheTextInFrontAfterConfirmation()
        Dim folder = User.MakeFolder("report.txt")
        Using user As New User()
            user.Find(folder, "rep")
            UseMode(user, "old_", prefixAppend:=True)
            ' In prefix mode the replacement text goes before the whole name, wherever the match
            ' lies.
            Assert.Equal({"Are you sure you want to rename 'report.txt' to 'old_report.txt' ?"}, user.Click(user.Main.Btn_Replace, "Yes"))
            Assert.Equal({"old_report.txt"}, User.NamesIn(folder))
        End Using
    End Sub

    <Fact>
    Public Sub PrefixAllPrefixesEveryMatchAndWritesTheLog()
        Dim folder = User.MakeFolder("a1.txt", "a2.txt", "b.txt")
        Using user As New User()
            user.Find(folder, "a")
            UseMode(user, "old_", prefixAppend:=True)
            Dim shown = user.Click(user.Main.Btn_ReplaceAll, "Yes")
            Assert.Equal("Are you sure you want to prefix ALL files with 'a' in the filename ?", shown(0))
            Assert.StartsWith("2 file(s) were renamed.", shown(1))
            Assert.Equal({"b.txt", "old_a1.txt", "old_a2.txt"}, User.NamesIn(folder).Where(Function(n) Not n.EndsWith(".rtf")))
            Assert.Contains("Prefix operation started", User.Log(folder))
        End Using
    End Sub

    <Fact>
    Public Sub AppendPutsTheTextBeforeTheExtensionAfterConfirmation()
        ' rep has no extension, so the text goes at its end; in the other two names it goes before
        ' the extension.
        Dim folder = User.MakeFolder("rep", "report.html", "report.txt")
        Using user As New User()
            user.Find(folder, "rep")
            UseMode(user, "_v2", prefixAppend:=True)
            ' Each Append click renames the selected match and moves the selection on to the next
            ' one, so three clicks reach the three files in turn.
            Assert.Equal({"Are you sure you want to rename 'rep' to 'rep_v2' ?"}, user.Click(user.Main.Btn_Append, "Yes"))
            Assert.Equal({"Are you sure you want to rename 'report.html' to 'report_v2.html' ?"}, user.Click(user.Main.Btn_Append, "Yes"))
            Assert.Equal({"Are you sure you want to rename 'report.txt' to 'report_v2.txt' ?"}, user.Click(user.Main.Btn_Append, "Yes"))
            Assert.Equal({"rep_v2", "report_v2.html", "report_v2.txt"}, User.NamesIn(folder))
        End Using
    End Sub

    <Fact>
    Public Sub AppendAllAppendsEveryMatchAndWritesTheLog()
        Dim folder = User.MakeFolder("a", "a1.txt", "a2.html", "b.txt")
        Using user As New User()
            user.Find(folder, "a")
            UseMode(user, "_v2", prefixAppend:=True)
            Dim shown = user.Click(user.Main.Btn_AppendALL, "Yes")
            Assert.Equal("Are you sure you want to append ALL files with 'a' in the filename ?", shown(0))
            Assert.StartsWith("3 file(s) were renamed.", shown(1))
            ' Ordinal order puts a1_v2.txt and a2_v2.html before a_v2, because digits sort below
            ' the underscore.
            Assert.Equal({"a1_v2.txt", "a2_v2.html", "a_v2", "b.txt"}, User.NamesIn(folder).Where(Function(n) Not n.EndsWith(".rtf")))
            Assert.Contains("Append operation started", User.Log(folder))
            ' A file that does not match, selected by hand after Find, is left as it is.
            Dim picked = User.MakeFolder("b.txt", "c.txt")
            user.Find(picked, "c")
            user.Ui(Sub() user.Main.TreeView1.SelectedNode = user.Main.TreeView1.Nodes(0).Nodes(0))
            ' The summary is the second box; the first, the confirmation, is answered Yes.
            Assert.StartsWith("1 file(s) were renamed.", user.Click(user.Main.Btn_AppendALL, "Yes")(1))
            Assert.Equal({"b.txt", "c_v2.txt"}, User.NamesIn(picked).Where(Function(n) Not n.EndsWith(".rtf")))
        End Using
    End Sub

End Class
