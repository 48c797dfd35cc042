''' <summary>
''' Test is a form whose handlers each run one manual operation through Driver, FunzioniWS,
''' Init_driver or a DMS.Service1 proxy, mostly with fixed arguments. Three handlers call
''' Driver.Inizializza with a folder path and an empty string before their next Driver call, while
''' the other Driver handlers call it directly. The Button9 handler is the most involved: it
''' confirms the export, asks about clients without privacy consent, runs AllineamentoClienti with
''' the form disabled and lists part of the returned text in a modal window.
''' </summary>
Class Test

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        FunzioniWS.ClientiInvia(0)

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        FunzioniWS.PraticheInvia(0, False)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        FunzioniWS.ClientiRicevi(0)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        FunzioniWS.PraticheRicevi(0)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Driver.Inizializza("\\workstation.example\Programmi\Wincar9", "")

        Driver.Configurazione()

    End Sub

    Private Sub Test_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        Driver.Inizializza(My.Application.Info.DirectoryPath, "")
        Init_driver.CheckPratica2(101)


    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        Driver.Inizializza("\\srvtest.example\condivisa\utente\cliente\wincar", "")

        ' The TextBox1 text goes through Funzioni.MyValLong before it reaches InviaPratica.
        ' Button8 reads TextBox2 the same way.
        Driver.InviaPratica(Funzioni.MyValLong(TextBox1.Text))


    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

        Driver.RiceviPratica(Funzioni.MyValLong(TextBox2.Text))

    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        Try

            If MessageBox.Show("Procedere con l'esportazione massiva dell'anagrafica clienti verso eService?", "wcDMSWincar", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

            ' isSendingWithPrivacy stays True unless this count is above zero and the user answers
            ' Yes. For example, with 3 such clients and Yes, False is passed to
            ' AllineamentoClienti.
            Dim qtaClientiSenzaPrivacy As Integer = Driver.ClientiSenzaPrivacy()
            Dim isSendingWithPrivacy As Boolean = True

            If qtaClientiSenzaPrivacy > 0 Then
                If MessageBox.Show("Attenzione nell'archivio sono presenti " & qtaClientiSenzaPrivacy.ToString & " clienti che non hanno il consenso alla privacy, vuoi inviare anche questi?", "wcDMSWincar", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then isSendingWithPrivacy = False
            End If

            ' The form stays disabled under a wait cursor while AllineamentoClienti runs. The
            ' Finally block restores both even when the call throws.
            Me.Cursor = Cursors.WaitCursor
            Me.Enabled = False

            Dim exportOutput As String = Driver.AllineamentoClienti(isSendingWithPrivacy)

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Dim frm As New Form
            frm.Width = 300
            frm.Height = 300
            Dim lista As New ListBox

            ' Index 1 needs at least one line break in exportOutput. Without one, the exception
            ' goes to the Catch, which logs and shows it, and no error list appears.
            Dim errori As String = exportOutput.Split(vbCrLf)(1)

            ' Splitting that segment on line feeds gives one list entry per line. An empty segment
            ' gives a single empty entry.
            Dim listaErrori As String() = errori.Split(vbLf)
            lista.Items.AddRange(listaErrori)

            lista.Dock = DockStyle.Fill
            frm.Controls.Add(lista)

            ' TopMost is moved to the modal list so it shows above this form. It is set back to
            ' True once the dialog closes.
            Me.TopMost = False
            frm.TopMost = True
            frm.ShowDialog()
            Me.TopMost = True

        Catch ex As Exception

            ' Exceptions from the Driver calls or from reading exportOutput are logged as errors
            ' and also shown to the user.
            Logga(ex.Message, LogType.Error)
            MessageBox.Show(ex.Message, "wcDMSWincar", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click

        Driver.EliminaPratica(7)

    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click

        Driver.InviaRicevi()

        ' The message appears only after InviaRicevi returns normally. An exception skips it and
        ' is not caught here.
        MessageBox.Show("Finito")

    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Driver.UtenteRicevi()
    End Sub

    Private Sub txtCallWebServices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCallWebServices.Click

        Try
            ' The proxy uses wsUserid and wsPassword, and the same matricolaWincar value is both
            ' sent and displayed. On any failure, the message and the stack trace are shown.
            Dim proxy As DMS.Service1 = GetProxy(wsUserid, wsPassword)
            Dim resultFromGetDMSUser As String = proxy.GetDMS_User(matricolaWincar)
            MessageBox.Show(String.Format("Risultato chiamata a GetDMS_User(): {0} con matricola wincar: {1}", resultFromGetDMSUser, matricolaWincar))

        Catch ex As Exception
            MessageBox.Show(String.Format("Messaggio errore: {0} - Stack: {1}", ex.Message, ex.StackTrace))
        End Try

    End Sub

End Class
