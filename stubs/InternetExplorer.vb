' Stand-in for the COM browser SHDocVw.InternetExplorer, which is not to be had here. It keeps
' the address it is sent to and, once made visible, hands it to the desktop's browser through
' xdg-open.
Namespace SHDocVw

    Public Class InternetExplorer

        Private address As String
        Private shown As Boolean

        Public Sub Navigate(ByVal url As String)
            address = url
        End Sub

        Public Property Visible As Boolean
            Get
                Return shown
            End Get
            Set(ByVal value As Boolean)
                shown = value
                If shown AndAlso address <> "" Then
                    Dim start As New Diagnostics.ProcessStartInfo("xdg-open", """" & address & """")
                    start.UseShellExecute = False
                    Diagnostics.Process.Start(start)
                End If
            End Set
        End Property

    End Class

End Namespace
