''' <summary>
''' The single-item jobs a host runs through Init_driver (jobs 4, 6 and 10), in the test process
''' against the DMS stand-in, and the branches sending and receiving rest on.
''' </summary>
Public Class HostSyncTests
    Implements IDisposable

    Private ReadOnly dms As New Dms
    Private ReadOnly inst As New Installation(dms.Url)
    Private ReadOnly host As New Init_driver

    Public Sub New()
        host.Initialize(inst.Folder, inst.Folder & "/Imposta.dat")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        dms.Dispose()
    End Sub

    <Fact>
    Public Sub DeletingMarksTheDossierAndDeletesWhatWasSent()
        inst.CompleteDossier(8)
        inst.Sql(inst.Archivi, "INSERT INTO CARVEI (F_NUMPRA, F_CODCLI) VALUES (9, 1)")
        host.InviaPratica(8)
        Assert.NotNull(dms.Stored(Of DossierWCDTO)("dossiers", 1))
        Assert.True(host.EliminaPratica(8))
        Assert.Null(dms.Stored(Of DossierWCDTO)("dossiers", 1))
        Assert.Contains("-> PRATICA ELIMINATA SU ESERVICE", inst.Row(inst.Archivi, "SELECT F___ESUL FROM CARVEI WHERE F_NUMPRA = 8")(0))
        Assert.True(host.EliminaPratica(9))
        Assert.EndsWith("-> PRATICA ELIMINATA" & vbCrLf, inst.Row(inst.Archivi, "SELECT F___ESUL FROM CARVEI WHERE F_NUMPRA = 9")(0))
    End Sub

    <Fact>
    Public Sub OneCustomerIsSentOnlyWhenItPassesTheCheck()
        ' Customer 5 differs from customer 4 only by an empty mobile number, and the test expects
        ' only 4 to pass the check. It becomes DMS customer 1, with F_PRIVACY -1 arriving as
        ' Privacy 1, while 5 leaves no stored customer and no F___ESUP.
        inst.Sql(inst.Tabelle, "INSERT INTO CLIENT (F_CODCLI, F_PRIVATO, F_COGNOM, F___NOME, F_CELLUL, F_PRIVACY) VALUES (4, -1, 'Verdi', 'Ugo', '333', -1), (5, -1, 'Neri', 'Eva', '', -1)")
        host.InviaCliente(5)
        Assert.Null(dms.Stored(Of CustomerWCDTO)("customers", 1))
        host.InviaCliente(4)
        Dim sent = dms.Stored(Of CustomerWCDTO)("customers", 1)
        Assert.Equal({"Verdi", "Ugo", "1"}, {sent.LastName, sent.FirstName, sent.Privacy.ToString})
        Assert.Equal(1L, inst.Row(inst.Tabelle, "SELECT F___ESID FROM CLIENT WHERE F_CODCLI = 4")(0))
        Assert.Equal(DBNull.Value, inst.Row(inst.Tabelle, "SELECT F___ESUP FROM CLIENT WHERE F_CODCLI = 5")(0))
    End Sub

    <Fact>
    Public Sub ReceivingByIdTakesOnlyThatOne()
        ' Receiving by 52 and 61 must take only b and d. The other two files stay waiting, and no
        ' customer with id 50 is written.
        dms.Wait("customers", "a", SyncTests.Customer(500, 50))
        dms.Wait("customers", "b", SyncTests.Customer(501, 52))
        dms.Wait("dossiers", "c", SyncTests.Dossier(600, 60, WorkOrderStatus.Prenotato))
        dms.Wait("dossiers", "d", SyncTests.Dossier(601, 61, WorkOrderStatus.Prenotato))
        host.RiceviCliente(52)
        host.RiceviPratica(61)
        Assert.Equal({"a"}, dms.Waiting("customers"))
        Assert.Equal({"c"}, dms.Waiting("dossiers"))
        Assert.Equal(0L, inst.Row(inst.Tabelle, "SELECT COUNT(*) FROM CLIENT WHERE F___ESID = 50")(0))
        Assert.Equal(0L, inst.Row(inst.Archivi, "SELECT F_CHIUS2 FROM CARVEI WHERE F___ESID = 61")(0))
    End Sub

    <Fact>
    Public Sub StatesMapBothWays()
        inst.CompleteDossier(8)
        ' Some local states share one DMS state: Accettazione and Autorizzata both go out as
        ' Accettato. Each pass resends dossier 8, which keeps DMS id 1, so the stored file shows
        ' the latest state.
        Dim sent As New Dictionary(Of enums.WinCarStatoPratica, WorkOrderStatus) From {
            {enums.WinCarStatoPratica.Preventivo, WorkOrderStatus.Preventivo}, {enums.WinCarStatoPratica.Accettazione, WorkOrderStatus.Accettato},
            {enums.WinCarStatoPratica.Chiusa, WorkOrderStatus.Consegnato}, {enums.WinCarStatoPratica.Fatturata, WorkOrderStatus.InConsegna},
            {enums.WinCarStatoPratica.DaCollaudare, WorkOrderStatus.DaCollaudare}, {enums.WinCarStatoPratica.Autorizzata, WorkOrderStatus.Accettato}}
        For Each pair In sent
            inst.Sql(inst.Archivi, "UPDATE CARVEI SET F_CHIUS2 = " & CInt(pair.Key) & " WHERE F_NUMPRA = 8")
            host.InviaPratica(8)
            Assert.Equal(pair.Value, dms.Stored(Of DossierWCDTO)("dossiers", 1).WorkOrderStatus)
        Next
        ' Each pass waits a new file under the same name x for DMS id 60. Receiving it must set
        ' the state of the row holding that id to the mapped local value.
        Dim received As New Dictionary(Of WorkOrderStatus, enums.WinCarStatoPratica) From {
            {WorkOrderStatus.Prenotato, enums.WinCarStatoPratica.Aperta}, {WorkOrderStatus.Consegnato, enums.WinCarStatoPratica.Consegnata},
            {WorkOrderStatus.InConsegna, enums.WinCarStatoPratica.InConsegna}, {WorkOrderStatus.Inlavorazione, enums.WinCarStatoPratica.Lavorazione},
            {WorkOrderStatus.Accettato, enums.WinCarStatoPratica.Accettazione}, {WorkOrderStatus.Preventivo, enums.WinCarStatoPratica.Preventivo}}
        For Each pair In received
            dms.Wait("dossiers", "x", SyncTests.Dossier(600, 60, pair.Key))
            host.RiceviPratica(60)
            Assert.Equal(CLng(pair.Value), inst.Row(inst.Archivi, "SELECT F_CHIUS2 FROM CARVEI WHERE F___ESID = 60")(0))
        Next
    End Sub

    <Fact>
    Public Sub AReceivedDossierIsNotWrittenOverALocalNonFgaOne()
        ' The local row 3 already holds DMS id 60 with F___ESTR 0. Receiving 60 must leave its
        ' plate untouched, log the interruption in F___ESDL and keep file c waiting.
        inst.Sql(inst.Archivi, "INSERT INTO CARVEI (F_NUMPRA, F___ESID, F___ESTR, F_TARGAV) VALUES (3, 60, 0, 'OLD')")
        dms.Wait("dossiers", "c", SyncTests.Dossier(600, 60, WorkOrderStatus.Prenotato))
        host.RiceviPratica(60)
        Dim pra = inst.Row(inst.Archivi, "SELECT * FROM CARVEI WHERE F_NUMPRA = 3")
        Assert.Equal("OLD", pra("F_TARGAV"))
        Assert.Contains("Pratica non FGA; trasferimento interrotto", pra("F___ESDL"))
        Assert.Equal({"c"}, dms.Waiting("dossiers"))
    End Sub

End Class
