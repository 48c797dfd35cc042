''' <summary>
''' Process-wide settings as module fields that any code in the project can read or write:
''' synchronization timing and retries, web service address and credentials, proxy settings, WinCar
''' identity and the two customer sending modes. None are assigned here.
''' </summary>
Module Modulo_Dichiarazioni


    Public Const MinutiSincronizzazioneDefault As Integer = 0

    Public DMSServices As String

    Public MinutiSincronizzazione As Decimal
    Public CheckPraticaEservice As Boolean
    Public OperazioneSincronia As String
    Public TentativiSincronia As Decimal
    Public DMSAccCode As String

    Public ProxyAttivo As Boolean
    Public ProxyUser As String
    Public ProxyPwd As String
    Public ProxyDomain As String
    Public ProxyIp As String
    Public ProxyPort As Integer

    Public matricolaWincar As Integer
    Public partitaIvaWincar As String
    Public wsUserid As String
    Public wsPassword As String

    Public blnInviaClientiCSV As Boolean
    Public blnInviaClientiServizio As Boolean

End Module
