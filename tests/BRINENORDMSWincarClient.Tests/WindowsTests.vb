''' <summary>
''' The configuration dialog and the Test window, opened through Init_driver as the host opens
''' them and driven under Xvfb (jobs 2, 3, 4 and 12).
''' </summary>
Public Class WindowsTests
    Implements IDisposable

    ''' <summary>
    ''' dms must exist before inst reads its Url. host is a fresh Init_driver for each test.
    ''' </summary>
    Private ReadOnly dms As New Dms
    Private ReadOnly inst As New Installation(dms.Url)
    Private ReadOnly host As New Init_driver

    Public Sub Dispose() Implements IDisposable.Dispose
        dms.Dispose()
    End Sub

    <Fact>
    Public Sub ConfigShowsTheOptionsAndOkSavesThemUnlessTheAddressIsEmpty()
        ' The section name is upper case; "in" should show as Ricezione and "S" as a checked box.
        ' The PARAMETRI section checks that saving keeps other sections.
        File.WriteAllText(inst.ParametriIni, "[WCDMSWEBCAR]" & vbCrLf & "DMSService=" & dms.Url & vbCrLf & "TentativiSincronia=4" & vbCrLf & "OperazioneSincronia=in" & vbCrLf & "CheckPraticaEservice=S" & vbCrLf & "[PARAMETRI]" & vbCrLf & "CodiceIVARicambi=22" & vbCrLf)
        ' Initialize is given the folder and the Imposta.dat path before the dialog opens.
        host.Initialize(inst.Folder, inst.Folder & "/Imposta.dat")
        Dim warning As String = Nothing
        Ui.Run(AddressOf host.Config,
            Ui.OnForm(Of Config)(
                Sub(f)
                    Assert.Equal({dms.Url, "4", "Ricezione", "True"}, {f.txtServer.Text, f.tentativiSync.Value.ToString, f.ComboBox1.Text, f.checkEs.Checked.ToString})
                    ' With an empty address, Button1 shows a warning and leaves the dialog open,
                    ' and the third step then fills it again.
                    f.txtServer.Text = ""
                    Ui.Click(f.Button1)
                End Sub),
            Ui.OnMessage(Sub(box, text)
                             warning = text
                             Ui.Answer(box, "OK")
                         End Sub),
            Ui.OnForm(Of Config)(
                Sub(f)
                    f.txtServer.Text = "http://localhost:9/ws"
                    f.tentativiSync.Value = 2
                    f.ComboBox1.Text = "Invio"
                    f.checkEs.Checked = False
                    ' This time Button1 saves and closes the dialog, so host.Config returns and
                    ' Ui.Run ends.
                    Ui.Click(f.Button1)
                End Sub))
        Assert.Equal("L'indirizzo del web service non è stato impostato.", warning)
        Dim saved = File.ReadAllText(inst.ParametriIni)
        ' "Invio" is saved as OUT and the unchecked box as N. Each value is matched together with
        ' its CRLF, so it must be a whole line.
        For Each line In {"DMSService=http://localhost:9/ws", "TentativiSincronia=2", "OperazioneSincronia=OUT", "CheckPraticaEservice=N", "CodiceIVARicambi=22"}
            Assert.Contains(line & vbCrLf, saved)
        Next
    End Sub

    <Fact>
    Public Sub ConfigButtonsAlignAndSendCustomers()
        ' Customer 2 has F_PRIVACY 0, so the alignment leaves it out.
        inst.Sql(inst.Tabelle, "INSERT INTO CLIENT (F_CODCLI, F_RAGSOC, F_CODFIS, F_TELEFO, F_PRIVACY) VALUES (1, 'ACME', 'A1', '030', -1), (2, 'BETA', 'B2', '030', 0)")
        host.Initialize(inst.Folder, inst.Folder & "/Imposta.dat")
        blnInviaClientiServizio = True
        Dim listed As String() = Nothing
        ' The windows appear in this order: the alignment asks for confirmation, reports the one
        ' customer without privacy and shows its result in a list window. Then the customer send
        ' asks and reports, and the dialog is closed.
        Ui.Run(AddressOf host.Config,
            Ui.OnForm(Of Config)(Sub(f) Ui.Click(f.btnInvCliCSV)),
            Ui.OnMessage(Sub(box, text) Ui.Answer(box, "Yes")),
            Ui.OnMessage(Sub(box, text)
                             Assert.Contains(" 1 clienti che non hanno il consenso alla privacy", text)
                             Ui.Answer(box, "No")
                         End Sub),
            New Ui.Step With {.Accepts = Function(f) f.Controls.OfType(Of ListBox).Any, .Act = Sub(f)
                                                                                                 ' Any form with a ListBox is taken as the result
                                                                                                 ' window; its items are copied before it is closed.
                                                                                                 listed = f.Controls.OfType(Of ListBox).Single.Items.Cast(Of String).ToArray
                                                                                                 f.Close()
                                                                                             End Sub},
            Ui.OnForm(Of Config)(Sub(f) Ui.Click(f.btnInvCli)),
            Ui.OnMessage(Sub(box, text) Ui.Answer(box, "Yes")),
            Ui.OnMessage(Sub(box, text) Ui.Answer(box, "OK")),
            Ui.OnForm(Of Config)(Sub(f) f.Close()))
        ' The alignment transferred only customer 1.
        Assert.Equal({"Sono stati trasferiti 1 clienti"}, listed)
        Assert.Equal(-1L, inst.Row(inst.Tabelle, "SELECT F___ESID FROM CLIENT WHERE F_CODCLI = 1")(0))
        ' The customer send then takes the one the alignment left out.
        Assert.Equal(2L, inst.Row(inst.Tabelle, "SELECT F___ESID FROM CLIENT WHERE F_CODCLI = 2")(0))
    End Sub

    <Fact>
    Public Sub ConfigShowsAFailedAlignment()
        ' A proxy set through ProxyIp and ProxyPort makes the alignment fail, and the message
        ' shown is expected to mention URI.
        File.AppendAllText(inst.ParametriIni, "ProxyIp=http://localhost:3128" & vbCrLf & "ProxyPort=3128" & vbCrLf)
        inst.Sql(inst.Tabelle, "INSERT INTO CLIENT (F_CODCLI, F_RAGSOC, F_CODFIS, F_PRIVACY) VALUES (1, 'ACME', 'A1', -1)")
        host.Initialize(inst.Folder, inst.Folder & "/Imposta.dat")
        Dim shown As String = Nothing
        Ui.Run(AddressOf host.Config,
            Ui.OnForm(Of Config)(Sub(f) Ui.Click(f.btnInvCliCSV)),
            Ui.OnMessage(Sub(box, text) Ui.Answer(box, "Yes")),
            Ui.OnMessage(Sub(box, text)
                             shown = text
                             Ui.Answer(box, "OK")
                         End Sub),
            Ui.OnForm(Of Config)(Sub(f)
                                     ' After the failure, the dialog's cursor is back to the
                                     ' default one.
                                     Assert.Equal(Cursors.Default, f.Cursor)
                                     f.Close()
                                 End Sub))
        Assert.Contains("URI", shown)
    End Sub

    <Fact>
    Public Sub TestWindowButtonsRunTheirOperations()
        inst.CompleteDossier(8)
        ' Dossier 7 has only its number and its customer.
        inst.Sql(inst.Archivi, "INSERT INTO CARVEI (F_NUMPRA, F_CODCLI) VALUES (7, 1)")
        ' One customer waits on the service, to be taken in by one of the buttons.
        dms.Wait("customers", "a", SyncTests.Customer(500, 50))
        host.Initialize(inst.Folder, inst.Folder & "/Imposta.dat")
        Dim answer As String = Nothing
        ' Each step clicks one button of the Test window and then waits for that window to show
        ' again. The test checks only the combined effects below.
        Ui.Run(AddressOf host.Test,
            Ui.OnForm(Of Test)(Sub(f) Ui.Click(f.Button3)),
            Ui.OnForm(Of Test)(Sub(f) Ui.Click(f.Button10)),
            Ui.OnForm(Of Test)(Sub(f) Ui.Click(f.txtCallWebServices)),
            Ui.OnMessage(Sub(box, text)
                             answer = text
                             Ui.Answer(box, "OK")
                         End Sub),
            Ui.OnForm(Of Test)(Sub(f) Ui.Click(f.Button2)),
            Ui.OnForm(Of Test)(Sub(f) f.Close()))
        ' The answer names the service's DMS user and the matricola 1234 from SERVIZ.
        Assert.Equal("Risultato chiamata a GetDMS_User(): DMSUSER con matricola wincar: 1234", answer)
        Assert.Empty(dms.Waiting("customers"))
        ' Dossier 7's log ends by marking it eliminated, while the complete dossier 8 was sent and
        ' got F___ESID 1.
        Assert.EndsWith("-> PRATICA ELIMINATA" & vbCrLf, inst.Row(inst.Archivi, "SELECT F___ESUL FROM CARVEI WHERE F_NUMPRA = 7")(0))
        Assert.Equal(1L, inst.Row(inst.Archivi, "SELECT F___ESID FROM CARVEI WHERE F_NUMPRA = 8")(0))
    End Sub

    <Fact>
    Public Sub LogConsoleCountsDownThenHides()
        Ui.Run(Sub()
                   Using f As New LogConsole
                       f.txtLog.Text = "Invio terminato"
                       ' A 20 ms interval shortens the countdown. ShowDialog returns once the
                       ' timer has hidden the window, and the text is cleared by then.
                       f.Timer1.Interval = 20
                       f.Timer1.Start()
                       f.ShowDialog()
                       Assert.False(f.Visible)
                       Assert.Equal("", f.txtLog.Text)
                   End Using
                   ' Shown without a dialog, the window stays as it is shown anew once the countdown hid it.
                   Using f As New LogConsole
                       f.Timer1.Interval = 20
                       f.Show()
                       f.Timer1.Start()
                       ' Pumps messages so Timer1 can tick until it hides the window.
                       Do While f.Visible
                           Application.DoEvents()
                       Loop
                       f.Show()
                       f.txtLog.Text = "Ricezione terminata"
                       Dim until = Now.AddSeconds(1)
                       ' A second of pumping gives Timer1, if it is still running, about 50 ticks
                       ' of 20 ms in which to hide the window again.
                       Do While Now < until
                           Application.DoEvents()
                       Loop
                       Assert.True(f.Visible)
                       Assert.Equal("Ricezione terminata", f.txtLog.Text)
                   End Using
               End Sub)
    End Sub

End Class
