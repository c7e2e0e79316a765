Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.File_Find_and_Replace.Form1
        End Sub

    End Class

End Namespace
