' Shows a splash form that closes itself after about three seconds or on any click. Timer1 ticks
' once a second, hides image1 from the second tick on, and calls JustLeave on the third. The click
' handlers on the panel, images and labels call JustLeave at once, and JustLeave stops the timer
' before disposing the form.
Partial Public Class FrmSplash

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Counts timer ticks since the form loaded; Load resets it to 0.
    ''' </summary>
    Private clockTics As Int32 ' the clock ticker
    Private Sub FrmSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        clockTics = 0
        Timer1.Interval = 1000    ' Timer1 set to TICK every second.
        Timer1.Enabled = True
        ' The version label comes from the application's product version.
        RevLabel.Text = "Version " & Application.ProductVersion
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        clockTics += 1 'increment my clock timer
        ' At two ticks image1 is hidden, and the rest of the form stays visible for one more
        ' second.
        If clockTics >= 2 Then
            image1.Visible = False
        End If
        If clockTics >= 3 Then 'time ran out
            JustLeave()  'stop the clock and close the splash.
        End If
    End Sub
    Public Sub JustLeave()
        ' The timer is stopped before Dispose so Tick does not keep firing on the disposed form.
        Timer1.Enabled = False 'turn off clock
        Dispose()
    End Sub


    ''' <summary>
    ''' Each click handler below closes the splash immediately instead of waiting for the timer.
    ''' </summary>
    Private Sub Panel1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.Click

        JustLeave()
    End Sub

    Private Sub image1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles image1.Click

        JustLeave()
    End Sub

    Private Sub image2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles image2.Click

        JustLeave()
    End Sub

    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click

        JustLeave()
    End Sub

    Private Sub Label2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.Click

        JustLeave()
    End Sub

    Private Sub Label3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.Click

        JustLeave()
    End Sub

    Private Sub Label4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.Click

        JustLeave()
    End Sub

    Private Sub Label5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label5.Click

        JustLeave()
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub image1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles image1.Paint

    End Sub


End Class
