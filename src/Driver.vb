' Runs as a command-line tool that validates workshop jobs and customers and syncs them through
' FunzioniWS. Main rotates the log first, then hands the raw command line to Execute, which runs
' each option in the order it appears. The apppath option calls Inizializza, which fills the path
' globals and reads the options into module-level variables that the later actions use.
' Configurazione and OpzioniSalva write those same variables back to the parameters ini. Every run
' ends in FineProgramma, whose End statement stops the process, so nothing after a call to it
' executes.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.IO

Module Driver

    'Variabili
    Public stringaLog As String = ""

    ''' <summary>
    ''' Fixed name of the current log in the startup folder; PulisciLog renames it to a dated copy
    ''' once it was last written on another day.
    ''' </summary>
    Public logFile As String = Application.StartupPath & "\wcDMSWebcar.log"

    ''' <summary>
    ''' Sets the ini and folder globals from appPath, then loads paths and options. If either step
    ''' reports failure, the process ends.
    ''' </summary>
    Public Sub Inizializza(ByVal appPath As String, ByVal impostaDatFullPath As String)

        Logga("Avvio Inizializzazione", LogType.Info)

        ' Set before the IniRead calls below, which read from this file.
        NFILE_ImpostaIni = appPath & "\Imposta.ini"

        ' An empty or missing PERCORSI key falls back to a subfolder of appPath; for example,
        ' appPath "C:\App" gives "C:\App\Archivi".
        Dim percorso As String = IniRead(NFILE_ImpostaIni, "PERCORSI", "Archivi", "", False)
        If percorso = "" Then
            percorso = appPath & "\Archivi"
        End If
        NPATH_Archivi = percorso

        Dim bandat As String = IniRead(NFILE_ImpostaIni, "PERCORSI", "Bandat", "", False)
        If bandat = "" Then
            bandat = appPath & "\Bandat"
        End If
        NPATH_Bandat = bandat

        ' Or evaluates both sides, so OpzioniLeggi runs even when PercorsiFile returns False.
        If Not PercorsiFile(appPath, impostaDatFullPath) Or Not OpzioniLeggi() Then
            FineProgramma()
        End If

    End Sub

    Public Sub Main()

        ' Runs before the first Logga so that a log left over from an earlier day is renamed
        ' before today's first line is written.
        PulisciLog()

        Logga("Avvio programma", LogType.Info)

        Try
            ' Command is the runtime's argument string. Any exception escaping Execute is logged
            ' here and ends the program.
            Execute(Command)
        Catch ex As Exception
            Logga(ex.Message, LogType.[Error])
            FineProgramma()
        End Try

    End Sub

    ''' <summary>
    ''' Dispatches options in command-line order. For example, "-apppath|C:\App@C:\App\Imposta.dat
    ''' -in" initializes first and then receives.
    ''' </summary>
    Public Sub Execute(CommandLine As String)

        Dim kvp As KeyValuePair(Of String, String)
        Logga("Inizio esecuzione con linea di comando = " & CommandLine, LogType.Info)
        Dim delimiterParameterStart = "-"c
        Dim delimiterParameterSeparator = "|"c

        ' Segments are split on "-" before "|", so no value may contain a hyphen: a path such as
        ' "C:\My-App" is cut at the hyphen. A space before the next "-" stays in a value, but is
        ' trimmed from an option that has none; a space inside a key stops it from matching.
        For Each parametro As String In CommandLine.Split({delimiterParameterStart})
            ' Only the first two "|" pieces are used; text after a second "|" is dropped. The key
            ' is not trimmed on this path.
            If Not String.IsNullOrEmpty(parametro) AndAlso parametro.Contains(delimiterParameterSeparator) Then
                Dim splitted = parametro.Split({delimiterParameterSeparator})
                kvp = New KeyValuePair(Of String, String)(splitted(0), splitted(1))
            ElseIf Not String.IsNullOrEmpty(parametro) Then
                Dim splitted = parametro.Split({delimiterParameterSeparator})
                kvp = New KeyValuePair(Of String, String)(splitted(0).Trim, String.Empty)
            End If
            ' Keys are lowercased before comparison, so "-IN" and "-in" behave alike.
            If Not String.IsNullOrEmpty(kvp.Key) Then
                If String.Equals(kvp.Key.ToLower(), "apppath") Then
                    ' The value must hold two paths joined by "@". Without one, parts(1) throws,
                    ' and Main logs the error and ends the run.
                    Dim parts = kvp.Value.Split({"@"c})
                    Inizializza(parts(0), parts(1))
                ElseIf kvp.Key.ToLower().Equals("config") Then
                    Configurazione()

                ElseIf kvp.Key.ToLower.Equals("in") Then
                    Ricevi()
                ElseIf kvp.Key.ToLower.Equals("out") Then
                    Invia()
                ElseIf kvp.Key.ToLower.Equals("allinout") Then
                    InviaRicevi()

                ElseIf kvp.Key.ToLower.Equals("sendcus") Then
                    AllineamentoClienti()

                ElseIf kvp.Key.ToLower.Equals("/test") Then
                    Test()
                ElseIf kvp.Key.ToLower.Equals("checkpratica") Then
                    ' MyValInt turns non-numeric text into 0. The error is logged, but the check
                    ' below still runs with 0.
                    Dim praticaId As Integer = MyValInt(kvp.Value)
                    If praticaId = 0 Then Logga("Numero pratica non corretto per il parametro checkpratica", LogType.[Error])
                    ' The default state Aperta is used, so a pratica that is found always gets at
                    ' least the Aperta message and the result is never empty.
                    Dim result = CheckPratica(praticaId)
                    If result <> "" Then
                        Logga(result, LogType.Warn)
                    End If
                ElseIf kvp.Key.ToLower.Equals("checkcliente") Then
                    Dim clienteId As Integer = MyValInt(kvp.Value)
                    If clienteId = 0 Then Logga("Codice cliente non corretto per il parametro checkcliente", LogType.[Error])
                    Dim result = CheckCliente(clienteId)
                    If result <> "" Then
                        Logga(result, LogType.Warn)
                    End If
                Else
                    ' The whole command line is logged, not just the unmatched key.
                    Logga("Parametro non riconosciuto: " & CommandLine, LogType.Warn)
                End If
            End If
        Next

        ' Reached after the last option, so a normal run also ends through End.
        FineProgramma()

    End Sub

    ''' <summary>
    ''' Returns True only when authentication yields a nonzero matricola and a non-empty partita
    ''' IVA. The earlier assignment to OpzioniLeggi is overridden by the later Return statements,
    ''' and any exception gives False.
    ''' </summary>
    Public Function OpzioniLeggi() As Boolean

        Try
            ' When the parameters ini is missing, every option keeps its current value, but the
            ' authentication check below still runs.
            If File.Exists(NFILE_ParametriIni) Then
                DMSServices = IniRead(NFILE_ParametriIni, "WCDMSWEBCAR", "DMSService", "", False)
                If DMSServices = "" Then
                    'Parametri non settato lo imposto dai settings
                    DMSServices = My.Settings.wcDMSWebcar_DMSServices
                End If

                DMSAccCode = IniRead(NFILE_ParametriIni, "WCDMSWEBCAR", "CodiceUtenteDMS", "", False)
                ' This always ends as MinutiSincronizzazioneDefault; no ini key is read for it
                ' here.
                MinutiSincronizzazione = 0
                If MinutiSincronizzazione = 0 Then MinutiSincronizzazione = MinutiSincronizzazioneDefault
                TentativiSincronia = MyValDec(IniRead(NFILE_ParametriIni, "WCDMSWEBCAR", "TentativiSincronia", "", False))
                ' Boolean.TryParse sets ProxyAttivo to False when the text is empty or not a
                ' boolean word.
                Boolean.TryParse(IniRead(NFILE_ParametriIni, "WCDMSWEBCAR", "ProxyAttivo", "", False), ProxyAttivo)
                ProxyUser = IniRead(NFILE_ParametriIni, "WCDMSWEBCAR", "ProxyUser", "", False)
                ProxyPwd = IniRead(NFILE_ParametriIni, "WCDMSWEBCAR", "ProxyPwd", "", False)
                ProxyDomain = IniRead(NFILE_ParametriIni, "WCDMSWEBCAR", "ProxyDomain", "", False)
                ProxyIp = IniRead(NFILE_ParametriIni, "WCDMSWEBCAR", "ProxyIp", "", False)
                ProxyPort = MyValInt(IniRead(NFILE_ParametriIni, "WCDMSWEBCAR", "ProxyPort", "", False))

                Dim checkEservice = IniRead(NFILE_ParametriIni, "WCDMSWEBCAR", "CheckPraticaEservice", "", False)
                ' Only an exact uppercase "S" enables it, which matches what OpzioniSalva writes;
                ' "s" gives False.
                If checkEservice = "S" Then
                    CheckPraticaEservice = True
                Else
                    CheckPraticaEservice = False
                End If

                ' Lowercasing lets the "ALLINOUT", "OUT" and "IN" codes written by OpzioniSalva
                ' map back to their labels. An unknown code leaves OperazioneSincronia unchanged.
                Dim operazione = IniRead(NFILE_ParametriIni, "WCDMSWEBCAR", "OperazioneSincronia", "", False).ToLower()
                If operazione = "allinout" Then
                    OperazioneSincronia = "Invio e Ricezione"
                ElseIf operazione = "out" Then
                    OperazioneSincronia = "Invio"
                ElseIf operazione = "in" Then
                    OperazioneSincronia = "Ricezione"
                End If

                ' These two flags come from application settings, not from the ini, and
                ' OpzioniSalva never writes them.
                If My.Settings.InvioClienti_CSV = "S" Then
                    blnInviaClientiCSV = True
                Else
                    blnInviaClientiCSV = False
                End If
                If My.Settings.InvioClienti_Service = "S" Then
                    blnInviaClientiServizio = True
                Else
                    blnInviaClientiServizio = False
                End If

                OpzioniLeggi = True
            End If

            GetAutenticazioneWincar()
            If matricolaWincar = 0 OrElse String.IsNullOrEmpty(partitaIvaWincar) Then
                Logga("Non è stato possibile leggere la matricola e/o la partita iva. Impossibile continuare", LogType.Warn)
                Return False
            End If

        Catch ex As Exception
            Logga(ex.Message, LogType.[Error])
            Return False
        Finally

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Writes the options back under the WCDMSWEBCAR section. A failure is only logged, so the
    ''' caller cannot tell whether the save happened.
    ''' </summary>
    Public Sub OpzioniSalva()

        Try

            IniWrite(NFILE_ParametriIni, "WCDMSWEBCAR", "DMSService", DMSServices, False)
            IniWrite(NFILE_ParametriIni, "WCDMSWEBCAR", "MinutiSincronizzazione", MinutiSincronizzazione, False)
            IniWrite(NFILE_ParametriIni, "WCDMSWEBCAR", "TentativiSincronia", TentativiSincronia, False)
            IniWrite(NFILE_ParametriIni, "WCDMSWEBCAR", "ProxyAttivo", ProxyAttivo, False)

            IniWrite(NFILE_ParametriIni, "WCDMSWEBCAR", "ProxyUser", ProxyUser, False)
            IniWrite(NFILE_ParametriIni, "WCDMSWEBCAR", "ProxyPwd", ProxyPwd, False)
            IniWrite(NFILE_ParametriIni, "WCDMSWEBCAR", "ProxyDomain", ProxyDomain, False)
            IniWrite(NFILE_ParametriIni, "WCDMSWEBCAR", "ProxyIp", ProxyIp, False)
            IniWrite(NFILE_ParametriIni, "WCDMSWEBCAR", "ProxyPort", ProxyPort, False)

            ' Writes "S" or "N", the pair that OpzioniLeggi reads back.
            If CheckPraticaEservice = False Then
                IniWrite(NFILE_ParametriIni, "WCDMSWEBCAR", "CheckPraticaEservice", "N", False)
            ElseIf CheckPraticaEservice = True Then
                IniWrite(NFILE_ParametriIni, "WCDMSWEBCAR", "CheckPraticaEservice", "S", False)
            End If

            ' Reverse of the mapping in OpzioniLeggi; a label matching none of the three writes
            ' nothing and leaves the old ini value in place.
            Dim operazione = OperazioneSincronia.ToLower()
            If operazione = "invio e ricezione" Then
                IniWrite(NFILE_ParametriIni, "WCDMSWEBCAR", "OperazioneSincronia", "ALLINOUT", False)
            ElseIf operazione = "invio" Then
                IniWrite(NFILE_ParametriIni, "WCDMSWEBCAR", "OperazioneSincronia", "OUT", False)
            ElseIf operazione = "ricezione" Then
                IniWrite(NFILE_ParametriIni, "WCDMSWEBCAR", "OperazioneSincronia", "IN", False)
            End If

        Catch ex As Exception
            Logga(ex.Message, LogType.[Error])
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Shows the Config dialog modally on top of other windows; the options are saved only when it
    ''' closes with OK.
    ''' </summary>
    Public Sub Configurazione()
        Logga("Configurazione", LogType.Info)

        Dim f As New Config
        f.TopMost = True
        If f.ShowDialog = DialogResult.OK Then
            OpzioniSalva()
        End If
        f.Close()
    End Sub

    ''' <summary>
    ''' Shows the Test dialog modally; its result is ignored.
    ''' </summary>
    Public Sub Test()
        Logga("Test", LogType.Info)
        Dim f As New Test
        f.TopMost = True
        f.ShowDialog()
        f.Close()
    End Sub

    Public Sub UtenteRicevi()

        Logga("UtenteRicevi ", LogType.Info)
        FunzioniWS.UtenteRicevi()

    End Sub

    ''' <summary>
    ''' Logs the id and delegates to PraticheRicevi.
    ''' </summary>
    Public Sub RiceviPratica(ByVal praticaEserviceId As Long)
        Logga("RiceviPratica " & praticaEserviceId, LogType.Info)
        FunzioniWS.PraticheRicevi(praticaEserviceId)
    End Sub

    ''' <summary>
    ''' Logs the id and delegates to ClientiRicevi.
    ''' </summary>
    Public Sub RiceviCliente(ByVal clienteEserviceId As Long)
        Logga("RiceviCliente " & clienteEserviceId, LogType.Info)
        FunzioniWS.ClientiRicevi(clienteEserviceId)
    End Sub

    ''' <summary>
    ''' Passes 0 as the id, unlike RiceviCliente and RiceviPratica, and receives customers before
    ''' pratiche.
    ''' </summary>
    Public Sub Ricevi()
        Logga("Ricevi", LogType.Info)
        FunzioniWS.ClientiRicevi(0)
        FunzioniWS.PraticheRicevi(0)
    End Sub

    ''' <summary>
    ''' Passes 0 as the id and False as the flag, the same flag InviaPratica uses.
    ''' </summary>
    Public Sub Invia()
        Logga("Invia", LogType.Info)
        FunzioniWS.PraticheInvia(0, False)
    End Sub

    Public Sub InviaPratica(ByVal praticaId As Long)
        Logga("InviaPratica " & praticaId, LogType.Info)
        FunzioniWS.PraticheInvia(praticaId, False)
    End Sub

    Public Sub InviaClienti(ByVal clienteId As Long)
        Logga("InviaClienti " & clienteId, LogType.Info)
        FunzioniWS.ClientiInvia(clienteId)
    End Sub

    ''' <summary>
    ''' Receives before sending.
    ''' </summary>
    Public Sub InviaRicevi()
        Logga("InviaRicevi", LogType.Info)
        Ricevi()
        Invia()
    End Sub

    ''' <summary>
    ''' Deletes the pratica's rows from four Archivi tables, detail rows in RIGPRE before their
    ''' TESPRE header. praticaId is a Long, so the concatenated SQL text is always a number.
    ''' </summary>
    Public Sub CancellaPratica(ByVal praticaId As Long)
        Logga("CancellaPratica " & praticaId, LogType.Info)
        EseguiSQL("DELETE FROM RIGPRE WHERE ID_CODPRE = " & praticaId, NFILE_Archivi)
        EseguiSQL("DELETE FROM TESPRE WHERE ID_CODPRE = " & praticaId, NFILE_Archivi)
        EseguiSQL("DELETE FROM INCONVENIENTI WHERE F_INC_NUMPRA = " & praticaId, NFILE_Archivi)
        EseguiSQL("DELETE FROM CARVEI WHERE F_NUMPRA = " & praticaId, NFILE_Archivi)
    End Sub

    ''' <summary>
    ''' Customers live in NFILE_Tabelle, a different file from the pratica tables in NFILE_Archivi.
    ''' </summary>
    Public Sub CancellaCliente(ByVal clienteId As Integer)

        Logga("CancellaCliente " & clienteId, LogType.Info)
        EseguiSQL("DELETE FROM CLIENT WHERE F_CODCLI = " & clienteId, NFILE_Tabelle)

    End Sub

    ''' <summary>
    ''' Builds a newline-separated list of missing data, where an empty string means the pratica
    ''' passes. For example, pratica 12 lacking only a plate gives the header line followed by
    ''' "Targa veicolo".
    ''' </summary>
    Public Function CheckPratica(ByVal numPra As Long, Optional ByVal statoPratica As enums.WinCarStatoPratica = enums.WinCarStatoPratica.Aperta) As String

        Logga("CheckPratica", LogType.Info)

        Dim result As String = ""
        Dim resultCliente As String = ""
        Dim dt As DataTable
        ' Checks only that the company record exists; its message is still combined with the
        ' pratica checks.
        dt = ApriDataTable("SELECT * FROM SERVIZ", NFILE_Archivi)
        If dt.Rows.Count = 0 Then
            If result <> "" Then result &= vbNewLine
            result &= "Impossibile leggere l'anagrafica azienda"
        End If

        dt = ApriDataTable("SELECT * FROM CARVEI WHERE F_NUMPRA = " & numPra, NFILE_Archivi)
        If dt.Rows.Count = 0 Then
            If result <> "" Then result &= vbNewLine
            result &= "Pratica " & numPra & " non trovata."
            ' Returns early without the header and without logging, and keeps any SERVIZ message
            ' found above.
            Return result
        Else
            Dim codCli As Integer = MyValInt(GetFieldNull(dt.Rows(0)("F_CODCLI"), 0))
            If codCli = 0 Then
                If result <> "" Then result &= vbNewLine
                result &= "Cliente non anagrafizzato sulla pratica"
            Else

                ' Kept apart and appended after the pratica header, so the customer part keeps its
                ' own header.
                resultCliente = CheckCliente(codCli, statoPratica)

            End If

            ' The flag is compared as text, so only a value whose string form is "false" counts as
            ' not FGA.
            If GetFieldNull(dt.Rows(0)("F___ESTR"), 0).ToString.ToLower = "false" Then
                If result <> "" Then result &= vbNewLine
                result &= "Pratica non FGA"
            End If

            If GetFieldNull(dt.Rows(0)("F_DATACA"), 0).ToString() = "" Then
                If result <> "" Then result &= vbNewLine
                result &= "Data inserimento"
            End If

            If GetFieldNull(dt.Rows(0)("F_KIMVEI"), 0) = "" Then
                If result <> "" Then result &= vbNewLine
                result &= "Chilometri veicolo"
            End If

            If GetFieldNull(dt.Rows(0)("F_TELAIO"), 0) = "" Then
                If result <> "" Then result &= vbNewLine
                result &= "Telaio veicolo"
            End If

            If GetFieldNull(dt.Rows(0)("F_TARGAV"), 0).ToString = "" Then
                If result <> "" Then result &= vbNewLine
                result &= "Targa veicolo"
            End If

            If GetFieldNull(dt.Rows(0)("F_DESMOD"), 0) = "" Then
                If result <> "" Then result &= vbNewLine
                result &= "Descrizione veicolo (modello)"
            End If

            ' In Aperta state a message is always added. Every other state instead requires the
            ' acceptance and planned delivery dates.
            Select Case statoPratica
                Case enums.WinCarStatoPratica.Aperta
                    If result <> "" Then result &= vbNewLine
                    result &= "Non è possibile inviare la commessa in stato Aperta"
                Case Else
                    If GetFieldNull(dt.Rows(0)("F_ACCETT"), 0).ToString = "" Then
                        If result <> "" Then result &= vbNewLine
                        result &= "Data accettazione"
                    End If
                    If GetFieldNull(dt.Rows(0)("F_DTPRCO"), 0).ToString = "" Then
                        If result <> "" Then result &= vbNewLine
                        result &= "Data prevista consegna"
                    End If
            End Select


        End If
        ' Reached only when the pratica row exists; only preventivo number 1 is checked.
        dt = Funzioni.ApriDataTable("SELECT * FROM TESPRE WHERE ID_CODPRE = " & numPra & " AND F_NUMPRE = 1", NFILE_Archivi)
        If dt.Rows.Count = 0 Then
            If result <> "" Then result &= vbNewLine
            result &= "Preventivo non presente"
        End If

        dt = Funzioni.ApriDataTable("SELECT * FROM Inconvenienti WHERE F_INC_NUMPRA = " & numPra, NFILE_Archivi)
        If dt.Rows.Count = 0 Then
            If result <> "" Then result &= vbNewLine
            result &= "Nessun inconveniente presente sul preventivo"
        End If

        ' Counts rows of preventivo 1 that are not of type SR and have no inconveniente (F_INCOID
        ' = 0); any count above 0 adds a message.
        dt = Funzioni.ApriDataTable("SELECT COUNT(*) AS NUMERO FROM RIGPRE WHERE ID_CODPRE = " & numPra & " AND F_NUMPRE = 1 AND F_TIPRIG <> 'SR' AND F_INCOID=0", NFILE_Archivi)
        If Val(dt.Rows(0)("NUMERO")) > 0 Then
            If result <> "" Then result &= vbNewLine
            result &= "Sono presenti nel preventivo delle righe senza alcun inconveniente abbinato"
        End If

        ' Only the pratica's own problems get this header and this log entry; CheckCliente has
        ' already logged its part.
        If result <> "" Then
            result = "La pratica " & numPra & " contiene le seguenti mancanze/omissioni:" & vbNewLine & result
            Logga(result, LogType.Warn)
        End If

        If resultCliente <> "" Then
            If result <> "" Then result &= vbNewLine
            result &= resultCliente
        End If

        If result = "" Then
            Logga("Check pratica OK", LogType.Info)
        End If

        Return result
    End Function

    ''' <summary>
    ''' The required fields depend on statoPratica. Accettazione checks name, phone, address, CAP
    ''' and privacy; Aperta checks name and phone; every other state checks name and privacy.
    ''' </summary>
    Public Function CheckCliente(ByVal codCli As Long, Optional ByVal statoPratica As enums.WinCarStatoPratica = enums.WinCarStatoPratica.Aperta) As String

        Logga("CheckCliente", LogType.Info)

        Dim result As String = ""
        Dim dt As DataTable
        dt = ApriDataTable("SELECT * FROM CLIENT WHERE F_CODCLI = " & codCli, NFILE_Tabelle)
        ' A missing customer returns a fixed message with no header and no log entry.
        If dt.Rows.Count = 0 Then
            If result <> "" Then result &= vbNewLine
            result = "Cliente non presente in anagrafica"
            Return result
        Else
            Select Case statoPratica
                Case enums.WinCarStatoPratica.Accettazione
                    ' Private customers need both surname and first name; others need only the
                    ' company name.
                    If CBool(GetFieldNull(dt.Rows(0)("F_PRIVATO"), 0)) Then
                        If GetFieldNull(dt.Rows(0)("F_COGNOM"), 0) = "" Then
                            If result <> "" Then result &= vbNewLine
                            result &= "Cognome"
                        End If
                        If GetFieldNull(dt.Rows(0)("F___NOME"), 0) = "" Then
                            If result <> "" Then result &= vbNewLine
                            result &= "Nome"
                        End If
                    Else
                        If GetFieldNull(dt.Rows(0)("F_RAGSOC"), 0) = "" Then
                            If result <> "" Then result &= vbNewLine
                            result &= "Ragione Sociale"
                        End If
                    End If
                    ' Any one of phone, fax or mobile is enough; the message appears only when all
                    ' three are empty.
                    If GetFieldNull(dt.Rows(0)("F_TELEFO"), 0) = "" AndAlso GetFieldNull(dt.Rows(0)("F_NUMFAX"), 0).ToString = "" AndAlso GetFieldNull(dt.Rows(0)("F_CELLUL"), 0).ToString = "" Then
                        If result <> "" Then result &= vbNewLine
                        result &= "Contatto telefonico"
                    End If
                    If GetFieldNull(dt.Rows(0)("F_VIACLI"), 0) = "" Then
                        If result <> "" Then result &= vbNewLine
                        result &= "Indirizzo"
                    End If
                    If GetFieldNull(dt.Rows(0)("F_CAPCLI"), 0) = "" Then
                        If result <> "" Then result &= vbNewLine
                        result &= "CAP"
                    End If
                    ' Val turns an empty or non-numeric value into 0, so such a value counts as
                    ' missing privacy.
                    If CInt(Val(GetFieldNull(dt.Rows(0)("F_PRIVACY"), 0).ToString)) = 0 Then
                        If result <> "" Then result &= vbNewLine
                        result &= "Privacy"
                    End If
                Case enums.WinCarStatoPratica.Aperta
                    If CBool(GetFieldNull(dt.Rows(0)("F_PRIVATO"), 0)) Then
                        If GetFieldNull(dt.Rows(0)("F_COGNOM"), 0) = "" Then
                            If result <> "" Then result &= vbNewLine
                            result &= "Cognome"
                        End If
                        If GetFieldNull(dt.Rows(0)("F___NOME"), 0) = "" Then
                            If result <> "" Then result &= vbNewLine
                            result &= "Nome"
                        End If
                    Else
                        If GetFieldNull(dt.Rows(0)("F_RAGSOC"), 0) = "" Then
                            If result <> "" Then result &= vbNewLine
                            result &= "Ragione Sociale"
                        End If
                    End If
                    If GetFieldNull(dt.Rows(0)("F_TELEFO"), 0) = "" AndAlso GetFieldNull(dt.Rows(0)("F_NUMFAX"), 0) = "" AndAlso GetFieldNull(dt.Rows(0)("F_CELLUL"), 0) = "" Then
                        If result <> "" Then result &= vbNewLine
                        result &= "Contatto telefonico"
                    End If
                Case Else
                    If CBool(GetFieldNull(dt.Rows(0)("F_PRIVATO"), 0)) Then
                        If GetFieldNull(dt.Rows(0)("F_COGNOM"), 0) = "" Then
                            If result <> "" Then result &= vbNewLine
                            result &= "Cognome"
                        End If
                        If GetFieldNull(dt.Rows(0)("F___NOME"), 0) = "" Then
                            If result <> "" Then result &= vbNewLine
                            result &= "Nome"
                        End If
                    Else
                        If GetFieldNull(dt.Rows(0)("F_RAGSOC"), 0) = "" Then
                            If result <> "" Then result &= vbNewLine
                            result &= "Ragione Sociale"
                        End If
                    End If
                    If CInt(Val(GetFieldNull(dt.Rows(0)("F_PRIVACY"), 0).ToString)) = 0 Then
                        If result <> "" Then result &= vbNewLine
                        result &= "Privacy"
                    End If
            End Select
        End If

        dt = Nothing

        ' The header carries the code. For example, customer 7 with no CAP yields "Il cliente con
        ' codice 7 contiene le seguenti mancanze/omissioni:" followed by "CAP".
        If result <> "" Then
            result = "Il cliente con codice " & codCli & " contiene le seguenti mancanze/omissioni:" & vbNewLine & result
            Logga(result, LogType.Warn)
        Else
            Logga("Check cliente OK", LogType.Info)
        End If

        Return result

    End Function

    ''' <summary>
    ''' Returns the Boolean from PraticheInvia, called with the flag set to True, unlike
    ''' InviaPratica.
    ''' </summary>
    Function EliminaPratica(praticaId As Long) As Boolean

        Logga("EliminaPratica " & praticaId, LogType.Info)
        Return FunzioniWS.PraticheInvia(praticaId, True)

    End Function

    ''' <summary>
    ''' Execute's sendcus option uses the default OnlyPrivacy = True and discards the returned text,
    ''' so there it only reaches the log.
    ''' </summary>
    Function AllineamentoClienti(Optional OnlyPrivacy As Boolean = True) As String

        Logga("AllineamentoClienti", LogType.Info)

        Dim result = FunzioniWS.AllineamentoClienti(OnlyPrivacy)
        result = "Procedura di allineamento terminata: " & vbNewLine & result

        Logga(result, LogType.Info)

        Return result

    End Function

    ''' <summary>
    ''' Logs and returns the count that FunzioniWS.ClientiSenzaPrivacy reports.
    ''' </summary>
    Function ClientiSenzaPrivacy() As Integer

        Logga("ClientiSenzaPrivacy", LogType.Info)

        Dim result = FunzioniWS.ClientiSenzaPrivacy
        Logga("Clienti senza Privacy: " & vbNewLine & result, LogType.Info)

        Return result

    End Function

    ''' <summary>
    ''' End stops the process at once, so callers such as Inizializza and Execute never continue
    ''' past this call.
    ''' </summary>
    Public Sub FineProgramma()

        Logga("Fine programma", LogType.Info)

        End

    End Sub

    ''' <summary>
    ''' Rotates and prunes the logs, and any error is only logged.
    ''' </summary>
    Public Sub PulisciLog()
        Try
            Dim di As New IO.DirectoryInfo(Application.StartupPath())
            If IO.File.Exists(logFile) Then
                Dim fle As New FileInfo(logFile)
                ' Only the day of the year is compared, so a log last written on the same day a
                ' year earlier is not rotated.
                If fle.LastWriteTime.DayOfYear <> Now.DayOfYear Then
                    ' The dated name replaces "/" in the short date, so a date written d/m/y
                    ' becomes wcDMSWebcar_d-m-y.log. An existing file with that name is deleted
                    ' first, because Rename fails when the target exists.
                    File.Delete(Application.StartupPath + "\" + "wcDMSWebcar_" + Replace(fle.LastWriteTime.ToShortDateString(), "/", "-") + ".log")
                    Rename(logFile, Application.StartupPath + "\" + "wcDMSWebcar_" + Replace(fle.LastWriteTime.ToShortDateString(), "/", "-") + ".log")
                End If
            End If
            ' The pattern also matches the current log, which the name test below excludes.
            Dim aryFi As FileInfo() = di.GetFiles("wcDMSWebcar" & "*.log")
            For i As Integer = 0 To aryFi.Length - 1
                Dim LogDay = aryFi(i).Name.Split("_"c)
                ' A name without "_" is deleted unless it is the current log.
                If LogDay.Length = 1 Then
                    If Not aryFi(i).Name.Equals("wcDMSWebcar.log", StringComparison.OrdinalIgnoreCase) Then IO.File.Delete(aryFi(i).FullName)
                Else
                    Dim LogFileDate As Date
                    ' Rebuilds the date by reversing "-" to "/" and parses it with the current
                    ' culture; a name that does not parse is kept.
                    If Date.TryParse(LogDay(1).Replace(aryFi(i).Extension, "").Replace("-", "/"), LogFileDate) Then
                        ' With LogQueueDays = 7, files dated more than seven days before today are
                        ' deleted.
                        If LogFileDate < Now.Date.AddDays(My.Settings.LogQueueDays * -1) Then
                            IO.File.Delete(aryFi(i).FullName)
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            Logga(ex.Message, LogType.[Error])
        End Try
    End Sub

End Module
