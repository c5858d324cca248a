''' <summary>
''' Drives Form1 without showing it: each test raises key, tick or paint events by reflection and
''' then checks the timer state or pixels in the picture. xUnit builds a new instance for each test,
''' so every test gets a fresh form, which Dispose releases afterwards.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly form As New Form1()

    ' Calls a protected On... method, so the event reaches Form1's handlers through their Handles clauses.
    Private Shared Sub Raise(target As Object, name As String, e As EventArgs)
        target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

    ''' <summary>
    ''' Tick events are raised even while the timer is disabled, so the handler runs count times in
    ''' a row with no real waiting.
    ''' </summary>
    Private Sub Tick(count As Integer)
        For i = 1 To count
            Raise(form.Timer1, "OnTick", EventArgs.Empty)
        Next
    End Sub

    Private Sub PressKey()
        Raise(form, "OnKeyPress", New KeyPressEventArgs("a"c))
    End Sub

    <Fact>
    Public Sub TicksDrawOutwardStrokesFromTheCentreIntoThePicture()
        ' The first key press is expected to start the timer.
        PressKey()
        Assert.True(form.Timer1.Enabled)
        Tick(10)
        Dim shown = CType(form.PictureBox1.Image, Bitmap)
        Dim stroke = shown.GetPixel(604, 350)
        Assert.Equal(255, CInt(stroke.A))
        Assert.Equal(150, CInt(stroke.B))
        ' At x 596 the pixel must still be fully transparent, so only the right side at x 604 has
        ' been drawn.
        Assert.Equal(0, CInt(shown.GetPixel(596, 350).A))
    End Sub

    <Fact>
    Public Sub KeyPressPausesAndResumes()
        PressKey()
        Assert.True(form.Timer1.Enabled)
        ' A second press is expected to stop the timer, so presses toggle it.
        PressKey()
        Assert.False(form.Timer1.Enabled)
    End Sub

    <Fact>
    Public Sub RepaintRestartsTheTimer()
        ' The 1x1 bitmap only supplies a Graphics for PaintEventArgs.
        Using g = Graphics.FromImage(New Bitmap(1, 1))
            Raise(form, "OnPaint", New PaintEventArgs(g, Rectangle.Empty))
        End Using
        Assert.True(form.Timer1.Enabled)
    End Sub

    <Fact>
    Public Sub ColoursWrapSoTheDrawingRunsOnPast255()
        ' Runs 300 ticks with no key press and passes if no handler throws and an image is set.
        Tick(300)
        Assert.NotNull(form.PictureBox1.Image)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub
End Class
