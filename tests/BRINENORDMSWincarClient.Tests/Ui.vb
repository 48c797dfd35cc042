Imports System.Threading

''' <summary>
''' Drives the program's modal windows under Xvfb: each step waits, on a timer tick inside the
''' windows' own message loop, for an open form it accepts, then acts on it.
''' </summary>
Public Class Ui

    Public Class [Step]
        ''' <summary>
        ''' Accepts picks the open form the step waits for; Act then drives that form on the UI
        ''' thread.
        ''' </summary>
        Public Accepts As Func(Of Form, Boolean)
        Public Act As Action(Of Form)
    End Class

    Public Shared Function OnForm(Of T As Form)(ByVal act As Action(Of T)) As [Step]
        ' TypeOf also accepts forms derived from T.
        Return New [Step] With {.Accepts = Function(f) TypeOf f Is T, .Act = Sub(f) act(CType(f, T))}
    End Function

    ''' <summary>A message box; act gets its text.</summary>
    Public Shared Function OnMessage(ByVal act As Action(Of Form, String)) As [Step]
        ' Message boxes are matched by the type name MessageBoxForm, and their text is read from
        ' the private field msgbox_text. If the field is absent, GetValue throws and Run records
        ' the step as failed.
        Return New [Step] With {.Accepts = Function(f) f.GetType.Name = "MessageBoxForm",
            .Act = Sub(f) act(f, CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))}
    End Function

    ''' <summary>Clicks the button once the current step has returned, as a user would.</summary>
    Public Shared Sub Click(ByVal button As Control)
        ' BeginInvoke posts the click, so the Tick handler returns before any modal window opened
        ' by the click starts its own loop.
        button.BeginInvoke(New MethodInvoker(AddressOf CType(button, IButtonControl).PerformClick))
    End Sub

    Public Shared Sub Answer(ByVal box As Form, ByVal text As String)
        ' Button texts are compared without the "&" mnemonic marks. First throws when no button
        ' matches, which fails the step.
        Click(box.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = text))
    End Sub

    Public Shared Sub Run(ByVal start As Action, ParamArray steps As [Step]())
        Dim failure As Exception = Nothing
        Dim worker As New Thread(
            Sub()
                Dim pending As New Queue(Of [Step])(steps)
                ' A Forms timer ticks only while this thread pumps messages, as it does inside the
                ' modal windows that start() shows.
                Dim timer As New Windows.Forms.Timer With {.Interval = 300}
                AddHandler timer.Tick,
                    Sub()
                        If pending.Count = 0 OrElse failure IsNot Nothing Then Return
                        ' The last visible form that the step accepts is taken, so a dialog opened
                        ' over Config wins over Config. If no form is accepted, the step waits for
                        ' the next tick.
                        Dim target = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso pending.Peek.Accepts(f))
                        If target Is Nothing Then Return
                        Try
                            pending.Dequeue.Act(target)
                        Catch ex As Exception
                            failure = ex
                            ' Closing every open form lets start() return so the thread can end.
                            ' ToList copies OpenForms because closing forms changes it.
                            For Each f In Application.OpenForms.Cast(Of Form).ToList
                                f.Close()
                            Next
                        End Try
                    End Sub
                timer.Start()
                Try
                    start()
                Catch ex As Exception
                    failure = ex
                End Try
                timer.Stop()
                If failure Is Nothing AndAlso pending.Count > 0 Then failure = New Exception(pending.Count & " steps not reached")
            End Sub)
        ' Windows Forms needs a single-threaded apartment.
        worker.SetApartmentState(ApartmentState.STA)
        worker.Start()
        Assert.True(worker.Join(120000), "the window did not close")
        If failure IsNot Nothing Then Throw New Exception("UI step failed", failure)
    End Sub

End Class
