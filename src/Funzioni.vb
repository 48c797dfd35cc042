' Gathers module-level helpers used across the program: a logger, conversion of values into Jet
' SQL literals, Jet OLE DB queries and commands, INI access through kernel32, and mappings between
' single letters and enums for damage, side, record type and paint. SQL is built by joining
' cp_ToStr results and is passed to ApriDataTable or EseguiSQL, which log the connection string
' and text through Logga before running it. Neither raises on database errors; both log the
' message and return an empty table or 0, so callers must test the result. Shared state lives in
' variables such as logFile, stringaLog, NFILE_Archivi, NFILE_wcDBF and the authentication fields,
' which these methods read or overwrite.
Imports System.Runtime.InteropServices

Module Funzioni

    ''' <summary>
    ''' Each log line contains the member name, produced by ToString, not its number, so renaming a
    ''' member changes the log text.
    ''' </summary>
    Public Enum LogType
        Info = 0
        Warn = 1
        Debug = 2
        Fatal = 3
        [Error] = 4
    End Enum

    ''' <summary>
    ''' Writes the same text to logFile and to stringaLog: Now in the current culture, the level
    ''' name in brackets, an arrow, the message and a closing CRLF. WriteAllText with True appends
    ''' and creates the file if it is missing. An IO failure here is not caught and reaches the
    ''' caller.
    ''' </summary>
    Public Sub Logga(ByVal messaggio As String, ByVal tipo As LogType)
        messaggio = Now & " [" & tipo.ToString & "] -> " & messaggio & vbCrLf
        My.Computer.FileSystem.WriteAllText(logFile, messaggio, True)
        ' Each message already ends with CRLF and another CRLF goes between entries, so entries in
        ' stringaLog are separated by a blank line.
        If stringaLog = "" Then
            stringaLog = messaggio
        Else
            stringaLog = stringaLog & vbCrLf & messaggio
        End If
    End Sub

    ''' <summary>
    ''' Returns its argument unchanged, so callers get back the text they passed.
    ''' </summary>
    Public Function GetErrorFromException(ByVal except As String) As String
        Return except
    End Function

    'Valorizza tipo NULL
    Public Function GetFieldNull(ByVal field As Object, Optional ByVal lunghezza As Integer = 0) As String
        ' Turns a database field into trimmed text. It is meant for values read from DataRow
        ' cells, where a missing value is DBNull.
        Dim tipo As String

        ' Here field is DBNull, and its type name lowercases to dbnull, so this branch yields an
        ' empty string.
        If field Is DBNull.Value Then
            tipo = field.GetType.Name.ToString.ToLower
            If tipo = "boolean" OrElse tipo = "int64" OrElse tipo = "int32" OrElse tipo = "int16" Then
                Return "0"
            ElseIf tipo = "dbnull" Then
                Return ""
            Else
                Return String.Empty
            End If
        End If

        ' A Nothing field is not DBNull, so it reaches ToString and raises an exception. A
        ' lunghezza of 0 or less means no limit. Otherwise the trimmed text is cut to lunghezza
        ' characters, so "  ABCDEF " with 3 gives ABC. Shorter text comes back whole.
        If lunghezza > 0 AndAlso field.ToString.Trim.Length >= lunghezza Then
            Return field.ToString.Trim.Substring(0, lunghezza)
        Else
            Return field.ToString.Trim
        End If

    End Function


    ''' <summary>
    ''' Turns a value into a piece of Jet SQL chosen by the type code T, and the result is joined
    ''' straight into SQL text by ScriviLogESUL, ScriviLogESDL and the code checks. Each branch
    ''' fills Res and the final CStr converts it, except the L branch, which returns directly. An
    ''' exception inside a branch is replaced by a neutral value in the Catch.
    ''' </summary>
    Public Function cp_ToStr(ByVal T As String, ByVal Var As Object, Optional ByVal lunghezza As Integer = 0) As String

        Dim Res As Object = Nothing

        Try
            Select Case T
                Case "T" 'Character
                    ' Nothing gives an empty literal. Otherwise the text is cut to lunghezza
                    ' characters when that is positive, and each single quote is doubled so it
                    ' stays inside the literal, so l'auto becomes 'l''auto'.
                    If Var Is Nothing Then
                        Res = "''"
                    Else
                        Dim cvar As String = CStr(Var)
                        'se è specificata la lunghezza allora prendo solo una parte della stringa
                        If lunghezza > 0 Then
                            cvar = Left(cvar, lunghezza)
                        End If
                        Res = "'" & Replace(cvar, "'", "''") & "'"
                    End If

                Case "L" 'Boolean
                    ' Nothing stores False, which falls through to the final CStr and gives the
                    ' text False, not 0. S, 1, -1 and TRUE give -1, the value Jet uses for true;
                    ' values are trimmed, and S and TRUE match in any case. Everything else gives
                    ' 0.
                    If Var Is Nothing Then
                        Res = False
                    Else
                        If Var.ToString.Trim.ToUpper = "S" Or Var.ToString.Trim = "1" Or Var.ToString.Trim = "-1" Or Var.ToString.Trim.ToUpper = "TRUE" Then
                            Res = -1
                            Return CStr(Res)
                        Else
                            Return "0"
                        End If
                    End If

                Case "D" 'Date/Time  

                    ' Nothing, text that IsDate rejects, and dates before 1900 or after 2200 all
                    ' give the unquoted NULL keyword. Valid dates become a Jet #...# literal in
                    ' month/day/year order. The slashes and colon are escaped so the culture's
                    ' separators do not replace them.
                    If Var Is Nothing Then
                        Res = "NULL"
                    Else
                        If Not IsDate(Var) Then
                            Res = "NULL"
                        Else
                            Dim d As Date = CDate(Var)
                            'solve y2k problem
                            If d < #1/1/1900# Or d > #1/1/2200# Then
                                Res = "NULL"
                            Else
                                ' A time is written only when the hour or minute is not zero, so
                                ' midnight, and values with only seconds, produce the date alone.
                                ' Seconds are never written.
                                If d.Hour > 0 Or d.Minute > 0 Then
                                    Res = "#" & Format(d, "MM\/dd\/yyyy") & " " & Format(d, "HH\:mm") & "#"
                                    Res = Replace(CStr(Res), ".", ":")
                                Else
                                    Res = "#" & Format(d, "MM\/dd\/yyyy") & "#"

                                End If

                            End If
                        End If
                    End If

                Case "N" 'numeric
                    ' Nothing gives 0, and DBNull or blank text give "0". The trimmed text is then
                    ' set to use a dot as decimal mark. If it holds both a comma and a dot, the
                    ' commas are dropped as thousands separators, so 1,234.50 becomes 1234.50. A
                    ' comma alone becomes the decimal point, so 12,5 becomes 12.5. The text is not
                    ' checked to be numeric, so non-numeric input passes through.
                    If Var Is Nothing Then
                        Res = 0
                    Else
                        If IsDBNull(Var) Or Trim(CStr(Var)) = "" Then
                            Var = "0"
                        End If

                        Res = Trim(CStr(Var))
                        If InStr(Res, ",") > 0 Then
                            If InStr(Res, ".") > 0 Then
                                Res = Replace(Res, ",", "")
                            Else
                                Res = Replace(Res, ",", ".")
                            End If
                        End If
                        ' Format(0, ".") is compared with a dot. When it differs, each occurrence
                        ' of its result in the text is replaced with a dot.
                        If Not Format(0, ".") = "." Then
                            Res = Trim(Replace(Res, Format(0, "."), "."))
                        End If
                    End If

                ' Follows the same steps, with the same results, as the N branch.
                Case "V"
                    If Var Is Nothing Then
                        Res = 0
                    Else
                        If IsDBNull(Var) Or Trim(CStr(Var)) = "" Then
                            Var = "0"
                        End If
                        Res = Trim(CStr(Var))
                        If InStr(Res, ",") > 0 Then
                            If InStr(Res, ".") > 0 Then
                                Res = Replace(Res, ",", "")
                            Else
                                Res = Replace(Res, ",", ".")
                            End If
                        End If
                        If Not Format(0, ".") = "." Then
                            Res = Trim(Replace(Res, Format(0, "."), "."))
                        End If
                    End If
                    'numeric (evita problemi caratteri inutili inseriti dall'utente)
                Case "S"
                    ' Nothing, DBNull and blank become 0. CDec parses the value with the current
                    ' culture, and the format keeps exactly two decimals with no grouping, so 7
                    ' becomes 7.00; a comma from the culture is then changed to a dot. Text that
                    ' CDec cannot parse raises an error, which the Catch turns into 0.
                    If Var Is Nothing Then
                        Res = 0
                    Else
                        If IsDBNull(Var) Or Trim(CStr(Var)) = "" Then
                            Var = "0"
                        End If
                        Res = String.Format("{0:###########0.00}", CDec(Var))
                        Res = CStr(Res).Replace(",", ".")
                    End If


                ' Unlike the other numeric codes there is no Nothing test. Trim of Nothing gives
                ' an empty string, so Nothing is treated as 0. Dots are changed to the result of
                ' Format(0, ".") before formatting with #0.00, and afterwards any occurrence of
                ' that result is changed back to a dot.
                Case "ANIA"
                    If Trim(CStr(Var)) = "" Then
                        Var = "0"
                    End If
                    Res = Trim(Replace(CStr(Var), ".", Format(0, ".")))
                    Res = Format(Res, "#0.00")
                    If Not Format(0, ".") = "." Then
                        Res = Trim(Replace(CStr(Res), Format(0, "."), "."))
                    Else
                        Res = Trim(CStr(Res))
                    End If

                ' Unknown codes give the value through CStr, with no quoting.
                Case Else 'carattere
                    Res = Var
            End Select

        Catch ex As Exception
            ' The fallback values match each branch's Nothing case, except L, which gives 0 here
            ' instead of False. ANIA and unknown codes are not listed, so Res keeps whatever it
            ' held when the error was raised.
            Select Case T
                Case "T"
                    Res = "''"
                Case "L"
                    Res = 0
                Case "D"
                    Res = "NULL"
                Case "N", "S", "V"
                    Res = 0 'se argomento non passato o se dà errore son 0
            End Select
        End Try

        Return CStr(Res)

    End Function

    ''' <summary>
    ''' Valorizza il datateble
    ''' </summary>
    ''' <param name="sql">Query da eseguire</param>
    ''' <param name="NomeMDB">NFILE_SISTEMA</param>
    ''' <returns>System.Data.DataTable</returns>
    ''' <remarks></remarks>
    Public Function ApriDataTable(ByVal Sql As String, ByVal NomeMDB As String) As System.Data.DataTable
        ' The adapter opens and closes its own connection during Fill. On any error the message is
        ' logged at Error level and the table is still returned, empty or partly filled, so
        ' callers must check Rows.Count and should not expect an exception.
        Dim dt As New System.Data.DataTable
        Try
            Using dta As New System.Data.OleDb.OleDbDataAdapter(Sql, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + NomeMDB + ";User Id=admin;Password=;")
                Logga("Database: " & dta.SelectCommand.Connection.ConnectionString, LogType.Debug)
                Logga("Esecuzione query: " & Sql, LogType.Debug)
                dta.Fill(dt)
            End Using
            Return dt
        Catch ex As Exception
            Logga(ex.Message, LogType.Error)
            Return dt
        End Try

    End Function

    ''' <summary>
    ''' Esegue query SQL sul database Wincar
    ''' </summary>
    ''' <param name="sql">Query da eseguire</param>
    ''' <param name="strFileMDB">File database.</param>
    ''' <returns>Integer.</returns>
    ''' <remarks></remarks>
    Public Function EseguiSQL(ByVal sql As String, ByVal strFileMDB As String) As Integer
        ' Runs one statement inside a transaction and returns the count from ExecuteNonQuery.
        ' Failures are logged, not thrown. The result stays 0 when the error comes before
        ' ExecuteNonQuery, while an error raised by Commit leaves the count already set. The Using
        ' block disposes the connection on every path.
        Dim NumRecAffected As Integer = 0

        Using conn As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFileMDB & ";User Id=admin;Password=;")
            Logga("Database: " & conn.ConnectionString, LogType.Debug)
            Logga("Esecuzione query: " & sql, LogType.Debug)
            Dim cmd As New System.Data.OleDb.OleDbCommand
            cmd.Connection = conn

            Try
                ' The connection must be open before BeginTransaction, which needs an open
                ' connection.
                conn.Open()
                Dim tran As System.Data.OleDb.OleDbTransaction = conn.BeginTransaction()
                cmd.Connection = conn
                cmd.Transaction = tran
                cmd.CommandText = sql
                NumRecAffected = cmd.ExecuteNonQuery()
                tran.Commit()
                tran.Dispose()
                cmd.Dispose()
                conn.Close()
            Catch ex As Exception
                Logga(ex.Message, LogType.Error)
            End Try
        End Using

        Return NumRecAffected

    End Function

    ''' <summary>
    ''' Versione alternativa, senza Dispose. Torna il return!
    ''' </summary>
    ''' <param name="sql">Query da eseguire</param>
    ''' <param name="strFileMDB">File database.</param>
    ''' <remarks></remarks>
    Public Function EseguiSQL2(ByVal sql As String, ByVal strFileMDB As String) As Integer
        ' Does the same as EseguiSQL, with the same result, but the command is not disposed and
        ' the connection is not closed by name. The Using block still disposes the connection when
        ' it ends.
        Dim NumRecAffected As Integer = 0

        Using conn As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFileMDB & ";User Id=admin;Password=;")
            Logga("Database: " & conn.ConnectionString, LogType.Debug)
            Logga("Esecuzione query: " & sql, LogType.Debug)
            Dim cmd As New System.Data.OleDb.OleDbCommand
            cmd.Connection = conn

            Try
                conn.Open()
                Dim tran As System.Data.OleDb.OleDbTransaction = conn.BeginTransaction()
                cmd.Connection = conn
                cmd.Transaction = tran
                cmd.CommandText = sql
                NumRecAffected = cmd.ExecuteNonQuery()
                tran.Commit()
                tran.Dispose()
            Catch ex As Exception
                Logga(ex.Message, LogType.Error)
            End Try
        End Using

        Return NumRecAffected

    End Function

    ''' <summary>
    ''' Scrive file di log
    ''' </summary>
    ''' <param name="esito">-1 come errore / 1 ok</param>
    ''' <param name="messaggio">messaggio ESUL</param>
    ''' <param name="intNumPra">Numero Auto</param>
    ''' <returns>Intero</returns>
    ''' <remarks></remarks>
    Public Function ScriviLogESUL(ByVal esito As Short, ByVal messaggio As String, ByVal intNumPra As Integer) As Integer
        ' Builds a history entry stamped with the current day and time in day/month/year order. It
        ' is added in front of the F___ESUL column of the CARVEI row whose F_NUMPRA equals
        ' intNumPra, in the NFILE_Archivi database. cp_ToStr with T doubles any quotes in
        ' messaggio, so the entry stays a single SQL literal.
        Dim dataprov As String = Format(Now, "dd/MM/yyyy - HH:mm") & " -> " & messaggio & vbCrLf
        Dim Returned As Integer
        Dim sql As String = ""
        ' An esito of -1 increments F___ESTN, and any other value resets it to 0. F___ESOK
        ' receives esito as a number in both cases. Jet's + gives NULL when one side is NULL, so
        ' IIF writes the entry alone while the column is still empty.
        If esito = -1 Then
            sql = "UPDATE CARVEI SET F___ESTN = F___ESTN + 1, F___ESOK = " & cp_ToStr("N", esito, 0) & ", F___ESUL = IIF(F___ESUL IS NULL," & cp_ToStr("T", dataprov, 0) & ", " & cp_ToStr("T", dataprov, 0) & "+F___ESUL) WHERE F_NUMPRA = " & intNumPra
        Else
            sql = "UPDATE CARVEI SET F___ESTN = 0, F___ESOK = " & cp_ToStr("N", esito, 0) & ", F___ESUL = IIF(F___ESUL IS NULL," & cp_ToStr("T", dataprov, 0) & ", " & cp_ToStr("T", dataprov, 0) & "+F___ESUL) WHERE F_NUMPRA = " & intNumPra
        End If
        EseguiSQL(sql, NFILE_Archivi)
        Return Returned
    End Function

    ''' <summary>
    ''' Does the same as ScriviLogESUL but adds the entry in front of F___ESDL. The column update is
    ''' built once in sqlAdd and put into either statement.
    ''' </summary>
    Public Function ScriviLogESDL(ByVal esito As Short, ByVal messaggio As String, ByVal intNumPra As Integer) As Integer
        Dim dataprov As String = Format(Now, "dd/MM/yyyy - HH:mm") & " -> " & messaggio & vbCrLf
        Dim Returned As Integer
        Dim sql As String = ""
        Dim sqlAdd As String
        sqlAdd = " F___ESDL = IIF(F___ESDL IS NULL," & cp_ToStr("T", dataprov, 0) & ", " & cp_ToStr("T", dataprov, 0) & "+F___ESDL) "

        If esito = -1 Then
            sql = "UPDATE CARVEI SET F___ESTN = F___ESTN + 1, F___ESOK = " & cp_ToStr("N", esito, 0) & ", " & sqlAdd & " WHERE F_NUMPRA = " & intNumPra
        Else
            sql = "UPDATE CARVEI SET F___ESTN = 0, F___ESOK = " & cp_ToStr("N", esito, 0) & ", " & sqlAdd & " WHERE F_NUMPRA = " & intNumPra
        End If
        EseguiSQL(sql, NFILE_Archivi)
        Return Returned
    End Function


    '*********************** Funzioni INI ************************

    '------------------------- Funzioni di basso livello -------------------------

    ' La funzione GetPrivateProfileString torna la posizione in cui è stata
    ' copiata la stringa letta all'interno del buffer ReturnStr
    Private Declare Auto Function GetPrivateProfileString Lib "kernel32.dll" ( _
        ByVal lpApplicationName As String, _
        ByVal lpKeyName As String, _
        ByVal lpDefault As String, _
        ByVal lpReturnedString As String, _
        ByVal nSize As Int32, _
        ByVal lpFileName As String) As Int32
    ' La funzione WritePrivateProfileString torna 0 se errore
    Private Declare Auto Function WritePrivateProfileString Lib "kernel32.dll" ( _
        ByVal lpApplicationName As String, _
        ByVal lpKeyName As String, _
        ByVal lpString As String, _
        ByVal lpFileName As String) As Int32

    '------------------------- Funzioni di alto livello -------------------------

    ' Legge una chiave del file INI
    Friend Function IniRead( _
        ByVal Filename As String, _
        ByVal Section As String, _
        ByVal Key As String, _
        Optional ByVal lpDefault As String = "", _
        Optional ByVal bRaiseError As Boolean = False) As String

        ' Crea il buffer per ottenere il valore della chiave...
        Dim ReturnedValue As String = New String(CChar(" "), 255)
        ' ...e lo riempie con la lettura della funzione che accede all'INI
        Dim ActualSize As Int32 = GetPrivateProfileString( _
            Section, Key, lpDefault, ReturnedValue, ReturnedValue.Length, Filename)

        ' Se c'è stato un errore genera una eccezione
        If ActualSize = 0 AndAlso bRaiseError Then
            ' Reached only when bRaiseError is set and nothing was copied. A missing key with a
            ' non-empty lpDefault copies the default and raises no error, while an existing key
            ' with an empty value copies nothing and counts as an error. Values longer than the
            ' 255-character buffer come back cut short without an error. The file check only picks
            ' the message text.
            Dim errMsg As String
            If Not System.IO.File.Exists(Filename) Then
                errMsg = "Impossibile trovare il file " & Filename
            Else
                errMsg = "Impossibile eseguire l'operazione: " & _
                    "la sezione o la chiave sono errate oppure " & _
                    "l'accesso al file non è consentito"
            End If
            Throw New Exception(errMsg)
        End If

        ' Ritorna la porzione di stringa effettivamente ottenuta
        Return ReturnedValue.Substring(0, ActualSize)
    End Function

    ' Scrive una chiave in un file INI
    Friend Function IniWrite( _
        ByVal Filename As String, _
        ByVal Section As String, _
        ByVal Key As String, _
        ByVal Value As String, _
        Optional ByVal bRaiseError As Boolean = False) As Boolean

        ' Registra il valore, e recupera il risultato che indica se c'è stato un errore
        Dim ReturnValue As Int32 = WritePrivateProfileString(Section, Key, Value, Filename)

        ' Se c'è stato un errore, genera una eccezione
        If ReturnValue = 0 And bRaiseError Then
            ' Raised only when bRaiseError is set and the API returned 0; otherwise the caller
            ' just gets False. The file check only picks the message, since writing can also fail
            ' on a file that exists.
            Dim errMsg As String
            If Not System.IO.File.Exists(Filename) Then
                errMsg = "Impossibile trovare il file " & Filename
            Else
                errMsg = "Impossibile eseguire l'operazione: " & _
                    "accesso al file non consentito"
            End If
            Throw New Exception(errMsg)
        End If

        ' Ritorna un valore Boolean che indica il successo dell'operazione
        Return (ReturnValue <> 0)
    End Function


    ''' <summary>
    ''' Fills the shared matricolaWincar, wsUserid, partitaIvaWincar and wsPassword from the Serviz
    ''' table. They are cleared first, so after a failure, which is logged and not thrown, they hold
    ''' 0 and empty strings, or whatever values were set before the error.
    ''' </summary>
    Public Sub GetAutenticazioneWincar()
        matricolaWincar = 0
        wsUserid = ""
        partitaIvaWincar = ""
        wsPassword = ""
        Try
            Using conn As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Percorsi.NFILE_Archivi & ";User Id=admin;Password=;")
                conn.Open()
                Using cmd As New System.Data.OleDb.OleDbCommand("SELECT F_MATRICOLA, F_PARIVA FROM Serviz", conn)
                    Using r As System.Data.OleDb.OleDbDataReader = cmd.ExecuteReader()
                        If r.HasRows Then
                            ' Each row overwrites the values, so when there are several rows the
                            ' last one read is kept. wsUserid is the number padded on the left
                            ' with zeros to 10 characters, so 1234 gives 0000001234. The password
                            ' is the F_PARIVA text as stored.
                            While r.Read()
                                matricolaWincar = CInt(r(0))
                                wsUserid = Right("0000000000" & matricolaWincar.ToString, 10)
                                partitaIvaWincar = CStr(r(1))
                                wsPassword = partitaIvaWincar
                            End While
                        Else
                            ' An empty table is turned into an exception so it goes through the
                            ' same logging path as connection errors.
                            Throw New Exception("No rows found in query: SELECT F_MATRICOLA, F_PARIVA FROM Serviz")
                        End If
                    End Using
                End Using
                conn.Close()
            End Using
        Catch ex As Exception
            Logga(ex.Message, LogType.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Reduces the damage levels to one letter: every light level and both alignment levels give L,
    ''' medium levels give M, high levels give G, replacement gives S, and any other value gives a
    ''' single space.
    ''' </summary>
    Public Function ConvertDamage2DB(ByVal Damage As BRINENOR.DMS.WincarClient.DMS.DamageLevel) As String
        Select Case Damage
            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageAligneamentToPoint5
                Return "L"
            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageAligneamentToPoint6
                Return "L"
            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageLightHigh
                Return "L"
            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageLightLow
                Return "L"
            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageLightMed
                Return "L"

            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageMediumHigh
                Return "M"
            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageMediumLow
                Return "M"
            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageMediumMed
                Return "M"

            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageHighHigh
                Return "G"
            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageHighLow
                Return "G"
            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageHighMed
                Return "G"

            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageReplace
                Return "S"
            Case Else
                Return " "
        End Select
    End Function

    ''' <summary>
    ''' Reverses ConvertDamage2DB by picking the Med level of each group. A round trip therefore
    ''' loses the Low and High detail and turns alignment levels into DamageLightMed. Matching is
    ''' case-sensitive: any unknown letter, a lower-case letter, a space or an empty string gives
    ''' DamageReplace.
    ''' </summary>
    Public Function ConvertDamage2XML(ByVal strDamage As String) As BRINENOR.DMS.WincarClient.DMS.DamageLevel
        Select Case strDamage
            'Light
            Case "L"
                Return BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageLightMed
            'M
            Case "M"
                Return BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageMediumMed
                'g
            Case "G"
                Return BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageHighMed
            Case "S"
                Return BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageReplace
            Case Else
                Return BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageReplace
        End Select

    End Function

    ''' <summary>
    ''' The input is trimmed and upper-cased before matching, so " a " gives AggregatePart. Empty or
    ''' blank text gives None, and every other letter, including O, gives Operation. A Nothing
    ''' argument fails on Trim.
    ''' </summary>
    Public Function ConvertRecordType2XML(ByVal recordType As String) As BRINENOR.DMS.WincarClient.DMS.RecordType
        Select Case recordType.Trim.ToUpper
            Case "A"
                Return BRINENOR.DMS.WincarClient.DMS.RecordType.AggregatePart
            Case "S"
                Return BRINENOR.DMS.WincarClient.DMS.RecordType.SinglePart
            Case ""
                Return BRINENOR.DMS.WincarClient.DMS.RecordType.None
            Case Else
                Return BRINENOR.DMS.WincarClient.DMS.RecordType.Operation
        End Select
    End Function

    ''' <summary>
    ''' Operation gives O, which ConvertRecordType2XML maps back to Operation, so the four listed
    ''' values survive a round trip. Unknown values give an empty string, which maps back to None.
    ''' </summary>
    Public Function ConvertXML2RecordType(ByVal recordType As BRINENOR.DMS.WincarClient.DMS.RecordType) As String
        Select Case recordType
            Case BRINENOR.DMS.WincarClient.DMS.RecordType.AggregatePart
                Return "A"
            Case BRINENOR.DMS.WincarClient.DMS.RecordType.None
                Return ""
            Case BRINENOR.DMS.WincarClient.DMS.RecordType.SinglePart
                Return "S"
            Case BRINENOR.DMS.WincarClient.DMS.RecordType.Operation
                Return "O"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Gives the same letter as ConvertDamage2DB for every value.
    ''' </summary>
    Public Function ConvertXML2Damage(ByVal damage As BRINENOR.DMS.WincarClient.DMS.DamageLevel) As String
        Select Case damage
            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageAligneamentToPoint5
                Return "L"
            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageAligneamentToPoint6
                Return "L"
            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageLightHigh
                Return "L"
            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageLightLow
                Return "L"
            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageLightMed
                Return "L"

            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageMediumHigh
                Return "M"
            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageMediumLow
                Return "M"
            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageMediumMed
                Return "M"

            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageHighHigh
                Return "G"
            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageHighLow
                Return "G"
            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageHighMed
                Return "G"

            Case BRINENOR.DMS.WincarClient.DMS.DamageLevel.DamageReplace
                Return "S"
            Case Else
                Return " "
        End Select
    End Function


    Public Function ConvertLato2XML(ByVal strLato As String) As BRINENOR.DMS.WincarClient.DMS.Side
        ' This is a case-insensitive substring test, and D is checked first. A value containing
        ' both letters, such as "BRINENOR", gives Dx. Empty or Nothing gives None.
        If InStr(1, strLato, "D", CompareMethod.Text) > 0 Then
            Return BRINENOR.DMS.WincarClient.DMS.Side.Dx
        ElseIf InStr(1, strLato, "S", CompareMethod.Text) > 0 Then
            Return BRINENOR.DMS.WincarClient.DMS.Side.Sx
        Else
            Return BRINENOR.DMS.WincarClient.DMS.Side.None
        End If

    End Function

    ''' <summary>
    ''' None, NoSide and any other value all give a single space, which ConvertLato2XML reads back
    ''' as None. NoSide therefore does not survive a round trip.
    ''' </summary>
    Public Function ConvertXML2Lato(ByVal lato As BRINENOR.DMS.WincarClient.DMS.Side) As String
        Select Case lato
            Case BRINENOR.DMS.WincarClient.DMS.Side.None
                Return " "
            Case BRINENOR.DMS.WincarClient.DMS.Side.Sx
                Return "S"
            Case BRINENOR.DMS.WincarClient.DMS.Side.Dx
                Return "D"
            Case BRINENOR.DMS.WincarClient.DMS.Side.NoSide
                Return " "
            Case Else
                Return " "
        End Select
    End Function

    Public Function ConvertPaintType2XML(ByVal paintType As BRINENOR.DMS.WincarClient.DMS.PaintType) As String
        'P Pastello
        'D Doppio strato
        'M Mic.Metallizzato monostrato
        'I Mic.Metallizzato doppio strato

        Dim returnedType As String
        ' The single-layer and double-layer variants of metallized paint both give M, and those of
        ' micalized paint both give I. A value not listed leaves returnedType as Nothing, and that
        ' is what the function returns.
        Select Case paintType
            Case BRINENOR.DMS.WincarClient.DMS.PaintType.PastelSingleLayer
                returnedType = "P"
            Case BRINENOR.DMS.WincarClient.DMS.PaintType.PastelDoubleLayer
                returnedType = "D"
            Case BRINENOR.DMS.WincarClient.DMS.PaintType.MetallizedDoubleLayer, BRINENOR.DMS.WincarClient.DMS.PaintType.MetallizedSingleLayer
                returnedType = "M"
            Case BRINENOR.DMS.WincarClient.DMS.PaintType.MicalizedDoubleLayer, BRINENOR.DMS.WincarClient.DMS.PaintType.MicalizedSingleLayer
                returnedType = "I"
        End Select
        Return returnedType

    End Function

    Public Function ConvertXML2PaintType(ByVal paintType As String) As BRINENOR.DMS.WincarClient.DMS.PaintType
        Select Case paintType
            Case "P"
                Return BRINENOR.DMS.WincarClient.DMS.PaintType.PastelSingleLayer
            Case "D"
                Return BRINENOR.DMS.WincarClient.DMS.PaintType.PastelDoubleLayer
            Case "M"
                Return BRINENOR.DMS.WincarClient.DMS.PaintType.MetallizedDoubleLayer
            Case "I"
                Return BRINENOR.DMS.WincarClient.DMS.PaintType.MicalizedDoubleLayer
        End Select

    End Function


#Region "Rigenerazione Codice Wincar"


    ''' <summary>
    ''' Ricostruisce il codice articolo Wincar
    ''' </summary>
    ''' <param name="codice">Codice articolo Wincar</param>
    ''' <returns>True = codice corretto</returns>
    ''' <remarks></remarks>
    Public Function RigoCodiceFiatWY(ByVal codice As String) As Boolean
        ' Checks that a code exists in the Descrizioni table of NFILE_wcDBF. The code is split at
        ' fixed positions: characters 1-2, 3-4, 5 and 6-7, plus character 8 when the code is
        ' longer than 7. These are compared with GROUP1 to GROUP5.
        Dim ret As Boolean = False

        Dim dt As System.Data.DataTable

        Dim Codice_Gruppo As String
        Dim Codice_Prodotto As String
        Dim Codice_Esecuzione As String
        Dim Codice_PM As String
        Dim Codice_Nazione As String

        ' For example, AB12C34D gives AB, 12, C, 34 and D, while AB12C34 gives the same first four
        ' parts and # for GROUP5. For short codes Mid returns shorter or empty parts instead of
        ' failing.
        Codice_Gruppo = Mid(codice, 1, 2)
        Codice_Prodotto = Mid(codice, 3, 2)
        Codice_Esecuzione = Mid(codice, 5, 1)
        Codice_PM = Mid(codice, 6, 2)
        Codice_Nazione = "#"
        If codice.Length > 7 Then Codice_Nazione = Mid(codice, 8, 1)

        Dim sql As String = " SELECT COUNT(*) AS Numero FROM Descrizioni "
        sql = sql & " WHERE GROUP1 = " & cp_ToStr("T", Codice_Gruppo, 0)
        sql = sql & " AND GROUP2 = " & cp_ToStr("T", Codice_Prodotto, 0)
        sql = sql & " AND GROUP3 = " & cp_ToStr("T", Codice_Esecuzione, 0)
        sql = sql & " AND GROUP4 = " & cp_ToStr("T", Codice_PM, 0)
        sql = sql & " AND GROUP5 = " & cp_ToStr("T", Codice_Nazione, 0)

        dt = ApriDataTable(sql, NFILE_wcDBF)

        ' ApriDataTable returns an empty table when the query fails, so a database error and an
        ' unknown code both give False.
        If dt.Rows.Count > 0 AndAlso CInt(GetFieldNull(dt.Rows(0)("Numero"), 0)) > 0 Then
            ret = True
        End If

        Return ret
    End Function


    ''' <summary>
    ''' Ricostruisce il codice articolo Wincar per marche diverse dalla Fiat
    ''' </summary>
    ''' <param name="codice">Codice articolo Wincar</param>
    ''' <returns>True = codice corretto</returns>
    ''' <remarks></remarks>
    Public Function RigoCodiceNonFiatWY(ByVal codice As String) As Boolean
        ' Compares the whole code with GROUP1 only, without splitting it, and applies the same
        ' COUNT rule as RigoCodiceFiatWY.
        Dim ret As Boolean = False

        Dim dt As System.Data.DataTable

        Dim Codice_Gruppo As String

        Codice_Gruppo = codice

        Dim sql As String = " SELECT COUNT(*) AS Numero FROM Descrizioni "
        sql = sql & " WHERE GROUP1 = " & cp_ToStr("T", Codice_Gruppo, 0)

        dt = ApriDataTable(sql, NFILE_wcDBF)

        If dt.Rows.Count > 0 AndAlso CInt(GetFieldNull(dt.Rows(0)("Numero"), 0)) > 0 Then
            ret = True
        End If

        Return ret
    End Function


#End Region

#Region "Conversione stringhe"
    ''' <summary>
    ''' TryParse sets VarValue to 0 when parsing fails, so invalid, empty, Nothing or out-of-range
    ''' text returns 0 instead of raising. For example, 12abc gives 0.
    ''' </summary>
    Public Function MyValInt(value As String) As Integer
        Dim VarValue As Integer = 0
        Integer.TryParse(value, VarValue)
        Return VarValue
    End Function

    ''' <summary>
    ''' Follows the same rule for Long: text that is not a whole number, or is out of range, gives
    ''' 0.
    ''' </summary>
    Public Function MyValLong(value As String) As Long
        Dim VarValue As Long = 0
        Long.TryParse(value, VarValue)
        Return VarValue
    End Function


    ''' <summary>
    ''' Parsing uses the current culture, so the decimal and grouping separators depend on the
    ''' machine's settings. Text that fails to parse gives 0.
    ''' </summary>
    Public Function MyValDouble(value As String) As Double
        Dim VarValue As Double = 0
        Double.TryParse(value, VarValue)
        Return VarValue
    End Function

    ''' <summary>
    ''' Parses with the current culture, like MyValDouble, and returns 0 on failure.
    ''' </summary>
    Public Function MyValDec(value As String) As Decimal
        Dim VarValue As Decimal = 0
        Decimal.TryParse(value, VarValue)
        Return VarValue
    End Function

#End Region


End Module
