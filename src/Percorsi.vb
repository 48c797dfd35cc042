''' <summary>
''' Holds the file and folder paths shared by the program. PercorsiFile builds them from
''' NPATH_Archivi, NPATH_Bandat and NFILE_ImpostaIni, which it reads but does not set, so those must
''' hold values before it runs.
''' </summary>
Module Percorsi

    Public NFILE_ImpostaIni As String

    Public NPATH_Archivi As String
    Public NPATH_Bandat As String
    Public NPATH_Risorse As String
    Public NFILE_Archivi As String
    Public NFILE_Tabelle As String
    Public NFILE_wcDBF As String
    Public NFILE_ImpostaDat As String
    Public NFILE_ParametriIni As String

    Public Function PercorsiFile(ByVal appPath As String, ByVal impostaDatFullPath As String) As Boolean

        Try
            NFILE_Tabelle = NPATH_Archivi + "\" + "wcTabelle.mdb"
            NFILE_Archivi = NPATH_Archivi + "\" + "wcArchivi.mdb"

            NFILE_wcDBF = NPATH_Bandat + "\" + "wcBDF2.dat"

            ' An empty or missing Risorse entry falls back to the Risorse folder under appPath.
            NPATH_Risorse = IniRead(NFILE_ImpostaIni, "PERCORSI", "Risorse", "", False)
            If NPATH_Risorse = "" Then NPATH_Risorse = appPath & "\Risorse"

            NFILE_ImpostaDat = impostaDatFullPath
            NFILE_ParametriIni = NPATH_Archivi & "\Parametri.ini"

            ' Checks stop at the first missing file, logging a warning and returning False.
            ' wcBDF2.dat and the Risorse folder are not checked. Any exception is logged as an
            ' error and also yields False.
            If Not System.IO.File.Exists(NFILE_Tabelle) Then Logga("File " & NFILE_Tabelle & " non trovato", LogType.Warn) : Return False
            If Not System.IO.File.Exists(NFILE_Archivi) Then Logga("File " & NFILE_Archivi & " non trovato", LogType.Warn) : Return False
            If Not System.IO.File.Exists(NFILE_ImpostaDat) Then Logga("File " & NFILE_ImpostaDat & " non trovato", LogType.Warn) : Return False
            If Not System.IO.File.Exists(NFILE_ParametriIni) Then Logga("File " & NFILE_ParametriIni & " non trovato", LogType.Warn) : Return False

            Return True

        Catch ex As Exception
            Logga(ex.Message, LogType.Error)
            Return False

        End Try

    End Function

End Module
