' Synchronizes customers and dossiers between the local tables and a remote web service, in both
' directions. Outbound, rows whose F___ESUP is NULL, or rows named by id, are mapped into DTOs and
' sent. On success the remote id goes back into F___ESID and the current time into F___ESUP, which
' takes the row out of the next default selection. Inbound, downloaded DTOs are matched on
' F___ESID, inserted or updated locally, and then acknowledged to the service. Dossiers depend on
' customers: PraticaInvia uploads the dossier's customer first when needed, and PraticaRicevi runs
' ClienteRicevi before it links the dossier to a local client. Every service call goes through a
' client built by GetProxy, and outcomes are logged with Logga and, for dossiers, with
' ScriviLogESUL or ScriviLogESDL using 2 for success and -1 for failure.
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports BRINENOR.DMS.WincarClient.DMS

''' <summary>
''' The module keeps no state of its own; every procedure reads module-level settings and reaches
''' the service only through a client returned by GetProxy.
''' </summary>
Public Module FunzioniWS

    ''' <summary>
    ''' Builds a new, fully configured service client on each call; callers create one per operation
    ''' and never share it between procedures. The user id and password travel in the service's
    ''' authentication header object, while the NetworkCredential built below is used only to
    ''' authenticate against an outbound HTTP proxy.
    ''' </summary>
    Public Function GetProxy(userid As String, password As String) As BRINENOR.DMS.WincarClient.DMS.Service1

        ' This assignment is process-wide: it replaces the certificate check for every HTTPS
        ' connection made through ServicePointManager in the application, not just this client,
        ' and it is repeated each time a client is built.
        ServicePointManager.ServerCertificateValidationCallback = AddressOf CertificateValidationCallback

        Dim authHeader As New AuthHeader

        Dim eServiceProxy As New BRINENOR.DMS.WincarClient.DMS.Service1

        ' DMSServices is the configured endpoint; the check further down replaces an empty value
        ' with the application setting, so the URL stays empty only when both are empty.
        eServiceProxy.Url = DMSServices
        authHeader.Username = userid
        authHeader.Password = password

        eServiceProxy.AuthHeaderValue = authHeader

        Dim nwCred As NetworkCredential
        Dim prxy As WebProxy
        Dim prxyIp As String

        If eServiceProxy.Url = "" Then
            eServiceProxy.Url = My.Settings.wcDMSWebcar_DMSServices
        End If

        ' A proxy is set only when ProxyIp has a value; otherwise the client keeps its default
        ' proxy behaviour and no proxy credentials are created.
        If Not String.IsNullOrEmpty(ProxyIp) Then
            ' Proxy settings
            If Not String.IsNullOrEmpty(ProxyDomain) Then
                ' With a domain the three-argument NetworkCredential is used so the proxy can
                ' authenticate a domain account; without one only user name and password are
                ' passed.
                nwCred = New NetworkCredential(ProxyUser, ProxyPwd, ProxyDomain)
            Else
                nwCred = New NetworkCredential(ProxyUser, ProxyPwd)
            End If

            ' The address is assembled as host:port, so a ProxyIp of proxyhost with a ProxyPort of
            ' 8080 gives proxyhost:8080.
            prxyIp = ProxyIp
            If Not String.IsNullOrEmpty(ProxyPort.ToString) Then
                prxyIp += ":" & ProxyPort.ToString
            End If
            ' WebProxy treats an address string without a scheme as an HTTP URI, so host:port is
            ' accepted as it stands.
            prxy = New WebProxy(prxyIp)
            prxy.Credentials = nwCred
            eServiceProxy.Proxy = prxy
        End If

        Return eServiceProxy

    End Function

    ''' <summary>
    ''' Certificate check used for all HTTPS traffic of the process: it returns True only when the
    ''' handshake reported SslPolicyErrors.None, so a name mismatch, a chain problem or a missing
    ''' certificate makes the request fail with a WebException.
    ''' </summary>
    Private Function CertificateValidationCallback(sender As Object, certificate As X509Certificate, chain As X509Chain, sslPolicyError As SslPolicyErrors) As Boolean
        Return sslPolicyError = SslPolicyErrors.None
    End Function

    ''' <summary>
    ''' Bulk alignment: sends in one call every local customer that has no remote id yet, then
    ''' applies the returned pairing of local and remote codes. The result is a readable message for
    ''' the caller, and errors of the send call are put into that message instead of being thrown.
    ''' Exceptions raised outside that call, such as in GetProxy or while reading the table, are not
    ''' caught here.
    ''' </summary>
    Public Function AllineamentoClienti(Optional OnlyPrivacy As Boolean = True) As String
        Dim eService As BRINENOR.DMS.WincarClient.DMS.Service1 = GetProxy(wsUserid, wsPassword)

        Dim messaggio As String = ""
        Dim uploaded As Integer = 0

        ' Candidates are clients never paired with the service, with F___ESID 0 or NULL, that have
        ' both a company name and a fiscal code. Rows paired through AbbinaCodiciClientiWebcar
        ' receive a negative F___ESID and so drop out of this selection on later runs.
        Dim query As String = "SELECT * FROM CLIENT WHERE (F___ESID = 0 OR F___ESID IS NULL) AND F_RAGSOC IS NOT NULL AND F_CODFIS IS NOT NULL "

        ' ABS makes the privacy filter accept both 1 and -1, so either sign of the stored flag
        ' counts as given.
        If OnlyPrivacy Then
            query = query & " AND ABS(F_PRIVACY) = 1"
        End If

        Dim dt As DataTable = Funzioni.ApriDataTable(query, NFILE_Tabelle)
        ' A DataTable must have a TableName before it can be XML-serialized for a web-service
        ' call, otherwise sending it throws.
        dt.TableName = "Clienti"

        ' With nothing to send the service is never contacted.
        If dt.Rows.Count = 0 Then
            messaggio = messaggio & "Nessun cliente da trasferire." & vbCrLf
            Return messaggio
        End If

        ' Pre-initialised so result is not Nothing before the call; because the Catch returns, the
        ' checks below only ever see a real response.
        Dim result As New BRINENOR.DMS.WincarClient.DMS.DMSLoadNewCustomersResult
        Try
            ' The whole table travels in one request; any transport or server fault is turned into
            ' the returned message rather than rethrown.
            result = eService.SendCustomersList(dt, matricolaWincar)
        Catch ex As Exception
            messaggio = messaggio & "Si sono verificati degli errori nella fase di invio clienti ad eService: " & ex.Message
            Return messaggio
        End Try

        ' Pairing happens only when the service returns at least one code; a missing or empty list
        ' returns the service message and skips the warning log below.
        If Not result.WebcarCustomerCodeList Is Nothing AndAlso result.WebcarCustomerCodeList.Length > 0 Then
            ' uploaded counts pairs that were applied without an exception, not rows sent: with 10
            ' rows sent and 8 usable codes returned the message reports 8.
            uploaded = AbbinaCodiciClientiWebcar(result.WebcarCustomerCodeList)
            If uploaded > 0 Then
                messaggio = messaggio & "Sono stati trasferiti " & uploaded & " clienti" & vbCrLf
            End If

        Else
            Return result.Message & vbCrLf & "Nessun cliente inviato."
        End If

        ' The service message is also logged as a warning after a successful pairing, so its text
        ' is kept in the log as well as being lost from the returned string.
        If result.Message.Length > 0 Then
            Logga(result.Message, LogType.Warn)
        End If

        Return messaggio

    End Function

    ''' <summary>
    ''' Counts clients not yet paired with the service whose privacy flag is neither 1 nor -1; the
    ''' table is filled only to read Rows.Count. In SQL a NULL F_PRIVACY makes ABS(F_PRIVACY)
    ''' &lt;&gt; 1 unknown, so such rows are not counted.
    ''' </summary>
    Public Function ClientiSenzaPrivacy() As Integer
        Dim ris As Integer = 0
        Dim query As String = "SELECT * FROM CLIENT WHERE (F___ESID = 0 OR F___ESID IS NULL) AND ABS(F_PRIVACY) <> 1"
        Dim dt As DataTable = Funzioni.ApriDataTable(query, NFILE_Tabelle)
        dt.TableName = "ClientiSenzaPrivacy"
        ris = dt.Rows.Count
        Return ris
    End Function

    ''' <summary>
    ''' Applies the pairs returned by SendCustomersList, each expected as localCode|remoteCode. For
    ''' 15|42 the UPDATE stamps F___ESUP and sets F___ESID to -42 on client 15. The negated remote
    ''' code keeps the row out of AllineamentoClienti's F___ESID = 0 selection and out of
    ''' ClienteRicevi's F___ESID &gt; 0 lookup. The result is the number of items handled without an
    ''' exception; items that fail are skipped silently.
    ''' </summary>
    Private Function AbbinaCodiciClientiWebcar(listaAbbinamenti As String()) As Integer
        Dim valore As Integer = 0


        For i As Integer = 0 To listaAbbinamenti.Length - 1
            Try
                Dim item As String = listaAbbinamenti(i)

                ' An item without a separator makes items(1) throw, and non-numeric text makes
                ' CInt throw; both end in the empty Catch and are simply not counted.
                Dim items() As String = item.Split("|"c)

                Dim f_codcli As Integer = CInt(items(0))
                Dim f_iaudsysc As Integer = CInt(items(1))
                'Aggiornamento codice cliente su WebCar
                Dim sSQL As String = "UPDATE CLIENT SET F___ESUP = " & cp_ToStr("D", Now, 0) & ", F___ESID = " & f_iaudsysc * -1 & " WHERE F_CODCLI = " & f_codcli
                EseguiSQL(sSQL, NFILE_Tabelle)
                valore = valore + 1
            Catch ex As Exception

            End Try

        Next
        Return valore

    End Function

    ''' <summary>
    ''' Sends customers one at a time. With id 0 it takes every client whose F___ESUP is NULL, that
    ''' is never stamped as uploaded; with a non-zero id it takes that client whatever its stamp.
    ''' CheckCliente vets each row first: a non-empty message blocks the row and is logged as a
    ''' warning, an empty one lets ClienteInvia send it. An exception not handled further down ends
    ''' the loop and is logged as an error.
    ''' </summary>
    Public Sub ClientiInvia(Optional ByVal id As Long = 0)
        Dim sql As String = ""
        If id = 0 Then
            sql = "SELECT * FROM Client WHERE F___ESUP IS NULL"
        Else
            sql = "SELECT * FROM Client WHERE F_CODCLI = " & CStr(id)
        End If

        Try

            Dim dt As DataTable = Funzioni.ApriDataTable(sql, NFILE_Tabelle)

            If dt.Rows.Count = 0 Then
                Logga("Nessun cliente da inviare", LogType.Info)
                Exit Sub
            End If

            Dim messaggioResult As String

            For Each r As DataRow In dt.Rows

                ' Each customer is checked as if it belonged to an open dossier, passing
                ' WinCarStatoPratica.Aperta as the state.
                messaggioResult = CheckCliente(MyValLong(GetFieldNull(CStr(r("F_CODCLI")), 0)), enums.WinCarStatoPratica.Aperta)

                If messaggioResult <> "" Then
                    Logga(messaggioResult, LogType.Warn)
                Else
                    ' ClienteInvia builds its own client through GetProxy, so each customer is
                    ' sent with a separately configured client.
                    ClienteInvia(r)
                End If

            Next

        Catch ex As Exception
            Logga(ex.Message, LogType.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Uploads one customer row with UpdateCustomer. Mapping and sending sit in separate Try
    ''' blocks, so a bad field value is logged before any network call is made. Only a positive
    ''' eServiceId counts as success: it is written to F___ESID together with the current time in
    ''' F___ESUP, which removes the row from ClientiInvia's default selection. A reply with a
    ''' non-positive id and an empty Message leaves the row untouched without any log entry, so the
    ''' same row is selected again next time.
    ''' </summary>
    Private Sub ClienteInvia(ByVal dr As DataRow)
        Dim sql As String
        Dim idCliente As Integer
        Dim cus As New CustomerWCDTO
        Dim result As BRINENOR.DMS.WincarClient.DMS.DMSUpdateResult
        Dim eService As BRINENOR.DMS.WincarClient.DMS.Service1 = GetProxy(wsUserid, wsPassword)

        Try
            idCliente = MyValInt(GetFieldNull(dr("F_CODCLI"), 0).ToString)
            ' F_PRIVATO decides the name layout: an individual sends surname and first name
            ' separately, a company sends its company name as LastName and no FirstName.
            cus.IsIndividual = GetFieldNull(dr("F_PRIVATO"), 0)
            If cus.IsIndividual Then
                cus.LastName = GetFieldNull(dr("F_COGNOM"), 0)
                cus.FirstName = GetFieldNull(dr("F___NOME"), 0)
            Else
                cus.LastName = GetFieldNull(dr("F_RAGSOC"), 0)
            End If

            cus.Address = GetFieldNull(dr("F_VIACLI"), 0)
            cus.City = GetFieldNull(dr("F_CITTAC"), 0)
            cus.Zip = GetFieldNull(dr("F_CAPCLI"), 0)
            cus.Province = GetFieldNull(dr("F_PROCLI"), 0)
            cus.VatCode = GetFieldNull(dr("F_PARIVA"), 0)
            cus.PhoneNumber = GetFieldNull(dr("F_TELEFO"), 0)
            cus.FaxNumber = GetFieldNull(dr("F_NUMFAX"), 0)
            cus.MobileNumber = GetFieldNull(dr("F_CELLUL"), 0)
            cus.eMail = GetFieldNull(dr("F__EMAIL"), 0)
            cus.BirthPlace = GetFieldNull(dr("F_LUONAS"), 0)
            ' The birth date is set only for non-empty text; text that does not parse becomes
            ' Nothing through MyTryParseDate instead of raising.
            If GetFieldNull(dr("F_DATNAS"), 0) <> "" Then
                cus.BirthDate = MyTryParseDate(GetFieldNull(dr("F_DATNAS"), 0))
            End If
            cus.FiscalCode = GetFieldNull(dr("F_CODFIS"), 0)
            ' A customer already paired is sent with its current remote id, and an unpaired one
            ' with 0.
            cus.EServiceId = MyValLong(GetFieldNull(dr("F___ESID"), 0))
            cus.IsDeleted = False
            cus.LastWincarUpdate = Now
            ' Privacy is stored locally with the opposite sign: a local -1 is sent as 1, and
            ' ClienteRicevi negates it again when a customer comes back.
            cus.Privacy = CInt(GetFieldNull(dr("F_PRIVACY"), 0)) * -1
        Catch ex As Exception
            Logga(ex.Message, LogType.Error)
            Logga("Cliente non aggiornato " & idCliente, LogType.Info)
            Exit Sub
        End Try

        Try

            result = eService.UpdateCustomer(cus, matricolaWincar)

            ' A positive eServiceId is the only success signal; Message is looked at only when the
            ' id is not positive.
            If result.eServiceId > 0 Then
                sql = " UPDATE CLIENT SET "
                sql = sql & " F___ESID = " & CStr(result.eServiceId)
                sql = sql & " , F___ESUP=" & cp_ToStr("D", Now, 0)
                sql = sql & " WHERE F_CODCLI = " & cp_ToStr("N", idCliente, 0)
                EseguiSQL2(sql, NFILE_Tabelle)
                Logga("Cliente " & idCliente & " trasferito correttamente", LogType.Info)
            Else
                If result.Message <> "" Then
                    Logga(result.Message, LogType.Error)
                    Logga("Cliente non aggiornato " & idCliente, LogType.Info)
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            Logga(ex.Message, LogType.Error)
            Logga("Cliente non aggiornato " & idCliente, LogType.Info)
            Exit Sub
        End Try


    End Sub

    ''' <summary>
    ''' Selects dossiers to upload and passes them to PraticaInvia. With id 0 it takes dossiers
    ''' never stamped as uploaded (F___ESUP NULL) whose F___ESTR is set, optionally capped by
    ''' attempt count; with an id it takes that dossier only. Both branches return from inside the
    ''' loop, so the Boolean result is that of the first row that reaches PraticaInvia. Rows refused
    ''' by CheckPratica are logged and skipped. No rows, only refused rows, or an exception all give
    ''' the function's default result, False.
    ''' </summary>
    Public Function PraticheInvia(Optional ByVal id As Long = 0, Optional ByVal toDelete As Boolean = False) As Boolean
        Dim sql As String = ""
        If id = 0 Then
            sql = "SELECT * FROM Carvei WHERE F___ESUP IS NULL AND F___ESTR <> 0"
            ' With TentativiSincronia 3, dossiers whose F___ESTN counter is 3 or more are no
            ' longer selected; a value of 0 or less removes the cap.
            If TentativiSincronia > 0 Then
                sql = sql & " AND F___ESTN < " & TentativiSincronia
            End If
        Else
            sql = "SELECT * FROM Carvei WHERE F_NUMPRA = " & CStr(id)
        End If

        Try
            Dim dt As DataTable = Funzioni.ApriDataTable(sql, NFILE_Archivi)

            If dt.Rows.Count = 0 Then
                Logga("Nessuna pratica da inviare", LogType.Info)
                Exit Function
            End If

            Dim messaggioResult As String


            For Each r As DataRow In Funzioni.ApriDataTable(sql, NFILE_Archivi).Rows

                ' A delete request skips CheckPratica, so a dossier can be removed whatever its
                ' state.
                If toDelete Then
                    Return PraticaInvia(r, toDelete)
                Else
                    ' CheckPratica receives the dossier number and its state read from F_CHIUS2
                    ' and cast to WinCarStatoPratica; a non-empty answer blocks the upload and is
                    ' also written to the dossier log with -1.
                    messaggioResult = CheckPratica(MyValInt(GetFieldNull(r("F_NUMPRA").ToString, 0)), CType(MyValInt(GetFieldNull(r("F_CHIUS2"), 0)), enums.WinCarStatoPratica))

                    If messaggioResult <> "" Then
                        Logga(messaggioResult, LogType.Warn)
                        ScriviLogESUL(-1, messaggioResult, MyValInt(GetFieldNull(r("F_NUMPRA").ToString, 0)))
                    Else
                        Return PraticaInvia(r)
                    End If
                End If

            Next

        Catch ex As Exception
            Logga(ex.Message, LogType.Error)
        End Try

    End Function

    ''' <summary>
    ''' Builds a DossierWCDTO from the CARVEI row and its related rows: quote 1 header and lines,
    ''' customer, both insurers, the company row, the authority, the earliest invoice and the
    ''' inconveniences, then sends it with UpdateDossier. The dossier's customer is uploaded or
    ''' refreshed first so that the dossier can refer to it. Data errors fall into the first Try and
    ''' are logged as a dossier data error; service errors fall into the second. Every failure path
    ''' writes a -1 dossier log entry and returns False.
    ''' </summary>
    Private Function PraticaInvia(ByVal drPra As DataRow, Optional ByVal toDelete As Boolean = False) As Boolean
        Dim sql As String
        Dim result As BRINENOR.DMS.WincarClient.DMS.DMSUpdateResult
        Dim idCliente As Integer = 0
        Dim idPratica As Integer
        Dim dos As New BRINENOR.DMS.WincarClient.DMS.DossierWCDTO
        Dim eService As BRINENOR.DMS.WincarClient.DMS.Service1 = GetProxy(wsUserid, wsPassword)

        idPratica = MyValInt(GetFieldNull(drPra("F_NUMPRA"), 0))

        Dim soloLocale As Integer = 0

        ' Deleting a dossier that never reached the service (F___ESID 0) is only logged as deleted
        ' and returns True without any web call.
        If toDelete AndAlso Val(GetFieldNull(drPra("F___ESID"), 0).ToString) = 0 Then soloLocale = 1

        'Controllo se devo eliminare la pratica. Se non ho mai trasferito la pratica la canacello localmente senza chiamare il ws.
        If soloLocale = 1 Then
            ScriviLogESUL(2, "PRATICA ELIMINATA", idPratica)
            Return True
        End If

        Try
            Dim stato As enums.WinCarStatoPratica = CType(MyValInt(GetFieldNull(drPra("F_CHIUS2"), 0)), enums.WinCarStatoPratica)

            ' Local states are folded onto the remote work-order states: Consegnata and Chiusa
            ' both become Consegnato, and InConsegna, Finita and Fatturata all become InConsegna,
            ' so PraticaRicevi cannot restore the exact original state. Any state not listed here
            ' is sent as Accettato.
            Select Case stato
                Case enums.WinCarStatoPratica.Aperta
                    dos.WorkOrderStatus = WorkOrderStatus.Prenotato
                Case enums.WinCarStatoPratica.Preventivo
                    dos.WorkOrderStatus = WorkOrderStatus.Preventivo
                Case enums.WinCarStatoPratica.Accettazione
                    dos.WorkOrderStatus = WorkOrderStatus.Accettato
                Case enums.WinCarStatoPratica.Consegnata, enums.WinCarStatoPratica.Chiusa
                    dos.WorkOrderStatus = WorkOrderStatus.Consegnato
                Case enums.WinCarStatoPratica.DaCollaudare
                    dos.WorkOrderStatus = WorkOrderStatus.DaCollaudare
                Case enums.WinCarStatoPratica.InConsegna, enums.WinCarStatoPratica.Finita, enums.WinCarStatoPratica.Fatturata
                    dos.WorkOrderStatus = WorkOrderStatus.InConsegna
                Case enums.WinCarStatoPratica.Lavorazione
                    dos.WorkOrderStatus = WorkOrderStatus.Inlavorazione
                Case Else
                    dos.WorkOrderStatus = WorkOrderStatus.Accettato
            End Select

            ' Only quote number 1 of the dossier is considered; when it has no header row the
            ' dossier is sent without an Estimate.
            Dim dtTespre As DataTable = Funzioni.ApriDataTable("SELECT * FROM TesPre WHERE ID_CODPRE = " & idPratica & " AND F_NUMPRE = 1", NFILE_Archivi)
            Dim dtCliente As DataTable = Funzioni.ApriDataTable("SELECT * FROM Client WHERE F_CODCLI = " & cp_ToStr("N", GetFieldNull(drPra("F_CODCLI"), 0), 0), NFILE_Tabelle)

            ' Rows(0) is read without a count check, so a dossier whose F_CODCLI has no CLIENT row
            ' throws here and is reported by the outer Catch as a dossier data error.
            idCliente = MyValInt(GetFieldNull(dtCliente.Rows(0)("F_CODCLI"), 0))

            ' Insured and counterpart insurers are looked up through F_COASCL and F_COASCO; an
            ' empty result just leaves the matching insurer fields unset further down.
            Dim dtAssicurato As DataTable = Funzioni.ApriDataTable("SELECT * FROM ASSICU WHERE F_CODASS = " & GetFieldNull(drPra("F_COASCL"), 0), NFILE_Tabelle)
            Dim dtControparte As DataTable = Funzioni.ApriDataTable("SELECT * FROM ASSICU WHERE F_CODASS = " & GetFieldNull(drPra("F_COASCO"), 0), NFILE_Tabelle)

            ' Only the first Serviz row is used. It supplies F_SINCOM and F_SMAMAX later on, and
            ' without it the dossier is not sent.
            Dim dtAzienda As DataTable = Funzioni.ApriDataTable("SELECT * FROM Serviz", NFILE_Archivi)
            Dim drAzienda As DataRow

            If dtAzienda.Rows.Count > 0 Then
                drAzienda = dtAzienda.Rows(0)
            Else
                ScriviLogESUL(-1, "Pratica non trasferita: Impossibile recuperare i dati di Azienda", idPratica)
                Logga("Pratica " & idPratica & " non trasferita: Impossibile recuperare i dati di Azienda", LogType.Info)
                Return False
            End If

            dos.EServiceId = MyValLong(GetFieldNull(drPra("F___ESID"), 0))

            ' AccCode is attached only to dossiers with no remote id yet. DMSAccCode is fetched
            ' through UtenteRicevi only when it is empty, then written with IniWrite under
            ' WCDMSWEBCAR/CodiceUtenteDMS so later dossiers and later runs reuse it. If the
            ' service returns nothing, the dossier is abandoned.
            If dos.EServiceId = 0 Then
                If String.IsNullOrEmpty(DMSAccCode) Then
                    DMSAccCode = UtenteRicevi()
                    If String.IsNullOrEmpty(DMSAccCode) Then
                        ScriviLogESUL(-1, "Pratica non trasferita: non è stato impostato il codice utente DMS", idPratica)
                        Logga("Pratica " & idPratica & " non trasferita: non è stato impostato il codice utente DMS", LogType.Info)
                        Return False
                    Else
                        IniWrite(NFILE_ParametriIni, "WCDMSWEBCAR", "CodiceUtenteDMS", DMSAccCode, False)
                    End If
                End If

                dos.AccCode = DMSAccCode

            End If

            Dim idEnte As Integer = 0
            ' F_CANALI holds the authority name; the numeric id found for it in Enti is what gets
            ' sent, and IdAuthority stays unset when the name is not found. PraticaRicevi does the
            ' reverse lookup.
            Dim dt As DataTable = Funzioni.ApriDataTable("SELECT F_ENT_____ID FROM Enti WHERE F_ENT___ENTE = " & cp_ToStr("T", GetFieldNull(drPra("F_CANALI"), 0), 0), NFILE_ImpostaDat)
            If dt.Rows.Count > 0 Then
                idEnte = MyValInt(dt.Rows(0)("F_ENT_____ID"))
                dos.IdAuthority = idEnte
            End If

            ' Four listed make codes map to fixed two-character brand values and every other make
            ' to NC; the vehicle below repeats the same mapping for its own BrandFiat.
            Dim f_codmar As String = GetFieldNull(drPra("F_CODMAR"), 0)

            If f_codmar = "1002" Then
                dos.BrandFiat = "83"
            ElseIf f_codmar = "1042" Then
                dos.BrandFiat = "00"
            ElseIf f_codmar = "1063" Then
                dos.BrandFiat = "70"
            ElseIf f_codmar = "1133" Then
                dos.BrandFiat = "66"
            Else
                dos.BrandFiat = "NC"
            End If

            Dim cus As New CustomerWCDTO
            Dim drC As DataRow = dtCliente.Rows(0)

            ' The customer DTO is rebuilt from the CLIENT row with the same field mapping as
            ' ClienteInvia, with names trimmed, because the dossier carries its customer with it.
            With cus
                .IsIndividual = GetFieldNull(drC("F_PRIVATO"), 0)
                If .IsIndividual Then
                    .LastName = Trim(GetFieldNull(drC("F_COGNOM"), 120))
                    .FirstName = Trim(GetFieldNull(drC("F___NOME"), 120))
                Else
                    .LastName = Trim(GetFieldNull(drC("F_RAGSOC"), 120))
                End If

                .Address = GetFieldNull(drC("F_VIACLI"), 120)
                .City = GetFieldNull(drC("F_CITTAC"), 200)
                .Zip = GetFieldNull(drC("F_CAPCLI"), 20)
                .Province = GetFieldNull(drC("F_PROCLI"), 3)
                .VatCode = GetFieldNull(drC("F_PARIVA"), 11)
                .PhoneNumber = GetFieldNull(drC("F_TELEFO"), 200)
                .EServiceId = MyValLong(GetFieldNull(drC("F___ESID"), 0))
                .FaxNumber = GetFieldNull(drC("F_NUMFAX"), 200)
                .MobileNumber = GetFieldNull(drC("F_CELLUL"), 200)
                .eMail = GetFieldNull(drC("F__EMAIL"), 200)
                .BirthPlace = GetFieldNull(drC("F_LUONAS"), 120)
                Dim s As String = String.Empty
                s = GetFieldNull(drC("F_DATNAS"), 0)
                If s.Trim <> "" Then
                    .BirthDate = MyTryParseDate(s)
                End If
                .FiscalCode = GetFieldNull(drC("F_CODFIS"), 16)
                .IsDeleted = False
                .LastWincarUpdate = Now
                .Privacy = CInt(GetFieldNull(drC("F_PRIVACY"), 0)) * -1
            End With

            ' A customer without a positive remote id is uploaded first. Its new id is copied into
            ' cus so that the dossier refers to the customer just created, and CLIENT receives the
            ' id and an F___ESUP stamp. If the service returns no id, the whole dossier is
            ' abandoned.
            If cus.EServiceId <= 0 Then

                Dim result1 As New BRINENOR.DMS.WincarClient.DMS.DMSUpdateResult

                Try
                    result1 = eService.UpdateCustomer(cus, matricolaWincar)
                Catch ex As Exception
                    ScriviLogESUL(-1, "Cliente presente sulla pratica non trasferito su eService: " & result1.Message, idPratica)
                    Logga(ex.Message, LogType.Error)
                    Logga(result1.Message, LogType.Error)
                    Return False
                End Try
                If result1.eServiceId > 0 Then

                    cus.EServiceId = result1.eServiceId
                    cus.LastWincarUpdate = Now

                    sql = " UPDATE CLIENT SET "
                    sql = sql & " F___ESID = " & CStr(result1.eServiceId)
                    sql = sql & " , F___ESUP=" & cp_ToStr("D", Now, 0)
                    sql = sql & " WHERE F_CODCLI = " & cp_ToStr("N", idCliente, 0)
                    EseguiSQL2(sql, NFILE_Tabelle)

                    ScriviLogESUL(2, "Cliente presente sulla pratica trasferito correttamente", idPratica)
                    Logga("Cliente presente sulla pratica trasferito correttamente", LogType.Info)

                Else
                    ScriviLogESUL(-1, "Cliente sulla pratica " & idPratica & " non trasferito su eService: " & result1.Message, idPratica)
                    Logga("Cliente sulla pratica " & idPratica & " non trasferito su eService: " & result1.Message, LogType.Error)
                    Return False
                End If
            Else

                ' A customer that is already paired is sent again only when its F___ESUP is blank,
                ' meaning it is not marked as uploaded; a zero id in the reply abandons the
                ' dossier. Only F___ESUP is rewritten afterwards, because the remote id is already
                ' stored.
                If GetFieldNull(drC("F___ESUP"), 0).ToString.Trim = "" Then
                    Dim result1 As New BRINENOR.DMS.WincarClient.DMS.DMSUpdateResult
                    Try
                        result1 = eService.UpdateCustomer(cus, matricolaWincar)
                        If result1.eServiceId = 0 Then
                            ScriviLogESUL(-1, "Cliente presente sulla pratica non aggiornato su eService: " & result1.Message, idPratica)
                            Logga(result1.Message, LogType.Error)
                            Return False
                        End If
                    Catch ex As Exception
                        ScriviLogESUL(-1, "Cliente presente sulla pratica non aggiornato su eService: " & result1.Message, idPratica)
                        Logga(ex.Message, LogType.Error)
                        Logga(result1.Message, LogType.Error)
                        Return False
                    End Try
                    cus.LastWincarUpdate = Now

                    sql = " UPDATE CLIENT SET "
                    sql = sql & " F___ESUP=" & cp_ToStr("D", Now, 0)
                    sql = sql & " WHERE F_CODCLI = " & cp_ToStr("N", idCliente, 0)
                    EseguiSQL2(sql, NFILE_Tabelle)

                    ScriviLogESUL(2, "Cliente presente sulla pratica aggiornato correttamente", idPratica)
                End If
            End If

            'Cliente
            dos.Cliente = cus

            'Assicurato
            If dtAssicurato.Rows.Count > 0 Then
                ' Company code comes from the ASSICU row, while company description, agency and
                ' policy number come from the dossier row; all four are filled only when the
                ' insured's ASSICU row exists.
                Dim drAssi As DataRow = dtAssicurato.Rows(0)
                With dos
                    .CodiceCompagnia = GetFieldNull(drAssi("F_CODANIA"), 10)
                    .DescrizioneCompagnia = GetFieldNull(drPra("F_DEASCL"), 100)
                    .DescrizioneAgenzia = GetFieldNull(drPra("F_AGECLI"), 100)
                    .NumeroPolizzaAssicurato = GetFieldNull(drPra("F_NUMPOL"), 15)
                End With
            End If

            'Controparte
            If dtControparte.Rows.Count > 0 Then
                Dim drContro As DataRow = dtControparte.Rows(0)
                With dos
                    .CodiceCompagniaControparte = GetFieldNull(drContro("F_CODANIA"), 10)
                    .DescrizioneCompagniaControparte = GetFieldNull(drContro("F_DESASS"), 100)
                End With
            End If

            With dos

                Dim s As String = String.Empty

                ' Each date is sent only when its text is not blank; unparseable text becomes
                ' Nothing through MyTryParseDate, so the DTO date stays null instead of failing
                ' the dossier.
                s = GetFieldNull(drPra("F_ACCETT"), 0)
                If s.Trim <> "" Then
                    .DataAccettazione = MyTryParseDate(s)
                End If


                s = GetFieldNull(drPra("F_GES_VETCAR"), 0)
                If s.Trim <> "" Then
                    .DataEntrataVeicolo = MyTryParseDate(s)
                End If

                s = GetFieldNull(drPra("F_DATACA"), 0)
                If s.Trim <> "" Then
                    .DataIncarico = MyTryParseDate(s)
                End If

                s = GetFieldNull(drPra("F_GES_INILAV"), 0)
                If s.Trim <> "" Then
                    .DataInizioLavori = MyTryParseDate(s)
                End If

                s = GetFieldNull(drPra("F_DTPRCO"), 0)
                If s.Trim <> "" Then
                    .DataPrevCons = MyTryParseDate(s)
                End If

                s = GetFieldNull(drPra("F_GES_INVPRE"), 0)
                If s.Trim <> "" Then
                    .DataRichAut = MyTryParseDate(s)
                End If

                s = GetFieldNull(drPra("F_DARICO"), 0)
                If s.Trim <> "" Then
                    .DataRiconsegna = MyTryParseDate(s)
                End If

                s = GetFieldNull(drPra("F_DATASI"), 0)
                If s.Trim <> "" Then
                    .DataSinistro = MyTryParseDate(s)
                End If

                s = GetFieldNull(drPra("F_GES_ENDLAV"), 0)
                If s.Trim <> "" Then
                    .DataTermineLav = MyTryParseDate(s)
                End If

                s = GetFieldNull(drPra("F_DATAUT"), 0)
                If s.Trim <> "" Then
                    .DataAut = MyTryParseDate(s)
                End If

                s = GetFieldNull(drPra("F_DATNEG"), 0)
                If s.Trim <> "" Then
                    .DataAutNegata = MyTryParseDate(s)
                End If

            End With

            Dim vei As New DossierVehicleWCDTO
            With vei
                .FuelLevelPerc = MyValInt(GetFieldNull(drPra("F_FUEL"), 0))
                .Km = MyValInt(GetFieldNull(drPra("F_KIMVEI"), 0))
                Dim s As String = String.Empty
                s = GetFieldNull(drPra("F_DASKVE"), 0)
                If s.Trim <> "" Then
                    .LastRevisionDate = MyTryParseDate(s)
                End If
                .MakeCode = MyValInt(GetFieldNull(drPra("F_CODMAR"), 0))
                .MakeDes = GetFieldNull(drPra("F_DESMAR"), 50)
                .ModelCode = MyValInt(GetFieldNull(drPra("F_CODMOD"), 0))
                .ModelDes = GetFieldNull(drPra("F_DESMOD"), 50)
                .MVS = GetFieldNull(drPra("F_PROPRO"), 7)
                .PaintColor = GetFieldNull(drPra("F_DESCOL"), 50)

                Dim f_tipove As String = GetFieldNull(drPra("F_TIPOVE"), 0)
                If f_tipove = "P" Then
                    .PaintType = PaintType.PastelSingleLayer
                ElseIf f_tipove = "D" Then
                    .PaintType = PaintType.PastelDoubleLayer
                ElseIf f_tipove = "M" Then
                    .PaintType = PaintType.MetallizedDoubleLayer
                ElseIf f_tipove = "I" Then
                    .PaintType = PaintType.MicalizedDoubleLayer
                End If

                .Plate = GetFieldNull(drPra("F_TARGAV"), 20)
                s = GetFieldNull(drPra("F_DATIMM"), 0)
                If s <> "" Then
                    .RegistrationDate = MyTryParseDate(s)
                End If
                .TypeCode = MyValInt(GetFieldNull(drPra("F_CODVEI"), 0))
                .VersionCode = MyValInt(GetFieldNull(drPra("F_CODVER"), 0))
                .VersionDes = GetFieldNull(drPra("F_DESVER"), 500)
                .VinNumber = GetFieldNull(drPra("F_TELAIO"), 17)

                f_codmar = GetFieldNull(drPra("F_CODMAR"), 0)

                If f_codmar = "1002" Then
                    .BrandFiat = "83"

                ElseIf f_codmar = "1042" Then
                    .BrandFiat = "00"

                ElseIf f_codmar = "1063" Then
                    .BrandFiat = "70"

                ElseIf f_codmar = "1133" Then
                    .BrandFiat = "66"

                Else
                    .BrandFiat = "NC"

                End If

            End With
            ' The vehicle object is attached only after all its fields are set, and it also
            ' carries its own brand value.
            dos.Vehicle = vei
            'Preventivo
            With dos
                ' Val reads the leading number with a dot as decimal separator, whatever the
                ' culture, unlike the MyValDouble and MyValDec calls used for the other amounts;
                ' text such as 1234,50 gives 1234.
                .ImportoConcordato = Val(GetFieldNull(drPra("F_IMPACC"), 0).ToString)
                .ImportoRichiesto = Val(GetFieldNull(drPra("F_RICHIE"), 0).ToString)
                .NumeroSinistro = GetFieldNull(drPra("F_NUMSIN"), 30)
                .Pneumatici = MyValInt(drPra("F_GOMME").ToString)
                .ValoreAssicurato = MyValDouble(drPra("F_VALASS").ToString)
                .ValoreCommerciale = MyValDouble(drPra("F_PREANT").ToString)
                .ValoreNuovo = MyValDouble(drPra("F_VALNUO").ToString)
                .ValoreRelitto = MyValDouble(drPra("F_PREREL").ToString)
                .LastWincarUpdate = Now
                ' Stato is always sent as Open whatever F_CHIUS2 says; the dossier's progress
                ' travels in WorkOrderStatus instead.
                .Stato = DossierStatus.Open

                ' TOP 1 with ORDER BY F_DATFAT ASC picks the dossier's earliest invoice. Taxable
                ' amount and VAT are each the sum of five columns: with F_IMP1 100, F_IMP2 50 and
                ' the other three empty, ImponibileFatturaWincar is 150.
                Dim dtFat As DataTable = Funzioni.ApriDataTable("SELECT TOP 1 * FROM TesFat WHERE F_NUMPRA = " & idPratica & " ORDER BY F_DATFAT ASC", NFILE_Archivi)

                If dtFat.Rows.Count > 0 Then
                    .NumeroFatturaWincar = MyValInt(GetFieldNull(dtFat.Rows(0)("F_NUMFAT"), 0))
                    .AlfaFatturaWincar = GetFieldNull(dtFat.Rows(0)("F_ALFFAT"), 0)
                    Dim s As String = GetFieldNull(dtFat.Rows(0)("F_DATFAT"), 0)
                    If s.Trim <> "" Then
                        .DataFatturaWincar = MyTryParseDate(s)
                    End If
                    .ImponibileFatturaWincar = MyValDec(GetFieldNull(dtFat.Rows(0)("F_IMP1"), 0)) + MyValDec(GetFieldNull(dtFat.Rows(0)("F_IMP2"), 0)) + MyValDec(GetFieldNull(dtFat.Rows(0)("F_IMP3"), 0)) + MyValDec(GetFieldNull(dtFat.Rows(0)("F_IMP4"), 0)) + MyValDec(GetFieldNull(dtFat.Rows(0)("F_IMP5"), 0))
                    .IvaFatturaWincar = MyValDec(GetFieldNull(dtFat.Rows(0)("F_IIVA1"), 0)) + MyValDec(GetFieldNull(dtFat.Rows(0)("F_IIVA2"), 0)) + MyValDec(GetFieldNull(dtFat.Rows(0)("F_IIVA3"), 0)) + MyValDec(GetFieldNull(dtFat.Rows(0)("F_IIVA4"), 0)) + MyValDec(GetFieldNull(dtFat.Rows(0)("F_IIVA5"), 0))
                    .TotaleFatturaWincar = MyValDec(GetFieldNull(dtFat.Rows(0)("F_TOTFAT"), 0))
                End If

                ' Sincom comes from the company row, not from the dossier.
                .Sincom = GetFieldNull(drAzienda("F_SINCOM"), 0)
            End With

            If dtTespre.Rows.Count > 0 Then

                Dim drPrev As DataRow = dtTespre.Rows(0)

                ' The Estimate exists only when quote 1 has a header row, so every estimate,
                ' inconvenience and line field below depends on it.
                dos.Estimate = New DamageEstimateWCDTO

                With dos.Estimate
                    .AuthorizationNumber = GetFieldNull(drPra("F_AUTRIP"), 20)
                    .BodyShopLabourHourCost = MyValDec(GetFieldNull(drPrev("F_COSTOR"), 0).ToString)
                    .Completion = MyValDouble(GetFieldNull(drPrev("F_COMPLE"), 0))
                    .CostoDime = MyValDec(GetFieldNull(drPrev("F_NOLODI"), 0))
                    .FinishingMaxValue = 999
                    .FinishingPerc = MyValDouble(GetFieldNull(drPrev("F_FINITU"), 0))
                    ' The garbage-disposal cap comes from the company settings, while its
                    ' percentage and VAT come from the quote header.
                    .GarbageDisposalMax = MyValDec(GetFieldNull(drAzienda("F_SMAMAX"), 0))
                    .GarbageDisposalPerc = MyValDouble(GetFieldNull(drPrev("F_PERRIF"), 0))
                    .GarbageDisposalVatPerc = MyValDouble(GetFieldNull(drPrev("F_IVAVAR"), 0))
                    .LabourVatPerc = MyValDouble(GetFieldNull(drPrev("F_IVARIC"), 0))
                    .MaterialAmount = MyValDec(GetFieldNull(drPrev("F_TOTMAT"), 0))
                    .MaterialAutomaticCalculate = GetFieldNull(drPrev("F_MATAUT"), 0)
                    .MaterialHourAmountRif = MyValDec(GetFieldNull(drPrev("F_MATCON"), 0))
                    .MaterialVatAmount = MyValDec(GetFieldNull(drPrev("F_IIVAMAT"), 0))
                    .MaterialVatPerc = MyValDouble(GetFieldNull(drPrev("F_IVAMAT"), 0))
                    .MechanicalHourCost = MyValDec(GetFieldNull(drPrev("F_COSTO2"), 0))
                    .Notes = GetFieldNull(drPrev("F_NOTE"), 0)
                    .SupplementPerc = MyValDouble(GetFieldNull(drPrev("F_SUPPLE"), 0))
                    .TempoDime = MyValDouble(GetFieldNull(drPrev("F_TEMDIM"), 0))
                    .CostoDime = MyValDec(GetFieldNull(drPrev("F_NOLODI"), 0))

                    ' Anchoring: when F_TIPOAN is N and F_TEMANC is true a fixed code is sent;
                    ' otherwise A, P and T each map to their own code, and any other letter leaves
                    ' AncoraggioDime at its default. PraticaRicevi maps these codes back, turning
                    ' the F_TEMANC code into S rather than N.
                    Dim f_temanc As Boolean = GetFieldNull(drPrev("F_TIPOAN"), 0) = "N" AndAlso CBool(drPrev("F_TEMANC"))

                    Dim s As String = GetFieldNull(drPrev("F_TIPOAN"), 0)

                    If f_temanc Then
                        .AncoraggioDime = 209572
                    Else
                        Select Case s
                            Case "A"
                                .AncoraggioDime = 209569

                            Case "P"
                                .AncoraggioDime = 209570

                            Case "T"
                                .AncoraggioDime = 209571

                        End Select
                    End If

                    ' F_TPREVE M marks a mechanical quote and anything else a body-shop quote,
                    ' with IdTipoPratica 1 or 2; PraticaRicevi turns 1 back into M and any other
                    ' value into C.
                    Dim f_tipove As String = GetFieldNull(drPra("F_TPREVE"), 0)

                    If f_tipove = "M" Then
                        .Type = DamageEstimateTypes.Meccanica
                        dos.IdTipoPratica = 1
                    Else
                        .Type = DamageEstimateTypes.Carrozzeria
                        dos.IdTipoPratica = 2
                    End If

                    'Inconveniente
                    Dim dtInc As DataTable = Funzioni.ApriDataTable("SELECT * FROM INCONVENIENTI WHERE F_INC_NUMPRA = " & idPratica, NFILE_Archivi)
                    ' All inconveniences of the dossier are sent as RecordStatus New on every
                    ' upload, each with its local id and the remote id stored in F_INC__IDDMS.
                    Dim listInc As New List(Of InconvenienceWCDTO)

                    For Each drInc As DataRow In dtInc.Rows
                        Dim inc As New InconvenienceWCDTO

                        With inc
                            .Description = GetFieldNull(drInc("F_INC_DESCRI"), 500)
                            .RecordStatus = RecordStatus.[New]


                            ' Only a stored G is sent as chargeable G; everything else, including
                            ' an empty value, is sent as C.
                            If GetFieldNull(drInc("F_INC_CHARGE"), 0) = "G" Then
                                .Chargeable = "G"
                            Else
                                .Chargeable = "C"
                            End If

                            .IdWincar = MyValInt(GetFieldNull(drInc("F_INC_INCOID"), 0))
                            .Id = MyValLong(GetFieldNull(drInc("F_INC__IDDMS"), 0))

                            Dim f_inc___tipo As String = GetFieldNull(drInc("F_INC___TIPO"), 0)

                            If f_inc___tipo = "M" Then
                                .InconvenienceType = "M"
                                ' The rate code appends the hourly cost written as 000.00 with its
                                ' comma removed: under a culture whose decimal separator is a
                                ' comma, 35.5 gives 035,50 and the code becomes MDOMEC03550.
                                ' Body-shop rows below use the body-shop cost in the same way.
                                .RateCode = "MDOMEC" & Replace(Format(dos.Estimate.MechanicalHourCost, "000.00"), ",", "")
                            Else
                                .InconvenienceType = "C"
                                .RateCode = "MDOCAR" & Replace(Format(dos.Estimate.BodyShopLabourHourCost, "000.00"), ",", "")
                            End If
                        End With

                        listInc.Add(inc)
                    Next
                    ' The array is assigned even when empty, so the service always receives an
                    ' inconvenience list for a dossier with an estimate.
                    .Inconveniences = listInc.ToArray

                    'Dettaglio
                    Dim dtPrev As DataTable = Funzioni.ApriDataTable("SELECT * FROM RIGPRE WHERE ID_CODPRE = " & idPratica & " AND F_NUMPRE = 1", NFILE_Archivi)
                    Dim listDet As New List(Of DamageEstimateDetailWCDTO)
                    Dim idLam As Long = 0
                    For Each drRig As DataRow In dtPrev.Rows

                        ' Lines of type SR are never sent. A line that still lacks F_CODGUI gets a
                        ' new GUID, written back to RIGPRE before use, keyed on dossier, quote 1
                        ' and F_ORDINE, so the line keeps the same DamageEstimateDetailGuid on
                        ' every later upload.
                        If GetFieldNull(drRig("F_TIPRIG"), 0) <> "SR" Then
                            Dim cod_gui As String = GetFieldNull(drRig("F_CODGUI"), 0)
                            If cod_gui = "" Then
                                'Creazione codice guida su WebCar
                                cod_gui = Guid.NewGuid.ToString
                                EseguiSQL2("UPDATE RIGPRE SET F_CODGUI = " & cp_ToStr("T", cod_gui, 0) & " WHERE ID_CODPRE = " & idPratica & " AND F_NUMPRE = 1 AND F_ORDINE = " & GetFieldNull(drRig("F_ORDINE"), 0), NFILE_Archivi)
                            End If

                            Dim det As New DamageEstimateDetailWCDTO

                            With det
                                .AggregateCode = MyValInt(GetFieldNull(drRig("F_CODAGR"), 0))
                                .AuthorizationNumber = GetFieldNull(drRig("F_NUMAUT"), 20)
                                ' A line with its own authorization number counts as approved;
                                ' without one it counts as rejected when the quote header has an
                                ' authorization number, and as None otherwise.
                                If .AuthorizationNumber.Length > 0 Then
                                    .AuthorizationRowStatus = AuthorizationRowStatus.Approved
                                ElseIf Not String.IsNullOrEmpty(dos.Estimate.AuthorizationNumber) Then
                                    .AuthorizationRowStatus = AuthorizationRowStatus.Rjected
                                Else
                                    .AuthorizationRowStatus = AuthorizationRowStatus.None
                                End If

                                ' F_STARIG A, M and C map to New, Modified and Deleted; any other
                                ' value leaves RecordStatus at its default.
                                Dim f_starig As String = GetFieldNull(drRig("F_STARIG"), 0)
                                If f_starig = "A" Then
                                    .RecordStatus = RecordStatus.[New]
                                ElseIf f_starig = "M" Then
                                    .RecordStatus = RecordStatus.Modified
                                ElseIf f_starig = "C" Then
                                    .RecordStatus = RecordStatus.Deleted
                                End If

                                .DamageEstimateDetailGuid = New Guid(cod_gui)
                                .DamageLA = ConvertDamage2XML(GetFieldNull(drRig("F_DANNLA"), 0))
                                .DamageSR = ConvertDamage2XML(GetFieldNull(drRig("F_DANNSR"), 0))
                                .DamageVE = ConvertDamage2XML(GetFieldNull(drRig("F_DANNVE"), 0))
                                .Description = GetFieldNull(drRig("F_DESART"), 80)
                                .DictionaryCode = MyValInt(GetFieldNull(drRig("F_CODDIZ"), 0))
                                .Discount1 = MyValDouble(GetFieldNull(drRig("F_SCONTO"), 0))
                                .IdLamentato = MyValLong(GetFieldNull(drRig("F_INCOID"), 0))
                                idLam = .IdLamentato
                                .Notes = GetFieldNull(drRig("F___NOTA"), 0)
                                .Order = MyValInt(GetFieldNull(drRig("F_ORDINE"), 0))
                                ' The #WY# marker that PraticaRicevi adds to some part numbers is
                                ' stripped before sending, so the service sees only the bare part
                                ' number.
                                Dim partNumber As String = GetFieldNull(drRig("F_CITFON"), 20).Replace("#WY#", "")

                                .PartNumber = partNumber
                                .Price = MyValDec(GetFieldNull(drRig("F_PREZZO"), 0))
                                .Quantity = MyValDec(GetFieldNull(drRig("F_QUANTI"), 0))
                                .RecordType = ConvertRecordType2XML(GetFieldNull(drRig("F_TIPRIC"), 0).ToString)
                                .Side = ConvertLato2XML(GetFieldNull(drRig("F_DESSIN"), 0))
                                .TimeLA = MyValDouble(GetFieldNull(drRig("F_TEMPLA"), 0))
                                .TimeME = MyValDouble(GetFieldNull(drRig("F_TEMPME"), 0))
                                .TimeSR = MyValDouble(GetFieldNull(drRig("F_TEMPSR"), 0))
                                .TimeVE = MyValDouble(GetFieldNull(drRig("F_TEMPVE"), 0))

                                ' Every line takes the quote header's F_IVARIC rate; RIGPRE
                                ' supplies no VAT rate of its own here.
                                .VatPerc = MyValDouble(GetFieldNull(drPrev("F_IVARIC"), 0))
                                ' F___TIPO GA is sent as chargeable G and anything else as C;
                                ' PraticaRicevi writes G back as GA and everything else as RC.
                                If GetFieldNull(drRig("F___TIPO"), 0) = "GA" Then
                                    .Chargeable = "G"
                                Else
                                    .Chargeable = "C"
                                End If
                            End With

                            listDet.Add(det)
                        End If

                    Next

                    ' The detail array holds only the non-SR lines, in RIGPRE's row order.
                    .Detail = listDet.ToArray

                End With
            End If

            dtTespre = Nothing
            dtCliente = Nothing
            dtAssicurato = Nothing
            dtControparte = Nothing
            dtAzienda = Nothing

        Catch ex As Exception
            ScriviLogESUL(-1, "Pratica non trasferita: errore sui dati della pratica", idPratica)
            Logga(ex.Message & " " & ex.StackTrace, LogType.Error)
            Logga("Pratica " & idPratica & " non trasferita", LogType.Info)
            Return False
        End Try


        Try
            ' toDelete is passed to the service: a deletion reported through hasBeenDeleted ends
            ' here with True. Otherwise the reply is treated like an upload.
            result = eService.UpdateDossier(dos, matricolaWincar, toDelete)

            If toDelete AndAlso result.hasBeenDeleted Then
                ScriviLogESUL(2, "PRATICA ELIMINATA SU ESERVICE", idPratica)
                Return True
            End If

            ' A positive eServiceId writes back the remote id, F___ESNC from numeroCommessa (read
            ' with Val, so non-numeric text becomes 0), F___ESWC from idDMS and the F___ESUP
            ' stamp, which takes the dossier out of PraticheInvia's default selection.
            If result.eServiceId > 0 Then
                sql = " UPDATE CARVEI SET "
                sql = sql & " F___ESUP=" & cp_ToStr("D", Now, 0)
                sql = sql & " , F___ESID=" & CStr(result.eServiceId)
                sql = sql & " , F___ESNC=" & cp_ToStr("N", Val(result.numeroCommessa), 0)
                sql = sql & " , F___ESWC=" & cp_ToStr("N", result.idDMS, 0)
                sql = sql & " WHERE F_NUMPRA = " & cp_ToStr("N", idPratica, 0)
                EseguiSQL2(sql, NFILE_Archivi)
                ScriviLogESUL(2, "Pratica trasferita correttamente", idPratica)
                Logga("Pratica " & idPratica & " trasferita correttamente", LogType.Info)
            Else
                ScriviLogESUL(-1, "Pratica non trasferita: " & result.Message, idPratica)
                Logga("Pratica non trasferita: " & result.Message, LogType.Error)
                Return False
            End If
        Catch ex As Exception
            ScriviLogESUL(-1, "Pratica non trasferita: errore non gestito", idPratica)
            Logga("Pratica non trasferita " & idPratica, LogType.Info)
            Logga(ex.Message & " " & ex.StackTrace, LogType.Error)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Downloads the customers the service has pending (all of them, or the one given by
    ''' eServiceId) and stores each through ClienteRicevi. A customer is acknowledged with
    ''' SetCustomerDownloaded only after it was stored; failures are logged and the loop moves on to
    ''' the next customer.
    ''' </summary>
    Public Sub ClientiRicevi(Optional ByVal eServiceId As Long = 0)

        Dim eService As BRINENOR.DMS.WincarClient.DMS.Service1 = GetProxy(wsUserid, wsPassword)

        Dim cus As IList(Of BRINENOR.DMS.WincarClient.DMS.CustomerWCDTO) = Nothing
        Try
            ' If fetching the list throws, cus stays Nothing, so after the error log the run ends
            ' as if there were nothing to import.
            cus = eService.GetCustomersToDownload(matricolaWincar, eServiceId).CustomerList
        Catch ex As Exception
            Logga(ex.Message, LogType.Error)
        End Try


        If cus Is Nothing Then
            Logga("Nessun cliente da importare", LogType.Info)
            Exit Sub
        End If
        For Each c As BRINENOR.DMS.WincarClient.DMS.CustomerWCDTO In cus

            Try
                ' An empty string from ClienteRicevi means success; any other text leaves that
                ' customer unacknowledged on the service.
                If ClienteRicevi(c) = "" Then

                    eService.SetCustomerDownloaded(c.Id, matricolaWincar)
                End If

            Catch ex As Exception
                Logga(ex.Message, LogType.Error)

            End Try

        Next

    End Sub

    ''' <summary>
    ''' Stores one downloaded customer and returns an empty string on success or the failure text
    ''' otherwise. The text is also logged here, so callers only need to test for empty.
    ''' </summary>
    Private Function ClienteRicevi(cus As BRINENOR.DMS.WincarClient.DMS.CustomerWCDTO) As String

        Dim sql As String = String.Empty

        Dim insertNew As Boolean = False
        ' A customer without a remote id cannot be matched later through F___ESID, so it is
        ' refused.
        If cus.EServiceId = 0 Then
            Logga("Cliente non aggiornato a causa di eServiceId = 0 - p.i.: " & cus.VatCode, LogType.Warn)
            Return "Cliente non aggiornato a causa di eServiceId = 0 - p.i.: " & cus.VatCode
        End If

        Dim idCliente As Integer

        Try

            ' Matching order: first a positive F___ESID equal to the remote id; failing that, the
            ' VAT number, or the fiscal code when there is no VAT number, with quotes doubled for
            ' the SQL literal. When both codes are empty the empty first result stands and a new
            ' client is created. The first matching row is used, and a match by VAT or fiscal code
            ' keeps its own F___ESID because the UPDATE below does not set it.
            Dim dt As DataTable = Funzioni.ApriDataTable("SELECT * FROM Client WHERE F___ESID > 0 AND F___ESID = " & CStr(cus.EServiceId), NFILE_Tabelle)
            If dt.Rows.Count = 0 Then
                If Not String.IsNullOrEmpty(cus.VatCode) Then
                    dt = Funzioni.ApriDataTable("SELECT * FROM Client WHERE F_PARIVA = '" & cus.VatCode.Replace("'", "''") & "'", NFILE_Tabelle)
                ElseIf Not String.IsNullOrEmpty(cus.FiscalCode) Then
                    dt = Funzioni.ApriDataTable("SELECT * FROM Client WHERE F_CODFIS = '" & cus.FiscalCode.Replace("'", "''") & "'", NFILE_Tabelle)
                End If
                If dt.Rows.Count = 0 Then
                    insertNew = True
                End If
            End If

            If insertNew Then

                ' The new code is the highest F_CODCLI plus 1, so an empty table starts at 1. The
                ' row is inserted holding only the code and the remote id, and the UPDATE below
                ' fills the rest.
                dt = Funzioni.ApriDataTable("SELECT MAX(F_CODCLI) AS Ultimo FROM Client", NFILE_Tabelle)

                idCliente = MyValInt(GetFieldNull(dt.Rows(0)("Ultimo"), 0)) + 1

                sql = " INSERT INTO CLIENT ( F_CODCLI, F___ESID ) VALUES ( "
                sql = sql & CStr(idCliente)
                sql = sql & " , " & CStr(cus.EServiceId)
                sql = sql & " ) "

                If EseguiSQL(sql, NFILE_Tabelle) = 0 Then
                    Logga("Cliente non aggiornato " & cus.EServiceId, LogType.Warn)
                    Return "Cliente non aggiornato " & cus.EServiceId
                End If

            Else
                idCliente = MyValInt(GetFieldNull(dt.Rows(0)("F_CODCLI"), 0))
            End If

            ' For an individual, F_RAGSOC is built as surname, a space, then first name, alongside
            ' the separate name columns; a company writes only F_RAGSOC.
            sql = " UPDATE CLIENT SET "
            If cus.IsIndividual Then
                sql = sql & " F___NOME = " & cp_ToStr("T", cus.FirstName, 40)
                sql = sql & " , F_COGNOM = " & cp_ToStr("T", cus.LastName, 40)
                sql = sql & " , F_RAGSOC = " & cp_ToStr("T", cus.LastName & " " & cus.FirstName, 40)
            Else
                sql = sql & " F_RAGSOC = " & cp_ToStr("T", cus.LastName, 40)
            End If

            sql = sql & " , F_VIACLI = " & cp_ToStr("T", cus.Address, 40)
            sql = sql & " , F_CITTAC = " & cp_ToStr("T", cus.City, 40)
            sql = sql & " , F_CAPCLI = " & cp_ToStr("T", cus.Zip, 5)
            sql = sql & " , F_PROCLI = " & cp_ToStr("T", cus.Province, 2)
            sql = sql & " , F_PARIVA = " & cp_ToStr("T", cus.VatCode, 16)
            sql = sql & " , F_TELEFO = " & cp_ToStr("T", cus.PhoneNumber, 50)
            sql = sql & " , F_NUMFAX = " & cp_ToStr("T", cus.FaxNumber, 50)
            sql = sql & " , F_CELLUL = " & cp_ToStr("T", cus.MobileNumber, 50)
            sql = sql & " , F__EMAIL = " & cp_ToStr("T", cus.eMail, 255)
            sql = sql & " , F_LUONAS = " & cp_ToStr("T", cus.BirthPlace, 50)
            sql = sql & " , F_DATNAS = " & cp_ToStr("D", cus.BirthDate, 0)
            sql = sql & " , F_CODFIS = " & cp_ToStr("T", cus.FiscalCode, 16)
            sql = sql & " , F_PRIVATO = " & cp_ToStr("L", cus.IsIndividual, 0)
            ' The remote privacy value is negated back to the local sign, so a remote 1 is stored
            ' as -1.
            sql = sql & " , F_PRIVACY = " & cp_ToStr("N", cus.Privacy * -1, 0)
            sql = sql & " , F___ESUP = " & cp_ToStr("D", Now, 0)
            sql = sql & " WHERE F_CODCLI = " & cp_ToStr("N", idCliente, 0)

            ' An UPDATE reporting zero rows removes a client inserted in this call through
            ' CancellaCliente, and the Catch below does the same; an existing client is left as it
            ' was.
            If EseguiSQL(sql, NFILE_Tabelle) > 0 Then
                Logga("Cliente " & idCliente & " ricevuto correttamente", LogType.Info)
            Else
                If insertNew Then CancellaCliente(idCliente)
                Logga("Cliente non aggiornato " & cus.EServiceId, LogType.Warn)
                Return "Cliente non aggiornato " & cus.EServiceId
            End If

        Catch ex As Exception
            Logga(ex.Message, LogType.Error)
            Logga("Cliente non aggiornato " & cus.EServiceId, LogType.Warn)
            If insertNew Then CancellaCliente(idCliente)
            Return "Cliente non aggiornato " & cus.EServiceId
        End Try

        Return ""

    End Function

    ''' <summary>
    ''' Downloads the pending dossiers (all of them, or the one given by eServiceId) and stores each
    ''' through PraticaRicevi. SetDossierDownloaded is called only when PraticaRicevi returned True;
    ''' a failure, or an exception in either call, is logged and the loop moves on.
    ''' </summary>
    Public Sub PraticheRicevi(Optional ByVal eServiceId As Long = 0)

        Dim eService As BRINENOR.DMS.WincarClient.DMS.Service1 = GetProxy(wsUserid, wsPassword)

        Dim dos As IList(Of BRINENOR.DMS.WincarClient.DMS.DossierWCDTO) = Nothing
        Try
            ' If fetching the list throws, dos stays Nothing and the run ends as if there were
            ' nothing to import.
            dos = eService.GetDossiersToDownload(matricolaWincar, eServiceId).DossierList
        Catch ex As Exception
            Logga(ex.Message, LogType.Error)
        End Try

        If dos Is Nothing Then
            Logga("Nessuna pratica da importare", LogType.Info)
            Exit Sub
        End If

        For Each dsr As BRINENOR.DMS.WincarClient.DMS.DossierWCDTO In dos

            Try
                If PraticaRicevi(dsr) Then
                    eService.SetDossierDownloaded(dsr.Id, matricolaWincar)
                End If

            Catch ex As Exception
                Logga(ex.Message, LogType.Error)
            End Try

        Next

    End Sub

    ''' <summary>
    ''' Stores one downloaded dossier. It finds or creates the CARVEI row and its PRATICA2
    ''' companion, stores the dossier's customer through ClienteRicevi, overwrites CARVEI, creates
    ''' or updates quote 1 in TESPRE, and replaces all inconveniences and RIGPRE lines. It returns
    ''' True only when every step succeeds. When a later write reports zero rows, a dossier created
    ''' in this call is removed with CancellaPratica; exceptions and the earlier exits do not remove
    ''' it.
    ''' </summary>
    Private Function PraticaRicevi(dos As BRINENOR.DMS.WincarClient.DMS.DossierWCDTO) As Boolean

        ' The default VAT keys and rates are used only when quote 1 has to be created.
        Dim defaultVat As VatValues = VatValues.GetDefaultValues()
        Dim id As Integer = 0

        Dim sql As String = String.Empty

        Dim insertNew As Boolean = False
        ' A dossier without a remote id cannot be matched later, so it is refused; the log text
        ' reads the plate, so the Vehicle object is expected to be present.
        If dos.EServiceId = 0 Then
            Logga("Pratica non aggiornata a causa di eServiceId = 0 - targa: " & dos.Vehicle.Plate, LogType.Warn)
            Return False
        End If

        Try

            Dim dt As DataTable = Funzioni.ApriDataTable("SELECT * FROM CARVEI WHERE F___ESID > 0 AND F___ESID = " & CStr(dos.EServiceId), NFILE_Archivi)
            If dt.Rows.Count = 0 Then
                ' The new dossier number is the highest F_NUMPRA plus 1, so an empty table starts
                ' at 1. The row is created with the remote id and F___ESTR True, so later
                ' downloads find it and PraticheInvia's F___ESTR <> 0 filter accepts it.
                dt = Funzioni.ApriDataTable("SELECT MAX(F_NUMPRA) AS Ultimo FROM CARVEI", NFILE_Archivi)

                id = MyValInt(GetFieldNull(dt.Rows(0)("Ultimo"), 0)) + 1

                sql = " INSERT INTO CARVEI ( F_NUMPRA, F___ESID, F_VALUTA, F_STAPRE, F_STAGRA, ID_SERVIZ , F___ESTR ) VALUES ( "
                sql = sql & cp_ToStr("N", id, 0)
                sql = sql & " , " & cp_ToStr("N", dos.EServiceId, 0)
                sql = sql & " , " & cp_ToStr("T", "Euro", 0)
                sql = sql & " , " & cp_ToStr("T", "S", 0)
                sql = sql & " , " & cp_ToStr("T", "S", 0)
                sql = sql & " , " & cp_ToStr("N", 1, 0)
                sql = sql & " , " & cp_ToStr("L", True, 0)
                sql = sql & " ) "

                If EseguiSQL(sql, NFILE_Archivi) = 0 Then
                    Logga("Non è stato possibile creare la pratica con eServiceId " & dos.EServiceId, LogType.Error)
                    Return False
                End If

                ' A dossier needs a PRATICA2 row as well; if it cannot be written the new CARVEI
                ' row stays in place and the dossier is refused.
                sql = " INSERT INTO PRATICA2 (F_NUMPRA) VALUES ( "
                sql = sql & cp_ToStr("N", id, 0)
                sql = sql & " ) "

                If EseguiSQL(sql, NFILE_Archivi) = 0 Then
                    Logga("Errore scrittura in PRATICA2 " & dos.EServiceId, LogType.Error)
                    Return False
                End If

                insertNew = True
            Else
                id = MyValInt(CStr(dt.Rows(0)("F_NUMPRA")))
                ' An existing dossier first gets its PRATICA2 row when it has none, with COUNT(*)
                ' reading 0 in that case.
                dt = Funzioni.ApriDataTable("SELECT COUNT(*) FROM PRATICA2 WHERE F_NUMPRA = " & id, NFILE_Archivi)
                If dt.Rows.Count = 0 OrElse CInt(dt.Rows(0)(0)) = 0 Then
                    sql = " INSERT INTO PRATICA2 (F_NUMPRA) VALUES ( "
                    sql = sql & cp_ToStr("N", id, 0)
                    sql = sql & " ) "

                    If EseguiSQL(sql, NFILE_Archivi) = 0 Then
                        Logga("Errore scrittura in PRATICA2 " & dos.EServiceId, LogType.Error)
                        Return False
                    End If

                End If

                dt = Funzioni.ApriDataTable("SELECT F___ESTR FROM CARVEI WHERE F_NUMPRA = " & id, NFILE_Archivi)
                ' An existing dossier whose F___ESTR reads false is refused, so dossiers not
                ' flagged for the service are never overwritten by a download.
                If GetFieldNull(dt.Rows(0)("F___ESTR"), 0).ToString.ToLower = "false" Then
                    ScriviLogESDL(-1, "Pratica non FGA; trasferimento interrotto", id)
                    Logga("Pratica " & id & " non FGA", LogType.Warn)
                    Return False
                End If

            End If

            'Gestione Cliente
            Dim resultCliente As String

            ' The customer must be stored first, because its local code is then found through its
            ' remote id and written into F_CODCLI. When no CLIENT row carries that remote id an
            ' exception is thrown, which the outer Catch reports as a generic error.
            resultCliente = ClienteRicevi(dos.Cliente)
            If resultCliente <> "" Then
                ScriviLogESDL(-1, "Cliente sulla pratica non ricevuto: " & resultCliente, id)
                Return False
            End If

            ' F___ESUP is stamped with the current time, so a freshly downloaded dossier is not
            ' picked up again by PraticheInvia's default selection.
            sql = " UPDATE CARVEI SET "

            sql = sql & " F___ESUP=" & cp_ToStr("D", Now, 0)
            sql = sql & " , F___ESTR=" & cp_ToStr("L", True, 0)
            sql = sql & " , F___ESNC=" & cp_ToStr("N", dos.NumeroCommessaSRV, 0)
            sql = sql & " , F___ESWC=" & cp_ToStr("N", dos.Id, 0)

            Dim dtClientePratica As DataTable = Funzioni.ApriDataTable("SELECT * FROM CLIENT WHERE F___ESID = " & dos.Cliente.EServiceId, NFILE_Tabelle)
            Using dtClientePratica
                If dtClientePratica.Rows.Count > 0 Then
                    sql = sql & " , F_CODCLI = " & cp_ToStr("N", dtClientePratica.Rows(0)("F_CODCLI"), 0)
                Else
                    'errore!!!!
                    ScriviLogESDL(-1, "EserviceId non presente sul cliente della pratica", id)
                    Throw New Exception("EserviceId non presente sul cliente della pratica")
                End If
            End Using

            Dim nome As String = String.Empty

            Dim cognome As String = String.Empty

            ' The company name field is built as surname then first name, dropping blank parts, so
            ' a company with only LastName keeps just that text.
            If Not String.IsNullOrEmpty(dos.Cliente.FirstName) AndAlso Not String.Equals(dos.Cliente.FirstName.Trim, "") Then
                nome = dos.Cliente.FirstName.Trim
            End If
            If Not String.IsNullOrEmpty(dos.Cliente.LastName) AndAlso Not String.Equals(dos.Cliente.LastName.Trim, "") Then
                cognome = dos.Cliente.LastName.Trim
            End If

            Dim ragSociale As String

            If Not String.IsNullOrEmpty(nome) Then
                ragSociale = String.Format("{0} {1}", cognome, nome)
            Else
                ragSociale = cognome
            End If

            sql = sql & " , F_RAGSOC = " & cp_ToStr("T", ragSociale, 30)
            sql = sql & " , F_VIACLI = " & cp_ToStr("T", dos.Cliente.Address, 30)
            sql = sql & " , F_CITTAC = " & cp_ToStr("T", dos.Cliente.City, 30)
            sql = sql & " , F_CAPCLI = " & cp_ToStr("T", dos.Cliente.Zip, 5)
            sql = sql & " , F_PROCLI = " & cp_ToStr("T", dos.Cliente.Province, 2)
            sql = sql & " , F_PARIVA = " & cp_ToStr("T", dos.Cliente.VatCode, 16)
            sql = sql & " , F_TELEFO = " & cp_ToStr("T", dos.Cliente.PhoneNumber, 30)
            sql = sql & " , F_CELLUL = " & cp_ToStr("T", dos.Cliente.MobileNumber, 50)
            sql = sql & " , F_CODFIS = " & cp_ToStr("T", dos.Cliente.FiscalCode, 16)
            sql = sql & " , F_DEASCL = " & cp_ToStr("T", dos.DescrizioneCompagnia, 25)
            sql = sql & " , F_AGECLI = " & cp_ToStr("T", dos.DescrizioneAgenzia, 20)
            sql = sql & " , F_NUMPOL = " & cp_ToStr("T", dos.NumeroPolizzaAssicurato, 20)
            sql = sql & " , F_DEASCO = " & cp_ToStr("T", dos.DescrizioneCompagniaControparte, 25)
            sql = sql & " , F_ACCETT = " & cp_ToStr("D", dos.DataAccettazione, 0)
            sql = sql & " , F_GES_VETCAR = " & cp_ToStr("D", dos.DataEntrataVeicolo, 0)
            sql = sql & " , F_DATACA = " & cp_ToStr("D", dos.DataIncarico, 10)
            sql = sql & " , F_GES_INILAV = " & cp_ToStr("D", dos.DataInizioLavori, 0)
            sql = sql & " , F_DTPRCO = " & cp_ToStr("D", dos.DataPrevCons, 10)
            sql = sql & " , F_GES_INVPRE = " & cp_ToStr("D", dos.DataRichAut, 0)
            sql = sql & " , F_DARICO = " & cp_ToStr("D", dos.DataRiconsegna, 0)
            sql = sql & " , F_DATASI = " & cp_ToStr("D", dos.DataSinistro, 0)
            sql = sql & " , F_GES_ENDLAV = " & cp_ToStr("D", dos.DataTermineLav, 0)
            sql = sql & " , F_DATAUT = " & cp_ToStr("D", dos.DataAut, 0)
            sql = sql & " , F_DATNEG = " & cp_ToStr("D", dos.DataAutNegata, 0)
            sql = sql & " , F_FUEL = " & cp_ToStr("N", dos.Vehicle.FuelLevelPerc, 0)
            ' Km and Pneumatici are written as text through the T type code, while the other
            ' counters use N.
            sql = sql & " , F_KIMVEI = " & cp_ToStr("T", dos.Vehicle.Km, 10)
            sql = sql & " , F_DASKVE = " & cp_ToStr("D", dos.Vehicle.LastRevisionDate, 0)
            sql = sql & " , F_CODMAR = " & cp_ToStr("N", dos.Vehicle.MakeCode, 0)
            sql = sql & " , F_DESMAR = " & cp_ToStr("T", dos.Vehicle.MakeDes, 30)
            sql = sql & " , F_CODMOD = " & cp_ToStr("N", dos.Vehicle.ModelCode, 0)
            sql = sql & " , F_DESMOD = " & cp_ToStr("T", dos.Vehicle.ModelDes, 70)
            sql = sql & " , F_PROPRO = " & cp_ToStr("T", dos.Vehicle.MVS, 30)
            sql = sql & " , F_DESCOL = " & cp_ToStr("T", dos.Vehicle.PaintColor, 20)
            sql = sql & " , F_TIPOVE = " & cp_ToStr("T", ConvertPaintType2XML(dos.Vehicle.PaintType), 0)
            sql = sql & " , F_TARGAV = " & cp_ToStr("T", dos.Vehicle.Plate, 10)
            sql = sql & " , F_DATIMM = " & cp_ToStr("D", dos.Vehicle.RegistrationDate, 0)
            sql = sql & " , F_CODVEI = " & cp_ToStr("N", dos.Vehicle.TypeCode, 0)
            sql = sql & " , F_GOMME = " & cp_ToStr("T", dos.Pneumatici, 3)
            sql = sql & " , F_CODVER = " & cp_ToStr("N", dos.Vehicle.VersionCode, 0)
            sql = sql & " , F_DESVER = " & cp_ToStr("T", dos.Vehicle.VersionDes, 70)
            sql = sql & " , F_TELAIO = " & cp_ToStr("T", dos.Vehicle.VinNumber, 25)
            sql = sql & " , F_IMPACC = " & cp_ToStr("V", dos.ImportoConcordato, 0)
            sql = sql & " , F_RICHIE = " & cp_ToStr("V", dos.ImportoRichiesto, 0)
            sql = sql & " , F_NUMSIN = " & cp_ToStr("T", dos.NumeroSinistro, 20)
            sql = sql & " , F_VALASS = " & cp_ToStr("V", dos.ValoreAssicurato, 0)
            sql = sql & " , F_PREANT = " & cp_ToStr("V", dos.ValoreCommerciale, 0)
            sql = sql & " , F_VALNUO = " & cp_ToStr("V", dos.ValoreNuovo, 0)
            sql = sql & " , F_PREREL = " & cp_ToStr("V", dos.ValoreRelitto, 0)
            sql = sql & " , F_AUTRIP = " & cp_ToStr("T", dos.Estimate.AuthorizationNumber, 20)

            ' This is the reverse of the upload mapping. Unknown remote states fall back to
            ' Preventivo here, while the upload side falls back to Accettato.
            Select Case dos.WorkOrderStatus
                Case WorkOrderStatus.Prenotato
                    sql = sql & " , F_CHIUS2 = " & CStr(enums.WinCarStatoPratica.Aperta)
                Case WorkOrderStatus.Preventivo
                    sql = sql & " , F_CHIUS2 = " & CStr(enums.WinCarStatoPratica.Preventivo)
                Case WorkOrderStatus.Consegnato
                    sql = sql & " , F_CHIUS2 = " & CStr(enums.WinCarStatoPratica.Consegnata)
                Case WorkOrderStatus.InConsegna
                    sql = sql & " , F_CHIUS2 = " & CStr(enums.WinCarStatoPratica.InConsegna)
                Case WorkOrderStatus.Inlavorazione
                    sql = sql & " , F_CHIUS2 = " & CStr(enums.WinCarStatoPratica.Lavorazione)
                Case WorkOrderStatus.Accettato
                    sql = sql & " , F_CHIUS2 = " & CStr(enums.WinCarStatoPratica.Accettazione)
                Case WorkOrderStatus.DaCollaudare
                    sql = sql & " , F_CHIUS2 = " & CStr(enums.WinCarStatoPratica.DaCollaudare)
                Case Else
                    sql = sql & " , F_CHIUS2 = " & CStr(enums.WinCarStatoPratica.Preventivo)
            End Select

            If dos.IdTipoPratica = 1 Then
                sql = sql & " , F_TPREVE = " & cp_ToStr("T", "M", 0)
            Else
                sql = sql & " , F_TPREVE = " & cp_ToStr("T", "C", 0)
            End If


            Dim authorName As String = ""

            ' IdAuthority is turned back into the Enti name; an unknown or missing id stores the
            ' literal Nessuna in F_CANALI.
            Dim dtAut As DataTable = Funzioni.ApriDataTable("SELECT F_ENT___ENTE FROM Enti WHERE F_ENT_____ID = " & cp_ToStr("N", dos.IdAuthority, 0), NFILE_ImpostaDat)

            If dtAut.Rows.Count > 0 Then
                authorName = GetFieldNull(dtAut.Rows(0)("F_ENT___ENTE"), 0)
            End If


            'gestione intermediario
            If authorName.Trim.Length > 0 Then
                sql = sql & " , F_CANALI = " & cp_ToStr("T", authorName, 0)
            Else
                sql = sql & " , F_CANALI = " & cp_ToStr("T", "Nessuna", 0)
            End If
            sql = sql & " WHERE F_NUMPRA = " & cp_ToStr("N", id, 0)

            If EseguiSQL(sql, NFILE_Archivi) = 0 Then
                Logga("Non è stato possibile creare la pratica con eServiceId " & dos.EServiceId, LogType.Error)
                If insertNew Then CancellaPratica(id)
                Return False
            End If

            'tespre
            Dim dtTesPre As DataTable = Funzioni.ApriDataTable("SELECT * FROM TESPRE WHERE ID_CODPRE = " & id, NFILE_Archivi)
            ' Quote 1 is created only when the dossier has no TESPRE row at all, seeded with the
            ' default VAT keys and rates, so the UPDATE below always has a row to change.
            If dtTesPre.Rows.Count = 0 Then

                sql = " INSERT INTO TESPRE ( ID_CODPRE, F_VALUTA, F_NUMPRE, F_CIVMAN, F_CIVRIC, F_CIVMAT, F_CIVVAR, F_IVAMAN, F_IVARIC, F_IVAMAT, F_IVAVAR) VALUES ( "
                sql = sql & cp_ToStr("N", id, 0)
                sql = sql & " , " & cp_ToStr("T", "Euro", 0)
                sql = sql & " , " & cp_ToStr("N", 1, 0)
                sql = sql & " , " & GetFieldNull(cp_ToStr("N", defaultVat.LabourVat.Key, 0), 0)
                sql = sql & " , " & GetFieldNull(cp_ToStr("N", defaultVat.PartsVat.Key, 0), 0)
                sql = sql & " , " & GetFieldNull(cp_ToStr("N", defaultVat.MaterialVat.Key, 0), 0)
                sql = sql & " , " & GetFieldNull(cp_ToStr("N", defaultVat.VariousVat.Key, 0), 0)
                sql = sql & " , " & GetFieldNull(cp_ToStr("V", defaultVat.LabourVat.Value, 0), 0)
                sql = sql & " , " & GetFieldNull(cp_ToStr("V", defaultVat.PartsVat.Value, 0), 0)
                sql = sql & " , " & GetFieldNull(cp_ToStr("V", defaultVat.MaterialVat.Value, 0), 0)
                sql = sql & " , " & GetFieldNull(cp_ToStr("V", defaultVat.VariousVat.Value, 0), 0)

                sql = sql & " ) "

                If EseguiSQL(sql, NFILE_Archivi) = 0 Then
                    Logga("Non è stato possibile creare la pratica con eServiceId " & dos.EServiceId, LogType.Error)
                    If insertNew Then CancellaPratica(id)
                    Return False
                End If
            End If

            sql = " UPDATE TESPRE SET "
            sql = sql & " F_COSTOR=" & cp_ToStr("V", dos.Estimate.BodyShopLabourHourCost, 0)
            sql = sql & " , F_COMPLE=" & cp_ToStr("V", dos.Estimate.Completion, 0)
            sql = sql & " , F_FINITU=" & cp_ToStr("V", dos.Estimate.FinishingPerc, 0)
            sql = sql & " , F_PERRIF=" & cp_ToStr("V", dos.Estimate.GarbageDisposalPerc, 0)

            ' One VAT pair derived from the labour percentage is used for labour, parts, material
            ' and various alike: its key goes to all four F_CIV columns and its rate to all four
            ' F_IVA columns.
            Dim labVat As KeyValuePair(Of Integer, Double) = VatValues.GetConcreteVatValue(dos.Estimate.LabourVatPerc)
            sql = sql & " , F_CIVMAN=" & cp_ToStr("N", labVat.Key, 0)
            sql = sql & " , F_IVAMAN=" & cp_ToStr("V", labVat.Value, 0)
            sql = sql & " , F_CIVRIC=" & cp_ToStr("N", labVat.Key, 0)
            sql = sql & " , F_IVARIC=" & cp_ToStr("V", labVat.Value, 0)
            sql = sql & " , F_CIVMAT=" & cp_ToStr("N", labVat.Key, 0)
            sql = sql & " , F_IVAMAT=" & cp_ToStr("V", labVat.Value, 0)
            sql = sql & " , F_CIVVAR=" & cp_ToStr("N", labVat.Key, 0)
            sql = sql & " , F_IVAVAR=" & cp_ToStr("V", labVat.Value, 0)


            sql = sql & " , F_TOTMAT=" & cp_ToStr("V", dos.Estimate.MaterialAmount, 0)
            sql = sql & " , F_MATAUT=" & cp_ToStr("L", dos.Estimate.MaterialAutomaticCalculate, 0)
            sql = sql & " , F_MATCON=" & cp_ToStr("V", dos.Estimate.MaterialHourAmountRif, 0)
            sql = sql & " , F_IIVAMAT=" & cp_ToStr("V", dos.Estimate.MaterialVatAmount, 0)

            sql = sql & " , F_COSTO2=" & cp_ToStr("V", dos.Estimate.MechanicalHourCost, 0)
            sql = sql & " , F_NOTE=" & cp_ToStr("T", dos.Estimate.Notes, 0)

            sql = sql & " , F_SUPPLE=" & cp_ToStr("V", dos.Estimate.SupplementPerc, 0)
            sql = sql & " , F_TEMANC = " & cp_ToStr("L", dos.Estimate.TempoDime > 0, 0)

            ' F_TEMANC becomes true whenever TempoDime is positive. If the service sent no
            ' anchoring code in that case, the code that the upload side sends for F_TEMANC is
            ' assumed, which maps to S; any code not listed is stored as N.
            If dos.Estimate.TempoDime > 0 And dos.Estimate.AncoraggioDime = 0 Then dos.Estimate.AncoraggioDime = 209572
            Select Case dos.Estimate.AncoraggioDime
                Case 209572
                    sql = sql & " , F_TIPOAN = " & cp_ToStr("T", "S", 0)
                Case 209569
                    sql = sql & " , F_TIPOAN = " & cp_ToStr("T", "A", 0)
                Case 209570
                    sql = sql & " , F_TIPOAN = " & cp_ToStr("T", "P", 0)
                Case 209571
                    sql = sql & " , F_TIPOAN = " & cp_ToStr("T", "T", 0)
                Case Else
                    sql = sql & " , F_TIPOAN = " & cp_ToStr("T", "N", 0)
            End Select
            sql = sql & " , F_TEMDIM=" & cp_ToStr("V", dos.Estimate.TempoDime, 0)
            sql = sql & " , F_NOLODI=" & cp_ToStr("V", dos.Estimate.CostoDime, 0)
            sql = sql & " , F_DOMTAR= -1 "

            sql = sql & " WHERE ID_CODPRE = " & cp_ToStr("N", id, 0)

            If EseguiSQL(sql, NFILE_Archivi) = 0 Then
                Logga("Non è stato possibile creare la pratica con eServiceId " & dos.EServiceId, LogType.Error)
                If insertNew Then CancellaPratica(id)
                Return False
            End If


            'inconvenienti
            Dim listaInconvenienti As New Dictionary(Of Long, Long)

            ' Inconveniences are replaced wholesale: existing rows are deleted and the received
            ' list is inserted with local ids 1, 2, 3 in received order. For an existing dossier,
            ' a failure after this delete is not undone here.
            EseguiSQL("DELETE FROM INCONVENIENTI WHERE F_INC_NUMPRA = " & id, NFILE_Archivi)

            If dos.Estimate.Inconveniences.Length > 0 Then

                Dim incId As Integer = 0
                For Each inc As InconvenienceWCDTO In dos.Estimate.Inconveniences
                    incId = incId + 1

                    sql = " INSERT INTO INCONVENIENTI ( F_INC_NUMPRA "
                    sql = sql & ",F_INC_INCOID,F_INC_DESCRI,F_INC_CHARGE"
                    sql = sql & ",F_INC___TIPO,F_INC__IDDMS"
                    sql = sql & " ) VALUES ( "
                    sql = sql & CStr(id)
                    ' IdWincar is overwritten on the DTO itself, so the dictionary entry added
                    ' below records the new local number.
                    inc.IdWincar = incId
                    sql = sql & " , " & cp_ToStr("N", inc.IdWincar, 0)
                    sql = sql & " , " & cp_ToStr("T", inc.Description, 250)
                    sql = sql & " , " & cp_ToStr("T", inc.Chargeable, 1)
                    sql = sql & " , " & cp_ToStr("T", inc.InconvenienceType, 1)
                    sql = sql & " , " & cp_ToStr("N", inc.Id, 1)
                    sql = sql & " ) "

                    If EseguiSQL(sql, NFILE_Archivi) = 0 Then
                        Logga("Non è stato possibile creare la pratica con eServiceId " & dos.EServiceId, LogType.Error)
                        If insertNew Then CancellaPratica(id)
                        Return False
                    End If

                    ' The dictionary maps each remote inconvenience Id to its new local id so
                    ' detail lines can be relinked. A repeated remote Id makes Add throw, which
                    ' ends in the outer Catch with False.
                    listaInconvenienti.Add(inc.Id, inc.IdWincar)
                Next
            End If

            'righpre
            EseguiSQL("DELETE FROM RIGPRE WHERE ID_CODPRE = " & id, NFILE_Archivi)

            ' RIGPRE lines, deleted just above, are inserted again in received order with F_ORDINE
            ' 1, 2, 3 and so on, and with the GUID received for each line.
            If dos.Estimate.Detail.Length > 0 Then

                Dim ordine As Integer = 0
                For Each det As DamageEstimateDetailWCDTO In dos.Estimate.Detail

                    sql = ""

                    ordine = ordine + 1

                    Dim f_incoid As Long = 0
                    ' F_INCOID takes the renumbered local inconvenience id; when IdLamentato
                    ' matches no received inconvenience it is 0.
                    If listaInconvenienti.ContainsKey(det.IdLamentato) Then
                        f_incoid = listaInconvenienti.Item(det.IdLamentato)
                    End If

                    sql = " INSERT INTO RIGPRE ( ID_CODPRE "
                    sql = sql & ",F_NUMPRE,F_ORDINE,F_CODAGR,F_NUMAUT"
                    sql = sql & ",F_CODGUI,F_DANNLA,F_DANNSR,F_DANNVE"
                    sql = sql & ",F_DESART,F_CODDIZ,F_SCONTO,F_INCOID"
                    sql = sql & ",F___NOTA,F_CITFON,F_PREZZO,F_QUANTI"
                    sql = sql & ",F_DESSIN,F_TEMPLA,F_TEMPME,F_TEMPSR"
                    sql = sql & ",F_TEMPVE,F___TIPO,F_TIPRIC,F_VALUTA"
                    sql = sql & ",F_STARIG,F_TIPRIG"

                    sql = sql & " ) VALUES ( "

                    sql = sql & CStr(id)
                    sql = sql & " , " & cp_ToStr("N", 1, 0)
                    sql = sql & " , " & cp_ToStr("N", ordine, 0)
                    sql = sql & " , " & cp_ToStr("N", det.AggregateCode, 0)
                    sql = sql & " , " & cp_ToStr("T", det.AuthorizationNumber, 20)
                    sql = sql & " , " & cp_ToStr("T", det.DamageEstimateDetailGuid.ToString, 36)
                    sql = sql & " , " & cp_ToStr("T", ConvertXML2Damage(det.DamageLA), 1)
                    sql = sql & " , " & cp_ToStr("T", ConvertXML2Damage(det.DamageSR), 1)
                    sql = sql & " , " & cp_ToStr("T", ConvertXML2Damage(det.DamageVE), 1)
                    sql = sql & " , " & cp_ToStr("T", det.Description, 50)
                    sql = sql & " , " & cp_ToStr("N", det.DictionaryCode, 0)
                    sql = sql & " , " & cp_ToStr("V", det.Discount1, 0)
                    sql = sql & " , " & cp_ToStr("N", f_incoid, 0)
                    sql = sql & " , " & cp_ToStr("T", det.Notes, 0)

                    'Controllo Prefisso ricambi WY
                    Dim f_citfon As String = det.PartNumber.Trim
                    Dim codiceWY As Boolean = False
                    ' The #WY# marker is put back on part numbers. For the four listed make codes
                    ' it needs the first check to accept the code and at least 7 characters, so an
                    ' accepted 1234567 becomes #WY#1234567. For other makes it needs the other
                    ' check to accept it and exactly 2 characters. F_TIPRIG is set to WY whenever
                    ' the check accepted the code, even when the length rule kept the marker off.
                    Select Case dos.Vehicle.MakeCode
                        Case 1002, 1042, 1063, 1133

                            codiceWY = RigoCodiceFiatWY(f_citfon)
                            If f_citfon.Length >= 7 AndAlso codiceWY Then
                                f_citfon = "#WY#" & f_citfon
                            End If

                        Case Else

                            codiceWY = RigoCodiceNonFiatWY(f_citfon)
                            If f_citfon.Length = 2 AndAlso codiceWY Then
                                f_citfon = "#WY#" & f_citfon
                            End If

                    End Select


                    sql = sql & " , " & cp_ToStr("T", f_citfon, 20)
                    sql = sql & " , " & cp_ToStr("V", det.Price, 0)
                    sql = sql & " , " & cp_ToStr("V", det.Quantity, 0)
                    sql = sql & " , " & cp_ToStr("T", ConvertXML2Lato(det.Side), 1)
                    sql = sql & " , " & cp_ToStr("V", det.TimeLA, 0)
                    sql = sql & " , " & cp_ToStr("V", det.TimeME, 0)
                    sql = sql & " , " & cp_ToStr("V", det.TimeSR, 0)
                    sql = sql & " , " & cp_ToStr("V", det.TimeVE, 0)
                    ' Chargeable G is stored as GA and anything else as RC, which is the reverse
                    ' of the upload mapping.
                    If det.Chargeable = "G" Then
                        sql = sql & " , " & cp_ToStr("T", "GA", 0)
                    Else
                        sql = sql & " , " & cp_ToStr("T", "RC", 0)
                    End If
                    sql = sql & " , " & cp_ToStr("T", ConvertXML2RecordType(det.RecordType), 0)
                    sql = sql & " , " & cp_ToStr("T", "Euro", 0)

                    ' RecordStatus maps back to A, M or C, and any other status stores an empty
                    ' F_STARIG.
                    Select Case det.RecordStatus
                        Case RecordStatus.[New]
                            sql = sql & " , " & cp_ToStr("T", "A", 0)
                        Case RecordStatus.Modified
                            sql = sql & " , " & cp_ToStr("T", "M", 0)
                        Case RecordStatus.Deleted
                            sql = sql & " , " & cp_ToStr("T", "C", 0)
                        Case Else
                            sql = sql & " , " & cp_ToStr("T", "", 0)
                    End Select

                    If codiceWY Then
                        sql = sql & " , " & cp_ToStr("T", "WY", 0)
                    Else
                        sql = sql & " , " & cp_ToStr("T", "", 0)
                    End If


                    sql = sql & " ) "

                    If sql <> "" Then
                        If EseguiSQL(sql, NFILE_Archivi) = 0 Then
                            Logga("Non è stato possibile creare la pratica con eServiceId " & dos.EServiceId, LogType.Error)
                            If insertNew Then CancellaPratica(id)
                            Return False
                        End If
                    End If

                Next

                ' A positive GarbageDisposalAmount adds one extra line after the details, priced
                ' at that amount with quantity 1; with three detail lines it gets F_ORDINE 4. It
                ' is only considered when Detail is not empty.
                If dos.Estimate.GarbageDisposalAmount > 0 Then

                    ordine = ordine + 1

                    sql = " INSERT INTO RIGPRE ( ID_CODPRE "
                    sql = sql & ",F_NUMPRE,F_ORDINE,F_CODGUI,F_DESART"
                    sql = sql & ",F_PREZZO,F_QUANTI,F___TIPO,F_TIPRIC"
                    sql = sql & ",F_VALUTA"
                    sql = sql & " ) VALUES ( "
                    sql = sql & CStr(id)
                    sql = sql & " , " & cp_ToStr("N", 1, 0)
                    sql = sql & " , " & cp_ToStr("N", ordine, 0)
                    sql = sql & " , " & cp_ToStr("T", Guid.NewGuid.ToString, 36)
                    ' The description quotes the received percentage in its text, so a 2 percent
                    ' rate reads Smalt.Rifiuti (2%) su Imponibile Totale.
                    sql = sql & " , " & cp_ToStr("T", "Smalt.Rifiuti (" & dos.Estimate.GarbageDisposalPerc & "%) su Imponibile Totale", 50)
                    sql = sql & " , " & cp_ToStr("V", dos.Estimate.GarbageDisposalAmount, 0)
                    sql = sql & " , " & cp_ToStr("V", 1, 0)
                    sql = sql & " , " & cp_ToStr("T", "VC", 0)
                    sql = sql & " , " & cp_ToStr("T", "S", 0)
                    sql = sql & " , " & cp_ToStr("T", "Euro", 0)
                    sql = sql & " ) "

                    If EseguiSQL(sql, NFILE_Archivi) = 0 Then
                        Logga("Non è stato possibile creare la pratica con eServiceId " & dos.EServiceId, LogType.Error)
                        If insertNew Then CancellaPratica(id)
                        Return False
                    End If

                End If

            End If

            ' Success is logged only after every insert has reported at least one row.
            ScriviLogESDL(2, "Pratica ricevuta correttamente", id)
            Logga("Pratica " & id & " ricevuta correttamente", LogType.Info)

        Catch ex As Exception
            ScriviLogESDL(-1, "Pratica non ricevuta a causa di un errore generico; contattare l'assistenza.", id)
            Logga(ex.Message, LogType.Error)
            Logga("Pratica non ricevuta " & dos.EServiceId, LogType.Info)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Asks the service for the user code; a failing call is logged and gives an empty string,
    ''' which PraticaInvia treats as a code that was never set.
    ''' </summary>
    Public Function UtenteRicevi() As String

        Dim eService As BRINENOR.DMS.WincarClient.DMS.Service1 = GetProxy(wsUserid, wsPassword)
        Dim usercode As String = String.Empty
        Try
            usercode = eService.GetDMS_User(matricolaWincar)
        Catch ex As Exception
            Logga(ex.Message, LogType.Error)
        End Try

        Return usercode

    End Function

    ''' <summary>
    ''' Parses with the current culture's date rules; text that does not parse gives a Nothing
    ''' Nullable instead of an exception, so the DTO date stays unset.
    ''' </summary>
    Private Function MyTryParseDate(value As String) As Nullable(Of DateTime)
        Dim dte As DateTime
        If DateTime.TryParse(value, dte) Then
            Return dte
        End If
        Return Nothing
    End Function

End Module
