' Stand-in for the COM browser SHDocVw.InternetExplorer, which is not to be had here. It keeps
' the address it is sent to and, once made visible, hands it to the desktop's browser through
' xdg-open.
Namespace SHDocVw

    Public Class InternetExplorer

        Private address As String

        Public Sub Navigate(ByVal url As String)
            address = url
        End Sub

        Public WriteOnly Property Visible As Boolean
            Set(ByVal value As Boolean)
                If value AndAlso address <> "" Then
                    Dim start As New Diagnostics.ProcessStartInfo("xdg-open", """" & address & """")
                    start.UseShellExecute = False
                    Diagnostics.Process.Start(start)
                End If
            End Set
        End Property

    End Class

End Namespace
