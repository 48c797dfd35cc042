''' <summary>
''' Start-up and the checks, through the program as a user starts it (jobs 1, 8 and 9).
''' </summary>
Public Class StartupTests

    <Fact>
    Public Sub StartUpReadsTheInstallationThenChecksTheDossier()
        Dim inst As New Installation
        ' Only the number, customer 0, F___ESTR and the plate are set, so the log lists the other
        ' missing items. F_CODCLI 0 gives "Cliente non anagrafizzato sulla pratica".
        inst.Sql(inst.Archivi, "INSERT INTO CARVEI (F_NUMPRA, F_CODCLI, F___ESTR, F_TARGAV) VALUES (7, 0, -1, 'AB123CD')")
        Dim log = inst.Start("-checkpratica|7")
        ' The log joins its lines with CRLF, so the whole block is matched as one string.
        Assert.Contains("La pratica 7 contiene le seguenti mancanze/omissioni:" & vbCrLf & "Cliente non anagrafizzato sulla pratica" & vbCrLf & "Data inserimento" & vbCrLf & "Chilometri veicolo" & vbCrLf & "Telaio veicolo" & vbCrLf & "Descrizione veicolo (modello)" & vbCrLf & "Non è possibile inviare la commessa in stato Aperta" & vbCrLf & "Preventivo non presente" & vbCrLf & "Nessun inconveniente presente sul preventivo", log)
        ' The plate is set, so its line must not appear.
        Assert.DoesNotContain("Targa veicolo", log)
        Assert.EndsWith("[Info] -> Fine programma" & vbCrLf, log)
    End Sub

    <Fact>
    Public Sub CheckClienteListsWhatTheCustomerLacks()
        Dim inst As New Installation
        inst.Sql(inst.Tabelle, "INSERT INTO CLIENT (F_CODCLI, F_PRIVATO, F_COGNOM) VALUES (3, -1, 'Rossi')")
        Dim log = inst.Start("-checkcliente|3")
        ' The customer has a surname only and no phone, so Nome and Contatto telefonico are
        ' missing.
        Assert.Contains("Il cliente con codice 3 contiene le seguenti mancanze/omissioni:" & vbCrLf & "Nome" & vbCrLf & "Contatto telefonico" & vbCrLf, log)
    End Sub

    <Fact>
    Public Sub AMissingArchiveEndsTheRun()
        Dim inst As New Installation
        File.Delete(inst.Archivi)
        Dim log = inst.Start("-checkcliente|3")
        ' The run stops at the missing archive before the option is handled, so no CheckCliente
        ' entry reaches the log.
        Assert.Contains("wcArchivi.mdb non trovato", log)
        Assert.DoesNotContain("CheckCliente", log)
    End Sub

    <Fact>
    Public Sub AMissingLicenceEndsTheRun()
        Dim inst As New Installation(withLicence:=False)
        Dim log = inst.Start("-checkcliente|3")
        Assert.Contains("Non è stato possibile leggere la matricola e/o la partita iva. Impossibile continuare", log)
        Assert.DoesNotContain("CheckCliente", log)
    End Sub

    <Fact>
    Public Sub StartRotatesYesterdaysLogAndDropsOldOnes()
        Dim logFile = Path.Combine(Installation.Bin, "wcDMSWebcar.log")
        ' Rotated names use the current culture's short date with "/" turned into "-", so the test
        ' builds them the same way.
        Dim dated = Function(d As Date) Path.Combine(Installation.Bin, "wcDMSWebcar_" & d.ToShortDateString.Replace("/", "-") & ".log")
        Dim yesterday = Now.AddDays(-1), old = Now.AddDays(-20), recent = Now.AddDays(-3)
        File.WriteAllText(logFile, "yesterday")
        ' Dating the log to yesterday makes the next start rename it to yesterday's dated file.
        File.SetLastWriteTime(logFile, yesterday)
        File.WriteAllText(dated(old), "old")
        File.WriteAllText(dated(recent), "recent")
        Dim inst As New Installation
        inst.Start()
        Assert.Equal("yesterday", File.ReadAllText(dated(yesterday)))
        ' A second start on the same day keeps the day's log.
        File.AppendAllText(logFile, "earlier today" & vbCrLf)
        inst.Start()
        Assert.Contains("earlier today", File.ReadAllText(logFile))
        Assert.DoesNotContain("[Error]", File.ReadAllText(logFile))
        ' After the starts, the file dated 20 days back has been deleted and the one dated 3 days
        ' back is kept.
        Assert.False(File.Exists(dated(old)))
        Assert.True(File.Exists(dated(recent)))
        ' Bin is shared by all tests, so the dated files made here are removed.
        File.Delete(dated(yesterday))
        File.Delete(dated(recent))
    End Sub

    <Fact>
    Public Sub TheHostGetsTheCheckThroughInitDriver()
        Dim inst As New Installation
        inst.Sql(inst.Archivi, "INSERT INTO CARVEI (F_NUMPRA, F_CODCLI, F___ESTR, F_TARGAV, F_DESMOD) VALUES (7, 0, -1, 'AB123CD', 'Panda')")
        ' The inner lines keep CRLF, while the host's output ends with a bare LF. F_DESMOD is set
        ' here, so the model line is absent, unlike in the start-up test.
        Assert.Equal("La pratica 7 contiene le seguenti mancanze/omissioni:" & vbNewLine & "Cliente non anagrafizzato sulla pratica" & vbNewLine & "Data inserimento" & vbNewLine & "Chilometri veicolo" & vbNewLine & "Telaio veicolo" & vbNewLine & "Non è possibile inviare la commessa in stato Aperta" & vbNewLine & "Preventivo non presente" & vbNewLine & "Nessun inconveniente presente sul preventivo" & vbLf, inst.Host("CheckPratica", 7))
    End Sub

End Class
