''' <summary>
''' Shows a donation prompt with Close and Donate buttons and a mail link. If the close button's
''' caption is "Wait..." on load, Timer1 counts down once a second and flashes the donate label red
''' and midnight blue. When the count ends, the button reads "Continue" and is enabled.
''' </summary>
Public Class form2

    Private Sub Btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the PayPal donation page in a new Internet Explorer instance through COM, made visible
    ''' after Navigate is called.
    ''' </summary>
    Private Sub Btn_Donate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Donate.Click
        Dim targeturl As String = "https://www.paypal.com/cgi-bin/webscr?cmd=_xclick&business=donations%40mail%2eexample&item_name=Donation%20for%20%22File%3a%20Find%20N%20Replace%22&no_shipping=1&cn=Comments%2fFeedback&tax=0&currency_code=GBP&bn=PP%2dDonationsBF&charset=UTF%2d8"
        Dim oIE As SHDocVw.InternetExplorer
        oIE = New SHDocVw.InternetExplorer
        oIE.Navigate(targeturl)
        oIE.Visible = True
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The link label's text becomes the address of a mailto URI with a fixed subject, which
        ' the shell hands to the default mail client.
        Process.Start("Mailto:" & LinkLabel1.Text & "?subject=Comment re: 'File: Find N Replace'")
    End Sub

    Private Sub form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Mono sizes the window before the frame is known, which hides the bottom row; the
        ' designed client size is set again once the window exists.
        Me.ClientSize = New Size(698, 400)
        Dim State As Boolean = False
        LBL_Donate.ForeColor = Color.Red

        If State = True Then
            Btn_Close.Text = "Close"
            Btn_Close.Enabled = True
        Else
            If Btn_Close.Text = "Wait..." Then
                ' The caption first reads "Wait (6)...", the ticks show 5 down to 1, and the sixth
                ' tick reaches 0 and shows "Continue".
                ContinueWait = 6
                Btn_Close.Text = "Wait (" & ContinueWait & ")..."
                Timer1.Interval = 1000
                Timer1.Enabled = True
            End If
        End If
    End Sub

    Dim ContinueWait As Double
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ContinueWait = ContinueWait - 1
        If ContinueWait = 0 Then
            LBL_Donate.ForeColor = Color.MidnightBlue
            Btn_Close.Text = "Continue"
            Btn_Close.Enabled = True
            Timer1.Enabled = False
        Else
            Btn_Close.Text = "Wait (" & ContinueWait & ")..."
            ' Color.ToString gives "Color [Red]" for the named red, so the label swaps colour on
            ' each tick.
            If LBL_Donate.ForeColor.ToString = "Color [Red]" Then
                LBL_Donate.ForeColor = Color.MidnightBlue
            Else
                LBL_Donate.ForeColor = Color.Red
            End If
        End If
    End Sub

End Class
