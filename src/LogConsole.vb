' Log window that sizes itself to two thirds of the screen's working area and counts down from 10
' on each Timer1 tick, hiding itself at zero. Button1 first stops the countdown, then hides the
' window on a second click. Every hide path resets the label to "10", clears the log text and
' hides the button so the next showing starts fresh.
Imports System.ComponentModel

Public Class LogConsole

    Private Sub LogConsole_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim r As Rectangle = Screen.GetWorkingArea(Me)


        ' "/" yields a Double that is rounded when assigned to the Integer size, e.g. a 1920 wide
        ' area gives 1280.
        Me.Width = r.Width / 3 * 2
        Me.Height = r.Height / 3 * 2

      
    End Sub
    'used to change a button's function depending on its current text
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Any text other than "chiudi", in any case, means the countdown is running, so this click
        ' stops it and relabels the button.
        If Button1.Text.ToLower <> "chiudi" Then
            Button1.Text = "Chiudi"
            Button1.Visible = True
            Timer1.Stop()
            Timer1.Enabled = False
        Else
            Me.Hide()
            lblSec.Text = "10"
            Button1.Visible = False
            Button1.Text = ""
            txtLog.Text = ""
        End If
    End Sub
    'count down before closing the window
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Button1.Focus()
        ' The zero branch repeats the reset done by the second button click and also stops the
        ' timer.
        If Val(lblSec.Text) = 0 Then
            Me.Hide()
            lblSec.Text = "10"
            Button1.Visible = False
            Button1.Text = ""
            txtLog.Text = ""
            Timer1.Stop()
            Exit Sub
        End If
        ' The decremented number is converted back to text, e.g. "10" becomes "9".
        lblSec.Text = MyValDouble(lblSec.Text) - 1

        Button1.Text = "Ferma timer (chiusura tra " & lblSec.Text & " sec.)"
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Performs the same reset as the other hide paths, and additionally logs the end of the
    ''' program.
    ''' </summary>
    Private Sub LogConsole_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        Me.Hide()
        Button1.Visible = False
        Button1.Text = ""
        Timer1.Stop()
        Timer1.Enabled = False
        txtLog.Text = ""
        lblSec.Text = "10"
        Logga("Fine programma", LogType.Info)
        Me.DialogResult = DialogResult.OK
       
    End Sub

End Class
