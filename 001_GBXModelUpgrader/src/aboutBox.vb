' Fades the about box in when it loads and out when it is clicked, stepping the form's opacity by
' 0.02 per timer tick and closing the form once the value falls to about 0.02.
NotInheritable Partial Public Class aboutBox

    Public visibilityVal As Single = 0.01

    Private Sub aboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With the starting 0.01 this is sin(-0.49π), about -0.9995.
        Me.Opacity = Math.Sin((visibilityVal - 0.5) * Math.PI)
        Me.TimerLoad.Enabled = True
        Me.TimerUnload.Enabled = False
    End Sub

    Private Sub aboutBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        Me.TimerUnload.Enabled = True
        Me.TimerLoad.Enabled = False
    End Sub

    Private Sub TimerLoad_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerLoad.Tick
        ' From 0.01 the value passes 1 after about 50 ticks; the check runs after the assignment,
        ' so the last value assigned is just over 1.
        Me.Opacity = visibilityVal
        If visibilityVal >= 1 Then Me.TimerLoad.Enabled = False
        visibilityVal += 0.02
    End Sub
    ''' <summary>
    ''' Counts down from wherever the fade-in stopped, so a click mid-fade reverses from the current
    ''' opacity.
    ''' </summary>
    Private Sub TimerUnload_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerUnload.Tick
        Me.Opacity = visibilityVal
        If visibilityVal <= 0.02 Then
            Me.TimerUnload.Enabled = False
            Me.Close()
        End If
        visibilityVal -= 0.02
    End Sub

End Class
