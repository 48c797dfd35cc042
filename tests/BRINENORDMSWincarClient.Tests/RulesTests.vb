''' <summary>
''' The rules start-up and the checks rest on, called in the test process against an installation
''' folder: CheckPratica's and CheckCliente's per-state requirements, OpzioniLeggi's reading of
''' Parametri.ini, and VatValues' lookup and insert in CodiciIVA.
''' </summary>
Public Class RulesTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own installation folder.
    ''' </summary>
    Private ReadOnly inst As New Installation

    Public Sub New()
        ' Sets the program's path globals, which the Driver calls below read. The assembly-wide
        ' switch that turns off parallel tests keeps two tests from overwriting these globals at
        ' once.
        inst.UsePaths()
    End Sub

    Private Function Lines(ByVal result As String) As String()
        Return result.Split({vbNewLine}, StringSplitOptions.None)
    End Function

    <Fact>
    Public Sub ACompleteDossierPassesEveryStateButAperta()
        inst.CompleteDossier(7)
        Assert.Equal("", Driver.CheckPratica(7, enums.WinCarStatoPratica.Lavorazione))
        ' With no state given, the same complete dossier yields the header plus the single Aperta
        ' line.
        Assert.Equal({"La pratica 7 contiene le seguenti mancanze/omissioni:", "Non è possibile inviare la commessa in stato Aperta"}, Lines(Driver.CheckPratica(7)))
    End Sub

    <Fact>
    Public Sub LaterStatesNeedAcceptanceAndDeliveryDates()
        inst.CompleteDossier(7)
        ' Each cleared field adds one line, in the order the check runs: F___ESTR 0 gives "Pratica
        ' non FGA", then come the two date lines.
        inst.Sql(inst.Archivi, "UPDATE CARVEI SET F_ACCETT = NULL, F_DTPRCO = NULL, F___ESTR = 0 WHERE F_NUMPRA = 7")
        ' F_INCOID 0 unlinks the estimate row from inconvenience 1, which gives the last line.
        inst.Sql(inst.Archivi, "UPDATE RIGPRE SET F_INCOID = 0, F_TIPRIG = 'RC'")
        Assert.Equal({"La pratica 7 contiene le seguenti mancanze/omissioni:", "Pratica non FGA", "Data accettazione", "Data prevista consegna", "Sono presenti nel preventivo delle righe senza alcun inconveniente abbinato"}, Lines(Driver.CheckPratica(7, enums.WinCarStatoPratica.Accettazione)))
    End Sub

    <Fact>
    Public Sub CustomerProblemsFollowTheDossierBlock()
        inst.CompleteDossier(7)
        inst.Sql(inst.Tabelle, "UPDATE CLIENT SET F_PRIVACY = 0")
        ' F_PRIVACY 0 fails the privacy check, while CompleteDossier's -1 passes. Customer
        ' problems come under their own header, not the dossier's, and a missing dossier gives one
        ' line with no header.
        Assert.Equal({"Il cliente con codice 1 contiene le seguenti mancanze/omissioni:", "Privacy"}, Lines(Driver.CheckPratica(7, enums.WinCarStatoPratica.Finita)))
        Assert.Equal("Pratica 8 non trovata.", Driver.CheckPratica(8))
    End Sub

    <Fact>
    Public Sub CustomerRequirementsDependOnTheState()
        inst.Sql(inst.Tabelle, "INSERT INTO CLIENT (F_CODCLI, F_PRIVATO, F_COGNOM, F_CELLUL) VALUES (5, -1, 'Rossi', '333')")
        inst.Sql(inst.Tabelle, "INSERT INTO CLIENT (F_CODCLI, F_RAGSOC, F_PRIVACY) VALUES (6, 'ACME', 1)")
        Dim header = Function(n As Integer) "Il cliente con codice " & n & " contiene le seguenti mancanze/omissioni:"
        ' Private customer 5 has only a surname and a mobile, and its list grows with the state:
        ' Aperta asks only for Nome, Consegnata adds Privacy, and Accettazione also adds Indirizzo
        ' and CAP.
        Assert.Equal({header(5), "Nome", "Indirizzo", "CAP", "Privacy"}, Lines(Driver.CheckCliente(5, enums.WinCarStatoPratica.Accettazione)))
        Assert.Equal({header(5), "Nome"}, Lines(Driver.CheckCliente(5, enums.WinCarStatoPratica.Aperta)))
        Assert.Equal({header(5), "Nome", "Privacy"}, Lines(Driver.CheckCliente(5, enums.WinCarStatoPratica.Consegnata)))
        ' Company customer 6 has F_PRIVACY 1 and no phone. So only the phone line is missing in
        ' Aperta, and nothing is missing in Chiusa.
        Assert.Equal({header(6), "Contatto telefonico"}, Lines(Driver.CheckCliente(6, enums.WinCarStatoPratica.Aperta)))
        Assert.Equal("", Driver.CheckCliente(6, enums.WinCarStatoPratica.Chiusa))
        Assert.Equal("Cliente non presente in anagrafica", Driver.CheckCliente(9))
    End Sub

    <Fact>
    Public Sub OptionsAreReadFromParametriIni()
        ' The section name is lower case here and upper case below, and both are read. The value
        ' "Out" comes back as "Invio".
        File.WriteAllText(inst.ParametriIni, "[wcdmswebcar]" & vbCrLf & "DMSService=http://localhost:9/ws" & vbCrLf & "tentativisincronia=3" & vbCrLf & "ProxyAttivo=true" & vbCrLf & "CheckPraticaEservice=s" & vbCrLf & "OperazioneSincronia=Out" & vbCrLf & "ProxyPort=8080" & vbCrLf)
        Assert.True(Driver.OpzioniLeggi())
        Assert.Equal("http://localhost:9/ws", DMSServices)
        Assert.Equal(3D, TentativiSincronia)
        Assert.True(ProxyAttivo)
        ' Lower-case "s" reads as False, while "S" below reads as True.
        Assert.False(CheckPraticaEservice)
        Assert.Equal("Invio", OperazioneSincronia)
        Assert.Equal(8080, ProxyPort)
        ' The user id is SERVIZ's F_MATRICOLA 1234 padded with zeros to ten digits. The password
        ' is F_PARIVA.
        Assert.Equal("0000001234", wsUserid)
        Assert.Equal("01234567890", wsPassword)

        File.WriteAllText(inst.ParametriIni, "[WCDMSWEBCAR]" & vbCrLf & "CheckPraticaEservice=S" & vbCrLf)
        Assert.True(Driver.OpzioniLeggi())
        ' With no DMSService key, the address falls back to the application settings default.
        Assert.Equal(Global.BRINENOR.DMS.WincarClient.My.MySettings.Default.wcDMSWebcar_DMSServices, DMSServices)
        Assert.True(CheckPraticaEservice)

        inst.Sql(inst.Archivi, "DELETE FROM SERVIZ")
        ' Without the SERVIZ row, OpzioniLeggi returns False.
        Assert.False(Driver.OpzioniLeggi())
    End Sub

    <Fact>
    Public Sub VatCodesAreLookedUpOrAdded()
        inst.Sql(inst.Tabelle, "INSERT INTO CodiciIVA (F_IVA_CODIVA, F_IVA_CODICE, F_IVA_PERCEN) VALUES (1, 22, 22), (2, 4, 4)")
        File.AppendAllText(inst.ParametriIni, "[PARAMETRI]" & vbCrLf & "CodiceIVARicambi=22" & vbCrLf & "CodiceIVAManodopera=4" & vbCrLf)
        ' Each value pairs a code with its percentage. The various-items rate has no key, so it
        ' comes back as (0, 0).
        Dim defaults = VatValues.GetDefaultValues()
        Assert.Equal(New KeyValuePair(Of Integer, Double)(22, 22), defaults.PartsVat)
        Assert.Equal(New KeyValuePair(Of Integer, Double)(4, 4), defaults.LabourVat)
        Assert.Equal(New KeyValuePair(Of Integer, Double)(0, 0), defaults.VariousVat)

        Assert.Equal(New KeyValuePair(Of Integer, Double)(4, 4), VatValues.GetConcreteVatValue(4))
        ' Percentage 10 has no row, so one is added with the next F_IVA_CODIVA (3, after 1 and 2)
        ' and the description "IVA 10 %".
        Assert.Equal(New KeyValuePair(Of Integer, Double)(10, 10), VatValues.GetConcreteVatValue(10))
        Assert.Equal("IVA 10 %", inst.Row(inst.Tabelle, "SELECT F_IVA_DESCRI FROM CodiciIVA WHERE F_IVA_CODIVA = 3")(0))
        Assert.Equal(New KeyValuePair(Of Integer, Double)(0, 0), VatValues.GetConcreteVatValue(0))
    End Sub

End Class
