Imports System.Reflection
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' An installation folder laid out by stubs/jet/new-installation.sh, with helpers to put rows in
''' its archives, read them back and start the program in it as a user does.
''' </summary>
Public Class Installation

    ''' <summary>
    ''' Folder of the test assembly. Start and Host find the program, HostExample.exe and
    ''' wcDMSWebcar.log here, so every installation writes to one shared log.
    ''' </summary>
    Public Shared ReadOnly Bin As String = Path.GetDirectoryName(GetType(Installation).Assembly.Location)
    ''' <summary>
    ''' Goes five levels up from Bin and makes the path absolute: for a Bin of /a/b/c/d/e/f this
    ''' gives /a, where the installation script is looked up.
    ''' </summary>
    Public Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(Bin, "../../../../.."))
    Public ReadOnly Folder As String
    Public ReadOnly Tabelle As String
    Public ReadOnly Archivi As String
    Public ReadOnly ParametriIni As String

    Public Sub New(Optional ByVal dmsService As String = "http://localhost:1/WincarWS.asmx", Optional ByVal withLicence As Boolean = True)
        ' The "N" format gives 32 hex digits without dashes, so each instance gets its own new
        ' folder under the temp path.
        Folder = Path.Combine(Path.GetTempPath(), "wc_" & Guid.NewGuid.ToString("N"))
        ' Runs before the paths below are set, because they name files the script creates. Run
        ' fails the test if the script takes over two minutes.
        Run("bash", {Path.Combine(Root, "stubs/jet/new-installation.sh"), Folder, dmsService})
        Tabelle = Path.Combine(Folder, "Archivi/wcTabelle.mdb")
        Archivi = Path.Combine(Folder, "Archivi/wcArchivi.mdb")
        ParametriIni = Path.Combine(Folder, "Archivi/Parametri.ini")
        ' This SERVIZ row holds the matricola and partita IVA that start-up reads. Without it the
        ' program stops with the licence error.
        If withLicence Then Sql(Archivi, "INSERT INTO SERVIZ (F_MATRICOLA, F_PARIVA) VALUES (1234, '01234567890')")
    End Sub

    ''' <summary>
    ''' Opens a new connection for each statement, treating the file as an SQLite database, and
    ''' returns the number of rows affected.
    ''' </summary>
    Public Function Sql(ByVal file As String, ByVal statement As String) As Integer
        Using conn As New SqliteConnection("Data Source=" & file), cmd As New SqliteCommand(statement, conn)
            conn.Open()
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>
    ''' Returns only the first row, or Nothing when the query finds none. Callers that index the
    ''' result at once then get a NullReferenceException.
    ''' </summary>
    Public Function Row(ByVal file As String, ByVal query As String) As DataRow
        Dim dt As New DataTable
        Using adapter As New SqliteDataAdapter(query, "Data Source=" & file)
            adapter.Fill(dt)
        End Using
        Return If(dt.Rows.Count > 0, dt.Rows(0), Nothing)
    End Function

    ''' <summary>A customer and a dossier N with all that CheckPratica asks for, in state stato.</summary>
    Public Sub CompleteDossier(ByVal n As Integer, Optional ByVal stato As Integer = 50)
        ' INSERT OR IGNORE lets several dossiers in one installation share customer 1, which each
        ' dossier names through F_CODCLI.
        Sql(Tabelle, "INSERT OR IGNORE INTO CLIENT (F_CODCLI, F_RAGSOC, F_CODFIS, F_TELEFO, F_VIACLI, F_CAPCLI, F_PRIVACY) VALUES (1, 'ACME SRL', 'ACMFSC', '0301234', 'Via Roma 1', '25100', -1)")
        Sql(Archivi, "INSERT INTO CARVEI (F_NUMPRA, F_CODCLI, F_CHIUS2, F___ESTR, F_DATACA, F_ACCETT, F_DTPRCO, F_KIMVEI, F_TELAIO, F_TARGAV, F_DESMOD, F_CODMAR, F_DESMAR) VALUES (" & n & ", 1, " & stato & ", -1, '2026-12-01 00:00:00', '2026-12-02 00:00:00', '2026-12-20 00:00:00', '12000', 'ZFA19900000123456', 'AB123CD', 'Panda', 1002, 'FIAT')")
        Sql(Archivi, "INSERT INTO TESPRE (ID_CODPRE, F_NUMPRE, F_COSTOR, F_COSTO2, F_IVARIC) VALUES (" & n & ", 1, 35.5, 30, 22)")
        Sql(Archivi, "INSERT INTO INCONVENIENTI (F_INC_NUMPRA, F_INC_INCOID, F_INC_DESCRI, F_INC___TIPO) VALUES (" & n & ", 1, 'Paraurti', 'C')")
        ' F_INCOID 1 matches inconvenience 1 above. When it is set to 0, CheckPratica reports
        ' estimate rows with no inconvenience.
        Sql(Archivi, "INSERT INTO RIGPRE (ID_CODPRE, F_NUMPRE, F_ORDINE, F_INCOID, F_DESART, F_CITFON, F_PREZZO, F_QUANTI, F_DANNLA, F_DESSIN, F_TIPRIC) VALUES (" & n & ", 1, 1, 1, 'Paraurti ant.', '7354321', 120, 1, 'M', 'D', 'S')")
    End Sub

    ''' <summary>Points the program's paths at this folder as start-up does (PercorsiFile).</summary>
    Public Sub UsePaths()
        NFILE_ImpostaIni = Folder & "\Imposta.ini"
        NPATH_Archivi = Folder & "\Archivi"
        NPATH_Bandat = Folder & "\Bandat"
        Assert.True(PercorsiFile(Folder, Folder & "\Imposta.dat"))
    End Sub

    ''' <summary>Starts the program in this folder with the options given; returns this run's log.</summary>
    Public Function Start(ParamArray options As String()) As String
        ' The folder and the Imposta.dat path go between "|" marks, split by "@", as in
        ' "-apppath|<folder>@<folder>/Imposta.dat|".
        Dim args As New List(Of String) From {Path.Combine(Bin, "BRINENORDMSWincarClient.exe"), "-apppath|" & Folder & "@" & Folder & "/Imposta.dat|"}
        args.AddRange(options)
        Run("mono", args.ToArray)
        Dim log = File.ReadAllText(Path.Combine(Bin, "wcDMSWebcar.log"))
        ' The shared log keeps earlier runs, so only the text from the last start marker on is
        ' returned. With no marker, LastIndexOf gives -1 and Substring throws.
        Return log.Substring(log.LastIndexOf("[Info] -> Avvio programma"))
    End Function

    ''' <summary>Runs the host example on this folder: one Init_driver method; returns what it prints.</summary>
    Public Function Host(ByVal method As String, ByVal id As Integer) As String
        Return Run("mono", {Path.Combine(Bin, "HostExample.exe"), Folder, Folder & "/Imposta.dat", method, CStr(id)})
    End Function

    Public Shared Function Run(ByVal program As String, ByVal args As String()) As String
        Dim info As New ProcessStartInfo(program, String.Join(" ", args.Select(Function(a) """" & a & """"))) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(info)
            ' Output is read to the end before waiting, so a child that fills the pipe cannot
            ' stall. The wait then allows two minutes.
            Dim output As String = p.StandardOutput.ReadToEnd()
            Assert.True(p.WaitForExit(120000), program & " did not end")
            Return output
        End Using
    End Function

End Class
