''' <summary>
''' Sending and receiving through the DMS stand-in, with the program started as a user starts it
''' (jobs 3, 5, 6 and 7).
''' </summary>
Public Class SyncTests
    Implements IDisposable

    ''' <summary>
    ''' Fields initialise in order, so dms exists before inst passes its Url to the installation
    ''' script.
    ''' </summary>
    Private ReadOnly dms As New Dms
    Private ReadOnly inst As New Installation(dms.Url)

    ''' <summary>
    ''' xUnit calls Dispose after each test, which ends that test's dms.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        dms.Dispose()
    End Sub

    Public Shared Function Customer(ByVal id As Integer, ByVal eServiceId As Long) As CustomerWCDTO
        ' The fiscal code embeds eServiceId, so customers with different ids get different fiscal
        ' codes.
        Return New CustomerWCDTO With {.Id = id, .EServiceId = eServiceId, .IsIndividual = True, .LastName = "Rossi", .FirstName = "Anna", .FiscalCode = "RSSNNA" & eServiceId, .PhoneNumber = "030", .Privacy = 1}
    End Function

    Public Shared Function Dossier(ByVal id As Integer, ByVal eServiceId As Long, ByVal status As WorkOrderStatus) As DossierWCDTO
        ' Every dossier's customer has eServiceId 51. InWritesWhatWaitsAndAcknowledgesIt uses this
        ' to find the customer the dossier was linked to.
        Return New DossierWCDTO With {.Id = id, .EServiceId = eServiceId, .WorkOrderStatus = status, .NumeroCommessaSRV = "77", .Cliente = Customer(id, 51), .IdTipoPratica = 1,
            .Vehicle = New DossierVehicleWCDTO With {.Plate = "EF456GH", .MakeCode = 1002, .Km = 5000, .ModelDes = "Punto"},
            .Estimate = New DamageEstimateWCDTO With {.LabourVatPerc = 22, .GarbageDisposalAmount = 12, .GarbageDisposalPerc = 2,
                .Inconveniences = {New InconvenienceWCDTO With {.Id = 901, .Description = "Porta", .Chargeable = "C", .InconvenienceType = "C"}},
                .Detail = {New DamageEstimateDetailWCDTO With {.IdLamentato = 901, .PartNumber = "7354321", .Description = "Porta ant.", .Price = 300, .Quantity = 1, .Side = Side.Sx, .DamageLA = DamageLevel.DamageHighLow, .Chargeable = "G"},
                           New DamageEstimateDetailWCDTO With {.IdLamentato = 999, .PartNumber = "9999999", .Description = "Vernice", .Price = 50, .Quantity = 2}}}}
    End Function

    <Fact>
    Public Sub SendCusAlignsCustomersWithPrivacyInOneCall()
        ' The privacy values are -1, 0 and 1: customers 1 and 3 are aligned, and customer 2 is
        ' left out.
        inst.Sql(inst.Tabelle, "INSERT INTO CLIENT (F_CODCLI, F_RAGSOC, F_CODFIS, F_PRIVACY) VALUES (1, 'ACME', 'A1', -1), (2, 'BETA', 'B2', 0), (3, 'GAMMA', 'C3', 1)")
        Dim log = inst.Start("-sendcus", "-checkcliente|2")
        Assert.Contains("Sono stati trasferiti 2 clienti", log)
        Assert.Contains("Il cliente con codice 2 contiene", log)
        ' Customers 1 and 3 get F___ESID -1 and -2, in that order, and only customer 2 keeps
        ' F___ESUP empty.
        Assert.Equal(-1L, inst.Row(inst.Tabelle, "SELECT F___ESID FROM CLIENT WHERE F_CODCLI = 1")(0))
        Assert.Equal(-2L, inst.Row(inst.Tabelle, "SELECT F___ESID FROM CLIENT WHERE F_CODCLI = 3")(0))
        Assert.Equal(1L, inst.Row(inst.Tabelle, "SELECT COUNT(*) FROM CLIENT WHERE F___ESUP IS NULL")(0))
        ' GAMMA is stored under id 2 on the service side, although its F_CODCLI is 3.
        Assert.Equal("GAMMA", dms.Stored(Of CustomerWCDTO)("customers", 2).LastName)
    End Sub

    <Fact>
    Public Sub AnUnknownWorkshopIsRefused()
        ' The licence file pairs matricola 1234 with a partita IVA other than the installation's,
        ' so the workshop is not recognised.
        File.WriteAllText(Path.Combine(dms.Data, "licences.txt"), "1234 99999999999 DMSUSER")
        inst.Sql(inst.Tabelle, "INSERT INTO CLIENT (F_CODCLI, F_RAGSOC, F_CODFIS, F_PRIVACY) VALUES (1, 'ACME', 'A1', -1)")
        Dim log = inst.Start("-sendcus")
        Assert.Contains("Officina non riconosciuta" & vbCrLf & "Nessun cliente inviato.", log)
        ' The refused customer keeps F___ESID 0.
        Assert.Equal(0L, inst.Row(inst.Tabelle, "SELECT F___ESID FROM CLIENT")(0))
    End Sub

    <Fact>
    Public Sub OutSendsTheCheckedDossierWithAllItsParts()
        inst.CompleteDossier(8)
        ' Dossier 6 lacks the data the check needs, and dossier 9 already has F___ESTN 2.
        inst.Sql(inst.Archivi, "INSERT INTO CARVEI (F_NUMPRA, F_CODCLI, F___ESTR) VALUES (6, 1, -1), (9, 1, -1)")
        inst.Sql(inst.Archivi, "UPDATE CARVEI SET F___ESTN = 2 WHERE F_NUMPRA = 9")
        ' Dossier 8 has two invoices: number 5 and number 4, the earlier one.
        inst.Sql(inst.Archivi, "INSERT INTO TesFat (F_NUMPRA, F_NUMFAT, F_DATFAT, F_IMP1, F_IMP2, F_TOTFAT) VALUES (8, 5, '2026-12-10 00:00:00', 100, 50, 183), (8, 4, '2026-12-09 00:00:00', 1, 1, 2)")
        File.AppendAllText(inst.ParametriIni, "TentativiSincronia=2" & vbCrLf)
        inst.Start("-out")

        Dim sent = inst.Row(inst.Archivi, "SELECT * FROM CARVEI WHERE F_NUMPRA = 8")
        Assert.Equal(1L, sent("F___ESID"))
        ' The commessa number is the current year times 10000 plus 1, that is, the year followed
        ' by 0001.
        Assert.Equal(Now.Year * 10000L + 1, sent("F___ESNC"))
        Assert.Equal(1L, sent("F___ESWC"))
        Assert.IsType(Of Date)(sent("F___ESUP"))
        Assert.Contains("-> Pratica trasferita correttamente", sent("F___ESUL"))
        ' After the run, the DMS user code is written back into Parametri.ini.
        Assert.Contains("CodiceUtenteDMS=DMSUSER", File.ReadAllText(inst.ParametriIni))

        Dim dos = dms.Stored(Of DossierWCDTO)("dossiers", 1)
        Assert.Equal("DMSUSER", dos.AccCode)
        Assert.Equal(WorkOrderStatus.Inlavorazione, dos.WorkOrderStatus)
        Assert.Equal("ACME SRL", dos.Cliente.LastName)
        Assert.Equal("AB123CD", dos.Vehicle.Plate)
        Assert.Equal("83", dos.Vehicle.BrandFiat)
        ' The dossier carries invoice 4, not invoice 5: its F_IMP1 and F_IMP2 of 1 each give the
        ' taxable amount of 2.
        Assert.Equal(4, dos.NumeroFatturaWincar)
        Assert.Equal(2D, dos.ImponibileFatturaWincar)
        Assert.Equal("Paraurti", dos.Estimate.Inconveniences.Single.Description)
        ' The rate code takes TESPRE's F_COSTOR 35.5, written with two decimals and padded to
        ' 035.50.
        Assert.Equal("MDOCAR035.50", dos.Estimate.Inconveniences.Single.RateCode)
        Dim row = dos.Estimate.Detail.Single
        ' RIGPRE's F_DANNLA 'M' and F_DESSIN 'D' come out as DamageMediumMed and Side.Dx.
        Assert.Equal(DamageLevel.DamageMediumMed, row.DamageLA)
        Assert.Equal(Side.Dx, row.Side)
        ' The row's F_CODGUI holds the same GUID the service received for it.
        Assert.Equal(New Guid(CStr(inst.Row(inst.Archivi, "SELECT F_CODGUI FROM RIGPRE WHERE ID_CODPRE = 8")(0))), row.DamageEstimateDetailGuid)
        Assert.Equal(1L, inst.Row(inst.Tabelle, "SELECT F___ESID FROM CLIENT WHERE F_CODCLI = 1")(0))

        Dim failed = inst.Row(inst.Archivi, "SELECT * FROM CARVEI WHERE F_NUMPRA = 6")
        Assert.Contains("Data inserimento", failed("F___ESUL"))
        ' The failed send is counted in F___ESTN.
        Assert.Equal(1L, failed("F___ESTN"))
        ' Dossier 9 has already reached TentativiSincronia=2, so it is not tried and its F___ESUL
        ' stays null.
        Assert.Equal(DBNull.Value, inst.Row(inst.Archivi, "SELECT F___ESUL FROM CARVEI WHERE F_NUMPRA = 9")(0))
    End Sub

    <Fact>
    Public Sub InWritesWhatWaitsAndAcknowledgesIt()
        dms.Wait("customers", "a", Customer(500, 50))
        dms.Wait("customers", "b", Customer(501, 0))
        dms.Wait("dossiers", "c", Dossier(600, 60, WorkOrderStatus.DaCollaudare))
        ' With this Descrizioni row in Bandat/wcBDF2.dat, the first detail row's part number is
        ' stored with the #WY# prefix and type WY.
        inst.Sql(Path.Combine(inst.Folder, "Bandat/wcBDF2.dat"), "INSERT INTO Descrizioni VALUES ('73', '54', '3', '21', '#')")
        Dim log = inst.Start("-in")

        ' Only customer b, whose eServiceId is 0, is left waiting. Customer a and the dossier are
        ' written and acknowledged.
        Assert.Equal({"b"}, dms.Waiting("customers"))
        Assert.Empty(dms.Waiting("dossiers"))
        Assert.Equal("Rossi", inst.Row(inst.Tabelle, "SELECT F_COGNOM FROM CLIENT WHERE F___ESID = 50")(0))
        Dim pra = inst.Row(inst.Archivi, "SELECT * FROM CARVEI WHERE F___ESID = 60")
        ' F___ESWC takes the dossier's Id 600, and F___ESNC takes its NumeroCommessaSRV "77".
        Assert.Equal(600L, pra("F___ESWC"))
        Assert.Equal(77L, pra("F___ESNC"))
        Assert.Equal(CLng(enums.WinCarStatoPratica.DaCollaudare), pra("F_CHIUS2"))
        Assert.Equal("M", pra("F_TPREVE"))
        Assert.Equal("EF456GH", pra("F_TARGAV"))
        Assert.Equal(inst.Row(inst.Tabelle, "SELECT F_CODCLI FROM CLIENT WHERE F___ESID = 51")(0), pra("F_CODCLI"))
        Dim n = pra("F_NUMPRA")
        Assert.NotNull(inst.Row(inst.Archivi, "SELECT * FROM PRATICA2 WHERE F_NUMPRA = " & n))
        ' The labour VAT percentage 22 becomes F_IVARIC, and CodiciIVA has a row with code 22 for
        ' 22 %.
        Assert.Equal(22.0, inst.Row(inst.Archivi, "SELECT F_IVARIC FROM TESPRE WHERE ID_CODPRE = " & n)(0))
        Assert.Equal(22L, inst.Row(inst.Tabelle, "SELECT F_IVA_CODICE FROM CodiciIVA WHERE F_IVA_PERCEN = 22")(0))
        ' The service's inconvenience id 901 is kept in F_INC__IDDMS beside the local id 1.
        Assert.Equal(901L, inst.Row(inst.Archivi, "SELECT F_INC__IDDMS FROM INCONVENIENTI WHERE F_INC_NUMPRA = " & n & " AND F_INC_INCOID = 1")(0))
        Dim rows = Enumerable.Range(1, 3).Select(Function(o) inst.Row(inst.Archivi, "SELECT * FROM RIGPRE WHERE ID_CODPRE = " & n & " AND F_ORDINE = " & o)).ToList
        Assert.Equal({"#WY#7354321", "WY", "1", "G", "S", "GA"}, {rows(0)("F_CITFON"), rows(0)("F_TIPRIG"), rows(0)("F_INCOID").ToString, rows(0)("F_DANNLA"), rows(0)("F_DESSIN"), rows(0)("F___TIPO")})
        ' The detail row linked to 999 gets F_INCOID 0 and type RC, with no prefix on its part
        ' number.
        Assert.Equal({"9999999", "", "0", "RC"}, {rows(1)("F_CITFON"), rows(1)("F_TIPRIG"), rows(1)("F_INCOID").ToString, rows(1)("F___TIPO")})
        ' The garbage-disposal amount of 12 at 2 % becomes a third estimate row.
        Assert.Equal("Smalt.Rifiuti (2%) su Imponibile Totale", rows(2)("F_DESART"))
        Assert.Equal(12D, rows(2)("F_PREZZO"))
        Assert.Contains("Pratica ricevuta correttamente", pra("F___ESDL"))
    End Sub

    <Fact>
    Public Sub AllInOutReceivesThenSends()
        inst.CompleteDossier(8)
        dms.Wait("customers", "a", Customer(500, 50))
        Dim log = inst.Start("-allinout")
        ' The log must show the receive before the send; the received customer is logged as
        ' Cliente 2.
        Assert.True(log.IndexOf("Cliente 2 ricevuto correttamente") < log.IndexOf("Pratica 8 trasferita correttamente"))
        Assert.Empty(dms.Waiting("customers"))
        Assert.NotNull(dms.Stored(Of DossierWCDTO)("dossiers", 1))
    End Sub

End Class
