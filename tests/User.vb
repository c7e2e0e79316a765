Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program from its own start on a thread of its own and acts on its windows as a user
''' does: it waits out the splash and the About window's countdown, presses buttons and answers
''' the message boxes that they raise.
''' </summary>
Public Class User
    Implements IDisposable

    Public ReadOnly Main As Form1
    Public ReadOnly Program As Thread
    ''' <summary>The About window's button caption when the start first showed it.</summary>
    Public ReadOnly FirstCountdown As String

    Public Sub New()
        ' The program's thread gets 1 MB of stack, as a Windows program's main thread has.
        Program = New Thread(Sub() GetType(Form1).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}}), 1024 * 1024)
        Program.IsBackground = True
        Program.Start()
        WaitFor(Function() Open(Of Form3)())
        Main = WaitFor(Function() Application.OpenForms.OfType(Of Form1).FirstOrDefault())
        Dim shown As New ManualResetEventSlim
        AddHandler Main.Shown, Sub() shown.Set()
        Dim about As form2 = WaitFor(Function() Open(Of form2)())
        FirstCountdown = WaitFor(Function() If(about.Btn_Close.Text.StartsWith("Wait ("), about.Btn_Close.Text, Nothing))
        WaitFor(Function() about.Btn_Close.Enabled AndAlso about.Btn_Close.Text = "Continue", 20)
        Press(about.Btn_Close).Wait()
        WaitFor(Function() shown.IsSet)
    End Sub

    ''' <summary>Waits up to the given seconds for a value other than Nothing or False.</summary>
    Public Shared Function WaitFor(Of T)(ByVal found As Func(Of T), Optional ByVal seconds As Integer = 30) As T
        Dim deadline = Date.Now.AddSeconds(seconds)
        Do
            Dim value = found()
            If value IsNot Nothing AndAlso Not value.Equals(False) Then Return value
            If Date.Now > deadline Then Throw New TimeoutException("Nothing came in " & seconds & " s.")
            Thread.Sleep(20)
        Loop
    End Function

    ''' <summary>The first open, visible window of the given kind, if any.</summary>
    Public Shared Function Open(Of T As Form)(Optional ByVal kind As String = Nothing) As T
        Try
            Return Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible AndAlso (kind Is Nothing OrElse f.GetType().Name = kind))
        Catch ex As InvalidOperationException
            Return Nothing
        End Try
    End Function

    ''' <summary>Runs an action on the program's thread and waits for it.</summary>
    Public Sub Ui(ByVal action As Action)
        Main.Invoke(action)
    End Sub

    ''' <summary>Starts a click; the task ends once the click's handler has returned.</summary>
    Public Shared Function Press(ByVal button As Button) As Tasks.Task
        Dim done As New Tasks.TaskCompletionSource(Of Boolean)
        button.BeginInvoke(New MethodInvoker(Sub()
                                                 Try
                                                     button.PerformClick()
                                                 Finally
                                                     done.SetResult(True)
                                                 End Try
                                             End Sub))
        Return done.Task
    End Function

    ''' <summary>
    ''' Clicks the button and answers each message box it raises with the next answer ("Yes",
    ''' "No", "OK"); returns the texts of the message boxes in the order shown.
    ''' </summary>
    Public Function Click(ByVal button As Button, ParamArray answers As String()) As List(Of String)
        Dim clicked = Press(button)
        Dim shown As New List(Of String)
        Do Until clicked.IsCompleted
            Dim box = Open(Of Form)("MessageBoxForm")
            If box IsNot Nothing Then
                shown.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
                Dim reply = If(shown.Count <= answers.Length, answers(shown.Count - 1), "OK")
                Dim buttons = box.Controls.OfType(Of Button)()
                Press(If(buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = reply), buttons.First()))
                WaitFor(Function() box.IsDisposed OrElse Not box.Visible)
            End If
            Thread.Sleep(20)
        Loop
        Return shown
    End Function

    ''' <summary>Types the folder and the find text and clicks Find; returns the messages shown.</summary>
    Public Function Find(ByVal folder As String, ByVal text As String) As List(Of String)
        Ui(Sub()
               Main.Txt_Path.Text = folder
               Main.Combo_Find.Text = text
           End Sub)
        Return Click(Main.Btn_Find)
    End Function

    ''' <summary>The texts of the nodes, in order.</summary>
    Public Shared Function Texts(ByVal nodes As TreeNodeCollection) As String()
        Return nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
    End Function

    ''' <summary>The text of the one log file in the folder.</summary>
    Public Shared Function Log(ByVal folder As String) As String
        Return IO.File.ReadAllText(IO.Directory.GetFiles(folder, "File - Find N Replace Log (*).rtf").Single())
    End Function

    ''' <summary>
    ''' Makes a new folder under the temporary folder holding the given files; a name ending in "/"
    ''' is made as a folder.
    ''' </summary>
    Public Shared Function MakeFolder(ParamArray names As String()) As String
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "ffr" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        For Each name In names
            If name.EndsWith("/") Then
                IO.Directory.CreateDirectory(IO.Path.Combine(folder, name))
            Else
                IO.File.WriteAllText(IO.Path.Combine(folder, name), name)
            End If
        Next
        Return folder
    End Function

    ''' <summary>The names on disk in the folder, files and folders, in ordinal order.</summary>
    Public Shared Function NamesIn(ByVal folder As String) As String()
        Return IO.Directory.GetFileSystemEntries(folder).Select(Function(p) IO.Path.GetFileName(p)).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray()
    End Function

    ''' <summary>Ends the program as its Close button does, if it still runs.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Program.IsAlive AndAlso Main IsNot Nothing AndAlso Not Main.IsDisposed Then
            Main.BeginInvoke(New MethodInvoker(AddressOf Application.Exit))
        End If
        Program.Join(10000)
    End Sub

End Class
