' Exposes the WinCar driver to COM clients through IInit_driver; each member forwards to Driver or
' to module routines. Initialize hands the application path and the settings file path to
' Inizializza and then writes a startup log entry. Numeric ids arrive as Double and are converted
' with CLng before forwarding. The two check methods always pass the Aperta status.
Imports System.Runtime.InteropServices
Imports BRINENOR.DMS.WincarClient.Driver

''' <summary>
''' The fixed Guid keeps the COM identity stable, and ClassInterfaceType.None means COM clients
''' reach members only through IInit_driver.
''' </summary>
<Guid("E2AD1C80-9F60-44E2-8AE7-B439727B2A52"), _
ClassInterface(ClassInterfaceType.None)> _
Public Class Init_driver
    Implements IInit_driver


    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub Initialize(ByVal appPath As String, ByVal impostaDatFullPath As String) Implements IInit_driver.Initialize

        Inizializza(appPath, impostaDatFullPath)
        Logga("Avvio ActiveX", LogType.Info)

    End Sub

    Public Sub Config() Implements IInit_driver.Config

        Configurazione()

    End Sub

    Public Sub Invia() Implements IInit_driver.Invia
        Driver.Invia()
    End Sub

    Public Sub Test() Implements IInit_driver.Test
        Driver.Test()
    End Sub

    Public Sub InviaRicevi() Implements IInit_driver.InviaRicevi
        Driver.InviaRicevi()
    End Sub

    Public Sub Ricevi() Implements IInit_driver.Ricevi
        Driver.Ricevi()
    End Sub

    ''' <summary>
    ''' CLng rounds to the nearest whole number with ties to even, e.g. 12.5 gives 12 and 13.5 gives
    ''' 14; a value outside the Long range raises OverflowException.
    ''' </summary>
    Public Sub InviaCliente(clienteId As Double) Implements IInit_driver.InviaCliente
        Driver.InviaClienti(CLng(clienteId))
    End Sub

    Public Sub InviaPratica(praticaId As Double) Implements IInit_driver.InviaPratica
        Driver.InviaPratica(CLng(praticaId))
    End Sub

    Public Sub RiceviCliente(clienteEserviceId As Double) Implements IInit_driver.RiceviCliente
        Driver.RiceviCliente(CLng(clienteEserviceId))
    End Sub

    Public Sub RiceviPratica(praticaEserviceId As Double) Implements IInit_driver.RiceviPratica
        Driver.RiceviPratica(CLng(praticaEserviceId))
    End Sub

    Public Function CheckPratica(numeroPratica As Double) As String Implements IInit_driver.CheckPratica

        Return Driver.CheckPratica(CLng(numeroPratica), enums.WinCarStatoPratica.Aperta)
    End Function

    Public Function CheckCliente(codiceCliente As Double) As String Implements IInit_driver.CheckCliente
        Return Driver.CheckCliente(CLng(codiceCliente), enums.WinCarStatoPratica.Aperta)
    End Function

    ''' <summary>
    ''' Being Shared and outside IInit_driver, this is not reachable by COM clients; .NET callers
    ''' can use it without an instance.
    ''' </summary>
    Public Shared Function CheckPratica2(numeroPratica As Double) As String
        Return Driver.CheckPratica(CLng(numeroPratica), enums.WinCarStatoPratica.Aperta)
    End Function


    Public Function EliminaPratica(praticaId As Double) As Boolean Implements IInit_driver.EliminaPratica
        Return Driver.EliminaPratica(CLng(praticaId))
    End Function

End Class
