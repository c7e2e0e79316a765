''' <summary>
''' Fades a form with a keyed-out background in and then out on Timer1, then closes it. Load starts
''' at opacity 0, and each tick moves opacity by 0.01. fullydisplayed marks that full opacity was
''' reached, so later ticks fade out.
''' </summary>
Public Class Form3

    Public fullydisplayed As Boolean

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim myColorMap As Bitmap = DirectCast(Me.BackgroundImage, Bitmap)
        ' The pixel at (1,1) is taken as the background colour, and every pixel of that colour
        ' becomes transparent.
        myColorMap.MakeTransparent(myColorMap.GetPixel(1, 1))
        Me.BackgroundImage = myColorMap
        Me.TransparencyKey = myColorMap.GetPixel(1, 1)

    End Sub

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Opacity = 0
        fullydisplayed = False
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Me.Opacity = 1 Then
            fullydisplayed = True
            Me.Opacity = Me.Opacity - 0.01
        End If

        If Not fullydisplayed Then
            Me.Opacity = Me.Opacity + 0.01
        Else
            Me.Opacity = Me.Opacity - 0.01
            If Me.Opacity = 0 Then
                Timer1.Enabled = False
                Me.Close()
            End If
        End If
    End Sub

    Private Sub Btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

End Class
