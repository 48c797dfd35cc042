''' <summary>
''' Settings dialog that loads the shared web-service, synchronization and proxy values into its
''' controls on load and writes them back when Button1 confirms. It also offers two manual
''' client-sending actions, whose buttons are shown only when the matching global flags are set. The
''' proxy checkbox writes ProxyAttivo immediately, while every other value is saved only on
''' confirmation. The dialog closes with OK only when a web-service address is present.
''' </summary>
Friend Class Config

    Private Sub Config_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '' web services
        txtServer.Text = DMSServices
        txtAccCode.Text = DMSAccCode

        ' A stored interval of zero counts as unset, so the default is written back to the global
        ' before the control is filled.
        If MinutiSincronizzazione = 0 Then MinutiSincronizzazione = MinutiSincronizzazioneDefault
        minutiSync.Value = MinutiSincronizzazione

        checkEs.Checked = CheckPraticaEservice

        ComboBox1.Text = OperazioneSincronia

        tentativiSync.Value = TentativiSincronia

        '' indirizzo proxy
        chkProxy.Checked = ProxyAttivo
        ProxyUser.Text = Modulo_Dichiarazioni.ProxyUser
        ProxyPwd.Text = Modulo_Dichiarazioni.ProxyPwd
        ProxyDomain.Text = Modulo_Dichiarazioni.ProxyDomain
        ProxyIp.Text = Modulo_Dichiarazioni.ProxyIp
        ' The port is kept as a number and shown as text; Button1 converts it back with MyValInt.
        ProxyPort.Text = Modulo_Dichiarazioni.ProxyPort.ToString()

        btnInvCliCSV.Visible = blnInviaClientiCSV
        btnInvCli.Visible = blnInviaClientiServizio
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' web services
        DMSServices = txtServer.Text
        MinutiSincronizzazione = minutiSync.Value
        CheckPraticaEservice = checkEs.Checked
        OperazioneSincronia = ComboBox1.Text
        TentativiSincronia = tentativiSync.Value

        Modulo_Dichiarazioni.ProxyUser = ProxyUser.Text
        Modulo_Dichiarazioni.ProxyPwd = ProxyPwd.Text
        Modulo_Dichiarazioni.ProxyDomain = ProxyDomain.Text
        Modulo_Dichiarazioni.ProxyIp = ProxyIp.Text
        Modulo_Dichiarazioni.ProxyPort = MyValInt(ProxyPort.Text)

        ' The check runs after every value has already been written to the globals, so an empty
        ' address keeps the entered values but leaves the dialog open.
        If String.IsNullOrEmpty(DMSServices) Then

            MessageBox.Show("L'indirizzo del web service non è stato impostato.", "wcDMSWincar", _
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            ' When the dialog was opened with ShowDialog, this result is what the caller receives.
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Hide()
        End If
    End Sub
    Private Sub btnInvCliCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInvCliCSV.Click
        Dim clisRows() As String
        Dim f As Form

        Try
            If MessageBox.Show("Procedere con l'esportazione massiva dell'anagrafica clienti verso eService?", "wcDMSWincar", _
            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Return
            ' Controllo preventivamente se nell'archivio sono presenti Clienti senza il consenso alla privacy
            Dim ClientiSenzaPr As Integer = Driver.ClientiSenzaPrivacy()
            ' By default, clients without privacy consent are held back; the user is asked only
            ' when at least one such client exists.
            Dim NonLinviareSenzaPr As Boolean = True
            If ClientiSenzaPr > 0 Then
                ' Answering Yes clears the flag, so those clients are sent too.
                If MessageBox.Show("Attenzione nell'archivio sono presenti " _
                & ClientiSenzaPr.ToString() & " clienti che non hanno il consenso alla privacy, vuoi inviare anche questi?", "wcDMSWincar", _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then NonLinviareSenzaPr = False
            End If

            ' The export call runs on the UI thread, so the form is disabled and shows a wait
            ' cursor until it returns.
            Me.Cursor = Cursors.WaitCursor
            Me.Enabled = False

            Dim dati As String = Driver.AllineamentoClienti(NonLinviareSenzaPr)

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            f = New Form
            f.Width = Me.Width
            f.Height = Me.Height
            f.Left = Me.Left
            f.Top = Me.Top
            Dim lista As New ListBox
            ' Index 1 needs the returned text to have at least two parts; otherwise the exception
            ' is logged and shown below and no list is shown.
            clisRows = dati.Split({vbCrLf}, 2, StringSplitOptions.None)(1).Split({vbNewLine}, StringSplitOptions.RemoveEmptyEntries)
            lista.Items.AddRange(clisRows)
            lista.Dock = DockStyle.Fill
            f.Controls.Add(lista)
            ' TopMost is moved to the result window while it is shown modally, then given back to
            ' this dialog.
            Me.TopMost = False
            f.TopMost = True
            f.ShowDialog()
            f.Close()
            f.Dispose()
            Me.TopMost = True
        Catch ex As Exception
            Logga(ex.Message, Funzioni.LogType.Error)
            MessageBox.Show(ex.Message, "wcDMSWincar", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Returning from the Catch block still runs the Finally block below.
            Return
        Finally
            ' Re-enables the dialog and restores the cursor even when the export fails.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub btnInvCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInvCli.Click

        If MessageBox.Show("Procedere con la sincronizzazione dei clienti da wincar verso eService?", "wcDMSWincar", _
                  MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Return

        ' Like the CSV export, this send blocks the UI thread while the form is disabled.
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False

        FunzioniWS.ClientiInvia(0)

        Me.Enabled = True
        Me.Cursor = Cursors.Default
        MessageBox.Show("Procedura terminata")

    End Sub

    Private Sub chkProxy_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProxy.CheckedChanged
        ' The proxy on/off setting takes effect as soon as the box changes, even if the dialog is
        ' then left without confirming.
        ProxyAttivo = chkProxy.Checked
        If chkProxy.Checked Then
            ProxyUser.Enabled = True
            ProxyPwd.Enabled = True
            ProxyDomain.Enabled = True
            ProxyIp.Enabled = True
            ProxyPort.Enabled = True
        Else
            ProxyUser.Enabled = False
            ProxyPwd.Enabled = False
            ProxyDomain.Enabled = False
            ProxyIp.Enabled = False
            ProxyPort.Enabled = False

        End If

    End Sub
End Class
