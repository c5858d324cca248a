''' <summary>
''' Draws a growing spiral of short colored radial strokes onto an off-screen bitmap shown in
''' PictureBox1, one stroke per timer tick. The first paint starts the timer, and a key press pauses
''' or resumes it.
''' </summary>
Public Class Form1
    Dim r, thita, rthi As Single
    Dim d1 As Single = 1.3
    Dim d2 As Single = 1.9
    Dim dth As Single = 0.01
    Dim px, py, p2x, p2y As Integer
    Dim Rlimit As Integer = 1200
    Dim Llimit As Integer = 550
    Dim bmp1 As New Bitmap(2000, 1000)
    Dim bmp2 As New Bitmap(100, 100)
    Dim clr1, clr2, px2, py2 As Integer
    Dim clr3 = 150
    Dim g1, g2 As Graphics


    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        Timer1.Enabled = True
    End Sub

    Sub New()
        g1 = Graphics.FromImage(bmp1)
        g2 = Graphics.FromImage(bmp2)
        InitializeComponent()
    End Sub

    Private Sub Form1_keyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        If Timer1.Enabled = True Then
            Timer1.Enabled = False
        Else
            Timer1.Enabled = True
        End If

    End Sub


    Private Sub picturebox1_click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox1.Click

    End Sub

    Private Sub timer1_tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' The angle grows by 0.01 radians per tick, so a turn takes about 629 ticks and widens the
        ' radius by about 19 pixels.
        thita += dth
        rthi = thita
        If thita > 6.2831 Then
            rthi = thita Mod 6.2831
        End If
        r = thita * 3
        px = r * Math.Cos(rthi) + 600
        py = r * Math.Sin(rthi) + 350
        p2x = (r + 8) * Math.Cos(rthi) + 600
        p2y = (r + 8) * Math.Sin(rthi) + 350

        ' Storing the sum back into an Integer rounds it, so from 0 clr1 steps 1, 2, 3 and clr2
        ' steps 2, 4, 6.
        clr1 = clr1 + d1
        If clr1 > 255 Then
            clr1 -= 255
        End If
        clr2 = clr2 + d2
        If clr2 > 255 Then
            clr2 -= 255
        End If

        Dim pn As New Pen(Color.FromArgb(clr1, clr2, clr3))

        ' Strokes build up in bmp1, which is never cleared.
        g1.DrawLine(pn, px, py, p2x, p2y)
        pn.Dispose()


        PictureBox1.Image = bmp1
    End Sub
End Class
